' Resets three grids on the race card form to empty, header-only layouts: two recovery-rate
' analysis tables and a betting prediction panel. Each routine clears its grid and applies the
' same read-only display settings with custom merging. It then writes the title rows with merged
' cells and named styles, sets the column widths, and sizes the control from the summed column
' widths plus 22 pixels. Each grid is placed from a neighbour's Left and Width: the second
' analysis grid sits right of the first, the third right of the second, and the prediction grid
' right of the payout grid. Each routine should therefore run after its neighbour has its final
' size and position.
Option Strict On

Imports C1.Win.C1FlexGrid

Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

#Region "C1FlexGridKishuRitsuBubseki2 回収率最適化分析２"
    ''' <summary>
    ''' Rebuilds the grid as a 4-column, 3-row header with no data rows. Row 0 holds the main title
    ''' across all columns. Row 1 holds the "２車単" group label over columns 0–2, and column 3 holds a
    ''' combined-odds label spanning rows 1 and 2. Row 2 holds the bet label over columns 0–1 and
    ''' the odds label in column 2.
    ''' </summary>
    Private Sub ClearC1FlexGridKishuRitsuBubseki2()
        Try
            C1FlexGridKishuRitsuBubseki2.Clear()

            C1FlexGridKishuRitsuBubseki2.ShowButtons = ShowButtonsEnum.Always

            ''自動改行
            C1FlexGridKishuRitsuBubseki2.Styles.Normal.WordWrap = True

            ''行列の設定
            ''列数
            C1FlexGridKishuRitsuBubseki2.Cols.Count = 4

            ''行数
            C1FlexGridKishuRitsuBubseki2.Rows.Count = 3

            ''固定スタイルにする行数
            C1FlexGridKishuRitsuBubseki2.Rows.Fixed = 0

            ''スクロールしても表示される行数
            C1FlexGridKishuRitsuBubseki2.Rows.Frozen = 3

            ''固定スタイルにする列数
            C1FlexGridKishuRitsuBubseki2.Cols.Fixed = 0

            ''スクロールしても表示される列数
            C1FlexGridKishuRitsuBubseki2.Cols.Frozen = 0

            ''セルの編集範囲
            C1FlexGridKishuRitsuBubseki2.AllowEditing = False

            ''MergedRangesで指定した範囲をマージ
            C1FlexGridKishuRitsuBubseki2.AllowMerging = AllowMergingEnum.Custom

            ''固定スタイル中央配置
            C1FlexGridKishuRitsuBubseki2.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter

            ''中央に画像を置く
            C1FlexGridKishuRitsuBubseki2.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter

            ''垂直スクロールバーを表示
            C1FlexGridKishuRitsuBubseki2.ScrollBars = ScrollBars.Vertical

            ''現在のセルにフォーカスが行ったときに表示する枠の表示スタイル
            C1FlexGridKishuRitsuBubseki2.FocusRect = FocusRectEnum.Light

            ''現在のセルを色づけハイライト機能
            C1FlexGridKishuRitsuBubseki2.HighLight = HighLightEnum.Never

            ''境界線の描画スタイル
            C1FlexGridKishuRitsuBubseki2.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            ''主タイトル行設定
            C1FlexGridKishuRitsuBubseki2.Rows(0).Height = 35

            ''タイトル関係
            ''タイトル行
            C1FlexGridKishuRitsuBubseki2.Rows(1).Height = 25

            ''タイトル関係
            ''タイトル行
            C1FlexGridKishuRitsuBubseki2.Rows(2).Height = 25

            ''主タイトル名称
            C1FlexGridKishuRitsuBubseki2(0, 0) = "回収率最適化分析２"

            ' The same CellRange variable is reused for every merge below; each range is added to
            ' MergedRanges before the variable is reassigned.
            Dim r As CellRange
            ''セルをマージ
            r = C1FlexGridKishuRitsuBubseki2.GetCellRange(0, 0, 0, 3)
            ' Columns 0 to 3 are the full width set by Cols.Count = 4. With AllowMerging set to
            ' Custom, only ranges added to MergedRanges are joined.
            C1FlexGridKishuRitsuBubseki2.MergedRanges.Add(r)

            ' 列フォーマット変更
            C1FlexGridKishuRitsuBubseki2.SetCellStyle(0, 0, "Big.TitleMain")

            ' i holds the row being filled, so the blocks below address row 1 and then row 2.
            Dim i As Integer
            i = 1
            C1FlexGridKishuRitsuBubseki2(i, 0) = "２車単"
            ''セルをマージ
            r = C1FlexGridKishuRitsuBubseki2.GetCellRange(i, 0, i, 2)
            C1FlexGridKishuRitsuBubseki2.MergedRanges.Add(r)
            ' 列フォーマット変更
            C1FlexGridKishuRitsuBubseki2.SetCellStyle(i, 0, "Kachishiki3")

            ' vbCrLf breaks the label onto two lines; WordWrap on the Normal style and the two-row
            ' merge below give it room.
            C1FlexGridKishuRitsuBubseki2(i, 3) = "３連単変換" & vbCrLf & "合成オッズ"
            ''セルをマージ
            r = C1FlexGridKishuRitsuBubseki2.GetCellRange(i, 3, i + 1, 3)
            ' Rows 1 and 2 of column 3 are merged, which is why row 2 writes nothing into column
            ' 3.
            C1FlexGridKishuRitsuBubseki2.MergedRanges.Add(r)
            ' 列フォーマット変更
            C1FlexGridKishuRitsuBubseki2.SetCellStyle(i, 3, "Kachishiki6")


            ''明細タイトル
            i = 2

            ' The bet label spans columns 0–1, two 30-pixel cells, while the odds label takes
            ' column 2; together they sit under the row-1 group label spanning columns 0–2.
            C1FlexGridKishuRitsuBubseki2(i, 0) = "買目"
            ''セルをマージ
            r = C1FlexGridKishuRitsuBubseki2.GetCellRange(i, 0, i, 1)
            C1FlexGridKishuRitsuBubseki2.MergedRanges.Add(r)
            C1FlexGridKishuRitsuBubseki2.SetCellStyle(i, 0, "Output.Center.ControlColor.Black")


            C1FlexGridKishuRitsuBubseki2(i, 2) = "オッズ"
            C1FlexGridKishuRitsuBubseki2.SetCellStyle(i, 2, "Output.Center.ControlColor.Black")


            Dim columnwidth1 As Integer = 30
            Dim columnwidth1_2 As Integer = 75

            ' Example: 30 + 30 + 75 + 75 = 210 pixels, so the loop below makes the grid 232 pixels
            ' wide.
            C1FlexGridKishuRitsuBubseki2.Cols(0).Width = columnwidth1
            C1FlexGridKishuRitsuBubseki2.Cols(1).Width = columnwidth1
            C1FlexGridKishuRitsuBubseki2.Cols(2).Width = columnwidth1_2
            C1FlexGridKishuRitsuBubseki2.Cols(3).Width = columnwidth1_2
            Dim wide As Integer = 0
            For col As Integer = 0 To C1FlexGridKishuRitsuBubseki2.Cols.Count - 1
                wide += C1FlexGridKishuRitsuBubseki2.Cols(col).Width
            Next
            ' A fixed 22-pixel margin is added beyond the column total.
            C1FlexGridKishuRitsuBubseki2.Width = wide + 22

            ' Height is fixed at 280 regardless of the row count.
            C1FlexGridKishuRitsuBubseki2.Height = 280

            ' Reads the first analysis grid's current Left and Width, so that grid must already be
            ' sized; a 10-pixel gap separates the two.
            C1FlexGridKishuRitsuBubseki2.Left = C1FlexGridKishuRitsuBubseki1.Left + C1FlexGridKishuRitsuBubseki1.Width + 10
            C1FlexGridKishuRitsuBubseki2.Top = C1FlexGridKishuRitsuBubseki1.Top

        Catch ex As Exception
            ' On any exception the error is handed to ExceptionProcess and the grid may be left
            ' partly configured.
            ExceptionProcess(ex)

        End Try

    End Sub

