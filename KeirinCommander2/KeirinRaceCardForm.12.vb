' Fills and totals the bet grid of a race card form, spreads stakes across bets, records purchases
' to a SQLite database and removes bets, all working on the shared _Kaime array, whose element 0
' is unused and whose entries run from index 1 to UBound. KaimeSet draws one grid row per entry
' and KaimeTotalSet writes the summary grid. Both re-run themselves through Invoke when called off
' the UI thread. KaimeShikinHaibun and DeleteKaime replace _Kaime without redrawing, so the grids
' show the change only after KaimeSet and KaimeTotalSet run again, as KaimeClear does after
' reloading and sorting. RecordShushi works under a named mutex and one transaction, so the
' history insert and the summary row update succeed or fail together.
Option Strict On
Option Explicit On

Imports KeirinCom

Partial Friend Class KeirinRaceCardForm
	Inherits System.Windows.Forms.Form
    '買い目
    '買い目のソート順	0:登録IDの並び順
    '					1:得点〜オッズ比の昇順
    '					2:オッズ比〜得点の降順

    '開催日
    '開催場コード
    '開催R

    ''' <summary>
    ''' 買い目を設定する。
    ''' </summary>
    Private Sub KaimeSet()
        ' When called off the UI thread, the same method is re-run through Invoke and this call
        ' does nothing more, so grid cells are only touched on the thread that owns the control.
        If (Me.InvokeRequired) Then
            Me.Invoke(New Delegate0(AddressOf KaimeSet))

        Else
            Try
                ' 表を初期化
                ClearC1FlexGridKaimeHyo()
                ' Redraw is turned off while the rows are built so the grid repaints once at the
                ' end; the Finally block turns it back on even if filling fails partway.
                C1FlexGridKaimeHyo.Redraw = False

                ' 行数設定
                '＜行構成＞
                '   [0]              :タイトル・項目行
                '   [1]〜[n]         :下記、買い目データ行
                C1FlexGridKaimeHyo.Rows.Count = UBound(_Kaime) + 2

                ' The grid row is the entry index plus one, so entry 1 lands on row 2. With UBound
                ' 3 the grid gets 5 rows and the entries fill rows 2 to 4, leaving rows 0 and 1
                ' unfilled by this loop.
                Dim lDataRowIdx As Integer

                '"買い目"テーブルのレコード件数分処理
                For lKaimeIdx As Integer = 1 To UBound(_Kaime)
                    lDataRowIdx = lKaimeIdx + 1

                    '行高さを設定する
                    C1FlexGridKaimeHyo.Rows(lDataRowIdx).Height = 23

                    '0列目: No to set
                    C1FlexGridKaimeHyo(lDataRowIdx, 0) = lKaimeIdx.ToString

                    '1列目: 馬券構成 to set
                    C1FlexGridKaimeHyo(lDataRowIdx, 1) = _Kaime(lKaimeIdx).kachishikiMoji  '馬券式別
                    ' The style name is built from the numeric kachishiki, so a style named
                    ' Kachishiki followed by each value in use must exist on the grid, for example
                    ' Kachishiki6.
                    C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 1, "Kachishiki" & _Kaime(lKaimeIdx).kachishiki.ToString)
                    Dim range As C1.Win.C1FlexGrid.CellRange
                    ' Types 1 and 3 show two numbers, taken from characters 1 and 3 of kaime
                    ' (character 2 is skipped), each across three merged columns with a fixed
                    ' yellow style. A kachishiki outside 1 to 7 leaves columns 2 to 7 empty.
                    If _Kaime(lKaimeIdx).kachishiki = 1 OrElse _Kaime(lKaimeIdx).kachishiki = 3 Then '3連複単, 3連単
                        '2〜4列
                        C1FlexGridKaimeHyo(lDataRowIdx, 2) = Mid(_Kaime(lKaimeIdx).kaime, 1, 1)
                        range = C1FlexGridKaimeHyo.GetCellRange(lDataRowIdx, 2, lDataRowIdx, 4)
                        C1FlexGridKaimeHyo.MergedRanges.Add(range)
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 2, "Output.Center.LightYellow.Black")
                        '5〜7列
                        C1FlexGridKaimeHyo(lDataRowIdx, 5) = Mid(_Kaime(lKaimeIdx).kaime, 3, 1)
                        range = C1FlexGridKaimeHyo.GetCellRange(lDataRowIdx, 5, lDataRowIdx, 7)
                        C1FlexGridKaimeHyo.MergedRanges.Add(range)
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 5, "Output.Center.LightYellow.Black")
                    ElseIf _Kaime(lKaimeIdx).kachishiki = 2 OrElse _Kaime(lKaimeIdx).kachishiki = 4 OrElse
                        _Kaime(lKaimeIdx).kachishiki = 5 Then 'ワイド, 2車単, 2車複
                        '2〜4列
                        C1FlexGridKaimeHyo(lDataRowIdx, 2) = Mid(_Kaime(lKaimeIdx).kaime, 1, 1)
                        range = C1FlexGridKaimeHyo.GetCellRange(lDataRowIdx, 2, lDataRowIdx, 4)
                        C1FlexGridKaimeHyo.MergedRanges.Add(range)
                        ' Here the cell style follows the number itself, so a kaime whose first
                        ' and third characters are 1 and 4 gets styles Shaban1 and Shaban4.
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 2, "Shaban" & Mid(_Kaime(lKaimeIdx).kaime, 1, 1))
                        '5〜7列
                        C1FlexGridKaimeHyo(lDataRowIdx, 5) = Mid(_Kaime(lKaimeIdx).kaime, 3, 1)
                        range = C1FlexGridKaimeHyo.GetCellRange(lDataRowIdx, 5, lDataRowIdx, 7)
                        C1FlexGridKaimeHyo.MergedRanges.Add(range)
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 5, "Shaban" & Mid(_Kaime(lKaimeIdx).kaime, 3, 1))
                    ElseIf _Kaime(lKaimeIdx).kachishiki = 6 OrElse _Kaime(lKaimeIdx).kachishiki = 7 Then '3車単, 3車複
                        '2〜3列
                        C1FlexGridKaimeHyo(lDataRowIdx, 2) = Mid(_Kaime(lKaimeIdx).kaime, 1, 1)
                        ' Three-number types read characters 1, 3 and 5 of kaime and spread them
                        ' over three two-column merges (2-3, 4-5, 6-7) instead of the two
                        ' three-column merges used above.
                        range = C1FlexGridKaimeHyo.GetCellRange(lDataRowIdx, 2, lDataRowIdx, 3)
                        C1FlexGridKaimeHyo.MergedRanges.Add(range)
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 2, "Shaban" & Mid(_Kaime(lKaimeIdx).kaime, 1, 1))
                        '4〜5列
                        C1FlexGridKaimeHyo(lDataRowIdx, 4) = Mid(_Kaime(lKaimeIdx).kaime, 3, 1)
                        range = C1FlexGridKaimeHyo.GetCellRange(lDataRowIdx, 4, lDataRowIdx, 5)
                        C1FlexGridKaimeHyo.MergedRanges.Add(range)
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 4, "Shaban" & Mid(_Kaime(lKaimeIdx).kaime, 3, 1))
                        '6〜7列
                        C1FlexGridKaimeHyo(lDataRowIdx, 6) = Mid(_Kaime(lKaimeIdx).kaime, 5, 1)
                        range = C1FlexGridKaimeHyo.GetCellRange(lDataRowIdx, 6, lDataRowIdx, 7)
                        C1FlexGridKaimeHyo.MergedRanges.Add(range)
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 6, "Shaban" & Mid(_Kaime(lKaimeIdx).kaime, 5, 1))
                    End If

                    '8列
                    C1FlexGridKaimeHyo(lDataRowIdx, 8) = ""
                    '9列:長勝式直前オッズ to set
                    C1FlexGridKaimeHyo(lDataRowIdx, 9) = HfOddsText(_Kaime(lKaimeIdx).choseimaeKonyuOdds)
                    '10列:長勝式直後オッズ to set
                    C1FlexGridKaimeHyo(lDataRowIdx, 10) = HfOddsText(_Kaime(lKaimeIdx).choseiatoKonyuOdds)
                    '11列: 現在のオッズ to set
                    C1FlexGridKaimeHyo(lDataRowIdx, 11) = HfOddsText(_Kaime(lKaimeIdx).odds)

                    ' 12列: オッズ比
                    If _Kaime(lKaimeIdx).choseimaeKonyuOdds < _Kaime(lKaimeIdx).odds Then
                        ' The arrow compares the current odds with the pre-adjustment odds only.
                        ' Current 5.2 against 4.8 gives ▲, 4.1 against 4.8 gives ▽, and equal
                        ' values leave the cell blank; the post-adjustment odds in column 10 play
                        ' no part.
                        C1FlexGridKaimeHyo(lDataRowIdx, 12) = "▲"
                    ElseIf _Kaime(lKaimeIdx).choseimaeKonyuOdds > _Kaime(lKaimeIdx).odds Then
                        C1FlexGridKaimeHyo(lDataRowIdx, 12) = "▽"
                    Else
                        C1FlexGridKaimeHyo(lDataRowIdx, 12) = ""
                    End If
                    '13列: 購入金額 to set
                    C1FlexGridKaimeHyo(lDataRowIdx, 13) = _Kaime(lKaimeIdx).konyuKin.ToString("#,0")
                    '14列
                    C1FlexGridKaimeHyo(lDataRowIdx, 14) = ""
                    '15列: 払戻金額 to set
                    C1FlexGridKaimeHyo(lDataRowIdx, 15) = _Kaime(lKaimeIdx).haraimodoshiKin.ToString("#,0")

                    ' Row colour depends on the payout unit, not on the payout amount in column
                    ' 15. A nonzero unit with henkan "0" is pink, a nonzero unit with any other
                    ' henkan is light blue, and zero is light yellow; columns 0, 8 and 14 get the
                    ' same styles in all three cases.
                    If _Kaime(lKaimeIdx).haraimodoshiUnit <> 0 Then
                        '払戻金がある場合

                        If _Kaime(lKaimeIdx).henkan = "0" Then '返還でない場合
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 0, "Title")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 8, "DelNormalBtn")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 9, "Output.Right.Pink.Black")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 10, "Output.Right.Pink.Black")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 11, "Output.Right.Pink.Black")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 12, "Output.Center.Pink.Black")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 13, "Output.Right.Pink.Black")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 14, "RefNormalBtn")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 15, "Output.Right.Pink.Black")

                        Else '返還の場合
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 0, "Title")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 8, "DelNormalBtn")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 9, "Output.Right.LightBlue.Black")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 10, "Output.Right.LightBlue.Black")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 11, "Output.Right.LightBlue.Black")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 12, "Output.Center.LightBlue.Black")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 13, "Output.Right.LightBlue.Black")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 14, "RefNormalBtn")
                            C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 15, "Output.Right.LightBlue.Black")
                        End If

                    Else
                        '払戻金がない場合
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 0, "Title")
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 8, "DelNormalBtn")
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 9, "Output.Right.LightYellow.Black")
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 10, "Output.Right.LightYellow.Black")
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 11, "Output.Right.LightYellow.Black")
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 12, "Output.Center.LightYellow.Black")
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 13, "Output.Right.LightYellow.Black")
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 14, "RefNormalBtn")
                        C1FlexGridKaimeHyo.SetCellStyle(lDataRowIdx, 15, "Output.Right.LightYellow.Black")
                    End If

                Next lKaimeIdx

            Catch ex As Exception
                ' Errors are reported through ExceptionProcess rather than rethrown, so rows
                ' already filled before the failure stay on the grid.
                ExceptionProcess(ex)

            Finally
                C1FlexGridKaimeHyo.Redraw = True

            End Try
        End If
    End Sub

    ''' <summary>
    ''' 買い目の集計情報を設定する。
    ''' </summary>
    Private Sub KaimeTotalSet()
        ' Off the UI thread the method re-runs through Invoke and then returns, so the totals are
        ' computed once, on the UI thread.
        If (Me.InvokeRequired) Then
            Me.Invoke(New Delegate0(AddressOf KaimeTotalSet))
            Return
        End If

        Dim lKonyuKinGokei As Integer = 0
        Dim lHaraimodoshiKinGokei As Integer = 0
        Dim oddsTotalChoseimaeKonyu As Decimal = 0
        Dim oddsTotalChoseiatoKonyu As Decimal = 0
        Dim oddsTotal As Decimal = 0
        Dim kaimeTokensu As Integer = 0

        Try
            ' With no entries this returns at once, but the Finally block still runs and writes 0
            ' 点, 0 ％ in each rate cell and 0 円 in each money cell.
            If UBound(_Kaime) = 0 Then Return

            Dim kaimeIdx As Integer
            For kaimeIdx = 1 To UBound(_Kaime)
                kaimeTokensu += 1
                ' Each rate adds the reciprocal of every nonzero odds value. Zero odds are skipped
                ' to avoid dividing by zero, so such an entry still counts toward the point count
                ' but not toward that rate.
                If _Kaime(kaimeIdx).choseimaeKonyuOdds <> 0 Then
                    oddsTotalChoseimaeKonyu += 1 / _Kaime(kaimeIdx).choseimaeKonyuOdds
                End If
                If _Kaime(kaimeIdx).choseiatoKonyuOdds <> 0 Then
                    oddsTotalChoseiatoKonyu += 1 / _Kaime(kaimeIdx).choseiatoKonyuOdds
                End If
                If _Kaime(kaimeIdx).odds <> 0 Then
                    oddsTotal += 1 / _Kaime(kaimeIdx).odds
                End If

                ' Amounts are summed as Integer. An overflow would throw and be reported, and the
                ' Finally block would then show the partial sums gathered so far.
                lKonyuKinGokei += _Kaime(kaimeIdx).konyuKin
                lHaraimodoshiKinGokei += _Kaime(kaimeIdx).haraimodoshiKin
            Next kaimeIdx

        Catch ex As Exception
            ExceptionProcess(ex)

        Finally
            '買い目点数
            C1FlexGridKaimeHyoTotal(1, 0) = kaimeTokensu.ToString("#,0") & " 点"
            '長勝式　直前的中率
            If oddsTotalChoseimaeKonyu <> 0 Then
                ' The shown figure is 1 divided by the reciprocal sum, times 100, rounded to a
                ' whole number. Odds 10 and 10 give 0.1 + 0.1 = 0.2, then 1 / 0.2 * 100 = 500,
                ' shown as 500 ％; a single entry at odds 4 gives 400 ％. The profit cell below is
                ' payout total minus purchase total.
                C1FlexGridKaimeHyoTotal(1, 1) = (1 / oddsTotalChoseimaeKonyu * 100).ToString("0") & " ％"
            Else
                C1FlexGridKaimeHyoTotal(1, 1) = "0 ％"
            End If
            '長勝式　直後的中率
            If oddsTotalChoseiatoKonyu <> 0 Then
                C1FlexGridKaimeHyoTotal(1, 2) = (1 / oddsTotalChoseiatoKonyu * 100).ToString("0") & " ％"
            Else
                C1FlexGridKaimeHyoTotal(1, 2) = "0 ％"
            End If
            '現在的中率
            If oddsTotal <> 0 Then
                C1FlexGridKaimeHyoTotal(1, 3) = (1 / oddsTotal * 100).ToString("0") & " ％"
            Else
                C1FlexGridKaimeHyoTotal(1, 3) = "0 ％"
            End If
            '買い目合計金額
            C1FlexGridKaimeHyoTotal(1, 4) = lKonyuKinGokei.ToString("#,0") & " 円"
            '払戻金合計額
            C1FlexGridKaimeHyoTotal(1, 5) = lHaraimodoshiKinGokei.ToString("#,0") & " 円"
            '損益
            C1FlexGridKaimeHyoTotal(1, 6) = (lHaraimodoshiKinGokei - lKonyuKinGokei).ToString("#,0") & " 円"
        End Try
    End Sub

    ''' <summary>
    ''' 現在の買い目を資金配分する。
    ''' </summary>
    Private Sub KaimeShikinHaibun()
        Try
            Dim cond As KaimeCom.ShikinHaibunConditionStruct

            'オッズ変動率
            Dim oddsChoseiRitsu(8) As Integer
            ' Element 0 is left unused; slot i gets bet type i's percentage from the registry.
            For i As Integer = 1 To 8
                ' CInt throws on a registry value that is not numeric. The Catch then reports it,
                ' and _Kaime keeps its previous contents because it is only replaced in the final
                ' step.
                oddsChoseiRitsu(i) = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds" & i & "AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString))
            Next
            cond.oddsChoseiRitsu = oddsChoseiRitsu

            '基本賭金は"最大賭値金額"をセット
            cond.maxBetKingaku = KeirinBet.GetMaxBetKingaku

            '資金配分方法と、各方法でのパラメータ
            cond.methodNo =
                CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "ShikinHaibun", "1"))
            ' Only the parameters of the chosen method are read. For a methodNo other than 1, 2 or
            ' 3, none are set and the call below receives them unset.
            If cond.methodNo = 1 Then
                ' The stored Kin1 value is converted, not used directly: 0 becomes (0 + 1) * 100 =
                ' 100, and 4 becomes 500.
                cond.method1Kin = (CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin1", "0")) + 1) * 100
            End If
            If cond.methodNo = 2 Then
                ' Defaults apply when the values are absent: loss 0 and profit 1000 for method 2,
                ' and total 5000 for method 3.
                cond.method2Sonkin = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin2_Sonkin", "0"))
                cond.method2Rieki = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin2", "1000"))
            End If
            If cond.methodNo = 3 Then
                cond.method3Sogaku = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin3", "5000"))
            End If

            ' The result of KaimeCom.ShikinHaibun replaces the whole _Kaime array. Nothing is
            ' redrawn here, so the grids keep showing the old amounts until KaimeSet and
            ' KaimeTotalSet run.
            _Kaime = KaimeCom.ShikinHaibun(cond, _Kaime, "1")

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try
    End Sub

    ''' <summary>
    ''' 現在の買い目を購入履歴に登録し、集計表を更新する。
    ''' </summary>
    Private Sub RecordShushi(pKaisaibi As String, pKaijyoNo As String, pRaceNo As String,
                             pDenwashimekiri As String, ByRef pKaime() As KeirinCom.KaimeCom.KaimeStruct)
        Try
            Dim i As Integer
            Dim toshiKin As Integer = 0
            Dim haraimodoshiKin As Integer = 0
            ' One timestamp is taken before the loop, so every history row inserted by this call
            ' shares the same registration time.
            Dim torokuTime As String = System.DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss")
            Dim sql As New System.Text.StringBuilder("") 'sql格納用

            ' This query for the summary row is built now but run only after the history rows are
            ' inserted, inside the same transaction.
            sql.Append("SELECT * FROM ShushiHyo WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo")

            'UPDATE処理のMutex
            Using mutexUpdate As New System.Threading.Mutex(False, APP_NAME & "UPDATE")
                ' The named mutex serializes this update with any code, in any process, that waits
                ' on the same name. The Finally below releases it on both success and failure.
                Try
                    'Mutex取得
                    mutexUpdate.WaitOne()

                    Using conn As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                        'BEGIN
                        Using Trn As System.Data.SQLite.SQLiteTransaction = conn.BeginTransaction()
                            ' The history insert, the recount and the summary update all use one
                            ' transaction. On any failure the rollback also removes the new
                            ' history rows, so the summary is never left out of step with them.
                            Try
                                '「購入履歴」
                                '　現在の買い目を追加
                                '「集計表」
                                '　購入履歴を集計する

                                Dim konyuKai As Integer = 1 '買い目回数
                                Using cmd As SQLite.SQLiteCommand = conn.CreateCommand()
                                    '購入回の最大値を取得する
                                    cmd.CommandText _
                                    = "SELECT IFNULL(MAX(konyuKai),0) FROM " & DBManager.TABLE_KONYURIREKI & " WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo"
                                    cmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                                    cmd.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                                    cmd.Parameters.AddWithValue("@raceNo", pRaceNo)
                                    ' Each call is a new purchase round: the highest existing
                                    ' round for this race plus one. The first recording for a race
                                    ' gets 1 because IFNULL turns the missing maximum into 0.
                                    konyuKai = Convert.ToInt32(cmd.ExecuteScalar()) + 1
                                End Using

                                Dim noId As Integer = 0
                                For i = 1 To UBound(pKaime)
                                    ' Only entries with tohyoFlg 1 are stored, and noId counts
                                    ' only those, so flags 1, 0, 1 produce rows with noId 1 and 2,
                                    ' not 1 and 3. If no entry is flagged, no history row is
                                    ' added, but the summary is still recomputed and written.
                                    If pKaime(i).tohyoFlg = 1 Then
                                        noId = noId + 1

                                        '購入履歴テーブルに追加する
                                        Using cmd As SQLite.SQLiteCommand = conn.CreateCommand()
                                            cmd.CommandText =
                                                "INSERT INTO " & DBManager.TABLE_KONYURIREKI &
                                                " (" &
                                                "kaisaibi" & "," &        '開催日     TEXT
                                                "kaijyoNo" & "," &        '開催場コード     TEXT
                                                "raceNo" & "," &          '開催Ｒ     TEXT
                                                "konyuKai" & "," &        '購入回     INTEGER
                                                "noId" & "," &            '買い目データID     INTEGER
                                                "kachishiki" & "," &       '馬券式  INTEGER
                                                "kaime" & "," &           '買い目     TEXT
                                                "toshikin" & "," &        '投資金     INTEGER
                                                "torokuNichiji" & _
                                                ") VALUES (" & _
                                                "@kaisaibi" & "," & _
                                                "@kaijyoNo" & "," & _
                                                "@raceNo" & "," & _
                                                "@konyuKai" & "," & _
                                                "@noId" & "," & _
                                                "@kachishiki" & "," & _
                                                "@kaime" & "," & _
                                                "@toshikin" & "," & _
                                                "@torokuNichiji" & _
                                                ")"

                                            cmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi) '開催日     TEXT
                                            cmd.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo) '開催場コード     TEXT
                                            cmd.Parameters.AddWithValue("@raceNo", pRaceNo) '開催Ｒ     TEXT
                                            cmd.Parameters.AddWithValue("@konyuKai", konyuKai) '購入回     INTEGER
                                            cmd.Parameters.AddWithValue("@noId", noId) '買い目データID     INTEGER
                                            ' kachishiki is bound in its string form, while
                                            ' konyuKin is bound as a number.
                                            cmd.Parameters.AddWithValue("@kachishiki", pKaime(i).kachishiki.ToString()) '馬券式
                                            cmd.Parameters.AddWithValue("@kaime", pKaime(i).kaime) '買い目     TEXT
                                            cmd.Parameters.AddWithValue("@toshikin", pKaime(i).konyuKin) '投資金
                                            cmd.Parameters.AddWithValue("@torokuNichiji", torokuTime) '登録日時
                                            cmd.ExecuteNonQuery()
                                        End Using
                                    End If
                                Next

                                '購入履歴集計（コミット前に実行すること！）
                                GetKonyuRirekiShushi(conn, pKaisaibi, pKaijyoNo, pRaceNo, toshiKin, haraimodoshiKin)

                                '集計表テーブルを更新する
                                Using adapter0 As New SQLite.SQLiteDataAdapter(sql.ToString, conn)
                                    adapter0.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                                    adapter0.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                                    adapter0.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                                    Using dt0 As New System.Data.DataTable
                                        adapter0.Fill(dt0)
                                        ' A single existing row for this race is updated in place.
                                        ' With no row, a new one is added and given the three key
                                        ' columns. In both cases the row then receives the same
                                        ' recalculated values below.
                                        If dt0.Rows.Count = 1 Then
                                            '更新
                                            adapter0.UpdateCommand = DBManager.GetSqlUpdateCmd(conn, DBManager.TABLE_SHUSHIHYO, DBManager.COL_SHUSHIHYO)
                                        Else
                                            'なければ新規作成
                                            adapter0.InsertCommand = DBManager.GetSqlInsertCmd(conn, DBManager.TABLE_SHUSHIHYO, DBManager.COL_SHUSHIHYO)
                                            dt0.Rows.Add()
                                            dt0.Rows(0)("kaisaibi") = pKaisaibi
                                            dt0.Rows(0)("kaijyoNo") = pKaijyoNo
                                            dt0.Rows(0)("raceNo") = pRaceNo
                                        End If
                                        dt0.Rows(0)("denwashimekiri") = pDenwashimekiri
                                        dt0.Rows(0)("toshiKin") = toshiKin
                                        dt0.Rows(0)("haraimodoshi") = haraimodoshiKin
                                        ' rieki is derived as payout minus investment from the
                                        ' totals gathered above, so 12,000 paid out against 15,000
                                        ' invested stores -3000.
                                        dt0.Rows(0)("rieki") = haraimodoshiKin - toshiKin
                                        'INSERTorUPDATE実行
                                        adapter0.Update(dt0)
                                    End Using
                                End Using
                                'COMMIT
                                Trn.Commit()

                            Catch ex As Exception
                                'ROLLBACK
                                Trn.Rollback()
                                ' After the rollback the exception is rethrown, so the outer
                                ' handlers release the mutex and then report it through
                                ' ExceptionProcess; the caller sees no exception.
                                Throw
                            End Try
                        End Using
                    End Using

                Catch ex As Exception
                    ' Rethrowing here keeps the Finally block, and so the mutex release, on the
                    ' path before the outermost Catch reports the error.
                    Throw

                Finally
                    'Mutex開放
                    mutexUpdate.ReleaseMutex()
                End Try
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try
    End Sub

    ''' <summary>
    ''' 全買い目クローズ処理
    ''' </summary>
    ''' <param name="eventSender">イベントソース</param>
    ''' <param name="eventArgs">イベント引数</param>
    Private Sub KaimeClear(eventSender As Object, eventArgs As EventArgs)
        Try
            ' _Kaime is emptied first, so KaimeRecord runs while _Kaime is empty. The list is then
            ' reloaded for the current race from GetKaime, sorted by _KaimeSort, and both grids
            ' are redrawn in that order.
            ReDim _Kaime(0)
            KaimeRecord()
            _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
            _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
            ' Sorting must come before KaimeSet because grid row numbers follow array order.
            KaimeSet()
            KaimeTotalSet()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ×押下イベント
    ''' </summary>
    Private Sub LblClose_Click(sender As Object, e As EventArgs)
        Try
            ' Any exception raised while the form closes is reported here instead of leaving the
            ' click handler.
            Close()

        Catch ex As Exception
            ExceptionProcess(ex)

        End Try
    End Sub

    ''' <summary>
    ''' 買い目削除
    ''' </summary>
    Private Sub DeleteKaime(pDelDataIndex As Integer)
        Try
            Dim i, oldKaimeUB As Integer, tmpKaime() As KaimeCom.KaimeStruct

            '古い買い目配列の上限を取得する
            oldKaimeUB = UBound(_Kaime)

            ' With a single entry the array is emptied whatever pDelDataIndex is, and the copy
            ' below is skipped.
            If oldKaimeUB = 1 Then '旧買い目配列の要素数が１の場合

                '買い目配列を初期化する
                ReDim _Kaime(0)
                Return
            End If

            '一旦配列に保持する
            ReDim tmpKaime(oldKaimeUB - 1)
            ' pDelDataIndex is 1-based like _Kaime. With UBound 4 and index 2, entries 1, 3 and 4
            ' move to slots 1 to 3, and the new UBound is 3.
            Dim tmpIndex As Integer = 0 '一旦配列先のindex
            For i = 1 To UBound(_Kaime)
                ' If pDelDataIndex matches no entry (0 or above UBound), nothing is skipped and
                ' the copy runs past the end of tmpKaime. The exception is then reported, and
                ' _Kaime keeps all its entries because it is reallocated only after this loop.
                If i <> pDelDataIndex Then
                    tmpIndex += 1
                    tmpKaime(tmpIndex) = _Kaime(i)
                End If
            Next

            'Kaime配列を再作成する
            ReDim _Kaime(oldKaimeUB - 1)
            ' Only the array changes here; the grids are not refreshed by this method.
            For i = 1 To oldKaimeUB - 1
                _Kaime(i) = tmpKaime(i)
            Next

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

End Class
