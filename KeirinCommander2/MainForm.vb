' Main window for one race date held in _Kaisaibi: it fills a tree of meetings from the KaisaiInfo
' table and a grid of races from RaceInfo joined with KaisaiInfo, then recolours grid rows as each
' race's denwaShimekiri deadline approaches. Every reload runs in the same order: KaisaiJyoSet
' rebuilds the tree, ReadRaceInfo refills the _RaceInfo array, and SetRaceInfo copies that array
' into the grid and calls SetTimeColor. SetRaceInfo only reads the array and does no query, so it
' must run after ReadRaceInfo. Element 0 of _RaceInfo is never filled, and element i is shown in
' grid row i+1, below the two fixed header rows. Timer1 refreshes the toolbar clock every 500 ms,
' and Timer2 reruns SetTimeColor every second, which drives the blinking alert colours. Toolbar
' and button handlers open other forms; the ones that change data reload the tree and grid when
' they finish.
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports KeirinCom
Imports KeirinCom.KeirinJPDataAccess
Imports System.Data.SQLite
Imports System.Text
Imports System.Net.NetworkInformation

Partial Class MainForm
#Disable Warning IDE0044 ' 読み取り専用の修飾子を追加します
	''' <summary>
	''' Date in yyyyMMdd form. Every Mid slice in this class assumes that layout (1,4 year; 5,2
	''' month; 7,2 day). It is set by the constructor and by the date dialog, and every load reads
	''' it.
	''' </summary>
	Private _Kaisaibi As String
#Enable Warning IDE0044 ' 読み取り専用の修飾子を追加します
	''' <summary>
	''' Tree filter passed to ReadRaceInfo. An empty string means every meeting of the date;
	''' otherwise it holds the two characters after the "k" in the clicked node's name. The bulk
	''' fetch and the race-card close handler reuse it. The date change, schedule refetch and
	''' maintenance reloads pass "" directly and leave this field as it was.
	''' </summary>
	Private _tvwSelectKaijyoNo As String = ""
	''' <summary>
	''' One race, with every grid cell already formatted as display text, so SetRaceInfo only copies
	''' strings. Each kekkaN triple (Kaime, Haraimodoshi, Ninki) and hatsubaiHyosuN comes from the
	''' kekkaN and hatsubaiHyosuN columns, for N from 1 to 7. Several combinations inside one triple
	''' are joined with vbCr, one per line.
	''' </summary>
	Private Structure RaceInfoStruct
		''' <summary>
		''' Last style band that SetTimeColor applied: 0 none yet, 1 chushi, 2 past deadline, 3 five
		''' minutes or more left, 4 between two and five minutes, 5/6 two minutes to one minute with
		''' On/Off blink, 7/8 one minute or less with On/Off blink. ReadRaceInfo resets it to 0, so
		''' a reload restyles every row.
		''' </summary>
		Dim drawStatus As Integer
		Dim kaijyoNo As String
		Dim kaijyoName As String
		Dim raceNo As String
		Dim raceNum As Integer
		Dim raceName As String
		Dim grade As String
		Dim gradeMoji As String
		''' <summary>
		''' Date string followed by the stored hhmm text, for example the date and "1530".
		''' Characters 9-10 and 11-12 of that string build denwaShimekiriMoji "15時30分".
		''' </summary>
		Dim denwaShimekiri As String
		Dim denwaShimekiriMoji As String
		''' <summary>
		''' Parsed from the date and the first four characters of the stored value. SetTimeColor
		''' compares it with Now to pick a colour band.
		''' </summary>
		Dim denwaShimekiriDateTime As Date
		Dim shussoTime As String
		Dim ninzu As String
		Dim chushiFlg As String
		Dim kekka1Kaime As String
		Dim kekka1Haraimodoshi As String
		Dim kekka1Ninki As String
		Dim hatsubaiHyosu1 As String
		Dim kekka2Kaime As String
		Dim kekka2Haraimodoshi As String
		Dim kekka2Ninki As String
		Dim hatsubaiHyosu2 As String
		Dim kekka3Kaime As String
		Dim kekka3Haraimodoshi As String
		Dim kekka3Ninki As String
		Dim hatsubaiHyosu3 As String
		Dim kekka4Kaime As String
		Dim kekka4Haraimodoshi As String
		Dim kekka4Ninki As String
		Dim hatsubaiHyosu4 As String
		Dim kekka5Kaime As String
		Dim kekka5Haraimodoshi As String
		Dim kekka5Ninki As String
		Dim hatsubaiHyosu5 As String
		Dim kekka6Kaime As String
		Dim kekka6Haraimodoshi As String
		Dim kekka6Ninki As String
		Dim hatsubaiHyosu6 As String
		Dim kekka7Kaime As String
		Dim kekka7Haraimodoshi As String
		Dim kekka7Ninki As String
		Dim hatsubaiHyosu7 As String
		Dim RaceBunsekiForm As System.Windows.Forms.Form
	End Structure
	''' <summary>
	''' Race list, used 1-based. ReDim _RaceInfo(0) stands for "no races", and UBound equals the
	''' race count, so every loop over it runs 1 To UBound and does nothing when the list is empty.
	''' </summary>
	Private _RaceInfo() As RaceInfoStruct
	''' <summary>
	''' Becomes 1 only after the Close button's confirmation, so FormClosing does not ask the same
	''' question a second time.
	''' </summary>
	Private _EndFlg As Integer = 0
	''' <summary>
	''' Suffix "On" or "Off" added to the TimeBefore1/TimeBefore2 style names. SetTimeColor flips it
	''' at the end of every call, so rows within two minutes of their deadline switch between two
	''' styles each Timer2 tick.
	''' </summary>
	Private _DenwaShimekiriAlertColor As String = "On"
	''' <summary>
	''' Alert thresholds in seconds left before the deadline: 300, 120 and 60. SetTimeColor compares
	''' DateDiff results against them, so they must stay in descending order for its bands to work.
	''' </summary>
	Private _TimeAlertSecond1 As Integer = 5 * 60
	Private _TimeAlertSecond2 As Integer = 2 * 60
	Private _TimeAlertSecond3 As Integer = 60
	''' <summary>
	''' Fixed column indexes for the 15-column grid (0 to 14), matching Cols.Count = 15 in
	''' ClearC1FlexGridProgram. Each result group takes four adjacent columns (7-10 and 11-14),
	''' because the header merges span Kekka to Kekka+3.
	''' </summary>
	Private _ColKaijyoName As Integer = 0
	Private _ColRaceNo As Integer = 1
	Private _ColDeadLine As Integer = 2
	Private _ColYomikomi As Integer = 3
	Private _ColGrade As Integer = 4
	Private _ColRaceName As Integer = 5
	Private _ColNinzu As Integer = 6
	Private _Col2RTKekka As Integer = 7
	Private _Col2RTHaraimodoshi As Integer = 8
	Private _Col2RTHaraimodoshiNinki As Integer = 9
	Private _Col2RTHyosu As Integer = 10
	Private _Col3RTKekka As Integer = 11
	Private _Col3RTHaraimodoshi As Integer = 12
	Private _Col3RTHaraimodoshiNinki As Integer = 13
	Private _Col3RTHyosu As Integer = 14
#Region "生成処理"
	''' <summary>
	''' Builds the form for the date pKaisaibi. Both timers stay off while the grid is configured,
	''' its header is built and the tree and races are loaded with the initial empty filter. They
	''' start only once _RaceInfo is filled, so no tick runs against a half-built grid. Any
	''' exception goes to ExceptionProcess and the constructor still returns.
	''' </summary>
	Public Sub New(pKaisaibi As String)

		' Windows フォーム デザイナで必要です。
		InitializeComponent()
		Try
			_Kaisaibi = pKaisaibi
			Timer1.Enabled = False
			Timer2.Enabled = False
			' Double buffering with painting confined to WM_PAINT reduces flicker when the tiled
			' background image repaints.
			Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True) ' ダブルバッファリングを有効にする。
			Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True) ' 再描画のためのコードを書き込む。
			Me.SetStyle(ControlStyles.UserPaint, True)
			Me.Icon = My.Resources.softicon
			Me.Text = APP_TITLE & " Version " & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString & "." & My.Application.Info.Version.Revision.ToString
			Me.BackgroundImage = My.Resources.titleBack3
			Me.BackgroundImageLayout = ImageLayout.Tile
			ToolStripLabelTime.Text = ""
			' Turns yyyyMMdd into year/month/day text with 年, 月 and 日. Mid returns shorter or
			' empty parts for a short string instead of throwing.
			BtnKaisaibi.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日"
			ClearKaijyoInfo()
			' Grid setup runs in a fixed order: double buffering and shared cell styles from the
			' helper modules first, then ClearC1FlexGridProgram builds the header rows that use
			' those styles.
			ControlCom.EnableDoubleBuffering(C1FlexGridProgram)
			FlexGridCom.SetFlexGridCellStyle(C1FlexGridProgram)
			ClearC1FlexGridProgram()
			' Hover and owner-draw handlers come from FlexGridCom. OwnerDrawCell fires only
			' because DrawMode is set to OwnerDraw just before that handler is attached.
			AddHandler C1FlexGridProgram.MouseEnterCell, AddressOf FlexGridCom.C1FlexGrid_MouseEnterCell
			AddHandler C1FlexGridProgram.MouseLeaveCell, AddressOf FlexGridCom.C1FlexGrid_MouseLeaveCell
			C1FlexGridProgram.DrawMode = DrawModeEnum.OwnerDraw
			AddHandler C1FlexGridProgram.OwnerDrawCell, AddressOf FlexGridCom.C1FlexGrid_OwnerDrawCell
			' Initial load of all meetings for the date. _tvwSelectKaijyoNo is still "", so
			' ReadRaceInfo reads every race.
			KaisaiJyoSet(_Kaisaibi)
			ReadRaceInfo(_Kaisaibi, _tvwSelectKaijyoNo)
			SetRaceInfo()
			' Timer1 runs the clock at half-second steps; Timer2 runs the one-second colour
			' refresh and blink.
			Timer1.Interval = 500
			Timer2.Interval = 1000
			Timer1.Enabled = True
			Timer2.Enabled = True
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
#End Region
#Region "ボタン"
	''' <summary>
	''' Enables or disables the four main buttons together. Handlers that call DoEvents or wait on a
	''' worker turn them off first so a second click can't start another load, and they turn them
	''' back on in Finally. Toolbar buttons are not covered.
	''' </summary>
	Private Sub ButtonState(pEnable As Boolean)
		Try
			BtnKaisaibi.Enabled = pEnable
			BtnBangumihyo.Enabled = pEnable
			BtnIkkatsuShutoku.Enabled = pEnable
			BtnClose.Enabled = pEnable
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
#End Region
#Region "競輪場登録及び表示"
	''' <summary>
	''' Empties the tree only. KaisaiJyoSet rebuilds it later.
	''' </summary>
	Private Sub ClearKaijyoInfo()
		Try
			TreeViewKaijyo.Nodes.Clear()
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
	''' <summary>
	''' Rebuilds the meeting tree for pKaisaibi. There is one root node keyed "r" and one child per
	''' KaisaiInfo row, keyed "k" plus kaijyoNo and sorted by kaijyoNo. NodeMouseClick parses those
	''' keys back into the race filter. For an empty date only the root is added.
	''' </summary>
	Private Sub KaisaiJyoSet(pKaisaibi As String)
		Try
			TreeViewKaijyo.Nodes.Clear()
			TreeViewKaijyo.ImageList = ImageList1
			Dim tvwNode As System.Windows.Forms.TreeNode
			' Image index 0 is the normal icon and 1 the selected icon, for the root and every
			' meeting node.
			tvwNode = TreeViewKaijyo.Nodes.Add("r", "競輪場", 0, 1)
			If pKaisaibi = "" Then
				Exit Sub
			End If
			Dim kaijyoNo As String
			Dim nichi As Integer
			Dim nichiMoji As String = ""
			Dim grade As String = ""
			Dim gradeMoji As String = ""
			Dim SQL As New StringBuilder("")
			SQL.Append("SELECT * FROM KaisaiInfo WHERE kaisaibi=@kaisaibi")
			SQL.Append(" ORDER BY kaijyoNo ASC")
			Using cn As SQLiteConnection = DBManager.GetConnectDB()
				Using cmd As New SQLiteCommand(SQL.ToString(), cn)
					cmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
					Using da As New SQLiteDataAdapter(cmd)
						Using dtb As New DataTable
							da.Fill(dtb)
							For i As Integer = 0 To dtb.Rows.Count - 1
								' DBNull2Int/DBNull2Str return the converted value for columns
								' that may be NULL.
								nichi = TypeChangeCom.DBNull2Int(dtb.Rows(i)("nichime"))
								kaijyoNo = TypeChangeCom.DBNull2Str(dtb.Rows(i)("kaijyoNo"))
								grade = TypeChangeCom.DBNull2Str(dtb.Rows(i)("grade"))
								gradeMoji = KeirinInfo.GetGradeName(grade)
								' Day label from nichime: 9 gives 最終日, 0 gives an empty label, 1
								' gives 初日, and any other value gives the full-width number plus
								' 日目 (3 becomes "３日目").
								If nichi = "9" Then
									nichiMoji = "最終日"
								ElseIf nichi = 0 Then
									nichiMoji = ""
								ElseIf nichi = 1 Then
									nichiMoji = "初　日"
								Else
									nichiMoji = StrConv(nichi.ToString, VbStrConv.Wide) & "日目"
								End If
								' Looks up the root by key each time and adds the meeting under
								' it, with text such as kaijyoNo:name(grade:day). NodeMouseClick
								' takes two characters after the "k", so kaijyoNo is expected to
								' be two characters long.
								tvwNode = TreeViewKaijyo.Nodes.Find("r", True)(0).Nodes.Add("k" & kaijyoNo, kaijyoNo & ":" & KeirinInfo.GetKaijyoName(kaijyoNo) & "(" & gradeMoji & ":" & nichiMoji & ")", 0, 1)
							Next
						End Using
					End Using
				End Using
			End Using
			' Expands the root so the meetings show without a click.
			TreeViewKaijyo.Nodes(0).Expand()
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
#End Region
	''' <summary>
	''' Rebuilds _RaceInfo for a date, optionally limited to one meeting, in denwaShimekiri order,
	''' and formats every display string. It does not touch the grid; callers follow it with
	''' SetRaceInfo. An empty date returns at once and keeps the previous array.
	''' </summary>
	Private Sub ReadRaceInfo(pKaisaibi As String, pKaijyoNo As String)
		Try
			If pKaisaibi = "" Then
				Exit Sub
			End If
			' Clears the list before querying, so an exception in the connection or Fill leaves no
			' races instead of the previous date's data.
			ReDim _RaceInfo(0)
			Dim kaijyoNo As String
			Dim raceNo As String
			Dim cnt As Integer = 0
			Dim denwaShimekiri As String
			Dim SQL As New StringBuilder("")
			' LEFT JOIN keeps races that have no matching KaisaiInfo row. The kaijyoNo filter and
			' its parameter are added only when a meeting is selected, so the SQL and the
			' parameters always match.
			SQL.Append("SELECT * FROM RaceInfo R LEFT JOIN KaisaiInfo K ON R.kaisaibi = K.kaisaibi AND R.kaijyoNo = K.kaijyoNo")
			If pKaijyoNo <> "" Then
				SQL.Append(" WHERE R.kaisaibi=@kaisaibi")
				SQL.Append(" AND R.kaijyoNo=@kaijyoNo")
				SQL.Append(" ORDER BY R.denwaShimekiri ASC")
			Else
				SQL.Append(" WHERE R.kaisaibi=@kaisaibi")
				SQL.Append(" ORDER BY R.denwaShimekiri ASC")
			End If
			Using cn As SQLiteConnection = DBManager.GetConnectDB()
				Using cmd As New SQLiteCommand(SQL.ToString(), cn)
					cmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
					If pKaijyoNo <> "" Then
						cmd.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
					End If
					Using da As New SQLiteDataAdapter(cmd)
						Using dtb As New DataTable
							da.Fill(dtb)
							' Sized to the row count and then grown with Preserve each pass. After
							' the loop cnt equals the row count, row i lands in element i+1, and
							' element 0 stays empty.
							ReDim _RaceInfo(dtb.Rows.Count)
							For i As Integer = 0 To dtb.Rows.Count - 1
								cnt = cnt + 1
								ReDim Preserve _RaceInfo(cnt)
								kaijyoNo = TypeChangeCom.DBNull2Str(dtb.Rows(i)("kaijyoNo"))
								raceNo = TypeChangeCom.DBNull2Str(dtb.Rows(i)("raceNo"))
								' Zero forces SetTimeColor to style this row, whatever band it
								' falls in.
								_RaceInfo(cnt).drawStatus = 0
								_RaceInfo(cnt).kaijyoNo = kaijyoNo
								_RaceInfo(cnt).kaijyoName = KeirinInfo.GetKaijyoName(kaijyoNo)
								_RaceInfo(cnt).raceNo = raceNo
								_RaceInfo(cnt).raceNum = TypeChangeCom.str2Int(raceNo)
								_RaceInfo(cnt).raceName = TypeChangeCom.DBNull2Str(dtb.Rows(i)("raceName"))
								_RaceInfo(cnt).grade = TypeChangeCom.DBNull2Str(dtb.Rows(i)("grade"))
								_RaceInfo(cnt).gradeMoji = KeirinInfo.GetGradeName(_RaceInfo(cnt).grade)
								denwaShimekiri = TypeChangeCom.DBNull2Str(dtb.Rows(i)("denwashimekiri"))
								' Example: a stored "1530" gives denwaShimekiriMoji "15時30分" and a
								' Date at 15:30 on the race date. CDate throws on text it can't
								' parse; the outer Catch then stops the load with only the earlier
								' rows filled.
								_RaceInfo(cnt).denwaShimekiri = pKaisaibi & denwaShimekiri
								_RaceInfo(cnt).denwaShimekiriMoji = Mid(_RaceInfo(cnt).denwaShimekiri, 9, 2) & "時" & Mid(_RaceInfo(cnt).denwaShimekiri, 11, 2) & "分"
								_RaceInfo(cnt).denwaShimekiriDateTime = CDate(Mid(pKaisaibi, 1, 4) & "/" & Mid(pKaisaibi, 5, 2) & "/" & Mid(pKaisaibi, 7, 2) & " " & Mid(denwaShimekiri, 1, 2) & ":" & Mid(denwaShimekiri, 3, 2))
								_RaceInfo(cnt).ninzu = TypeChangeCom.DBNull2Str(dtb.Rows(i)("ninzu"))
								_RaceInfo(cnt).chushiFlg = TypeChangeCom.DBNull2Str(dtb.Rows(i)("chushiFlg"))
								' A NULL vote count stays an empty cell; any other value gets
								' thousands separators and 票, so 12345 becomes "12,345票".
								If Not TypeOf dtb.Rows(i)("hatsubaiHyosu1") Is System.DBNull Then
									_RaceInfo(cnt).hatsubaiHyosu1 = TypeChangeCom.DBNull2Int(dtb.Rows(i)("hatsubaiHyosu1")).ToString("#,0") & "票"
								Else
									_RaceInfo(cnt).hatsubaiHyosu1 = ""
								End If
								If Not TypeOf dtb.Rows(i)("hatsubaiHyosu2") Is System.DBNull Then
									_RaceInfo(cnt).hatsubaiHyosu2 = TypeChangeCom.DBNull2Int(dtb.Rows(i)("hatsubaiHyosu2")).ToString("#,0") & "票"
								Else
									_RaceInfo(cnt).hatsubaiHyosu2 = ""
								End If
								If Not TypeOf dtb.Rows(i)("hatsubaiHyosu3") Is System.DBNull Then
									_RaceInfo(cnt).hatsubaiHyosu3 = TypeChangeCom.DBNull2Int(dtb.Rows(i)("hatsubaiHyosu3")).ToString("#,0") & "票"
								Else
									_RaceInfo(cnt).hatsubaiHyosu3 = ""
								End If
								If Not TypeOf dtb.Rows(i)("hatsubaiHyosu4") Is System.DBNull Then
									_RaceInfo(cnt).hatsubaiHyosu4 = TypeChangeCom.DBNull2Int(dtb.Rows(i)("hatsubaiHyosu4")).ToString("#,0") & "票"
								Else
									_RaceInfo(cnt).hatsubaiHyosu4 = ""
								End If
								If Not TypeOf dtb.Rows(i)("hatsubaiHyosu5") Is System.DBNull Then
									_RaceInfo(cnt).hatsubaiHyosu5 = TypeChangeCom.DBNull2Int(dtb.Rows(i)("hatsubaiHyosu5")).ToString("#,0") & "票"
								Else
									_RaceInfo(cnt).hatsubaiHyosu5 = ""
								End If
								If Not TypeOf dtb.Rows(i)("hatsubaiHyosu6") Is System.DBNull Then
									_RaceInfo(cnt).hatsubaiHyosu6 = TypeChangeCom.DBNull2Int(dtb.Rows(i)("hatsubaiHyosu6")).ToString("#,0") & "票"
								Else
									_RaceInfo(cnt).hatsubaiHyosu6 = ""
								End If
								If Not TypeOf dtb.Rows(i)("hatsubaiHyosu7") Is System.DBNull Then
									_RaceInfo(cnt).hatsubaiHyosu7 = TypeChangeCom.DBNull2Int(dtb.Rows(i)("hatsubaiHyosu7")).ToString("#,0") & "票"
								Else
									_RaceInfo(cnt).hatsubaiHyosu7 = ""
								End If
								' Per-row result texts start empty, so a race without kakuteiFlg
								' "1" shows blank result cells.
								Dim kekka1Kaime As String = ""
								Dim kekka1Haraimodoshi As String = ""
								Dim kekka1Ninki As String = ""
								Dim kekka2Kaime As String = ""
								Dim kekka2Haraimodoshi As String = ""
								Dim kekka2Ninki As String = ""
								Dim kekka3Kaime As String = ""
								Dim kekka3Haraimodoshi As String = ""
								Dim kekka3Ninki As String = ""
								Dim kekka4Kaime As String = ""
								Dim kekka4Haraimodoshi As String = ""
								Dim kekka4Ninki As String = ""
								Dim kekka5Kaime As String = ""
								Dim kekka5Haraimodoshi As String = ""
								Dim kekka5Ninki As String = ""
								Dim kekka6Kaime As String = ""
								Dim kekka6Haraimodoshi As String = ""
								Dim kekka6Ninki As String = ""
								Dim kekka7Kaime As String = ""
								Dim kekka7Haraimodoshi As String = ""
								Dim kekka7Ninki As String = ""
								Dim kakuteiFlg As String = TypeChangeCom.DBNull2Str(dtb.Rows(i)("kakuteiFlg"))
								Dim kekka1 As String = TypeChangeCom.DBNull2Str(dtb.Rows(i)("kekka1"))
								Dim kekka2 As String = TypeChangeCom.DBNull2Str(dtb.Rows(i)("kekka2"))
								Dim kekka3 As String = TypeChangeCom.DBNull2Str(dtb.Rows(i)("kekka3"))
								Dim kekka4 As String = TypeChangeCom.DBNull2Str(dtb.Rows(i)("kekka4"))
								Dim kekka5 As String = TypeChangeCom.DBNull2Str(dtb.Rows(i)("kekka5"))
								Dim kekka6 As String = TypeChangeCom.DBNull2Str(dtb.Rows(i)("kekka6"))
								Dim kekka7 As String = TypeChangeCom.DBNull2Str(dtb.Rows(i)("kekka7"))
								' Results are parsed only when kakuteiFlg is "1". The seven blocks
								' below are identical apart from the number in the variable names,
								' so a change to one needs repeating in all seven.
								If kakuteiFlg = "1" Then
									' Keywords are tested in this order and the first match wins.
									' A string that contains both 中止 and 返還 is therefore shown as
									' 中止. 特払 gets the fixed amount text "70円", and the other
									' keywords get 返還 or "－".
									If InStr(1, kekka1, "未発売", CompareMethod.Text) <> 0 Then
										kekka1Kaime = "未発売"
										kekka1Haraimodoshi = "－"
										kekka1Ninki = "－"
									ElseIf InStr(1, kekka1, "未実施", CompareMethod.Text) <> 0 Then
										kekka1Kaime = "未実施"
										kekka1Haraimodoshi = "返還"
										kekka1Ninki = "－"
									ElseIf InStr(1, kekka1, "中止", CompareMethod.Text) <> 0 Then
										kekka1Kaime = "中止"
										kekka1Haraimodoshi = "返還"
										kekka1Ninki = "－"
									ElseIf InStr(1, kekka1, "不成立", CompareMethod.Text) <> 0 Then
										kekka1Kaime = "不成立"
										kekka1Haraimodoshi = "返還"
										kekka1Ninki = "－"
									ElseIf InStr(1, kekka1, "返還", CompareMethod.Text) <> 0 Then
										kekka1Kaime = "返還"
										kekka1Haraimodoshi = "返還"
										kekka1Ninki = "－"
									ElseIf InStr(1, kekka1, "特払", CompareMethod.Text) <> 0 Then
										kekka1Kaime = "特払"
										kekka1Haraimodoshi = "70円"
										kekka1Ninki = "－"
									Else
										' Otherwise the string holds "/"-separated entries of the
										' form kaime:amount:ninki. Example: "1-2:1230:3/2-1:450:1"
										' gives kaime "1-2" vbCr "2-1", amount "1,230円" vbCr
										' "450円" and ninki "3" vbCr "1". An entry with fewer than
										' three parts throws, and the outer Catch ends the load.
										Dim kekka() As String = Split(kekka1, "/")
										For j As Integer = 0 To UBound(kekka)
											' A 無投票 entry uses only its first two parts, replaces
											' whatever earlier entries built and sets ninki to
											' "－". Later entries are then appended after it.
											If InStr(1, kekka(j), "無投票", CompareMethod.Text) <> 0 Then
												Dim kekka_ As String() = Split(kekka(j), ":")
												kekka1Kaime = kekka_(0)
												kekka1Haraimodoshi = kekka_(1)
												kekka1Ninki = "－"
											Else
												Dim kekka_ As String() = Split(kekka(j), ":")
												' The first entry sets each field and later ones
												' append on a new line. A numeric amount is
												' formatted with separators and 円; any other text is
												' copied unchanged.
												If kekka1Kaime = "" Then
													kekka1Kaime = kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka1Haraimodoshi = CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka1Haraimodoshi = kekka_(1)
													End If
													kekka1Ninki = kekka_(2)
												Else
													kekka1Kaime = kekka1Kaime & vbCr & kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka1Haraimodoshi = kekka1Haraimodoshi & vbCr & CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka1Haraimodoshi = kekka1Haraimodoshi & vbCr & kekka_(1)
													End If
													kekka1Ninki = kekka1Ninki & vbCr & kekka_(2)
												End If
											End If
										Next
									End If
									' Same parsing for kekka2, which SetRaceInfo shows in the ２車単
									' columns.
									If InStr(1, kekka2, "未発売", CompareMethod.Text) <> 0 Then
										kekka2Kaime = "未発売"
										kekka2Haraimodoshi = "－"
										kekka2Ninki = "－"
									ElseIf InStr(1, kekka2, "未実施", CompareMethod.Text) <> 0 Then
										kekka2Kaime = "未実施"
										kekka2Haraimodoshi = "返還"
										kekka2Ninki = "－"
									ElseIf InStr(1, kekka2, "中止", CompareMethod.Text) <> 0 Then
										kekka2Kaime = "中止"
										kekka2Haraimodoshi = "返還"
										kekka2Ninki = "－"
									ElseIf InStr(1, kekka2, "不成立", CompareMethod.Text) <> 0 Then
										kekka2Kaime = "不成立"
										kekka2Haraimodoshi = "返還"
										kekka2Ninki = "－"
									ElseIf InStr(1, kekka2, "返還", CompareMethod.Text) <> 0 Then
										kekka2Kaime = "返還"
										kekka2Haraimodoshi = "返還"
										kekka2Ninki = "－"
									ElseIf InStr(1, kekka2, "特払", CompareMethod.Text) <> 0 Then
										kekka2Kaime = "特払"
										kekka2Haraimodoshi = "70円"
										kekka2Ninki = "－"
									Else
										Dim kekka() As String = Split(kekka2, "/")
										For j As Integer = 0 To UBound(kekka)
											If InStr(1, kekka(j), "無投票", CompareMethod.Text) <> 0 Then
												Dim kekka_ As String() = Split(kekka(j), ":")
												kekka2Kaime = kekka_(0)
												kekka2Haraimodoshi = kekka_(1)
												kekka2Ninki = "－"
											Else
												Dim kekka_ As String() = Split(kekka(j), ":")
												If kekka2Kaime = "" Then
													kekka2Kaime = kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka2Haraimodoshi = CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka2Haraimodoshi = kekka_(1)
													End If
													kekka2Ninki = kekka_(2)
												Else
													kekka2Kaime = kekka2Kaime & vbCr & kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka2Haraimodoshi = kekka2Haraimodoshi & vbCr & CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka2Haraimodoshi = kekka2Haraimodoshi & vbCr & kekka_(1)
													End If
													kekka2Ninki = kekka2Ninki & vbCr & kekka_(2)
												End If
											End If
										Next
									End If
									' Same parsing for kekka3. It is kept in the array; this
									' form's grid does not show it.
									If InStr(1, kekka3, "未発売", CompareMethod.Text) <> 0 Then
										kekka3Kaime = "未発売"
										kekka3Haraimodoshi = "－"
										kekka3Ninki = "－"
									ElseIf InStr(1, kekka3, "未実施", CompareMethod.Text) <> 0 Then
										kekka3Kaime = "未実施"
										kekka3Haraimodoshi = "返還"
										kekka3Ninki = "－"
									ElseIf InStr(1, kekka3, "中止", CompareMethod.Text) <> 0 Then
										kekka3Kaime = "中止"
										kekka3Haraimodoshi = "返還"
										kekka3Ninki = "－"
									ElseIf InStr(1, kekka3, "不成立", CompareMethod.Text) <> 0 Then
										kekka3Kaime = "不成立"
										kekka3Haraimodoshi = "返還"
										kekka3Ninki = "－"
									ElseIf InStr(1, kekka3, "返還", CompareMethod.Text) <> 0 Then
										kekka3Kaime = "返還"
										kekka3Haraimodoshi = "返還"
										kekka3Ninki = "－"
									ElseIf InStr(1, kekka3, "特払", CompareMethod.Text) <> 0 Then
										kekka3Kaime = "特払"
										kekka3Haraimodoshi = "70円"
										kekka3Ninki = "－"
									Else
										Dim kekka() As String = Split(kekka3, "/")
										For j As Integer = 0 To UBound(kekka)
											If InStr(1, kekka(j), "無投票", CompareMethod.Text) <> 0 Then
												Dim kekka_ As String() = Split(kekka(j), ":")
												kekka3Kaime = kekka_(0)
												kekka3Haraimodoshi = kekka_(1)
												kekka3Ninki = "－"
											Else
												Dim kekka_ As String() = Split(kekka(j), ":")
												If kekka3Kaime = "" Then
													kekka3Kaime = kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka3Haraimodoshi = CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka3Haraimodoshi = kekka_(1)
													End If
													kekka3Ninki = kekka_(2)
												Else
													kekka3Kaime = kekka3Kaime & vbCr & kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka3Haraimodoshi = kekka3Haraimodoshi & vbCr & CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka3Haraimodoshi = kekka3Haraimodoshi & vbCr & kekka_(1)
													End If
													kekka3Ninki = kekka3Ninki & vbCr & kekka_(2)
												End If
											End If
										Next
									End If
									' Same parsing for kekka4. It is stored only; the grid does
									' not show it.
									If InStr(1, kekka4, "未発売", CompareMethod.Text) <> 0 Then
										kekka4Kaime = "未発売"
										kekka4Haraimodoshi = "－"
										kekka4Ninki = "－"
									ElseIf InStr(1, kekka4, "未実施", CompareMethod.Text) <> 0 Then
										kekka4Kaime = "未実施"
										kekka4Haraimodoshi = "返還"
										kekka4Ninki = "－"
									ElseIf InStr(1, kekka4, "中止", CompareMethod.Text) <> 0 Then
										kekka4Kaime = "中止"
										kekka4Haraimodoshi = "返還"
										kekka4Ninki = "－"
									ElseIf InStr(1, kekka4, "不成立", CompareMethod.Text) <> 0 Then
										kekka4Kaime = "不成立"
										kekka4Haraimodoshi = "返還"
										kekka4Ninki = "－"
									ElseIf InStr(1, kekka4, "返還", CompareMethod.Text) <> 0 Then
										kekka4Kaime = "返還"
										kekka4Haraimodoshi = "返還"
										kekka4Ninki = "－"
									ElseIf InStr(1, kekka4, "特払", CompareMethod.Text) <> 0 Then
										kekka4Kaime = "特払"
										kekka4Haraimodoshi = "70円"
										kekka4Ninki = "－"
									Else
										Dim kekka() As String = Split(kekka4, "/")
										For j As Integer = 0 To UBound(kekka)
											If InStr(1, kekka(j), "無投票", CompareMethod.Text) <> 0 Then
												Dim kekka_ As String() = Split(kekka(j), ":")
												kekka4Kaime = kekka_(0)
												kekka4Haraimodoshi = kekka_(1)
												kekka4Ninki = "－"
											Else
												Dim kekka_ As String() = Split(kekka(j), ":")
												If kekka4Kaime = "" Then
													kekka4Kaime = kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka4Haraimodoshi = CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka4Haraimodoshi = kekka_(1)
													End If
													kekka4Ninki = kekka_(2)
												Else
													kekka4Kaime = kekka4Kaime & vbCr & kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka4Haraimodoshi = kekka4Haraimodoshi & vbCr & CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka4Haraimodoshi = kekka4Haraimodoshi & vbCr & kekka_(1)
													End If
													kekka4Ninki = kekka4Ninki & vbCr & kekka_(2)
												End If
											End If
										Next
									End If
									' Same parsing for kekka5. It is stored only; the grid does
									' not show it.
									If InStr(1, kekka5, "未発売", CompareMethod.Text) <> 0 Then
										kekka5Kaime = "未発売"
										kekka5Haraimodoshi = "－"
										kekka5Ninki = "－"
									ElseIf InStr(1, kekka5, "未実施", CompareMethod.Text) <> 0 Then
										kekka5Kaime = "未実施"
										kekka5Haraimodoshi = "返還"
										kekka5Ninki = "－"
									ElseIf InStr(1, kekka5, "中止", CompareMethod.Text) <> 0 Then
										kekka5Kaime = "中止"
										kekka5Haraimodoshi = "返還"
										kekka5Ninki = "－"
									ElseIf InStr(1, kekka5, "不成立", CompareMethod.Text) <> 0 Then
										kekka5Kaime = "不成立"
										kekka5Haraimodoshi = "返還"
										kekka5Ninki = "－"
									ElseIf InStr(1, kekka5, "返還", CompareMethod.Text) <> 0 Then
										kekka5Kaime = "返還"
										kekka5Haraimodoshi = "返還"
										kekka5Ninki = "－"
									ElseIf InStr(1, kekka5, "特払", CompareMethod.Text) <> 0 Then
										kekka5Kaime = "特払"
										kekka5Haraimodoshi = "70円"
										kekka5Ninki = "－"
									Else
										Dim kekka() As String = Split(kekka5, "/")
										For j As Integer = 0 To UBound(kekka)
											If InStr(1, kekka(j), "無投票", CompareMethod.Text) <> 0 Then
												Dim kekka_ As String() = Split(kekka(j), ":")
												kekka5Kaime = kekka_(0)
												kekka5Haraimodoshi = kekka_(1)
												kekka5Ninki = "－"
											Else
												Dim kekka_ As String() = Split(kekka(j), ":")
												If kekka5Kaime = "" Then
													kekka5Kaime = kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka5Haraimodoshi = CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka5Haraimodoshi = kekka_(1)
													End If
													kekka5Ninki = kekka_(2)
												Else
													kekka5Kaime = kekka5Kaime & vbCr & kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka5Haraimodoshi = kekka5Haraimodoshi & vbCr & CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka5Haraimodoshi = kekka5Haraimodoshi & vbCr & kekka_(1)
													End If
													kekka5Ninki = kekka5Ninki & vbCr & kekka_(2)
												End If
											End If
										Next
									End If
									' Same parsing for kekka6, which SetRaceInfo shows in the ３連単
									' columns.
									If InStr(1, kekka6, "未発売", CompareMethod.Text) <> 0 Then
										kekka6Kaime = "未発売"
										kekka6Haraimodoshi = "－"
										kekka6Ninki = "－"
									ElseIf InStr(1, kekka6, "未実施", CompareMethod.Text) <> 0 Then
										kekka6Kaime = "未実施"
										kekka6Haraimodoshi = "返還"
										kekka6Ninki = "－"
									ElseIf InStr(1, kekka6, "中止", CompareMethod.Text) <> 0 Then
										kekka6Kaime = "中止"
										kekka6Haraimodoshi = "返還"
										kekka6Ninki = "－"
									ElseIf InStr(1, kekka6, "不成立", CompareMethod.Text) <> 0 Then
										kekka6Kaime = "不成立"
										kekka6Haraimodoshi = "返還"
										kekka6Ninki = "－"
									ElseIf InStr(1, kekka6, "返還", CompareMethod.Text) <> 0 Then
										kekka6Kaime = "返還"
										kekka6Haraimodoshi = "返還"
										kekka6Ninki = "－"
									ElseIf InStr(1, kekka6, "特払", CompareMethod.Text) <> 0 Then
										kekka6Kaime = "特払"
										kekka6Haraimodoshi = "70円"
										kekka6Ninki = "－"
									Else
										Dim kekka() As String = Split(kekka6, "/")
										For j As Integer = 0 To UBound(kekka)
											If InStr(1, kekka(j), "無投票", CompareMethod.Text) <> 0 Then
												Dim kekka_ As String() = Split(kekka(j), ":")
												kekka6Kaime = kekka_(0)
												kekka6Haraimodoshi = kekka_(1)
												kekka6Ninki = "－"
											Else
												Dim kekka_ As String() = Split(kekka(j), ":")
												If kekka6Kaime = "" Then
													kekka6Kaime = kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka6Haraimodoshi = CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka6Haraimodoshi = kekka_(1)
													End If
													kekka6Ninki = kekka_(2)
												Else
													kekka6Kaime = kekka6Kaime & vbCr & kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka6Haraimodoshi = kekka6Haraimodoshi & vbCr & CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka6Haraimodoshi = kekka6Haraimodoshi & vbCr & kekka_(1)
													End If
													kekka6Ninki = kekka6Ninki & vbCr & kekka_(2)
												End If
											End If
										Next
									End If
									' Same parsing for kekka7. It is stored only; the grid does
									' not show it.
									If InStr(1, kekka7, "未発売", CompareMethod.Text) <> 0 Then
										kekka7Kaime = "未発売"
										kekka7Haraimodoshi = "－"
										kekka7Ninki = "－"
									ElseIf InStr(1, kekka7, "未実施", CompareMethod.Text) <> 0 Then
										kekka7Kaime = "未実施"
										kekka7Haraimodoshi = "返還"
										kekka7Ninki = "－"
									ElseIf InStr(1, kekka7, "中止", CompareMethod.Text) <> 0 Then
										kekka7Kaime = "中止"
										kekka7Haraimodoshi = "返還"
										kekka7Ninki = "－"
									ElseIf InStr(1, kekka7, "不成立", CompareMethod.Text) <> 0 Then
										kekka7Kaime = "不成立"
										kekka7Haraimodoshi = "返還"
										kekka7Ninki = "－"
									ElseIf InStr(1, kekka7, "返還", CompareMethod.Text) <> 0 Then
										kekka7Kaime = "返還"
										kekka7Haraimodoshi = "返還"
										kekka7Ninki = "－"
									ElseIf InStr(1, kekka7, "特払", CompareMethod.Text) <> 0 Then
										kekka7Kaime = "特払"
										kekka7Haraimodoshi = "70円"
										kekka7Ninki = "－"
									Else
										Dim kekka() As String = Split(kekka7, "/")
										For j As Integer = 0 To UBound(kekka)
											If InStr(1, kekka(j), "無投票", CompareMethod.Text) <> 0 Then
												Dim kekka_ As String() = Split(kekka(j), ":")
												kekka7Kaime = kekka_(0)
												kekka7Haraimodoshi = kekka_(1)
												kekka7Ninki = "－"
											Else
												Dim kekka_ As String() = Split(kekka(j), ":")
												If kekka7Kaime = "" Then
													kekka7Kaime = kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka7Haraimodoshi = CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka7Haraimodoshi = kekka_(1)
													End If
													kekka7Ninki = kekka_(2)
												Else
													kekka7Kaime = kekka7Kaime & vbCr & kekka_(0)
													If IsNumeric(kekka_(1)) Then
														kekka7Haraimodoshi = kekka7Haraimodoshi & vbCr & CInt(kekka_(1)).ToString("#,0") & "円"
													Else
														kekka7Haraimodoshi = kekka7Haraimodoshi & vbCr & kekka_(1)
													End If
													kekka7Ninki = kekka7Ninki & vbCr & kekka_(2)
												End If
											End If
										Next
									End If
								End If
								' The parsed texts are copied into the element only after all
								' seven blocks succeed, so a parse exception leaves this element
								' with its earlier fields set and its result fields empty.
								_RaceInfo(cnt).kekka1Kaime = kekka1Kaime
								_RaceInfo(cnt).kekka1Haraimodoshi = kekka1Haraimodoshi
								_RaceInfo(cnt).kekka1Ninki = kekka1Ninki
								_RaceInfo(cnt).kekka2Kaime = kekka2Kaime
								_RaceInfo(cnt).kekka2Haraimodoshi = kekka2Haraimodoshi
								_RaceInfo(cnt).kekka2Ninki = kekka2Ninki
								_RaceInfo(cnt).kekka3Kaime = kekka3Kaime
								_RaceInfo(cnt).kekka3Haraimodoshi = kekka3Haraimodoshi
								_RaceInfo(cnt).kekka3Ninki = kekka3Ninki
								_RaceInfo(cnt).kekka4Kaime = kekka4Kaime
								_RaceInfo(cnt).kekka4Haraimodoshi = kekka4Haraimodoshi
								_RaceInfo(cnt).kekka4Ninki = kekka4Ninki
								_RaceInfo(cnt).kekka5Kaime = kekka5Kaime
								_RaceInfo(cnt).kekka5Haraimodoshi = kekka5Haraimodoshi
								_RaceInfo(cnt).kekka5Ninki = kekka5Ninki
								_RaceInfo(cnt).kekka6Kaime = kekka6Kaime
								_RaceInfo(cnt).kekka6Haraimodoshi = kekka6Haraimodoshi
								_RaceInfo(cnt).kekka6Ninki = kekka6Ninki
								_RaceInfo(cnt).kekka7Kaime = kekka7Kaime
								_RaceInfo(cnt).kekka7Haraimodoshi = kekka7Haraimodoshi
								_RaceInfo(cnt).kekka7Ninki = kekka7Ninki
							Next
						End Using
					End Using
				End Using
			End Using
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
	''' <summary>
	''' Empties the tree before a full reload. KaisaiJyoSet repopulates it.
	''' </summary>
	Private Sub KaijyoInfoClear()
		Try
			TreeViewKaijyo.Nodes.Clear()
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
	''' <summary>
	''' Empties the race list and shrinks the grid back to its two header rows. SetTimeColor then
	''' loops over nothing, but it still flips the blink phase.
	''' </summary>
	Private Sub RaceInfoClear()
		Try
			ReDim _RaceInfo(0)
			SetRaceInfo()
			SetTimeColor()
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
	''' <summary>
	''' Builds the two header rows. The first seven titles are each merged down across rows 0-1. ２車単
	''' and ３連単 are each merged across four columns in row 0, with their sub-titles in row 1.
	''' Setting Rows.Count to 2 also removes any data rows. Redraw is off while this runs and is
	''' restored in Finally even on error.
	''' </summary>
	Private Sub ClearC1FlexGridProgram()
		Try
			'初期化
			C1FlexGridProgram.Redraw = False
			' Cells are not editable. WordWrap lets the vbCr-joined result lines show on separate
			' lines inside one cell.
			C1FlexGridProgram.ShowButtons = ShowButtonsEnum.Always
			C1FlexGridProgram.Styles.Normal.WordWrap = True
			C1FlexGridProgram.Cols.Count = 15
			C1FlexGridProgram.Rows.Count = 2
			C1FlexGridProgram.Rows.Fixed = 2
			C1FlexGridProgram.Cols.Fixed = 0
			C1FlexGridProgram.Cols.Frozen = 0
			'ユーザーによる値変更を無効にする
			C1FlexGridProgram.AllowEditing = False    'ユーザーによる値変更を無効にする
			'セル結合を許可する
			C1FlexGridProgram.AllowMerging = AllowMergingEnum.Custom
			'固定列を中央揃え
			C1FlexGridProgram.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
			C1FlexGridProgram.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter
			C1FlexGridProgram(0, _ColKaijyoName) = "場"
			Dim rng As CellRange = C1FlexGridProgram.GetCellRange(0, _ColKaijyoName, 1, _ColKaijyoName)
			C1FlexGridProgram.MergedRanges.Add(rng)
			C1FlexGridProgram(0, _ColRaceNo) = "Ｒ"
			rng = C1FlexGridProgram.GetCellRange(0, _ColRaceNo, 1, _ColRaceNo)
			C1FlexGridProgram.MergedRanges.Add(rng)
			C1FlexGridProgram(0, _ColDeadLine) = "電投締切"
			rng = C1FlexGridProgram.GetCellRange(0, _ColDeadLine, 1, _ColDeadLine)
			C1FlexGridProgram.MergedRanges.Add(rng)
			C1FlexGridProgram(0, _ColYomikomi) = "レース" & vbCrLf & "カード"
			rng = C1FlexGridProgram.GetCellRange(0, _ColYomikomi, 1, _ColYomikomi)
			C1FlexGridProgram.MergedRanges.Add(rng)
			C1FlexGridProgram(0, _ColGrade) = "グレ" & vbCrLf & "ード"
			rng = C1FlexGridProgram.GetCellRange(0, _ColGrade, 1, _ColGrade)
			C1FlexGridProgram.MergedRanges.Add(rng)
			C1FlexGridProgram(0, _ColRaceName) = "レース名"
			rng = C1FlexGridProgram.GetCellRange(0, _ColRaceName, 1, _ColRaceName)
			C1FlexGridProgram.MergedRanges.Add(rng)
			C1FlexGridProgram(0, _ColNinzu) = "人数"
			rng = C1FlexGridProgram.GetCellRange(0, _ColNinzu, 1, _ColNinzu)
			C1FlexGridProgram.MergedRanges.Add(rng)
			C1FlexGridProgram(0, _Col2RTKekka) = "２車単"
			' Row 0 across columns 7 to 10, the four ２車単 sub-columns.
			rng = C1FlexGridProgram.GetCellRange(0, _Col2RTKekka, 0, _Col2RTKekka + 3)
			C1FlexGridProgram.MergedRanges.Add(rng)
			C1FlexGridProgram(1, _Col2RTKekka) = "結果"
			C1FlexGridProgram(1, _Col2RTHaraimodoshi) = "払戻金額"
			C1FlexGridProgram(1, _Col2RTHaraimodoshiNinki) = "人気"
			C1FlexGridProgram(1, _Col2RTHyosu) = "票数"
			C1FlexGridProgram(0, _Col3RTKekka) = "３連単"
			' Row 0 across columns 11 to 14, the four ３連単 sub-columns.
			rng = C1FlexGridProgram.GetCellRange(0, _Col3RTKekka, 0, _Col3RTKekka + 3)
			C1FlexGridProgram.MergedRanges.Add(rng)
			C1FlexGridProgram(1, _Col3RTKekka) = "結果"
			C1FlexGridProgram(1, _Col3RTHaraimodoshi) = "払戻金額"
			C1FlexGridProgram(1, _Col3RTHaraimodoshiNinki) = "人気"
			C1FlexGridProgram(1, _Col3RTHyosu) = "票数"
			C1FlexGridProgram.Cols(_ColKaijyoName).Width = 65
			C1FlexGridProgram.Cols(_ColRaceNo).Width = 45
			C1FlexGridProgram.Cols(_ColDeadLine).Width = 85
			C1FlexGridProgram.Cols(_ColYomikomi).Width = 55
			C1FlexGridProgram.Cols(_ColGrade).Width = 65
			C1FlexGridProgram.Cols(_ColRaceName).Width = 155
			C1FlexGridProgram.Cols(_ColNinzu).Width = 65
			C1FlexGridProgram.Cols(_Col2RTKekka).Width = 65
			C1FlexGridProgram.Cols(_Col2RTHaraimodoshi).Width = 110
			C1FlexGridProgram.Cols(_Col2RTHaraimodoshiNinki).Width = 55
			C1FlexGridProgram.Cols(_Col2RTHyosu).Width = 120
			C1FlexGridProgram.Cols(_Col3RTKekka).Width = 65
			C1FlexGridProgram.Cols(_Col3RTHaraimodoshi).Width = 110
			C1FlexGridProgram.Cols(_Col3RTHaraimodoshiNinki).Width = 55
			C1FlexGridProgram.Cols(_Col3RTHyosu).Width = 120
			C1FlexGridProgram.Rows(0).Height = 25
			C1FlexGridProgram.Rows(1).Height = 25
			Dim w As Integer = 0
			For i As Integer = 0 To C1FlexGridProgram.Cols.Count - 1
				w = w + C1FlexGridProgram.Cols(i).Width
			Next

			' Applies the "Title" style to every header cell that got text: row 0 for the single
			' titles and group headings, row 1 for the sub-headings.
			C1FlexGridProgram.SetCellStyle(0, _ColKaijyoName, "Title")
			C1FlexGridProgram.SetCellStyle(0, _ColRaceNo, "Title")
			C1FlexGridProgram.SetCellStyle(0, _ColDeadLine, "Title")
			C1FlexGridProgram.SetCellStyle(0, _ColYomikomi, "Title")
			C1FlexGridProgram.SetCellStyle(0, _ColGrade, "Title")
			C1FlexGridProgram.SetCellStyle(0, _ColRaceName, "Title")
			C1FlexGridProgram.SetCellStyle(0, _ColNinzu, "Title")
			C1FlexGridProgram.SetCellStyle(0, _Col2RTKekka, "Title")
			C1FlexGridProgram.SetCellStyle(1, _Col2RTKekka, "Title")
			C1FlexGridProgram.SetCellStyle(1, _Col2RTHaraimodoshi, "Title")
			C1FlexGridProgram.SetCellStyle(1, _Col2RTHaraimodoshiNinki, "Title")
			C1FlexGridProgram.SetCellStyle(1, _Col2RTHyosu, "Title")
			C1FlexGridProgram.SetCellStyle(0, _Col3RTKekka, "Title")
			C1FlexGridProgram.SetCellStyle(1, _Col3RTKekka, "Title")
			C1FlexGridProgram.SetCellStyle(1, _Col3RTHaraimodoshi, "Title")
			C1FlexGridProgram.SetCellStyle(1, _Col3RTHaraimodoshiNinki, "Title")
			C1FlexGridProgram.SetCellStyle(1, _Col3RTHyosu, "Title")
		Catch ex As Exception
			ExceptionProcess(ex)
		Finally
			C1FlexGridProgram.Redraw = True
		End Try
	End Sub
	''' <summary>
	''' Writes _RaceInfo into the grid: two header rows plus one row per race, race i in row i+1.
	''' With three races UBound is 3, so there are 5 rows and races sit in rows 2 to 4. SetTimeColor
	''' runs at the end so the new rows are coloured at once rather than on the next Timer2 tick.
	''' </summary>
	Private Sub SetRaceInfo()
		C1FlexGridProgram.Redraw = False
		Try
			C1FlexGridProgram.Rows.Count = UBound(_RaceInfo) + 2
			Dim i As Integer
			Dim r As Integer
			For i = 1 To UBound(_RaceInfo)
				r = i + 1
				C1FlexGridProgram.Rows(r).Height = 30
				C1FlexGridProgram(r, _ColKaijyoName) = _RaceInfo(i).kaijyoName
				C1FlexGridProgram(r, _ColRaceNo) = _RaceInfo(i).raceNum.ToString & "R"
				C1FlexGridProgram(r, _ColDeadLine) = _RaceInfo(i).denwaShimekiriMoji
				' Fixed "表示" text in the race-card column. MouseClick opens the race card when
				' this column is clicked.
				C1FlexGridProgram(r, _ColYomikomi) = "表示"
				C1FlexGridProgram(r, _ColGrade) = _RaceInfo(i).gradeMoji
				C1FlexGridProgram(r, _ColRaceName) = _RaceInfo(i).raceName
				C1FlexGridProgram(r, _ColNinzu) = _RaceInfo(i).ninzu & "人"
				' A chushi race shows 中止 in both result groups, whatever was parsed.
				If _RaceInfo(i).chushiFlg = "1" Then
					C1FlexGridProgram(r, _Col2RTKekka) = "中止"
					C1FlexGridProgram(r, _Col2RTHaraimodoshi) = ""
					C1FlexGridProgram(r, _Col2RTHaraimodoshiNinki) = ""
					C1FlexGridProgram(r, _Col2RTHyosu) = ""
					C1FlexGridProgram(r, _Col3RTKekka) = "中止"
					C1FlexGridProgram(r, _Col3RTHaraimodoshi) = ""
					C1FlexGridProgram(r, _Col3RTHaraimodoshiNinki) = ""
					C1FlexGridProgram(r, _Col3RTHyosu) = ""
				Else
					' Only the kekka2 and kekka6 results and their vote counts appear in the grid.
					C1FlexGridProgram(r, _Col2RTKekka) = _RaceInfo(i).kekka2Kaime
					C1FlexGridProgram(r, _Col2RTHaraimodoshi) = _RaceInfo(i).kekka2Haraimodoshi
					C1FlexGridProgram(r, _Col2RTHaraimodoshiNinki) = _RaceInfo(i).kekka2Ninki
					C1FlexGridProgram(r, _Col2RTHyosu) = _RaceInfo(i).hatsubaiHyosu2
					C1FlexGridProgram(r, _Col3RTKekka) = _RaceInfo(i).kekka6Kaime
					C1FlexGridProgram(r, _Col3RTHaraimodoshi) = _RaceInfo(i).kekka6Haraimodoshi
					C1FlexGridProgram(r, _Col3RTHaraimodoshiNinki) = _RaceInfo(i).kekka6Ninki
					C1FlexGridProgram(r, _Col3RTHyosu) = _RaceInfo(i).hatsubaiHyosu6
				End If
				' Button-like style for the race-card cell, set on every data row.
				C1FlexGridProgram.SetCellStyle(r, _ColYomikomi, "Big.NormalBtn")
			Next
			SetTimeColor()
		Catch ex As Exception
			ExceptionProcess(ex)
		Finally
			C1FlexGridProgram.Redraw = True
		End Try
	End Sub
#Region "番組表の再取得"
	''' <summary>
	''' Downloads the schedule for the current date, stores it, then rebuilds the tree and reloads
	''' all races with an empty filter. Buttons stay disabled for the whole sequence and are
	''' re-enabled in Finally, even after an error.
	''' </summary>
	Private Sub BtnBangumihyo_Click(sender As System.Object, e As System.EventArgs) Handles BtnBangumihyo.Click
		Try
			ButtonState(False)
			Dim kcd As New KeirinJPDataAccess(APP_TITLE)
			Dim bangumi() As BangumiStruct
			bangumi = kcd.GetBangumiData(_Kaisaibi, Me)
			DBAccess.BangumiInfoRecord(_Kaisaibi, bangumi)
			KaisaiJyoSet(_Kaisaibi)
			ReadRaceInfo(_Kaisaibi, "")
			SetRaceInfo()
			Application.DoEvents()
		Catch ex As Exception
			ExceptionProcess(ex)
		Finally
			ButtonState(True)
		End Try
	End Sub
#End Region
#Region "開催日の選択"
	''' <summary>
	''' Opens the date picker. Nothing changes unless the user confirms with OK and the returned
	''' date is non-empty and differs from the current one. Then the field and button label are
	''' updated, the tree and grid are cleared, ConfirmKaisaijyo runs for the new date, and the tree
	''' and all races are reloaded.
	''' </summary>
	Private Sub BtnKaisaibi_Click(sender As System.Object, e As System.EventArgs) Handles BtnKaisaibi.Click
		Try
			ButtonState(False)
			Using f As New SelectDateForm(_Kaisaibi)
				If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
					Dim kaisaibi As String = f.GetDate()
					If kaisaibi <> "" Then
						If _Kaisaibi <> kaisaibi Then
							_Kaisaibi = kaisaibi
							BtnKaisaibi.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日"
							KaijyoInfoClear()
							RaceInfoClear()
							DBAccess.ConfirmKaisaijyo(_Kaisaibi, Me)
							KaisaiJyoSet(_Kaisaibi)
							ReadRaceInfo(_Kaisaibi, "")
							SetRaceInfo()
							Application.DoEvents()
						End If
					End If
				End If
			End Using
		Catch ex As Exception
			ExceptionProcess(ex)
		Finally
			ButtonState(True)
		End Try
	End Sub
#End Region
#Region "Timer1の動作"
	''' <summary>
	''' Picks a colour band for each row and restyles the row only when the band differs from
	''' drawStatus, so steady rows cost nothing per tick. Branch order: chushi first, then past
	''' deadline, then bands by seconds left. The blinking bands (5 to 8) have no skip check and are
	''' restyled on every call. All rows in one call use the same On/Off suffix, which is flipped at
	''' the end.
	''' </summary>
	Private Sub SetTimeColor()
		Try
			Dim i As Integer
			Dim r As Integer
			Dim elapsedSec As Long
			Dim nowDate As Date = Now
			' Both sides of the deadline test are fixed-width yyyyMMddHHmmss strings, so comparing
			' them as text orders them the same way as the times.
			Dim nowDateString As String = nowDate.ToString("yyyyMMddHHmmss")
			With C1FlexGridProgram
				For i = 1 To UBound(_RaceInfo)
					r = i + 1
					If _RaceInfo(i).chushiFlg = "1" Then
						' A chushi row is styled once and then skipped on later ticks.
						If _RaceInfo(i).drawStatus = 1 Then Continue For
						.SetCellStyle(r, _ColKaijyoName, "Big.TimeCancel.Center")
						.SetCellStyle(r, _ColRaceNo, "Big.TimeCancel.Center")
						.SetCellStyle(r, _ColDeadLine, "Big.TimeCancel.Center")
						.SetCellStyle(r, _ColGrade, "Big.TimeCancel.Center")
						.SetCellStyle(r, _ColRaceName, "Big.TimeCancel.Left")
						.SetCellStyle(r, _ColNinzu, "Big.TimeCancel.Center")
						.SetCellStyle(r, _Col2RTKekka, "Big.TimeCancel.Center")
						.SetCellStyle(r, _Col2RTHaraimodoshi, "Big.TimeCancel.Center")
						.SetCellStyle(r, _Col2RTHaraimodoshiNinki, "Big.TimeCancel.Center")
						.SetCellStyle(r, _Col2RTHyosu, "Big.TimeCancel.Right")
						.SetCellStyle(r, _Col3RTKekka, "Big.TimeCancel.Center")
						.SetCellStyle(r, _Col3RTHaraimodoshi, "Big.TimeCancel.Center")
						.SetCellStyle(r, _Col3RTHaraimodoshiNinki, "Big.TimeCancel.Center")
						.SetCellStyle(r, _Col3RTHyosu, "Big.TimeCancel.Right")
                        _RaceInfo(i).drawStatus = 1
                    Else
						' The deadline has zero seconds, so at exactly the deadline second the
						' strings are equal and the row is not yet past. It falls through with 0
						' seconds left and gets the under-one-minute style.
						If _RaceInfo(i).denwaShimekiriDateTime.ToString("yyyyMMddHHmmss") < nowDateString Then
							If _RaceInfo(i).drawStatus = 2 Then Continue For
							.SetCellStyle(r, _ColKaijyoName, "Big.TimeOver.Center")
							.SetCellStyle(r, _ColRaceNo, "Big.TimeOver.Center")
							.SetCellStyle(r, _ColDeadLine, "Big.TimeOver.Center")
							.SetCellStyle(r, _ColGrade, "Big.TimeOver.Center")
							.SetCellStyle(r, _ColRaceName, "Big.TimeOver.Left")
							.SetCellStyle(r, _ColNinzu, "Big.TimeOver.Center")
							.SetCellStyle(r, _Col2RTKekka, "Big.TimeOver.Center")
							.SetCellStyle(r, _Col2RTHaraimodoshi, "Big.TimeOver.Right")
							.SetCellStyle(r, _Col2RTHaraimodoshiNinki, "Big.TimeOver.Right")
							.SetCellStyle(r, _Col2RTHyosu, "Big.TimeOver.Right")
							.SetCellStyle(r, _Col3RTKekka, "Big.TimeOver.Center")
							.SetCellStyle(r, _Col3RTHaraimodoshi, "Big.TimeOver.Right")
							.SetCellStyle(r, _Col3RTHaraimodoshiNinki, "Big.TimeOver.Right")
							.SetCellStyle(r, _Col3RTHyosu, "Big.TimeOver.Right")
                            _RaceInfo(i).drawStatus = 2
                        Else
                            ' Seconds from now until the deadline. Example: deadline 15:30 at
                            ' 15:26:30 gives 210, which lands in band 4 (more than 120 and less
                            ' than 300).
                            elapsedSec = DateDiff(DateInterval.Second, nowDate, _RaceInfo(i).denwaShimekiriDateTime)
                            ' Band edges: 300 or more is band 3; 300 is exactly this band and 120
                            ' exactly falls in the TimeBefore1 blink band.
                            If elapsedSec >= _TimeAlertSecond1 Then
								If _RaceInfo(i).drawStatus = 3 Then Continue For
								.SetCellStyle(r, _ColKaijyoName, "Big.TimeBefore.Center")
								.SetCellStyle(r, _ColRaceNo, "Big.TimeBefore.Center")
								.SetCellStyle(r, _ColDeadLine, "Big.TimeBefore.Center")
								.SetCellStyle(r, _ColGrade, "Big.TimeBefore.Center")
								.SetCellStyle(r, _ColRaceName, "Big.TimeBefore.Left")
								.SetCellStyle(r, _ColNinzu, "Big.TimeBefore.Center")
								.SetCellStyle(r, _Col2RTKekka, "Big.TimeBefore.Center")
								.SetCellStyle(r, _Col2RTHaraimodoshi, "Big.TimeBefore.Right")
								.SetCellStyle(r, _Col2RTHaraimodoshiNinki, "Big.TimeBefore.Right")
								.SetCellStyle(r, _Col2RTHyosu, "Big.TimeBefore.Right")
								.SetCellStyle(r, _Col3RTKekka, "Big.TimeBefore.Center")
								.SetCellStyle(r, _Col3RTHaraimodoshi, "Big.TimeBefore.Right")
								.SetCellStyle(r, _Col3RTHaraimodoshiNinki, "Big.TimeBefore.Right")
								.SetCellStyle(r, _Col3RTHyosu, "Big.TimeBefore.Right")
                                _RaceInfo(i).drawStatus = 3
                            ElseIf elapsedSec < _TimeAlertSecond1 AndAlso elapsedSec > _TimeAlertSecond2 Then
								If _RaceInfo(i).drawStatus = 4 Then Continue For
								.SetCellStyle(r, _ColKaijyoName, "Big.TimeBefore1Off.Center")
								.SetCellStyle(r, _ColRaceNo, "Big.TimeBefore1Off.Center")
								.SetCellStyle(r, _ColDeadLine, "Big.TimeBefore1Off.Center")
								.SetCellStyle(r, _ColGrade, "Big.TimeBefore1Off.Center")
								.SetCellStyle(r, _ColRaceName, "Big.TimeBefore1Off.Left")
								.SetCellStyle(r, _ColNinzu, "Big.TimeBefore1Off.Center")
								.SetCellStyle(r, _Col2RTKekka, "Big.TimeBefore1Off.Center")
								.SetCellStyle(r, _Col2RTHaraimodoshi, "Big.TimeBefore1Off.Right")
								.SetCellStyle(r, _Col2RTHaraimodoshiNinki, "Big.TimeBefore1Off.Right")
								.SetCellStyle(r, _Col2RTHyosu, "Big.TimeBefore1Off.Right")
								.SetCellStyle(r, _Col3RTKekka, "Big.TimeBefore1Off.Center")
								.SetCellStyle(r, _Col3RTHaraimodoshi, "Big.TimeBefore1Off.Right")
								.SetCellStyle(r, _Col3RTHaraimodoshiNinki, "Big.TimeBefore1Off.Right")
								.SetCellStyle(r, _Col3RTHyosu, "Big.TimeBefore1Off.Right")
                                _RaceInfo(i).drawStatus = 4
                            ElseIf elapsedSec <= _TimeAlertSecond2 AndAlso elapsedSec > _TimeAlertSecond3 Then
								' Style names are built at run time, for example
								' "Big.TimeBefore1On.Center" or "Big.TimeBefore1Off.Right". The
								' recorded status follows the suffix used, 5 for On and 6 for Off.
								.SetCellStyle(r, _ColKaijyoName, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _ColRaceNo, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _ColDeadLine, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _ColGrade, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _ColRaceName, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Left")
								.SetCellStyle(r, _ColNinzu, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _Col2RTKekka, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _Col2RTHaraimodoshi, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Right")
								.SetCellStyle(r, _Col2RTHaraimodoshiNinki, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Right")
								.SetCellStyle(r, _Col2RTHyosu, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Right")
								.SetCellStyle(r, _Col3RTKekka, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _Col3RTHaraimodoshi, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Right")
								.SetCellStyle(r, _Col3RTHaraimodoshiNinki, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Right")
								.SetCellStyle(r, _Col3RTHyosu, "Big.TimeBefore1" & _DenwaShimekiriAlertColor & ".Right")
								If _DenwaShimekiriAlertColor = "On" Then
									_RaceInfo(i).drawStatus = 5
								Else
									_RaceInfo(i).drawStatus = 6
								End If
                            ElseIf elapsedSec <= _TimeAlertSecond3 Then
								' At 60 seconds or less the TimeBefore2 styles blink the same way,
								' recorded as 7 for On and 8 for Off.
								.SetCellStyle(r, _ColKaijyoName, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _ColRaceNo, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _ColDeadLine, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _ColGrade, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _ColRaceName, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Left")
								.SetCellStyle(r, _ColNinzu, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _Col2RTKekka, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _Col2RTHaraimodoshi, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Right")
								.SetCellStyle(r, _Col2RTHaraimodoshiNinki, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Right")
								.SetCellStyle(r, _Col2RTHyosu, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Right")
								.SetCellStyle(r, _Col3RTKekka, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Center")
								.SetCellStyle(r, _Col3RTHaraimodoshi, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Right")
								.SetCellStyle(r, _Col3RTHaraimodoshiNinki, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Right")
								.SetCellStyle(r, _Col3RTHyosu, "Big.TimeBefore2" & _DenwaShimekiriAlertColor & ".Right")
								If _DenwaShimekiriAlertColor = "On" Then
									_RaceInfo(i).drawStatus = 7
								Else
									_RaceInfo(i).drawStatus = 8
								End If
                            End If
                        End If
                    End If
				Next
			End With
			' The flip happens once per call, after the loop. Timer2 at 1000 ms therefore
			' alternates the phase every second.
			If _DenwaShimekiriAlertColor = "On" Then
				_DenwaShimekiriAlertColor = "Off"
			Else
				_DenwaShimekiriAlertColor = "On"
			End If
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
#End Region
	''' <summary>
	''' Tree click sets the meeting filter and reloads. The root ("r") clears it; a meeting node
	''' such as "k05" gives "05" via Substring(1, 2). The filter stays in _tvwSelectKaijyoNo for
	''' later reloads.
	''' </summary>
	Private Sub TreeViewKaijyo_NodeMouseClick(sender As System.Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeViewKaijyo.NodeMouseClick
		Try
			Dim tvwNode As System.Windows.Forms.TreeNode
			tvwNode = e.Node
			If tvwNode.Name = "r" Then
				_tvwSelectKaijyoNo = ""
			Else
				_tvwSelectKaijyoNo = tvwNode.Name.Substring(1, 2)
			End If
			ReadRaceInfo(_Kaisaibi, _tvwSelectKaijyoNo)
			SetRaceInfo()
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
	''' <summary>
	''' Opens ZandakaForm modally; the grid is not reloaded afterwards.
	''' </summary>
	Private Sub ToolStripButtonZandaka_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonZandaka.Click
		Try
			Using f As New ZandakaForm
				f.ShowDialog()
			End Using
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
	''' <summary>
	''' Opens SeisanForm modally with no reload.
	''' </summary>
	Private Sub ToolStripButtonSeisan_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonSeisan.Click
		Try
			Using f As New SeisanForm
				f.ShowDialog()
			End Using
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
	''' <summary>
	''' Opens NyukinForm modally with no reload.
	''' </summary>
	Private Sub ToolStripButtonNyukin_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonNyukin.Click
		Try
			Using f As New NyukinForm
				f.ShowDialog()
			End Using
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
#Region "環境設定"
	''' <summary>
	''' Runs the full reload that a date change does, but only when the maintenance dialog returns
	''' OK. ButtonState(True) in Finally runs on every path, including Cancel.
	''' </summary>
	Private Sub ToolStripButtonDataBaseMaintenance_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonDataBaseMaintenance.Click
		Try
			Using f As New DataBaseMaintenanceForm
				If f.ShowDialog = Windows.Forms.DialogResult.OK Then
					ButtonState(False)
					KaijyoInfoClear()
					RaceInfoClear()
					DBAccess.ConfirmKaisaijyo(_Kaisaibi, Me)
					KaisaiJyoSet(_Kaisaibi)
					ReadRaceInfo(_Kaisaibi, "")
					SetRaceInfo()
				End If
			End Using
		Catch ex As Exception
			ExceptionProcess(ex)
		Finally
			ButtonState(True)
		End Try
	End Sub
	''' <summary>
	''' Opens EnvSetForm modally. The thresholds and blink fields of this form are not reread
	''' afterwards.
	''' </summary>
	Private Sub ToolStripButtonEnvSet_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonEnvSet.Click
		Try
			Using f As New EnvSetForm
				f.ShowDialog()
			End Using
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
	''' <summary>
	''' Opens LoginSetForm modally with no reload.
	''' </summary>
	Private Sub ToolStripButtonLoginSet_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonLoginSet.Click
		Try
			Using f As New LoginSetForm
				f.ShowDialog()
			End Using
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
#End Region
#Region "時計"
	''' <summary>
	''' Clock refresh every 500 ms. DoEvents processes pending messages after the label update.
	''' </summary>
	Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
		Try
			ToolStripLabelTime.Text = Now.ToString("HH:mm:ss")
			Application.DoEvents()
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
	''' <summary>
	''' Clicking the clock opens the Windows date and time control panel applet through the shell.
	''' </summary>
	Private Sub ToolStripLabelTime_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripLabelTime.Click
		Try
			System.Diagnostics.Process.Start("timedate.cpl")
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
#End Region
#Region "Timer2の動作"
	''' <summary>
	''' Redraw is off around SetTimeColor so up to 14 style changes per row paint in one pass. No
	''' Try is needed here because SetTimeColor catches its own exceptions.
	''' </summary>
	Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
		C1FlexGridProgram.Redraw = False
		SetTimeColor()
		C1FlexGridProgram.Redraw = True
	End Sub
#End Region
#Region "一括情報取得"
	''' <summary>
	''' Worker-thread body. It shows GetDataForm modally on this thread, which runs its own message
	''' loop. TopMost keeps it above the main form, which keeps pumping messages while it waits.
	''' </summary>
	Private Sub ThreadSaishin(pKaisaibi As Object)
		Try
			Dim kaisaibi As String = CType(pKaisaibi, String)
			Using f As New GetDataForm(kaisaibi)
				f.TopMost = True
				f.ShowDialog()
			End Using
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
	''' <summary>
	''' Runs GetDataForm on a separate STA thread, which Windows Forms dialogs need. IsBackground
	''' stops the thread from keeping the process alive. The UI thread polls IsAlive while calling
	''' DoEvents, so the main window still paints, and after the dialog closes it reloads races with
	''' the current tree filter.
	''' </summary>
	Private Sub BtnIkkatsuShutoku_Click(sender As Object, e As EventArgs) Handles BtnIkkatsuShutoku.Click
		Try
			ButtonState(False)
			Dim Thread1 As New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf ThreadSaishin))
			Thread1.SetApartmentState(System.Threading.ApartmentState.STA)
			Thread1.IsBackground = True
			Thread1.Start(_Kaisaibi)
			Dim IsLive As Boolean
			Do
				IsLive = Thread1.IsAlive
				If IsLive = False Then
					Exit Do
				End If
				System.Windows.Forms.Application.DoEvents()
			Loop Until IsLive = False
			ReadRaceInfo(_Kaisaibi, _tvwSelectKaijyoNo)
			SetRaceInfo()
		Catch ex As Exception
			ExceptionProcess(ex)
		Finally
			ButtonState(True)
		End Try
	End Sub
