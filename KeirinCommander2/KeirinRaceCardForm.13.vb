' Code-behind for the race card form that handles the mouse on the odds and kaime grids, refreshes
' the deadline countdown on each Timer2 tick, owner-draws bar charts and line-group separators on
' the race card grids, and moves selected odds into the kaime list. _Odds, _Kaime and _ShussoHyo
' are arrays read from index 1 in the loops here, and grid data rows map to them with an offset:
' odds and kaime row r is element r - 1, and race card row r is element r - 2. After any change to
' _Kaime, the same sequence runs: KaimeRecord saves it, GetKaime reloads it, GetSortKaime
' re-applies _KaimeSort, and KaimeSet plus KaimeTotalSet redraw it. The redraw is needed because
' the reload replaces the array the grid was built from.
Imports KeirinCom

Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row 1 is the header, and clicking it sorts the table. Rows 2 to UBound(_Odds) + 1 are data
    ''' rows for _Odds(row - 1). Clicks on rows outside that range, or on unmapped header columns,
    ''' do nothing.
    ''' </summary>
    Private Sub C1FlexGridType1OddsHyo_MouseClick(sender As Object, e As MouseEventArgs) Handles C1FlexGridType1OddsHyo.MouseClick
        Try
            Dim mx As Integer = C1FlexGridType1OddsHyo.MouseCol
            Dim my As Integer = C1FlexGridType1OddsHyo.MouseRow
            If my = 1 Then
                Dim kachishiki As Integer
                kachishiki = GetOddsKachishiki()
                ' Header columns map to sort codes: 1–6 give 1, 7 gives 5, 8 gives 3 and 11 gives
                ' 4. Columns 9, 10 and 12 onward are ignored. The chosen code stays in _OddsSort,
                ' and SetOdds rebuilds the grid in the new order.
                If mx >= 1 AndAlso mx <= 6 Then
                    _OddsSort = 1
                    OddsSort(_OddsSort)
                    SetOdds()
                ElseIf mx = 7 Then
                    _OddsSort = 5
                    OddsSort(_OddsSort)
                    SetOdds()
                ElseIf mx = 8 Then
                    _OddsSort = 3
                    OddsSort(_OddsSort)
                    SetOdds()
                ElseIf mx = 11 Then
                    _OddsSort = 4
                    OddsSort(_OddsSort)
                    SetOdds()
                End If
            ElseIf my >= 2 AndAlso my <= UBound(_Odds) + 1 Then
                ' Column 7 holds the checkbox glyph. Clicking it toggles a single row, while
                ' clicking any other column of an unchecked row selects a range.
                If mx = 7 Then

                    '単独選択処理
                    If e.Button = Windows.Forms.MouseButtons.Left Then
                        ' Only a left click toggles. The glyph shown and _Odds(...).selectFlg are
                        ' changed together, so the grid and the array stay in agreement without a
                        ' full redraw.
                        If C1FlexGridType1OddsHyo.Item(my, mx).ToString = "□" Then
                            C1FlexGridType1OddsHyo.Item(my, mx) = "■"
                            _Odds(my - 1).selectFlg = 1
                        Else
                            C1FlexGridType1OddsHyo.Item(my, mx) = "□"
                            _Odds(my - 1).selectFlg = 0
                        End If
                    End If
                Else

                    '複数選択処理
                    If C1FlexGridType1OddsHyo.Item(my, 7).ToString = "□" Then
                        ' Walks upward from the clicked element and sets flags until it meets one
                        ' that is already selected, which fills the gap back to the previous
                        ' selection. For example, if element 2 is selected and row 6 (element 5)
                        ' is clicked, elements 5, 4 and 3 are set and the loop stops at 2. If
                        ' nothing above is selected, the walk runs to element 1.
                        For i As Integer = my - 1 To 1 Step -1
                            If _Odds(i).selectFlg <> 1 Then
                                _Odds(i).selectFlg = 1
                            Else
                                Exit For
                            End If
                        Next
                        ' SetOdds repaints every checkbox from the selectFlg values, because the
                        ' loop above only changed the array.
                        SetOdds()
                    End If
                End If
            Else

                '何もしない
            End If

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The header row sorts the grid. Column 8 of a data row deletes that kaime, and column 14
    ''' opens the purchase amount editor. Both columns match the ones styled as buttons in the
    ''' MouseEnterCell and MouseLeaveCell handlers.
    ''' </summary>
    Private Sub C1FlexGridKaimeHyo_MouseClick(sender As Object, e As MouseEventArgs) Handles C1FlexGridKaimeHyo.MouseClick
        Try
            Dim my As Integer = C1FlexGridKaimeHyo.MouseRow
            If my = 1 Then
                Dim mx As Integer = C1FlexGridKaimeHyo.MouseCol
                ' Header columns map to sort codes: 1–8 give 1, 9 gives 2, 10 gives 3, 11 gives 4,
                ' 13 and 14 give 5, and 15 gives 10. GetSortKaime returns the reordered array,
                ' which replaces _Kaime before KaimeSet redraws.
                If mx >= 1 AndAlso mx <= 8 Then
                    _KaimeSort = 1
                    _Kaime = mKeirinInvestorPE.KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                ElseIf mx = 9 Then
                    _KaimeSort = 2
                    _Kaime = mKeirinInvestorPE.KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                ElseIf mx = 10 Then
                    _KaimeSort = 3
                    _Kaime = mKeirinInvestorPE.KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                ElseIf mx = 11 Then
                    _KaimeSort = 4
                    _Kaime = mKeirinInvestorPE.KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                ElseIf mx = 13 OrElse mx = 14 Then
                    _KaimeSort = 5
                    _Kaime = mKeirinInvestorPE.KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                ElseIf mx = 15 Then
                    _KaimeSort = 10
                    _Kaime = mKeirinInvestorPE.KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                End If
            ElseIf my >= 2 AndAlso my <= UBound(_Kaime) + 1 Then
                Dim mx As Integer = C1FlexGridKaimeHyo.MouseCol
                If mx = 8 Then					' ----------------- 削除 -----------------
                    ' DeleteKaime takes the array index (row - 1). The list is then saved,
                    ' reloaded and re-sorted with the current _KaimeSort, so the grid keeps the
                    ' order the user picked.
                    DeleteKaime(my - 1)
                    KaimeRecord()
                    _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                    _Kaime = mKeirinInvestorPE.KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                    KaimeTotalSet()
                ElseIf mx = 14 Then				' ----------------- 購入金額修正 -----------------
                    Dim konyuKin As Integer
                    ' The amount shown in column 13 is passed to the dialog as its starting value.
                    ' If the cell is not numeric, CInt throws, and the Catch below handles it.
                    konyuKin = CInt(FlexGridCom.GetCellValue(C1FlexGridKaimeHyo, my, 13))
                    Using obj As New KonyuKinChangeForm(konyuKin)
                        ' Changes apply only when the dialog returns OK. Cancelling leaves _Kaime
                        ' and the stored data untouched.
                        If obj.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            konyuKin = obj.GetKonyuKin
                            _Kaime(my - 1).konyuKin = konyuKin
                            KaimeRecord()
                            _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                            _Kaime = mKeirinInvestorPE.KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                            KaimeSet()
                            KaimeTotalSet()
                        End If
                    End Using
                Else

                End If
            Else

                '何もしない
            End If

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every Timer2 tick. _DrawaStatus records which state was last drawn (1 cancelled, 2
    ''' phone deadline passed, 3–6 countdown bands), so fixed messages and styles are not re-applied
    ''' on every tick. The flashing bands set their styles on every tick regardless.
    ''' </summary>
    Private Sub SetTimeColor()
        Try

            _NowNow = Now
            _NnowYyyyMMddHHmmss = _NowNow.ToString("yyyyMMddHHmmss")

            If _ChushiFlg = 1 Then
                'レースは中止
                If _DrawaStatus <> 1 Then
                    C1FlexGridRaceInfo1(0, _ColIndex2) = " このレースは中止です"
                    C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex1, "Big.TimeCancel.Center")
                    C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex2, "Big.TimeCancel.Center")
                    C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex3, "Big.TimeCancel.Center")
                    _DrawaStatus = 1
                End If
            Else
                ' Both times are formatted as fixed-width yyyyMMddHHmmss digit strings, so
                ' comparing the strings orders them the same way as comparing the times.
                If _DenwaShimekiriDateTime.ToString("yyyyMMddHHmmss") < _NnowYyyyMMddHHmmss Then
                    '電話投票締め切り済み

                    If _DrawaStatus <> 2 Then
                        C1FlexGridRaceInfo1(0, _ColIndex2) = " このレースは電話投票が締め切られました"
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex1, "Big.TimeOver.Center")
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex2, "Big.TimeOver.Center")
                        _DrawaStatus = 2
                    End If
                Else
                    ' Seconds left until the phone voting deadline. The same value picks the band
                    ' and feeds the text built by GetFunByoMoji.
                    _TimeAlertDiff = DateDiff(DateInterval.Second, _NowNow, _DenwaShimekiriDateTime)

                    C1FlexGridRaceInfo1(0, _ColIndex2) = GetFunByoMoji(_TimeAlertDiff)

                    ' The bands are: at least _TimeAlertSecond1 left; between _TimeAlertSecond2
                    ' (exclusive) and _TimeAlertSecond1; between _TimeAlertSecond3 (exclusive) and
                    ' _TimeAlertSecond2; and _TimeAlertSecond3 or less. The last two flash because
                    ' their style names include the alternating On/Off value.
                    If _TimeAlertDiff >= _TimeAlertSecond1 Then

                        '代理投票時間内
                        If _DrawaStatus <> 3 Then
                            C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex1, "Big.TimeBefore.Center")
                            C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex2, "Big.TimeBefore.Center")
                            _DrawaStatus = 3
                        End If
                    ElseIf _TimeAlertDiff < _TimeAlertSecond1 AndAlso _TimeAlertDiff > _TimeAlertSecond2 Then

                        '代理投票時間内(1回目オフ)
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex1, "Big.TimeBefore1Off.Center")
                        If _DrawaStatus <> 4 Then
                            C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex2, "Big.TimeBefore1Off.Center")
                            _DrawaStatus = 4
                        End If
                    ElseIf _TimeAlertDiff <= _TimeAlertSecond2 AndAlso _TimeAlertDiff > _TimeAlertSecond3 Then

                        '電話投票締め切り1回目
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex1, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Center")
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex2, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Center")
                        _DrawaStatus = 5
                    ElseIf _TimeAlertDiff <= _TimeAlertSecond3 Then

                        '電話投票締め切り2回目
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex1, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Center")
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex2, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Center")
                        _DrawaStatus = 6
                    End If
                    ' Each sound has a one-shot flag that is cleared after playing, so it sounds
                    ' once. The window is 5 seconds wide (55 < diff ≤ 60), so any tick interval up
                    ' to 5 seconds lands at least one tick inside it.
                    If _TimeAlertSound1 = 1 AndAlso _TimeAlertDiff > 55 AndAlso _TimeAlertDiff <= 60 Then
                        My.Computer.Audio.Play(My.Resources.tohyo1m, AudioPlayMode.Background)
                        _TimeAlertSound1 = 0
                    End If
                    If _TimeAlertSound2 = 1 AndAlso _TimeAlertDiff > 115 AndAlso _TimeAlertDiff <= 120 Then
                        My.Computer.Audio.Play(My.Resources.tohyo2m, AudioPlayMode.Background)
                        _TimeAlertSound2 = 0
                    End If
                    ' The On/Off value flips on every tick while the deadline is ahead, whichever
                    ' band is active. The flashing styles above read the value from before the
                    ' flip.
                    If _DenwaShimekiriAlertColor = "On" Then
                        _DenwaShimekiriAlertColor = "Off"
                    Else
                        _DenwaShimekiriAlertColor = "On"
                    End If
                End If

                ' The start time column is coloured separately from the deadline. Once the start
                ' time has passed it turns TimeOver, and before that it changes style when fewer
                ' than _TimeAlertSecond3 seconds remain.
                If _ShussoDateTime.ToString("yyyyMMddHHmmss") < _NnowYyyyMMddHHmmss Then
                    '出走時刻経過

                    C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex3, "Big.TimeOver.Center")
                Else
                    _TimeAlertDiff = DateDiff(DateInterval.Second, _NowNow, _ShussoDateTime)

                    If _TimeAlertDiff >= _TimeAlertSecond3 Then

                        '代理投票時間内
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex3, "Big.TimeBefore.Center")
                    Else

                        '代理投票時間内(1回目オフ)
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex3, "Big.TimeBefore1Off.Center")
                    End If
                End If
            End If

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Splits a count of seconds into hours, minutes and seconds with integer division, and appends
    ''' only the non-zero parts. For example, 3725 gives 1, 2 and 5, so the result reads 1時間2分5秒.
    ''' 3605 gives 1時間5秒, with no minutes part.
    ''' </summary>
    Private Function GetFunByoMoji(pByo As Long) As String
        Dim sb As New Text.StringBuilder(" 電話投票締切まで")
        Dim jj As Long   '時
        Dim hh As Long   '秒+分
        Dim ff As Long   '分
        Dim bb As Long	 '秒

        jj = pByo \ 3600
        hh = pByo Mod 3600
        ff = hh \ 60
        bb = hh Mod 60
        If jj <> 0 Then
            sb.Append(jj.ToString)
            sb.Append("時間")
        End If
        If ff <> 0 Then
            sb.Append(ff.ToString)
            sb.Append("分")
        End If
        If bb <> 0 Then
            sb.Append(bb.ToString)
            sb.Append("秒")
        End If
        sb.Append("です｡")

        ' With zero seconds every part is zero, and an empty string is returned instead of a
        ' sentence that contains no time.
        If jj <> 0 OrElse ff <> 0 OrElse bb <> 0 Then
            Return sb.ToString
        Else
            Return ""
        End If
    End Function

    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        ' SetTimeColor catches its own exceptions, so a failure on one tick does not stop the
        ' timer.
        SetTimeColor()
    End Sub

    ''' <summary>
    ''' Serves both race card grids. Rows 3 to UBound(_ShussoHyo) + 2 hold riders, and each reads
    ''' _ShussoHyo(row - 2). Header rows and cells without a style fall through to the grid's
    ''' default drawing.
    ''' </summary>
    Private Sub C1FlexGridRaceCard1_OwnerDrawCell(sender As Object, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles C1FlexGridRaceCard1.OwnerDrawCell, C1FlexGridRaceCard2.OwnerDrawCell
        Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
        Dim st As C1.Win.C1FlexGrid.CellStyle = grid.GetCellStyle(e.Row, e.Col)
        If st Is Nothing Then Return

        If e.Row < 3 OrElse e.Row > UBound(_ShussoHyo) + 2 Then Return

        If (e.Col = _COL_TYO4M_SHORITSU OrElse e.Col = _COL_TYO4M_RENRITSU2 OrElse e.Col = _COL_TYO4M_RENRITSU3) OrElse
            (e.Col = _COL_TYO1Y_SHORITSU OrElse e.Col = _COL_TYO1Y_RENRITSU2 OrElse e.Col = _COL_TYO1Y_RENRITSU3) OrElse
            (e.Col = _COL_2RT_1CHAKU_SHIJIRITSU OrElse e.Col = _COL_2RT_2CHAKU_SHIJIRITSU OrElse
                e.Col = _COL_2RT_GOSEI_SHIJIRITSU OrElse e.Col = _COL_3RT_1CHAKU_SHIJIRITSU OrElse
                e.Col = _COL_3RT_2CHAKU_SHIJIRITSU OrElse e.Col = _COL_3RT_3CHAKU_SHIJIRITSU) OrElse
            e.Col = _COL_3RT_GOSEI_SHIJIRITSU Then

            ' The cell is drawn in full first, then a thick orange bar is drawn across it 10
            ' pixels below the top. Border and content are drawn again afterwards so the text and
            ' grid lines stay visible over the bar.
            Dim rcSaved As Rectangle = e.Bounds
            e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.All)

            Dim y As Integer = 10
            Dim pen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Orange, 17.0F)
            If e.Col = _COL_TYO4M_SHORITSU Then
                ' Bar length is the column's width setting times the rate divided by 100, so a
                ' rate is treated as a percentage. For example, a width of 80 and a rate of 25
                ' give a 20-pixel bar. The rate columns use _WidthChakuRitsu, and the support rate
                ' columns use _WidthShijiRitsu.
                e.Graphics.DrawLine(pen, CSng(rcSaved.Left), CSng(rcSaved.Top + y),
                    CSng(rcSaved.Left + ((_WidthChakuRitsu * _ShussoHyo(e.Row - 2).tyo4mShoritsu) / 100)), CSng(rcSaved.Top + y))
            ElseIf e.Col = _COL_TYO4M_RENRITSU2 Then
                e.Graphics.DrawLine(pen, CSng(rcSaved.Left), CSng(rcSaved.Top + y),
                    CSng(rcSaved.Left + ((_WidthChakuRitsu * _ShussoHyo(e.Row - 2).tyo4mRenritsu2) / 100)), CSng(rcSaved.Top + y))
            ElseIf e.Col = _COL_TYO4M_RENRITSU3 Then
                e.Graphics.DrawLine(pen, CSng(rcSaved.Left), CSng(rcSaved.Top + y),
                    CSng(rcSaved.Left + ((_WidthChakuRitsu * _ShussoHyo(e.Row - 2).tyo4mRenritsu3) / 100)), CSng(rcSaved.Top + y))
            ElseIf e.Col = _COL_TYO1Y_SHORITSU Then
                e.Graphics.DrawLine(pen, CSng(rcSaved.Left), CSng(rcSaved.Top + y),
                    CSng(rcSaved.Left + ((_WidthChakuRitsu * _ShussoHyo(e.Row - 2).tyo1yShoritsu) / 100)), CSng(rcSaved.Top + y))
            ElseIf e.Col = _COL_TYO1Y_RENRITSU2 Then
                e.Graphics.DrawLine(pen, CSng(rcSaved.Left), CSng(rcSaved.Top + y),
                    CSng(rcSaved.Left + ((_WidthChakuRitsu * _ShussoHyo(e.Row - 2).tyo1yRenritsu2) / 100)), CSng(rcSaved.Top + y))
            ElseIf e.Col = _COL_TYO1Y_RENRITSU3 Then
                e.Graphics.DrawLine(pen, CSng(rcSaved.Left), CSng(rcSaved.Top + y),
                    CSng(rcSaved.Left + ((_WidthChakuRitsu * _ShussoHyo(e.Row - 2).tyo1yRenritsu3) / 100)), CSng(rcSaved.Top + y))
            ElseIf e.Col = _COL_2RT_1CHAKU_SHIJIRITSU Then
                e.Graphics.DrawLine(pen, CSng(rcSaved.Left), CSng(rcSaved.Top + y),
                    CSng(rcSaved.Left + ((_WidthShijiRitsu * _ShussoHyo(e.Row - 2).ninki1ValueOdds2RT) / 100)), CSng(rcSaved.Top + y))
            ElseIf e.Col = _COL_2RT_2CHAKU_SHIJIRITSU Then
                e.Graphics.DrawLine(pen, CSng(rcSaved.Left), CSng(rcSaved.Top + y),
                    CSng(rcSaved.Left + ((_WidthShijiRitsu * _ShussoHyo(e.Row - 2).ninki2ValueOdds2RT) / 100)), CSng(rcSaved.Top + y))
            ElseIf e.Col = _COL_2RT_GOSEI_SHIJIRITSU Then
                e.Graphics.DrawLine(pen, CSng(rcSaved.Left), CSng(rcSaved.Top + y),
                    CSng(rcSaved.Left + ((_WidthShijiRitsu * _ShussoHyo(e.Row - 2).ninkiTValueOdds2RT) / 100)), CSng(rcSaved.Top + y))
            ElseIf e.Col = _COL_3RT_1CHAKU_SHIJIRITSU Then
                e.Graphics.DrawLine(pen, CSng(rcSaved.Left), CSng(rcSaved.Top + y),
                    CSng(rcSaved.Left + ((_WidthShijiRitsu * _ShussoHyo(e.Row - 2).ninki1ValueOdds3RT) / 100)), CSng(rcSaved.Top + y))
            ElseIf e.Col = _COL_3RT_2CHAKU_SHIJIRITSU Then
                e.Graphics.DrawLine(pen, CSng(rcSaved.Left), CSng(rcSaved.Top + y),
                    CSng(rcSaved.Left + ((_WidthShijiRitsu * _ShussoHyo(e.Row - 2).ninki2ValueOdds3RT) / 100)), CSng(rcSaved.Top + y))
            ElseIf e.Col = _COL_3RT_3CHAKU_SHIJIRITSU Then
                e.Graphics.DrawLine(pen, CSng(rcSaved.Left), CSng(rcSaved.Top + y),
                    CSng(rcSaved.Left + ((_WidthShijiRitsu * _ShussoHyo(e.Row - 2).ninki3ValueOdds3RT) / 100)), CSng(rcSaved.Top + y))
            ElseIf e.Col = _COL_3RT_GOSEI_SHIJIRITSU Then
                e.Graphics.DrawLine(pen, CSng(rcSaved.Left), CSng(rcSaved.Top + y),
                    CSng(rcSaved.Left + ((_WidthShijiRitsu * _ShussoHyo(e.Row - 2).ninkiTValueOdds3RT) / 100)), CSng(rcSaved.Top + y))
            End If
            pen.Dispose()
            e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.Border)
            e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.Content)
        ElseIf e.Col = _COL_TYO4M_KYOSOTOKUTEN Then
            ' 直近四ヶ月の競争得点

            Dim rcSaved As Rectangle = e.Bounds
            e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.All)

            Dim pen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Red, 17.0F)
            Dim y As Integer = 10
            ' The score bar is scaled between the field's lowest and highest scores. With min 80,
            ' max 100, width 60 and score 90, the bar is 60 × 10 / 20 = 30 pixels, and the lowest
            ' score gets a zero-length bar. When all scores are equal the bar is skipped, which
            ' avoids dividing by zero.
            If _TokutenMax - _TokutenMin <> 0 Then
                e.Graphics.DrawLine(pen, rcSaved.Left, rcSaved.Top + y,
                    rcSaved.Left + CInt((_WidthKyosoTokuten * (_ShussoHyo(e.Row - 2).tyo4mKyosoTokuten - _TokutenMin)) / (_TokutenMax - _TokutenMin)),
                    rcSaved.Top + y)
            End If
            pen.Dispose()
            e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.Border)
            e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.Content)

        ElseIf e.Col = _COL_SENSHU_SIMEI OrElse e.Col = _COL_KYAKUSHITSU OrElse e.Col = _COL_MARKIN OrElse e.Col = _COL_SENSHU_COMMENT OrElse
               e.Col = _COL_HUKEN OrElse e.Col = _COL_LINEGROUP Then
            ' Separators are drawn only while the card is sorted by line group or by the 府県
            ' column, because only then do riders of the same group sit next to each other.
            If _SORT_COL = _COL_LINEGROUP OrElse _SORT_COL = _COL_HUKEN Then
                ' Starts at row 4 because the first rider row has no row above to compare with.
                ' _ShussoHyo(e.Row - 3) is the rider in the row above.
                If e.Row >= 4 AndAlso e.Row <= UBound(_ShussoHyo) + 2 Then
                    Dim rcSaved As Rectangle = e.Bounds
                    e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.All)
                    Dim pen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Green, 3.0F)
                    Dim y As Integer = -1
                    ' A 3-pixel green line is drawn along the top edge of the cell wherever the
                    ' line group changes from the row above, so each group is visually separated.
                    If _ShussoHyo(e.Row - 3).lineGroupNum <> _ShussoHyo(e.Row - 2).lineGroupNum Then
                        e.Graphics.DrawLine(pen, rcSaved.Left, rcSaved.Top + y,
                        rcSaved.Left + rcSaved.Width, rcSaved.Top + y)
                    End If
                    pen.Dispose()
                End If
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Highlights the delete (column 8) and amount edit (column 14) cells while the mouse is over
    ''' them. Header rows 0 and 1 are excluded, so only data rows behave as buttons.
    ''' </summary>
    Private Sub C1FlexGridKaimeHyo_MouseEnterCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles C1FlexGridKaimeHyo.MouseEnterCell
        Dim tmpCol As Int32 = e.Col
        Dim tmpRow As Int32 = e.Row
        ' 削除ボタン
        If tmpRow >= 2 AndAlso tmpRow <= C1FlexGridKaimeHyo.Rows.Count - 1 AndAlso tmpCol.Equals(8) Then
            C1FlexGridKaimeHyo.SetCellStyle(tmpRow, tmpCol, "DelFocusBtn")
        End If
        ' 購入金額修正ボタン
        If tmpRow >= 2 AndAlso tmpRow <= C1FlexGridKaimeHyo.Rows.Count - 1 AndAlso tmpCol.Equals(14) Then
            C1FlexGridKaimeHyo.SetCellStyle(tmpRow, tmpCol, "RefFocusBtn")
        End If
    End Sub

    ''' <summary>
    ''' Restores the normal button styles set on entry, so a cell is highlighted only while the
    ''' mouse is over it.
    ''' </summary>
    Private Sub C1FlexGridKaimeHyo_MouseLeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles C1FlexGridKaimeHyo.MouseLeaveCell
        Dim tmpCol As Int32 = e.Col
        Dim tmpRow As Int32 = e.Row
        ' 削除ボタン
        If tmpRow >= 2 AndAlso tmpRow <= C1FlexGridKaimeHyo.Rows.Count - 1 AndAlso tmpCol.Equals(8) Then
            C1FlexGridKaimeHyo.SetCellStyle(tmpRow, tmpCol, "DelNormalBtn")
        End If
        ' 購入金額修正ボタン
        If tmpRow >= 2 AndAlso tmpRow <= C1FlexGridKaimeHyo.Rows.Count - 1 AndAlso tmpCol.Equals(14) Then
            C1FlexGridKaimeHyo.SetCellStyle(tmpRow, tmpCol, "RefNormalBtn")
        End If
    End Sub

    Private Sub BtnLive_Click(sender As System.Object, e As System.EventArgs) Handles BtnLive.Click
        Try
            ' Passes the current venue number and race date to KeirinWeb.KeirinLive.
            KeirinWeb.KeirinLive(_KaijyoNo, _Kaisaibi)
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each selected odds row is copied into _Kaime as a new entry with a zero purchase amount, and
    ''' its selection is cleared. The result is then saved, reloaded and optionally passed through
    ''' the fund allocation dialog.
    ''' </summary>
    Private Sub BtnKaimeTenso_Click(sender As System.Object, e As System.EventArgs) Handles BtnKaimeTenso.Click
        Try
            Dim kachishiki As Integer = GetOddsKachishiki()
            Dim i As Integer
            Dim sTembo As String = ""
            For i = 1 To UBound(_Odds)
                If _Odds(i).selectFlg = 1 Then
                    _Odds(i).selectFlg = 0
                    Dim cnt As Integer
                    ' Grows _Kaime by one element per selected row. ReDim Preserve keeps the
                    ' existing entries, and the new one goes at UBound + 1.
                    cnt = UBound(_Kaime) + 1
                    ReDim Preserve _Kaime(cnt)

                    With _Kaime(cnt)
                        .kachishiki = kachishiki
                        .kachishikiMoji = KeirinInfo.GetKachishikiMoji(.kachishiki)
                        .kaime = _Odds(i).kaime
                        .konyuKin = 0
                        .choseimaeKonyuOdds = _Odds(i).odds
                        ' Adjusted odds are the raw odds scaled by the percentage configured for
                        ' this kachishiki. For example, odds of 12.0 at 80 percent become 9.6.
                        .choseiatoKonyuOdds = .choseimaeKonyuOdds * _OddsAdjustmentPercentage(.kachishiki) / 100
                        .odds = _Odds(i).odds
                    End With
                    ' sTembo works as a flag that is set to "1" once at least one row has been
                    ' copied, and it decides between saving and warning the user.
                    sTembo = "1"
                End If
            Next i

            ' =====================================================
            ' =====================================================
            ' 選択状態のオッズ表のオッズを表示用の買目表に転記する
            ' =====================================================
            ' =====================================================
            If sTembo = "1" Then
                ' SetOdds repaints the odds grid so the checkboxes cleared in the loop show as
                ' unchecked.
                SetOdds()
                KaimeRecord()
                _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                _Kaime = mKeirinInvestorPE.KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                KaimeSet()
                KaimeTotalSet()

                ' UBound(_Kaime) = 0 means the reloaded list has no entries from index 1, so there
                ' is nothing to allocate and the dialog is skipped.
                If UBound(_Kaime) <> 0 Then
                    Using dlg As New ShikinHaibunForm
                        If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

                            '========== オッズ修正 ==============================
                            For i = 1 To UBound(_Kaime)
                                ' Before allocation, every entry's adjusted odds are recalculated
                                ' from its current odds and the change marker is reset.
                                ' KaimeShikinHaibun then works from these refreshed values, and
                                ' the result is saved and reloaded.
                                _Kaime(i).choseimaeKonyuOdds = _Kaime(i).odds
                                _Kaime(i).choseiatoKonyuOdds = _Kaime(i).choseimaeKonyuOdds * _OddsAdjustmentPercentage(_Kaime(i).kachishiki) / 100
                                _Kaime(i).oddsHendo = "－"
                            Next i
                            KaimeShikinHaibun()
                            KaimeRecord()
                            _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                            _Kaime = mKeirinInvestorPE.KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                            KaimeSet()
                            KaimeTotalSet()
                        End If
                    End Using
                End If
            Else
                MessageBox.Show(Me, "オッズ表の買目をチェック選択してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True if any loaded kaime has tohyoFlg set. Only when none is set does it count
    ''' stored records for this date, venue and race whose toshiKin is above zero.
    ''' </summary>
    Private Function KonyuZumiRace() As Boolean
        Dim i As Integer
        For i = 1 To UBound(_Kaime)
            If _Kaime(i).tohyoFlg = 1 Then
                Return True
            End If
        Next
        Using con As SQLite.SQLiteConnection = GetConnectDB()
            For Each tableName As String In
                New String() {TABLE_SHUSHIHYO}
                Using cmd As SQLite.SQLiteCommand = con.CreateCommand()
                    ' The race keys are bound as parameters. Only the table name, which comes from
                    ' a fixed array, is concatenated into the SQL.
                    cmd.CommandText = "SELECT COUNT(*)" &
                                      " FROM " & tableName &
                                      " WHERE kaisaibi=@kaisaibi" &
                                      " AND kaijyoNo=@kaijyoNo" &
                                      " AND raceNo=@raceNo" &
                                      " AND toshiKin>0"

                    cmd.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                    cmd.Parameters.AddWithValue("@kaijyoNo", _KaijyoNo)
                    cmd.Parameters.AddWithValue("@raceNo", _RaceNo)

                    ' COUNT(*) always returns one row, so ExecuteScalar gives a number, and any
                    ' positive count means money has already been put on this race.
                    If CLng(cmd.ExecuteScalar()) > 0 Then
                        Return True
                    End If
                End Using
            Next
        End Using
        Return False
    End Function

End Class
