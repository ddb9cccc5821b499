' Builds three C1FlexGrid tables on the race-card form: a 16-column editable bet table with a
' merged title row and a column-header row, a two-row read-only totals table under it with four
' buttons lined up below, and a three-row read-only header block pinned near the form's top-left
' corner. Each Clear routine empties its grid, then sets the row and column counts, the styles,
' the custom merged ranges and fixed pixel widths. CalcC1FlexGridKaimeHyoSize sizes the bet table
' and places it beside C1FlexGridType1OddsHyo. ClearC1FlexGridKaimeHyoTotal reads the bet table's
' Left, Top and Height, so it needs the bet table sized and placed first. Every routine catches
' exceptions and hands them to ErrorModule.ExceptionProcess, so a failure partway leaves the grid
' partly set up.
Imports C1.Win.C1FlexGrid
Imports KeirinCom
Imports Kcommon

Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>買い目表の初期クリア処理</summary>
    Private Sub ClearC1FlexGridKaimeHyo()

        ' Clear() runs first, so every call rebuilds both header rows from scratch, and any cell
        ' values or merges from an earlier layout are dropped.
        Try

            'グリッドのクリア
            C1FlexGridKaimeHyo.Clear()

            '-------------------------------------------
            'グリッドの基本設定
            C1FlexGridKaimeHyo.ShowButtons = ShowButtonsEnum.Always
            C1FlexGridKaimeHyo.Styles.Normal.WordWrap = True

            '列数/行数/固定列数/固定行数を設定
            C1FlexGridKaimeHyo.Cols.Count = 16
            ' Setting Frozen to 0 before the counts and Fixed change starts from a known state.
            ' Both header rows are ordinary, non-fixed rows, so the named cell styles and merges
            ' apply to them like any other cell.
            C1FlexGridKaimeHyo.Cols.Fixed = 0
            C1FlexGridKaimeHyo.Rows.Frozen() = 0
            C1FlexGridKaimeHyo.Rows.Count = 2
            C1FlexGridKaimeHyo.Rows.Fixed = 0

            'フリーズ
            C1FlexGridKaimeHyo.Rows.Frozen() = 2

            '編集可能
            C1FlexGridKaimeHyo.AllowEditing = True

            'マージ
            C1FlexGridKaimeHyo.AllowMerging = AllowMergingEnum.Custom

            'テキスト中央寄せ
            C1FlexGridKaimeHyo.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
            'イメージ中央寄せ
            C1FlexGridKaimeHyo.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter

            '縦スクロールバー
            C1FlexGridKaimeHyo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical

            '選択時のスタイル
            C1FlexGridKaimeHyo.FocusRect = FocusRectEnum.Light
            C1FlexGridKaimeHyo.HighLight = HighLightEnum.Never
            '枠線のスタイル
            C1FlexGridKaimeHyo.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            '行の高さ
            C1FlexGridKaimeHyo.Rows(0).Height = 35
            C1FlexGridKaimeHyo.Rows(1).Height = 35

            '-------------------------------------------
            'セルのスタイル設定
            '-------------------------------------------
            '「資金配分表」
            Dim col As Integer = 0
            C1FlexGridKaimeHyo(0, col) = "資金配分表"
            ' The title spans columns 0 through 15, which is all 16 columns. If Cols.Count
            ' changes, this end column has to change with it.
            Dim r As CellRange = C1FlexGridKaimeHyo.GetCellRange(0, col, 0, col + 15)
            Me.C1FlexGridKaimeHyo.MergedRanges.Add(r)
            C1FlexGridKaimeHyo.SetCellStyle(0, col, "Big.TitleMain")

            '------- ------- -------
            'No
            col = 0
            ' Row 1 column map: 0 No, 1 勝式, 2–8 買目, 9 計算, 10 調整, 11–12 最新, 13–14 購入金, 15 払戻金. Only
            ' the first cell of each merged range gets text and style.
            C1FlexGridKaimeHyo(1, col) = "No"
            C1FlexGridKaimeHyo.SetCellStyle(1, col, "Title")
            '勝式
            col = 1
            C1FlexGridKaimeHyo(1, col) = "勝式"
            C1FlexGridKaimeHyo.SetCellStyle(1, col, "Title")
            '買目
            col = 2
            C1FlexGridKaimeHyo(1, col) = "買目"
            ' col + 6 gives columns 2 through 8: six narrow columns of width 11 and one of width
            ' 25 under a single header.
            r = C1FlexGridKaimeHyo.GetCellRange(1, col, 1, col + 6)
            Me.C1FlexGridKaimeHyo.MergedRanges.Add(r)
            C1FlexGridKaimeHyo.SetCellStyle(1, col, "Title")
            '計算オッズ
            col = 9
            ' The CrLf splits the label over two lines, and WordWrap on the Normal style lets it
            ' show within the 35-pixel row.
            C1FlexGridKaimeHyo(1, col) = "計算" & ControlChars.CrLf & "オッズ"
            C1FlexGridKaimeHyo.SetCellStyle(1, col, "Title")
            '調整オッズ
            col = 10
            C1FlexGridKaimeHyo(1, col) = "調整" & ControlChars.CrLf & "オッズ"
            C1FlexGridKaimeHyo.SetCellStyle(1, col, "Title")
            '最新オッズ
            col = 11
            C1FlexGridKaimeHyo(1, col) = "最新" & ControlChars.CrLf & "オッズ"
            ' 最新オッズ covers columns 11 and 12, a 55-pixel and a 25-pixel column.
            r = C1FlexGridKaimeHyo.GetCellRange(1, col, 1, col + 1)
            Me.C1FlexGridKaimeHyo.MergedRanges.Add(r)
            C1FlexGridKaimeHyo.SetCellStyle(1, col, "Title")
            '購入金
            col = 13
            C1FlexGridKaimeHyo(1, col) = "購入金"
            ' 購入金 covers columns 13 and 14, a 70-pixel and a 25-pixel column.
            r = C1FlexGridKaimeHyo.GetCellRange(1, col, 1, col + 1)
            Me.C1FlexGridKaimeHyo.MergedRanges.Add(r)
            C1FlexGridKaimeHyo.SetCellStyle(1, col, "Title")
            '払戻金
            col = 15
            C1FlexGridKaimeHyo(1, col) = "払戻金"
            C1FlexGridKaimeHyo.SetCellStyle(1, col, "Title")


            '------- ------- -------
            '列の幅設定
            C1FlexGridKaimeHyo.Cols(0).Width = 40
            ' These widths add up to 571 pixels (40+55+6×11+25+3×55+25+70+25+100).
            ' CalcC1FlexGridKaimeHyoSize uses that sum.
            C1FlexGridKaimeHyo.Cols(1).Width = 55
            C1FlexGridKaimeHyo.Cols(2).Width = 11
            C1FlexGridKaimeHyo.Cols(3).Width = 11
            C1FlexGridKaimeHyo.Cols(4).Width = 11
            C1FlexGridKaimeHyo.Cols(5).Width = 11
            C1FlexGridKaimeHyo.Cols(6).Width = 11
            C1FlexGridKaimeHyo.Cols(7).Width = 11
            C1FlexGridKaimeHyo.Cols(8).Width = 25
            C1FlexGridKaimeHyo.Cols(9).Width = 55
            C1FlexGridKaimeHyo.Cols(10).Width = 55
            C1FlexGridKaimeHyo.Cols(11).Width = 55
            C1FlexGridKaimeHyo.Cols(12).Width = 25
            C1FlexGridKaimeHyo.Cols(13).Width = 70
            C1FlexGridKaimeHyo.Cols(14).Width = 25
            C1FlexGridKaimeHyo.Cols(15).Width = 100


        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try

    End Sub
    ''' <summary>買い目表　サイズ調整処理</summary>
    Private Sub CalcC1FlexGridKaimeHyoSize()

        Try

            '表のサイズを求める
            Dim w As Integer = 0
            Dim h As Integer

            ' The width is the sum of every column's width, read back from the grid. With the
            ' widths set in ClearC1FlexGridKaimeHyo, w becomes 571.
            For i As Integer = 0 To C1FlexGridKaimeHyo.Cols.Count - 1
                w += C1FlexGridKaimeHyo.Cols(i).Width
            Next
            h = 0
            For i As Integer = 0 To C1FlexGridKaimeHyo.Rows.Count - 1
                h += C1FlexGridKaimeHyo.Rows(i).Height
            Next

            '表のサイズを設定
            C1FlexGridKaimeHyo.Width = w + 19
            C1FlexGridKaimeHyo.Height = 375

            '隣に配置
            C1FlexGridKaimeHyo.Left = C1FlexGridType1OddsHyo.Left + C1FlexGridType1OddsHyo.Width + 3
            C1FlexGridKaimeHyo.Top = C1FlexGridType1OddsHyo.Top

        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try

    End Sub
    ''' <summary> 買目表結果　初期クリア処理 </summary>
    Private Sub ClearC1FlexGridKaimeHyoTotal()

        Try

            'グリッドのクリア
            C1FlexGridKaimeHyoTotal.Clear()

            '-------------------------------------------
            'グリッドの基本設定
            C1FlexGridKaimeHyoTotal.ShowButtons = ShowButtonsEnum.Always
            C1FlexGridKaimeHyoTotal.Styles.Normal.WordWrap = True

            '列数/行数/固定列数/固定行数を設定
            C1FlexGridKaimeHyoTotal.Cols.Count = 7
            ' Row 0 holds the headings and row 1 holds the single line of totals. There are no
            ' fixed or frozen parts, because with no scrollbars nothing scrolls.
            C1FlexGridKaimeHyoTotal.Rows.Count = 2
            C1FlexGridKaimeHyoTotal.Rows.Fixed = 0
            C1FlexGridKaimeHyoTotal.Cols.Fixed = 0
            C1FlexGridKaimeHyoTotal.Cols.Frozen() = 0


            '編集不可能
            C1FlexGridKaimeHyoTotal.AllowEditing = False

            'マージ
            C1FlexGridKaimeHyoTotal.AllowMerging = AllowMergingEnum.Custom

            'テキスト中央寄せ
            C1FlexGridKaimeHyoTotal.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
            'イメージ中央寄せ
            C1FlexGridKaimeHyoTotal.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter

            'スクロールバーなし
            C1FlexGridKaimeHyoTotal.ScrollBars = System.Windows.Forms.ScrollBars.None

            '選択時のスタイル
            C1FlexGridKaimeHyoTotal.FocusRect = FocusRectEnum.Light
            C1FlexGridKaimeHyoTotal.HighLight = HighLightEnum.Never
            '枠線のスタイル
            C1FlexGridKaimeHyoTotal.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            '行の高さ
            C1FlexGridKaimeHyoTotal.Rows(0).Height = 35
            C1FlexGridKaimeHyoTotal.Rows(1).Height = 25

            '------- ------- -------
            '見出し
            C1FlexGridKaimeHyoTotal(0, 0) = "点数"
            C1FlexGridKaimeHyoTotal(0, 1) = "計算平均" & ControlChars.CrLf & "回収率"
            C1FlexGridKaimeHyoTotal(0, 2) = "調整平均" & ControlChars.CrLf & "回収率"
            C1FlexGridKaimeHyoTotal(0, 3) = "最新平均" & ControlChars.CrLf & "回収率"
            C1FlexGridKaimeHyoTotal(0, 4) = "購入金額合計"
            C1FlexGridKaimeHyoTotal(0, 5) = "払戻金額合計"
            C1FlexGridKaimeHyoTotal(0, 6) = "収支金額合計"
            ' The range 0 To 6 covers exactly the seven columns set by Cols.Count.
            For i As Integer = 0 To 6
                C1FlexGridKaimeHyoTotal.SetCellStyle(0, i, "Title")

            Next

            '------- ------- -------
            For i As Integer = 0 To 6
                ' Each value cell starts empty and gets the right-aligned light-yellow output
                ' style, so the totals row looks set up before any figure is written.
                C1FlexGridKaimeHyoTotal(1, i) = ""
                C1FlexGridKaimeHyoTotal.SetCellStyle(1, i, "Output.Right.LightYellow.Black")
            Next

            '------- ------- -------
            '列の幅設定
            C1FlexGridKaimeHyoTotal.Cols(0).Width = 68
            ' The columns total 68+3×70+100+105+105 = 588 pixels. The grid width then comes to
            ' 590, the same as the bet table control above it.
            C1FlexGridKaimeHyoTotal.Cols(1).Width = 70
            C1FlexGridKaimeHyoTotal.Cols(2).Width = 70
            C1FlexGridKaimeHyoTotal.Cols(3).Width = 70
            C1FlexGridKaimeHyoTotal.Cols(4).Width = 100
            C1FlexGridKaimeHyoTotal.Cols(5).Width = 105
            C1FlexGridKaimeHyoTotal.Cols(6).Width = 105

            '位置移動
            C1FlexGridKaimeHyoTotal.Left = C1FlexGridKaimeHyo.Left
            ' Placed 1 pixel below the bet table's bottom edge. With the bet table's fixed height
            ' of 375, that puts it at the bet table's Top + 376.
            C1FlexGridKaimeHyoTotal.Top = C1FlexGridKaimeHyo.Top + C1FlexGridKaimeHyo.Height + 1

            '表のサイズを求める
            Dim w As Integer = 0
            Dim h As Integer

            ' Unlike the bet table, both sizes come from the content. Height is 35 + 25 + 2 = 62,
            ' and width is 588 + 2 = 590.
            For i As Integer = 0 To C1FlexGridKaimeHyoTotal.Cols.Count - 1
                w += C1FlexGridKaimeHyoTotal.Cols(i).Width
            Next
            h = 0
            For i As Integer = 0 To C1FlexGridKaimeHyoTotal.Rows.Count - 1
                h += C1FlexGridKaimeHyoTotal.Rows(i).Height
            Next

            '表のサイズを設定
            C1FlexGridKaimeHyoTotal.Width = w + 2
            C1FlexGridKaimeHyoTotal.Height = h + 2

            '------- ------- -------
            'クリアボタン
            BtnKaimeHyoClear.Top = C1FlexGridKaimeHyoTotal.Top + C1FlexGridKaimeHyoTotal.Height + 5
            BtnKaimeAdd.Top = BtnKaimeHyoClear.Top
            BtnShikinhaibun.Top = BtnKaimeHyoClear.Top
            BtnTohyo.Top = BtnKaimeHyoClear.Top

            BtnKaimeHyoClear.Left = C1FlexGridKaimeHyoTotal.Left
            BtnKaimeAdd.Left = BtnKaimeHyoClear.Left + BtnKaimeHyoClear.Width + 10
            BtnShikinhaibun.Left = BtnKaimeAdd.Left + BtnKaimeAdd.Width + 10
            BtnTohyo.Left = BtnShikinhaibun.Left + BtnShikinhaibun.Width + 10

        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try

    End Sub
    ''' <summary>回収率最適化分析１　クリア</summary>
    Private Sub ClearC1FlexGridKishuRitsuBubseki1()

        Try

            'グリッドのクリア
            C1FlexGridKishuRitsuBubseki1.Clear()

            '-------------------------------------------
            'グリッドの基本設定
            C1FlexGridKishuRitsuBubseki1.ShowButtons = ShowButtonsEnum.Always
            C1FlexGridKishuRitsuBubseki1.Styles.Normal.WordWrap = True

            '列数/行数/固定列数/固定行数を設定
            C1FlexGridKishuRitsuBubseki1.Cols.Count = 5
            ' All three rows are header rows and all three are frozen. Frozen is set after Count,
            ' so the three rows exist when they are frozen.
            C1FlexGridKishuRitsuBubseki1.Rows.Count = 3
            C1FlexGridKishuRitsuBubseki1.Rows.Fixed = 0
            C1FlexGridKishuRitsuBubseki1.Rows.Frozen() = 3
            C1FlexGridKishuRitsuBubseki1.Cols.Fixed = 0
            C1FlexGridKishuRitsuBubseki1.Cols.Frozen() = 0


            '編集不可能
            C1FlexGridKishuRitsuBubseki1.AllowEditing = False

            'マージ
            C1FlexGridKishuRitsuBubseki1.AllowMerging = AllowMergingEnum.Custom

            'テキスト中央寄せ
            C1FlexGridKishuRitsuBubseki1.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
            'イメージ中央寄せ
            C1FlexGridKishuRitsuBubseki1.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter

            '縦スクロールバー
            C1FlexGridKishuRitsuBubseki1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical

            '選択時のスタイル
            C1FlexGridKishuRitsuBubseki1.FocusRect = FocusRectEnum.Light
            C1FlexGridKishuRitsuBubseki1.HighLight = HighLightEnum.Never
            '枠線のスタイル
            C1FlexGridKishuRitsuBubseki1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            '行の高さ
            C1FlexGridKishuRitsuBubseki1.Rows(0).Height = 35
            C1FlexGridKishuRitsuBubseki1.Rows(1).Height = 25
            C1FlexGridKishuRitsuBubseki1.Rows(2).Height = 25

            '------- ------- -------
            '見出し
            C1FlexGridKishuRitsuBubseki1(0, 0) = "回収率最適化分析１"

            ' The title spans columns 0 through 4, the whole five-column width.
            Dim r As CellRange = C1FlexGridKishuRitsuBubseki1.GetCellRange(0, 0, 0, 4)
            Me.C1FlexGridKishuRitsuBubseki1.MergedRanges.Add(r)

            C1FlexGridKishuRitsuBubseki1.SetCellStyle(0, 0, "Big.TitleMain")

            '------- ------- -------
            Dim row As Integer
            row = 1
            '２車複
            C1FlexGridKishuRitsuBubseki1(row, 0) = "２車複"
            ' Row 1 joins columns 0–2 for 2車複, while columns 3 and 4 each join rows 1 and 2
            ' vertically. Row 2 therefore only sets text in columns 0–2.
            r = C1FlexGridKishuRitsuBubseki1.GetCellRange(row, 0, row, 2)
            Me.C1FlexGridKishuRitsuBubseki1.MergedRanges.Add(r)
            C1FlexGridKishuRitsuBubseki1.SetCellStyle(row, 0, "Kachishiki4")
            '２車単変換　合成オッズ
            C1FlexGridKishuRitsuBubseki1(row, 3) = "２車単変換" & ControlChars.CrLf & "合成オッズ"
            r = C1FlexGridKishuRitsuBubseki1.GetCellRange(row, 3, row + 1, 3)
            Me.C1FlexGridKishuRitsuBubseki1.MergedRanges.Add(r)
            C1FlexGridKishuRitsuBubseki1.SetCellStyle(row, 3, "Kachishiki3")
            '３連単変換　合成オッズ
            C1FlexGridKishuRitsuBubseki1(row, 4) = "３連単変換" & ControlChars.CrLf & "合成オッズ"
            r = C1FlexGridKishuRitsuBubseki1.GetCellRange(row, 4, row + 1, 4)
            Me.C1FlexGridKishuRitsuBubseki1.MergedRanges.Add(r)
            C1FlexGridKishuRitsuBubseki1.SetCellStyle(row, 4, "Kachishiki6")

            row = 2
            '買い目
            C1FlexGridKishuRitsuBubseki1(row, 0) = "買目"
            ' 買目 joins columns 0 and 1, two 30-pixel columns, and オッズ takes column 2 alone, below
            ' the 2車複 heading.
            r = C1FlexGridKishuRitsuBubseki1.GetCellRange(row, 0, row, 1)
            Me.C1FlexGridKishuRitsuBubseki1.MergedRanges.Add(r)
            C1FlexGridKishuRitsuBubseki1.SetCellStyle(row, 0, "Output.Center.ControlColor.Black")
            'オッズ
            C1FlexGridKishuRitsuBubseki1(row, 2) = "オッズ"
            C1FlexGridKishuRitsuBubseki1.SetCellStyle(row, 2, "Output.Center.ControlColor.Black")

            '------- ------- -------
            Dim wName As Integer = 30
            Dim wOdds As Integer = 75
            '列の幅設定
            C1FlexGridKishuRitsuBubseki1.Cols(0).Width = wName
            C1FlexGridKishuRitsuBubseki1.Cols(1).Width = wName
            C1FlexGridKishuRitsuBubseki1.Cols(2).Width = wOdds
            C1FlexGridKishuRitsuBubseki1.Cols(3).Width = wOdds
            C1FlexGridKishuRitsuBubseki1.Cols(4).Width = wOdds

            '表のサイズを求める
            Dim w As Integer = 0
            Dim h As Integer

            ' Column widths total 30+30+3×75 = 285, so the control width is 285 + 22 = 307. The
            ' row heights are summed, but the height is then fixed at 280.
            For i As Integer = 0 To C1FlexGridKishuRitsuBubseki1.Cols.Count - 1
                w += C1FlexGridKishuRitsuBubseki1.Cols(i).Width
            Next
            h = 0
            ' The loop reuses row as its counter, which is harmless here because all writes that
            ' use row are already done.
            For row = 0 To C1FlexGridKishuRitsuBubseki1.Rows.Count - 1
                h += C1FlexGridKishuRitsuBubseki1.Rows(row).Height
            Next

            '表のサイズを設定
            C1FlexGridKishuRitsuBubseki1.Width = w + 22
            C1FlexGridKishuRitsuBubseki1.Height = 280

            ' Unlike the other two grids, this one is placed at fixed form coordinates (10, 10)
            ' rather than relative to another control.
            C1FlexGridKishuRitsuBubseki1.Left = 10
            C1FlexGridKishuRitsuBubseki1.Top = 10

        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try

    End Sub
End Class