#End Region
#Region "KEIRIN.JP"
	Private Sub ToolStripButtonShussoHyo_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonKeirinJP.Click
		Try
			' Checks that a network interface is up before launching the site. Without one, the
			' user gets an error box and nothing opens.
			If System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() = False Then
				MessageBox.Show("ネットワークに接続されていません。" & vbCr &
				"ネットワークの接続を確認後してください。" & vbCr &
				"確認後に、再度、ソフトをご起動してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
			End If
			' Opens the address in the system default browser through the shell.
			Process.Start("http://keirin.jp/pc/top")
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
#End Region
#Region "過去データの取込"
	''' <summary>
	''' Imports a date range day by day. The range starts from the last saved registry values, or
	''' today when none are saved, and the chosen range is saved back. For each date from dateFrom
	''' to dateTo inclusive it downloads and stores the schedule, then runs GetDataForm modally for
	''' that day, with a borderless form showing progress. The main grid is not reloaded afterwards.
	''' The completion message appears whenever the dialog returned OK.
	''' </summary>
	Private Sub ToolStripButtonKakoDaraTorikomi_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonKakoDaraTorikomi.Click
		Try
			Dim dateFrom As String = RegistryCom.GetCurrentUserRegistry(REG_PERIOD_SUBKEY, "From", Now.ToString("yyyyMMdd"))
			Dim dateTo As String = RegistryCom.GetCurrentUserRegistry(REG_PERIOD_SUBKEY, "To", Now.ToString("yyyyMMdd"))
			Using f As New SelectPeriodForm(dateFrom, dateTo)
				If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
					dateFrom = f.GetDateFrom
					dateTo = f.GetDateTo()
					If dateFrom <> "" AndAlso dateTo <> "" Then
						RegistryCom.SaveCurrentUserRegistry(REG_PERIOD_SUBKEY, "From", dateFrom)
						RegistryCom.SaveCurrentUserRegistry(REG_PERIOD_SUBKEY, "To", dateTo)
						Dim kaisaibi As String = dateFrom
						' Progress form built in code and shown modeless with this form as owner.
						' Refresh is called after each label change because the loop blocks the
						' message queue.
						Using cf As New Form
							cf.StartPosition = FormStartPosition.CenterScreen
							cf.ShowIcon = False
							cf.ControlBox = False
							cf.MinimizeBox = False
							cf.MaximizeBox = False
							cf.FormBorderStyle = FormBorderStyle.None
							cf.ShowInTaskbar = False
							cf.Height = 300
							cf.Width = 550
							cf.BackgroundImageLayout = ImageLayout.Stretch
							cf.BackColor = Color.Blue

							Dim lblTitle1 As New Label
							lblTitle1.Location = New Point(10, 10)
							lblTitle1.AutoSize = True
							lblTitle1.BackColor = Color.Transparent
							lblTitle1.ForeColor = Color.White
							cf.Controls.Add(lblTitle1)
							Dim lblTitle2 As New Label
							lblTitle2.Location = New Point(10, 30)
							lblTitle2.AutoSize = True
							lblTitle2.BackColor = Color.Transparent
							lblTitle2.ForeColor = Color.White
							cf.Controls.Add(lblTitle2)
							lblTitle1.TextAlign = ContentAlignment.MiddleLeft
							lblTitle1.Font = New Font("游ゴシック", 11.0, FontStyle.Bold)
							lblTitle1.Text = "過去データの取込中・・・" & Mid(dateFrom, 1, 4) & "年" & Mid(dateFrom, 5, 2) & "月" & Mid(dateFrom, 7, 2) & "日" & " ～ " & Mid(dateTo, 1, 4) & "年" & Mid(dateTo, 5, 2) & "月" & Mid(dateTo, 7, 2) & "日"
							lblTitle1.Refresh()
							cf.Show(Me)
							Dim kcd As New KeirinJPDataAccess(APP_TITLE)
							' Example: From day 01 and To day 03 of the same month processes three
							' days. The exit test after each step compares yyyyMMdd strings, which
							' order the same way as the dates.
							Do
								lblTitle2.TextAlign = ContentAlignment.MiddleLeft
								lblTitle2.Font = New Font("游ゴシック", 11.0, FontStyle.Bold)
								lblTitle2.Text = Mid(kaisaibi, 1, 4) & "年" & Mid(kaisaibi, 5, 2) & "月" & Mid(kaisaibi, 7, 2) & "日の処理中です"
								lblTitle2.Refresh()
								Dim bangumi() As BangumiStruct
								bangumi = kcd.GetBangumiData(kaisaibi, Me)
								DBAccess.BangumiInfoRecord(kaisaibi, bangumi)
								Using f2 As New GetDataForm(kaisaibi)
									f2.ShowDialog()
								End Using
								' Moves to the next day through the DateTimeCom helpers, keeping
								' yyyyMMdd form so the string comparison still holds.
								kaisaibi = DateTimeCom.GetDateAddFormat(DateInterval.Day, 1, DateTimeCom.GetYYYYMMDDToDate(kaisaibi), "yyyyMMdd")
								If kaisaibi > dateTo Then Exit Do
							Loop
						End Using
					End If
					MessageBox.Show(Me, "取込処理が終了しました",
					 Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
				End If
			End Using
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
#End Region
#Region "Flex_Click処理"
	''' <summary>
	''' A click in the 表示 column of a data row opens that race's card. Row r maps to _RaceInfo(r -
	''' 1), so row 2 is element 1, and the upper bound check ignores rows past the list. A small
	''' "loading" form is shown while KeirinRaceCardForm is built and is disposed when the Using
	''' ends, right after the card is shown.
	''' </summary>
	Private Sub C1FlexGridProgram_MouseClick(sender As Object, e As MouseEventArgs) Handles C1FlexGridProgram.MouseClick
		Try
			Dim col As Integer = C1FlexGridProgram.MouseCol
			Dim row As Integer = C1FlexGridProgram.MouseRow
			If row >= 2 AndAlso row - 1 <= UBound(_RaceInfo) Then
				If col = _ColYomikomi Then
					Using f1 As New Form
						f1.StartPosition = FormStartPosition.CenterScreen
						f1.ShowIcon = False
						f1.ControlBox = False
						f1.MinimizeBox = False
						f1.MaximizeBox = False
						f1.FormBorderStyle = FormBorderStyle.None
						f1.ShowInTaskbar = False
						f1.Height = 75
						f1.Width = 350
						f1.BackgroundImageLayout = ImageLayout.Stretch
						f1.BackColor = Color.DarkBlue
						Dim lblTitle As New Label
						lblTitle.BackColor = Color.Transparent
						lblTitle.ForeColor = Color.White
						f1.Controls.Add(lblTitle)
						lblTitle.Dock = DockStyle.Fill
						lblTitle.TextAlign = ContentAlignment.MiddleCenter
						lblTitle.Font = New Font("游ゴシック", 10.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
						lblTitle.Text = "レースカードの読み込み中です・・・"
						f1.Show()
						Application.DoEvents()
						Dim index As Integer = row - 1
						Dim kr As KeirinRaceCardForm
						' The card is modeless with this form as owner. Its FormClosed event is
						' hooked, so closing it triggers a reload.
						kr = New KeirinRaceCardForm(_Kaisaibi, _RaceInfo(index).kaijyoNo, _RaceInfo(index).raceNo)
						kr.Show(Me)
						AddHandler kr.FormClosed, AddressOf KeirinRaceCardForm_FormClosed
					End Using
				End If
			End If
		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
	''' <summary>
	''' Reloads races and the grid with the current tree filter each time a race card window closes.
	''' </summary>
	Private Sub KeirinRaceCardForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
		ReadRaceInfo(_Kaisaibi, _tvwSelectKaijyoNo)
		SetRaceInfo()
	End Sub
#End Region
	''' <summary>
	''' Asks once and sets _EndFlg before Close, so FormClosing lets the close go through without
	''' asking again.
	''' </summary>
	Private Sub BtnClose_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BtnClose.Click
		If MessageBox.Show(Me, "終了しますか？", APP_TITLE, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
			_EndFlg = 1
			Me.Close()
		End If
	End Sub
	''' <summary>
	''' For any close not started by the Close button, asks for confirmation and cancels the close
	''' when the user picks Cancel.
	''' </summary>
	Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		If _EndFlg = 0 Then
			If MessageBox.Show(Me, "終了しますか？", APP_TITLE, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
				_EndFlg = 0
				e.Cancel = True
			End If
		End If
	End Sub
End Class
