' Three routines lay out three read-only C1FlexGrid areas of the race card form, each positioned
' relative to grids laid out earlier. The payout grid sits under C1FlexGridRaceCard2. The bet-type
' selection grid sits to its right and has seven radio buttons attached. The odds grid sits to the
' right of the selection grid, with three buttons below it. The odds grid reads the selection
' grid's Left, Width and Height, so ClearC1FlexGridSelectOddsKachishiki must run before
' ClearC1FlexGridOddsHyo, and both need C1FlexGridRaceCard2 already sized and placed.
Option Explicit On 

Imports KeirinCom.Common

Imports C1.Win.C1FlexGrid
Imports KeirinCommander2.ErrorModule
Imports KeirinCommander2.MainModule

Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

#Region "変数"
    'オッズ的中率リスト

#End Region

#Region "　メイン処理 初期化"


    ''' <summary>
    ''' オッズ買い目表・・・払戻情報 画面の初期化 
    ''' </summary>
    Private Sub ClearC1FlexGridHaraimodoshi()

        ' Every setting in this routine is applied in order inside one Try, so an exception stops
        ' the layout at that point and leaves the grid partly configured.
        Try
            '画面初期化
            C1FlexGridHaraimodoshi.Clear()
            'ボタンは表示なし
            C1FlexGridHaraimodoshi.ShowButtons = 2
            'セル内データは折り返し　※このプロパティはスタイルではないので注意
            C1FlexGridHaraimodoshi.Styles.Normal.WordWrap = True

            ' This shared width is used for the narrow columns in every bet-type group: the first
            ' two columns of the two-element groups and the first three of the three-element
            ' groups.
            Dim CellWith As Integer = 18

            '初期の列数は23、行数は8
            C1FlexGridHaraimodoshi.Cols.Count = 23
            ' With no fixed or frozen rows or columns, every cell, headings included, is an
            ' ordinary cell whose look comes only from the named styles set below.
            C1FlexGridHaraimodoshi.Rows.Count = 8
            C1FlexGridHaraimodoshi.Rows.Fixed = 0
            C1FlexGridHaraimodoshi.Rows.Frozen = 0
            C1FlexGridHaraimodoshi.Cols.Fixed = 0
            C1FlexGridHaraimodoshi.Cols.Frozen = 0
            '入力不可
            C1FlexGridHaraimodoshi.AllowEditing = False
            'セルの結合は個別に指定
            C1FlexGridHaraimodoshi.AllowMerging = AllowMergingEnum.Custom
            '固定部分タテヨコセンタリング
            C1FlexGridHaraimodoshi.Styles.Fixed.TextAlign = 4
            '画像の位置を中央に (ビット演算子対応) 
            C1FlexGridHaraimodoshi.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter
            'スクロールバーを表示しない
            C1FlexGridHaraimodoshi.ScrollBars = ScrollBars.None
            'フォーカスした時は細い点線で表示する。
            C1FlexGridHaraimodoshi.FocusRect = FocusRectEnum.Light
            'フォーカスしたときハイライトさせない
            C1FlexGridHaraimodoshi.HighLight = 0  'ハイライトさせない
            '境界線の形状をテーマに合わせる
            C1FlexGridHaraimodoshi.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
            '行の高さの設定

            Dim intCol As Integer = 0
            Dim intRow As Integer = 0
            Dim objCellRange As C1.Win.C1FlexGrid.CellRange

            ' The row heights are the title row at 35, the bet-type heading row at 30, and six
            ' result rows (2–7) at 23 each. Their total, 203, feeds the control height below.
            C1FlexGridHaraimodoshi.Rows(0).Height = 35
            C1FlexGridHaraimodoshi.Rows(1).Height = 30
            For intRow = 2 To 7
                C1FlexGridHaraimodoshi.Rows(intRow).Height = 23
            Next

            '払戻情報　項目名表示の設定

            C1FlexGridHaraimodoshi(0, 0) = "払戻情報"
            ' Cols.Count - 1 is 22 here, so the title spans all 23 columns. This relies on the
            ' column count being set first. With AllowMergingEnum.Custom, only ranges added to
            ' MergedRanges are joined.
            objCellRange = C1FlexGridHaraimodoshi.GetCellRange(0, 0, 0, C1FlexGridHaraimodoshi.Cols.Count - 1)
            C1FlexGridHaraimodoshi.MergedRanges.Add(objCellRange)
            C1FlexGridHaraimodoshi.SetCellStyle(0, 0, "Big.TitleMain")

            intRow = 1

            ' Each bet-type heading covers a group of columns. Two-element types (columns 0–2,
            ' 3–5, 6–8, 9–11, 12–14) span three, and three-element types (15–18, 19–22) span four.
            ' The heading text sits in the group's first column, which is also the column styled
            ' with Kachishiki1 to Kachishiki7.
            C1FlexGridHaraimodoshi(intRow, 0) = "２枠複"
            objCellRange = C1FlexGridHaraimodoshi.GetCellRange(intRow, 0, intRow, 2)
            C1FlexGridHaraimodoshi.MergedRanges.Add(objCellRange)
            C1FlexGridHaraimodoshi.SetCellStyle(intRow, 0, "Kachishiki1")

            C1FlexGridHaraimodoshi(intRow, 3) = "２車単"
            objCellRange = C1FlexGridHaraimodoshi.GetCellRange(intRow, 3, intRow, 5)
            C1FlexGridHaraimodoshi.MergedRanges.Add(objCellRange)
            C1FlexGridHaraimodoshi.SetCellStyle(intRow, 3, "Kachishiki2")

            C1FlexGridHaraimodoshi(intRow, 6) = "２枠単"
            objCellRange = C1FlexGridHaraimodoshi.GetCellRange(intRow, 6, intRow, 8)
            C1FlexGridHaraimodoshi.MergedRanges.Add(objCellRange)
            C1FlexGridHaraimodoshi.SetCellStyle(intRow, 6, "Kachishiki3")

            C1FlexGridHaraimodoshi(intRow, 9) = "２車複"
            objCellRange = C1FlexGridHaraimodoshi.GetCellRange(intRow, 9, intRow, 11)
            C1FlexGridHaraimodoshi.MergedRanges.Add(objCellRange)
            C1FlexGridHaraimodoshi.SetCellStyle(intRow, 9, "Kachishiki4")

            C1FlexGridHaraimodoshi(intRow, 12) = "ワイド"
            objCellRange = C1FlexGridHaraimodoshi.GetCellRange(intRow, 12, intRow, 14)
            C1FlexGridHaraimodoshi.MergedRanges.Add(objCellRange)
            C1FlexGridHaraimodoshi.SetCellStyle(intRow, 12, "Kachishiki5")

            ' Three-element bet types get one extra narrow column, so this group and the next take
            ' four columns instead of three.
            C1FlexGridHaraimodoshi(intRow, 15) = "３連単"
            objCellRange = C1FlexGridHaraimodoshi.GetCellRange(intRow, 15, intRow, 18)
            C1FlexGridHaraimodoshi.MergedRanges.Add(objCellRange)
            C1FlexGridHaraimodoshi.SetCellStyle(intRow, 15, "Kachishiki6")

            C1FlexGridHaraimodoshi(intRow, 19) = "３連複"
            objCellRange = C1FlexGridHaraimodoshi.GetCellRange(intRow, 19, intRow, 22)
            C1FlexGridHaraimodoshi.MergedRanges.Add(objCellRange)
            C1FlexGridHaraimodoshi.SetCellStyle(intRow, 19, "Kachishiki7")

            '項目表の項目

            C1FlexGridHaraimodoshi.Cols(0).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(1).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(2).Width = 60

            C1FlexGridHaraimodoshi.Cols(3).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(4).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(5).Width = 75

            C1FlexGridHaraimodoshi.Cols(6).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(7).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(8).Width = 65

            C1FlexGridHaraimodoshi.Cols(9).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(10).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(11).Width = 70

            C1FlexGridHaraimodoshi.Cols(12).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(13).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(14).Width = 65

            C1FlexGridHaraimodoshi.Cols(15).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(16).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(17).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(18).Width = 85

            C1FlexGridHaraimodoshi.Cols(19).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(20).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(21).Width = CellWith
            C1FlexGridHaraimodoshi.Cols(22).Width = 80
            ' The result area (rows 2–7, all 23 columns) starts blank with one common style, so
            ' later output only has to write values.
            For intRow = 2 To 7
                For intCol = 0 To 22
                    C1FlexGridHaraimodoshi(intRow, intCol) = ""
                    C1FlexGridHaraimodoshi.SetCellStyle(intRow, intCol, "Output.Center.LightYellow.Black")
                Next
            Next

            ' Worked total: groups of 96, 111, 101, 106, 101, 139 and 134 give 788, so the control
            ' becomes 790 wide. The rows give 35 + 30 + 6×23 = 203, so it becomes 205 high. The +2
            ' adds room for the border.
            Dim intWithAll As Integer = 0
            For ColCounter As Integer = 0 To C1FlexGridHaraimodoshi.Cols.Count - 1
                intWithAll += C1FlexGridHaraimodoshi.Cols(ColCounter).Width
            Next
            Dim intHeightAll As Integer = 0
            For RowCounter As Integer = 0 To C1FlexGridHaraimodoshi.Rows.Count - 1
                intHeightAll += C1FlexGridHaraimodoshi.Rows(RowCounter).Height
            Next
            ' 枠の大きさを変更する
            C1FlexGridHaraimodoshi.Width = intWithAll + 2
            C1FlexGridHaraimodoshi.Height = intHeightAll + 2


            ' The grid is left-aligned with C1FlexGridRaceCard2 and placed 3 pixels below its
            ' bottom edge. The position uses that grid's bounds as they are at call time.
            C1FlexGridHaraimodoshi.Left = C1FlexGridRaceCard2.Left
            C1FlexGridHaraimodoshi.Top = C1FlexGridRaceCard2.Top + C1FlexGridRaceCard2.Height + 3


        Catch ex As Exception
            ' Exceptions are passed to ExceptionProcess rather than rethrown, so the caller
            ' continues with whatever layout was reached.
            Call ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' オッズ的中率の選択表示領域  
    ''' </summary>
    Private Sub ClearC1FlexGridSelectOddsKachishiki()

        Try
            '画面初期化
            C1FlexGridSelectOddsKachishiki.Clear()
            'ボタンは表示なし
            C1FlexGridSelectOddsKachishiki.ShowButtons = 2
            'セル内データは折り返し　※このプロパティはスタイルではないので注意
            C1FlexGridSelectOddsKachishiki.Styles.Normal.WordWrap = True
            '初期の列数は1、行数は7
            C1FlexGridSelectOddsKachishiki.Cols.Count = 1
            ' One column and seven rows give one cell per bet type. Row n holds the radio button
            ' for the nth bet type.
            C1FlexGridSelectOddsKachishiki.Cols.Fixed = 0
            C1FlexGridSelectOddsKachishiki.Cols.Frozen = 0
            C1FlexGridSelectOddsKachishiki.Rows.Count = 7
            C1FlexGridSelectOddsKachishiki.Rows.Fixed = 0
            C1FlexGridSelectOddsKachishiki.Rows.Frozen = 0
            '入力不可
            C1FlexGridSelectOddsKachishiki.AllowEditing = False
            'セルの結合は個別に指定
            C1FlexGridSelectOddsKachishiki.AllowMerging = AllowMergingEnum.Custom
            '固定部分タテヨコセンタリング
            C1FlexGridSelectOddsKachishiki.Styles.Fixed.TextAlign = 4
            '画像の位置を中央に (ビット演算子対応) 
            C1FlexGridSelectOddsKachishiki.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter
            'スクロールバーを表示しない
            C1FlexGridSelectOddsKachishiki.ScrollBars = ScrollBars.None
            'フォーカスした時は細い点線で表示する。
            C1FlexGridSelectOddsKachishiki.FocusRect = FocusRectEnum.Light
            'フォーカスしたときハイライトさせない
            C1FlexGridSelectOddsKachishiki.HighLight = 0   'ハイライトさせない
            '境界線の形状をテーマに合わせる
            C1FlexGridSelectOddsKachishiki.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
            '行の高さの設定
            For intRow As Integer = 0 To 6
                ' All seven rows are 35 high (245 in total). The control height set below does not
                ' come from this sum.
                C1FlexGridSelectOddsKachishiki.Rows(intRow).Height = 35
            Next
            ' Each call appends seven HostedControl entries to _OddsKachishiki, pairing each radio
            ' button with this grid at row 0–6, column 0. Nothing in this routine empties the list
            ' first.
            _OddsKachishiki.Add(New HostedControl(C1FlexGridSelectOddsKachishiki, RdoOddsKachishiki1, 0, 0))
            _OddsKachishiki.Add(New HostedControl(C1FlexGridSelectOddsKachishiki, RdoOddsKachishiki2, 1, 0))
            _OddsKachishiki.Add(New HostedControl(C1FlexGridSelectOddsKachishiki, RdoOddsKachishiki3, 2, 0))
            _OddsKachishiki.Add(New HostedControl(C1FlexGridSelectOddsKachishiki, RdoOddsKachishiki4, 3, 0))
            _OddsKachishiki.Add(New HostedControl(C1FlexGridSelectOddsKachishiki, RdoOddsKachishiki5, 4, 0))
            _OddsKachishiki.Add(New HostedControl(C1FlexGridSelectOddsKachishiki, RdoOddsKachishiki6, 5, 0))
            _OddsKachishiki.Add(New HostedControl(C1FlexGridSelectOddsKachishiki, RdoOddsKachishiki7, 6, 0))

            'オッズ的中率　項目名を保持しておく
            RdoOddsKachishiki1.Text = "２枠複"
            ' The radio labels follow the same order as the payout grid's headings. Button n
            ' carries the bet type whose heading is styled Kachishiki n there.
            RdoOddsKachishiki2.Text = "２車単"
            RdoOddsKachishiki3.Text = "２枠単"
            RdoOddsKachishiki4.Text = "２車複"
            RdoOddsKachishiki5.Text = "ワイド"
            RdoOddsKachishiki6.Text = "３連単"
            RdoOddsKachishiki7.Text = "３連複"

            '項目表の項目
            C1FlexGridSelectOddsKachishiki.Cols(0).Width = 75

            Dim intWithAll As Integer = 0
            For ColCounter As Integer = 0 To C1FlexGridSelectOddsKachishiki.Cols.Count - 1
                intWithAll += C1FlexGridSelectOddsKachishiki.Cols(ColCounter).Width
            Next
            ' 枠の大きさを変更する
            C1FlexGridSelectOddsKachishiki.Width = intWithAll + 2
            ' Width is 75 + 2 = 77, summed from the columns. The height is a fixed 508 rather than
            ' the 245 of the rows. The odds grid takes its height from this value.
            C1FlexGridSelectOddsKachishiki.Height = 508

            ' The grid is placed 3 pixels right of C1FlexGridRaceCard2's right edge, with the tops
            ' aligned.
            C1FlexGridSelectOddsKachishiki.Left = C1FlexGridRaceCard2.Left + C1FlexGridRaceCard2.Width + 3
            C1FlexGridSelectOddsKachishiki.Top = C1FlexGridRaceCard2.Top

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' オッズ表の項目と表示部分 
    ''' </summary>
    Private Sub ClearC1FlexGridOddsHyo()

        Try
            '画面初期化
            C1FlexGridType1OddsHyo.Clear()
            'ボタンは表示なし
            C1FlexGridType1OddsHyo.ShowButtons = 2
            'セル内データは折り返し　※このプロパティはスタイルではないので注意
            C1FlexGridType1OddsHyo.Styles.Normal.WordWrap = True
            '初期の列数は12,行数は2　
            C1FlexGridType1OddsHyo.Cols.Count = 12
            ' Twelve columns: No (0), six columns for the bet combination (1–6), then selection
            ' (7), latest odds (8), hit rate (9), expected value (10) and payout (11).
            C1FlexGridType1OddsHyo.Cols.Fixed = 0
            C1FlexGridType1OddsHyo.Cols.Frozen = 0
            C1FlexGridType1OddsHyo.Rows.Count = 2
            C1FlexGridType1OddsHyo.Rows.Fixed = 0
            ' Freezing both rows keeps the title and column headers in view while rows beyond them
            ' scroll vertically. This is the only grid of the three with a vertical scroll bar.
            C1FlexGridType1OddsHyo.Rows.Frozen = 2
            '入力不可
            C1FlexGridType1OddsHyo.AllowEditing = False
            'セルの結合は個別に指定
            C1FlexGridType1OddsHyo.AllowMerging = AllowMergingEnum.Custom
            '固定部分タテヨコセンタリング
            C1FlexGridType1OddsHyo.Styles.Fixed.TextAlign = 4
            '画像の位置を中央に (ビット演算子対応) 
            C1FlexGridType1OddsHyo.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter
            '垂直のスクロールバーを表示する。
            C1FlexGridType1OddsHyo.ScrollBars = ScrollBars.Vertical
            'フォーカスした時は細い点線で表示する。
            C1FlexGridType1OddsHyo.FocusRect = FocusRectEnum.Light
            'フォーカスしたときハイライトさせない
            C1FlexGridType1OddsHyo.HighLight = 0  'ハイライトさせない
            '境界線の形状をテーマに合わせる
            C1FlexGridType1OddsHyo.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
            '行の高さの設定
            C1FlexGridType1OddsHyo.Rows(0).Height = 35
            C1FlexGridType1OddsHyo.Rows(1).Height = 35

            Dim intCol As Integer = 0
            Dim intRow As Integer = 0
            Dim objCellRange As C1.Win.C1FlexGrid.CellRange

            'オッズ表

            C1FlexGridType1OddsHyo(0, intCol) = "オッズ表"
            ' intCol is still 0, so the range runs from column 0 to 11 and the title spans the
            ' whole grid.
            objCellRange = C1FlexGridType1OddsHyo.GetCellRange(0, intCol, 0, intCol + 11)
            C1FlexGridType1OddsHyo.MergedRanges.Add(objCellRange)
            C1FlexGridType1OddsHyo.SetCellStyle(0, intCol, "Big.TitleMain")

            intCol = 0
            intRow = 1
            'オッズ表
            C1FlexGridType1OddsHyo(intRow, intCol) = "No"
            C1FlexGridType1OddsHyo.SetCellStyle(intRow, intCol, "Title")

            intCol = 1
            C1FlexGridType1OddsHyo(intRow, intCol) = "買目"
            C1FlexGridType1OddsHyo.SetCellStyle(intRow, intCol, "Title")
            ' The combination header is merged across columns 1–6. Each of these is 11 pixels
            ' wide, so the merged cell is 66 pixels.
            objCellRange = C1FlexGridType1OddsHyo.GetCellRange(intRow, intCol, intRow, intCol + 5)
            C1FlexGridType1OddsHyo.MergedRanges.Add(objCellRange)
            C1FlexGridType1OddsHyo.SetCellStyle(0, intCol, "Title")

            intCol = 7
            C1FlexGridType1OddsHyo(intRow, intCol) = "選"
            C1FlexGridType1OddsHyo.SetCellStyle(intRow, intCol, "Title")
            intCol = 8
            ' vbCrLf splits this header over two lines, which the 35-pixel header row and the
            ' WordWrap setting above leave room for.
            C1FlexGridType1OddsHyo(intRow, intCol) = "最新" & vbCrLf & "オッズ"
            C1FlexGridType1OddsHyo.SetCellStyle(intRow, intCol, "Title")

            intCol = 9
            C1FlexGridType1OddsHyo(intRow, intCol) = "的中率"
            C1FlexGridType1OddsHyo.SetCellStyle(intRow, intCol, "Title")
            intCol = 10
            C1FlexGridType1OddsHyo(intRow, intCol) = "期待値"
            C1FlexGridType1OddsHyo.SetCellStyle(intRow, intCol, "Title")
            intCol = 11
            C1FlexGridType1OddsHyo(intRow, intCol) = "払戻金"
            C1FlexGridType1OddsHyo.SetCellStyle(intRow, intCol, "Title")

            '項目表の項目

            C1FlexGridType1OddsHyo.Cols(0).Width = 40 'No
            ' The six 11-pixel columns let each element of a combination occupy its own narrow
            ' cell under the merged header.
            C1FlexGridType1OddsHyo.Cols(1).Width = 11
            C1FlexGridType1OddsHyo.Cols(2).Width = 11
            C1FlexGridType1OddsHyo.Cols(3).Width = 11
            C1FlexGridType1OddsHyo.Cols(4).Width = 11
            C1FlexGridType1OddsHyo.Cols(5).Width = 11
            C1FlexGridType1OddsHyo.Cols(6).Width = 11
            C1FlexGridType1OddsHyo.Cols(7).Width = 25 '選択
            C1FlexGridType1OddsHyo.Cols(8).Width = 50 'オッズ
            ' A zero width hides the hit-rate and expected-value columns while keeping their cells
            ' addressable. They add nothing to the width sum below.
            C1FlexGridType1OddsHyo.Cols(9).Width = 0  '的中率は非表示
            C1FlexGridType1OddsHyo.Cols(10).Width = 0 '期待値は非表示
            C1FlexGridType1OddsHyo.Cols(11).Width = 70 '払戻金

            ' Worked total: 40 + 6×11 + 25 + 50 + 0 + 0 + 70 = 251. With the +20 below, the
            ' control is 271 wide. Here +20 is added instead of the +2 used for the other two
            ' grids.
            Dim intWithAll As Integer = 0
            For ColCounter As Integer = 0 To C1FlexGridType1OddsHyo.Cols.Count - 1
                intWithAll += C1FlexGridType1OddsHyo.Cols(ColCounter).Width
            Next
            Dim intHeightAll As Integer = 0
            For RowCounter As Integer = 0 To C1FlexGridType1OddsHyo.Rows.Count - 1
                intHeightAll += C1FlexGridType1OddsHyo.Rows(RowCounter).Height
            Next
            ' 枠の大きさを変更する
            C1FlexGridType1OddsHyo.Width = intWithAll + 20
            ' This gives 508 - 33 = 475. The height follows the selection grid, so changing that
            ' fixed 508 changes this grid and the button row beneath it.
            C1FlexGridType1OddsHyo.Height = C1FlexGridSelectOddsKachishiki.Height - 33


            ' There is no 3-pixel gap here: the grid starts exactly at the selection grid's right
            ' edge, and the tops are aligned.
            C1FlexGridType1OddsHyo.Left = C1FlexGridSelectOddsKachishiki.Left + C1FlexGridSelectOddsKachishiki.Width
            C1FlexGridType1OddsHyo.Top = C1FlexGridSelectOddsKachishiki.Top

            '買い目の操作部分　　　ボタンまで移動
            BtnAllOn.Left = C1FlexGridType1OddsHyo.Left + 5
            BtnAllOff.Left = BtnAllOn.Left + BtnAllOn.Width + 5
            BtnKaimeTenso.Left = BtnAllOff.Left + BtnAllOff.Width + 5

            ' The buttons sit 5 pixels below the odds grid's bottom edge, which is Top + 475 + 5
            ' when the selection grid is 508 high. All three share the first button's Top.
            BtnAllOn.Top = C1FlexGridType1OddsHyo.Top + C1FlexGridType1OddsHyo.Height + 5
            BtnAllOff.Top = BtnAllOn.Top
            BtnKaimeTenso.Top = BtnAllOn.Top

        Catch ex As Exception
            ' As in the other two routines, a failure here is passed to ExceptionProcess. If it
            ' happens before the button moves, the buttons keep their previous positions.
            Call ExceptionProcess(ex)
        End Try

    End Sub


#End Region

End Class
