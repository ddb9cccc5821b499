' Loads the bets stored for one race from a SQLite database and works out what each bet pays back.
' GetKaime first reads the race's confirmation flag, its result string per bet type and its latest
' odds string per bet type from RaceInfo. It then reads the race's Kaime rows and fills a
' KaimeStruct array starting at index 1. Each purchase odds value is scaled by a per-bet-type
' percentage taken from the current user's registry. The array built so far is returned even when
' an exception is raised.
Imports System.Data.SQLite
Imports System.Text
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports KeirinCom
Imports mKeirinInvestorPE
Imports Kcommon
Imports KeirinCommander2.DBAccess






Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form


#Region "出目データ　情報取得"
    ''' <summary>
    ''' 出目データ　ＤＢから出目情報取得
    ''' </summary>
    ''' <history>
    '''     2009/06/25  確定フラグ追加
    ''' </history>
    Private Function GetKaime(pKaisaibi As String, pKaijyoNo As String, pRaceNo As String) As KaimeCom.KaimeStruct()
        ' Slot 0 is never filled, so a race with no Kaime rows comes back as a one-element array.
        Dim ret(0) As KaimeCom.KaimeStruct

        Try

            ''''''変数定義          START    '''''''''''''''''''
            Dim strChoseimaeKonyuOddsAdjustmentPercentage(7) As Decimal

            Dim strKakuteiFlg As String
            Dim strKekka(7) As String
            Dim strOdds(7) As String

            Dim cd As String
            Dim i As Integer

            ''''''変数定義          END   '''''''''''''''''''


            ''''''オッズ調整率取得  START  '''''''''''''''''''
            For i = 1 To 7
                ' The array is indexed by bet type 1 to 7, and each .kachishiki value later
                ' indexes it. A bet type outside that range therefore throws and falls to the
                ' general exception handler.
                strChoseimaeKonyuOddsAdjustmentPercentage(i) = CInt(RegistryCom.GetCurrentUserRegistry _
                (REG_SHIKINHAIBUN_SUBKEY, "Odds" & i.ToString & "AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString))
            Next

            ''''''オッズ調整率取得  END   '''''''''''''''''''

            strKakuteiFlg = ""
            ' These blank defaults mean that a race without a RaceInfo row gets no odds text and
            ' no payout result.
            For i = 1 To 7
                strKekka(i) = ""
                strOdds(i) = ""
            Next
            Dim sb As New StringBuilder("")
            ReDim ret(0)

            Using cn As SQLiteConnection = GetConnectDB()
                ''''''レース情報取得 START''''''

                sb.Clear()
                sb.Append("SELECT * from RaceInfo WHERE kaisaibi=@kaisaibi")
                sb.Append(" AND kaijyoNo=@kaijyoNo")
                sb.Append(" AND raceNo=@raceNo")


                Using da As New SQLiteDataAdapter(sb.ToString(), cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                    da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                    da.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                    Using dt As New DataTable
                        da.Fill(dt)

                        ' Only a single matching row is used. With zero or duplicate rows the flag
                        ' stays blank, so every haraimodoshiUnit stays 0.
                        If dt.Rows.Count = 1 Then
                            strKakuteiFlg = DBNull2Str(dt.Rows(0)("kakuteiFlg"))

                            For i = 1 To 7
                                strKekka(i) = DBNull2Str(dt.Rows(0)("kekka" & i.ToString))
                                strOdds(i) = DBNull2Str(dt.Rows(0)("odds" & i.ToString & "Saishin"))
                            Next
                        End If
                    End Using

                End Using

                sb.Clear()
                sb.Append("SELECT * FROM Kaime WHERE kaisaibi=@kaisaibi")
                sb.Append(" And kaijyoNo =@kaijyoNo")
                sb.Append(" And raceNo =@raceNo")
                ' Rows come back ordered by unadjusted purchase odds, then bet type, then
                ' combination, and the array keeps that order.
                sb.Append(" ORDER BY choseimaeKonyuOdds ASC, kachishiki ASC, kaime ASC")

                Using da As New SQLiteDataAdapter(sb.ToString(), cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                    da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                    da.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                    Using dt As New DataTable
                        da.Fill(dt)
                        ' ReDim to Count gives Count+1 slots, so row i goes to index i+1.
                        ReDim ret(dt.Rows.Count)
                        Dim idx As Integer
                        For i = 0 To dt.Rows.Count - 1
                            idx = i + 1
                            With ret(idx)
                                .noId = DBNull2Int(dt.Rows(i).Item("noId"))
                                .kachishiki = DBNull2Int(dt.Rows(i).Item("kachishiki"))
                                .kachishikiMoji = KeirinInfo.GetKachishikiMoji(.kachishiki)
                                .kaime = DBNull2Str(dt.Rows(i).Item("kaime"))
                                .choseimaeKonyuOdds = DBNull2Dec(dt.Rows(i).Item("choseimaeKonyuOdds"))
                                ' Example: purchase odds 12.5 with a registry percentage of 80
                                ' gives 12.5 * 80 / 100 = 10.0.
                                .choseiatoKonyuOdds = .choseimaeKonyuOdds * strChoseimaeKonyuOddsAdjustmentPercentage(.kachishiki) / 100

                                .odds = DBAccess.GetOddsValue(.kachishiki, .kaime, strOdds(.kachishiki))
                                .haraimodoshiUnit = 0
                                .konyuKin = DBNull2Int(dt.Rows(i).Item("toshikin"))
                                .henkan = "0"

                                ' The result text for this bet type decides the payout unit,
                                ' checked in the order of the branches below.
                                cd = strKekka(ret(idx).kachishiki)
                                ' Payout units are set only when the race flag is "1". Before
                                ' that, every bet keeps unit 0 and henkan "0".
                                If strKakuteiFlg = "1" Then
                                    If InStr(1, cd, "未発売", CompareMethod.Text) <> 0 Then
                                        '発売なしの場合
                                    ElseIf InStr(1, cd, "不成立", CompareMethod.Text) <> 0 _
                                    OrElse InStr(1, cd, "未実施", CompareMethod.Text) <> 0 _
                                    OrElse InStr(1, cd, "中止", CompareMethod.Text) <> 0 _
                                    OrElse InStr(1, cd, "返還", CompareMethod.Text) <> 0 Then

                                        ''    払戻倍率  100
                                        ret(idx).haraimodoshiUnit = 100
                                        ' A unit of 100 returns the whole stake, because the
                                        ' payout below is unit * stake / 100. The "特払" branch
                                        ' returns 70 percent of it.
                                        ret(idx).henkan = "1"

                                    ElseIf InStr(1, cd, "特払", CompareMethod.Text) <> 0 Then

                                        ret(idx).haraimodoshiUnit = 70
                                        ret(idx).henkan = "1"
                                    Else
                                        Dim sArray() As String
                                        Dim sArray2() As String
                                        ' Each "/"-separated entry is read as combination:unit.
                                        ' Entries containing "無投票" are skipped. If several entries
                                        ' match this kaime, the last one wins, and a bet with no
                                        ' match keeps unit 0.
                                        sArray = Split(cd, "/")
                                        For j2 As Integer = 0 To UBound(sArray)
                                            If InStr(1, sArray(j2), "無投票", CompareMethod.Text) <> 0 Then
                                                Continue For
                                            End If
                                            sArray2 = Split(sArray(j2), ":")
                                            If sArray2(0) = ret(idx).kaime Then
                                                ret(idx).haraimodoshiUnit = str2Int(sArray2(1))
                                                ret(idx).henkan = "0"
                                            End If
                                        Next
                                    End If

                                End If
                                ' Example: unit 1250 on a 200 stake gives 1250 * 200 / 100 = 2500.
                                ' If a value is too large for CInt, the OverflowException handler
                                ' below runs.
                                .haraimodoshiKin = CInt(.haraimodoshiUnit * .konyuKin / 100)
                            End With
                        Next
                    End Using
                End Using
            End Using

        Catch ex As OverflowException
            ' Money fields are zeroed in every slot, including slots after the failing row. Other
            ' fields keep the values already assigned.
            For jidx As Integer = 1 To UBound(ret)
                With ret(jidx)
                    .konyuKin = 0
                    .haraimodoshiKin = 0
                    .shushi = 0
                    .haraimodoshiYotei = 0
                    .kaishuritsuYotei = 0
                    .zentaiShushiYotei = 0
                End With
            Next

        Catch ex As Exception
            ' Any other failure is passed to ExceptionProcess, and the partly filled array is
            ' still returned.
            ExceptionProcess(ex)
        Finally
            ' Because the return value is set in Finally, the function returns the same array on
            ' success, on overflow and on any other exception.
            GetKaime = ret
        End Try
    End Function


#End Region


End Class
