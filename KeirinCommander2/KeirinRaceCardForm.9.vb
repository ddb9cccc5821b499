' Fills the line-formation prediction grid from the race card entries in _ShussoHyo, marshalling
' onto the UI thread first. Every entry's line position maps to a column, and its car number goes
' in that column, styled by car number. If any position is 15 or more, the grid switches to a
' two-row layout: positions 1–14 go to row 0, and 15 and above go to row 1. Columns to the right
' of the highest one used are then hidden.
Imports KeirinCom

Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

#Region "クラス内変数定義"
#End Region


#Region "並び予想、出走表取得・セット"
    Private Sub SetNarabiYoso()
        'スレッドセーフコード
        If Me.InvokeRequired Then
            Dim DG As New Delegate0(AddressOf SetNarabiYoso)
            Me.Invoke(DG)
            Exit Sub
        End If

        Try
            ' Painting is suspended during the bulk updates, and the Finally block turns it back
            ' on even if an exception occurs.
            C1FlexGridNarabiYoso.Redraw = False

            ClearC1FlexGridNarabiYoso()

            Dim cellRange As C1.Win.C1FlexGrid.CellRange

            Dim i%, j%, z%
            Dim maxIdx% = 0

            z = 0
            C1FlexGridNarabiYoso(1, 0) = _LineKeitai
            C1FlexGridNarabiYoso.SetCellStyle(1, 0, "Big.Output.Center.Red.White")
            ' z is first used as a flag here: a single entry at position 15 or more selects the
            ' two-row layout. Later, z is reused as a column index.
            For i = 1 To UBound(_ShussoHyo)
                If _ShussoHyo(i).lineNarabiIchiNum >= 15 Then
                    '前橋競輪場などの実情に合わせ、全てにおいて繰り上がっている場合の処理
                    z = 1
                    Exit For
                End If
            Next

            If z = 0 Then
                '前橋競輪場などの実情に合わせ、全てにおいて繰り上がっている場合を除く処理
                For i = 2 To 15
                    ' In the single-row layout, rows 0 and 1 of each of columns 2 to 15 are
                    ' merged, so each car number fills both rows.
                    cellRange = C1FlexGridNarabiYoso.GetCellRange(0, i, 1, i)
                    C1FlexGridNarabiYoso.MergedRanges.Add(cellRange)
                    C1FlexGridNarabiYoso.SetCellStyle(0, i, "Output.Center.Silver.Black")
                Next

                For i = 1 To UBound(_ShussoHyo)
                    ' A position of zero converts to False, so entries without a position are
                    ' skipped. Otherwise the column is the position plus 1, so position 3 lands in
                    ' column 4.
                    If _ShussoHyo(i).lineNarabiIchiNum Then
                        '＜通常処理＞
                        z = _ShussoHyo(i).lineNarabiIchiNum + 1
                        C1FlexGridNarabiYoso(0, z) = _ShussoHyo(i).shaban

                        cellRange = C1FlexGridNarabiYoso.GetCellRange(0, z, 1, z)
                        C1FlexGridNarabiYoso.MergedRanges.Add(cellRange)

                        C1FlexGridNarabiYoso.SetCellStyle(0, z, "Big.Shaban" & _ShussoHyo(i).shaban)
                        If z > maxIdx Then maxIdx = z
                    End If
                Next
            Else
                '前橋競輪場などの実情に合わせ、全てにおいて繰り上がっている場合の処理
                For i = 2 To 15
                    C1FlexGridNarabiYoso.SetCellStyle(0, i, "Output.Center.Silver.Black")
                    C1FlexGridNarabiYoso.SetCellStyle(1, i, "Output.Center.Silver.Black")
                Next

                For i = 1 To UBound(_ShussoHyo)
                    If _ShussoHyo(i).lineNarabiIchiNum Then
                        If _ShussoHyo(i).lineNarabiIchiNum < 15 Then
                            '下段
                            '＜通常処理＞
                            z = _ShussoHyo(i).lineNarabiIchiNum + 1
                            C1FlexGridNarabiYoso(0, z) = _ShussoHyo(i).shaban
                            C1FlexGridNarabiYoso.SetCellStyle(0, z, "Big.Shaban" & _ShussoHyo(i).shaban)
                            If z > maxIdx Then maxIdx = z
                        Else
                            '上段
                            '＜通常処理＞
                            z = _ShussoHyo(i).lineNarabiIchiNum - 14 + 1
                            C1FlexGridNarabiYoso(1, z) = _ShussoHyo(i).shaban
                            C1FlexGridNarabiYoso.SetCellStyle(1, z, "Big.Shaban" & _ShussoHyo(i).shaban)
                            If z > maxIdx Then maxIdx = z
                        End If
                    End If
                Next

            End If

            ' Unused columns get zero width. For example, if maxIdx is 10, columns 11 to 15 are
            ' hidden.
            For j = maxIdx + 1 To 15
                C1FlexGridNarabiYoso.Cols(j).Width = 0
            Next

        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            C1FlexGridNarabiYoso.Redraw = True
        End Try

    End Sub
#End Region

End Class
