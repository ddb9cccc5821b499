' Fills three odds-analysis grids for the current race, grays out rows that involve withdrawn
' entries, and handles clicks on the race card grids, the digest button and the score-range
' calculation. KaishuritsuSaitekikaSet reads the latest odds strings for _Kaisaibi, _KaijyoNo and
' _RaceNo from the RaceInfo table. It cuts fixed-width fields out of them at offsets given by the
' KeirinInfo position helpers and writes each combination's own odds beside combined odds built
' from other ticket types. It then calls KaishuKetsujyoNuri, which has to run after the grids are
' filled because it overwrites their cells. The entry list _ShussoHyo is shared by the withdrawal
' marking, header sorting, row lookup and score range, and each of these reads it from index 1.
Imports System.Data.SQLite
Imports System.Text

Imports KeirinCom
Imports KeirinCom.KeirinInfoCom
Imports KeirinCom.OddsCom
Imports KeirinCom.Nittei
Imports KeirinCom.KeirinJPDataAccess
Imports KeirinCom.LocalSettings
Imports C1.Win.C1FlexGrid



Partial Friend Class KeirinRaceCardForm
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Repositions every hosted control in _OddsKachishiki each time this grid repaints, so the
	''' embedded controls stay aligned with the grid's cells.
	''' </summary>
	Private Sub C1FlexGridSelectOddsKachishiki_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles C1FlexGridSelectOddsKachishiki.Paint

		Dim ctrlOddsKachishiki As HostedControl

		For Each ctrlOddsKachishiki In _OddsKachishiki
			ctrlOddsKachishiki.UpdatePosition1()
		Next

	End Sub
	''' <summary>
	''' Rebuilds the three analysis grids from the stored latest odds; each row shows a
	''' combination's own odds and combined odds, and the largest non-zero value in the row is
	''' shaded pink.
	''' </summary>
	Public Sub KaishuritsuSaitekikaSet()
		' When called from a worker thread, the method re-invokes itself on the UI thread and
		' returns, so the grid work only ever runs once, on the control's own thread.
		If InvokeRequired = True Then
			Invoke(New Delegate0(AddressOf KaishuritsuSaitekikaSet))
			Exit Sub
		End If

		' Repainting is suspended while hundreds of cells change; the Finally block turns it back
		' on even if filling fails part way.
		C1FlexGridKishuRitsuBubseki1.Redraw = False
		C1FlexGridKishuRitsuBubseki2.Redraw = False
		C1FlexGridKishuRitsuBubseki3.Redraw = False
		Try
			'レースの最新オッズを読む


			Dim odds1Saishin As String = ""
			Dim odds2Saishin As String = ""
			Dim odds3Saishin As String = ""
			Dim odds4Saishin As String = ""
			Dim odds5Saishin As String = ""
			Dim odds6Saishin As String = ""
			Dim odds7Saishin As String = ""

			Dim strSQL As New StringBuilder("")

			strSQL.Append("SELECT * from RaceInfo ")
			strSQL.Append("WHERE kaisaibi=@kaisaibi")
			strSQL.Append(" AND kaijyoNo=@kaijyoNo")
			strSQL.Append(" AND raceNo=@raceNo")

			Using sqlConnectionDB As SQLiteConnection = DBManager.GetConnectDB()
				Using dataAdapterPatternListDB As New SQLiteDataAdapter(strSQL.ToString(), sqlConnectionDB)
					dataAdapterPatternListDB.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
					dataAdapterPatternListDB.SelectCommand.Parameters.AddWithValue("@kaijyoNo", _KaijyoNo)
					dataAdapterPatternListDB.SelectCommand.Parameters.AddWithValue("@raceNo", _RaceNo)
					Using dataTablePatternDB As New DataTable()
						Call dataAdapterPatternListDB.Fill(dataTablePatternDB)
						If dataTablePatternDB.Rows.Count = 1 Then
							odds1Saishin = TypeChangeCom.DBNull2Str(dataTablePatternDB.Rows(0)("odds1Saishin"))
							odds2Saishin = TypeChangeCom.DBNull2Str(dataTablePatternDB.Rows(0)("odds2Saishin"))
							odds3Saishin = TypeChangeCom.DBNull2Str(dataTablePatternDB.Rows(0)("odds3Saishin"))
							odds4Saishin = TypeChangeCom.DBNull2Str(dataTablePatternDB.Rows(0)("odds4Saishin"))
							odds5Saishin = TypeChangeCom.DBNull2Str(dataTablePatternDB.Rows(0)("odds5Saishin"))
							odds6Saishin = TypeChangeCom.DBNull2Str(dataTablePatternDB.Rows(0)("odds6Saishin"))
							odds7Saishin = TypeChangeCom.DBNull2Str(dataTablePatternDB.Rows(0)("odds7Saishin"))
						End If
					End Using
				End Using
			End Using

			Dim strOddsKatei As String = ""

			Dim iRow As Integer = 2
			Dim dKettei As Decimal = 0
			Dim dOddsRF As Decimal = 0
			Dim dOddsRTh As Decimal = 0
			Dim dOddsRTm As Decimal = 0
			Dim dOddsRTs As Decimal = 0

			Dim strTmp As String = ""
			' Rows 0 to 2 are left for headers; iRow is incremented before use, so the first data
			' row is 3.
			iRow = 2
			Dim pos As Integer
			Dim iPos As Integer
			Dim i1stKyosoNo As Integer
			Dim i2ndKyosoNo As Integer
			Dim i3rdKyosoNo As Integer

			'2連複
			For i1stKyosoNo = 1 To KeirinInfo.GetMaxKyosoSu() - 1
				For i2ndKyosoNo = i1stKyosoNo + 1 To KeirinInfo.GetMaxKyosoSu()

					iRow = iRow + 1

					' The row count is reset on every pass, so the grid ends with exactly 3 plus
					' the number of combinations and drops any extra rows left from a larger race.
					C1FlexGridKishuRitsuBubseki1.Rows.Count = iRow + 1
					C1FlexGridKishuRitsuBubseki1.Rows(iRow).Height = 23

					'２連複確定オッズ
					pos = KeirinInfo.Get2RFPos(i1stKyosoNo, i2ndKyosoNo)
					' Fields are fixed width and pos counts from 1, so field pos starts at
					' (pos-1)*width+1; with a width of 4, pos 3 starts at character 9.
					iPos = (pos - 1) * KeirinInfo.GetMaxOddsKeta() + 1
					' Mid returns an empty string when the start is past the end of the string, so
					' a short or empty odds string gives zero instead of an error.
					strOddsKatei = Mid(odds4Saishin, iPos, KeirinInfo.GetMaxOddsKeta)
					C1FlexGridKishuRitsuBubseki1(iRow, 0) = i1stKyosoNo.ToString()
					C1FlexGridKishuRitsuBubseki1.SetCellStyle(iRow, 0, "Shaban" & i1stKyosoNo.ToString())
					C1FlexGridKishuRitsuBubseki1(iRow, 1) = i2ndKyosoNo.ToString()
					C1FlexGridKishuRitsuBubseki1.SetCellStyle(iRow, 1, "Shaban" & i2ndKyosoNo.ToString())

					' A numeric field is divided by ten, so 125 becomes 12.5; anything non-numeric
					' becomes 0.
					If IsNumeric(strOddsKatei) = True Then
						dKettei = CDec(strOddsKatei) / 10
					Else
						dKettei = 0
					End If

					C1FlexGridKishuRitsuBubseki1(iRow, 2) = HfOddsText(dKettei)
					C1FlexGridKishuRitsuBubseki1.SetCellStyle(iRow, 2, "Output.Right.White.Black")
					dOddsRF = dKettei

					' Combines the two orderings of the pair as 1 divided by the sum of their
					' reciprocals; for example 4.0 and 6.0 give 1/(0.25+0.1667) = 2.4.
					pos = KeirinInfo.Get2RTPos(i1stKyosoNo, i2ndKyosoNo)
					iPos = (pos - 1) * KeirinInfo.GetMaxOddsKeta() + 1
					dKettei = 0
					dOddsRTm = 0

					strTmp = Mid(odds2Saishin, iPos, KeirinInfo.GetMaxOddsKeta)
					' A zero or blank field adds nothing to the sum, which also avoids dividing by
					' zero.
					If IsNumeric(strTmp) = True Then
						If CDec(strTmp) <> 0 Then
							dOddsRTm = dOddsRTm + (1 / (CDec(strTmp) / 10))
						Else
							dOddsRTm = dOddsRTm + 0
						End If
					Else
						dOddsRTm = dOddsRTm + 0
					End If

					pos = KeirinInfo.Get2RTPos(i2ndKyosoNo, i1stKyosoNo)
					iPos = (pos - 1) * KeirinInfo.GetMaxOddsKeta() + 1

					strTmp = Mid(odds2Saishin, iPos, KeirinInfo.GetMaxOddsKeta)
					If IsNumeric(strTmp) = True Then
						If CDec(strTmp) <> 0 Then
							dOddsRTm = dOddsRTm + (1 / (CDec(strTmp) / 10))
						Else
							dOddsRTm = dOddsRTm + 0
						End If
					Else
						dOddsRTm = dOddsRTm + 0
					End If

					' If neither ordering had a usable price, the combined value is shown as zero.
					If dOddsRTm <> 0 Then
						dKettei = 1 / dOddsRTm
					Else
						dKettei = 0
					End If
					C1FlexGridKishuRitsuBubseki1(iRow, 3) = HfOddsText(dKettei)
					C1FlexGridKishuRitsuBubseki1.SetCellStyle(iRow, 3, "Output.Right.White.Black")
					dOddsRTh = dKettei

					' The accumulator is cleared before the three-place sum; otherwise the
					' previous column's reciprocals would carry over.
					dKettei = 0
					dOddsRTm = 0

					' For every third entrant k, sums (i,j,k) and (j,i,k), that is, all ordered
					' triples where this pair takes the first two places in either order.
					For i3rdKyosoNo = 1 To KeirinInfo.GetMaxKyosoSu()
						If i3rdKyosoNo <> i1stKyosoNo AndAlso i3rdKyosoNo <> i2ndKyosoNo Then
							pos = KeirinInfo.Get3RTPos(i1stKyosoNo, i2ndKyosoNo, i3rdKyosoNo)
							iPos = (pos - 1) * KeirinInfo.GetMaxOddsKeta() + 1
							strTmp = Mid(odds6Saishin, iPos, KeirinInfo.GetMaxOddsKeta)
							If IsNumeric(strTmp) = True Then
								If CDec(strTmp) <> 0 Then
									dOddsRTm = dOddsRTm + (1 / (CDec(strTmp) / 10))
								Else
									dOddsRTm = dOddsRTm + 0
								End If
							Else
								dOddsRTm = dOddsRTm + 0
							End If

							pos = KeirinInfo.Get3RTPos(i2ndKyosoNo, i1stKyosoNo, i3rdKyosoNo)
							iPos = (pos - 1) * KeirinInfo.GetMaxOddsKeta() + 1
							strTmp = Mid(odds6Saishin, iPos, KeirinInfo.GetMaxOddsKeta)
							If IsNumeric(strTmp) = True Then
								If CDec(strTmp) <> 0 Then
									dOddsRTm = dOddsRTm + (1 / (CDec(strTmp) / 10))
								Else
									dOddsRTm = dOddsRTm + 0
								End If
							Else
								dOddsRTm = dOddsRTm + 0
							End If
						End If
					Next
					If dOddsRTm <> 0 Then
						dKettei = 1 / dOddsRTm
					Else
						dKettei = 0
					End If
					C1FlexGridKishuRitsuBubseki1(iRow, 4) = HfOddsText(dKettei)
					C1FlexGridKishuRitsuBubseki1.SetCellStyle(iRow, 4, "Output.Right.White.Black")
					dOddsRTs = dKettei
					' Shades the largest of the three values pink; on a tie each tied cell is
					' shaded, and a zero is never shaded.
					If dOddsRF <> 0 AndAlso dOddsRF >= dOddsRTh AndAlso dOddsRF >= dOddsRTs Then
						C1FlexGridKishuRitsuBubseki1.SetCellStyle(iRow, 2, "Output.Right.Pink.Black")
					End If
					If dOddsRTh <> 0 AndAlso dOddsRTh >= dOddsRF AndAlso dOddsRTh >= dOddsRTs Then
						C1FlexGridKishuRitsuBubseki1.SetCellStyle(iRow, 3, "Output.Right.Pink.Black")
					End If
					If dOddsRTs <> 0 AndAlso dOddsRTs >= dOddsRF AndAlso dOddsRTs >= dOddsRTh Then
						C1FlexGridKishuRitsuBubseki1.SetCellStyle(iRow, 4, "Output.Right.Pink.Black")
					End If

				Next
			Next
			' The second grid lists ordered pairs, so it has n(n-1) rows (72 for nine entrants),
			' again starting at row 3.
			iRow = 2
			For i1stKyosoNo = 1 To KeirinInfo.GetMaxKyosoSu()
				For i2ndKyosoNo = 1 To KeirinInfo.GetMaxKyosoSu()
					If i1stKyosoNo <> i2ndKyosoNo Then

						iRow = iRow + 1

						C1FlexGridKishuRitsuBubseki2.Rows.Count = iRow + 1
						C1FlexGridKishuRitsuBubseki2.Rows(iRow).Height = 23


						pos = KeirinInfo.Get2RTPos(i1stKyosoNo, i2ndKyosoNo)
						iPos = (pos - 1) * KeirinInfo.GetMaxOddsKeta() + 1
						strOddsKatei = Mid(odds2Saishin, iPos, KeirinInfo.GetMaxOddsKeta)
						C1FlexGridKishuRitsuBubseki2(iRow, 0) = i1stKyosoNo.ToString()
						C1FlexGridKishuRitsuBubseki2.SetCellStyle(iRow, 0, "Shaban" & i1stKyosoNo.ToString())
						C1FlexGridKishuRitsuBubseki2(iRow, 1) = i2ndKyosoNo.ToString()
						C1FlexGridKishuRitsuBubseki2.SetCellStyle(iRow, 1, "Shaban" & i2ndKyosoNo.ToString())
						If IsNumeric(strOddsKatei) = True Then
							dKettei = CDec(strOddsKatei) / 10
						Else
							dKettei = 0
						End If
						C1FlexGridKishuRitsuBubseki2(iRow, 2) = HfOddsText(dKettei)
						C1FlexGridKishuRitsuBubseki2.SetCellStyle(iRow, 2, "Output.Right.White.Black")

						dOddsRF = dKettei

						dKettei = 0
						dOddsRTm = 0

						' Combines every ordered triple with i first and j second, one term for
						' each possible third entrant.
						For i3rdKyosoNo = 1 To KeirinInfo.GetMaxKyosoSu()
							If i3rdKyosoNo <> i1stKyosoNo AndAlso i3rdKyosoNo <> i2ndKyosoNo Then
								pos = KeirinInfo.Get3RTPos(i1stKyosoNo, i2ndKyosoNo, i3rdKyosoNo)
								iPos = (pos - 1) * KeirinInfo.GetMaxOddsKeta() + 1
								strTmp = Mid(odds6Saishin, iPos, KeirinInfo.GetMaxOddsKeta)
								If IsNumeric(strTmp) = True Then
									If CDec(strTmp) <> 0 Then
										dOddsRTm = dOddsRTm + (1 / (CDec(strTmp) / 10))
									Else
										dOddsRTm = dOddsRTm + 0
									End If
								Else
									dOddsRTm = dOddsRTm + 0
								End If
							End If
						Next
						If dOddsRTm <> 0 Then
							dKettei = 1 / dOddsRTm
						Else
							dKettei = 0
						End If
						C1FlexGridKishuRitsuBubseki2(iRow, 3) = HfOddsText(dKettei)
						C1FlexGridKishuRitsuBubseki2.SetCellStyle(iRow, 3, "Output.Right.White.Black")

						dOddsRTs = dKettei

						' Only two values are compared here, the pair's own odds and the combined
						' three-place odds.
						If dOddsRF <> 0 AndAlso dOddsRF >= dOddsRTs Then
							C1FlexGridKishuRitsuBubseki2.SetCellStyle(iRow, 2, "Output.Right.Pink.Black")
						End If
						If dOddsRTs <> 0 AndAlso dOddsRTs >= dOddsRF Then
							C1FlexGridKishuRitsuBubseki2.SetCellStyle(iRow, 3, "Output.Right.Pink.Black")
						End If

					End If
				Next
			Next

			iRow = 2
			'3連複
			For i1stKyosoNo = 1 To KeirinInfo.GetMaxKyosoSu() - 2
				For i2ndKyosoNo = i1stKyosoNo + 1 To KeirinInfo.GetMaxKyosoSu() - 1
					For i3rdKyosoNo = i2ndKyosoNo + 1 To KeirinInfo.GetMaxKyosoSu()

						iRow = iRow + 1

						C1FlexGridKishuRitsuBubseki3.Rows.Count = iRow + 1
						C1FlexGridKishuRitsuBubseki3.Rows(iRow).Height = 23

						'３連複確定オッズ
						pos = KeirinInfo.Get3RFPos(i1stKyosoNo, i2ndKyosoNo, i3rdKyosoNo)
						iPos = (pos - 1) * KeirinInfo.GetMaxOddsKeta() + 1
						strOddsKatei = Mid(odds7Saishin, iPos, KeirinInfo.GetMaxOddsKeta)
						C1FlexGridKishuRitsuBubseki3(iRow, 0) = i1stKyosoNo.ToString()
						C1FlexGridKishuRitsuBubseki3.SetCellStyle(iRow, 0, "Shaban" & i1stKyosoNo.ToString())
						C1FlexGridKishuRitsuBubseki3(iRow, 1) = i2ndKyosoNo.ToString()
						C1FlexGridKishuRitsuBubseki3.SetCellStyle(iRow, 1, "Shaban" & i2ndKyosoNo.ToString())
						C1FlexGridKishuRitsuBubseki3(iRow, 2) = i3rdKyosoNo.ToString()
						C1FlexGridKishuRitsuBubseki3.SetCellStyle(iRow, 2, "Shaban" & i3rdKyosoNo.ToString())

						If IsNumeric(strOddsKatei) = True Then
							dKettei = CDec(strOddsKatei) / 10
						Else
							dKettei = 0
						End If

						C1FlexGridKishuRitsuBubseki3(iRow, 3) = HfOddsText(dKettei)
						C1FlexGridKishuRitsuBubseki3.SetCellStyle(iRow, 3, "Output.Right.White.Black")

						dOddsRF = dKettei

						dKettei = 0
						dOddsRTm = 0

						' Combines all six orderings of the three entrants into one value by the
						' same reciprocal sum.
						For iPosNo = 1 To 6
							If iPosNo = 1 Then
								pos = KeirinInfo.Get3RTPos(i1stKyosoNo, i2ndKyosoNo, i3rdKyosoNo)
							ElseIf iPosNo = 2 Then
								pos = KeirinInfo.Get3RTPos(i1stKyosoNo, i3rdKyosoNo, i2ndKyosoNo)
							ElseIf iPosNo = 3 Then
								pos = KeirinInfo.Get3RTPos(i2ndKyosoNo, i1stKyosoNo, i3rdKyosoNo)
							ElseIf iPosNo = 4 Then
								pos = KeirinInfo.Get3RTPos(i2ndKyosoNo, i3rdKyosoNo, i1stKyosoNo)
							ElseIf iPosNo = 5 Then
								pos = KeirinInfo.Get3RTPos(i3rdKyosoNo, i1stKyosoNo, i2ndKyosoNo)
							ElseIf iPosNo = 6 Then
								pos = KeirinInfo.Get3RTPos(i3rdKyosoNo, i2ndKyosoNo, i1stKyosoNo)
							End If

							iPos = (pos - 1) * KeirinInfo.GetMaxOddsKeta() + 1
							strTmp = Mid(odds6Saishin, iPos, KeirinInfo.GetMaxOddsKeta)
							If IsNumeric(strTmp) = True Then
								If CDec(strTmp) <> 0 Then
									dOddsRTm = dOddsRTm + (1 / (CDec(strTmp) / 10))
								Else
									dOddsRTm = dOddsRTm + 0
								End If
							Else
								dOddsRTm = dOddsRTm + 0
							End If
						Next

						If dOddsRTm <> 0 Then
							dKettei = 1 / dOddsRTm
						Else
							dKettei = 0
						End If

						C1FlexGridKishuRitsuBubseki3(iRow, 4) = HfOddsText(dKettei)
						C1FlexGridKishuRitsuBubseki3.SetCellStyle(iRow, 4, "Output.Right.White.Black")

						dOddsRTs = dKettei

						If dOddsRF <> 0 AndAlso dOddsRF >= dOddsRTs Then
							C1FlexGridKishuRitsuBubseki3.SetCellStyle(iRow, 3, "Output.Right.Pink.Black")
						End If
						If dOddsRTs <> 0 AndAlso dOddsRTs >= dOddsRF Then
							C1FlexGridKishuRitsuBubseki3.SetCellStyle(iRow, 4, "Output.Right.Pink.Black")
						End If

					Next
				Next
			Next

			'欠場を塗る
			Call KaishuKetsujyoNuri()

		Catch ex As Exception
			' Any failure goes to ExceptionProcess; the grids may then be only partly filled, but
			' repainting is still switched back on.
			ExceptionProcess(ex)
		Finally
			C1FlexGridKishuRitsuBubseki1.Redraw = True
			C1FlexGridKishuRitsuBubseki2.Redraw = True
			C1FlexGridKishuRitsuBubseki3.Redraw = True
		End Try

	End Sub
	''' <summary>
	''' Marks withdrawn entries: every row whose key columns contain a withdrawn car number has its
	''' value columns replaced with the withdrawal text in gray.
	''' </summary>
	Private Sub KaishuKetsujyoNuri()
		' 出走表から欠場車番を取得
		Dim harashoKeijyoShabans As New List(Of String)
		' Only entries from index 1 up are checked, and car numbers are kept as strings so they
		' compare directly with the text in the grid cells.
		If _ShussoHyo IsNot Nothing Then
			For i As Integer = 1 To UBound(_ShussoHyo)
				If _ShussoHyo(i).ketsujyoFlg = "1" Then
					harashoKeijyoShabans.Add(_ShussoHyo(i).shaban.ToString())
				End If
			Next
		End If
		' 欠場車番がない場合、欠場情報を塗る処理を行わない
		If harashoKeijyoShabans.Count = 0 Then
			Return
		End If
		' 海須の表で欠場車番を含めたらその状態を探す
		Dim gridList = New C1FlexGrid() {C1FlexGridKishuRitsuBubseki1, C1FlexGridKishuRitsuBubseki2, C1FlexGridKishuRitsuBubseki3}
		For Each gridHaraisu As C1FlexGrid In gridList
			' 実際の開始列位置を示す数字
			Dim startCol = If(gridHaraisu Is C1FlexGridKishuRitsuBubseki3, 3, 2)
			' Row 3 is the first data row, matching where KaishuritsuSaitekikaSet starts writing.
			For i As Integer = 3 To gridHaraisu.Rows.Count - 1
				' 開始列数によって欠場フラグを検出する
				Dim isHitKeijyou = False
				For iCol As Integer = 0 To startCol - 1
					' A match in any key column marks the whole row.
					If harashoKeijyoShabans.Contains(CStr(gridHaraisu(i, iCol))) Then
						isHitKeijyou = True
					End If
				Next
				' 欠場を発見した場合、後ろを塗る
				If isHitKeijyou Then
					' The values and the styles are both overwritten, which removes any pink
					' shading on that row.
					For j As Integer = startCol To gridHaraisu.Cols.Count - 1
						gridHaraisu(i, j) = "欠場"
						gridHaraisu.SetCellStyle(i, j, "Output.Center.Gray.White")
					Next
				End If
			Next
		Next
	End Sub

	''' <summary>
	''' Tries up to five candidate video addresses built from the venue, date, index and race
	''' number, and opens the first one that answers.
	''' </summary>
	Private Sub BtnDijest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDijest.Click
		Try
			Dim strURL As String
			Dim wr As System.Net.WebRequest
			Dim Flg As Integer = 0
			Dim i As Integer


			'ダイジェストファイルURL。

			For i = 1 To 5
				' The index is padded to two digits, so 1 becomes "01".
				strURL = "http://wm.st.keirin.jp/wm-keirin" & _KaijyoNo & "/" & _Kaisaibi & "-" & _KaijyoNo & "-" & i.ToString.PadLeft(2, "0"c) & "-" & _RaceNo & "-01-00.mp4"
				Try
					wr = System.Net.WebRequest.Create(strURL)
					' GetResponse throws when the address can't be reached or returns an error
					' status; the empty Catch then moves on to the next index.
					Using res = wr.GetResponse()
					End Using
					' Opens the address with the system's default handler.
					System.Diagnostics.Process.Start(strURL)
					Flg = 1
					Exit For
				Catch

				End Try
			Next
			' A message is shown only when all five attempts failed.
			If Flg = 0 Then
				MessageBox.Show("ダイジェスト映像はありません", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' Shared by both race card grids: a click on a header row sorts the entries, and a click on an
	''' entry's registration number opens that racer's history.
	''' </summary>
	Private Sub C1FlexGridRaceCard1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1FlexGridRaceCard1.MouseClick, C1FlexGridRaceCard2.MouseClick


		Try

			Dim C1Fg As C1FlexGrid = CType(sender, C1FlexGrid)
			Dim iRow, iCol As Integer

			iRow = C1Fg.MouseRow
			iCol = C1Fg.MouseCol
			' Rows 0 to 2 are treated as headers, and the clicked column picks the sort key.
			If iRow >= 0 AndAlso iRow <= 2 Then
				'ソーティングが発生した場合
				Dim tmpShussohyo(UBound(_ShussoHyo)) As RacerInfoStruct

				'ヘッダ部をクリック検出した場合、ソートする
				Call ShussohyoMergeSort1(iCol, _ShussoHyo, tmpShussohyo, 1, UBound(_ShussoHyo))

				' Both grids are rebuilt from the newly sorted array; iRow is reused here as the
				' grid index.
				For iRow = 1 To 2
					Call SetShussoHyo(iRow)
				Next
			Else
				' Grid row r maps to entry r-2, so row 3 is entry 1; a MouseRow of -1 (a click
				' outside any cell) fails this test and does nothing.
				If iRow >= 3 AndAlso iRow - 2 >= 1 AndAlso iRow - 2 <= UBound(_ShussoHyo) Then
					If iCol = _COL_TOROKUBANGO Then
						'登録番号セルをクリックした場合
						Using ShussoRirekiF As New ShussoRirekiForm(_Kaisaibi, _RaceNo, _ShussoHyo(iRow - 2).torokubango, _ShussoHyo(iRow - 2).shiMei)
							ShussoRirekiF.ShowDialog()
						End Using

					End If
				End If
			End If




		Catch ex As Exception
			ExceptionProcess(ex)
		End Try

	End Sub

	''' <summary>
	''' Finds the lowest and highest tyo4mKyosoTokuten across entries 1 to UBound, including
	''' withdrawn ones.
	''' </summary>
	Private Sub CalcKyosoTokutenMaxMin()
		Dim i As Integer

		_TokutenMax = 0
		' Seeded at 0 and 999; if there are no entries from index 1 on, these seeds are left
		' unchanged.
		_TokutenMin = 999
		For i = 1 To UBound(_ShussoHyo)
			If _ShussoHyo(i).tyo4mKyosoTokuten < _TokutenMin Then
				_TokutenMin = _ShussoHyo(i).tyo4mKyosoTokuten
			End If
			If _ShussoHyo(i).tyo4mKyosoTokuten > _TokutenMax Then
				_TokutenMax = _ShussoHyo(i).tyo4mKyosoTokuten
			End If
		Next

	End Sub
End Class
