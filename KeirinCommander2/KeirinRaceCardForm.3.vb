' Resets three C1FlexGrid controls on the race card form to blank, read-only layouts of fixed size
' and places them relative to each other. Each routine clears the grid, turns redraw off, sets the
' shape and styles, writes headers or empty text, then sizes the control to its summed column
' widths and row heights plus two pixels. RaceInfo1 is anchored at a fixed point, RaceInfo2 sits
' below it, the docking tab sits below RaceInfo2, and the line-up grid sits to the right of
' RaceInfo2. RaceInfo1 must therefore be reset before RaceInfo2, and RaceInfo2 before the line-up
' grid, or the later controls are placed from stale positions.
Option Strict On

Imports KeirinCommander2.Common
Imports KeirinCommander2.Kcommon.Defines
Imports KeirinCommander2.Kcommon

Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

    Private Sub ClearC1FlexGridRaceInfo1()
        ' Any exception goes to ExceptionProcess rather than the caller, and the Finally block
        ' turns redraw back on, so a failure partway through does not leave the grid frozen.
        Try
            C1FlexGridRaceInfo1.Clear()

            C1FlexGridRaceInfo1.Redraw = False

            C1FlexGridRaceInfo1.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
            C1FlexGridRaceInfo1.Styles.Normal.WordWrap = True
            ' The grid has one row and nine columns, with no fixed or frozen rows or columns, so
            ' every cell uses the Normal style.
            C1FlexGridRaceInfo1.Cols.Count = 9
            C1FlexGridRaceInfo1.Rows.Count = 1
            C1FlexGridRaceInfo1.Rows.Fixed = 0
            C1FlexGridRaceInfo1.Rows.Frozen = 0
            C1FlexGridRaceInfo1.Cols.Fixed = 0
            C1FlexGridRaceInfo1.Cols.Frozen = 0
            C1FlexGridRaceInfo1.AllowEditing = False
            ' With Custom merging, only ranges added to MergedRanges are merged, and none are
            ' added here.
            C1FlexGridRaceInfo1.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Custom
            C1FlexGridRaceInfo1.Styles.Fixed.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            C1FlexGridRaceInfo1.Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
            C1FlexGridRaceInfo1.ScrollBars = Windows.Forms.ScrollBars.None
            C1FlexGridRaceInfo1.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Light
            C1FlexGridRaceInfo1.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            C1FlexGridRaceInfo1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            'ヘッダー情報名
            C1FlexGridRaceInfo1.Rows(0).Height = 30

            '項目列幅
            C1FlexGridRaceInfo1.Cols(0).Width = 113
            C1FlexGridRaceInfo1.Cols(1).Width = 200
            C1FlexGridRaceInfo1.Cols(2).Width = 70
            C1FlexGridRaceInfo1.Cols(3).Width = 70
            C1FlexGridRaceInfo1.Cols(4).Width = 580
            C1FlexGridRaceInfo1.Cols(5).Width = 70
            C1FlexGridRaceInfo1.Cols(6).Width = 230
            C1FlexGridRaceInfo1.Cols(7).Width = 310
            C1FlexGridRaceInfo1.Cols(8).Width = 230

            '入力欄
            C1FlexGridRaceInfo1(0, 0) = ""
            C1FlexGridRaceInfo1(0, 1) = ""
            C1FlexGridRaceInfo1(0, 2) = ""
            C1FlexGridRaceInfo1(0, 3) = ""
            C1FlexGridRaceInfo1(0, 4) = ""
            C1FlexGridRaceInfo1(0, 5) = ""
            C1FlexGridRaceInfo1(0, 6) = ""
            C1FlexGridRaceInfo1(0, 7) = ""
            C1FlexGridRaceInfo1(0, 8) = ""

            '横幅とセル行数取得
            Dim TotalWidth As Integer = 0
            Dim TotalHeight As Integer = 0
            ' With the widths above, the total is 113+200+70+70+580+70+230+310+230 = 1873, and the
            ' height is the single 30-pixel row.
            For C As Integer = 0 To C1FlexGridRaceInfo1.Cols.Count - 1
                TotalWidth += C1FlexGridRaceInfo1.Cols(C).Width
            Next C
            For R As Integer = 0 To C1FlexGridRaceInfo1.Rows.Count - 1
                TotalHeight += C1FlexGridRaceInfo1.Rows(R).Height
            Next R

            ' Scroll bars are off, so the control is sized to hold every cell outright. With the
            ' values above this gives 1875 by 32.
            C1FlexGridRaceInfo1.Width = TotalWidth + 2
            C1FlexGridRaceInfo1.Height = TotalHeight + 2

            ' This fixed position is the anchor from which RaceInfo2, the docking tab and the
            ' line-up grid are all placed.
            C1FlexGridRaceInfo1.Left = 5
            C1FlexGridRaceInfo1.Top = 40

        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            C1FlexGridRaceInfo1.Redraw = True
        End Try
    End Sub
    Private Sub ClearC1FlexGridRaceInfo2()
        Try
            C1FlexGridRaceInfo2.Clear()

            C1FlexGridRaceInfo2.Redraw = False

            C1FlexGridRaceInfo2.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
            C1FlexGridRaceInfo2.Styles.Normal.WordWrap = True
            C1FlexGridRaceInfo2.Cols.Count = 9
            ' Row 0 holds the header labels and row 1 holds the matching values, both 25 pixels
            ' high.
            C1FlexGridRaceInfo2.Rows.Count = 2
            C1FlexGridRaceInfo2.Rows.Fixed = 0
            C1FlexGridRaceInfo2.Rows.Frozen = 0
            C1FlexGridRaceInfo2.Cols.Fixed = 0
            C1FlexGridRaceInfo2.Cols.Frozen = 0
            C1FlexGridRaceInfo2.AllowEditing = False
            C1FlexGridRaceInfo2.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Custom
            C1FlexGridRaceInfo2.Styles.Fixed.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            C1FlexGridRaceInfo2.Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
            C1FlexGridRaceInfo2.ScrollBars = Windows.Forms.ScrollBars.None
            C1FlexGridRaceInfo2.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Light
            C1FlexGridRaceInfo2.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            C1FlexGridRaceInfo2.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            'ヘッダー情報名
            C1FlexGridRaceInfo2.Rows(0).Height = 25
            C1FlexGridRaceInfo2.Rows(1).Height = 25

            '項目列幅
            C1FlexGridRaceInfo2.Cols(0).Width = 100
            C1FlexGridRaceInfo2.Cols(1).Width = 70
            C1FlexGridRaceInfo2.Cols(2).Width = 70
            C1FlexGridRaceInfo2.Cols(3).Width = 70
            C1FlexGridRaceInfo2.Cols(4).Width = 120
            C1FlexGridRaceInfo2.Cols(5).Width = 120
            C1FlexGridRaceInfo2.Cols(6).Width = 120
            C1FlexGridRaceInfo2.Cols(7).Width = 120
            C1FlexGridRaceInfo2.Cols(8).Width = 120

            'ヘッダー項目
            C1FlexGridRaceInfo2(0, 0) = "走行距離"
            C1FlexGridRaceInfo2(0, 1) = "周回"
            C1FlexGridRaceInfo2(0, 2) = "周長"
            C1FlexGridRaceInfo2(0, 3) = "直線"
            C1FlexGridRaceInfo2(0, 4) = "先導誘導員"
            C1FlexGridRaceInfo2(0, 5) = "印予想提供者"
            C1FlexGridRaceInfo2(0, 6) = "コメント提供"
            C1FlexGridRaceInfo2(0, 7) = "並び予想提供者"
            C1FlexGridRaceInfo2(0, 8) = "買目予想提供"

            ' Each header cell gets the named Title style individually, because with no fixed rows
            ' the Fixed style would not apply to row 0.
            C1FlexGridRaceInfo2.SetCellStyle(0, 0, "Title")
            C1FlexGridRaceInfo2.SetCellStyle(0, 1, "Title")
            C1FlexGridRaceInfo2.SetCellStyle(0, 2, "Title")
            C1FlexGridRaceInfo2.SetCellStyle(0, 3, "Title")
            C1FlexGridRaceInfo2.SetCellStyle(0, 4, "Title")
            C1FlexGridRaceInfo2.SetCellStyle(0, 5, "Title")
            C1FlexGridRaceInfo2.SetCellStyle(0, 6, "Title")
            C1FlexGridRaceInfo2.SetCellStyle(0, 7, "Title")
            C1FlexGridRaceInfo2.SetCellStyle(0, 8, "Title")

            '入力欄
            C1FlexGridRaceInfo2(1, 0) = ""
            C1FlexGridRaceInfo2(1, 1) = ""
            C1FlexGridRaceInfo2(1, 2) = ""
            C1FlexGridRaceInfo2(1, 3) = ""
            C1FlexGridRaceInfo2(1, 4) = ""
            C1FlexGridRaceInfo2(1, 5) = ""
            C1FlexGridRaceInfo2(1, 6) = ""
            C1FlexGridRaceInfo2(1, 7) = ""
            C1FlexGridRaceInfo2(1, 8) = ""

            Dim TotalWidth As Integer = 0
            Dim TotalHeight As Integer = 0
            ' Width is 100 + 3×70 + 5×120 = 910 and height is 50, so the control becomes 912 by
            ' 52.
            For C As Integer = 0 To C1FlexGridRaceInfo2.Cols.Count - 1
                TotalWidth += C1FlexGridRaceInfo2.Cols(C).Width
            Next C
            For R As Integer = 0 To C1FlexGridRaceInfo2.Rows.Count - 1
                TotalHeight += C1FlexGridRaceInfo2.Rows(R).Height
            Next R

            C1FlexGridRaceInfo2.Width = TotalWidth + 2
            C1FlexGridRaceInfo2.Height = TotalHeight + 2

            C1FlexGridRaceInfo2.Left = C1FlexGridRaceInfo1.Left
            ' This stacks the grid three pixels below RaceInfo1. With RaceInfo1 at its default of
            ' top 40 and height 32, this gives a top of 75.
            C1FlexGridRaceInfo2.Top = C1FlexGridRaceInfo1.Top + C1FlexGridRaceInfo1.Height + 3

            ' The docking tab follows three pixels below this grid, at 75 + 52 + 3 = 130 with
            ' default sizes.
            C1DockingTab1.Top = C1FlexGridRaceInfo2.Top + C1FlexGridRaceInfo2.Height + 3
            C1DockingTab1.Left = C1FlexGridRaceInfo2.Left

        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            C1FlexGridRaceInfo2.Redraw = True
        End Try
    End Sub

    Private Sub ClearC1FlexGridNarabiYoso()
        ' When called off the UI thread, the routine re-runs itself synchronously on the form's
        ' thread through Delegate0 and returns, so the grid is touched only on its owning thread.
        If Me.InvokeRequired Then
            Me.Invoke(New Delegate0(AddressOf ClearC1FlexGridNarabiYoso))
            Exit Sub
        End If
        Try
            C1FlexGridNarabiYoso.Clear()

            C1FlexGridNarabiYoso.Redraw = False

            C1FlexGridNarabiYoso.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
            C1FlexGridNarabiYoso.Styles.Normal.WordWrap = True
            ' Sixteen columns by two rows: column 0 holds the title and value, column 1 holds a
            ' colored cell, and columns 2 to 15 hold the line-up numbers.
            C1FlexGridNarabiYoso.Cols.Count = 16
            C1FlexGridNarabiYoso.Rows.Count = 2
            C1FlexGridNarabiYoso.Rows.Fixed = 0
            C1FlexGridNarabiYoso.Rows.Frozen = 0
            C1FlexGridNarabiYoso.Cols.Fixed = 0
            C1FlexGridNarabiYoso.Cols.Frozen = 0
            C1FlexGridNarabiYoso.AllowEditing = False
            C1FlexGridNarabiYoso.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Custom
            C1FlexGridNarabiYoso.Styles.Fixed.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            C1FlexGridNarabiYoso.Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
            C1FlexGridNarabiYoso.ScrollBars = Windows.Forms.ScrollBars.None
            C1FlexGridNarabiYoso.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Light
            C1FlexGridNarabiYoso.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            C1FlexGridNarabiYoso.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            'ヘッダー欄
            C1FlexGridNarabiYoso.Rows(0).Height = 25
            C1FlexGridNarabiYoso.Rows(1).Height = 25

            C1FlexGridNarabiYoso.Cols(0).Width = 124

            C1FlexGridNarabiYoso.Cols(1).Width = 50

            '↓色付け
            Dim mergeRange = C1FlexGridNarabiYoso.GetCellRange(0, 1, 1, 1)
            C1FlexGridNarabiYoso.MergedRanges.Add(mergeRange)
            C1FlexGridNarabiYoso(0, 1) = ""
            C1FlexGridNarabiYoso.SetCellStyle(0, 1, "Yajirushi1")

            '並び予想数字
            For C As Integer = 2 To 15
                C1FlexGridNarabiYoso.Cols(C).Width = 56
            Next C

            ' Only column 0 gets a header text and the Title style. Cells in columns 2 to 15 keep
            ' the empty content left by Clear.
            C1FlexGridNarabiYoso(0, 0) = "並び予想"
            C1FlexGridNarabiYoso.SetCellStyle(0, 0, "Title")

            '入力欄
            C1FlexGridNarabiYoso(1, 0) = ""

            '横幅とセル行数取得
            Dim TotalWidth As Integer = 0
            Dim TotalHeight As Integer = 0
            ' Width is 124 + 50 + 14×56 = 958 and height is 50, so the control becomes 960 by 52.
            For C As Integer = 0 To C1FlexGridNarabiYoso.Cols.Count - 1
                TotalWidth += C1FlexGridNarabiYoso.Cols(C).Width
            Next C
            For R As Integer = 0 To C1FlexGridNarabiYoso.Rows.Count - 1
                TotalHeight += C1FlexGridNarabiYoso.Rows(R).Height
            Next R

            C1FlexGridNarabiYoso.Width = TotalWidth + 2
            C1FlexGridNarabiYoso.Height = TotalHeight + 2

            ' The grid sits three pixels right of RaceInfo2 on the same top line. With defaults
            ' that is 5 + 912 + 3 = 920, so RaceInfo2 must already be sized and placed.
            C1FlexGridNarabiYoso.Left = C1FlexGridRaceInfo2.Left + C1FlexGridRaceInfo2.Width + 3
            C1FlexGridNarabiYoso.Top = C1FlexGridRaceInfo2.Top

        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            C1FlexGridNarabiYoso.Redraw = True
        End Try
    End Sub
End Class