#End Region

#Region "C1FlexGridKishuRitsuBubseki3 回収率最適化分析３"
    ''' <summary>
    ''' Builds the same layout as the second analysis grid, widened by one column for "３連複". The
    ''' group label covers columns 0–3, and the bet label spans the three 30-pixel columns 0–2. Odds
    ''' sit in column 3, and the combined-odds label in column 4 spans rows 1 and 2.
    ''' </summary>
    Private Sub ClearC1FlexGridKishuRitsuBubseki3()
        Try
            C1FlexGridKishuRitsuBubseki3.Clear()

            C1FlexGridKishuRitsuBubseki3.ShowButtons = ShowButtonsEnum.Always

            ''自動改行
            C1FlexGridKishuRitsuBubseki3.Styles.Normal.WordWrap = True

            ''行列の設定
            ''列数
            C1FlexGridKishuRitsuBubseki3.Cols.Count = 5

            ''行数
            C1FlexGridKishuRitsuBubseki3.Rows.Count = 3

            ''固定スタイルにする行数
            C1FlexGridKishuRitsuBubseki3.Rows.Fixed = 0

            ''スクロールしても表示される行数
            C1FlexGridKishuRitsuBubseki3.Rows.Frozen = 3

            ''固定スタイルにする列数
            C1FlexGridKishuRitsuBubseki3.Cols.Fixed = 0

            ''スクロールしても表示される列数
            C1FlexGridKishuRitsuBubseki3.Cols.Frozen = 0

            ''セルの編集範囲
            C1FlexGridKishuRitsuBubseki3.AllowEditing = False

            ''MergedRangesで指定した範囲をマージ
            C1FlexGridKishuRitsuBubseki3.AllowMerging = AllowMergingEnum.Custom

            ''固定スタイル中央配置
            C1FlexGridKishuRitsuBubseki3.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter

            ''中央に画像を置く
            C1FlexGridKishuRitsuBubseki3.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter

            ''垂直スクロールバーを表示
            C1FlexGridKishuRitsuBubseki3.ScrollBars = ScrollBars.Vertical

            ''現在のセルにフォーカスが行ったときに表示する枠の表示スタイル
            C1FlexGridKishuRitsuBubseki3.FocusRect = FocusRectEnum.Light

            ''現在のセルを色づけハイライト機能
            C1FlexGridKishuRitsuBubseki3.HighLight = HighLightEnum.Never

            ''境界線の描画スタイル
            C1FlexGridKishuRitsuBubseki3.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            ''行設定
            C1FlexGridKishuRitsuBubseki3.Rows(0).Height = 35

            ''タイトル関係
            ''タイトル行
            C1FlexGridKishuRitsuBubseki3.Rows(1).Height = 25

            ''タイトル関係
            ''タイトル行
            C1FlexGridKishuRitsuBubseki3.Rows(2).Height = 25

            ''主タイトル名称
            C1FlexGridKishuRitsuBubseki3(0, 0) = "回収率最適化分析３"

            Dim r As CellRange
            ''セルをマージ
            r = C1FlexGridKishuRitsuBubseki3.GetCellRange(0, 0, 0, 4)
            ' Columns 0 to 4 cover the full width set by Cols.Count = 5.
            C1FlexGridKishuRitsuBubseki3.MergedRanges.Add(r)

            ' 列フォーマット変更
            C1FlexGridKishuRitsuBubseki3.SetCellStyle(0, 0, "Big.TitleMain")

            Dim i As Integer
            i = 1
            C1FlexGridKishuRitsuBubseki3(i, 0) = "３連複"
            ''セルをマージ
            r = C1FlexGridKishuRitsuBubseki3.GetCellRange(i, 0, i, 3)
            C1FlexGridKishuRitsuBubseki3.MergedRanges.Add(r)
            ' 列フォーマット変更
            C1FlexGridKishuRitsuBubseki3.SetCellStyle(i, 0, "Kachishiki7")

            C1FlexGridKishuRitsuBubseki3(i, 4) = "３連単変換" & vbCrLf & "合成オッズ"
            ''セルをマージ
            r = C1FlexGridKishuRitsuBubseki3.GetCellRange(i, 4, i + 1, 4)
            ' Rows 1 and 2 of column 4 are merged, so row 2 leaves column 4 empty.
            C1FlexGridKishuRitsuBubseki3.MergedRanges.Add(r)
            ' 列フォーマット変更
            C1FlexGridKishuRitsuBubseki3.SetCellStyle(i, 4, "Kachishiki6")


            ''明細タイトル
            i = 2

            C1FlexGridKishuRitsuBubseki3(i, 0) = "買目"
            ''セルをマージ
            r = C1FlexGridKishuRitsuBubseki3.GetCellRange(i, 0, i, 2)
            C1FlexGridKishuRitsuBubseki3.MergedRanges.Add(r)
            C1FlexGridKishuRitsuBubseki3.SetCellStyle(i, 0, "Output.Center.ControlColor.Black")


            C1FlexGridKishuRitsuBubseki3(i, 3) = "オッズ"
            C1FlexGridKishuRitsuBubseki3.SetCellStyle(i, 3, "Output.Center.ControlColor.Black")


            Dim columnwidth1 As Integer = 30
            Dim columnwidth1_2 As Integer = 75

            C1FlexGridKishuRitsuBubseki3.Cols(0).Width = columnwidth1
            C1FlexGridKishuRitsuBubseki3.Cols(1).Width = columnwidth1
            C1FlexGridKishuRitsuBubseki3.Cols(2).Width = columnwidth1
            C1FlexGridKishuRitsuBubseki3.Cols(3).Width = columnwidth1_2
            ' Example: 30 × 3 + 75 × 2 = 240 pixels, giving a control width of 262 after the
            ' 22-pixel margin.
            C1FlexGridKishuRitsuBubseki3.Cols(4).Width = columnwidth1_2
            Dim wide As Integer = 0
            For col As Integer = 0 To C1FlexGridKishuRitsuBubseki3.Cols.Count - 1
                wide += C1FlexGridKishuRitsuBubseki3.Cols(col).Width
            Next
            C1FlexGridKishuRitsuBubseki3.Width = wide + 22

            C1FlexGridKishuRitsuBubseki3.Height = 280

            ' Depends on the second analysis grid's final Left and Width, so
            ' ClearC1FlexGridKishuRitsuBubseki2 must run first for the 10-pixel gap to hold.
            C1FlexGridKishuRitsuBubseki3.Left = C1FlexGridKishuRitsuBubseki2.Left + C1FlexGridKishuRitsuBubseki2.Width + 10
            C1FlexGridKishuRitsuBubseki3.Top = C1FlexGridKishuRitsuBubseki2.Top

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Resets the prediction panel to a single column with a title row and a row holding the
    ''' button-styled "資金配分表に転送" cell. Unlike the two analysis routines, it can be called from a
    ''' worker thread.
    ''' </summary>
    Private Sub ClearC1FlexGridYoso()
        If Me.InvokeRequired Then
            '別スレッドから呼ばれた場合、
            'メインスレッドでこのメソッドを実行し直す
            Me.Invoke(New MethodInvoker(AddressOf ClearC1FlexGridYoso))
            ' Exit after Invoke because the UI-thread call has already done the work; falling
            ' through would touch the controls from the calling thread.
            Exit Sub
        End If

        Try

            C1FlexGridYoso.Clear()

            C1FlexGridYoso.ShowButtons = ShowButtonsEnum.Always

            ''自動改行
            C1FlexGridYoso.Styles.Normal.WordWrap = True

            ''行列の設定
            ''列数
            C1FlexGridYoso.Cols.Count = 1

            ''行数
            C1FlexGridYoso.Rows.Count = 2

            ''固定スタイルにする行数
            C1FlexGridYoso.Rows.Fixed = 0

            ''スクロールしても表示される行数
            C1FlexGridYoso.Rows.Frozen = 2

            ''固定スタイルにする列数
            C1FlexGridYoso.Cols.Fixed = 0

            ''スクロールしても表示される列数
            C1FlexGridYoso.Cols.Frozen = 0

            ''セルの編集範囲
            C1FlexGridYoso.AllowEditing = False

            ''MergedRangesで指定した範囲をマージ
            C1FlexGridYoso.AllowMerging = AllowMergingEnum.Custom

            ''固定スタイル中央配置
            C1FlexGridYoso.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter

            ''中央に画像を置く
            C1FlexGridYoso.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter

            ''垂直スクロールバーを表示
            C1FlexGridYoso.ScrollBars = ScrollBars.Vertical

            ''現在のセルにフォーカスが行ったときに表示する枠の表示スタイル
            C1FlexGridYoso.FocusRect = FocusRectEnum.Light

            ''現在のセルを色づけハイライト機能
            C1FlexGridYoso.HighLight = HighLightEnum.Never

            ''境界線の描画スタイル
            C1FlexGridYoso.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            ''タイトル関係
            ''タイトル行
            C1FlexGridYoso.Rows(0).Height = 35
            ' Row 1 is 30 pixels high, 5 less than the title row, to fit the single button-styled
            ' cell.
            C1FlexGridYoso.Rows(1).Height = 30
            C1FlexGridYoso.Cols(0).Width = 115

            ''明細タイトル名称
            C1FlexGridYoso(0, 0) = "買目予想"
            C1FlexGridYoso.SetCellStyle(0, 0, "Big.TitleMain")

            ''入力データの設定
            C1FlexGridYoso(1, 0) = "資金配分表に転送"
            ' Only the NormalBtn style marks this cell as a button; AllowEditing is False, so its
            ' text cannot be edited in place.
            C1FlexGridYoso.SetCellStyle(1, 0, "NormalBtn")

            Dim wide As Integer = 0

            For col As Integer = 0 To C1FlexGridYoso.Cols.Count - 1
                wide += C1FlexGridYoso.Cols(col).Width
            Next

            ' With the single 115-pixel column the grid is 137 pixels wide.
            C1FlexGridYoso.Width = wide + 22
            C1FlexGridYoso.Height = 205
            ' Placed 3 pixels right of the payout grid, a narrower gap than the 10 pixels used
            ' between the analysis grids; the payout grid must already be positioned.
            C1FlexGridYoso.Left = C1FlexGridHaraimodoshi.Left + C1FlexGridHaraimodoshi.Width + 3
            C1FlexGridYoso.Top = C1FlexGridHaraimodoshi.Top

        Catch ex As Exception
            ' Errors go to ExceptionProcess; on a worker-thread call this runs on the UI thread
            ' inside the invoked call.
            ExceptionProcess(ex)
        End Try
    End Sub
End Class
