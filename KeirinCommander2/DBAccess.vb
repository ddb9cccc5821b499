Option Explicit On

Imports System.Data.SQLite
Imports KeirinCom
''' <summary>
''' Stores downloaded programs, race cards, odds and results in the local SQLite database and reads
''' odds back out. Writers serialize on a named mutex, so only one update runs at a time across
''' threads and across processes that share APP_NAME.
''' </summary>
Module DBAccess
    ''' <summary>
    ''' Counts GetSaishin calls that failed with a WebException or KeirinJPResponseException; those
    ''' failures do not reach ErrorModule. Interlocked is used so concurrent calls do not lose
    ''' counts.
    ''' </summary>
    Public GetSaishinTsushinErrCnt As Integer = 0
    '**********************************************************
    '開催場情報をDBに記録
    '**********************************************************
    Public Sub ConfirmKaisaijyo(ByVal pKaisaibi As String, ByRef pOrnerForm As Form)
        ' Reloads the program for a date only when needed. That is when no KaisaiInfo row exists
        ' for the date, or when the date is today and a row still has nichime 0. Otherwise nothing
        ' is downloaded. Exceptions go to ErrorModule and are not rethrown.
        Try
            ' rtn works as a flag, not a return value: "1" means the program for pKaisaibi must be
            ' downloaded and stored again, and anything else leaves the database as it is. It
            ' starts as "", so a date that already has rows and is not today passes both checks
            ' below and skips the download.
            Dim rtn As String = ""
            ' The query text is built once and handed to the adapter. The date reaches SQLite only
            ' through the @kaisaibi parameter, so its contents never change the SQL itself.
            Dim sql As New System.Text.StringBuilder("")

            ' All columns are fetched, but the code below reads only the row count and the nichime
            ' column.
            sql.Append("SELECT * from KaisaiInfo")
            sql.Append(" WHERE kaisaibi=@kaisaibi")

            ' The connection from DBManager.GetConnectDB is disposed when this Using block ends,
            ' before any download starts. The network call further down therefore holds no
            ' database connection while it waits.
            Using cn As SQLiteConnection = DBManager.GetConnectDB()
                Using da As SQLiteDataAdapter = New SQLiteDataAdapter(sql.ToString, cn)
                    ' The match is an exact comparison with the stored kaisaibi text, so pKaisaibi
                    ' must be in the same form that BangumiInfoRecord writes for the row to be
                    ' found.
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                    Using dt As DataTable = New DataTable
                        ' Fill opens the connection if it is closed and returns it to its earlier
                        ' state afterwards, so no explicit Open call is needed before it.
                        da.Fill(dt)

                        ' No rows means the date has never been recorded.
                        If dt.Rows.Count = 0 Then
                            ' Example: the first visit to a date returns zero rows, so rtn becomes
                            ' "1". The today check below can only set "1" and never clears it, so
                            ' the reload is certain from here on.
                            rtn = "1"
                        End If

                        ' pKaisaibi must be yyyyMMdd to match today's local date; a date in any
                        ' other form never takes this branch.
                        If pKaisaibi = Now.ToString("yyyyMMdd") Then
                            '当日の場合、日程は当日のみ
                            For i As Integer = 0 To dt.Rows.Count - 1
                                ' One row reading 0 for nichime is enough to reload today's whole
                                ' program.
                                If mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i).Item("nichime")) = 0 Then
                                    ' Example: three venues are stored for today with nichime 2, 0
                                    ' and 1. The loop reaches the second row, sets rtn to "1" and
                                    ' stops, and the whole date is downloaded again, not just that
                                    ' one venue.
                                    rtn = "1"
                                    ' Leaving at the first match is enough, because later rows
                                    ' cannot change rtn back.
                                    Exit For
                                End If
                            Next
                        End If
                    End Using
                End Using
            End Using

            ' The read connection above is already disposed, so the download and the write run
            ' without it.
            If rtn = "1" Then
                ' The download helper is created only on the reload path, with APP_TITLE passed to
                ' its constructor, so dates that need no reload never build one.
                Dim keirinDA As New KeirinJPDataAccess(mKeirinInvestorPE.APP_TITLE)
                ' Venues in the returned array start at index 1, and BangumiInfoRecord skips index
                ' 0.
                Dim bangumi() As KeirinJPDataAccess.BangumiStruct = keirinDA.GetBangumiData(pKaisaibi, pOrnerForm)

                ' BangumiInfoRecord catches every exception itself, including database failures
                ' after its rollback, so none of them come back to this method's Catch. Only
                ' failures in the query above or in GetBangumiData end there.
                BangumiInfoRecord(pKaisaibi, bangumi)
            End If

        Catch ex As Exception
            ' After ErrorModule.ExceptionProcess the sub returns normally, so the caller cannot
            ' tell from this call whether the program was refreshed.
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
    '**********************************************************
    '番組情報をDBに記録
    '**********************************************************
    Public Sub BangumiInfoRecord(ByVal pKaisaibi As String, ByVal pBangumiInfo() As KeirinJPDataAccess.BangumiStruct)
        ' Replaces the stored program for one date. It deletes the date's KaisaiInfo rows,
        ' reinserts one per venue, and inserts or updates RaceInfo and RacerInfo race by race. All
        ' writes run in one transaction under the update mutex.
        Try
            ' The three counters index venues in pBangumiInfo, race slots in raceInfo and rider
            ' slots in RacerInfo, and each of their loops starts at 1. They are declared here
            ' because the For statements below reuse them instead of declaring loop-scoped
            ' variables.
            Dim kaijyoCnt As Integer
            Dim raceCnt As Integer
            Dim rcrCnt As Integer


            ' The progress window belongs to this method and is disposed in the Finally below on
            ' every path.
            Dim f As New Form
            ' This Try has only a Finally, so an exception still travels on to the outer Catch,
            ' but only after the progress window has been disposed.
            Try
                ' The window is centered on the screen at a fixed 600 by 120 size, and the label
                ' below sits at 20,30 inside it.
                f.StartPosition = FormStartPosition.CenterScreen
                f.Height = 120
                f.Width = 600
                f.ShowIcon = False
                f.Icon = My.Resources.softicon

                ' With no control box and no minimize or maximize button, the title bar offers no
                ' way to close or resize the window while the writes run. ShowInTaskbar False
                ' keeps the window off the taskbar.
                f.ControlBox = False
                f.ShowInTaskbar = False
                f.MaximizeBox = False
                f.MinimizeBox = False
                ' The title is built from characters 1–4, 5–6 and 7–8 of pKaisaibi, so the date
                ' must be an eight-character yyyyMMdd string.
                f.Text = Mid(pKaisaibi, 1, 4) & "年" & Mid(pKaisaibi, 5, 2) & "月" & Mid(pKaisaibi, 7, 2) & "日"
                ' FixedDialog stops the border from being dragged to a new size, so the layout set
                ' above stays as built.
                f.FormBorderStyle = FormBorderStyle.FixedDialog

                ' The label is named LblMsg and is the only control on the window. Every progress
                ' message below replaces its Text.
                Dim lbl As New Label()
                lbl.Name = "LblMsg"
                lbl.Text = ""
                lbl.BackColor = Color.Transparent
                lbl.TextAlign = ContentAlignment.MiddleCenter
                lbl.Location = New Point(20, 30)

                ' AutoSize lets the label widen to fit the longest venue, race and rider text.
                lbl.AutoSize = True
                ' This MiddleLeft replaces the MiddleCenter set a few lines above, so the later
                ' setting is the one that applies.
                lbl.TextAlign = ContentAlignment.MiddleLeft

                ' The Font constructor takes the family name as a string, with size 11 and bold
                ' style.
                lbl.Font = New Font("游ゴシック", 11, FontStyle.Bold)
                lbl.ForeColor = Color.Black
                ' The label is added before Show, so it is already present at the window's first
                ' paint.
                f.Controls.Add(lbl)

                ' Shown modeless so this method keeps running. The label is refreshed by hand
                ' because the loop below runs on the UI thread.
                f.TopMost = True
                f.Show()

                ' The first message is set and painted before the mutex wait below. The window
                ' therefore shows the deleting text even while this call is blocked behind another
                ' writer.
                lbl.Text = "データの削除中・・・"
                lbl.Refresh()

                ' One StringBuilder is reused for every statement in this method. Each use begins
                ' with Clear, so text from the previous statement never carries over into the
                ' next.
                Dim sql As New System.Text.StringBuilder("")

                ' GetSaishin uses the same mutex name, so a program reload and a single-race
                ' refresh never write at the same time. WaitOne has no timeout and blocks until
                ' the other holder releases it.
                Using m As New System.Threading.Mutex(False, mKeirinInvestorPE.APP_NAME & "UPDATE")
                    ' The Try starts after the mutex object exists, so its Finally always has a
                    ' mutex to release.
                    Try
                        ' False in the constructor means the mutex is not taken when it is
                        ' created. This WaitOne is the single acquire, matched by the single
                        ' ReleaseMutex in the Finally.
                        m.WaitOne()

                        '----- 区間指定 -----
                        Using cn As SQLiteConnection = DBManager.GetConnectDB()

                            ' Every write from the KaisaiInfo delete to the last RacerInfo update
                            ' commits or rolls back together.
                            Using tran As SQLiteTransaction = cn.BeginTransaction


                                ' Any failure during the writes becomes a message and a rollback
                                ' here. The outer Catch that rethrows therefore sees only failures
                                ' from opening the connection or beginning the transaction.
                                Try
                                    '----- SQL文の設定 -----
                                    Using cmd As SQLiteCommand = cn.CreateCommand()
                                        sql.Clear()
                                        ' Deleting first lets the inserts below run without
                                        ' duplicating venues already stored for this date.
                                        ' RaceInfo and RacerInfo rows are not deleted here but
                                        ' updated in place.
                                        sql.Append("DELETE FROM KaisaiInfo WHERE kaisaibi=@kaisaibi")
                                        ' One command object serves the delete and every
                                        ' KaisaiInfo insert. Parameters.Clear before each use
                                        ' removes the parameters bound for the previous statement,
                                        ' so names from an earlier statement are not carried over.
                                        cmd.CommandText = sql.ToString
                                        cmd.Parameters.Clear()
                                        cmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                                        cmd.ExecuteNonQuery()

                                        ' Index 0 of pBangumiInfo is skipped. With an upper bound
                                        ' of 0 only the delete above runs, and the date is left
                                        ' with no KaisaiInfo rows.
                                        For kaijyoCnt = 1 To UBound(pBangumiInfo)

                                            ' GetKaijyoName turns the venue number into the name
                                            ' shown. The new text is painted by the DoEvents that
                                            ' follows, not by a Refresh.
                                            lbl.Text = mKeirinInvestorPE.KeirinInfo.GetKaijyoName(pBangumiInfo(kaijyoCnt).kaijyoNo) & "のデータ登録中・・・"
                                            ' DoEvents lets the progress window repaint. It also
                                            ' runs any other queued UI messages at this point,
                                            ' while the transaction is open.
                                            Application.DoEvents()


                                            sql.Clear()
                                            ' Four of the five KaisaiInfo columns come from the
                                            ' downloaded venue entry. kaisaibi comes from the
                                            ' method argument, so every row written in this pass
                                            ' carries the same date.
                                            sql.Append("INSERT INTO KaisaiInfo (kaisaibi,kaijyoNo,grade,nichime,title) VALUES(")
                                            sql.Append("@kaisaibi,@kaijyoNo,@grade,@nichime,@title")
                                            sql.Append(")")

                                            cmd.CommandText = sql.ToString
                                            cmd.Parameters.Clear()
                                            ' AddWithValue binds each value by name, and the
                                            ' value's .NET type decides how SQLite receives it.
                                            cmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                                            cmd.Parameters.AddWithValue("@kaijyoNo", pBangumiInfo(kaijyoCnt).kaijyoNo)
                                            cmd.Parameters.AddWithValue("@grade", pBangumiInfo(kaijyoCnt).grade)
                                            cmd.Parameters.AddWithValue("@nichime", pBangumiInfo(kaijyoCnt).nichime)
                                            cmd.Parameters.AddWithValue("@title", pBangumiInfo(kaijyoCnt).title)
                                            ' Example: with three venues at indices 1 to 3, three
                                            ' KaisaiInfo rows are written for the date, one per
                                            ' iteration. ConfirmKaisaijyo later reads these rows
                                            ' and their nichime values to decide whether to
                                            ' reload.
                                            cmd.ExecuteNonQuery()

                                            ' raceInfo must hold at least GetMaxRaceSu entries
                                            ' from index 1, because every slot is either written
                                            ' or deleted.
                                            For raceCnt = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxRaceSu()

                                                ' The text is built before the empty-slot test. For
                                                ' an unused slot it shows the venue name followed by
                                                ' an empty race number and "R".
                                                lbl.Text = mKeirinInvestorPE.KeirinInfo.GetKaijyoName(pBangumiInfo(kaijyoCnt).kaijyoNo) & " " & pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).raceNo & "Rのデータ登録中・・・"
                                                Application.DoEvents()
                                                ' An empty raceNo marks an unused race slot.
                                                If pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).raceNo = "" Then
                                                    'データなし
                                                    sql.Clear()
                                                    ' The delete key uses the loop counter, because the
                                                    ' slot's own raceNo is empty. A race stored under
                                                    ' that number by an earlier load is therefore
                                                    ' removed when the new program no longer has it.
                                                    sql.Append("DELETE from RaceInfo WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo")

                                                    cmd.CommandText = sql.ToString
                                                    cmd.Parameters.Clear()
                                                    cmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                                                    cmd.Parameters.AddWithValue("@kaijyoNo", pBangumiInfo(kaijyoCnt).kaijyoNo)
                                                    ' PadLeft gives a two-character race number: slot 3
                                                    ' becomes "03" and slot 12 stays "12". The delete
                                                    ' matches only rows whose stored raceNo uses that
                                                    ' two-digit form.
                                                    cmd.Parameters.AddWithValue("@raceNo", raceCnt.ToString.PadLeft(2, "0"c))
                                                    cmd.ExecuteNonQuery()
                                                Else
                                                    sql.Clear()
                                                    ' The lookup uses the slot's own raceNo. It must
                                                    ' match the stored key text exactly for the update
                                                    ' path to be taken instead of an insert.
                                                    sql.Append("SELECT * from RaceInfo WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo")

                                                    ' The adapter is built on cn, the connection that
                                                    ' owns the open transaction. Its Fill and Update
                                                    ' therefore run inside that transaction and are
                                                    ' undone with it.
                                                    Using da2 As SQLiteDataAdapter = New SQLiteDataAdapter(sql.ToString, cn)
                                                        da2.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                                                        da2.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pBangumiInfo(kaijyoCnt).kaijyoNo)
                                                        da2.SelectCommand.Parameters.AddWithValue("@raceNo", pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).raceNo)
                                                        Using dt2 As DataTable = New DataTable
                                                            ' Fill also loads the table's columns. Even when no
                                                            ' row matches, dt2 has every RaceInfo column that
                                                            ' the new row below is assigned.
                                                            da2.Fill(dt2)

                                                            ' An existing row is updated in place, so columns
                                                            ' not set below, such as stored odds strings and
                                                            ' results, keep their values. Otherwise a new row is
                                                            ' added holding only the key columns before the
                                                            ' fields below are set.
                                                            If dt2.Rows.Count = 1 Then
                                                                ' Only the command matching the row's state is set.
                                                                ' A filled row becomes Modified through the edits
                                                                ' below, and an added one is Added.
                                                                da2.UpdateCommand = DBManager.GetSqlUpdateCmd(cn, DBManager.TABLE_RACEINFO, DBManager.COL_RACEINFO)
                                                            Else
                                                                ' The insert command comes from DBManager, built
                                                                ' from the table name and column list. The adapter
                                                                ' uses it only for rows whose state is Added.
                                                                da2.InsertCommand = DBManager.GetSqlInsertCmd(cn, DBManager.TABLE_RACEINFO, DBManager.COL_RACEINFO)
                                                                ' Rows.Add with no values appends a row holding the
                                                                ' column defaults, and its state is Added. That
                                                                ' state is why the later Update sends it through
                                                                ' InsertCommand rather than UpdateCommand.
                                                                dt2.Rows.Add()
                                                                dt2.Rows(0).Item("kaisaibi") = pKaisaibi
                                                                dt2.Rows(0).Item("kaijyoNo") = pBangumiInfo(kaijyoCnt).kaijyoNo
                                                                dt2.Rows(0).Item("raceNo") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).raceNo
                                                            End If

                                                            ' Both branches reach this point with exactly one
                                                            ' row in dt2, so every assignment from here on uses
                                                            ' index 0.
                                                            dt2.Rows(0).Item("encPrmR") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).encPrmR
                                                            dt2.Rows(0).Item("raceName") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).raceName
                                                            dt2.Rows(0).Item("denwashimekiri") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).denwashimekiri
                                                            dt2.Rows(0).Item("shussoTime") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).shussoTime
                                                            ' These five values are converted with ToString
                                                            ' before they are stored, so the columns receive
                                                            ' text whatever type the struct field holds.
                                                            dt2.Rows(0).Item("ninzu") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).ninzu.ToString
                                                            dt2.Rows(0).Item("kyori") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).kyori.ToString
                                                            dt2.Rows(0).Item("shukai") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).shukai.ToString
                                                            dt2.Rows(0).Item("kyosoShurui") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).kyosoShurui.ToString
                                                            dt2.Rows(0).Item("yudoSensyuName") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).yudoSensyuName.ToString
                                                            ' Reloading the program resets the stop flag and all
                                                            ' seven odds times to "0000", even for races already
                                                            ' stored.
                                                            dt2.Rows(0).Item("chushiFlg") = "0"
                                                            dt2.Rows(0).Item("odds1SaishinTime") = "0000"
                                                            dt2.Rows(0).Item("odds2SaishinTime") = "0000"
                                                            dt2.Rows(0).Item("odds3SaishinTime") = "0000"
                                                            dt2.Rows(0).Item("odds4SaishinTime") = "0000"
                                                            dt2.Rows(0).Item("odds5SaishinTime") = "0000"
                                                            dt2.Rows(0).Item("odds6SaishinTime") = "0000"
                                                            dt2.Rows(0).Item("odds7SaishinTime") = "0000"

                                                            ' hatsubaiFlg1..7 take hatubaiFlg(1..7); the source
                                                            ' array is read from index 1.
                                                            For j As Integer = 1 To 7
                                                                ' hatubaiFlg needs an upper bound of at least 7. A
                                                                ' shorter array throws here, and the Catch below
                                                                ' then rolls back the whole date.
                                                                dt2.Rows(0).Item("hatsubaiFlg" & j.ToString) = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).hatubaiFlg(j)
                                                            Next

                                                            ' For these text fields a stored value is kept when
                                                            ' the download returns an empty string. An empty
                                                            ' stored value is always replaced, even by another
                                                            ' empty one.
                                                            If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt2.Rows(0).Item("yosoinTeikyo")) = "" Then
                                                                ' Example: stored "A" with downloaded "" keeps "A".
                                                                ' Stored "A" with downloaded "B" gives "B". Stored
                                                                ' "" with downloaded "" writes "" again. The same
                                                                ' three outcomes apply to each of the six fields in
                                                                ' this run.
                                                                dt2.Rows(0).Item("yosoinTeikyo") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).yosoinTeikyo
                                                            Else
                                                                If pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).yosoinTeikyo <> "" Then
                                                                    dt2.Rows(0).Item("yosoinTeikyo") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).yosoinTeikyo
                                                                End If
                                                            End If
                                                            If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt2.Rows(0).Item("senComTeikyo")) = "" Then
                                                                dt2.Rows(0).Item("senComTeikyo") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).senComTeikyo
                                                            Else
                                                                If pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).senComTeikyo <> "" Then
                                                                    dt2.Rows(0).Item("senComTeikyo") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).senComTeikyo
                                                                End If
                                                            End If
                                                            If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt2.Rows(0).Item("lineKeitai")) = "" Then
                                                                dt2.Rows(0).Item("lineKeitai") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).lineKeitai
                                                            Else
                                                                If pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).lineKeitai <> "" Then
                                                                    dt2.Rows(0).Item("lineKeitai") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).lineKeitai
                                                                End If
                                                            End If
                                                            If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt2.Rows(0).Item("lineTeikyo")) = "" Then
                                                                dt2.Rows(0).Item("lineTeikyo") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).lineTeikyo
                                                            Else
                                                                If pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).lineTeikyo <> "" Then
                                                                    dt2.Rows(0).Item("lineTeikyo") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).lineTeikyo
                                                                End If
                                                            End If
                                                            If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt2.Rows(0).Item("yosoKaimeTeikyo")) = "" Then
                                                                dt2.Rows(0).Item("yosoKaimeTeikyo") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).yosoKaimeTeikyo
                                                            Else
                                                                If pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).yosoKaimeTeikyo <> "" Then
                                                                    dt2.Rows(0).Item("yosoKaimeTeikyo") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).yosoKaimeTeikyo
                                                                End If
                                                            End If
                                                            If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt2.Rows(0).Item("yosoKaime")) = "" Then
                                                                dt2.Rows(0).Item("yosoKaime") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).yosoKaime
                                                            Else
                                                                If pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).yosoKaime <> "" Then
                                                                    dt2.Rows(0).Item("yosoKaime") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).yosoKaime
                                                                End If
                                                            End If

                                                            ' Writes the one row through whichever of
                                                            ' UpdateCommand or InsertCommand was set above.
                                                            da2.Update(dt2)
                                                        End Using
                                                    End Using

                                                    ' Rider slots run from 1 to GetMaxKyosoSu. A shaban
                                                    ' of 0 reads as False and the slot is skipped.
                                                    For rcrCnt = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                                                        If pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).shaban Then
                                                            ' The label names the venue, race number, rider
                                                            ' shaban and shiMei. It is repainted for every rider
                                                            ' written, so a full program repaints once per
                                                            ' stored rider.
                                                            lbl.Text = mKeirinInvestorPE.KeirinInfo.GetKaijyoName(pBangumiInfo(kaijyoCnt).kaijyoNo) & " " & pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).raceNo & "R " & _
                                                                    pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).shaban & " " & _
                                                                    pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).shiMei & _
                                                                    "のデータ登録中・・・"
                                                            ' Refresh paints the label at once, and DoEvents
                                                            ' afterwards lets the rest of the window repaint.
                                                            lbl.Refresh()
                                                            Application.DoEvents()


                                                            '----- SQL文の設定 -----
                                                            sql.Clear()
                                                            ' Rider rows are keyed by date, venue, race and
                                                            ' shaban. If two slots in one race carry the same
                                                            ' shaban, the second slot finds the row the first
                                                            ' one inserted in this transaction and updates it,
                                                            ' so the later slot's values remain.
                                                            sql.Append("SELECT * from RacerInfo WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo AND shaban=@shaban")

                                                            Using da3 As SQLiteDataAdapter = New SQLiteDataAdapter(sql.ToString, cn)
                                                                da3.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                                                                da3.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pBangumiInfo(kaijyoCnt).kaijyoNo)
                                                                da3.SelectCommand.Parameters.AddWithValue("@raceNo", pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).raceNo)
                                                                ' The lookup binds shaban as its ToString text,
                                                                ' while the insert path below stores the field value
                                                                ' itself.
                                                                da3.SelectCommand.Parameters.AddWithValue("@shaban", pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).shaban.ToString)
                                                                Using dt3 As DataTable = New DataTable
                                                                    ' As with RaceInfo, Fill brings in the RacerInfo
                                                                    ' columns even when no row matches. The Rows.Add
                                                                    ' below therefore has every column to fill.
                                                                    da3.Fill(dt3)

                                                                    ' Same update-or-insert rule as RaceInfo: a single
                                                                    ' stored row is updated, otherwise a keyed row is
                                                                    ' added.
                                                                    If dt3.Rows.Count = 1 Then
                                                                        da3.UpdateCommand = DBManager.GetSqlUpdateCmd(cn, DBManager.TABLE_RACERINFO, DBManager.COL_RACERINFO)
                                                                    Else
                                                                        da3.InsertCommand = DBManager.GetSqlInsertCmd(cn, DBManager.TABLE_RACERINFO, DBManager.COL_RACERINFO)
                                                                        ' The new row is in the Added state, so the Update
                                                                        ' at the end sends it through the InsertCommand set
                                                                        ' on the line above.
                                                                        dt3.Rows.Add()
                                                                        dt3.Rows(0).Item("kaisaibi") = pKaisaibi
                                                                        dt3.Rows(0).Item("kaijyoNo") = pBangumiInfo(kaijyoCnt).kaijyoNo
                                                                        dt3.Rows(0).Item("raceNo") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).raceNo
                                                                        dt3.Rows(0).Item("shaban") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).shaban
                                                                    End If


                                                                    ' This assignment runs on both paths. On the insert
                                                                    ' path it repeats the key just set. On the update
                                                                    ' path it writes back the same value that was used
                                                                    ' to find the row.
                                                                    dt3.Rows(0).Item("shaban") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).shaban
                                                                    ' These columns are copied on every reload and
                                                                    ' replace stored values even when the download holds
                                                                    ' empty ones. Only the fields with an emptiness
                                                                    ' check keep old data.
                                                                    dt3.Rows(0).Item("ketsujyoFlg") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).ketsujyoFlg
                                                                    dt3.Rows(0).Item("hojyuFlg") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).hojyuFlg
                                                                    dt3.Rows(0).Item("wakuban") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).wakuban
                                                                    dt3.Rows(0).Item("torokubango") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).torokubango
                                                                    dt3.Rows(0).Item("shiMei") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).shiMei
                                                                    dt3.Rows(0).Item("nenrei") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).nenrei
                                                                    dt3.Rows(0).Item("todofuken") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).todofuken
                                                                    dt3.Rows(0).Item("homeBank") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).homeBank
                                                                    dt3.Rows(0).Item("kibetsu") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).kibetsu
                                                                    dt3.Rows(0).Item("kyuBefore") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).kyuBefore
                                                                    dt3.Rows(0).Item("kyuNow") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).kyuNow
                                                                    dt3.Rows(0).Item("kyakushitsu") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).kyakushitsu
                                                                    dt3.Rows(0).Item("gearbaisokuB") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).gearbaisokuB
                                                                    dt3.Rows(0).Item("gearbaisokuA") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).gearbaisokuA
                                                                    dt3.Rows(0).Item("shikkakuten") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).shikkakuten

                                                                    ' senshuComment and yosoMark use a different test
                                                                    ' from the race-level fields. Once a stored value
                                                                    ' exists, replacing it depends on the race's
                                                                    ' yosoinTeikyo being non-empty, not on the rider's
                                                                    ' own downloaded text. With yosoinTeikyo set, an
                                                                    ' empty downloaded comment therefore replaces a
                                                                    ' stored one.
                                                                    If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt3.Rows(0).Item("senshuComment")) = "" Then
                                                                        dt3.Rows(0).Item("senshuComment") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).senshuComment
                                                                    Else
                                                                        If pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).yosoinTeikyo <> "" Then
                                                                            dt3.Rows(0).Item("senshuComment") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).senshuComment
                                                                        End If
                                                                    End If
                                                                    If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt3.Rows(0).Item("yosoMark")) = "" Then
                                                                        dt3.Rows(0).Item("yosoMark") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).yosoMark
                                                                    Else
                                                                        If pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).yosoinTeikyo <> "" Then
                                                                            dt3.Rows(0).Item("yosoMark") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).yosoMark
                                                                        End If
                                                                    End If

                                                                    ' The kekka columns are also copied from the program
                                                                    ' download. A reload writes whatever result values
                                                                    ' that download holds over results GetSaishin stored
                                                                    ' earlier.
                                                                    dt3.Rows(0).Item("kekkaChakujyun") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).kekkaChakujyun
                                                                    dt3.Rows(0).Item("kekkaChakusa") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).kekkaChakusa
                                                                    dt3.Rows(0).Item("kekkaKimarite") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).kekkaKimarite
                                                                    dt3.Rows(0).Item("kekkaAgari") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).kekkaAgari
                                                                    dt3.Rows(0).Item("kekkaHB") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).kekkaHB
                                                                    dt3.Rows(0).Item("kekkaSenshuJyokyo") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).kekkaSenshuJyokyo

                                                                    ' The tyo4m, tyo1y and taisenSeiseki columns are
                                                                    ' plain copies of the downloaded values, with no
                                                                    ' keep-if-empty check.
                                                                    dt3.Rows(0).Item("tyo4mKyosoTokuten") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mKyosoTokuten
                                                                    dt3.Rows(0).Item("tyo4mChaku1") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mChaku1
                                                                    dt3.Rows(0).Item("tyo4mChaku2") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mChaku2
                                                                    dt3.Rows(0).Item("tyo4mChaku3") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mChaku3
                                                                    dt3.Rows(0).Item("tyo4mChakugai") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mChakugai
                                                                    dt3.Rows(0).Item("tyo4mShoritsu") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mShoritsu
                                                                    dt3.Rows(0).Item("tyo4mRenritsu2") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mRenritsu2
                                                                    dt3.Rows(0).Item("tyo4mRenritsu3") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mRenritsu3
                                                                    dt3.Rows(0).Item("tyo4mNigeCnt") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mNigeCnt
                                                                    dt3.Rows(0).Item("tyo4mMakuriCnt") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mMakuriCnt
                                                                    dt3.Rows(0).Item("tyo4mSasiCnt") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mSasiCnt
                                                                    dt3.Rows(0).Item("tyo4mMarkCnt") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mMarkCnt
                                                                    dt3.Rows(0).Item("tyo4mKaisuS") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mKaisuS
                                                                    dt3.Rows(0).Item("tyo4mKaisuH") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mKaisuH
                                                                    dt3.Rows(0).Item("tyo4mKaisuB") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo4mKaisuB
                                                                    dt3.Rows(0).Item("tyo1yChaku1") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1yChaku1
                                                                    dt3.Rows(0).Item("tyo1yChaku2") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1yChaku2
                                                                    dt3.Rows(0).Item("tyo1yChaku3") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1yChaku3
                                                                    dt3.Rows(0).Item("tyo1yChakugai") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1yChakugai
                                                                    dt3.Rows(0).Item("tyo1yShoritsu") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1yShoritsu
                                                                    dt3.Rows(0).Item("tyo1yRenritsu2") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1yRenritsu2
                                                                    dt3.Rows(0).Item("tyo1yRenritsu3") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1yRenritsu3
                                                                    dt3.Rows(0).Item("tyo1yNigeCnt") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1yNigeCnt
                                                                    dt3.Rows(0).Item("tyo1yMakuriCnt") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1yMakuriCnt
                                                                    dt3.Rows(0).Item("tyo1ySasiCnt") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1ySasiCnt
                                                                    dt3.Rows(0).Item("tyo1yMarkCnt") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1yMarkCnt
                                                                    dt3.Rows(0).Item("tyo1yKaisuS") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1yKaisuS
                                                                    dt3.Rows(0).Item("tyo1yKaisuH") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1yKaisuH
                                                                    dt3.Rows(0).Item("tyo1yKaisuB") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).tyo1yKaisuB
                                                                    dt3.Rows(0).Item("taisenSeisekiSogo") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).taisenSeisekiSogo
                                                                    dt3.Rows(0).Item("taisenSeiseki1") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).taisenSeiseki1
                                                                    dt3.Rows(0).Item("taisenSeiseki2") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).taisenSeiseki2
                                                                    dt3.Rows(0).Item("taisenSeiseki3") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).taisenSeiseki3
                                                                    dt3.Rows(0).Item("taisenSeiseki4") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).taisenSeiseki4
                                                                    dt3.Rows(0).Item("taisenSeiseki5") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).taisenSeiseki5
                                                                    dt3.Rows(0).Item("taisenSeiseki6") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).taisenSeiseki6
                                                                    dt3.Rows(0).Item("taisenSeiseki7") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).taisenSeiseki7
                                                                    dt3.Rows(0).Item("taisenSeiseki8") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).taisenSeiseki8
                                                                    dt3.Rows(0).Item("taisenSeiseki9") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).taisenSeiseki9

                                                                    ' The konsetsu and zensetsu columns are copied the
                                                                    ' same way, one field per column, replacing the
                                                                    ' stored value on every reload.
                                                                    dt3.Rows(0).Item("konsetsu1Kekka") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).konsetsu1Kekka
                                                                    dt3.Rows(0).Item("konsetsu1BackTori") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).konsetsu1BackTori
                                                                    dt3.Rows(0).Item("konsetsu2Kekka") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).konsetsu2Kekka
                                                                    dt3.Rows(0).Item("konsetsu2BackTori") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).konsetsu2BackTori
                                                                    dt3.Rows(0).Item("konsetsu3Kekka") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).konsetsu3Kekka
                                                                    dt3.Rows(0).Item("konsetsu3BackTori") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).konsetsu3BackTori
                                                                    dt3.Rows(0).Item("konsetsu4Kekka") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).konsetsu4Kekka
                                                                    dt3.Rows(0).Item("konsetsu4BackTori") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).konsetsu4BackTori
                                                                    dt3.Rows(0).Item("zensetsukaisaiKbn") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).zensetsukaisaiKbn
                                                                    dt3.Rows(0).Item("zensetsuKaijyoNo") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).zensetsuKaijyoNo
                                                                    dt3.Rows(0).Item("zensetsuKaisaibiShonichi") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).zensetsuKaisaibiShonichi
                                                                    dt3.Rows(0).Item("zensetsuGrade") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).zensetsuGrade
                                                                    dt3.Rows(0).Item("zensetsu1Kekka") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).zensetsu1Kekka
                                                                    dt3.Rows(0).Item("zensetsu1BackTori") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).zensetsu1BackTori
                                                                    dt3.Rows(0).Item("zensetsu2Kekka") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).zensetsu2Kekka
                                                                    dt3.Rows(0).Item("zensetsu2BackTori") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).zensetsu2BackTori
                                                                    dt3.Rows(0).Item("zensetsu3Kekka") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).zensetsu3Kekka
                                                                    dt3.Rows(0).Item("zensetsu3BackTori") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).zensetsu3BackTori
                                                                    dt3.Rows(0).Item("zensetsu4Kekka") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).zensetsu4Kekka
                                                                    dt3.Rows(0).Item("zensetsu4BackTori") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).zensetsu4BackTori

                                                                    ' Same keep-if-empty rule as the race-level text
                                                                    ' fields.
                                                                    If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt3.Rows(0).Item("lineNarabiIchi")) = "" Then
                                                                        ' This rule checks the rider's own downloaded
                                                                        ' lineNarabiIchi, unlike senshuComment and yosoMark
                                                                        ' above, which look at the race's yosoinTeikyo.
                                                                        dt3.Rows(0).Item("lineNarabiIchi") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).lineNarabiIchi
                                                                    Else
                                                                        If pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).lineNarabiIchi <> "" Then
                                                                            dt3.Rows(0).Item("lineNarabiIchi") = pBangumiInfo(kaijyoCnt).raceInfo(raceCnt).RacerInfo(rcrCnt).lineNarabiIchi
                                                                        End If
                                                                    End If

                                                                    ' Each rider row is written before the loop moves to
                                                                    ' the next slot. The row belongs to the open
                                                                    ' transaction, so a failure on a later rider undoes
                                                                    ' it along with everything else.
                                                                    da3.Update(dt3)
                                                                End Using
                                                            End Using

                                                        End If
                                                    Next
                                                End If
                                            Next
                                        Next
                                    End Using
                                    ' Commits only after every venue, race and rider has been
                                    ' written.
                                    tran.Commit()
                                Catch ex As Exception
                                    ' Rollback runs only after TopMostBox.Show returns; until
                                    ' then the transaction and the mutex stay held.
                                    Call TopMostBox.Show(ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.None)
                                    ' The exception is not rethrown after the rollback, so
                                    ' ErrorModule never sees it and the method returns normally.
                                    tran.Rollback()
                                End Try
                            End Using
                        End Using
                    Catch ex As Exception
                        ' Rethrows to the outer handler; the Finally below still releases the
                        ' mutex first.
                        Throw
                    Finally
                        ' Released on every path, including a failure to open the connection or
                        ' start the transaction.
                        m.ReleaseMutex()
                    End Try
                End Using
            Finally
                ' The mutex Using sits inside this Try, so by the time the window is disposed here
                ' the mutex has already been released.
                f.Dispose()
            End Try
        Catch ex As Exception
            ' A failure outside the transaction block, such as building the progress window, ends
            ' here, and the method returns normally.
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
    '**********************************************************
    'オッズ情報取得  
    '**********************************************************
    Public Function GetOddsInfo(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, _
                ByVal pKachishiki As Integer, ByVal pSort As Integer) As KeirinCom.OddsCom.OddsStruct()
        ' Returns the odds for one bet type (pKachishiki 1..7) of one race, sorted by pSort.
        ' Entries start at index 1 and index 0 stays empty. Payout per entry and the refund flag
        ' are filled in only when the stored race is settled.
        Dim rtn() As KeirinCom.OddsCom.OddsStruct
        ' The starting value is a single empty slot at index 0. It is what gets sorted and
        ' returned when pKachishiki is outside 1..7, because no Case replaces it.
        Dim retOdds(0) As KeirinCom.OddsCom.OddsStruct

        ' The Try covers the database read, the parse and the sort. Failures go to ErrorModule,
        ' and the Finally below decides what the caller receives.
        Try

            Dim oddsInfo As String
            Dim sql As String = ""
            Dim cnt As Integer
            Dim pos As Integer
            Dim cnt2 As Integer
            Dim oddsDat As String = ""
            Dim oddsStr As String = ""
            Dim ary() As String
            Dim waku As Integer
            Dim cnt3 As Integer
            Dim ary2() As String
            ' henkan has indices 0 to 7. Index k holds the result text for bet type k, and index 0
            ' is never read.
            Dim henkan(7) As String
            ' The payout blocks below test for the exact text "1". Any other value, including "",
            ' leaves every payout at 0 and henkan at "0".
            Dim kakuteiFlg As String = ""

            ' Starting every entry at "" means that, when no race row matches, each InStr test
            ' below finds nothing and no payout is edited.
            For cnt = 1 To 7
                henkan(cnt) = ""
            Next

            ' sql is a plain String here, so the ToString call below returns the same text.
            sql = "SELECT * from RaceInfo WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo"
            Using cn As SQLiteConnection = DBManager.GetConnectDB()
                Using da As SQLiteDataAdapter = New SQLiteDataAdapter(sql.ToString, cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                    da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                    da.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                    Using dt As DataTable = New DataTable
                        da.Fill(dt)

                        ' The settled flag and payout texts are read only when exactly one
                        ' RaceInfo row matches. Otherwise kakuteiFlg stays "" and only odds are
                        ' returned.
                        If dt.Rows.Count = 1 Then
                            ' kakuteiFlg is read as text, so a stored numeric 1 counts only if
                            ' DBNull2Str turns it into "1".
                            kakuteiFlg = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("kakuteiFlg"))

                            ' kekka1 to kekka7 are the columns GetSaishin fills from result1 to
                            ' result7. henkan(k) therefore holds the result text for bet type k.
                            henkan(1) = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("kekka1"))
                            henkan(2) = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("kekka2"))
                            henkan(3) = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("kekka3"))
                            henkan(4) = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("kekka4"))
                            henkan(5) = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("kekka5"))
                            henkan(6) = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("kekka6"))
                            henkan(7) = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("kekka7"))

                        End If
                    End Using
                End Using
            End Using

            'odds_infoレコードを取得する
            oddsInfo = GetOddsMoji(pKaisaibi, pKaijyoNo, pRaceNo, pKachishiki)


            ' The odds string holds one five-character field per position, and position pos
            ' occupies characters (pos-1)*5+1 to pos*5. For example pos 3 is characters 11–15, and
            ' a field reading 00123 becomes odds 12.3 after the divide by 10. When oddsInfo is "",
            ' every Mid returns "", IsNumeric fails, and no entry is filled.
            Select Case pKachishiki

                ' Case 1 fills a 21-slot array placed by Get2WFPos. Its kaime is written with the
                ' smaller number first, because waku never drops below cnt.
                Case 1
                    '２車連単  
                    Dim odds(21) As KeirinCom.OddsCom.OddsStruct

                    ' waku starts at cnt, so each pair comes once with the lower number first, and
                    ' equal numbers are included. That gives 6×7/2 = 21 pairs when GetMaxWakuSu is
                    ' 6, matching the 21 slots. Get2WFPos must stay within 1..21.
                    For cnt = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxWakuSu
                        For waku = cnt To mKeirinInvestorPE.KeirinInfo.GetMaxWakuSu
                            'ポジション取得 
                            pos = mKeirinInvestorPE.KeirinInfo.Get2WFPos(cnt, waku)
                            ' Example: pos 1 reads characters 1–5, pos 2 reads 6–10 and pos 21
                            ' reads 101–105, so a complete string for this type is 105 characters
                            ' long.
                            cnt2 = (pos - 1) * 5 + 1
                            ' Mid returns "" rather than throwing when the start lies past the end
                            ' of the string. A short oddsInfo therefore leaves only the later
                            ' slots empty.
                            oddsStr = Mid(oddsInfo, cnt2, 5)
                            '8999,--**なども考えられる 
                            If IsNumeric(oddsStr) = True Then
                                ' A non-numeric field leaves this slot empty, and the compaction
                                ' below drops it.
                                With odds(pos)
                                    ' Example: cnt 2 and waku 5 give kaime "2=5", and a pair of
                                    ' equal numbers reads like "3=3".
                                    .kaime = cnt.ToString & "=" & waku.ToString
                                    ' The divide by 10 restores one decimal place: 00015 becomes
                                    ' 1.5 and 10000 becomes 1000.
                                    .odds = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsStr) / 10
                                    ' Each filled slot starts with no payout and henkan "0". The
                                    ' settled-race block below may then replace both.
                                    .haraimodoshiUnit = 0
                                    .henkan = "0"
                                End With
                            End If
                        Next
                    Next

                    ' Payout editing runs only when kakuteiFlg is "1". Text containing 未発売 leaves
                    ' the odds untouched. Refund words set every slot to 100 and henkan to "1", 特払
                    ' sets 70 and "1", and any other text is read as individual payouts.
                    If kakuteiFlg = "1" Then

                        '不成立、特払、返還の時は編集 
                        If InStr(1, henkan(1), "未発売", CompareMethod.Text) Then
                            '未発売のためなにもしない
                        Else
                            ' The refund words are tested before 特払, so text containing both is
                            ' treated as a refund. InStr returns a position, and any nonzero
                            ' position counts as True.
                            If InStr(1, henkan(1), "不成立", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(1), "未実施", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(1), "中止", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(1), "返還", CompareMethod.Text) Then
                                '不成立、未実施、　中止は返還 
                                'すべて返還のため一律１００円固定とする
                                For cnt = 1 To UBound(odds)
                                    ' This loop runs over every slot from index 1, including slots
                                    ' left empty above. Those still have kaime "", so the
                                    ' compaction drops them, and only combinations with odds keep
                                    ' the refund values.
                                    With odds(cnt)
                                        .haraimodoshiUnit = 100
                                        .henkan = "1"
                                    End With
                                Next

                            ElseIf InStr(1, henkan(1), "特払", CompareMethod.Text) Then
                                '特払い
                                '全て70円固定とする
                                For cnt = 1 To UBound(odds)
                                    With odds(cnt)
                                        ' As with refunds, every slot gets the same fixed amount.
                                        ' No individual payout text is read on this path.
                                        .haraimodoshiUnit = 70
                                        .henkan = "1"
                                    End With
                                Next

                            Else
                                ' Each "/" part has the form numbers:amount. The numbers are read
                                ' from characters 1 and 3 before the colon, so each must be a
                                ' single digit; "2=5:1230" gives the pair 2,5 and a payout of
                                ' 1230. A part with no colon makes ary2(1) throw, and the method
                                ' ends through the Catch.
                                ary = Split(henkan(1), "/")
                                ' The loop starts at 0 because Split returns a zero-based array,
                                ' unlike the odds arrays, which start at 1.
                                For cnt = 0 To UBound(ary)
                                    'まれに、"11":"買い目無し")がある 
                                    If InStr(1, ary(cnt), "無投票", CompareMethod.Text) Then
                                        ' Continue For skips only this part, and the parts after
                                        ' it are still read.
                                        Continue For
                                    End If

                                    ' ary2(0) holds the numbers and ary2(1) the amount. Text after
                                    ' a second colon would land in ary2(2) and is not read.
                                    ary2 = Split(ary(cnt), ":")
                                    ' A payout whose combination had no numeric odds lands on a
                                    ' slot with kaime "", so it is dropped with that slot.
                                    pos = mKeirinInvestorPE.KeirinInfo.Get2WFPos(Mid(ary2(0), 1, 1), Mid(ary2(0), 3, 1))

                                    With odds(pos)
                                        ' str2Int converts the amount. The With block writes into
                                        ' odds(pos) whether or not that slot received odds above.
                                        .haraimodoshiUnit = mKeirinInvestorPE.TypeChangeCom.str2Int(ary2(1))
                                        .henkan = "0"
                                    End With
                                Next
                            End If
                        End If
                    End If

                    'オッズがある件数をカウント 
                    cnt2 = 0
                    ' Counting first lets retOdds be sized exactly. With n filled slots it runs
                    ' 0..n, and slot 0 stays empty.
                    For cnt = 1 To UBound(odds)
                        ' cnt2 is reused here as a counter, after serving as the character offset
                        ' in the parse loop above.
                        If odds(cnt).kaime <> "" Then
                            cnt2 = cnt2 + 1
                        End If
                    Next

                    '有効なオッズ情報を返す
                    ReDim retOdds(cnt2)
                    ' Copies in position order, so entries stay in slot order until the sort at
                    ' the end.
                    cnt2 = 0
                    ' Example: 18 filled slots out of 21 give retOdds bounds of 0 to 18, and the
                    ' first filled slot lands in retOdds(1).
                    For cnt = 1 To UBound(odds)
                        If odds(cnt).kaime <> "" Then
                            cnt2 = cnt2 + 1
                            retOdds(cnt2) = odds(cnt)
                        End If
                    Next
                ' Case 2 walks ordered pairs of different numbers and writes kaime as first-second
                ' with "-". Each pair is placed in a 72-slot array by Get2RTPos.
                Case 2
                    '２車連複  
                    Dim odds(72) As KeirinCom.OddsCom.OddsStruct
                    ' Set as soon as one field is non-numeric, and only then is the array
                    ' compacted. With no such field the whole array is returned as it is. Bet
                    ' types 1 and 3 are always compacted.
                    Dim flg_kaime_100 = "0"

                    ' Ordered pairs of two different numbers give 9×8 = 72 when GetMaxKyosoSu is
                    ' 9, matching the 72 slots that Get2RTPos must stay within.
                    For cnt = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                        ' cnt2 is the inner loop variable in this case, so the character offset is
                        ' kept in cnt3 instead.
                        For cnt2 = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                            ' Skipping equal numbers leaves 8 partners for each first number when
                            ' GetMaxKyosoSu is 9.
                            If cnt = cnt2 Then
                                Continue For
                            End If
                            'ポジション取得:0
                            pos = mKeirinInvestorPE.KeirinInfo.Get2RTPos(cnt, cnt2)
                            cnt3 = (pos - 1) * 5 + 1
                            oddsStr = Mid(oddsInfo, cnt3, 5)
                            '8999,--**なども考えられる 
                            If IsNumeric(oddsStr) = True Then
                                With odds(pos)
                                    ' Example: cnt 4 and cnt2 7 give kaime "4-7", while 7 then 4
                                    ' produce a separate "7-4" entry at its own position.
                                    .kaime = cnt.ToString & "-" & cnt2.ToString
                                    .odds = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsStr) / 10
                                    .haraimodoshiUnit = 0
                                    .henkan = "0"
                                End With
                            Else
                                ' One non-numeric field is enough to set the flag, and nothing
                                ' sets it back to "0".
                                flg_kaime_100 = "1"
                                With odds(pos)
                                    '使用しないのポジションには値は入れない
                                    .kaime = ""
                                    .odds = 0
                                    .haraimodoshiUnit = 0
                                    .henkan = "0"
                                End With
                            End If
                        Next
                    Next

                    ' The settled-race handling below matches bet type 1, applied to henkan(2),
                    ' with positions from Get2RTPos.
                    If kakuteiFlg = "1" Then
                        '不成立、特払、返還の時は編集 
                        If InStr(1, henkan(2), "未発売", CompareMethod.Text) Then
                            '未発売のためなにもしない
                        Else
                            If InStr(1, henkan(2), "不成立", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(2), "未実施", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(2), "中止", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(2), "返還", CompareMethod.Text) Then
                                '不成立、未実施、　中止は返還 
                                'すべて返還のため一律１００円固定とする
                                For cnt = 1 To UBound(odds)
                                    With odds(cnt)
                                        .haraimodoshiUnit = 100
                                        .henkan = "1"
                                    End With
                                Next
                            ElseIf InStr(1, henkan(2), "特払", CompareMethod.Text) Then
                                '特払い
                                '全て70円固定とする
                                For cnt = 1 To UBound(odds)
                                    With odds(cnt)
                                        .haraimodoshiUnit = 70
                                        .henkan = "1"
                                    End With
                                Next
                            Else
                                ary = Split(henkan(2), "/")
                                For cnt = 0 To UBound(ary)
                                    'まれに、"11":"買い目無し")がある 
                                    If InStr(1, ary(cnt), "無投票", CompareMethod.Text) Then
                                        Continue For
                                    End If

                                    ary2 = Split(ary(cnt), ":")
                                    ' Same payout parsing as bet type 1, with positions from
                                    ' Get2RTPos.
                                    pos = mKeirinInvestorPE.KeirinInfo.Get2RTPos(Mid(ary2(0), 1, 1), Mid(ary2(0), 3, 1))

                                    With odds(pos)
                                        .haraimodoshiUnit = mKeirinInvestorPE.TypeChangeCom.str2Int(ary2(1))
                                        .henkan = "0"
                                    End With
                                Next
                            End If
                        End If
                    End If

                    ' Example: if 71 slots hold odds and one field was non-numeric, the flag is
                    ' "1" and retOdds runs from 0 to 71, with the empty slot dropped.
                    If flg_kaime_100 = "1" Then
                        'オッズがある件数をカウント 
                        cnt2 = 0
                        For cnt = 1 To UBound(odds)
                            If odds(cnt).kaime <> "" Then
                                cnt2 = cnt2 + 1
                            End If
                        Next

                        '有効なオッズ情報を返す
                        ReDim retOdds(cnt2)
                        cnt2 = 0
                        For cnt = 1 To UBound(odds)
                            If odds(cnt).kaime <> "" Then
                                cnt2 = cnt2 + 1
                                retOdds(cnt2) = odds(cnt)
                            End If
                        Next
                    Else
                        ' The full array is returned directly; slot 0 stays empty, the same as in
                        ' the compacted result.
                        retOdds = odds
                    End If
                ' Case 3 visits every ordered pair, including equal numbers, and places each one
                ' by Get2WTPos. Like bet type 1, it always compacts.
                Case 3

                    '２車単  
                    Dim odds(36) As KeirinCom.OddsCom.OddsStruct
                    ' Every ordered pair, equal numbers included, gives 6×6 = 36 when GetMaxWakuSu
                    ' is 6, matching the 36 slots.
                    For cnt = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxWakuSu
                        For cnt2 = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxWakuSu
                            ' Example: the pairs 2,5 and 5,2 are both visited. They get separate
                            ' positions and the kaime "2-5" and "5-2".
                            pos = mKeirinInvestorPE.KeirinInfo.Get2WTPos(cnt, cnt2)
                            cnt3 = (pos - 1) * 5 + 1
                            oddsStr = Mid(oddsInfo, cnt3, 5)
                            '8999,--**なども考えられる 
                            If IsNumeric(oddsStr) = True Then
                                With odds(pos)
                                    .kaime = cnt.ToString & "-" & cnt2.ToString
                                    .odds = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsStr) / 10
                                    .haraimodoshiUnit = 0
                                    .henkan = "0"
                                End With
                            End If
                        Next
                    Next

                    If kakuteiFlg = "1" Then
                        'kakuteiなら 
                        '不成立、特払、返還の時は編集 
                        If InStr(1, henkan(3), "未発売", CompareMethod.Text) Then
                            '未発売のためなにもしない
                        Else
                            If InStr(1, henkan(3), "不成立", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(3), "未実施", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(3), "中止", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(3), "返還", CompareMethod.Text) Then
                                '不成立、未実施、　中止は返還 
                                'すべて返還のため一律１００円固定とする
                                For cnt = 1 To UBound(odds)
                                    With odds(cnt)
                                        .haraimodoshiUnit = 100
                                        .henkan = "1"
                                    End With
                                Next
                            ElseIf InStr(1, henkan(3), "特払", CompareMethod.Text) Then
                                '特払い
                                '全て70円固定とする
                                For cnt = 1 To UBound(odds)
                                    With odds(cnt)
                                        .haraimodoshiUnit = 70
                                        .henkan = "1"
                                    End With
                                Next
                            Else
                                ary = Split(henkan(3), "/")
                                For cnt = 0 To UBound(ary)
                                    'まれに、"11":"買い目無し")がある 
                                    If InStr(1, ary(cnt), "無投票", CompareMethod.Text) Then
                                        Continue For
                                    End If

                                    ary2 = Split(ary(cnt), ":")
                                    ' The payout numbers go to Get2WTPos in the order they appear
                                    ' in the result text, so that order decides which slot
                                    ' receives the amount.
                                    pos = mKeirinInvestorPE.KeirinInfo.Get2WTPos(Mid(ary2(0), 1, 1), Mid(ary2(0), 3, 1))

                                    With odds(pos)
                                        .haraimodoshiUnit = mKeirinInvestorPE.TypeChangeCom.str2Int(ary2(1))
                                        .henkan = "0"
                                    End With
                                Next
                            End If
                        End If
                    End If

                    'オッズがある件数をカウント 
                    cnt2 = 0
                    For cnt = 1 To UBound(odds)
                        If odds(cnt).kaime <> "" Then
                            cnt2 = cnt2 + 1
                        End If
                    Next

                    '有効なオッズ情報を返す
                    ReDim retOdds(cnt2)
                    cnt2 = 0
                    For cnt = 1 To UBound(odds)
                        If odds(cnt).kaime <> "" Then
                            cnt2 = cnt2 + 1
                            retOdds(cnt2) = odds(cnt)
                        End If
                    Next
                ' Case 4 walks unordered pairs, writes kaime with "=", and places each by
                ' Get2RFPos in a 36-slot array. It compacts only when some field was non-numeric.
                Case 4
                    '３車連複 
                    Dim odds(36) As KeirinCom.OddsCom.OddsStruct
                    Dim flg_kaime_100 = "0"

                    For cnt = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                        ' cnt2 starts above cnt, so each unordered pair of different numbers comes
                        ' once. That gives 9×8/2 = 36 when GetMaxKyosoSu is 9.
                        For cnt2 = cnt + 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu

                            ' Example: the pair 1,2 is visited first and 8,9 last. The pair 2,1 is
                            ' never visited, because cnt2 starts above cnt.
                            pos = mKeirinInvestorPE.KeirinInfo.Get2RFPos(cnt, cnt2)
                            cnt3 = (pos - 1) * 5 + 1
                            oddsStr = Mid(oddsInfo, cnt3, 5)
                            '8999,--**なども考えられる 
                            If IsNumeric(oddsStr) = True Then
                                With odds(pos)
                                    ' Example: cnt 3 and cnt2 6 give kaime "3=6", with the smaller
                                    ' number always first.
                                    .kaime = cnt.ToString & "=" & cnt2.ToString
                                    .odds = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsStr) / 10
                                    .haraimodoshiUnit = 0
                                    .henkan = "0"
                                End With
                            Else
                                flg_kaime_100 = "1"
                                With odds(pos)
                                    .kaime = ""
                                    .odds = 0
                                    .haraimodoshiUnit = 0
                                    .henkan = "0"
                                End With
                            End If
                        Next
                    Next

                    If kakuteiFlg = "1" Then
                        '不成立、特払、返還の時は編集 
                        If InStr(1, henkan(4), "未発売", CompareMethod.Text) Then
                            '未発売のためなにもしない
                        Else
                            If InStr(1, henkan(4), "不成立", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(4), "未実施", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(4), "中止", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(4), "返還", CompareMethod.Text) Then
                                '不成立、未実施、　中止は返還 
                                'すべて返還のため一律１００円固定とする
                                For cnt = 1 To UBound(odds)
                                    With odds(cnt)
                                        .haraimodoshiUnit = 100
                                        .henkan = "1"
                                    End With
                                Next
                            ElseIf InStr(1, henkan(4), "特払", CompareMethod.Text) Then
                                '特払い
                                '全て70円固定とする
                                For cnt = 1 To UBound(odds)
                                    With odds(cnt)
                                        .haraimodoshiUnit = 70
                                        .henkan = "1"
                                    End With
                                Next
                            Else
                                ary = Split(henkan(4), "/")
                                For cnt = 0 To UBound(ary)
                                    'まれに、"11":"買い目無し")がある 
                                    If InStr(1, ary(cnt), "無投票", CompareMethod.Text) Then
                                        Continue For
                                    End If

                                    ary2 = Split(ary(cnt), ":")
                                    ' The payout digits go to Get2RFPos in the order written. The
                                    ' odds loop above only calls it with the smaller number first.
                                    pos = mKeirinInvestorPE.KeirinInfo.Get2RFPos(Mid(ary2(0), 1, 1), Mid(ary2(0), 3, 1))

                                    With odds(pos)
                                        .haraimodoshiUnit = mKeirinInvestorPE.TypeChangeCom.str2Int(ary2(1))
                                        .henkan = "0"
                                    End With
                                Next
                            End If
                        End If
                    End If

                    If flg_kaime_100 = "1" Then

                        'オッズがある件数をカウント 
                        cnt2 = 0
                        For cnt = 1 To UBound(odds)
                            If odds(cnt).kaime <> "" Then
                                cnt2 = cnt2 + 1
                            End If
                        Next

                        '有効なオッズ情報を返す
                        ReDim retOdds(cnt2)
                        cnt2 = 0
                        For cnt = 1 To UBound(odds)
                            If odds(cnt).kaime <> "" Then
                                cnt2 = cnt2 + 1
                                retOdds(cnt2) = odds(cnt)
                            End If
                        Next
                    Else
                        retOdds = odds
                    End If

                ' Case 5 has the same shape as bet type 4, using GetWidePos for positions and
                ' henkan(5) for results.
                Case 5
                    '３車ワイド 
                    Dim odds(36) As KeirinCom.OddsCom.OddsStruct
                    Dim flg_kaime_100 = "0"

                    ' The same 36 unordered pairs as bet type 4, placed by GetWidePos.
                    For cnt = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                        For cnt2 = cnt + 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                            ' Example: the pair 4,9 goes to the slot GetWidePos returns, and its
                            ' five characters start at (pos-1)*5+1 in the odds string.
                            pos = mKeirinInvestorPE.KeirinInfo.GetWidePos(cnt, cnt2)
                            cnt3 = (pos - 1) * 5 + 1
                            oddsStr = Mid(oddsInfo, cnt3, 5)
                            '8999,--**なども考えられる 
                            If IsNumeric(oddsStr) = True Then
                                With odds(pos)
                                    .kaime = cnt.ToString & "=" & cnt2.ToString
                                    .odds = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsStr) / 10
                                    .haraimodoshiUnit = 0
                                    .henkan = "0"
                                End With
                            Else
                                flg_kaime_100 = "1"
                                With odds(pos)
                                    '使用しないポジションは　0のまま

                                    .kaime = ""
                                    .odds = 0
                                    .haraimodoshiUnit = 0
                                    .henkan = "0"
                                End With
                            End If
                        Next
                    Next

                    If kakuteiFlg = "1" Then
                        '不成立、特払、返還の時は編集 
                        If InStr(1, henkan(5), "未発売", CompareMethod.Text) Then
                            '未発売のためなにもしない
                        Else
                            If InStr(1, henkan(5), "不成立", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(5), "未実施", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(5), "中止", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(5), "返還", CompareMethod.Text) Then
                                '不成立、未実施、　中止は返還 
                                'すべて返還のため一律１００円固定とする
                                For cnt = 1 To UBound(odds)
                                    With odds(cnt)
                                        .haraimodoshiUnit = 100
                                        .henkan = "1"
                                    End With
                                Next
                            ElseIf InStr(1, henkan(5), "特払", CompareMethod.Text) Then
                                '特払い
                                '全て70円固定とする
                                For cnt = 1 To UBound(odds)
                                    With odds(cnt)
                                        .haraimodoshiUnit = 70
                                        .henkan = "1"
                                    End With
                                Next
                            Else
                                ary = Split(henkan(5), "/")
                                For cnt = 0 To UBound(ary)
                                    'まれに、"11":"買い目無し")がある 
                                    If InStr(1, ary(cnt), "無投票", CompareMethod.Text) Then
                                        Continue For
                                    End If

                                    ary2 = Split(ary(cnt), ":")
                                    ' As in bet type 4, the two payout digits go to GetWidePos in
                                    ' the order they appear in the result text.
                                    pos = mKeirinInvestorPE.KeirinInfo.GetWidePos(Mid(ary2(0), 1, 1), Mid(ary2(0), 3, 1))

                                    With odds(pos)
                                        .haraimodoshiUnit = mKeirinInvestorPE.TypeChangeCom.str2Int(ary2(1))
                                        .henkan = "0"
                                    End With
                                Next
                            End If
                        End If
                    End If

                    If flg_kaime_100 = "1" Then
                        'オッズがある件数をカウント 
                        cnt2 = 0
                        For cnt = 1 To UBound(odds)
                            If odds(cnt).kaime <> "" Then
                                cnt2 = cnt2 + 1
                            End If
                        Next

                        '有効なオッズ情報を返す
                        ReDim retOdds(cnt2)
                        cnt2 = 0
                        For cnt = 1 To UBound(odds)
                            If odds(cnt).kaime <> "" Then
                                cnt2 = cnt2 + 1
                                retOdds(cnt2) = odds(cnt)
                            End If
                        Next
                    Else
                        retOdds = odds
                    End If

                ' Case 6 walks ordered triples of three different numbers. Kaime is written with
                ' "-", and each triple is placed by Get3RTPos in a 504-slot array.
                Case 6
                    '３車単  
                    Dim odds(504) As KeirinCom.OddsCom.OddsStruct
                    Dim flg_kaime_100 = "0"

                    ' Ordered triples of three different numbers give 9×8×7 = 504 when
                    ' GetMaxKyosoSu is 9, matching the 504 slots.
                    For cnt = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                        For cnt2 = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                            If cnt = cnt2 Then
                                Continue For
                            End If
                            For cnt3 = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                                ' Or evaluates both comparisons, and either match skips this third
                                ' number. The three numbers in a kaime built here therefore always
                                ' differ.
                                If cnt = cnt3 Or cnt2 = cnt3 Then
                                    Continue For
                                End If

                                ' Example: the triple 1,2,3 is visited first and 9,8,7 last, each
                                ' placed at the position Get3RTPos returns.
                                pos = mKeirinInvestorPE.KeirinInfo.Get3RTPos(cnt, cnt2, cnt3)
                                ' Same five-character layout. The last slot, 504, reads characters
                                ' 2516–2520, so a complete string for this type is 2520 characters
                                ' long.
                                oddsDat = Mid(oddsInfo, ((pos - 1) * 5) + 1, 5)

                                ' The field is held in oddsDat rather than oddsStr here, but the
                                ' numeric test and conversion are the same as in the pair cases.
                                If IsNumeric(oddsDat) = True Then
                                    With odds(pos)
                                        ' Example: cnt 5, cnt2 1 and cnt3 8 give kaime "5-1-8",
                                        ' which is a different entry from "1-5-8".
                                        .kaime = cnt.ToString & "-" & cnt2.ToString & "-" & cnt3.ToString
                                        .odds = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsDat) / 10
                                        .haraimodoshiUnit = 0
                                        .henkan = "0"
                                    End With
                                Else
                                    flg_kaime_100 = "1"
                                    With odds(pos)
                                        'このパターンは使用しない。値なし
                                        .kaime = ""
                                        .odds = 0
                                        .haraimodoshiUnit = 0
                                        .henkan = "0"
                                    End With
                                End If
                            Next
                        Next
                    Next

                    If kakuteiFlg = "1" Then
                        '不成立、特払、返還の時は編集 
                        If InStr(1, henkan(6), "未発売", CompareMethod.Text) Then
                            '未発売のためなにもしない
                        Else
                            If InStr(1, henkan(6), "不成立", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(6), "未実施", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(6), "中止", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(6), "返還", CompareMethod.Text) Then
                                '不成立、未実施、　中止は返還 
                                'すべて返還のため一律１００円固定とする
                                For cnt = 1 To UBound(odds)
                                    With odds(cnt)
                                        .haraimodoshiUnit = 100
                                        .henkan = "1"
                                    End With
                                Next
                            ElseIf InStr(1, henkan(6), "特払", CompareMethod.Text) Then
                                '特払い
                                '全て70円固定とする
                                For cnt = 1 To UBound(odds)
                                    With odds(cnt)
                                        .haraimodoshiUnit = 70
                                        .henkan = "1"
                                    End With
                                Next
                            Else
                                ' Example: "1-2-3:12340/1-3-2:5600" gives two parts. The second
                                ' reads the numbers 1, 3 and 2 and a payout of 5600.
                                ary = Split(henkan(6), "/")
                                For cnt = 0 To UBound(ary)
                                    'まれに、"11":"買い目無し")がある 
                                    If InStr(1, ary(cnt), "無投票", CompareMethod.Text) Then
                                        Continue For
                                    End If

                                    ary2 = Split(ary(cnt), ":")
                                    ' Triples are read from characters 1, 3 and 5 before the
                                    ' colon, so each number must be a single digit.
                                    pos = mKeirinInvestorPE.KeirinInfo.Get3RTPos(Mid(ary2(0), 1, 1), Mid(ary2(0), 3, 1), Mid(ary2(0), 5, 1))

                                    With odds(pos)
                                        .haraimodoshiUnit = mKeirinInvestorPE.TypeChangeCom.str2Int(ary2(1))
                                        .henkan = "0"
                                    End With
                                Next
                            End If
                        End If
                    End If

                    If flg_kaime_100 = "1" Then

                        'オッズがある件数をカウント 
                        cnt2 = 0
                        For cnt = 1 To UBound(odds)
                            If odds(cnt).kaime <> "" Then
                                cnt2 = cnt2 + 1
                            End If
                        Next

                        '有効なオッズ情報を返す
                        ReDim retOdds(cnt2)
                        cnt2 = 0
                        For cnt = 1 To UBound(odds)
                            If odds(cnt).kaime <> "" Then
                                cnt2 = cnt2 + 1
                                retOdds(cnt2) = odds(cnt)
                            End If
                        Next
                    Else
                        retOdds = odds
                    End If
                ' Case 7 walks each triple once in ascending order. Kaime is written with "=", and
                ' each triple is placed by Get3RFPos in an 84-slot array.
                Case 7
                    '３車複  
                    Dim odds(84) As KeirinCom.OddsCom.OddsStruct
                    Dim flg_kaime_100 = "0"

                    ' Each triple comes once in ascending order, giving 9×8×7/6 = 84 when
                    ' GetMaxKyosoSu is 9.
                    For cnt = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                        For cnt2 = cnt + 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                            For cnt3 = cnt2 + 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                                ' Example: the triple 2,4,7 is the only order of those three
                                ' numbers that the loops visit, so its slot receives the odds
                                ' once.
                                pos = mKeirinInvestorPE.KeirinInfo.Get3RFPos(cnt, cnt2, cnt3)
                                oddsDat = Mid(oddsInfo, ((pos - 1) * 5) + 1, 5)

                                If IsNumeric(oddsDat) = True Then
                                    With odds(pos)
                                        ' Example: cnt 2, cnt2 4 and cnt3 7 give kaime "2=4=7".
                                        .kaime = cnt.ToString & "=" & cnt2.ToString & "=" & cnt3.ToString
                                        .odds = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsDat) / 10
                                        .haraimodoshiUnit = 0
                                        .henkan = "0"
                                    End With
                                Else
                                    flg_kaime_100 = "1"
                                    With odds(pos)
                                        '未使用ポジションは値なし
                                        .kaime = ""
                                        .odds = 0
                                        .haraimodoshiUnit = 0
                                        .henkan = "0"
                                    End With
                                End If
                            Next
                        Next
                    Next

                    If kakuteiFlg = "1" Then
                        '不成立、特払、返還の時は編集 
                        If InStr(1, henkan(7), "未発売", CompareMethod.Text) Then
                            '未発売のためなにもしない
                        Else
                            If InStr(1, henkan(7), "不成立", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(7), "未実施", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(7), "中止", CompareMethod.Text) _
                                    OrElse InStr(1, henkan(7), "返還", CompareMethod.Text) Then
                                '不成立、未実施、　中止は返還 
                                'すべて返還のため一律１００円固定とする
                                For cnt = 1 To UBound(odds)
                                    With odds(cnt)
                                        .haraimodoshiUnit = 100
                                        .henkan = "1"
                                    End With
                                Next
                            ElseIf InStr(1, henkan(7), "特払", CompareMethod.Text) Then
                                '特払い
                                '全て70円固定とする
                                For cnt = 1 To UBound(odds)
                                    With odds(cnt)
                                        .haraimodoshiUnit = 70
                                        .henkan = "1"
                                    End With
                                Next
                            Else
                                ary = Split(henkan(7), "/")
                                For cnt = 0 To UBound(ary)
                                    'まれに、"11":"買い目無し")がある 
                                    If InStr(1, ary(cnt), "無投票", CompareMethod.Text) Then
                                        Continue For
                                    End If

                                    ary2 = Split(ary(cnt), ":")
                                    ' The three payout digits are read from characters 1, 3 and 5
                                    ' and go to Get3RFPos in the order written.
                                    pos = mKeirinInvestorPE.KeirinInfo.Get3RFPos(Mid(ary2(0), 1, 1), Mid(ary2(0), 3, 1), Mid(ary2(0), 5, 1))

                                    With odds(pos)
                                        .haraimodoshiUnit = mKeirinInvestorPE.TypeChangeCom.str2Int(ary2(1))
                                        .henkan = "0"
                                    End With
                                Next
                            End If
                        End If
                    End If

                    If flg_kaime_100 = "1" Then

                        'オッズがある件数をカウント 
                        cnt2 = 0
                        For cnt = 1 To UBound(odds)
                            If odds(cnt).kaime <> "" Then
                                cnt2 = cnt2 + 1
                            End If
                        Next

                        '有効なオッズ情報を返す
                        ReDim retOdds(cnt2)
                        cnt2 = 0
                        For cnt = 1 To UBound(odds)
                            If odds(cnt).kaime <> "" Then
                                cnt2 = cnt2 + 1
                                retOdds(cnt2) = odds(cnt)
                            End If
                        Next
                    Else
                        retOdds = odds
                    End If

            End Select

            ' Every path is sorted, including the single empty slot returned for an unknown bet
            ' type.
            retOdds = mKeirinInvestorPE.OddsCom.GetSortOdds(pSort, retOdds)
        Catch ex As Exception
            ' After ErrorModule runs, the Finally still copies retOdds, so the caller gets an
            ' array back rather than an exception.
            Call ErrorModule.ExceptionProcess(ex)

        Finally
            ' rtn takes whatever retOdds holds when the Try ends. After an exception that is the
            ' partly built, unsorted array, or the single empty slot.
            rtn = retOdds
        End Try
        ' Callers read entries from index 1. Index 0 carries no combination in any of the paths
        ' above.
        Return rtn
    End Function
    '**********************************************************
    'オッズ情報をDBから読み込む
    '**********************************************************
    Public Function GetOddsMoji(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByVal pKachishiki As Integer) As String
        ' Returns the stored odds string for one bet type, or "" when no single race row matches
        ' or the query fails.
        Dim rtn As String = ""
        ' A failure anywhere in this block leaves rtn at "", the same value returned when no row
        ' matches.
        Try

            Dim sql As New System.Text.StringBuilder("")

            ' Clear on a freshly built, empty builder leaves nothing to remove.
            sql.Clear()
            ' Only one column is selected, the stored odds string for the requested bet type.
            sql.Append("SELECT odds")
            ' The column name, odds1Saishin to odds7Saishin, is built from the integer. A value
            ' outside 1..7 names a column that does not exist, so the query fails, ErrorModule is
            ' called and "" is returned.
            sql.Append(pKachishiki.ToString)
            ' Example: pKachishiki 6 gives "SELECT odds6Saishin FROM RaceInfo WHERE
            ' kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo".
            sql.Append("Saishin FROM RaceInfo WHERE kaisaibi=@kaisaibi")
            sql.Append(" AND kaijyoNo=@kaijyoNo")
            sql.Append(" AND raceNo=@raceNo")

            '----- 区間指定 -----
            Using cn As SQLiteConnection = DBManager.GetConnectDB()
                Using da As SQLiteDataAdapter = New SQLiteDataAdapter(sql.ToString, cn)
                    ' The date, venue and race number are bound as given, so they must match the
                    ' stored key text exactly.
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                    da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                    da.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                    Using dt As DataTable = New DataTable
                        da.Fill(dt)

                        ' Zero matching rows, or more than one, leaves rtn at "". GetOddsInfo then
                        ' finds no numeric fields and returns no odds.
                        If dt.Rows.Count = 1 Then
                            ' The column is read back by the same computed name that the SELECT
                            ' used.
                            rtn = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("odds" & pKachishiki.ToString & "Saishin"))
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Call ErrorModule.ExceptionProcess(ex)
        End Try
        ' The string is returned unparsed. GetOddsInfo and GetOddsValue split it into
        ' five-character fields.
        Return rtn
    End Function
    '**********************************************************
    '指定した買い目のオッズを取得する
    '**********************************************************
    Public Function GetOddsValue(ByVal pKachishiki As Integer, ByVal pKaime As String, ByVal pOddsMoji As String) As Decimal
        ' Looks up the odds of one combination in a string from GetOddsMoji. Returns 0 when the
        ' field is not numeric, the bet type is outside 1..7, or pKaime cannot be read.
        Dim rtn As Decimal
        ' Every failure, from a bad kaime character to an out-of-range position, ends in the Catch
        ' with rtn left at its default of 0.
        Try

            Dim pos As Integer
            Dim cnt2 As Integer
            Dim oddsDat As String = ""
            Dim waku1 As Integer
            Dim waku2 As Integer
            Dim waku3 As Integer

            ' There is no Case Else, so a pKachishiki outside 1..7 leaves rtn at the Decimal
            ' default of 0.
            Select Case pKachishiki

                ' Each case has the same four steps: read the numbers from pKaime, get a position
                ' from the KeirinInfo helper for that bet type, cut five characters, and divide by
                ' 10.
                Case 1
                    ' pKaime carries one-digit numbers at characters 1, 3 and, for three-number
                    ' types, 5, as in "3-1-7". CInt of a non-digit or of "" throws, and the Catch
                    ' leaves the result at 0.
                    waku1 = CInt(Mid(pKaime, 1, 1))
                    waku2 = CInt(Mid(pKaime, 3, 1))

                    ' Example: kaime "2=5" gives waku1 2 and waku2 5. Get2WFPos receives them in
                    ' that order, so the smaller number should come first to match the slot
                    ' GetOddsInfo filled.
                    pos = mKeirinInvestorPE.KeirinInfo.Get2WFPos(waku1, waku2)
                    ' Same layout as GetOddsInfo. Position 10 starts at character 46, and the five
                    ' characters there are divided by 10.
                    cnt2 = (pos - 1) * 5 + 1
                    ' A pOddsMoji shorter than the position needs makes Mid return "" or a short
                    ' string. IsNumeric then decides between the value and 0.
                    oddsDat = Mid(pOddsMoji, cnt2, 5)
                    If IsNumeric(oddsDat) Then
                        rtn = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsDat) / 10
                    Else
                        ' 0 is also the result for fields holding non-numeric markers, so a
                        ' combination with no odds cannot be told apart from a failed lookup.
                        rtn = 0
                    End If
                Case 2

                    waku1 = CInt(Mid(pKaime, 1, 1))
                    waku2 = CInt(Mid(pKaime, 3, 1))

                    ' Bet type 2 uses Get2RTPos, so "4-7" and "7-4" read different fields.
                    pos = mKeirinInvestorPE.KeirinInfo.Get2RTPos(waku1, waku2)
                    cnt2 = (pos - 1) * 5 + 1
                    oddsDat = Mid(pOddsMoji, cnt2, 5)
                    If IsNumeric(oddsDat) Then
                        rtn = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsDat) / 10
                    Else
                        rtn = 0
                    End If

                Case 3

                    waku1 = CInt(Mid(pKaime, 1, 1))
                    waku2 = CInt(Mid(pKaime, 3, 1))

                    ' Bet type 3 uses Get2WTPos, which also accepts two equal numbers such as
                    ' "3-3".
                    pos = mKeirinInvestorPE.KeirinInfo.Get2WTPos(waku1, waku2)
                    cnt2 = (pos - 1) * 5 + 1
                    oddsDat = Mid(pOddsMoji, cnt2, 5)
                    If IsNumeric(oddsDat) Then
                        rtn = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsDat) / 10
                    Else
                        rtn = 0
                    End If
                Case 4
                    waku1 = CInt(Mid(pKaime, 1, 1))
                    waku2 = CInt(Mid(pKaime, 3, 1))

                    ' Bet type 4 passes the two numbers to Get2RFPos in the order written in
                    ' pKaime.
                    pos = mKeirinInvestorPE.KeirinInfo.Get2RFPos(waku1, waku2)
                    cnt2 = (pos - 1) * 5 + 1
                    oddsDat = Mid(pOddsMoji, cnt2, 5)
                    If IsNumeric(oddsDat) Then
                        rtn = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsDat) / 10
                    Else
                        rtn = 0
                    End If

                Case 5

                    waku1 = CInt(Mid(pKaime, 1, 1))
                    waku2 = CInt(Mid(pKaime, 3, 1))

                    ' Bet type 5 reads the same two characters and places them with GetWidePos.
                    pos = mKeirinInvestorPE.KeirinInfo.GetWidePos(waku1, waku2)
                    cnt2 = (pos - 1) * 5 + 1
                    oddsDat = Mid(pOddsMoji, cnt2, 5)
                    If IsNumeric(oddsDat) Then
                        rtn = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsDat) / 10
                    Else
                        rtn = 0
                    End If

                Case 6

                    waku1 = CInt(Mid(pKaime, 1, 1))
                    waku2 = CInt(Mid(pKaime, 3, 1))
                    ' The third number is read only for bet types 6 and 7, so a two-number kaime
                    ' makes this CInt fail on "" and return 0.
                    waku3 = CInt(Mid(pKaime, 5, 1))

                    pos = mKeirinInvestorPE.KeirinInfo.Get3RTPos(waku1, waku2, waku3)
                    cnt2 = (pos - 1) * 5 + 1
                    oddsDat = Mid(pOddsMoji, cnt2, 5)
                    If IsNumeric(oddsDat) Then
                        rtn = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsDat) / 10
                    Else
                        rtn = 0
                    End If

                Case 7

                    waku1 = CInt(Mid(pKaime, 1, 1))
                    waku2 = CInt(Mid(pKaime, 3, 1))
                    waku3 = CInt(Mid(pKaime, 5, 1))

                    ' Bet type 7 passes the three numbers to Get3RFPos in the order written, so
                    ' ascending order matches the slots GetOddsInfo fills.
                    pos = mKeirinInvestorPE.KeirinInfo.Get3RFPos(waku1, waku2, waku3)
                    cnt2 = (pos - 1) * 5 + 1
                    oddsDat = Mid(pOddsMoji, cnt2, 5)
                    If IsNumeric(oddsDat) Then
                        rtn = mKeirinInvestorPE.TypeChangeCom.str2Dec(oddsDat) / 10
                    Else
                        rtn = 0
                    End If

            End Select

        Catch ex As Exception
            ' The exception is passed to ErrorModule, and the function still returns rtn, which is
            ' 0 unless a case had already set a value.
            Call ErrorModule.ExceptionProcess(ex)
        End Try
        ' Callers receive a Decimal with one decimal place of meaning, for example 12.3 from a
        ' field reading 00123.
        Return rtn
    End Function
    '**********************************************************
    '最新の出走表をネットから取得し
    'データベースに取り込む
    '**********************************************************
    Public Sub GetSaishin(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByVal pEncPrmR As String)
        ' Downloads the latest card, odds and result for one race and writes them to RaceInfo and
        ' RacerInfo under the update mutex. Network and service-response errors only increase
        ' GetSaishinTsushinErrCnt; any other error goes to ErrorModule. Nothing is rethrown to the
        ' caller.
        Try
            ' One StringBuilder is reused for the RaceInfo query and each RacerInfo query, cleared
            ' before each use.
            Dim sql As New System.Text.StringBuilder("")

            ' One KeirinJPDataAccess instance serves every download in this call, including the
            ' key lookups when pEncPrmR is empty.
            Dim kd As New KeirinJPDataAccess(mKeirinInvestorPE.APP_TITLE)
            Dim raceData As KeirinJPDataAccess.RaceInfoStruct
            Dim oddsData As KeirinJPDataAccess.OddsDataStruct
            Dim resultData As KeirinJPDataAccess.ResultDataStruct

            ' cnt indexes rider slots in both RacerInfo loops below, starting at 1 each time.
            Dim cnt As Integer

            ' With no race key given, it is derived from the date and venue first, then from the
            ' race number. pEncPrmR is ByVal, so the caller's value does not change.
            If pEncPrmR = "" Then

                Dim encK As String

                ' The first lookup uses only the date and venue. Its result then feeds the
                ' race-level lookup below.
                encK = kd.GetEncPrmK(pKaisaibi, pKaijyoNo)

                Dim encR As String

                ' GetEncPrmR combines the venue-level key with the race number to produce the key
                ' that the three downloads use.
                encR = kd.GetEncPrmR(encK, pRaceNo)

                pEncPrmR = encR
            End If

            '出走表情報の設定
            raceData = kd.GetRaceInfoData(pEncPrmR)

            'odds情報を設定
            oddsData = kd.GetOddsData(pEncPrmR)

            '既に結果の情報が取得できていれば設定
            resultData = kd.GetResultData(pEncPrmR)

            ' All three downloads finish before the mutex is taken, so other writers are not
            ' blocked during network calls. A failed download leaves the database untouched.
            Using m As New System.Threading.Mutex(False, mKeirinInvestorPE.APP_NAME & "UPDATE")
                Try
                    ' This is the same mutex name BangumiInfoRecord waits on, so a single-race
                    ' refresh waits here while a full program reload is writing.
                    m.WaitOne()

                    '-------------------------------------
                    '情報取得可否でのDB取込処理
                    '-------------------------------------
                    '----- 区間指定 -----
                    Using cn As SQLiteConnection = DBManager.GetConnectDB()

                        '----- SQL文の設定 -----
                        sql.Clear()
                        ' The RaceInfo row is found by the same date, venue and race key that
                        ' BangumiInfoRecord writes.
                        sql.Append("SELECT * FROM RaceInfo WHERE kaisaibi=@kaisaibi")
                        sql.Append(" AND kaijyoNo=@kaijyoNo")
                        sql.Append(" AND raceNo=@raceNo")

                        ' Fill and Update both run on cn with no transaction, so each Update is
                        ' saved as soon as it finishes.
                        Using da As SQLiteDataAdapter = New SQLiteDataAdapter(sql.ToString, cn)
                            da.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                            da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                            ' pRaceNo is bound as given, so it must use the same stored form as
                            ' the key, such as two digits, for an existing row to be found.
                            da.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                            Using dt As DataTable = New DataTable
                                da.Fill(dt)

                                ' Updating an existing row keeps the stored odds strings for types
                                ' that have no fresh data. Otherwise a new row keyed by date,
                                ' venue and race is inserted.
                                If dt.Rows.Count = 1 Then
                                    ' An existing row takes the update path, so raceName,
                                    ' shussoTime and the other program columns written by
                                    ' BangumiInfoRecord stay as they are.
                                    da.UpdateCommand = DBManager.GetSqlUpdateCmd(cn, DBManager.TABLE_RACEINFO, DBManager.COL_RACEINFO)
                                Else
                                    ' A new row created on this path gets only the keys and the
                                    ' columns set below. Program columns such as raceName and
                                    ' shussoTime are not assigned here.
                                    da.InsertCommand = DBManager.GetSqlInsertCmd(cn, DBManager.TABLE_RACEINFO, DBManager.COL_RACEINFO)
                                    dt.Rows.Add()
                                    dt.Rows(0).Item("kaisaibi") = pKaisaibi
                                    dt.Rows(0).Item("kaijyoNo") = pKaijyoNo
                                    dt.Rows(0).Item("raceNo") = pRaceNo
                                End If

                                ' The times are reset to "0000" first and overwritten below only
                                ' for bet types whose download carried an update time. A type
                                ' without one keeps its stored odds string and vote count but
                                ' shows time "0000".
                                dt.Rows(0).Item("odds1SaishinTime") = "0000"
                                dt.Rows(0).Item("odds2SaishinTime") = "0000"
                                dt.Rows(0).Item("odds3SaishinTime") = "0000"
                                dt.Rows(0).Item("odds4SaishinTime") = "0000"
                                dt.Rows(0).Item("odds5SaishinTime") = "0000"
                                dt.Rows(0).Item("odds6SaishinTime") = "0000"
                                dt.Rows(0).Item("odds7SaishinTime") = "0000"

                                For j As Integer = 1 To 7
                                    ' hatsubaiFlg1 to hatsubaiFlg7 take raceData.hatubaiFlg(1..7)
                                    ' on every refresh, so the array needs an upper bound of at
                                    ' least 7.
                                    dt.Rows(0).Item("hatsubaiFlg" & j.ToString) = raceData.hatubaiFlg(j)
                                Next

                                ' A non-empty stored value survives an empty download. An empty
                                ' stored value is always replaced, even by another empty one.
                                If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("yosoinTeikyo")) = "" Then
                                    ' Example: stored "A" with downloaded "" keeps "A", while
                                    ' stored "A" with downloaded "B" gives "B". The other five
                                    ' fields in this run follow the same pattern.
                                    dt.Rows(0).Item("yosoinTeikyo") = raceData.yosoinTeikyo
                                Else
                                    If raceData.yosoinTeikyo <> "" Then
                                        dt.Rows(0).Item("yosoinTeikyo") = raceData.yosoinTeikyo
                                    End If
                                End If
                                If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("senComTeikyo")) = "" Then
                                    dt.Rows(0).Item("senComTeikyo") = raceData.senComTeikyo
                                Else
                                    If raceData.senComTeikyo <> "" Then
                                        dt.Rows(0).Item("senComTeikyo") = raceData.senComTeikyo
                                    End If
                                End If
                                If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("lineKeitai")) = "" Then
                                    dt.Rows(0).Item("lineKeitai") = raceData.lineKeitai
                                Else
                                    If raceData.lineKeitai <> "" Then
                                        dt.Rows(0).Item("lineKeitai") = raceData.lineKeitai
                                    End If
                                End If
                                If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("lineTeikyo")) = "" Then
                                    dt.Rows(0).Item("lineTeikyo") = raceData.lineTeikyo
                                Else
                                    If raceData.lineTeikyo <> "" Then
                                        dt.Rows(0).Item("lineTeikyo") = raceData.lineTeikyo
                                    End If
                                End If
                                If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("yosoKaimeTeikyo")) = "" Then
                                    dt.Rows(0).Item("yosoKaimeTeikyo") = raceData.yosoKaimeTeikyo
                                Else
                                    If raceData.yosoKaimeTeikyo <> "" Then
                                        dt.Rows(0).Item("yosoKaimeTeikyo") = raceData.yosoKaimeTeikyo
                                    End If
                                End If
                                If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(0).Item("yosoKaime")) = "" Then
                                    dt.Rows(0).Item("yosoKaime") = raceData.yosoKaime
                                Else
                                    If raceData.yosoKaime <> "" Then
                                        dt.Rows(0).Item("yosoKaime") = raceData.yosoKaime
                                    End If
                                End If

                                'odds情報が取得できた場合は更新
                                If oddsData.odds1UpdTime <> "" Then
                                    ' An empty update time means no odds came for this type, so
                                    ' its stored odds string and vote count are left as they were.
                                    dt.Rows(0).Item("odds1SaishinTime") = oddsData.odds1UpdTime
                                    ' The vote count and odds string change only together with the
                                    ' update time. All three always come from the same download.
                                    dt.Rows(0).Item("hatsubaiHyosu1") = oddsData.vote1
                                    dt.Rows(0).Item("odds1Saishin") = oddsData.odds1
                                End If

                                If oddsData.odds2UpdTime <> "" Then
                                    dt.Rows(0).Item("odds2SaishinTime") = oddsData.odds2UpdTime
                                    dt.Rows(0).Item("hatsubaiHyosu2") = oddsData.vote2
                                    dt.Rows(0).Item("odds2Saishin") = oddsData.odds2
                                End If

                                If oddsData.odds3UpdTime <> "" Then
                                    dt.Rows(0).Item("odds3SaishinTime") = oddsData.odds3UpdTime
                                    dt.Rows(0).Item("hatsubaiHyosu3") = oddsData.vote3
                                    dt.Rows(0).Item("odds3Saishin") = oddsData.odds3
                                End If

                                If oddsData.odds4UpdTime <> "" Then
                                    dt.Rows(0).Item("odds4SaishinTime") = oddsData.odds4UpdTime
                                    dt.Rows(0).Item("hatsubaiHyosu4") = oddsData.vote4
                                    dt.Rows(0).Item("odds4Saishin") = oddsData.odds4
                                End If

                                If oddsData.odds5UpdTime <> "" Then
                                    dt.Rows(0).Item("odds5SaishinTime") = oddsData.odds5UpdTime
                                    dt.Rows(0).Item("hatsubaiHyosu5") = oddsData.vote5
                                    dt.Rows(0).Item("odds5Saishin") = oddsData.odds5
                                End If

                                If oddsData.odds6UpdTime <> "" Then
                                    dt.Rows(0).Item("odds6SaishinTime") = oddsData.odds6UpdTime
                                    dt.Rows(0).Item("hatsubaiHyosu6") = oddsData.vote6
                                    dt.Rows(0).Item("odds6Saishin") = oddsData.odds6
                                End If

                                If oddsData.odds7UpdTime <> "" Then
                                    dt.Rows(0).Item("odds7SaishinTime") = oddsData.odds7UpdTime
                                    dt.Rows(0).Item("hatsubaiHyosu7") = oddsData.vote7
                                    dt.Rows(0).Item("odds7Saishin") = oddsData.odds7
                                End If

                                ' The result columns are always overwritten with the downloaded
                                ' values, whether empty or not.
                                dt.Rows(0).Item("kakuteiFlg") = resultData.kakuteiFlg
                                ' chushiFlg is replaced here with the downloaded value, undoing
                                ' the "0" that a program reload sets.
                                dt.Rows(0).Item("chushiFlg") = resultData.chushiFlg
                                dt.Rows(0).Item("kekka1") = resultData.result1
                                dt.Rows(0).Item("kekka2") = resultData.result2
                                dt.Rows(0).Item("kekka3") = resultData.result3
                                dt.Rows(0).Item("kekka4") = resultData.result4
                                dt.Rows(0).Item("kekka5") = resultData.result5
                                dt.Rows(0).Item("kekka6") = resultData.result6
                                ' These kekka1 to kekka7 values are what GetOddsInfo later reads
                                ' as henkan(1) to henkan(7) to fill payouts.
                                dt.Rows(0).Item("kekka7") = resultData.result7

                                ' GetSaishin uses no transaction. This row is already saved if a
                                ' later rider update fails.
                                da.Update(dt)
                            End Using
                        End Using

                        '*************************************************************************************
                        'RacerInfo更新
                        '*************************************************************************************
                        For cnt = 1 To UBound(resultData.RacerInfo)
                            ' Result rows are written first and set only the kekka columns. The
                            ' race-card loop below updates the same rows without touching those
                            ' columns, so it cannot overwrite a result. Index 0 and slots whose
                            ' shaban is 0 are skipped.
                            If resultData.RacerInfo(cnt).shaban Then

                                ' The query is rebuilt for every rider slot because sql is shared
                                ' with the race-card loop below.
                                sql.Clear()
                                sql.Append("SELECT * FROM RacerInfo WHERE kaisaibi=@kaisaibi")
                                sql.Append(" AND kaijyoNo=@kaijyoNo")
                                sql.Append(" AND raceNo=@raceNo")
                                sql.Append(" AND shaban=@shaban")


                                ' Each rider gets its own adapter and table, so the UpdateCommand
                                ' or InsertCommand chosen below applies to that rider only.
                                Using da2 As SQLiteDataAdapter = New SQLiteDataAdapter(sql.ToString, cn)
                                    da2.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                                    da2.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                                    da2.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                                    ' shaban is bound as its ToString text for the lookup, as in
                                    ' BangumiInfoRecord.
                                    da2.SelectCommand.Parameters.AddWithValue("@shaban", resultData.RacerInfo(cnt).shaban.ToString)
                                    Using dt2 As DataTable = New DataTable
                                        da2.Fill(dt2)

                                        If dt2.Rows.Count = 1 Then
                                            da2.UpdateCommand = DBManager.GetSqlUpdateCmd(cn, DBManager.TABLE_RACERINFO, DBManager.COL_RACERINFO)
                                        Else
                                            ' A rider present in the result but not yet stored is
                                            ' created here with the keys and the five result
                                            ' columns only.
                                            da2.InsertCommand = DBManager.GetSqlInsertCmd(cn, DBManager.TABLE_RACERINFO, DBManager.COL_RACERINFO)
                                            dt2.Rows.Add()
                                            dt2.Rows(0).Item("kaisaibi") = pKaisaibi
                                            dt2.Rows(0).Item("kaijyoNo") = pKaijyoNo
                                            dt2.Rows(0).Item("raceNo") = pRaceNo
                                            dt2.Rows(0).Item("shaban") = resultData.RacerInfo(cnt).shaban
                                        End If

                                        ' Only five result columns are written. kekkaSenshuJyokyo,
                                        ' which BangumiInfoRecord sets, is not touched on this
                                        ' path.
                                        dt2.Rows(0).Item("kekkaChakujyun") = resultData.RacerInfo(cnt).kekkaChakujyun
                                        dt2.Rows(0).Item("kekkaChakusa") = resultData.RacerInfo(cnt).kekkaChakusa
                                        dt2.Rows(0).Item("kekkaKimarite") = resultData.RacerInfo(cnt).kekkaKimarite
                                        dt2.Rows(0).Item("kekkaAgari") = resultData.RacerInfo(cnt).kekkaAgari
                                        dt2.Rows(0).Item("kekkaHB") = resultData.RacerInfo(cnt).kekkaHB

                                        ' This row is saved immediately. The race-card loop below
                                        ' then finds it and updates it rather than inserting a
                                        ' second one.
                                        da2.Update(dt2)
                                    End Using
                                End Using
                            End If
                        Next

                        'shaban = 0で悩んだ
                        For cnt = 1 To UBound(raceData.RacerInfo)

                            ' Rows are matched on date, venue, race and shaban. A rider not in the
                            ' result list is still created here.
                            If raceData.RacerInfo(cnt).shaban Then
                                ' The same four-part key as the result loop, so both loops address
                                ' the same RacerInfo row for a given shaban.
                                sql.Clear()
                                sql.Append("SELECT * FROM RacerInfo WHERE kaisaibi=@kaisaibi")
                                sql.Append(" AND kaijyoNo=@kaijyoNo")
                                sql.Append(" AND raceNo=@raceNo")
                                sql.Append(" AND shaban=@shaban")

                                Using da2 As SQLiteDataAdapter = New SQLiteDataAdapter(sql.ToString, cn)
                                    da2.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                                    da2.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                                    da2.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                                    da2.SelectCommand.Parameters.AddWithValue("@shaban", raceData.RacerInfo(cnt).shaban.ToString)
                                    Using dt2 As DataTable = New DataTable
                                        da2.Fill(dt2)

                                        If dt2.Rows.Count = 1 Then

                                            ' The update path keeps the columns set only by
                                            ' BangumiInfoRecord, such as shiMei, wakuban and the
                                            ' tyo4m statistics.
                                            da2.UpdateCommand = DBManager.GetSqlUpdateCmd(cn, DBManager.TABLE_RACERINFO, DBManager.COL_RACERINFO)
                                        Else

                                            ' A rider found in neither the program nor the result
                                            ' list is inserted here with the keys and the columns
                                            ' below.
                                            da2.InsertCommand = DBManager.GetSqlInsertCmd(cn, DBManager.TABLE_RACERINFO, DBManager.COL_RACERINFO)
                                            dt2.Rows.Add()
                                            dt2.Rows(0).Item("kaisaibi") = pKaisaibi
                                            dt2.Rows(0).Item("kaijyoNo") = pKaijyoNo
                                            dt2.Rows(0).Item("raceNo") = pRaceNo
                                            dt2.Rows(0).Item("shaban") = raceData.RacerInfo(cnt).shaban
                                        End If


                                        ' As in BangumiInfoRecord, shaban is written again on both
                                        ' paths.
                                        dt2.Rows(0).Item("shaban") = raceData.RacerInfo(cnt).shaban

                                        ' ketsujyoFlg and hojyuFlg are replaced on every refresh,
                                        ' so a change in the race card reaches the stored row.
                                        dt2.Rows(0).Item("ketsujyoFlg") = raceData.RacerInfo(cnt).ketsujyoFlg
                                        dt2.Rows(0).Item("hojyuFlg") = raceData.RacerInfo(cnt).hojyuFlg

                                        ' homeBank, the two gear values and shikkakuten are plain
                                        ' copies, with no keep-if-empty check.
                                        dt2.Rows(0).Item("homeBank") = raceData.RacerInfo(cnt).homeBank
                                        dt2.Rows(0).Item("gearbaisokuB") = raceData.RacerInfo(cnt).gearbaisokuB
                                        dt2.Rows(0).Item("gearbaisokuA") = raceData.RacerInfo(cnt).gearbaisokuA
                                        dt2.Rows(0).Item("shikkakuten") = raceData.RacerInfo(cnt).shikkakuten

                                        ' As in BangumiInfoRecord, once a stored comment or mark
                                        ' exists, replacing it depends on the race's yosoinTeikyo,
                                        ' not on the rider's own downloaded value.
                                        If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt2.Rows(0).Item("senshuComment")) = "" Then
                                            dt2.Rows(0).Item("senshuComment") = raceData.RacerInfo(cnt).senshuComment
                                        Else
                                            If raceData.yosoinTeikyo <> "" Then
                                                dt2.Rows(0).Item("senshuComment") = raceData.RacerInfo(cnt).senshuComment
                                            End If
                                        End If
                                        If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt2.Rows(0).Item("yosoMark")) = "" Then
                                            dt2.Rows(0).Item("yosoMark") = raceData.RacerInfo(cnt).yosoMark
                                        Else
                                            If raceData.yosoinTeikyo <> "" Then
                                                dt2.Rows(0).Item("yosoMark") = raceData.RacerInfo(cnt).yosoMark
                                            End If
                                        End If

                                        ' Only the tyo1y and taisenSeiseki statistics are
                                        ' refreshed here. The tyo4m, konsetsu and zensetsu columns
                                        ' keep whatever the last program reload stored.
                                        dt2.Rows(0).Item("tyo1yChaku1") = raceData.RacerInfo(cnt).tyo1yChaku1
                                        dt2.Rows(0).Item("tyo1yChaku2") = raceData.RacerInfo(cnt).tyo1yChaku2
                                        dt2.Rows(0).Item("tyo1yChaku3") = raceData.RacerInfo(cnt).tyo1yChaku3
                                        dt2.Rows(0).Item("tyo1yChakugai") = raceData.RacerInfo(cnt).tyo1yChakugai
                                        dt2.Rows(0).Item("tyo1yShoritsu") = raceData.RacerInfo(cnt).tyo1yShoritsu
                                        dt2.Rows(0).Item("tyo1yRenritsu2") = raceData.RacerInfo(cnt).tyo1yRenritsu2
                                        dt2.Rows(0).Item("tyo1yRenritsu3") = raceData.RacerInfo(cnt).tyo1yRenritsu3
                                        dt2.Rows(0).Item("tyo1yNigeCnt") = raceData.RacerInfo(cnt).tyo1yNigeCnt
                                        dt2.Rows(0).Item("tyo1yMakuriCnt") = raceData.RacerInfo(cnt).tyo1yMakuriCnt
                                        dt2.Rows(0).Item("tyo1ySasiCnt") = raceData.RacerInfo(cnt).tyo1ySasiCnt
                                        dt2.Rows(0).Item("tyo1yMarkCnt") = raceData.RacerInfo(cnt).tyo1yMarkCnt
                                        dt2.Rows(0).Item("tyo1yKaisuS") = raceData.RacerInfo(cnt).tyo1yKaisuS
                                        dt2.Rows(0).Item("tyo1yKaisuH") = raceData.RacerInfo(cnt).tyo1yKaisuH
                                        dt2.Rows(0).Item("tyo1yKaisuB") = raceData.RacerInfo(cnt).tyo1yKaisuB

                                        dt2.Rows(0).Item("taisenSeisekiSogo") = raceData.RacerInfo(cnt).taisenSeisekiSogo
                                        dt2.Rows(0).Item("taisenSeiseki1") = raceData.RacerInfo(cnt).taisenSeiseki1
                                        dt2.Rows(0).Item("taisenSeiseki2") = raceData.RacerInfo(cnt).taisenSeiseki2
                                        dt2.Rows(0).Item("taisenSeiseki3") = raceData.RacerInfo(cnt).taisenSeiseki3
                                        dt2.Rows(0).Item("taisenSeiseki4") = raceData.RacerInfo(cnt).taisenSeiseki4
                                        dt2.Rows(0).Item("taisenSeiseki5") = raceData.RacerInfo(cnt).taisenSeiseki5
                                        dt2.Rows(0).Item("taisenSeiseki6") = raceData.RacerInfo(cnt).taisenSeiseki6
                                        dt2.Rows(0).Item("taisenSeiseki7") = raceData.RacerInfo(cnt).taisenSeiseki7
                                        dt2.Rows(0).Item("taisenSeiseki8") = raceData.RacerInfo(cnt).taisenSeiseki8
                                        dt2.Rows(0).Item("taisenSeiseki9") = raceData.RacerInfo(cnt).taisenSeiseki9

                                        ' Same rule: the stored line position is replaced only by
                                        ' a non-empty downloaded one, or when the stored one is
                                        ' empty.
                                        If mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt2.Rows(0).Item("lineNarabiIchi")) = "" Then
                                            dt2.Rows(0).Item("lineNarabiIchi") = raceData.RacerInfo(cnt).lineNarabiIchi
                                        Else
                                            If raceData.RacerInfo(cnt).lineNarabiIchi <> "" Then
                                                dt2.Rows(0).Item("lineNarabiIchi") = raceData.RacerInfo(cnt).lineNarabiIchi
                                            End If
                                        End If

                                        ' Each rider is saved as it is processed, so an exception
                                        ' partway through leaves the earlier riders already
                                        ' written.
                                        da2.Update(dt2)
                                    End Using
                                End Using

                            End If

                        Next

                    End Using

                Catch ex As Exception
                    ' Rethrown to the outer handlers after the Finally has released the mutex.
                    Throw
                Finally
                    ' The mutex is released on every path, before the outer Catch blocks run, so a
                    ' counted network error does not keep BangumiInfoRecord waiting.
                    m.ReleaseMutex()
                End Try

            End Using
        Catch ex As System.Net.WebException
            ' A download or response failure is counted, not reported.
            System.Threading.Interlocked.Increment(GetSaishinTsushinErrCnt)
        Catch ex As KeirinCom.KeirinJPResponseException
            ' Both exception types add one to the same counter. The count grows across calls and
            ' is not reset in this module.
            System.Threading.Interlocked.Increment(GetSaishinTsushinErrCnt)
        Catch ex As Exception
            ' Anything else, including database failures rethrown from the block above, goes to
            ' ErrorModule, and the sub returns normally.
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
End Module
