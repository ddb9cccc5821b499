' Implements part of the race card form: choosing another race reloads every panel, a click under
' the predicted bets expands them into single bets, and a shared function totals the stake and
' payout of a race's purchase history. The race selection handler sets _KaijyoNo, _RaceNo and
' _OddsMoji first, and the later loads and the grid click's odds lookups depend on those fields.
' Both event handlers finish with the same sequence: load the bets with GetKaime, sort them with
' GetSortKaime, then call KaimeSet and KaimeTotalSet. The bet arrays are 1-based, so UBound gives
' the count and element 0 is never used.
Imports System.Data.SQLite
Imports KeirinCom.KaimeCom
Imports KeirinCom.OddsCom
Imports mKeirinInvestorPE

Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the race picker for the current date and, if a different race is chosen, reloads the
    ''' title, odds text, race info, entry table, odds, bets and payouts in that order.
    ''' </summary>
    Private Sub BtnRaceSelect_Click(sender As Object, e As EventArgs) Handles BtnRaceSelect.Click
        Try
            Using select_race_form As New SelectRaceForm(_Kaisaibi)
                If select_race_form.ShowDialog() <> DialogResult.OK Then
                    Exit Sub
                End If

                Dim kaijyoNo As String = select_race_form.GetKaijyoNo
                Dim raceNo As String = select_race_form.GetRaceNo

                ' A cancelled or empty pick leaves the form on its current race.
                If kaijyoNo = "" OrElse raceNo = "" Then Exit Sub

                ' Re-picking the race already shown skips the whole reload.
                If _KaijyoNo = kaijyoNo AndAlso _RaceNo = raceNo Then Exit Sub

                _KaijyoNo = kaijyoNo
                _RaceNo = raceNo

                ' Takes characters 1–4 of _Kaisaibi as the year, 5–6 as the month and 7–8 as the
                ' day, then adds the compact venue name and the race number.
                Me.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日 " & KeirinInfo.GetKaijyoCompactName(_KaijyoNo) & " " & _RaceNo & "R"

                ' Loads odds text for bet types 1 to 7 into _OddsMoji, indexed by bet type; the
                ' grid click later passes _OddsMoji(kachishiki) to GetOddsValue.
                For i As Integer = 1 To 7
                    ' オッズ文字更新
                    _OddsMoji(i) = DBAccess.GetOddsMoji(_Kaisaibi, _KaijyoNo, _RaceNo, i)
                Next

                ' 出馬表
                ReadRaceInfo()

                '出走表成績取得
                _ShussoHyo = GetShussoHyo(_Kaisaibi, _KaijyoNo, _RaceNo)
                ' Runs only after _ShussoHyo has been reloaded, because it works from the new
                ' race's entries.
                CalcKyosoTokutenMaxMin()

                Dim pWork() As KeirinCom.KeirinJPDataAccess.RacerInfoStruct
                ' The merge sort needs a scratch array with the same bounds as the data it sorts.
                ReDim pWork(UBound(_ShussoHyo))
                ' Sorts elements 1 to UBound by column _SORT_COL; element 0 is left out.
                ShussohyoMergeSort1(_SORT_COL, _ShussoHyo, pWork, 1, UBound(_ShussoHyo))
                SetNarabiYoso()

                ' SetShussoHyo is called once each with 1, 2 and 3.
                For i As Integer = 1 To 3
                    SetShussoHyo(i)
                Next

                ' The bet type picked in the odds view selects which odds are fetched, in
                ' _OddsSort order.
                Dim kachishiki As Integer = GetOddsKachishiki()
                _Odds = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, kachishiki, _OddsSort)
                SetOdds()

                ' 買い目
                _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                ' Bets are re-sorted by _KaimeSort before display, so the grid order follows the
                ' user's sort and not the load order.
                _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                KaimeSet()
                KaimeTotalSet()

                HaraimodoshiSet(_Kaisaibi, _KaijyoNo, _RaceNo)
            End Using    'form制御
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row 1 of the prediction grid sits directly under the predicted bets; clicking it turns
    ''' _YosoKaime into single bets, stores them, and then offers fund allocation.
    ''' </summary>
    Private Sub C1FlexGridYoso_MouseClick(sender As Object, e As MouseEventArgs) Handles C1FlexGridYoso.MouseClick
        Try
            Dim row As Integer = C1FlexGridYoso.MouseRow

            If row = 1 Then ' 予想買い目直下クリック
                ' Drops every "･" and splits on "/" into units; for example, "1=23-4/5-6" becomes
                ' "1=23-4" and "5-6".
                Dim kachimokuUnit As String() = Split(Replace(_YosoKaime, "･", ""), "/")


                ' Only indexes 1 to 3 are used: sb holds the digits of each position, and kakuchu
                ' holds the separator that follows position 1 or 2.
                Dim sb(3) As System.Text.StringBuilder
                sb(1) = New System.Text.StringBuilder("")
                sb(2) = New System.Text.StringBuilder("")
                sb(3) = New System.Text.StringBuilder("")
                Dim kakuchu(2) As String
                kakuchu(1) = ""
                kakuchu(2) = ""

                Dim cntr As Integer = 0
                Dim mojiUnit As String
                Dim sankaku As Integer = 0
                Dim i As Integer
                Dim kaimeCnt As Integer = 0
                ' Element 0 is a placeholder, so UBound(pKaime) stays 0 when nothing is generated
                ' and the append loop below does nothing.
                Dim pKaime(0) As KaimeStruct

                For k As Integer = 0 To UBound(kachimokuUnit) ' 勝目事ループ（3連単系、2連単系）
                    sb(1).Clear()
                    sb(2).Clear()
                    sb(3).Clear()
                    kakuchu(1) = ""
                    kakuchu(2) = ""
                    ' Counters and buffers are reset for each unit, so the units are independent
                    ' of each other.
                    cntr = 1
                    sankaku = 0
                    For j As Integer = 1 To Len(kachimokuUnit(k)) ' 勝目ループ
                        mojiUnit = Mid(kachimokuUnit(k), j, 1)
                        ' Each "=" or "-" moves to the next position and records which separator
                        ' was used; every other character is treated as a racer digit of the
                        ' current position.
                        If mojiUnit = "=" OrElse mojiUnit = "-" Then
                            sankaku = sankaku + 1
                            cntr = cntr + 1
                            kakuchu(sankaku) = mojiUnit
                        Else
                            sb(cntr).Append(mojiUnit)
                        End If
                    Next

                    ' Two separators give a three-place bet (bet type 6). For example, "1=23-4"
                    ' sets s1="1", s2="23", s3="4" and kakuchu(1)="=", which yields 1-2-4, 2-1-4,
                    ' 1-3-4 and 3-1-4.
                    If sankaku = 2 Then ' 3連単系
                        Dim s1 As String = sb(1).ToString
                        Dim s2 As String = sb(2).ToString
                        Dim s3 As String = sb(3).ToString

                        ' Flag arrays are indexed by racer digit 1 to 9; "1" marks a racer chosen
                        ' for that position.
                        Dim ArrNaka(9) As String, ArrKaku(9) As String, ArrFuku(9) As String ' 中抜き、各角、押し裏
                        For j As Integer = 1 To 9
                            ArrNaka(j) = "0"
                            ArrKaku(j) = "0"
                            ArrFuku(j) = "0"
                        Next

                        For j As Integer = 1 To s1.Length
                            i = Mid(s1, j, 1)
                            ArrNaka(i) = "1"
                        Next

                        For j As Integer = 1 To s2.Length
                            i = Mid(s2, j, 1)
                            ArrKaku(i) = "1"
                        Next

                        For j As Integer = 1 To s3.Length
                            i = Mid(s3, j, 1)
                            ArrFuku(i) = "1"
                        Next

                        Dim naka As Integer
                        ' Walks the racer numbers up to GetMaxKyosoSu and keeps only combinations
                        ' where all three racers differ.
                        For naka = 1 To KeirinInfo.GetMaxKyosoSu()
                            If ArrNaka(naka) = "1" Then
                                Dim kaku As Integer
                                For kaku = 1 To KeirinInfo.GetMaxKyosoSu()
                                    If naka <> kaku AndAlso ArrKaku(kaku) = "1" Then
                                        Dim fuku As Integer
                                        For fuku = 1 To KeirinInfo.GetMaxKyosoSu()
                                            If fuku <> naka AndAlso fuku <> kaku AndAlso ArrFuku(fuku) = "1" Then
                                                kaimeCnt = kaimeCnt + 1
                                                ReDim Preserve pKaime(kaimeCnt)

                                                pKaime(kaimeCnt).kachishiki = 6
                                                pKaime(kaimeCnt).kachishikiMoji = KeirinInfo.GetKachishikiMoji(pKaime(kaimeCnt).kachishiki)
                                                pKaime(kaimeCnt).kaime = naka & "-" & kaku & "-" & fuku
                                                ' The odds are looked up from the bet string and the
                                                ' odds text loaded for bet type 6.
                                                pKaime(kaimeCnt).choseimaeKonyuOdds = DBAccess.GetOddsValue(pKaime(kaimeCnt).kachishiki, pKaime(kaimeCnt).kaime, _OddsMoji(pKaime(kaimeCnt).kachishiki))

                                                ' An "=" after the first position also adds the
                                                ' order with the first two racers swapped.
                                                If kakuchu(1) = "=" Then
                                                    kaimeCnt = kaimeCnt + 1
                                                    ReDim Preserve pKaime(kaimeCnt)

                                                    pKaime(kaimeCnt).kachishiki = 6
                                                    pKaime(kaimeCnt).kachishikiMoji = KeirinInfo.GetKachishikiMoji(pKaime(kaimeCnt).kachishiki)
                                                    pKaime(kaimeCnt).kaime = kaku & "-" & naka & "-" & fuku
                                                    pKaime(kaimeCnt).choseimaeKonyuOdds = DBAccess.GetOddsValue(pKaime(kaimeCnt).kachishiki, pKaime(kaimeCnt).kaime, _OddsMoji(pKaime(kaimeCnt).kachishiki))
                                                End If

                                                ' An "=" after the second position also adds the
                                                ' order with the last two racers swapped.
                                                If kakuchu(2) = "=" Then
                                                    kaimeCnt = kaimeCnt + 1
                                                    ReDim Preserve pKaime(kaimeCnt)

                                                    pKaime(kaimeCnt).kachishiki = 6
                                                    pKaime(kaimeCnt).kachishikiMoji = KeirinInfo.GetKachishikiMoji(pKaime(kaimeCnt).kachishiki)
                                                    pKaime(kaimeCnt).kaime = naka & "-" & fuku & "-" & kaku
                                                    pKaime(kaimeCnt).choseimaeKonyuOdds = DBAccess.GetOddsValue(pKaime(kaimeCnt).kachishiki, pKaime(kaimeCnt).kaime, _OddsMoji(pKaime(kaimeCnt).kachishiki))
                                                End If

                                            End If

                                        Next

                                    End If

                                Next

                            End If
                        Next
                    ElseIf sankaku = 1 Then ' 2連単、2連複系以下
                        ' One separator gives a two-place bet (bet type 2). For example, "12=3"
                        ' yields 1-3, 3-1, 2-3 and 3-2.
                        Dim s1 As String = sb(1).ToString
                        Dim s2 As String = sb(2).ToString

                        Dim ArrNaka(9) As String, ArrKaku(9) As String ' 中抜き、各角
                        For j As Integer = 1 To 9
                            ArrNaka(j) = "0"
                            ArrKaku(j) = "0"
                        Next

                        For j As Integer = 1 To s1.Length
                            i = Mid(s1, j, 1)
                            ArrNaka(i) = "1"
                        Next

                        For j As Integer = 1 To s2.Length
                            i = Mid(s2, j, 1)
                            ArrKaku(i) = "1"
                        Next

                        Dim naka As Integer
                        For naka = 1 To KeirinInfo.GetMaxKyosoSu()
                            If ArrNaka(naka) = "1" Then
                                Dim kaku As Integer
                                For kaku = 1 To KeirinInfo.GetMaxKyosoSu()
                                    If naka <> kaku AndAlso ArrKaku(kaku) = "1" Then
                                        kaimeCnt = kaimeCnt + 1
                                        ReDim Preserve pKaime(kaimeCnt)

                                        pKaime(kaimeCnt).kachishiki = 2
                                        pKaime(kaimeCnt).kachishikiMoji = KeirinInfo.GetKachishikiMoji(pKaime(kaimeCnt).kachishiki)
                                        pKaime(kaimeCnt).kaime = naka & "-" & kaku
                                        pKaime(kaimeCnt).choseimaeKonyuOdds = DBAccess.GetOddsValue(pKaime(kaimeCnt).kachishiki, pKaime(kaimeCnt).kaime, _OddsMoji(pKaime(kaimeCnt).kachishiki))

                                        ' An "=" adds the reversed pair as a separate bet.
                                        If kakuchu(1) = "=" Then
                                            kaimeCnt = kaimeCnt + 1
                                            ReDim Preserve pKaime(kaimeCnt)

                                            pKaime(kaimeCnt).kachishiki = 2
                                            pKaime(kaimeCnt).kachishikiMoji = KeirinInfo.GetKachishikiMoji(pKaime(kaimeCnt).kachishiki)
                                            pKaime(kaimeCnt).kaime = kaku & "-" & naka
                                            pKaime(kaimeCnt).choseimaeKonyuOdds = DBAccess.GetOddsValue(pKaime(kaimeCnt).kachishiki, pKaime(kaimeCnt).kaime, _OddsMoji(pKaime(kaimeCnt).kachishiki))
                                        End If

                                    End If

                                Next

                            End If


                        Next

                    End If

                Next

                ' New bets are appended after the bets already held, so the existing ones are
                ' kept.
                Dim cntr0 As Integer = UBound(_Kaime)
                For n As Integer = 1 To UBound(pKaime)
                    cntr0 = cntr0 + 1
                    ReDim Preserve _Kaime(cntr0)
                    _Kaime(cntr0) = pKaime(n)
                Next
                ' The bets are recorded and then read back and re-sorted, so the grid shows what
                ' was stored, not the in-memory array.
                KaimeRecord()

                _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                KaimeSet()
                KaimeTotalSet()

                ' With no bets at all there is nothing to allocate, so the allocation dialog is
                ' skipped.
                If UBound(_Kaime) = 0 Then Exit Sub
                Using shikin_haibun_form As New ShikinHaibunForm()
                    If shikin_haibun_form.ShowDialog(Me) = DialogResult.OK Then
                        ' OK時はDB更新
                        For n As Integer = 1 To UBound(_Kaime)
                            ' On OK, each bet's pre-adjustment odds are set to its current odds,
                            ' and "-" marks that the odds have not moved, before the funds are
                            ' allocated.
                            _Kaime(n).choseimaeKonyuOdds = _Kaime(n).odds
                            _Kaime(n).oddsHendo = "-"
                        Next
                        KaimeShikinHaibun()
                        KaimeRecord()
                        _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                        _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                        KaimeSet()
                        KaimeTotalSet()
                    End If
                End Using

            End If

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    ' 購入履歴集計
    Friend Shared Function GetKonyuRirekiShushi(ByVal pSqlConn As SQLiteConnection, ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByRef pToshikin As Integer, ByRef pHaraimodoshi As Integer) As Boolean

        ' The ByRef totals are cleared first, so they start at zero even when the race has no
        ' history.
        pToshikin = 0
        pHaraimodoshi = 0

        ' 結果
        Dim resultKakutei = "" '確定フラグ
        ' Holds the result text for bet types 1 to 7 at their own index; element 0 is not used.
        Dim result(7) As String
        For i As Integer = 1 To 7
            result(i) = "" '各勝負払戻金
        Next
        Using sql_cmd As SQLiteCommand = pSqlConn.CreateCommand()
            ' カラム指定
            sql_cmd.CommandText = "SELECT * FROM " & DBManager.TABLE_RACEINFO & " WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo"
            sql_cmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
            sql_cmd.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
            sql_cmd.Parameters.AddWithValue("@raceNo", pRaceNo)
            Using da As New SQLiteDataAdapter(sql_cmd), table As New DataTable()
                da.Fill(table)
                ' Results are read only when exactly one race row matches; otherwise the confirmed
                ' flag stays empty and no bet earns a payout.
                If table.Rows.Count = 1 Then
                    'kakuteiFlg 確定フラグ
                    resultKakutei = TypeChangeCom.DBNull2Str(table.Rows(0)("kakuteiFlg"))

                    For i As Integer = 1 To 7
                        ' 払戻金
                        result(i) = TypeChangeCom.DBNull2Str(table.Rows(0)("kekka" & i.ToString))
                    Next
                End If
            End Using
        End Using

        ' 購入履歴
        Dim cnt As Integer = 0
        ' Reads the history in purchase round order, then by id.
        Using sql_cmd As SQLiteCommand = pSqlConn.CreateCommand()
            ' カラム指定
            sql_cmd.CommandText = "SELECT * FROM " & DBManager.TABLE_KONYURIREKI & " WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo ORDER BY konyuKai ASC, noId ASC"
            sql_cmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
            sql_cmd.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
            sql_cmd.Parameters.AddWithValue("@raceNo", pRaceNo)
            Using da As New SQLiteDataAdapter(sql_cmd), table As New DataTable()
                da.Fill(table)
                cnt = table.Rows.Count
                For i = 0 To table.Rows.Count - 1
                    Dim kaime As KaimeStruct
                    kaime = New KaimeStruct
                    kaime.kachishiki = TypeChangeCom.DBNull2Int(table.Rows(i)("kachishiki"))
                    kaime.kaime = TypeChangeCom.DBNull2Str(table.Rows(i)("kaime"))
                    kaime.konyuKin = TypeChangeCom.DBNull2Int(table.Rows(i)("toshikin"))
                    ' By default a bet pays 0 and is not a refund; the branches below may change
                    ' this.
                    kaime.haraimodoshiUnit = 0 ' デフォルト
                    kaime.henkan = "0" ' デフォルト

                    Dim str_kekka As String = ""
                    ' A bet type outside 1 to 7 has no result text, so it is compared against an
                    ' empty string.
                    If kaime.kachishiki >= 1 AndAlso kaime.kachishiki <= 7 Then str_kekka = result(kaime.kachishiki)
                    ' Payouts are counted only once the result is confirmed ("1"). Before that,
                    ' stakes are still added to the total but returns stay 0.
                    If resultKakutei = "1" Then
                        ' For a bet type that was not on sale, the payout stays 0.
                        If InStr(1, str_kekka, "未発売", CompareMethod.Text) <> 0 Then
                            ' 発売されていない
                        ElseIf InStr(1, str_kekka, "不成立", CompareMethod.Text) <> 0 OrElse
                                InStr(1, str_kekka, "未実施", CompareMethod.Text) <> 0 OrElse
                                InStr(1, str_kekka, "中止", CompareMethod.Text) <> 0 OrElse
                                InStr(1, str_kekka, "返還", CompareMethod.Text) <> 0 Then
                            ' 不成立、未実施、中止、返還
                            kaime.haraimodoshiUnit = 100
                            ' Races that did not go ahead, were cancelled or were refunded return
                            ' 100 per 100 staked, flagged as a refund.
                            kaime.henkan = "1"
                        ElseIf InStr(1, str_kekka, "特払", CompareMethod.Text) <> 0 Then
                            ' 特払
                            kaime.haraimodoshiUnit = 70
                            ' A special payout returns 70 per 100 staked, also flagged as a
                            ' refund.
                            kaime.henkan = "1"
                        Else
                            ' 的中か不的中
                            Dim kekkaUnit As String() = Split(str_kekka, "/")
                            ' The result text is a "/"-separated list of "bet:payout per 100"
                            ' entries; entries containing the no-vote marker are skipped.
                            For j As Integer = 0 To UBound(kekkaUnit)
                                If InStr(1, kekkaUnit(j), "無投票", CompareMethod.Text) <> 0 Then Continue For
                                Dim unit As String() = Split(kekkaUnit(j), ":")
                                ' The bet string must match exactly; if several entries match, the
                                ' last one decides the payout.
                                If unit(0) = kaime.kaime Then
                                    kaime.haraimodoshiUnit = TypeChangeCom.str2Int(unit(1))
                                    kaime.henkan = "0"
                                End If
                            Next
                        End If
                    End If
                    ' Payout is the rate per 100 times the stake divided by 100, rounded by CInt.
                    ' For example, a rate of 1230 on a stake of 500 pays 6150.
                    kaime.haraimodoshiKin = CInt(kaime.haraimodoshiUnit * kaime.konyuKin / 100)
                    pToshikin = pToshikin + kaime.konyuKin
                    pHaraimodoshi = pHaraimodoshi + kaime.haraimodoshiKin
                Next
            End Using
        End Using

        ' The return value tells whether any purchase history exists; the totals are set either
        ' way.
        Return cnt > 0
    End Function
End Class
