' Rebuilds one of the form's two race-card grids as an empty card with headers only. It picks the
' grid by card number and resets its size and options. It then writes a three-row header of merged
' title cells into rows 0 to 2, sets every column width, and zeroes the widths of the columns the
' chosen card should not show. Both cards share one 77-column layout addressed through the _COL_
' constants, so the two grids differ only in which columns are hidden and how the grid is sized
' and placed. Card 2 is positioned directly under C1DockingTab1, whose height the card 1 call
' sets, so clearing card 1 before card 2 gives the intended stacking. Calls from another thread
' are passed to the UI thread before any control is touched.
Imports KeirinCom.CommonConst
Imports KeirinCom.RaceDataClass

Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets grid pCardNo, which must be 1 or 2, to a header-only race card; any other value
    ''' returns without touching either grid. Rows 3 to 11 are left blank.
    ''' </summary>
    Private Sub ClearC1FlexGridRaceCard(ByVal pCardNo As Integer)
        ' Controls may only be touched on the thread that created them, so a call from another
        ' thread re-enters this same method through Invoke, with the card number packed in an
        ' object array. Invoke waits until the UI-thread run finishes, and Exit Sub stops the
        ' original thread from building the grid a second time.
        If Me.InvokeRequired Then
            Invoke(New Delegate1(AddressOf ClearC1FlexGridRaceCard), New Object() {pCardNo})
            Exit Sub
        End If

        ' Only 1 and 2 map to a grid. The early exit for other values happens before the Try, so
        ' the Finally block that restores Redraw never runs against an unassigned grid.
        Dim _FlexGrid As C1.Win.C1FlexGrid.C1FlexGrid
        If pCardNo = 1 Then
            _FlexGrid = Me.C1FlexGridRaceCard1

        ElseIf pCardNo = 2 Then
            _FlexGrid = Me.C1FlexGridRaceCard2
        Else
            Exit Sub
        End If

        ' An exception from any step below is handed to ExceptionProcess and not passed to the
        ' caller. Header cells, merges and widths written before the failure stay as they are.
        Try


            ' Clear empties the existing contents before the layout is rebuilt. Redraw is then
            ' switched off so that the many cell, merge and width changes below do not each cause
            ' a repaint; the Finally block switches it back on.
            _FlexGrid.Clear()
            _FlexGrid.Redraw = False
            _FlexGrid.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.AlwaysNone
            ' WordWrap lets the captions built with vbCrLf show as stacked lines inside a single
            ' cell.
            _FlexGrid.Styles.Normal.WordWrap = True

            ' The grid is 77 columns by 12 rows: rows 0 to 2 form the header band and rows 3 to 11
            ' give nine data rows. Every _COL_ index used below, plus any merge offset added to
            ' it, must stay below 77. Otherwise the grid indexer throws and the rest of the layout
            ' is skipped through the Catch.
            _FlexGrid.Cols.Count = 77
            _FlexGrid.Rows.Count = 12
            ' With no fixed or frozen rows or columns, the header band is made of ordinary cells.
            ' They look like titles only through the "Title" style and the merges, and they scroll
            ' horizontally together with the data.
            _FlexGrid.Rows.Fixed = 0
            _FlexGrid.Rows.Frozen = 0
            _FlexGrid.Cols.Fixed = 0
            _FlexGrid.Cols.Frozen = 0
            _FlexGrid.AllowEditing = False
            ' With custom merging, only the ranges added to MergedRanges are drawn as merged.
            ' Neighbouring cells that hold equal text are not joined automatically.
            _FlexGrid.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Custom

            '文字を中央にする
            _FlexGrid.Styles.Fixed.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            _FlexGrid.Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter

            '水平スクロールバーのみ表示
            _FlexGrid.ScrollBars = ScrollBars.Horizontal
            'フォーカスを移したときにセル範囲全体に枠線を表示します。
            _FlexGrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Light
            'フォーカスを移したときにセル範囲全体が反転表示されることを防ぎます。
            _FlexGrid.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            'コントロールのボーダー（境界線）のスタイルを設定
            _FlexGrid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            '高さ
            _FlexGrid.Rows(0).Height = 30
            _FlexGrid.Rows(1).Height = 30
            _FlexGrid.Rows(2).Height = 30
            ' Header rows are 30 pixels high and data rows 23, so the twelve rows total 3 × 30 + 9
            ' × 23 = 297. The height sum at the end of the method depends on these values.
            For R As Integer = 3 To 11
                _FlexGrid.Rows(R).Height = 23
            Next

            '車番
            Dim C As Integer
            ' C holds the current column index and cr the range being merged. Both are reused for
            ' every header block, so each block assigns C again before using it.
            Dim cr As C1.Win.C1FlexGrid.CellRange

            ' Single-level columns follow one pattern. The caption goes in row 0, rows 0 to 2 of
            ' that column are merged into one tall cell, and the Title style is set on the
            ' top-left cell, which is the cell a merged range displays.
            C = _COL_SHABAN
            _FlexGrid.Item(0, C) = "車" & vbCrLf & "番"
            cr = _FlexGrid.GetCellRange(0, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_WAKUBAN
            _FlexGrid.Item(0, C) = "枠" & vbCrLf & "番"
            cr = _FlexGrid.GetCellRange(0, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_MARKIN
            _FlexGrid.Item(0, C) = "予" & vbCrLf & "想" & vbCrLf & "印"
            cr = _FlexGrid.GetCellRange(0, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_SENSHU_SIMEI
            _FlexGrid.Item(0, C) = "氏名"
            cr = _FlexGrid.GetCellRange(0, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_TOROKUBANGO
            _FlexGrid.Item(0, C) = "登録" & vbCrLf & "番号"
            cr = _FlexGrid.GetCellRange(0, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_AGE
            _FlexGrid.Item(0, C) = "年" & vbCrLf & "齢"
            cr = _FlexGrid.GetCellRange(0, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_HUKEN
            _FlexGrid.Item(0, C) = "地区" & vbCrLf & "(府県)"
            cr = _FlexGrid.GetCellRange(0, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_LINEGROUP
            ' This four-line caption depends on the 90-pixel height of merged rows 0 to 2 (3 ×
            ' 30), because its column is only 23 pixels wide.
            _FlexGrid.Item(0, C) = "並" & vbCrLf & "び" & vbCrLf & "予" & vbCrLf & "想"
            cr = _FlexGrid.GetCellRange(0, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_HOMEBANK
            _FlexGrid.Item(0, C) = "ホーム" & vbCrLf & "バンク"
            cr = _FlexGrid.GetCellRange(0, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_SOTSUGYOKI
            _FlexGrid.Item(0, C) = "期別"
            cr = _FlexGrid.GetCellRange(0, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            ' Two-level group. The row-0 caption is merged across this column and the next (C to C
            ' + 1). Each sub-caption below is merged down rows 1 and 2 of its own column, so the
            ' block is two columns wide and three rows tall.
            C = _COL_KYUHAN_ZENKI
            _FlexGrid.Item(0, C) = "級班"
            cr = _FlexGrid.GetCellRange(0, C, 0, C + 1) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            ' The second sub-caption sits under the row-0 caption only if _COL_KYUHAN_NOW is
            ' _COL_KYUHAN_ZENKI + 1, the column that merge covers.
            C = _COL_KYUHAN_ZENKI
            _FlexGrid.Item(1, C) = "前"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_KYUHAN_NOW
            _FlexGrid.Item(1, C) = "今"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_KYAKUSHITSU
            _FlexGrid.Item(0, C) = "脚" & vbCrLf & "質"
            cr = _FlexGrid.GetCellRange(0, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_GEARBAISOKU_B
            _FlexGrid.Item(0, C) = "ギア" & vbCrLf & "倍速"
            ' This caption is merged over three rows and two columns, C and C + 1. Both gear
            ' columns are given width 19 below, so the caption spans a combined 38 pixels on card
            ' 1, provided _COL_GEARBAISOKU_A is the column after C.
            cr = _FlexGrid.GetCellRange(0, C, 2, C + 1) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_SHIKKAKUTEN
            _FlexGrid.Item(0, C) = "失" & vbCrLf & "格" & vbCrLf & "点"
            cr = _FlexGrid.GetCellRange(0, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_SENSHU_COMMENT
            ' The comment column is the widest, at 208 pixels on card 1; card 2 sets it to 0.
            _FlexGrid.Item(0, C) = "選手コメント"
            cr = _FlexGrid.GetCellRange(0, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            ' Three-level group whose row-0 caption spans C to C + 14, fifteen columns. They are
            ' one points column, four finish counts, four 決まり手 counts, three position counts and
            ' three rates, and all their indices must fall inside that span. Row 1 holds the
            ' sub-group captions and row 2 the individual labels.
            C = _COL_TYO4M_KYOSOTOKUTEN
            _FlexGrid.Item(0, C) = "直近4か月成績"
            cr = _FlexGrid.GetCellRange(0, C, 0, C + 14) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_TYO4M_KYOSOTOKUTEN
            ' The points column has no row-2 label, so its caption is merged down rows 1 and 2,
            ' under the group caption in row 0.
            _FlexGrid.Item(1, C) = "競走" & vbCrLf & "得点"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_TYO4M_CHAKU1_CNT
            _FlexGrid.Item(1, C) = "着数"
            ' This row-1 caption spans four columns, C to C + 3, over the four finish-count
            ' columns that row 2 labels one by one.
            cr = _FlexGrid.GetCellRange(1, C, 1, C + 3) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            ' Row-2 labels are single cells, so each needs its own call to SetCellStyle.
            C = _COL_TYO4M_CHAKU1_CNT
            _FlexGrid.Item(2, C) = "１"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO4M_CHAKU2_CNT
            _FlexGrid.Item(2, C) = "２"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO4M_CHAKU3_CNT
            _FlexGrid.Item(2, C) = "３"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO4M_CHAKU_GAI_CNT
            _FlexGrid.Item(2, C) = "外"
            cr = _FlexGrid.GetCellRange(2, C, 2, C) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(2, C, "Title")

            ' The next four columns start right after the finish counts. Their row-1 caption again
            ' spans C to C + 3, and row 2 labels each column.
            C = _COL_TYO4M_NIGE_CNT
            _FlexGrid.Item(1, C) = "決まり手"
            cr = _FlexGrid.GetCellRange(1, C, 1, C + 3) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_TYO4M_NIGE_CNT
            _FlexGrid.Item(2, C) = "逃"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO4M_MAKURI_CNT
            _FlexGrid.Item(2, C) = "捲"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO4M_SASHI_CNT
            _FlexGrid.Item(2, C) = "差"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO4M_MARK_CNT
            _FlexGrid.Item(2, C) = "マ"
            _FlexGrid.SetCellStyle(2, C, "Title")

            ' The position sub-group spans three columns, C to C + 2, labelled B, H and S in row
            ' 2.
            C = _COL_TYO4M_POSITION_B_CNT
            _FlexGrid.Item(1, C) = "ポジション"
            cr = _FlexGrid.GetCellRange(1, C, 1, C + 2) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_TYO4M_POSITION_B_CNT
            _FlexGrid.Item(2, C) = "B"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO4M_POSITION_H_CNT
            _FlexGrid.Item(2, C) = "H"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO4M_POSITION_S_CNT
            _FlexGrid.Item(2, C) = "S"
            _FlexGrid.SetCellStyle(2, C, "Title")

            ' The three rate columns have no row-2 label, so each caption is merged down through
            ' rows 1 and 2.
            C = _COL_TYO4M_SHORITSU
            _FlexGrid.Item(1, C) = "勝率"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")


            C = _COL_TYO4M_RENRITSU2
            _FlexGrid.Item(1, C) = "２連" & vbCrLf & "対率"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_TYO4M_RENRITSU3
            _FlexGrid.Item(1, C) = "３連" & vbCrLf & "対率"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            ' The one-year block repeats the 4-month layout without a points column. Its row-0
            ' caption covers C to C + 13, fourteen columns: four finish counts, four 決まり手 counts,
            ' three position counts and three rates.
            C = _COL_TYO1Y_CHAKU1_CNT
            _FlexGrid.Item(0, C) = "種目別　直近１年成績"
            cr = _FlexGrid.GetCellRange(0, C, 0, C + 13) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_TYO1Y_CHAKU1_CNT
            _FlexGrid.Item(1, C) = "着数"
            ' The row-1 spans match the 4-month block: four, four and then three columns.
            cr = _FlexGrid.GetCellRange(1, C, 1, C + 3) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_TYO1Y_CHAKU1_CNT
            _FlexGrid.Item(2, C) = "１"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO1Y_CHAKU2_CNT
            _FlexGrid.Item(2, C) = "２"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO1Y_CHAKU3_CNT
            _FlexGrid.Item(2, C) = "３"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO1Y_CHAKU_GAI_CNT
            _FlexGrid.Item(2, C) = "外"
            _FlexGrid.SetCellStyle(2, C, "Title")


            C = _COL_TYO1Y_NIGE_CNT
            _FlexGrid.Item(1, C) = "決まり手"
            cr = _FlexGrid.GetCellRange(1, C, 1, C + 3) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_TYO1Y_NIGE_CNT
            _FlexGrid.Item(2, C) = "逃"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO1Y_MAKURI_CNT
            _FlexGrid.Item(2, C) = "捲"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO1Y_SASHI_CNT
            _FlexGrid.Item(2, C) = "差"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO1Y_MARK_CNT
            _FlexGrid.Item(2, C) = "マ"
            _FlexGrid.SetCellStyle(2, C, "Title")

            C = _COL_TYO1Y_POSITION_B_CNT
            _FlexGrid.Item(1, C) = "ポジション"
            cr = _FlexGrid.GetCellRange(1, C, 1, C + 2) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_TYO1Y_POSITION_B_CNT
            _FlexGrid.Item(2, C) = "B"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO1Y_POSITION_H_CNT
            _FlexGrid.Item(2, C) = "H"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_TYO1Y_POSITION_S_CNT
            _FlexGrid.Item(2, C) = "S"
            _FlexGrid.SetCellStyle(2, C, "Title")

            C = _COL_TYO1Y_SHORITSU
            _FlexGrid.Item(1, C) = "勝率"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")


            C = _COL_TYO1Y_RENRITSU2
            _FlexGrid.Item(1, C) = "２連" & vbCrLf & "対率"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_TYO1Y_RENRITSU3
            _FlexGrid.Item(1, C) = "３連" & vbCrLf & "対率"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")


            C = _COL_KONSETSU_SEISEKI1
            _FlexGrid.Item(0, C) = "今場の成績"
            ' Four columns, C to C + 3, one for each numbered run. Each is merged down rows 1 and
            ' 2 under the shared row-0 caption.
            cr = _FlexGrid.GetCellRange(0, C, 0, C + 3) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_KONSETSU_SEISEKI1
            _FlexGrid.Item(1, C) = "１" & vbCrLf & "走" & vbCrLf & "目"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_KONSETSU_SEISEKI2
            _FlexGrid.Item(1, C) = "２" & vbCrLf & "走" & vbCrLf & "目"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_KONSETSU_SEISEKI3
            _FlexGrid.Item(1, C) = "３" & vbCrLf & "走" & vbCrLf & "目"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_KONSETSU_SEISEKI4
            _FlexGrid.Item(1, C) = "４" & vbCrLf & "走" & vbCrLf & "目"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_TAISENSEISEKI_SOGO
            _FlexGrid.Item(0, C) = "対戦成績　(直近１年間）"
            ' The head-to-head caption spans C to C + 9, ten columns: the overall column plus one
            ' column for each car number from 1 to 9.
            cr = _FlexGrid.GetCellRange(0, C, 0, C + 9) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_TAISENSEISEKI_SOGO
            _FlexGrid.Item(1, C) = "総合"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            ' Each per-car column shows its circled number in row 1 and an empty row 2, both left
            ' unmerged. Both cells take that car's own style, "Shaban1" to "Shaban9", which must
            ' exist in the grid's Styles, so the colouring fills the header height of the column.
            C = _COL_TAISENSEISEKI_FOR_SHABAN1
            _FlexGrid.Item(1, C) = "①"
            _FlexGrid.SetCellStyle(1, C, "Shaban1")
            _FlexGrid.Item(2, C) = ""
            _FlexGrid.SetCellStyle(2, C, "Shaban1")

            C = _COL_TAISENSEISEKI_FOR_SHABAN2
            _FlexGrid.Item(1, C) = "②"
            _FlexGrid.SetCellStyle(1, C, "Shaban2")
            _FlexGrid.Item(2, C) = ""
            _FlexGrid.SetCellStyle(2, C, "Shaban2")

            C = _COL_TAISENSEISEKI_FOR_SHABAN3
            _FlexGrid.Item(1, C) = "③"
            _FlexGrid.SetCellStyle(1, C, "Shaban3")
            _FlexGrid.Item(2, C) = ""
            _FlexGrid.SetCellStyle(2, C, "Shaban3")

            C = _COL_TAISENSEISEKI_FOR_SHABAN4
            _FlexGrid.Item(1, C) = "④"
            _FlexGrid.SetCellStyle(1, C, "Shaban4")
            _FlexGrid.Item(2, C) = ""
            _FlexGrid.SetCellStyle(2, C, "Shaban4")

            C = _COL_TAISENSEISEKI_FOR_SHABAN5
            _FlexGrid.Item(1, C) = "⑤"
            _FlexGrid.SetCellStyle(1, C, "Shaban5")
            _FlexGrid.Item(2, C) = ""
            _FlexGrid.SetCellStyle(2, C, "Shaban5")

            C = _COL_TAISENSEISEKI_FOR_SHABAN6
            _FlexGrid.Item(1, C) = "⑥"
            _FlexGrid.SetCellStyle(1, C, "Shaban6")
            _FlexGrid.Item(2, C) = ""
            _FlexGrid.SetCellStyle(2, C, "Shaban6")

            C = _COL_TAISENSEISEKI_FOR_SHABAN7
            _FlexGrid.Item(1, C) = "⑦"
            _FlexGrid.SetCellStyle(1, C, "Shaban7")
            _FlexGrid.Item(2, C) = ""
            _FlexGrid.SetCellStyle(2, C, "Shaban7")

            C = _COL_TAISENSEISEKI_FOR_SHABAN8
            _FlexGrid.Item(1, C) = "⑧"
            _FlexGrid.SetCellStyle(1, C, "Shaban8")
            _FlexGrid.Item(2, C) = ""
            _FlexGrid.SetCellStyle(2, C, "Shaban8")

            C = _COL_TAISENSEISEKI_FOR_SHABAN9
            _FlexGrid.Item(1, C) = "⑨"
            _FlexGrid.SetCellStyle(1, C, "Shaban9")
            _FlexGrid.Item(2, C) = ""
            _FlexGrid.SetCellStyle(2, C, "Shaban9")

            C = _COL_2RT_1CHAKU_SHIJIRITSU
            _FlexGrid.Item(0, C) = "人気支持率"
            ' The support-rate caption spans seven columns, C to C + 6: three for the two-car
            ' group and four for the three-car group.
            cr = _FlexGrid.GetCellRange(0, C, 0, C + 6) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")


            C = _COL_2RT_1CHAKU_SHIJIRITSU
            _FlexGrid.Item(1, C) = "２車単"
            ' The two-car sub-group spans C to C + 2 in row 1, with first-place, second-place and
            ' combined labels in row 2.
            cr = _FlexGrid.GetCellRange(1, C, 1, C + 2) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_2RT_1CHAKU_SHIJIRITSU
            _FlexGrid.Item(2, C) = "１着"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_2RT_2CHAKU_SHIJIRITSU
            _FlexGrid.Item(2, C) = "２着"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_2RT_GOSEI_SHIJIRITSU
            _FlexGrid.Item(2, C) = "合成"
            cr = _FlexGrid.GetCellRange(2, C, 2, C) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(2, C, "Title")

            C = _COL_3RT_1CHAKU_SHIJIRITSU
            _FlexGrid.Item(1, C) = "３連単"
            ' The three-car sub-group spans four columns, C to C + 3, labelled first, second,
            ' third and combined in row 2.
            cr = _FlexGrid.GetCellRange(1, C, 1, C + 3) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_3RT_1CHAKU_SHIJIRITSU
            _FlexGrid.Item(2, C) = "１着"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_3RT_2CHAKU_SHIJIRITSU
            _FlexGrid.Item(2, C) = "２着"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_3RT_3CHAKU_SHIJIRITSU
            _FlexGrid.Item(2, C) = "３着"
            _FlexGrid.SetCellStyle(2, C, "Title")
            C = _COL_3RT_GOSEI_SHIJIRITSU
            _FlexGrid.Item(2, C) = "合成"
            cr = _FlexGrid.GetCellRange(2, C, 2, C) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(2, C, "Title")

            C = _COL_KEKKA_CHAKUJYUN
            _FlexGrid.Item(0, C) = "レース結果"
            ' The result caption spans six columns, C to C + 5. Each sub-caption below it is
            ' merged down rows 1 and 2.
            cr = _FlexGrid.GetCellRange(0, C, 0, C + 5) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_KEKKA_CHAKUJYUN
            _FlexGrid.Item(1, C) = "着" & vbCrLf & "順"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_KEKKA_CHAKUSA
            _FlexGrid.Item(1, C) = "着差"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_KEKKA_AGARI
            _FlexGrid.Item(1, C) = "上リ"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_KEKKA_KIMARITE
            _FlexGrid.Item(1, C) = "決ま" & vbCrLf & "り手"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_KEKKA_POSITION
            _FlexGrid.Item(1, C) = "H/B"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            ' This column gets a header like the others, but its width is 0 on both cards.
            C = _COL_KEKKA_KOJINJYOKYO
            _FlexGrid.Item(1, C) = "個人状況"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")


            C = _COL_MARK_KYOSOTOKUTEN
            _FlexGrid.Item(0, C) = "ランキング早見"
            ' This four-column block, C to C + 3, is given captions, but every column in it gets
            ' width 0 below for both cards, so it never shows. Its cells still exist at these
            ' indices.
            cr = _FlexGrid.GetCellRange(0, C, 0, C + 3) 'セルをマージする
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(0, C, "Title")

            C = _COL_MARK_KYOSOTOKUTEN
            _FlexGrid.Item(1, C) = "競" & vbCrLf & "走" & vbCrLf & "点"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            ' These summary columns are separate from the _COL_2RT_GOSEI_SHIJIRITSU and
            ' _COL_3RT_GOSEI_SHIJIRITSU columns in the support-rate block.
            C = _COL_MARK_2RT_GOSEI_SHIJIRITSU '2連単合成率
            _FlexGrid.Item(1, C) = "人" & vbCrLf & "２" & vbCrLf & "単"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_MARK_3RT_GOSEI_SHIJIRITSU '3連単合成率
            _FlexGrid.Item(1, C) = "人" & vbCrLf & "３" & vbCrLf & "単"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            C = _COL_MARK_BACKCOUNT
            _FlexGrid.Item(1, C) = "B" & vbCrLf & "数"
            cr = _FlexGrid.GetCellRange(1, C, 2, C) '複数行をマージして１つのセルを構成する。
            _FlexGrid.MergedRanges.Add(cr)
            _FlexGrid.SetCellStyle(1, C, "Title")

            '列の幅
            _FlexGrid.Cols(_COL_SHABAN).Width = 23
            ' Widths are set for every column first, and the card-specific block afterwards
            ' overrides some of them with 0. That hides a column while keeping its index, header
            ' and merges intact.
            _FlexGrid.Cols(_COL_WAKUBAN).Width = 23
            _FlexGrid.Cols(_COL_MARKIN).Width = 23
            _FlexGrid.Cols(_COL_SENSHU_SIMEI).Width = 77
            _FlexGrid.Cols(_COL_TOROKUBANGO).Width = 60
            _FlexGrid.Cols(_COL_AGE).Width = 30
            _FlexGrid.Cols(_COL_KYAKUSHITSU).Width = 23
            _FlexGrid.Cols(_COL_HUKEN).Width = 70
            _FlexGrid.Cols(_COL_LINEGROUP).Width = 23
            _FlexGrid.Cols(_COL_HOMEBANK).Width = 50
            _FlexGrid.Cols(_COL_SOTSUGYOKI).Width = 40
            _FlexGrid.Cols(_COL_KYUHAN_ZENKI).Width = 30
            _FlexGrid.Cols(_COL_KYUHAN_NOW).Width = 30
            _FlexGrid.Cols(_COL_GEARBAISOKU_B).Width = 19
            _FlexGrid.Cols(_COL_GEARBAISOKU_A).Width = 19
            _FlexGrid.Cols(_COL_SHIKKAKUTEN).Width = 35
            _FlexGrid.Cols(_COL_SENSHU_COMMENT).Width = 208
            ' Shared width fields (_WidthKyosoTokuten, _WidthChakusu, _WidthChakuRitsu) keep like
            ' columns equal across the 4-month and one-year blocks. Changing one of them resizes
            ' every column that uses it.
            _FlexGrid.Cols(_COL_TYO4M_KYOSOTOKUTEN).Width = _WidthKyosoTokuten '競走得点
            _FlexGrid.Cols(_COL_TYO4M_CHAKU1_CNT).Width = _WidthChakusu  '着数１
            _FlexGrid.Cols(_COL_TYO4M_CHAKU2_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO4M_CHAKU3_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO4M_CHAKU_GAI_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO4M_NIGE_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO4M_MAKURI_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO4M_SASHI_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO4M_MARK_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO4M_POSITION_B_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO4M_POSITION_H_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO4M_POSITION_S_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO4M_SHORITSU).Width = _WidthChakuRitsu '着率
            _FlexGrid.Cols(_COL_TYO4M_RENRITSU2).Width = _WidthChakuRitsu '連対率
            _FlexGrid.Cols(_COL_TYO4M_RENRITSU3).Width = _WidthChakuRitsu '３連対率
            _FlexGrid.Cols(_COL_TYO1Y_CHAKU1_CNT).Width = _WidthChakusu '着数
            _FlexGrid.Cols(_COL_TYO1Y_CHAKU2_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO1Y_CHAKU3_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO1Y_CHAKU_GAI_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO1Y_NIGE_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO1Y_MAKURI_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO1Y_SASHI_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO1Y_MARK_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO1Y_POSITION_B_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO1Y_POSITION_H_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO1Y_POSITION_S_CNT).Width = _WidthChakusu
            _FlexGrid.Cols(_COL_TYO1Y_SHORITSU).Width = _WidthChakuRitsu '着率
            _FlexGrid.Cols(_COL_TYO1Y_RENRITSU2).Width = _WidthChakuRitsu '連対率
            _FlexGrid.Cols(_COL_TYO1Y_RENRITSU3).Width = _WidthChakuRitsu '３連対率
            ' The four per-run columns are a fixed 35 pixels each and are visible only on card 1.
            _FlexGrid.Cols(_COL_KONSETSU_SEISEKI1).Width = 35 '今節成績１
            _FlexGrid.Cols(_COL_KONSETSU_SEISEKI2).Width = 35 '今節成績２
            _FlexGrid.Cols(_COL_KONSETSU_SEISEKI3).Width = 35 '今節成績３
            _FlexGrid.Cols(_COL_KONSETSU_SEISEKI4).Width = 35 '今節成績4
            ' All ten head-to-head columns share _WidthTaisenSeiseki, so on card 2 the block is
            ' ten times that width.
            _FlexGrid.Cols(_COL_TAISENSEISEKI_SOGO).Width = _WidthTaisenSeiseki '総合
            _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN1).Width = _WidthTaisenSeiseki '対戦成績車番１
            _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN2).Width = _WidthTaisenSeiseki
            _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN3).Width = _WidthTaisenSeiseki
            _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN4).Width = _WidthTaisenSeiseki
            _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN5).Width = _WidthTaisenSeiseki
            _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN6).Width = _WidthTaisenSeiseki
            _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN7).Width = _WidthTaisenSeiseki
            _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN8).Width = _WidthTaisenSeiseki
            _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN9).Width = _WidthTaisenSeiseki
            ' The seven support-rate columns share _WidthShijiRitsu and appear only on card 1.
            _FlexGrid.Cols(_COL_2RT_1CHAKU_SHIJIRITSU).Width = _WidthShijiRitsu '二車単1着
            _FlexGrid.Cols(_COL_2RT_2CHAKU_SHIJIRITSU).Width = _WidthShijiRitsu '二車単2着
            _FlexGrid.Cols(_COL_2RT_GOSEI_SHIJIRITSU).Width = _WidthShijiRitsu '二車単合成
            _FlexGrid.Cols(_COL_3RT_1CHAKU_SHIJIRITSU).Width = _WidthShijiRitsu '三連単1着
            _FlexGrid.Cols(_COL_3RT_2CHAKU_SHIJIRITSU).Width = _WidthShijiRitsu '三連単2着
            _FlexGrid.Cols(_COL_3RT_3CHAKU_SHIJIRITSU).Width = _WidthShijiRitsu '三連単3着
            _FlexGrid.Cols(_COL_3RT_GOSEI_SHIJIRITSU).Width = _WidthShijiRitsu '三連単合成
            _FlexGrid.Cols(_COL_KEKKA_CHAKUJYUN).Width = 30 '着順
            _FlexGrid.Cols(_COL_KEKKA_CHAKUSA).Width = 50 '着差
            _FlexGrid.Cols(_COL_KEKKA_AGARI).Width = 40 '上り
            _FlexGrid.Cols(_COL_KEKKA_KIMARITE).Width = 35 '決まり手
            _FlexGrid.Cols(_COL_KEKKA_POSITION).Width = 35 'H/B
            ' Width 0 hides these five columns on both cards, whatever the card-specific block
            ' below does.
            _FlexGrid.Cols(_COL_KEKKA_KOJINJYOKYO).Width = 0 '個人状況
            _FlexGrid.Cols(_COL_MARK_KYOSOTOKUTEN).Width = 0
            _FlexGrid.Cols(_COL_MARK_2RT_GOSEI_SHIJIRITSU).Width = 0
            _FlexGrid.Cols(_COL_MARK_3RT_GOSEI_SHIJIRITSU).Width = 0
            _FlexGrid.Cols(_COL_MARK_BACKCOUNT).Width = 0


            ' Card 1 hides the one-year block and the head-to-head block. It keeps the columns
            ' from _COL_SHABAN through the 4-month block, plus the per-run, support-rate and
            ' visible result columns.
            If pCardNo = 1 Then       '一覧表（基本情報）
                _FlexGrid.Cols(_COL_TYO1Y_CHAKU1_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO1Y_CHAKU2_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO1Y_CHAKU3_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO1Y_CHAKU_GAI_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO1Y_NIGE_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO1Y_MAKURI_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO1Y_SASHI_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO1Y_MARK_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO1Y_POSITION_B_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO1Y_POSITION_H_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO1Y_POSITION_S_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO1Y_SHORITSU).Width = 0
                _FlexGrid.Cols(_COL_TYO1Y_RENRITSU2).Width = 0
                _FlexGrid.Cols(_COL_TYO1Y_RENRITSU3).Width = 0
                _FlexGrid.Cols(_COL_TAISENSEISEKI_SOGO).Width = 0
                _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN1).Width = 0
                _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN2).Width = 0
                _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN3).Width = 0
                _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN4).Width = 0
                _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN5).Width = 0
                _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN6).Width = 0
                _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN7).Width = 0
                _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN8).Width = 0
                _FlexGrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN9).Width = 0
            ElseIf pCardNo = 2 Then
                ' Card 2 hides everything except _COL_SHABAN, the one-year block and the
                ' head-to-head block. _COL_SHABAN keeps its width of 23, so each row still shows
                ' its car number next to those statistics.
                _FlexGrid.Cols(_COL_WAKUBAN).Width = 0
                _FlexGrid.Cols(_COL_MARKIN).Width = 0
                _FlexGrid.Cols(_COL_SENSHU_SIMEI).Width = 0
                _FlexGrid.Cols(_COL_TOROKUBANGO).Width = 0
                _FlexGrid.Cols(_COL_AGE).Width = 0
                _FlexGrid.Cols(_COL_HUKEN).Width = 0
                _FlexGrid.Cols(_COL_HOMEBANK).Width = 0
                _FlexGrid.Cols(_COL_SOTSUGYOKI).Width = 0
                _FlexGrid.Cols(_COL_KYUHAN_ZENKI).Width = 0
                _FlexGrid.Cols(_COL_KYUHAN_NOW).Width = 0
                _FlexGrid.Cols(_COL_KYAKUSHITSU).Width = 0
                _FlexGrid.Cols(_COL_GEARBAISOKU_B).Width = 0
                _FlexGrid.Cols(_COL_GEARBAISOKU_A).Width = 0
                _FlexGrid.Cols(_COL_SHIKKAKUTEN).Width = 0
                _FlexGrid.Cols(_COL_SENSHU_COMMENT).Width = 0
                _FlexGrid.Cols(_COL_LINEGROUP).Width = 0
                _FlexGrid.Cols(_COL_TYO4M_KYOSOTOKUTEN).Width = 0 '競走得点
                _FlexGrid.Cols(_COL_TYO4M_CHAKU1_CNT).Width = 0  '着数１
                _FlexGrid.Cols(_COL_TYO4M_CHAKU2_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO4M_CHAKU3_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO4M_CHAKU_GAI_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO4M_NIGE_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO4M_MAKURI_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO4M_SASHI_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO4M_MARK_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO4M_POSITION_B_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO4M_POSITION_H_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO4M_POSITION_S_CNT).Width = 0
                _FlexGrid.Cols(_COL_TYO4M_SHORITSU).Width = 0 '着率
                _FlexGrid.Cols(_COL_TYO4M_RENRITSU2).Width = 0 '連対率
                _FlexGrid.Cols(_COL_TYO4M_RENRITSU3).Width = 0 '３連対率
                _FlexGrid.Cols(_COL_KONSETSU_SEISEKI1).Width = 0 '今節成績１
                _FlexGrid.Cols(_COL_KONSETSU_SEISEKI2).Width = 0 '今節成績２
                _FlexGrid.Cols(_COL_KONSETSU_SEISEKI3).Width = 0 '今節成績３
                _FlexGrid.Cols(_COL_KONSETSU_SEISEKI4).Width = 0 '今節成績4

                _FlexGrid.Cols(_COL_KEKKA_CHAKUJYUN).Width = 0 '着順
                _FlexGrid.Cols(_COL_KEKKA_CHAKUSA).Width = 0 '着差
                _FlexGrid.Cols(_COL_KEKKA_AGARI).Width = 0 '上り
                _FlexGrid.Cols(_COL_KEKKA_KIMARITE).Width = 0 '決まり手
                _FlexGrid.Cols(_COL_KEKKA_POSITION).Width = 0 'H/B
                _FlexGrid.Cols(_COL_KEKKA_KOJINJYOKYO).Width = 0 '個人状況

                _FlexGrid.Cols(_COL_2RT_1CHAKU_SHIJIRITSU).Width = 0 '二車単1着
                _FlexGrid.Cols(_COL_2RT_2CHAKU_SHIJIRITSU).Width = 0 '二車単2着
                _FlexGrid.Cols(_COL_2RT_GOSEI_SHIJIRITSU).Width = 0 '二車単合成
                _FlexGrid.Cols(_COL_3RT_1CHAKU_SHIJIRITSU).Width = 0 '三連単1着
                _FlexGrid.Cols(_COL_3RT_2CHAKU_SHIJIRITSU).Width = 0 '三連単2着
                _FlexGrid.Cols(_COL_3RT_3CHAKU_SHIJIRITSU).Width = 0 '三連単3着
                _FlexGrid.Cols(_COL_3RT_GOSEI_SHIJIRITSU).Width = 0 '三連単合成
            End If

            '幅の計算
            Dim _W As Integer = 0
            For C = 0 To _FlexGrid.Cols.Count - 1
                _W += _FlexGrid.Cols(C).Width
            Next C

            ' Sums the row heights: 297 with the values set above. The grid or its container can
            ' then be sized to show all twelve rows without a vertical scrollbar.
            Dim _H As Integer = 0
            For R As Integer = 0 To _FlexGrid.Rows.Count - 1
                _H += _FlexGrid.Rows(R).Height
            Next
            ' Card 1 sets C1DockingTab1 to 297 + 34 = 331, which is 34 more than the rows need.
            ' Card 2 sizes the grid itself to 930 wide and 297 + 2 = 299 high.
            If pCardNo = 1 Then
                C1DockingTab1.Height = _H + 34
            ElseIf pCardNo = 2 Then
                _FlexGrid.Width = 930
                _FlexGrid.Height = _H + 2
            End If


            ' Card 1 is placed at Left 1, Top 2 in its parent. Card 2 is aligned with the tab's
            ' left edge, 3 pixels below its bottom, using whatever height C1DockingTab1 has now:
            ' 331 when card 1 has already been cleared with these row heights.
            If pCardNo = 1 Then
                _FlexGrid.Left = 1
                _FlexGrid.Top = 2

            ElseIf pCardNo = 2 Then

                _FlexGrid.Left = C1DockingTab1.Left
                _FlexGrid.Top = C1DockingTab1.Top + C1DockingTab1.Height + 3
            End If


        Catch ex As Exception
            ' Errors from any step go to ExceptionProcess and are not rethrown, so the caller
            ' carries on after a failure.
            ExceptionProcess(ex)
        Finally
            ' Runs after success and failure alike, so the grid is never left with painting
            ' switched off.
            _FlexGrid.Redraw = True
        End Try

    End Sub

End Class
