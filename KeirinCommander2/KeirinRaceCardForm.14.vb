' Button and timer handlers for the race card form cover betting on the held combinations, showing
' the profit summary, stepping between races, refreshing data, allocating funds, adding or
' clearing combinations, and opening the account dialogs. The race shown is identified by the
' shared fields _Kaisaibi, _KaijyoNo and _RaceNo. Every handler that changes race reloads the same
' chain in a fixed order: odds names, race info, the sorted entry table, the line-up forecast,
' odds, combinations and payouts. _Kaime and _Odds are used as 1-based arrays with slot 0 unused,
' so an upper bound of 0 means empty. Any edit to combinations is saved with KaimeRecord and then
' read back through GetKaime and GetSortKaime before the grids are redrawn, so the screen always
' shows the stored state.
Option Strict On
Option Explicit On

Imports KeirinCom.KeirinJPDataAccess
Imports System.Data.SQLite
Imports KeirinCom.KaimeCom
Imports System.Text

Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

    'レース情報URL用

    'オッズ名

    'レース情報

    '出走表_並べ替え列

    Private Sub BtnTohyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTohyo.Click

        ' Each early Exit Sub below still passes through the outer Finally, so the buy button is
        ' re-enabled on every path, including rejected validations and exceptions.
        Try

            ' Slot 0 of _Kaime is never used, so an upper bound of 0 means no combinations are
            ' held.
            If UBound(_Kaime) = 0 Then
                MessageBox.Show(Me, "ベットする買目がありません。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim max_bet_flg As String = "0"
            ' One over-limit line is enough to block the whole bet. For example, with a limit of
            ' 10,000 yen, lines of 500 and 12,000 stop at the second line and nothing is sent.
            For s As Integer = 1 To UBound(_Kaime)
                If _Kaime(s).konyuKin > KeirinBet.GetMaxBetKingaku() Then
                    max_bet_flg = "1"
                    Exit For
                End If
            Next
            If max_bet_flg = "1" Then
                MessageBox.Show(Me, "購入金額が" & KeirinBet.GetMaxBetKingaku().ToString("#,0") & "円超の買目があります。" & vbCr & "投票することができません。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The count is the upper bound of _Kaime, so lines with a zero amount still count
            ' toward the maximum number of bet lines.
            If UBound(_Kaime) > KeirinBet.GetMaxBetMeisaiSu() Then
                MessageBox.Show(Me, "総ベット数を" & KeirinBet.GetMaxBetMeisaiSu().ToString & "以下にしてください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The total is only used to reject a bet that would spend nothing. Lines of 0, 0 and 0
            ' give 0 and abort, while 0 and 100 give 100 and proceed.
            Dim kaimeKin_total As Integer = 0
            Dim i As Integer
            For i = 1 To UBound(_Kaime)
                If _Kaime(i).konyuKin <> 0 Then
                    kaimeKin_total = kaimeKin_total + _Kaime(i).konyuKin
                End If
            Next
            If kaimeKin_total = 0 Then
                MessageBox.Show(Me, "購入金額の合計が０円です。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The extra confirmation appears only when KonyuZumiRace reports true. Answering
            ' anything but Yes leaves before the final purchase question.
            If KonyuZumiRace() = True Then
                Dim ret As DialogResult = MessageBox.Show(Me, "このレースはすでに購入しています。もう一度購入しますか？" & vbCr & vbCr & "※収支表には、前に購入した分に足して記録されます。", APP_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                If ret <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If


            '投票する？
            Dim ret1 As DialogResult = MessageBox.Show(Me, "車券を購入しますか？", APP_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ret1 = Windows.Forms.DialogResult.Yes Then


                ' Login details are read before the button is disabled and the bet is sent. The
                ' same struct is passed unchanged to TohyoShori.
                Dim loginInfo As KeirinCom.KeirinBet.LoginInfoStruct = LoginSetForm.GetLoginInfo()
                '購入ボタン使用不可
                BtnTohyo.Enabled = False
                Try

                    ' _Kaime is passed in, and the loop below reads tohyoFlg from that same array
                    ' afterwards. The ledger is therefore written only if at least one element has
                    ' tohyoFlg = 1 once this call returns.
                    KeirinBet.TohyoShori(APP_TITLE, APP_NAME, _KaijyoNo, _RaceNo, _Kaime, loginInfo, 0, 0)

                    '収支表記録（投票された場合）
                    Dim tohyo_flg As Boolean = False
                    For i = 1 To UBound(_Kaime)
                        If _Kaime(i).tohyoFlg = 1 Then
                            tohyo_flg = True
                            Exit For
                        End If
                    Next
                    If tohyo_flg = True Then
                        RecordShushi(_Kaisaibi, _KaijyoNo, _RaceNo, _Denwashimekiri, _Kaime)
                    End If

                Catch ex As KeirinCom.KeirinBetStopException
                    ' Only a stop exception whose message is exactly "キャンセル" shows a notice. Other
                    ' stop exceptions are swallowed silently here, while any other exception type
                    ' reaches the outer Catch.
                    If ex.Message.Equals("キャンセル") Then
                        MessageBox.Show(Me, "キャンセルしました。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End Try
            End If

        Catch ex As Exception
            ExceptionProcess(ex)

        Finally
            '購入ボタン使用可
            BtnTohyo.Enabled = True
        End Try

    End Sub

    Private Sub BtnShushi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnShushi.Click

        ' Totals start from the combinations in memory. They are replaced by the stored purchase
        ' history whenever GetKonyuRirekiShushi returns True, so recorded bets take priority over
        ' the current grid.
        Try

            '購入金額
            Dim konyu_kin_total As Integer = 0
            '払戻金額合計
            Dim haraimodoshi_kin_total As Integer = 0

            Dim i As Integer
            For i = 1 To UBound(_Kaime)
                konyu_kin_total = konyu_kin_total + _Kaime(i).konyuKin
                haraimodoshi_kin_total = haraimodoshi_kin_total + _Kaime(i).haraimodoshiKin
            Next

            '購入履歴テーブルから投票済の集計値を取得
            Using connection As SQLiteConnection = DBManager.GetConnectDB()
                Dim konyu_kin_total_rireki As Integer = 0
                Dim haraimodoshi_kin_total_rireki As Integer = 0
                If GetKonyuRirekiShushi(connection, _Kaisaibi, _KaijyoNo, _RaceNo, konyu_kin_total_rireki, haraimodoshi_kin_total_rireki) = True Then
                    konyu_kin_total = konyu_kin_total_rireki
                    haraimodoshi_kin_total = haraimodoshi_kin_total_rireki
                End If
            End Using

            Dim shushi As ShushiStruct

            shushi.kaisaibi = _Kaisaibi
            shushi.kaijyoNo = _KaijyoNo
            shushi.raceNo = _RaceNo
            shushi.denwashimekiri = _Denwashimekiri
            shushi.konyuKin = konyu_kin_total
            shushi.haraimodoshiKin = haraimodoshi_kin_total
            ' Balance is payout minus purchase. For example, 3,000 bought and 4,500 returned gives
            ' 1,500, while 3,000 bought and nothing returned gives -3,000.
            shushi.shushiKin = haraimodoshi_kin_total - konyu_kin_total

            ' The summary form is opened with mode 0. On OK it may report a different race, so the
            ' three race keys are taken from it and the whole screen is reloaded for that race.
            Using shushiForm As New ShushiForm(0, shushi)
                If shushiForm.ShowDialog().Equals(Windows.Forms.DialogResult.OK) Then

                    _Kaisaibi = shushiForm.GetKaisaibi()
                    _KaijyoNo = shushiForm.GetKaijyoNo()
                    _RaceNo = shushiForm.GetRaceNo()

                    ' The title slices _Kaisaibi into characters 1–4 (year), 5–6 (month) and 7–8
                    ' (day), so it expects an eight-character date string.
                    Me.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日 " & KeirinInfo.GetKaijyoCompactName(_KaijyoNo) & " " & _RaceNo & "R"

                    '**********************************
                    'オッズ名読込
                    'コースごとに
                    For s As Integer = 1 To 7
                        ' Seven odds-name slots are filled, indexes 1 to 7, one call per slot.
                        _OddsMoji(s) = DBAccess.GetOddsMoji(_Kaisaibi, _KaijyoNo, _RaceNo, s)
                    Next
                    '********************************
                    '出走表読込み
                    ReadRaceInfo()
                    _ShussoHyo = GetShussoHyo(_Kaisaibi, _KaijyoNo, _RaceNo)
                    '並べ替え
                    '競争得点MAX,MIN算出
                    CalcKyosoTokutenMaxMin()
                    Dim bfr_array As RacerInfoStruct() = New RacerInfoStruct(UBound(_ShussoHyo)) {}
                    ShussohyoMergeSort1(_SORT_COL, _ShussoHyo, bfr_array, 1, UBound(_ShussoHyo))
                    'ならび予想をセットする
                    SetNarabiYoso()
                    '出走表をセット
                    For s As Integer = 1 To 2
                        ' The entry table is drawn twice, with arguments 1 and 2, after the sort
                        ' and the forecast are set so both views show the sorted order.
                        SetShussoHyo(s)
                    Next


                    '印
                    Dim uraOddsFlg As Integer = 0
                    '裏オッズステータスをチェック
                    uraOddsFlg = GetOddsKachishiki()

                    'オッズファイルから読込
                    _Odds = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, uraOddsFlg, _OddsSort)
                    'オッズをセット
                    SetOdds()

                    ' Combinations are re-read from storage and re-sorted by _KaimeSort before
                    ' KaimeSet and KaimeTotalSet redraw the grid and its totals.
                    _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    'リレーション
                    KaimeSet()
                    KaimeTotalSet()

                    HaraimodoshiSet(_Kaisaibi, _KaijyoNo, _RaceNo)

                End If
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try

    End Sub

    Private Sub BtnSaishin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSaishin.Click

        Try

            ' Saishin1 runs on its own STA thread because it shows a modal form. Being a
            ' background thread, it does not keep the process alive.
            Dim trd As New System.Threading.Thread(AddressOf Saishin1)
            trd.SetApartmentState(Threading.ApartmentState.STA)
            trd.IsBackground = True
            trd.Start()

            ' The click handler does not return until the worker ends, but it keeps pumping
            ' messages. That pumping is what lets the worker's Me.Invoke run on this UI thread
            ' instead of blocking.
            Do
                If trd.IsAlive = False Then Exit Do
                Windows.Forms.Application.DoEvents()
            Loop

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Exceptions thrown here are handled by this method's own Catch on the worker thread. They
    ''' never reach the Catch in BtnSaishin_Click.
    ''' </summary>
    Private Sub Saishin1()

        Try

            ' The fetch dialog is shown on the worker thread and set TopMost so it stays above the
            ' race card. _EncPrmR is passed along with the race keys.
            Using frm As New GetDataIndividualForm(_Kaisaibi, _KaijyoNo, _RaceNo, _EncPrmR)
                frm.TopMost = True
                'レース情報取込み(5,6,7は出走表発表後)
                frm.ShowDialog()

            End Using

            ' All reloading and control updates are marshalled to the UI thread. This runs however
            ' the fetch dialog was closed.
            Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub()

            '**********************************
            'オッズ名読込
            'コースごとに
            For s As Integer = 1 To 7
                _OddsMoji(s) = DBAccess.GetOddsMoji(_Kaisaibi, _KaijyoNo, _RaceNo, s)
            Next
            '********************************
            '出走表読込み
            ReadRaceInfo()

            _ShussoHyo = GetShussoHyo(_Kaisaibi, _KaijyoNo, _RaceNo)
            '競争得点MAX,MIN算出
            CalcKyosoTokutenMaxMin()

            Dim bfr_array As RacerInfoStruct() = New RacerInfoStruct(UBound(_ShussoHyo)) {}
            ShussohyoMergeSort1(_SORT_COL, _ShussoHyo, bfr_array, 1, UBound(_ShussoHyo))

            'ならび予想をセットする
            SetNarabiYoso()
            '出走表をセット
            For s As Integer = 1 To 2
                SetShussoHyo(s)
            Next

            Dim uraOddsFlg As Integer = 0
            '裏オッズステータスをチェック
            uraOddsFlg = GetOddsKachishiki()

            'オッズファイルから読込
            _Odds = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, uraOddsFlg, _OddsSort)

            'オッズをセット
            SetOdds()

            _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
            _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
            'リレーション
            KaimeSet()
            KaimeTotalSet()

            HaraimodoshiSet(_Kaisaibi, _KaijyoNo, _RaceNo)
            End Sub))

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' オッズの形式を取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetOddsKachishiki() As Integer

        ' This returns the number of the first checked radio button in the order 1 to 7, and 0
        ' when none is checked. The result is passed to GetOddsInfo as uraOddsFlg.
        Dim odds_kachishiki As Integer = 0

        If RdoOddsKachishiki1.Checked = True Then
            odds_kachishiki = 1
        ElseIf RdoOddsKachishiki2.Checked = True Then
            odds_kachishiki = 2
        ElseIf RdoOddsKachishiki3.Checked = True Then
            odds_kachishiki = 3
        ElseIf RdoOddsKachishiki4.Checked = True Then
            odds_kachishiki = 4
        ElseIf RdoOddsKachishiki5.Checked = True Then
            odds_kachishiki = 5
        ElseIf RdoOddsKachishiki6.Checked = True Then
            odds_kachishiki = 6
        ElseIf RdoOddsKachishiki7.Checked = True Then
            odds_kachishiki = 7
        End If

        GetOddsKachishiki = odds_kachishiki

    End Function

    ''' <summary>
    ''' This handler is bound to BtnShikinhaibun. It does nothing when no combinations are held or
    ''' when the allocation dialog is not confirmed with OK.
    ''' </summary>
    Private Sub BtnCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnShikinhaibun.Click

        Try

            If UBound(_Kaime) = 0 Then
                '買目なし
                Exit Sub
            End If

            Using frm As New ShikinHaibunForm()
                If frm.ShowDialog(Me).Equals(Windows.Forms.DialogResult.OK) Then

                    Dim i As Integer
                    ' Before allocation, each line's current odds are copied into
                    ' choseimaeKonyuOdds and its change mark is reset to "-".
                    For i = 1 To UBound(_Kaime)
                        _Kaime(i).choseimaeKonyuOdds = _Kaime(i).odds
                        _Kaime(i).oddsHendo = "-"
                    Next

                    ' The allocation result is saved by KaimeRecord and then re-read and
                    ' re-sorted, so the grid reflects what was stored.
                    KaimeShikinHaibun()

                    KaimeRecord()

                    _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    'リレーション
                    KaimeSet()
                    KaimeTotalSet()

                End If
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try

    End Sub

    Private Sub BtnKaimeAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKaimeAdd.Click

        ' The add form is created outside the Try, so the Finally can always dispose it. This
        ' method has no Catch, so exceptions go to the caller.
        Dim addkaimeFrm As New KaimeAddForm(_Kaisaibi, _KaijyoNo, _RaceNo)

        Try

            ' The add form's clear button is wired to this form's KaimeClear.
            AddHandler addkaimeFrm.BtnKaimeClear.Click, AddressOf KaimeClear

            If addkaimeFrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                Dim kaime() As KaimeStruct = addkaimeFrm.GetAddkaime()

                ' New lines are appended after the current last index. For example, 3 held lines
                ' and 2 new ones give an upper bound of 5, filling slots 4 and 5. An empty result
                ' from the add form, with upper bound 0, leaves _Kaime unchanged.
                Dim ind As Integer = UBound(_Kaime)
                ReDim Preserve _Kaime(ind + UBound(kaime))

                Dim i As Integer
                For i = 1 To UBound(kaime)
                    ind = ind + 1
                    _Kaime(ind) = kaime(i)
                Next

                ' The merged array is saved and read back before the optional fund allocation
                ' below. The allocation therefore works on the stored and sorted combinations.
                KaimeRecord()

                _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                'リレーション
                KaimeSet()
                KaimeTotalSet()

                '資金配分
                If UBound(_Kaime) = 0 Then
                    '買目なし
                    Exit Sub
                End If

                ' This repeats the allocation sequence of BtnCalc_Click: snapshot the odds,
                ' allocate, save, re-read and redraw.
                Using frmm As New ShikinHaibunForm()
                    If frmm.ShowDialog(Me).Equals(Windows.Forms.DialogResult.OK) Then

                        Dim j As Integer
                        For j = 1 To UBound(_Kaime)
                            _Kaime(j).choseimaeKonyuOdds = _Kaime(j).odds
                            _Kaime(j).oddsHendo = "-"
                        Next

                        KaimeShikinHaibun()
                        KaimeRecord()

                        _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                        _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                        'リレーション
                        KaimeSet()
                        KaimeTotalSet()

                    End If

                End Using

            End If

        Finally
            If addkaimeFrm IsNot Nothing Then
                addkaimeFrm.Dispose()
            End If
        End Try


    End Sub
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The account dialogs opened here and in the next three handlers are modal. None of them
    ''' triggers a reload of this form.
    ''' </summary>
    Private Sub BtnLoginSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLoginSet.Click

        Try

            Using frm As New LoginSetForm()
                frm.ShowDialog()
            End Using


        Catch ex As Exception
            ExceptionProcess(ex)

        End Try

    End Sub

    Private Sub BtnNyukin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNyukin.Click

        Try

            Using frm As New NyukinForm()
                frm.ShowDialog()
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try

    End Sub

    Private Sub BtnSeisan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSeisan.Click

        Try

            Using frm As New SeisanForm()
                frm.ShowDialog()
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try

    End Sub

    Private Sub BtnZandaka_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnZandaka.Click

        Try

            Using frm As New ZandakaForm()

                frm.ShowDialog()

            End Using

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Every odds row is marked as selected, then SetOdds redraws the grid from _Odds.
    ''' </summary>
    Private Sub BtnAllOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAllOn.Click

        Try

            For i As Integer = 1 To UBound(_Odds)
                _Odds(i).selectFlg = 1
            Next

            SetOdds()

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Every odds row is unmarked, then the grid is redrawn the same way.
    ''' </summary>
    Private Sub BtnAllOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAllOff.Click

        Try

            For i As Integer = 1 To UBound(_Odds)
                _Odds(i).selectFlg = 0
            Next

            SetOdds()

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' The query finds the nearest lower race number for the same day and venue, so gaps are
    ''' skipped. For example, from race 5 with races 3 and 4 stored, race 4 is chosen.
    ''' </summary>
    Private Sub BtnBeforeRace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBeforeRace.Click

        Try

            Dim sb As StringBuilder = New StringBuilder

            sb.Clear()
            sb.Append("SELECT * from RaceInfo ")
            'kaisaibiが引数のkaisaibiに等しい AND
            sb.Append("WHERE kaisaibi=@kaisaibi")
            sb.Append(" AND ")
            'kaijyoNo が引数の_KaijyoNoに等しい AND
            sb.Append("kaijyoNo=@kaijyoNo")
            sb.Append(" AND ")
            'raceNo　が引数のraceNoより小さい
            sb.Append("raceNo < @raceNo")
            'ならべ方
            sb.Append(" ORDER BY raceNo DESC LIMIT 1")

            Using connection As SQLiteConnection = DBManager.GetConnectDB()

                Using da As New SQLiteDataAdapter(sb.ToString(), connection)
                    ' Values are bound as parameters rather than joined into the SQL text.
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                    da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", _KaijyoNo)
                    da.SelectCommand.Parameters.AddWithValue("@raceNo", _RaceNo)

                    'データテーブルを作成する
                    Using dt As New DataTable()

                        da.Fill(dt)

                        ' LIMIT 1 gives one row when a lower race exists and none otherwise. With
                        ' no row, the race and screen stay unchanged.
                        If dt.Rows.Count = 1 Then
                            ' _RaceNo is updated first, so the title and every reload below use
                            ' the new race.
                            _RaceNo = TypeChangeCom.DBNull2Str(dt.Rows(0).Item("raceNo"))

                            Me.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日 " & KeirinInfo.GetKaijyoCompactName(_KaijyoNo) & " " & _RaceNo & "R"

                            '**********************************
                            'オッズ名読込
                            'コースごとに
                            For s As Integer = 1 To 7
                                _OddsMoji(s) = DBAccess.GetOddsMoji(_Kaisaibi, _KaijyoNo, _RaceNo, s)
                            Next
                            '********************************
                            '出走表読込み
                            ReadRaceInfo()
                            _ShussoHyo = GetShussoHyo(_Kaisaibi, _KaijyoNo, _RaceNo)
                            '並べ替え
                            '競争得点MAX,MIN算出
                            CalcKyosoTokutenMaxMin()
                            Dim bfr_array As RacerInfoStruct() = New RacerInfoStruct(UBound(_ShussoHyo)) {}
                            ShussohyoMergeSort1(_SORT_COL, _ShussoHyo, bfr_array, 1, UBound(_ShussoHyo))
                            'ならび予想をセットする
                            SetNarabiYoso()
                            '出走表をセット
                            For s As Integer = 1 To 2
                                SetShussoHyo(s)
                            Next


                            '印
                            Dim uraOddsFlg As Integer = 0
                            '裏オッズステータスをチェック
                            uraOddsFlg = GetOddsKachishiki()

                            'オッズファイルから読込
                            _Odds = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, uraOddsFlg, _OddsSort)
                            'オッズをセット
                            SetOdds()

                            _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                            _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                            'リレーション
                            KaimeSet()
                            KaimeTotalSet()

                            HaraimodoshiSet(_Kaisaibi, _KaijyoNo, _RaceNo)

                        End If
                    End Using
                End Using
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' This mirrors the previous-race handler. It looks for the nearest higher race number in
    ''' ascending order, for example race 6 from race 5 when races 6 and 8 exist.
    ''' </summary>
    Private Sub BtnNextRace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNextRace.Click

        Try

            Dim sb As StringBuilder = New StringBuilder

            sb.Clear()
            sb.Append("SELECT * from RaceInfo ")
            'kaisaibiが引数のkaisaibiに等しい AND
            sb.Append("WHERE kaisaibi=@kaisaibi")
            sb.Append(" AND ")
            'kaijyoNo が引数の_KaijyoNoに等しい AND
            sb.Append("kaijyoNo=@kaijyoNo")
            sb.Append(" AND ")
            'raceNo　が引数のraceNoより大きい
            sb.Append("raceNo > @raceNo")
            'ならべ方
            sb.Append(" ORDER BY raceNo ASC LIMIT 1")

            Using connection As SQLiteConnection = DBManager.GetConnectDB()

                Using da As New SQLiteDataAdapter(sb.ToString(), connection)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                    da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", _KaijyoNo)
                    da.SelectCommand.Parameters.AddWithValue("@raceNo", _RaceNo)

                    'データテーブルを作成する
                    Using dt As New DataTable()

                        da.Fill(dt)

                        If dt.Rows.Count = 1 Then
                            ' The new race number is stored before the title and the data chain
                            ' are refreshed.
                            _RaceNo = TypeChangeCom.DBNull2Str(dt.Rows(0).Item("raceNo"))

                            Me.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日 " & KeirinInfo.GetKaijyoCompactName(_KaijyoNo) & " " & _RaceNo & "R"

                            '**********************************
                            'オッズ名読込
                            'コースごとに
                            For s As Integer = 1 To 7
                                _OddsMoji(s) = DBAccess.GetOddsMoji(_Kaisaibi, _KaijyoNo, _RaceNo, s)
                            Next
                            '********************************
                            '出走表読込み
                            ReadRaceInfo()
                            _ShussoHyo = GetShussoHyo(_Kaisaibi, _KaijyoNo, _RaceNo)
                            '並べ替え
                            '競争得点MAX,MIN算出
                            CalcKyosoTokutenMaxMin()
                            Dim bfr_array As RacerInfoStruct() = New RacerInfoStruct(UBound(_ShussoHyo)) {}
                            ShussohyoMergeSort1(_SORT_COL, _ShussoHyo, bfr_array, 1, UBound(_ShussoHyo))
                            'ならび予想をセットする
                            SetNarabiYoso()
                            '出走表をセット
                            For s As Integer = 1 To 2
                                SetShussoHyo(s)
                            Next


                            '印
                            Dim uraOddsFlg As Integer = 0
                            '裏オッズステータスをチェック
                            uraOddsFlg = GetOddsKachishiki()

                            'オッズファイルから読込
                            _Odds = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, uraOddsFlg, _OddsSort)
                            'オッズをセット
                            SetOdds()

                            _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                            _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                            'リレーション
                            KaimeSet()
                            KaimeTotalSet()

                            HaraimodoshiSet(_Kaisaibi, _KaijyoNo, _RaceNo)

                        End If
                    End Using
                End Using
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try


    End Sub


    ''' <summary>
    ''' After the adjustment dialog returns OK, only the combinations are re-read and redrawn. Odds
    ''' and the entry table are not reloaded.
    ''' </summary>
    Private Sub BtnOddsAdjustmentPercentage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOddsAdjustmentPercentage.Click

        Try

            Using frm As New OddsAdjustmentForm()
                If frm.ShowDialog(Me).Equals(Windows.Forms.DialogResult.OK) Then

                    _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    'リレーション
                    KaimeSet()
                    KaimeTotalSet()

                End If

            End Using

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try


    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The clock shows the current time as full-width characters through StrConv with vbWide.
        LblTime.Text = StrConv(Now.ToString("HH:mm:ss"), vbWide)
    End Sub

    Private Sub BtnKaimeHyoClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKaimeHyoClear.Click

        Try

            ' Confirmation is asked only when at least one combination is held.
            If UBound(_Kaime) < 1 Then
                Exit Sub
            Else
                If MessageBox.Show(Me, "資金配分表をクリアします。よろしいでしょうか？", APP_TITLE, MessageBoxButtons.OKCancel, MessageBoxIcon.Question).Equals(System.Windows.Forms.DialogResult.OK) = True Then
                    ' ReDim to upper bound 0 leaves only the unused slot. Saving that state
                    ' empties the stored combinations before they are re-read.
                    ReDim _Kaime(0)

                    KaimeRecord()

                    _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    'リレーション
                    KaimeSet()
                    KaimeTotalSet()

                End If
            End If

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try

    End Sub

#Region "Designer"
#End Region

End Class
