' Handles the odds table and saved bets of the race card form. OddsSort stores the chosen sort
' order in the registry, reorders _Odds through the shared odds helper and calls SetOdds. SetOdds
' rebuilds the grid from _Odds and _OddsTime on the UI thread, using HfOddsText for the odds
' column. KaimeRecord replaces the race's rows in the Kaime table with the entries in _Kaime,
' holding a named mutex around each database step. _Odds and _Kaime are read from index 1, so an
' upper bound of 0 means the array has no entries.
Imports System.Data.SQLite
Imports System.Threading
Imports KeirinCom
Imports Kcommon

Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

    '========================================================================================
    ' オッズ表ソート処理
    '========================================================================================
    Private Sub OddsSort(ByVal pSortJyun As Integer)

        Try
            'レジストリに登録
            mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_ODDS_HYO_SUBKEY, "Sort", pSortJyun.ToString)

            ' GetSortOdds returns the sorted copy for pSortJyun, or Nothing.
            Dim wOdds() As OddsCom.OddsStruct
            wOdds = mKeirinInvestorPE.OddsCom.GetSortOdds(pSortJyun, _Odds)
            ' On Nothing the current order of _Odds is kept and only the grid is redrawn. Clone
            ' copies the returned array into _Odds.
            If Not IsNothing(wOdds) Then
                _Odds = wOdds.Clone
            End If

            ' The grid is refreshed on every call, whether or not the order changed.
            SetOdds()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    '========================================================================================
    ' オッズがゼロの場合は「-」を返す
    '========================================================================================
    Private Function HfOddsText(ByVal pOdds As Decimal) As String

        ' Any odds of zero or below show "-", while positive odds show one decimal place. For
        ' example, 12.34 gives "12.3".
        Dim wRtn As String

        If pOdds > 0 Then
            wRtn = pOdds.ToString("0.0")
        Else
            wRtn = "-"
        End If

        Return wRtn

    End Function

    '========================================================================================
    ' オッズ設定
    '========================================================================================
    Private Sub SetOdds()

        ' 当スレッドがコントロールを作成したスレッドではない場合
        If Me.InvokeRequired Then
            ' 自身（つまり当関数）を当スレッドで実行
            Dim d As New Delegate0(AddressOf SetOdds)
            ' Invoke runs SetOdds again on the thread that owns the form and waits for it to
            ' finish, so the grid is only touched from that thread.
            Me.Invoke(d)
        Else

            Dim wRetJyun As Integer

            Try

                ' Repainting is switched off while cells, merges and styles are rewritten. The
                ' Finally block turns it back on even if an exception occurs.
                C1FlexGridType1OddsHyo.Redraw = False
                ' The grid is cleared first because the loop below adds merged ranges to each row
                ' again.
                Call ClearC1FlexGridOddsHyo()

                ' The returned number selects both the time entry in _OddsTime and the cell layout
                ' used by the Select Case below.
                wRetJyun = GetOddsKachishiki()

                ' An empty time or "0000" gets the plain title, and so does any other time except
                ' "9999". Only "9999" adds the final odds label.
                If _OddsTime(wRetJyun) <> "" AndAlso _OddsTime(wRetJyun) <> "0000" Then
                    If _OddsTime(wRetJyun) = "9999" Then
                        C1FlexGridType1OddsHyo(0, 0) = " オッズ表［確定オッズ］"
                    Else
                        C1FlexGridType1OddsHyo(0, 0) = " オッズ表"
                    End If
                Else
                    C1FlexGridType1OddsHyo(0, 0) = " オッズ表"
                End If

                ' Row 0 holds the title, and the data starts at row 2. If UBound(_Odds) is 3, the
                ' count is 5 and entries 1 to 3 fill rows 2 to 4.
                C1FlexGridType1OddsHyo.Rows.Count = UBound(_Odds) + 2
                Dim wCell As C1.Win.C1FlexGrid.CellRange
                Dim wRowNo As Integer
                For ix As Integer = 1 To UBound(_Odds)

                    ' Entry ix is written to row ix + 1, and column 0 shows ix as the rank.
                    wRowNo = ix + 1
                    C1FlexGridType1OddsHyo.Rows(wRowNo).Height = 23

                    C1FlexGridType1OddsHyo(wRowNo, 0) = ix.ToString
                    ' Characters 1, 3 and 5 of kaime are read, skipping characters 2 and 4.
                    ' Two-part layouts merge columns 1–3 and 4–6. The three-part layout merges
                    ' 1–2, 3–4 and 5–6.
                    Select Case wRetJyun
                        ' In these layouts both numbers get the plain light yellow style.
                        Case 1, 3

                            C1FlexGridType1OddsHyo(wRowNo, 1) = Mid(_Odds(ix).kaime, 1, 1)
                            wCell = C1FlexGridType1OddsHyo.GetCellRange(wRowNo, 1, wRowNo, 3)
                            C1FlexGridType1OddsHyo.MergedRanges.Add(wCell)
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 1, "Output.Center.LightYellow.Black")
                            C1FlexGridType1OddsHyo(wRowNo, 4) = Mid(_Odds(ix).kaime, 3, 1)
                            wCell = C1FlexGridType1OddsHyo.GetCellRange(wRowNo, 4, wRowNo, 6)
                            C1FlexGridType1OddsHyo.MergedRanges.Add(wCell)
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 4, "Output.Center.LightYellow.Black")

                        ' Each number cell takes the style "Shaban" followed by its own digit. For
                        ' example, kaime "3-5" styles column 1 with Shaban3 and column 4 with
                        ' Shaban5.
                        Case 2, 4, 5

                            C1FlexGridType1OddsHyo(wRowNo, 1) = Mid(_Odds(ix).kaime, 1, 1)
                            wCell = C1FlexGridType1OddsHyo.GetCellRange(wRowNo, 1, wRowNo, 3)
                            C1FlexGridType1OddsHyo.MergedRanges.Add(wCell)
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 1, "Shaban" & Mid(_Odds(ix).kaime, 1, 1))
                            C1FlexGridType1OddsHyo(wRowNo, 4) = Mid(_Odds(ix).kaime, 3, 1)
                            wCell = C1FlexGridType1OddsHyo.GetCellRange(wRowNo, 4, wRowNo, 6)
                            C1FlexGridType1OddsHyo.MergedRanges.Add(wCell)
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 4, "Shaban" & Mid(_Odds(ix).kaime, 3, 1))

                        ' This is the only layout that reads a third number, at character 5.
                        Case 6, 7

                            C1FlexGridType1OddsHyo(wRowNo, 1) = Mid(_Odds(ix).kaime, 1, 1)
                            wCell = C1FlexGridType1OddsHyo.GetCellRange(wRowNo, 1, wRowNo, 2)
                            C1FlexGridType1OddsHyo.MergedRanges.Add(wCell)
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 1, "Shaban" & Mid(_Odds(ix).kaime, 1, 1))
                            C1FlexGridType1OddsHyo(wRowNo, 3) = Mid(_Odds(ix).kaime, 3, 1)
                            wCell = C1FlexGridType1OddsHyo.GetCellRange(wRowNo, 3, wRowNo, 4)
                            C1FlexGridType1OddsHyo.MergedRanges.Add(wCell)
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 3, "Shaban" & Mid(_Odds(ix).kaime, 3, 1))
                            C1FlexGridType1OddsHyo(wRowNo, 5) = Mid(_Odds(ix).kaime, 5, 1)
                            wCell = C1FlexGridType1OddsHyo.GetCellRange(wRowNo, 5, wRowNo, 6)
                            C1FlexGridType1OddsHyo.MergedRanges.Add(wCell)
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 5, "Shaban" & Mid(_Odds(ix).kaime, 5, 1))

                    End Select

                    ' A selectFlg of 1 shows a filled box. Any other value shows an empty box.
                    If _Odds(ix).selectFlg = 1 Then
                        C1FlexGridType1OddsHyo(wRowNo, 7) = "■"
                    Else
                        C1FlexGridType1OddsHyo(wRowNo, 7) = "□"
                    End If
                    C1FlexGridType1OddsHyo(wRowNo, 8) = HfOddsText(_Odds(ix).odds)
                    ' Columns 9 and 10 are blanked for every row.
                    C1FlexGridType1OddsHyo(wRowNo, 9) = ""
                    C1FlexGridType1OddsHyo(wRowNo, 10) = ""
                    C1FlexGridType1OddsHyo(wRowNo, 11) = _Odds(ix).haraimodoshiUnit.ToString("#,##0")

                    ' Rows with a nonzero haraimodoshiUnit are coloured pink when henkan is "0"
                    ' and light blue otherwise. Rows with zero stay light yellow. Column 0 gets
                    ' the Title style in all three cases.
                    If _Odds(ix).haraimodoshiUnit <> 0 Then

                        If _Odds(ix).henkan = "0" Then
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 0, "Title")
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 7, "Output.Center.Pink.Black")
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 8, "Output.Right.Pink.Black")
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 9, "Output.Right.Pink.Black")
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 10, "Output.Right.Pink.Black")
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 11, "Output.Right.Pink.Black")
                        Else
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 0, "Title")
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 7, "Output.Center.LightBlue.Black")
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 8, "Output.Right.LightBlue.Black")
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 9, "Output.Right.LightBlue.Black")
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 10, "Output.Right.LightBlue.Black")
                            C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 11, "Output.Right.LightBlue.Black")
                        End If

                    Else

                        C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 0, "Title")
                        C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 7, "Output.Center.LightYellow.Black")
                        C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 8, "Output.Right.LightYellow.Black")
                        C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 9, "Output.Right.LightYellow.Black")
                        C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 10, "Output.Right.LightYellow.Black")
                        C1FlexGridType1OddsHyo.SetCellStyle(wRowNo, 11, "Output.Right.LightYellow.Black")

                    End If
                Next

            Catch ex As Exception
                ' Errors are passed to ExceptionProcess, and the method does not rethrow them.
                ExceptionProcess(ex)
            Finally
                C1FlexGridType1OddsHyo.Redraw = True
            End Try

        End If

    End Sub

    '========================================================================================
    ' 買い目の保存
    '========================================================================================
    Private Sub KaimeRecord()

        Try

            ' wSb is reused later for the SELECT that reads the table layout.
            Dim wSb As New Text.StringBuilder("")
            Dim ix As Integer

            Call wSb.Clear()

            ' This delete is committed on its own only when there are no bets to save. Otherwise
            ' it is rolled back here and repeated in the same transaction as the insert.
            wSb.Append("DELETE from Kaime WHERE kaisaibi=@kaisaibi")
            wSb.Append(" AND kaijyoNo=@kaijyoNo")
            wSb.Append(" AND raceNo=@raceNo")

            ' The mutex is named, so it is shared by every process that uses the same name. This
            ' puts each read-and-write of Kaime in order across processes.
            Using mutex As New Mutex(False, APP_NAME & "UPDATE")
                Try
                    '待機中のスレッドの中から1つが制御を取得します
                    mutex.WaitOne()

                    ' Each block opens its own connection and transaction. Anything left
                    ' uncommitted is rolled back when the transaction is disposed.
                    Using connection As SQLiteConnection = GetConnectDB()
                        Using transaction As SQLiteTransaction = connection.BeginTransaction()
                            Try

                                Using command As SQLiteCommand = connection.CreateCommand()
                                    command.CommandText = wSb.ToString
                                    command.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                                    command.Parameters.AddWithValue("@kaijyoNo", _KaijyoNo)
                                    command.Parameters.AddWithValue("@raceNo", _RaceNo)
                                    command.ExecuteNonQuery()
                                End Using

                                ' The commit happens when _Kaime is Nothing or holds no entries
                                ' past index 0.
                                If IsNothing(_Kaime) OrElse UBound(_Kaime) = 0 Then transaction.Commit()
                            Catch ex As Exception
                                ' A failure is rolled back and rethrown. The outer Catch rethrows
                                ' it again after Finally releases the mutex, and it ends up in
                                ' ExceptionProcess.
                                transaction.Rollback()
                                Throw
                            End Try
                        End Using
                    End Using
                Catch ex As Exception
                    Throw
                Finally
                    ' ReleaseMutex is in Finally so the mutex is always released after a
                    ' successful WaitOne, including when an exception occurs.
                    mutex.ReleaseMutex()
                End Try
            End Using

            ' With no entries there is nothing to insert, and the delete above has already been
            ' committed.
            If UBound(_Kaime) = 0 Then Exit Sub

            Call wSb.Clear()
            wSb.Append("SELECT * FROM Kaime WHERE kaisaibi=@kaisaibi")
            wSb.Append(" AND kaijyoNo=@kaijyoNo")
            wSb.Append(" AND raceNo=@raceNo")

            Using mutex As New Mutex(False, APP_NAME & "UPDATE")
                Try

                    '待機中のスレッドの中から1つが制御を取得します
                    mutex.WaitOne()

                    Using connection As SQLiteConnection = GetConnectDB()
                        Using transaction As SQLiteTransaction = connection.BeginTransaction()
                            Try
                                Using command As SQLiteCommand = connection.CreateCommand()
                                    ' The delete comes first in the same transaction, so the old
                                    ' rows and the new ones are swapped in a single commit.
                                    command.CommandText = "DELETE from Kaime WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo"
                                    command.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                                    command.Parameters.AddWithValue("@kaijyoNo", _KaijyoNo)
                                    command.Parameters.AddWithValue("@raceNo", _RaceNo)
                                    command.ExecuteNonQuery()
                                End Using

                                '更新アダプタを取得.
                                Using da As New SQLiteDataAdapter(wSb.ToString, connection)
                                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                                    da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", _KaijyoNo)
                                    da.SelectCommand.Parameters.AddWithValue("@raceNo", _RaceNo)

                                    '更新アダプタからデータテーブルを取得.
                                    Using dt As New DataTable
                                        '取得したデータテーブルは, Fillメソッドで取得できます.
                                        da.Fill(dt)

                                        '更新時に実行するInsert文をセットする.
                                        da.InsertCommand = GetSqlInsertCmd(connection, TABLE_KAIME, COL_KAIME)

                                        '###############################################################################
                                        '買い目情報(Kaime)
                                        '###############################################################################
                                        If dt.Rows.Count = 0 Then

                                            ' The table's rows are 0-based while _Kaime starts at
                                            ' 1, so entry ix goes to row ix - 1. noId numbers the
                                            ' bets from 1 to UBound(_Kaime).
                                            For ix = 1 To UBound(_Kaime)

                                                dt.Rows.Add()

                                                dt.Rows(ix - 1)("kaisaibi") = _Kaisaibi
                                                dt.Rows(ix - 1)("kaijyoNo") = _KaijyoNo
                                                dt.Rows(ix - 1)("raceNo") = _RaceNo
                                                dt.Rows(ix - 1)("noId") = ix

                                                dt.Rows(ix - 1)("kachishiki") = _Kaime(ix).kachishiki.ToString
                                                dt.Rows(ix - 1)("kaime") = _Kaime(ix).kaime
                                                dt.Rows(ix - 1)("choseimaeKonyuOdds") = _Kaime(ix).choseimaeKonyuOdds
                                                ' The konyuKin field is stored in the toshikin
                                                ' column.
                                                dt.Rows(ix - 1)("toshikin") = _Kaime(ix).konyuKin
                                            Next

                                            '更新を行います.
                                            da.Update(dt)

                                        End If

                                    End Using

                                End Using

                                ' A single commit makes the delete and the inserts permanent
                                ' together.
                                transaction.Commit()
                            Catch ex As Exception
                                transaction.Rollback()
                                Throw
                            End Try
                        End Using
                    End Using
                Catch ex As Exception
                    Throw
                Finally
                    mutex.ReleaseMutex()
                End Try
            End Using

        Catch ex As Exception
            ' Any error in either block is handled here, so callers do not see an exception.
            ExceptionProcess(ex)
        End Try

    End Sub

End Class
