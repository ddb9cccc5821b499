' Fills one of the two race-card grids from the shared _ShussoHyo array, one grid row per entry.
' When called from a worker thread, it first re-enters itself on the UI thread. It picks the grid
' by card number, pauses repainting, and runs ClearC1FlexGridRaceCard. It then writes short names
' into the head-to-head header row, zero-widths the head-to-head columns beyond the entry count,
' and writes every field of each entry with a named cell style. _ShussoHyo is read from index 1 to
' UBound, so index 0 is never shown. Any exception goes to ExceptionProcess, and repainting is
' switched back on in every case.
Imports KeirinCommander2.Colors
Imports KeirinCommander2.Common
Imports KeirinCommander2.Dao

Partial Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

    '出走表の表示
    Private Sub SetShussoHyo(pCardNo As Integer)
        ' Grid cells may only be touched on the UI thread. Invoke runs this same method there with
        ' the same card number and waits for it to finish. The outer call then does nothing more,
        ' because all its work is in the Else branch.
        If InvokeRequired Then
            Invoke(New Delegate1(AddressOf SetShussoHyo), pCardNo)
        Else

            Dim tFlexgrid As C1.Win.C1FlexGrid.C1FlexGrid

            ' Only card numbers 1 and 2 map to a grid. Any other value returns before anything is
            ' cleared or written.
            If pCardNo = 1 Then
                tFlexgrid = Me.C1FlexGridRaceCard1
            ElseIf pCardNo = 2 Then
                tFlexgrid = Me.C1FlexGridRaceCard2
            Else
                Exit Sub
            End If

            ' The grid is chosen before Try, so the Finally block always has a non-Nothing grid on
            ' which to restore Redraw.
            Try
                ' Repainting is paused while several hundred cells are written one at a time. The
                ' grid repaints once when Finally sets Redraw back to True.
                tFlexgrid.Redraw = False

                '出走情報のクリア
                Call ClearC1FlexGridRaceCard(pCardNo)

                Dim intRow As Integer
                Dim intCol As Integer

                ' Despite its name, this variable only holds the "B" suffix for the current-meet
                ' results further down, not the 期別 value.
                Dim kibetsu As String = ""

                Dim scnt As Integer
                ' UBound returns the highest index. Because the loops start at 1, an array holding
                ' seven entries at indices 1 to 7 gives scnt = 7 and seven passes.
                scnt = UBound(_ShussoHyo)


                '対戦成績タイトルセット
                For intRow = 1 To scnt

                    ' Each car number 1 to 9 selects its own head-to-head column. A car number
                    ' outside 1 to 9 matches no case, so intCol keeps its previous value:
                    ' Integer's default of 0 on the first pass, or the previous entry's column.
                    Select Case _ShussoHyo(intRow).shaban
                        Case 1 : intCol = _COL_TAISENSEISEKI_FOR_SHABAN1
                        Case 2 : intCol = _COL_TAISENSEISEKI_FOR_SHABAN2
                        Case 3 : intCol = _COL_TAISENSEISEKI_FOR_SHABAN3
                        Case 4 : intCol = _COL_TAISENSEISEKI_FOR_SHABAN4
                        Case 5 : intCol = _COL_TAISENSEISEKI_FOR_SHABAN5
                        Case 6 : intCol = _COL_TAISENSEISEKI_FOR_SHABAN6
                        Case 7 : intCol = _COL_TAISENSEISEKI_FOR_SHABAN7
                        Case 8 : intCol = _COL_TAISENSEISEKI_FOR_SHABAN8
                        Case 9 : intCol = _COL_TAISENSEISEKI_FOR_SHABAN9

                    End Select
                    ' Row 2 is the header row for the head-to-head block, and each column is
                    ' labelled with the first two characters of that entry's name. Mid returns the
                    ' whole string when the name is shorter than two characters.
                    tFlexgrid(2, intCol) = Mid(_ShussoHyo(intRow).shiMei, 1, 2)

                Next

                '車番数に応じて対戦成績の非表示設定

                Dim sCntB As Integer
                ' This is the same count as scnt. It is used to hide head-to-head columns for car
                ' numbers that are not in this race.
                sCntB = UBound(_ShussoHyo)

                ' Each test hides one column, from car 9 down. For example, with 7 entries, only
                ' the columns for cars 9 and 8 get width 0. No statement here sets a width back,
                ' so any width restore for a later race with more entries must happen outside
                ' these tests.
                If sCntB < 9 Then
                    tFlexgrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN9).Width = 0
                End If
                If sCntB < 8 Then
                    tFlexgrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN8).Width = 0
                End If
                If sCntB < 7 Then
                    tFlexgrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN7).Width = 0
                End If
                If sCntB < 6 Then
                    tFlexgrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN6).Width = 0
                End If
                If sCntB < 5 Then
                    tFlexgrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN5).Width = 0
                End If
                If sCntB < 4 Then
                    tFlexgrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN4).Width = 0
                End If
                If sCntB < 3 Then
                    tFlexgrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN3).Width = 0
                End If

                If sCntB < 2 Then
                    tFlexgrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN2).Width = 0
                End If

                ' This is true only when the array has no entry beyond index 0. All nine
                ' head-to-head columns are then hidden, and the row loop below does not run.
                If sCntB < 1 Then
                    tFlexgrid.Cols(_COL_TAISENSEISEKI_FOR_SHABAN1).Width = 0
                End If


                ' This range is reassigned on every pass and used only to merge the two gear-ratio
                ' cells of the current row.
                Dim rangeB As C1.Win.C1FlexGrid.CellRange

                Dim cnt As Integer
                cnt = UBound(_ShussoHyo)

                For intRow = 1 To cnt
                    '出走表行
                    Dim SRow As Integer
                    ' Data starts at grid row 3, below the header rows that include row 2 written
                    ' above. For example, entry 1 goes to row 3 and entry 7 to row 9.
                    SRow = intRow + 2

                    '車番のセット
                    intCol = _COL_SHABAN
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).shaban
                    ' The style name comes from the car number, so car 5 gets "Shaban5". A
                    ' matching named style is needed for each car number that appears.
                    tFlexgrid.SetCellStyle(SRow, intCol, "Shaban" & _ShussoHyo(intRow).shaban)

                    '枠番のセット
                    intCol = _COL_WAKUBAN
                    ' A frame number of 0 is treated as not yet assigned, and the cell is left
                    ' blank instead of showing 0.
                    If _ShussoHyo(intRow).wakuban <> 0 Then
                        tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).wakuban
                    Else
                        tFlexgrid(SRow, intCol) = ""
                    End If
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")


                    '予想マークのセット
                    intCol = _COL_MARKIN
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).yosoMark
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '氏名のセット
                    intCol = _COL_SENSHU_SIMEI
                    ' The absence flag is checked before the substitute flag, so an entry with
                    ' both shows only "(欠場)". A flagged name is cut to 3 characters after the
                    ' label and drawn in red; an unflagged name keeps up to 6 characters in black.
                    If _ShussoHyo(intRow).ketsujyoFlg = "1" Then
                        tFlexgrid(SRow, intCol) = "(欠場)" & Mid(_ShussoHyo(intRow).shiMei, 1, 3)
                        tFlexgrid.SetCellStyle(SRow, intCol, "Output.Left.LightYellow.Red")
                    ElseIf _ShussoHyo(intRow).hojyuFlg = "1" Then
                        tFlexgrid(SRow, intCol) = "(補充)" & Mid(_ShussoHyo(intRow).shiMei, 1, 3)
                        tFlexgrid.SetCellStyle(SRow, intCol, "Output.Left.LightYellow.Red")
                    Else
                        tFlexgrid(SRow, intCol) = Mid(_ShussoHyo(intRow).shiMei, 1, 6)
                        tFlexgrid.SetCellStyle(SRow, intCol, "Output.Left.LightYellow.Black")
                    End If

                    '登録番号のセット
                    intCol = _COL_TOROKUBANGO
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).torokubango
                    ' The registration number gets the "NormalBtn" style, unlike the plain output
                    ' style on the surrounding cells.
                    tFlexgrid.SetCellStyle(SRow, intCol, "NormalBtn")

                    '年齢のセット
                    intCol = _COL_AGE
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).nenrei
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '脚質のセット
                    intCol = _COL_KYAKUSHITSU


                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).kyakushitsu
                    ' The cell text is the riding-style value, but the colour style comes from the
                    ' separate kyakushitsuKbn code, for example "Kyakushitsu" followed by that
                    ' code.
                    tFlexgrid.SetCellStyle(SRow, intCol, "Kyakushitsu" & _ShussoHyo(intRow).kyakushitsuKbn)

                    '地区のセット
                    intCol = _COL_HUKEN '府県

                    '地区名称+府県を表示するようにする。
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).chikuName & "(" & Mid(_ShussoHyo(intRow).todofuken.Replace("　", "").Replace(" ", ""), 1, 2) & ")"
                    ' The text written just above joins the district name with the first two
                    ' characters of the prefecture, after both full-width and half-width spaces
                    ' are removed. For example, "神 奈川" becomes "神奈川" and then "(神奈)". The colour
                    ' comes from chikuCd, so code 3 gives style "Chiku3".
                    tFlexgrid.SetCellStyle(SRow, intCol, "Chiku" & _ShussoHyo(intRow).chikuCd)

                    'ライン
                    intCol = _COL_LINEGROUP
                    ' Group number 0 means the entry belongs to no line. The cell is then blank
                    ' with the default style; otherwise the name is shown with a style per group,
                    ' such as "LineGroup2".
                    If _ShussoHyo(intRow).lineGroupNum <> 0 Then
                        tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).lineGroupName
                        tFlexgrid.SetCellStyle(SRow, intCol, "LineGroup" & _ShussoHyo(intRow).lineGroupNum.ToString)
                    Else
                        tFlexgrid(SRow, intCol) = ""
                        tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")
                    End If

                    'ホームバンクのセット
                    intCol = _COL_HOMEBANK
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).homeBank
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '期別のセット
                    intCol = _COL_SOTSUGYOKI
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).kibetsu
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")


                    '級班の表示
                    intCol = _COL_KYUHAN_ZENKI '前期
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).kyuBefore
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    intCol = _COL_KYUHAN_NOW
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).kyuNow
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    'ギヤ倍数

                    rangeB = tFlexgrid.GetCellRange(SRow, _COL_GEARBAISOKU_B, SRow, _COL_GEARBAISOKU_A)
                    ' The B and A gear-ratio columns of this row are joined into one cell, and
                    ' each call adds one merged range per row. The value is written into column B,
                    ' the left edge of the merge.
                    tFlexgrid.MergedRanges.Add(rangeB)

                    intCol = _COL_GEARBAISOKU_B
                    ' The displayed figure is gearbaisokuA with two decimals, so 3.5 shows as
                    ' "3.50" and 3.857 as "3.86".
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).gearbaisokuA.ToString("0.00")

                    ' The colour does not follow the displayed A value: the merged cell turns red
                    ' whenever gearbaisokuB is non-zero.
                    If _ShussoHyo(intRow).gearbaisokuB <> 0 Then
                        tFlexgrid.SetCellStyle(SRow, _COL_GEARBAISOKU_B, "Output.Center.LightYellow.Red")
                    Else
                        tFlexgrid.SetCellStyle(SRow, _COL_GEARBAISOKU_B, "Output.Center.LightYellow.Black")
                    End If

                    '失格点のセット
                    intCol = _COL_SHIKKAKUTEN
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).shikkakuten
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '選手コメントのセット
                    intCol = _COL_SENSHU_COMMENT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).senshuComment
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Left.LightYellow.Black")

                    '直近4ヶ月

                    intCol = _COL_TYO4M_KYOSOTOKUTEN
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mKyosoTokuten
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")

                    '1着
                    intCol = _COL_TYO4M_CHAKU1_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mChaku1
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '2着
                    intCol = _COL_TYO4M_CHAKU2_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mChaku2
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '3着
                    intCol = _COL_TYO4M_CHAKU3_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mChaku3
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '着外
                    intCol = _COL_TYO4M_CHAKU_GAI_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mChakugai
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '逃げ回数
                    intCol = _COL_TYO4M_NIGE_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mNigeCnt
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '捲り回数
                    intCol = _COL_TYO4M_MAKURI_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mMakuriCnt
                    ' The count is highlighted only when it is non-zero and its rank is 1 or 2,
                    ' which gives style "Jyuni1" or "Jyuni2". For example, a count of 5 with rank
                    ' 2 gives "Jyuni2", while a count of 0 with rank 1 keeps the default style.
                    ' AndAlso skips the rank test when the count is 0.
                    If _ShussoHyo(intRow).tyo4mMakuriCnt <> 0 AndAlso
                        (_ShussoHyo(intRow).tyo4mMakuriCntJyuni >= 1 AndAlso
                         _ShussoHyo(intRow).tyo4mMakuriCntJyuni <= 2) Then
                        tFlexgrid.SetCellStyle(SRow, intCol, "Jyuni" & _ShussoHyo(intRow).tyo4mMakuriCntJyuni.ToString)
                    Else
                        tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")
                    End If

                    '差し回数
                    intCol = _COL_TYO4M_SASHI_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mSasiCnt
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    'マーク回数
                    intCol = _COL_TYO4M_MARK_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mMarkCnt
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    'ポジション回数(B)
                    intCol = _COL_TYO4M_POSITION_B_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mKaisuB
                    ' The same highlight rule as the makuri count applies here: a non-zero count
                    ' with rank 1 or 2 picks "Jyuni" plus the rank.
                    If _ShussoHyo(intRow).tyo4mKaisuB <> 0 AndAlso
                        (_ShussoHyo(intRow).tyo4mKaisuBJyuni >= 1 AndAlso
                         _ShussoHyo(intRow).tyo4mKaisuBJyuni <= 2) Then
                        tFlexgrid.SetCellStyle(SRow, intCol, "Jyuni" & _ShussoHyo(intRow).tyo4mKaisuBJyuni.ToString)
                    Else
                        tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")
                    End If

                    'ポジション回数(H)
                    intCol = _COL_TYO4M_POSITION_H_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mKaisuH
                    ' The H and S position counts are never ranked or highlighted, unlike the B
                    ' count just above.
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    'ポジション回数(S)
                    intCol = _COL_TYO4M_POSITION_S_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mKaisuS
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '勝率
                    intCol = _COL_TYO4M_SHORITSU
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mShoritsu
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")

                    '2連対率
                    intCol = _COL_TYO4M_RENRITSU2
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mRenritsu2
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")

                    '3連対率
                    intCol = _COL_TYO4M_RENRITSU3
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo4mRenritsu3
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")

                    '直近1年

                    '1着
                    intCol = _COL_TYO1Y_CHAKU1_CNT
                    ' The one-year block repeats the four-month layout in its own columns. Each
                    ' value is written as held in the entry, with no rounding or formatting here.
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1yChaku1
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '2着
                    intCol = _COL_TYO1Y_CHAKU2_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1yChaku2
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '3着
                    intCol = _COL_TYO1Y_CHAKU3_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1yChaku3
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '着外
                    intCol = _COL_TYO1Y_CHAKU_GAI_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1yChakugai
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '逃げ回数
                    intCol = _COL_TYO1Y_NIGE_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1yNigeCnt
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '捲り回数
                    intCol = _COL_TYO1Y_MAKURI_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1yMakuriCnt
                    ' The one-year makuri count follows the same rank 1 or 2 highlight rule, using
                    ' its own one-year rank field.
                    If _ShussoHyo(intRow).tyo1yMakuriCnt <> 0 AndAlso
                        (_ShussoHyo(intRow).tyo1yMakuriCntJyuni >= 1 AndAlso
                         _ShussoHyo(intRow).tyo1yMakuriCntJyuni <= 2) Then
                        tFlexgrid.SetCellStyle(SRow, intCol, "Jyuni" & _ShussoHyo(intRow).tyo1yMakuriCntJyuni.ToString)
                    Else
                        tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")
                    End If

                    '差し回数
                    intCol = _COL_TYO1Y_SASHI_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1ySasiCnt
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    'マーク回数
                    intCol = _COL_TYO1Y_MARK_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1yMarkCnt
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    'ポジション回数(B)
                    intCol = _COL_TYO1Y_POSITION_B_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1yKaisuB
                    ' The one-year B position count uses the same highlight rule, with its own
                    ' one-year rank.
                    If _ShussoHyo(intRow).tyo1yKaisuB <> 0 AndAlso
                        (_ShussoHyo(intRow).tyo1yKaisuBJyuni >= 1 AndAlso
                         _ShussoHyo(intRow).tyo1yKaisuBJyuni <= 2) Then
                        tFlexgrid.SetCellStyle(SRow, intCol, "Jyuni" & _ShussoHyo(intRow).tyo1yKaisuBJyuni.ToString)
                    Else
                        tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")
                    End If

                    'ポジション回数(H)
                    intCol = _COL_TYO1Y_POSITION_H_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1yKaisuH
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    'ポジション回数(S)
                    intCol = _COL_TYO1Y_POSITION_S_CNT
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1yKaisuS
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '勝率
                    intCol = _COL_TYO1Y_SHORITSU
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1yShoritsu
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")

                    '2連対率
                    intCol = _COL_TYO1Y_RENRITSU2
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1yRenritsu2
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")

                    '3連対率
                    intCol = _COL_TYO1Y_RENRITSU3
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).tyo1yRenritsu3
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")

                    '今節成績

                    '今節成績1
                    intCol = _COL_KONSETSU_SEISEKI1


                    ' A back flag of "1" appends "B" to the result, so a result of "2" shows as
                    ' "2B". The suffix is set on both branches, so a "B" from the previous result
                    ' column never carries over.
                    If _ShussoHyo(intRow).konsetsu1BackTori = "1" Then
                        kibetsu = "B"
                    Else
                        kibetsu = ""
                    End If
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).konsetsu1Kekka & kibetsu
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '今節成績2

                    intCol = _COL_KONSETSU_SEISEKI2

                    ' The same suffix rule applies to the second result of the meet.
                    If _ShussoHyo(intRow).konsetsu2BackTori = "1" Then
                        kibetsu = "B"
                    Else
                        kibetsu = ""
                    End If

                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).konsetsu2Kekka & kibetsu
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '今節成績3
                    intCol = _COL_KONSETSU_SEISEKI3

                    ' The same suffix rule applies to the third result of the meet.
                    If _ShussoHyo(intRow).konsetsu3BackTori = "1" Then
                        kibetsu = "B"
                    Else
                        kibetsu = ""
                    End If

                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).konsetsu3Kekka & kibetsu
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '今節成績4
                    intCol = _COL_KONSETSU_SEISEKI4

                    ' The same suffix rule applies to the fourth result of the meet.
                    If _ShussoHyo(intRow).konsetsu4BackTori = "1" Then
                        kibetsu = "B"
                    Else
                        kibetsu = ""
                    End If

                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).konsetsu4Kekka & kibetsu
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '対戦成績総合

                    intCol = _COL_TAISENSEISEKI_SOGO
                    ' The overall head-to-head figure is written unchanged for every entry.
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).taisenSeisekiSogo
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '対戦成績

                    intCol = _COL_TAISENSEISEKI_FOR_SHABAN1
                    ' All nine per-car head-to-head values are written for every entry, even into
                    ' columns hidden above for car numbers not in the race. Each entry's row
                    ' therefore holds its record against each other car, in the column labelled
                    ' with that car's name.
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).taisenSeiseki1
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    intCol = _COL_TAISENSEISEKI_FOR_SHABAN2
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).taisenSeiseki2
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    intCol = _COL_TAISENSEISEKI_FOR_SHABAN3
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).taisenSeiseki3
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    intCol = _COL_TAISENSEISEKI_FOR_SHABAN4
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).taisenSeiseki4
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    intCol = _COL_TAISENSEISEKI_FOR_SHABAN5
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).taisenSeiseki5
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    intCol = _COL_TAISENSEISEKI_FOR_SHABAN6
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).taisenSeiseki6
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    intCol = _COL_TAISENSEISEKI_FOR_SHABAN7
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).taisenSeiseki7
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    intCol = _COL_TAISENSEISEKI_FOR_SHABAN8
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).taisenSeiseki8
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    intCol = _COL_TAISENSEISEKI_FOR_SHABAN9
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).taisenSeiseki9
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")


                    '2RT 1着支持率
                    intCol = _COL_2RT_1CHAKU_SHIJIRITSU
                    ' Support rates are shown with one decimal, so 12.34 displays as "12.3" and 8
                    ' as "8.0".
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).ninki1ValueOdds2RT.ToString("0.0")
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")

                    '2RT 2着支持率
                    intCol = _COL_2RT_2CHAKU_SHIJIRITSU
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).ninki2ValueOdds2RT.ToString("0.0")
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")

                    '2RT 合成支持率
                    intCol = _COL_2RT_GOSEI_SHIJIRITSU
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).ninkiTValueOdds2RT.ToString("0.0")
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")

                    '3RT 1着支持率
                    intCol = _COL_3RT_1CHAKU_SHIJIRITSU
                    ' The 3RT rates follow the same one-decimal format and right alignment as the
                    ' 2RT rates above.
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).ninki1ValueOdds3RT.ToString("0.0")
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")

                    '3RT 2着支持率
                    intCol = _COL_3RT_2CHAKU_SHIJIRITSU
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).ninki2ValueOdds3RT.ToString("0.0")
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")

                    '3RT 3着支持率
                    intCol = _COL_3RT_3CHAKU_SHIJIRITSU
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).ninki3ValueOdds3RT.ToString("0.0")
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")

                    '3RT 合成支持率
                    intCol = _COL_3RT_GOSEI_SHIJIRITSU
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).ninkiTValueOdds3RT.ToString("0.0")
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Right.LightYellow.Black")


                    '結果::着順
                    intCol = _COL_KEKKA_CHAKUJYUN
                    ' Result fields are copied as held in the entry. An entry without results
                    ' shows whatever default value that field carries.
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).kekkaChakujyun
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '結果::着差
                    intCol = _COL_KEKKA_CHAKUSA
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).kekkaChakusa
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '結果::上り
                    intCol = _COL_KEKKA_AGARI
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).kekkaAgari
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '結果::決まり手
                    intCol = _COL_KEKKA_KIMARITE
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).kekkaKimarite
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                    '結果::H/B
                    intCol = _COL_KEKKA_POSITION
                    tFlexgrid(SRow, intCol) = _ShussoHyo(intRow).kekkaHB
                    tFlexgrid.SetCellStyle(SRow, intCol, "Output.Center.LightYellow.Black")

                Next


            Catch ex As Exception
                ' An exception stops the row loop, and the rows already written stay on the grid.
                ' ExceptionProcess receives the exception instead of it reaching the caller.
                Call ExceptionProcess(ex)
            Finally
                ' This runs whether or not an exception occurred, so the grid never stays with
                ' repainting switched off.
                tFlexgrid.Redraw = True

            End Try

        End If

    End Sub


End Class
