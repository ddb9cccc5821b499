' Fills the race card form's header grids, forecast grid and payout grid from the local SQLite
' tables KaisaiInfo and RaceInfo. ReadRaceInfo reads the meeting row and then the race row for the
' form's current _Kaisaibi, _KaijyoNo and _RaceNo. It stores the values in form fields, writes
' them into C1FlexGridRaceInfo1, C1FlexGridRaceInfo2 and C1FlexGridYoso, and then calls
' SetTimeColor and KaishuritsuSaitekikaSet. HaraimodoshiSet takes the race key as arguments,
' reruns itself on the UI thread when called from another thread, and rebuilds
' C1FlexGridHaraimodoshi from the race's cancel flag, confirmed flag and seven result columns.
' Both methods pass any exception to ExceptionProcess, so a failure stops the rest of that
' method's drawing.
Imports KeirinCom.KeirinCom
Imports Kcommon.Mcommon
Imports mKeirinInvestorPE
Imports mKeirinInvestorPE.mKeirinInvestorPE
Imports System.Data.OleDb
Imports System.Data.SQLite
Imports C1.Win.C1FlexGrid
Imports System.Text


Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' レース情報読込
    ''' </summary>
    Private Sub ReadRaceInfo()
        ' Every step sits inside one Try, so an exception from a query, a date conversion or a
        ' registry value skips all later grid writes and the final KaishuritsuSaitekikaSet call.
        Try
            Dim pSB As New System.Text.StringBuilder("")
            Dim i As Integer
            Dim pCount As String = ""
            Dim pKyori As String = ""
            Dim pShukai As String = ""
            Dim pKyosoShurui As String = ""
            Dim pHorceInfo As String = ""
            Dim pYudoSensyuName As String = ""
            ' pYosoinTeikyo and pSenComTeikyo have no initial value; they are assigned and used
            ' only inside the same single-row branch below.
            Dim pYosoinTeikyo As String
            Dim pSenComTeikyo As String
            Dim pLinTeikyo As String = ""
            Dim pYosoKaimeTeikyo As String = ""

            ' Reset before any reading, so it is 0 even when a later step throws.
            _DrawaStatus = 0

            ' The one StringBuilder is reused for both queries, so it must be cleared before each
            ' is built.
            pSB.Clear()
            pSB.Append("Select * from KaisaiInfo WHERE kaisaibi=@kaisaibi")
            pSB.Append(" AND kaijyoNo=@kaijyoNo")
            ' Each query opens its own connection from DBManager.GetConnectDB, and the Using
            ' blocks dispose the connection, adapter and table once the values are copied into
            ' fields.
            Using pConnect As System.Data.SQLite.SQLiteConnection = DBManager.GetConnectDB
                Using pAdapter As New System.Data.SQLite.SQLiteDataAdapter(pSB.ToString, pConnect)
                    pAdapter.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                    pAdapter.SelectCommand.Parameters.AddWithValue("@kaijyoNo", _KaijyoNo)
                    Using pTable As New DataTable
                        pAdapter.Fill(pTable)
                        ' Only an exact single match updates the meeting fields; with zero or
                        ' several rows, _Nichime, _Grade, _GradeMoji and _Title keep whatever the
                        ' previous load left in them.
                        If pTable.Rows.Count = 1 Then
                            _Nichime = DBNull2Int(pTable.Rows(0)("nichime"))
                            _Grade = DBNull2Str(pTable.Rows(0)("grade"))
                            _GradeMoji = KeirinInfo.GetGradeName(_Grade)
                            _Title = DBNull2Str(pTable.Rows(0)("title"))
                        End If
                    End Using
                End Using
            End Using
            ' Turns the day number into the label used in the title cell. 0 gives an empty label,
            ' and 1 and 9 have fixed words. Any other value becomes full-width digits plus 日目, so
            ' 3 becomes ３日目.
            Select Case _Nichime
                Case 0
                    _NichimeMoji = ""
                Case 1
                    _NichimeMoji = "初日"
                Case 9
                    _NichimeMoji = "最終日"
                Case Else
                    _NichimeMoji = StrConv(_Nichime.ToString, VbStrConv.Wide) & "日目"
            End Select

            pSB.Clear()
            pSB.Append("SELECT * from RaceInfo WHERE kaisaibi=@kaisaibi")
            pSB.Append(" AND kaijyoNo=@kaijyoNo")
            pSB.Append(" AND raceNo=@raceNo")
            Using pConnect As System.Data.SQLite.SQLiteConnection = DBManager.GetConnectDB
                Using pAdapter As New System.Data.SQLite.SQLiteDataAdapter(pSB.ToString, pConnect)
                    pAdapter.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                    pAdapter.SelectCommand.Parameters.AddWithValue("@kaijyoNo", _KaijyoNo)
                    pAdapter.SelectCommand.Parameters.AddWithValue("@raceNo", _RaceNo)
                    Using pTable As New DataTable
                        pAdapter.Fill(pTable)
                        ' The whole race section, including the grids, the forecast list and the
                        ' time colouring, runs only when exactly one RaceInfo row matches;
                        ' otherwise the grids keep their earlier content.
                        If pTable.Rows.Count = 1 Then
                            _EncPrmR = DBNull2Str(pTable.Rows(0)("encPrmR"))
                            _RaceName = DBNull2Str(pTable.Rows(0)("raceName"))
                            _Denwashimekiri = DBNull2Str(pTable.Rows(0)("denwashimekiri"))
                            _ShussoTime = DBNull2Str(pTable.Rows(0)("shussoTime"))
                            ' _OddsTime is filled at indexes 1 to 7, one value for each column
                            ' odds1SaishinTime to odds7SaishinTime.
                            _OddsTime(1) = DBNull2Str(pTable.Rows(0)("odds1SaishinTime"))
                            _OddsTime(2) = DBNull2Str(pTable.Rows(0)("odds2SaishinTime"))
                            _OddsTime(3) = DBNull2Str(pTable.Rows(0)("odds3SaishinTime"))
                            _OddsTime(4) = DBNull2Str(pTable.Rows(0)("odds4SaishinTime"))
                            _OddsTime(5) = DBNull2Str(pTable.Rows(0)("odds5SaishinTime"))
                            _OddsTime(6) = DBNull2Str(pTable.Rows(0)("odds6SaishinTime"))
                            _OddsTime(7) = DBNull2Str(pTable.Rows(0)("odds7SaishinTime"))
                            _ChushiFlg = DBNull2Int(pTable.Rows(0)("chushiFlg"))
                            pCount = DBNull2Str(pTable.Rows(0)("ninzu"))
                            pKyori = DBNull2Str(pTable.Rows(0)("kyori"))
                            pShukai = DBNull2Str(pTable.Rows(0)("shukai"))
                            pKyosoShurui = DBNull2Str(pTable.Rows(0)("kyosoShurui"))
                            pYudoSensyuName = DBNull2Str(pTable.Rows(0)("yudoSensyuName"))
                            pYosoinTeikyo = DBNull2Str(pTable.Rows(0)("yosoinTeikyo"))
                            pSenComTeikyo = DBNull2Str(pTable.Rows(0)("senComTeikyo"))
                            _LineKeitai = DBNull2Str(pTable.Rows(0)("lineKeitai"))
                            pLinTeikyo = DBNull2Str(pTable.Rows(0)("lineteikyo"))
                            pYosoKaimeTeikyo = DBNull2Str(pTable.Rows(0)("yosoKaimeteikyo"))
                            _YosoKaime = DBNull2Str(pTable.Rows(0)("yosoKaime"))

                            ' Builds a date-time from _Kaisaibi as an eight-character
                            ' year-month-day string and _Denwashimekiri as four-digit hour-minute,
                            ' so a stored "1530" gives 15:30 on the meeting day. CDate throws on
                            ' any other shape, and the catch then skips the rest.
                            _DenwaShimekiriDateTime = CDate(Mid(_Kaisaibi, 1, 4) & "/" & Mid(_Kaisaibi, 5, 2) & "/" & Mid(_Kaisaibi, 7, 2) & " " &
                                                            Mid(_Denwashimekiri, 1, 2) & ":" & Mid(_Denwashimekiri, 3, 2))
                            ' The start time is built the same way from _ShussoTime.
                            _ShussoDateTime = CDate(Mid(_Kaisaibi, 1, 4) & "/" & Mid(_Kaisaibi, 5, 2) & "/" & Mid(_Kaisaibi, 7, 2) & " " &
                                                            Mid(_ShussoTime, 1, 2) & ":" & Mid(_ShussoTime, 3, 2))

                            ' Row 0 of the first grid holds venue, date, race number, grade,
                            ' title, field size, closing time and start time; column 7 is not
                            ' written here.
                            C1FlexGridRaceInfo1(0, 0) = _KaijyoNo & ":" & KeirinInfo.GetKaijyoCompactName(_KaijyoNo)
                            C1FlexGridRaceInfo1.SetCellStyle(0, 0, "Big.NormalBtn")
                            C1FlexGridRaceInfo1(0, 1) = StrConv(Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日", VbStrConv.Wide)
                            C1FlexGridRaceInfo1.SetCellStyle(0, 1, "Big.Output.Center.White.Black")
                            ' CInt drops leading zeros from the race number, so "05" is shown as
                            ' 5R.
                            C1FlexGridRaceInfo1(0, 2) = CInt(_RaceNo).ToString & "R"
                            C1FlexGridRaceInfo1.SetCellStyle(0, 2, "Big.Output.Center.White.Black")
                            C1FlexGridRaceInfo1(0, 3) = _GradeMoji
                            ' The style name is made by appending the raw grade code, so every
                            ' grade value needs a matching Big.TitleGrade style in the grid.
                            C1FlexGridRaceInfo1.SetCellStyle(0, 3, "Big.TitleGrade" & _Grade)
                            C1FlexGridRaceInfo1(0, 4) = _Title & " " & _NichimeMoji & " " & _RaceName
                            C1FlexGridRaceInfo1.SetCellStyle(0, 4, "Big.Output.Left.White.Black")
                            C1FlexGridRaceInfo1(0, 5) = pCount & "人"
                            C1FlexGridRaceInfo1.SetCellStyle(0, 5, "Big.Output.Center.White.Black")
                            ' Both time cells show the stored four-digit time with a colon
                            ' inserted, converted to full-width characters.
                            C1FlexGridRaceInfo1(0, 6) = StrConv("電話投票締切 " & Mid(_Denwashimekiri, 1, 2) & ":" & Mid(_Denwashimekiri, 3, 2), VbStrConv.Wide)
                            C1FlexGridRaceInfo1(0, 8) = StrConv("発走予定 " & Mid(_ShussoTime, 1, 2) & ":" & Mid(_ShussoTime, 3, 2), VbStrConv.Wide)

                            ' Row 1 of the second grid shows race distance and laps from RaceInfo,
                            ' and the bank length and straight length looked up by venue through
                            ' KeirinInfo.
                            C1FlexGridRaceInfo2(1, 0) = pKyori & "m"
                            C1FlexGridRaceInfo2(1, 1) = pShukai & "周"
                            C1FlexGridRaceInfo2(1, 2) = KeirinInfo.GetKaijyoBankKyori(_KaijyoNo) & "m"
                            C1FlexGridRaceInfo2(1, 3) = KeirinInfo.GetKaijyoBankChokusen(_KaijyoNo) & "m"

                            ' Columns 4 to 8 show the remaining RaceInfo text fields as stored,
                            ' with no formatting.
                            C1FlexGridRaceInfo2(1, 4) = pYudoSensyuName
                            C1FlexGridRaceInfo2(1, 5) = pYosoinTeikyo
                            C1FlexGridRaceInfo2(1, 6) = pSenComTeikyo
                            C1FlexGridRaceInfo2(1, 7) = pLinTeikyo
                            C1FlexGridRaceInfo2(1, 8) = pYosoKaimeTeikyo

                            C1FlexGridRaceInfo2.SetCellStyle(1, 0, "Output.Center.LightYellow.Black")
                            C1FlexGridRaceInfo2.SetCellStyle(1, 1, "Output.Center.LightYellow.Black")
                            C1FlexGridRaceInfo2.SetCellStyle(1, 2, "Output.Center.LightYellow.Black")
                            C1FlexGridRaceInfo2.SetCellStyle(1, 3, "Output.Center.LightYellow.Black")
                            C1FlexGridRaceInfo2.SetCellStyle(1, 4, "Output.Center.LightYellow.Black")
                            C1FlexGridRaceInfo2.SetCellStyle(1, 5, "Output.Center.LightYellow.Black")
                            C1FlexGridRaceInfo2.SetCellStyle(1, 6, "Output.Center.LightYellow.Black")
                            C1FlexGridRaceInfo2.SetCellStyle(1, 7, "Output.Center.LightYellow.Black")
                            C1FlexGridRaceInfo2.SetCellStyle(1, 8, "Output.Center.LightYellow.Black")

                            ' _YosoKaime holds the forecast combinations separated by "/"; each
                            ' piece gets its own row below the two header rows.
                            If _YosoKaime <> "" Then
                                i = 0
                                Dim aKaime As String()
                                aKaime = Split(_YosoKaime, "/")
                                ' Row count is the number of pieces plus two headers.
                                ' "1-2/1-3/2-1" splits into three pieces with UBound 2, so the
                                ' grid gets 5 rows and the data goes in rows 2 to 4.
                                C1FlexGridYoso.Rows.Count = UBound(aKaime) + 3 'Headerがあるので+3にする
                                Dim k As Integer
                                For k = 0 To UBound(aKaime)
                                    i = k + 2
                                    C1FlexGridYoso.Rows(i).Height = 23
                                    C1FlexGridYoso(i, 0) = aKaime(k)
                                    C1FlexGridYoso.SetCellStyle(i, 0, "Output.Center.LightYellow.Black")
                                Next

                            Else
                                ' With no forecast string the grid is cleared instead, so a
                                ' previous race's forecast is not left showing.
                                ClearC1FlexGridYoso()
                            End If

                            ' Both alert settings come from the current user's registry with "0"
                            ' as default; a stored value that is not numeric makes CInt throw.
                            _TimeAlertSound1 = CInt(RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound1", "0"))
                            _TimeAlertSound2 = CInt(RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound2", "0"))
                            ' Runs after _DenwaShimekiriDateTime and _ShussoDateTime have been set
                            ' for this race.
                            SetTimeColor()
                        End If
                    End Using
                End Using
            End Using

            ' Called after both queries whether or not a race row was found, but not when an
            ' earlier step threw.
            KaishuritsuSaitekikaSet()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the payout grid for the race given by the arguments rather than the form's current
    ''' fields, so the caller decides which race is shown.
    ''' </summary>
    Private Sub HaraimodoshiSet(pKaisaibi As String, pKaijyoNo As String, pRaceNo As String)
        ' When called from a worker thread, the method re-enters itself on the UI thread through
        ' Invoke, which waits until that call finishes; only the UI-thread call touches the grid.
        If Me.InvokeRequired Then
            Dim be As New KeirinRaceCardForm.Delegate3(AddressOf HaraimodoshiSet)
            Me.Invoke(be, pKaisaibi, pKaijyoNo, pRaceNo)
        Else
            Try
                Dim pRow As Integer
                Dim pStartCol As Integer
                Dim pColCount As Integer
                Dim pCellRange As C1.Win.C1FlexGrid.CellRange

                ' The grid is cleared first, so a missing row, a race that is neither cancelled
                ' nor confirmed, or an early exception leaves it empty.
                ClearC1FlexGridHaraimodoshi()

                Dim pKaime As String()
                Dim pTemp As String()

                '払戻情報を読み込み
                Dim pSB As New StringBuilder("")
                pSB.Append("SELECT * from RaceInfo WHERE kaisaibi=@kaisaibi")
                pSB.Append(" AND kaijyoNo=@kaijyoNo")
                pSB.Append(" AND raceNo=@raceNo")
                Using pConnect As SQLiteConnection = DBManager.GetConnectDB
                    Using pAdapter As New SQLiteDataAdapter(pSB.ToString, pConnect)
                        pAdapter.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                        pAdapter.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                        pAdapter.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                        Using pTable As New DataTable
                            pAdapter.Fill(pTable)
                            If pTable.Rows.Count = 1 Then
                                ' A cancel flag of "1" takes precedence over the confirmed flag.
                                ' The message is merged over rows 2 to 5 and columns 0 to 20, and
                                ' no payouts are drawn.
                                If DBNull2Str(pTable.Rows(0)("chushiFlg")) = "1" Then
                                    C1FlexGridHaraimodoshi(2, 0) = "このレースは中止です"
                                    pCellRange = C1FlexGridHaraimodoshi.GetCellRange(2, 0, 5, 20)
                                    C1FlexGridHaraimodoshi.MergedRanges.Add(pCellRange)
                                    C1FlexGridHaraimodoshi.SetCellStyle(2, 0, "Big.TimeCancel.Center")
                                Else
                                    ' Payouts are drawn only when the confirmed flag is "1"; any
                                    ' other value leaves the grid cleared.
                                    If DBNull2Str(pTable.Rows(0)("kakuteiFlg")) = "1" Then
                                        ' i runs over seven bet types, each with its own column
                                        ' block. Types 1 to 5 are three columns wide, starting at
                                        ' 0, 3, 6, 9 and 12; types 6 and 7 are four columns wide,
                                        ' starting at 15 and 19.
                                        For i As Integer = 1 To 7
                                            ' pRow restarts at the header row for each bet type
                                            ' and advances once per shown result.
                                            pRow = 1
                                            If i = 1 Then
                                                pStartCol = 0
                                                pColCount = 3
                                            ElseIf i = 2 Then
                                                pStartCol = 3
                                                pColCount = 3
                                            ElseIf i = 3 Then
                                                pStartCol = 6
                                                pColCount = 3
                                            ElseIf i = 4 Then
                                                pStartCol = 9
                                                pColCount = 3
                                            ElseIf i = 5 Then
                                                pStartCol = 12
                                                pColCount = 3
                                            ElseIf i = 6 Then
                                                pStartCol = 15
                                                pColCount = 4
                                            ElseIf i = 7 Then
                                                pStartCol = 19
                                                pColCount = 4
                                            End If
                                            ' The bet type's header text goes in row 1 and is
                                            ' merged across the whole block; its style name is
                                            ' Kachishiki followed by the type number.
                                            C1FlexGridHaraimodoshi(pRow, pStartCol) = KeirinInfo.GetKachishikiMoji(i)
                                            pCellRange = C1FlexGridHaraimodoshi.GetCellRange(pRow, pStartCol, pRow, pStartCol + pColCount - 1)
                                            C1FlexGridHaraimodoshi.MergedRanges.Add(pCellRange)
                                            C1FlexGridHaraimodoshi.SetCellStyle(pRow, pStartCol, "Kachishiki" & i)
                                            ' Columns kekka1 to kekka7 hold each type's results as
                                            ' "/"-separated entries, each a combination and a
                                            ' payout joined by ":".
                                            pKaime = Split(DBNull2Str(pTable.Rows(0)("kekka" & i.ToString)), "/", , CompareMethod.Text)
                                            For j As Integer = 0 To UBound(pKaime)
                                                ' Empty pieces, such as one after a trailing "/",
                                                ' are skipped without using a row.
                                                If pKaime(j) <> "" Then
                                                    ' Each trimmed entry is split on ":"; an entry
                                                    ' without ":" has no pTemp(1), and the resulting
                                                    ' exception goes to ExceptionProcess and stops the
                                                    ' drawing.
                                                    pTemp = Split(Trim(pKaime(j)), ":", , CompareMethod.Text)
                                                    ' An entry whose combination is "-" is skipped and
                                                    ' takes no row.
                                                    If pTemp(0) <> "-" Then
                                                        pRow = pRow + 1
                                                        ' Only rows 2 to 7 are written, so at most six
                                                        ' results per bet type are shown and any further
                                                        ' ones are dropped.
                                                        If pRow <= 7 Then
                                                            ' Types 1 and 3 show two numbers in plain
                                                            ' right-aligned cells, read by position from
                                                            ' characters 1 and 3. So "1-3:1230" shows 1, 3 and
                                                            ' 1,230円, and each number must be one character with
                                                            ' one separator between them.
                                                            If i = 1 OrElse i = 3 Then
                                                                C1FlexGridHaraimodoshi(pRow, pStartCol) = Mid(pTemp(0), 1, 1)
                                                                C1FlexGridHaraimodoshi.SetCellStyle(pRow, pStartCol, "Output.Right.LightYellow.Black")
                                                                C1FlexGridHaraimodoshi(pRow, pStartCol + 1) = Mid(pTemp(0), 3, 1)
                                                                C1FlexGridHaraimodoshi.SetCellStyle(pRow, pStartCol + 1, "Output.Right.LightYellow.Black")
                                                                ' A numeric payout is shown with thousands
                                                                ' separators and 円; any other text is shown as
                                                                ' stored.
                                                                If IsNumeric(pTemp(1)) = True Then
                                                                    C1FlexGridHaraimodoshi(pRow, pStartCol + 2) = str2Int(pTemp(1)).ToString("#,0") & "円"
                                                                Else
                                                                    C1FlexGridHaraimodoshi(pRow, pStartCol + 2) = pTemp(1)
                                                                End If
                                                                C1FlexGridHaraimodoshi.SetCellStyle(pRow, pStartCol + 2, "Output.Right.LightYellow.Black")
                                                            ElseIf i = 2 OrElse i = 4 OrElse i = 5 Then
                                                                C1FlexGridHaraimodoshi(pRow, pStartCol) = Mid(pTemp(0), 1, 1)
                                                                C1FlexGridHaraimodoshi.SetCellStyle(pRow, pStartCol, "Shaban" & Mid(pTemp(0), 1, 1))
                                                                C1FlexGridHaraimodoshi(pRow, pStartCol + 1) = Mid(pTemp(0), 3, 1)
                                                                C1FlexGridHaraimodoshi.SetCellStyle(pRow, pStartCol + 1, "Shaban" & Mid(pTemp(0), 3, 1))
                                                                If IsNumeric(pTemp(1)) = True Then
                                                                    C1FlexGridHaraimodoshi(pRow, pStartCol + 2) = str2Int(pTemp(1)).ToString("#,0") & "円"
                                                                Else
                                                                    C1FlexGridHaraimodoshi(pRow, pStartCol + 2) = pTemp(1)
                                                                End If
                                                                C1FlexGridHaraimodoshi.SetCellStyle(pRow, pStartCol + 2, "Output.Right.LightYellow.Black")
                                                            ElseIf i = 6 OrElse i = 7 Then
                                                                C1FlexGridHaraimodoshi(pRow, pStartCol) = Mid(pTemp(0), 1, 1)
                                                                C1FlexGridHaraimodoshi.SetCellStyle(pRow, pStartCol, "Shaban" & Mid(pTemp(0), 1, 1))
                                                                C1FlexGridHaraimodoshi(pRow, pStartCol + 1) = Mid(pTemp(0), 3, 1)
                                                                C1FlexGridHaraimodoshi.SetCellStyle(pRow, pStartCol + 1, "Shaban" & Mid(pTemp(0), 3, 1))
                                                                C1FlexGridHaraimodoshi(pRow, pStartCol + 2) = Mid(pTemp(0), 5, 1)
                                                                C1FlexGridHaraimodoshi.SetCellStyle(pRow, pStartCol + 2, "Shaban" & Mid(pTemp(0), 5, 1))
                                                                If IsNumeric(pTemp(1)) = True Then
                                                                    C1FlexGridHaraimodoshi(pRow, pStartCol + 3) = str2Int(pTemp(1)).ToString("#,0") & "円"
                                                                Else
                                                                    C1FlexGridHaraimodoshi(pRow, pStartCol + 3) = pTemp(1)
                                                                End If
                                                                C1FlexGridHaraimodoshi.SetCellStyle(pRow, pStartCol + 3, "Output.Right.LightYellow.Black")
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        Next
                                    End If
                                End If
                            End If
                        End Using
                    End Using
                End Using
            Catch ex As Exception
                ' Any exception goes to ExceptionProcess, and the grid keeps whatever had been
                ' drawn up to that point.
                ExceptionProcess(ex)
            End Try
        End If
    End Sub


End Class
