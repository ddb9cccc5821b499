Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports KeirinCommander2

''' <summary>
''' The race card's jobs, each through the card's own handlers as a user starts
''' them, against the racing-site stand-in's day 2024-05-29, and the rules they rest on. Dialogs the
''' card opens are answered by a watcher on the card's thread; every message box it meets is
''' recorded and closed with OK.
''' </summary>
<Collection("KeirinJP stand-in")>
Public Class RaceCardTests

    ''' <summary>
    ''' The day every card is opened on and every stored row of this class is keyed by.
    ''' PayoutAndRefundMatching writes its own rows under another day so they never mix with the
    ''' card's data.
    ''' </summary>
    Private Const KAISAIBI As String = "20240529"
    ' The day loaded once, as the program does behind the licence check: the tables, the day's
    ' programme (ConfirmKaisaijyo), then the latest card, odds and results of meeting 21 (弥彦).
    Private Shared _DataBasePath As String

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. The heavy loading
    ''' runs only once per process. Each test still starts with bet type 6, every adjustment rate at
    ''' 100 and an empty Kaime table.
    ''' </summary>
    Public Sub New(ByVal pStandIn As KeirinJPStandIn)
        If _DataBasePath Is Nothing Then
            ' A fresh folder under the temp path, named with a GUID, so each run starts from an
            ' empty database of its own.
            DBManager.DataBasePath = IO.Path.Combine(IO.Path.GetTempPath(), "kc2-racecard-" & Guid.NewGuid.ToString("N"))
            ' The tables must exist before ConfirmKaisaijyo and GetSaishin write the day's data
            ' into them.
            DBManager.CheckCreateTable()
            ' ConfirmKaisaijyo needs an owner form; this throwaway one is disposed as soon as the
            ' programme is stored.
            Using wOwner As New Form
                DBAccess.ConfirmKaisaijyo(KAISAIBI, wOwner)
            End Using
            ' Only races 01 and 02 of meeting 21 get cards, odds and results. Meeting 35 keeps
            ' just its programme, which OneRaceIsRefreshedFromTheSite relies on when it expects no
            ' odds before 最新.
            For Each wRace In {"01", "02"}
                DBAccess.GetSaishin(KAISAIBI, "21", wRace, "")
            Next
            ' This is set only after every load step has returned. If one throws, the field stays
            ' Nothing and the next test's constructor retries on a new folder.
            _DataBasePath = DBManager.DataBasePath
        End If
        ' Other tests of the collection point DBManager elsewhere.
        DBManager.DataBasePath = _DataBasePath
        ' BetTypeRadioSwitchesTheOddsTableAndIsRemembered saves "2" here. Without this reset,
        ' later cards would open on 2車単 instead of the 3連単 the other tests expect.
        RegistryCom.SaveCurrentUserRegistry(REG_ODDS_HYO_SUBKEY, "Kachishiki", "6")
        ' Rates 1 to 7 go back to 100 because two tests raise or lower rate 6 and the card reads
        ' these values when it opens.
        For i As Integer = 1 To 7
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds" & i & "AdjustmentPercentage", "100")
        Next
        ' StoredBets reads the whole Kaime table, so lines left by an earlier test would break
        ' every equality on it.
        Sql("DELETE FROM Kaime")
    End Sub

#Region "helpers"
    ''' <summary>
    ''' Only instance fields declared on the object's own type are found. A wrong name makes
    ''' GetField return Nothing, and the test then fails with a NullReferenceException.
    ''' </summary>
    Private Shared Function Field(ByVal pObj As Object, ByVal pName As String) As Object
        Return pObj.GetType.GetField(pName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(pObj)
    End Function

    ''' <summary>
    ''' Same lookup as Field. The value must be assignable to the field's type, for example an
    ''' Integer for _ChushiFlg.
    ''' </summary>
    Private Shared Sub SetField(ByVal pObj As Object, ByVal pName As String, ByVal pValue As Object)
        pObj.GetType.GetField(pName, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(pObj, pValue)
    End Sub

    ''' <summary>
    ''' Looked up by name alone, so pArgs must match the method's parameters in number and type. An
    ''' exception thrown inside reaches the test wrapped by Invoke.
    ''' </summary>
    Private Shared Function CallPrivate(ByVal pObj As Object, ByVal pName As String, ByVal ParamArray pArgs As Object()) As Object
        Return pObj.GetType.GetMethod(pName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pObj, pArgs)
    End Function

    ''' <summary>A click in the middle of a grid cell, as the mouse gives it.</summary>
    Private Shared Sub ClickCell(ByVal pGrid As C1FlexGrid, ByVal pRow As Integer, ByVal pCol As Integer)
        ' GetCellRect gives the cell in the grid's client coordinates, which are what the grid's
        ' own mouse handlers expect.
        Dim wRect As Rectangle = pGrid.GetCellRect(pRow, pCol)
        ' Integer division gives the centre. A cell at X 100 with width 61 is clicked at X 130.
        Dim wArgs As New MouseEventArgs(MouseButtons.Left, 1, wRect.X + wRect.Width \ 2, wRect.Y + wRect.Height \ 2, 0)
        ' The grid's handlers run in the order a real click fires them, with the move first so the
        ' grid knows the cell under the pointer. Control's protected methods are fetched once and
        ' invoked on the grid, which runs the grid's overrides.
        For Each wName In {"OnMouseMove", "OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(Control).GetMethod(wName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pGrid, {wArgs})
        Next
    End Sub

    ''' <summary>
    ''' While in use, answers the modal dialogs the card opens: a form of a type given to Answer gets
    ''' its action; a message box is recorded in Messages and closed with OK, as is an answer that
    ''' throws.
    ''' </summary>
    Private Class DialogWatcher
        Implements IDisposable
        ''' <summary>
        ''' Holds the text of every message box met and the text of every exception an answer threw.
        ''' Most tests end by asserting it is empty, so an unexpected box fails them.
        ''' </summary>
        Public ReadOnly Messages As New List(Of String)
        ''' <summary>
        ''' Keyed by the exact runtime type. A second Answer for the same type replaces the first,
        ''' which is how a test changes its reply between steps.
        ''' </summary>
        Private ReadOnly _Answers As New Dictionary(Of Type, Action(Of Form))
        ''' <summary>
        ''' Forms already handled, so a dialog still open on the next tick is not answered twice.
        ''' </summary>
        Private ReadOnly _Done As New HashSet(Of Form)
        ''' <summary>
        ''' A Windows Forms timer ticks on the thread that pumps messages. It keeps ticking inside a
        ''' dialog's modal loop while PerformClick is blocked, and that lets the test's click
        ''' return.
        ''' </summary>
        Private WithEvents _Timer As New Timer With {.Interval = 100}

        Public Sub New()
            ' Ticks only arrive while messages are pumped: through a modal loop, Show followed by
            ' DoEvents, or an explicit DoEvents loop.
            _Timer.Start()
        End Sub

        ''' <summary>
        ''' Must be registered before the click that opens the dialog, because that click does not
        ''' return until the dialog is closed. Returns Me so calls can be chained.
        ''' </summary>
        Public Function Answer(Of T As Form)(ByVal pAction As Action(Of T)) As DialogWatcher
            _Answers(GetType(T)) = Sub(f) pAction(DirectCast(f, T))
            Return Me
        End Function

        Private Sub Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
            ' A snapshot, because answering closes forms and would change OpenForms while it is
            ' being walked.
            For Each wForm As Form In Application.OpenForms.Cast(Of Form).ToList
                ' A form not yet visible is skipped without being marked, so it is tried again on
                ' a later tick.
                If _Done.Contains(wForm) OrElse Not wForm.Visible Then Continue For
                ' Message boxes are recognised by type name and their text is read from a private
                ' field. Setting DialogResult closes the modal box, so a confirmation question is
                ' answered with OK and its action goes ahead.
                If wForm.GetType.Name = "MessageBoxForm" Then
                    _Done.Add(wForm)
                    Messages.Add(CStr(wForm.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(wForm)))
                    wForm.DialogResult = DialogResult.OK
                ElseIf _Answers.ContainsKey(wForm.GetType) AndAlso wForm.Modal Then
                    ' Marked before the action runs. An action that opens a further dialog pumps
                    ' messages and re-enters Tick, and this form must not be answered again then.
                    _Done.Add(wForm)
                    Try
                        ' Runs inside the tick on the card's thread. A dialog the action opens is
                        ' answered by ticks in that dialog's own modal loop.
                        _Answers(wForm.GetType)(wForm)
                    Catch ex As Exception
                        ' a failed answer fails the test instead of leaving the dialog open
                        Messages.Add(ex.ToString)
                        ' Closing lets the blocked ShowDialog return, so the recorded exception
                        ' fails the test's Assert.Empty instead of hanging the run.
                        wForm.Close()
                    End Try
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Only the timer stops. Forms already answered are not closed here.
            _Timer.Dispose()
        End Sub
    End Class

    ''' <summary>Opens the card as MainForm does, and shows it.</summary>
    Private Shared Function OpenCard(ByVal pKaijyoNo As String, ByVal pRaceNo As String) As KeirinRaceCardForm
        ' Opened on the shared day with the meeting and race given.
        Dim wCard As New KeirinRaceCardForm(KAISAIBI, pKaijyoNo, pRaceNo)
        ' Shown non-modally, then DoEvents lets Load and the first layout run before the test
        ' reads the grids. The caller's Using disposes the card.
        wCard.Show()
        Application.DoEvents()
        Return wCard
    End Function

    Private Shared Function Kaime(ByVal pCard As KeirinRaceCardForm) As KeirinCom.KaimeCom.KaimeStruct()
        ' Reads the card's live array. The tests treat element 0 as no bet line, so UBound is the
        ' number of lines and every enumeration skips it.
        Return DirectCast(Field(pCard, "_Kaime"), KeirinCom.KaimeCom.KaimeStruct())
    End Function

    Private Shared Function Odds(ByVal pCard As KeirinRaceCardForm) As KeirinCom.OddsCom.OddsStruct()
        ' Like Kaime. UBound is the number of combinations: 7×6×5 = 210 for 3連単 of seven riders,
        ' and 7×6 = 42 for 2車単.
        Return DirectCast(Field(pCard, "_Odds"), KeirinCom.OddsCom.OddsStruct())
    End Function

    ''' <summary>Runs pSql with pValues bound as @p0, @p1, ...</summary>
    Private Shared Sub Sql(ByVal pSql As String, ByVal ParamArray pValues() As Object)
        ' A new connection per call, closed by Using. Sql("DELETE … WHERE raceNo=@p0", "01") binds
        ' "01" as @p0.
        Using wConn = DBManager.GetConnectDB(), wCmd = wConn.CreateCommand()
            wCmd.CommandText = pSql
            For i As Integer = 0 To pValues.Length - 1
                wCmd.Parameters.AddWithValue("@p" & i, pValues(i))
            Next
            wCmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The stored bet lines, "race kachishiki:kaime stake", in noId order.</summary>
    Private Shared Function StoredBets() As List(Of String)
        Dim wList As New List(Of String)
        Using wConn = DBManager.GetConnectDB(), wCmd = wConn.CreateCommand()
            ' noId order keeps the lines in the order they were stored. A line reads, for example,
            ' "21-01 6:3-1-5 200".
            wCmd.CommandText = "SELECT kaijyoNo, raceNo, kachishiki, kaime, toshikin FROM Kaime ORDER BY noId"
            Using wReader = wCmd.ExecuteReader()
                While wReader.Read()
                    wList.Add(String.Format("{0}-{1} {2}:{3} {4}", wReader(0), wReader(1), wReader(2), wReader(3), CInt(wReader(4))))
                End While
            End Using
        End Using
        Return wList
    End Function

    ''' <summary>Ticks the 選 cell of the first pCount odds rows and presses 選択買目転送.</summary>
    Private Shared Sub TransferTopOdds(ByVal pCard As KeirinRaceCardForm, ByVal pCount As Integer)
        ' Grid rows 0 and 1 are headers, so grid row r shows Odds(r-1). A count of 2 clicks the 選
        ' cell (column 7) of rows 2 and 3.
        For r As Integer = 2 To pCount + 1
            ClickCell(pCard.C1FlexGridType1OddsHyo, r, 7)
        Next
        ' This opens ShikinHaibunForm, so the caller must have answered it beforehand.
        pCard.BtnKaimeTenso.PerformClick()
    End Sub

    Private Shared Sub AnswerShikinHaibun(ByVal f As ShikinHaibunForm, ByVal pMethod As Integer, ByVal pKin As Integer)
        Select Case pMethod
            ' The combo is indexed by hundreds from 100: a stake of 200 selects index 1, and the
            ' card saves that index as Kin1.
            Case 1 : f.RdoShikinHaibun1.Checked = True : f.ComboBoxKin1.SelectedIndex = pKin \ 100 - 1
            ' FundAllocationMeetsTheTargetProfitWithThePerTypeAdjustedOdds passes 10000 here and
            ' checks that each line, if it wins at its adjusted odds, returns the whole stake plus
            ' 10000.
            Case 2 : f.RdoShikinHaibun2.Checked = True : f.NumericUpDownKin2Sonkin.Value = 0 : f.NumericUpDownKin2.Value = pKin
            Case 3 : f.RdoShikinHaibun3.Checked = True : f.NumericUpDownKin3.Value = pKin
        End Select
        ' OK is pressed for any pMethod. A value other than 1 to 3 leaves the dialog's selection
        ' as it was.
        f.BtnOK.PerformClick()
    End Sub
#End Region

    <Fact>
    Public Sub CardShowsRaceRidersLinePredictionOddsAndPayouts()
        ' Using disposes in reverse order, so the card is disposed before the watcher's timer
        ' stops.
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            Assert.Equal("21:" & KeirinInfo.GetKaijyoCompactName("21"), card.C1FlexGridRaceInfo1(0, 0))
            Assert.Contains("締め切られました", CStr(card.C1FlexGridRaceInfo1(0, 7)))
            ' seven riders ordered by the predicted lines, the line prediction and the predicted bets
            Assert.Equal(3 + 7, card.C1FlexGridRaceCard1.Rows.Count - 2)
            Assert.Equal("高橋 悠真", card.C1FlexGridRaceCard1(3, 2))
            Assert.Equal("315-72-46", card.C1FlexGridNarabiYoso(1, 0))
            ' Grid row 2 holds the predicted bet, also used by PredictedBetsBecomeBetLines.
            Assert.Equal("3-15-157", card.C1FlexGridYoso(2, 0))
            ' the stored bet type (3連単) is checked, its radio sits in its cell of the selector grid,
            ' and the odds table holds its 210 combinations, cheapest first
            Assert.True(card.RdoOddsKachishiki6.Checked)
            Assert.Same(card.C1FlexGridSelectOddsKachishiki, card.RdoOddsKachishiki6.Parent)
            ' The radio for bet type 6 sits over row 5 of the selector grid.
            Assert.Equal(card.C1FlexGridSelectOddsKachishiki.GetCellRect(5, 0), card.RdoOddsKachishiki6.Bounds)
            Assert.Equal(210, UBound(Odds(card)))
            ' Row 2 is the first odds row, and cheapest first puts 41.4 on top.
            Assert.Equal("41.4", card.C1FlexGridType1OddsHyo(2, 8))
            ' the confirmed result's 3連単 payout
            Assert.Equal("4,140円", card.C1FlexGridHaraimodoshi(2, 18))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub BetTypeRadioSwitchesTheOddsTableAndIsRemembered()
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            ' The click switches the table and stores the type at once. The constructor's reset
            ' undoes this for later tests.
            card.RdoOddsKachishiki2.PerformClick()
            Assert.Equal(42, UBound(Odds(card)))
            ' 3-1 is the cheapest of the 42 2車単 combinations.
            Assert.Equal("3-1", Odds(card)(1).kaime)
            Assert.Equal("2", RegistryCom.GetCurrentUserRegistry(REG_ODDS_HYO_SUBKEY, "Kachishiki", ""))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub HeaderClickSortsTheOddsTable()
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            ' Header row 1 sorts by the column clicked: 買目 ascending puts 1-2-3 first, and 最新オッズ
            ' returns 3-1-5, the cheapest, to the top.
            ClickCell(card.C1FlexGridType1OddsHyo, 1, 2)        ' 買目
            Assert.Equal("1-2-3", Odds(card)(1).kaime)
            Assert.Equal("1", CStr(card.C1FlexGridType1OddsHyo(2, 1)))
            ClickCell(card.C1FlexGridType1OddsHyo, 1, 8)        ' 最新オッズ
            Assert.Equal("3-1-5", Odds(card)(1).kaime)
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub OddsRowsArePickedOneByOneUpwardsAllAndNone()
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            ' The 選 cell toggles between ■ and □ on each click.
            ClickCell(card.C1FlexGridType1OddsHyo, 2, 7)
            Assert.Equal("■", card.C1FlexGridType1OddsHyo(2, 7))
            ClickCell(card.C1FlexGridType1OddsHyo, 2, 7)
            Assert.Equal("□", card.C1FlexGridType1OddsHyo(2, 7))
            ' a click elsewhere in an unpicked row picks it and the unpicked rows above it
            ClickCell(card.C1FlexGridType1OddsHyo, 4, 8)
            Assert.Equal({1, 1, 1, 0}, Odds(card).Skip(1).Take(4).Select(Function(o) o.selectFlg).ToArray)
            card.BtnAllOn.PerformClick()
            Assert.All(Odds(card).Skip(1), Sub(o) Assert.Equal(1, o.selectFlg))
            card.BtnAllOff.PerformClick()
            Assert.All(Odds(card).Skip(1), Sub(o) Assert.Equal(0, o.selectFlg))
            Assert.Equal("□", card.C1FlexGridType1OddsHyo(2, 7))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub PickedOddsMoveIntoTheBetListAndFundAllocationSizesThem()
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            ' Stake 200 by method 1 for each line moved.
            w.Answer(Of ShikinHaibunForm)(Sub(f) AnswerShikinHaibun(f, 1, 200))
            TransferTopOdds(card, 2)
            ' The two cheapest 3連単 lines, each stored with stake 200.
            Assert.Equal({"21-01 6:1-3-5 200", "21-01 6:3-1-5 200"}, StoredBets())
            Assert.Equal("1", CStr(card.C1FlexGridKaimeHyo(2, 2)))
            Assert.Equal("200", CStr(card.C1FlexGridKaimeHyo(2, 13)))
            ' the winning line pays 41.4 times its stake
            Assert.Equal(8280, Kaime(card).Single(Function(k) k.kaime = "3-1-5").haraimodoshiKin)
            ' Combo index 1 is saved for 200, per the mapping in AnswerShikinHaibun.
            Assert.Equal("1", RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin1", ""))
            ' nothing picked: the card says so
            card.BtnKaimeTenso.PerformClick()
            Application.DoEvents()
            Assert.Equal({"オッズ表の買目をチェック選択してください。"}, w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub LinesAddedThroughTheConditionsDialogJoinTheBetList()
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            ' Cars 1 and 3 in a 2車単 BOX give 1-3 and 3-1, stored as bet type 2.
            w.Answer(Of KaimeAddForm)(
                Sub(f)
                    f.ChkBoxShaNo1.Checked = True
                    f.ChkBoxShaNo3.Checked = True
                    f.BtnBoxTenkai2RT.PerformClick()        ' ２車単 BOX
                End Sub)
            w.Answer(Of ShikinHaibunForm)(Sub(f) AnswerShikinHaibun(f, 1, 100))
            card.BtnKaimeAdd.PerformClick()
            Assert.Equal({"21-01 2:1-3 100", "21-01 2:3-1 100"}, StoredBets())
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub PredictedBetsBecomeBetLines()
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            ' Cancel leaves each new line at stake 0.
            w.Answer(Of ShikinHaibunForm)(Sub(f) f.BtnCancel.PerformClick())
            ' "3-15-157" gives 3-1-5, 3-1-7, 3-5-1 and 3-5-7, with 3-1-1 and 3-5-5 dropped.
            ' "3=1-5" gives 3-1-5 and 1-3-5, so 3-1-5 appears twice among six lines.
            ClickCell(card.C1FlexGridYoso, 1, 0)                ' 資金配分表に転送
            ' "3-15-157" and "3=1-5", 3連単, unsized
            Assert.Equal({"1-3-5", "3-1-5", "3-1-5", "3-1-7", "3-5-1", "3-5-7"}, Kaime(card).Skip(1).Select(Function(k) k.kaime).OrderBy(Function(k) k))
            Assert.All(StoredBets(), Sub(b) Assert.EndsWith(" 0", b))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub FundAllocationMeetsTheTargetProfitWithThePerTypeAdjustedOdds()
        ' Set before the card opens, because the card reads the rates then. At 50, odds of 41.4
        ' count as 20.7.
        RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds6AdjustmentPercentage", "50")
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            w.Answer(Of ShikinHaibunForm)(Sub(f) f.BtnCancel.PerformClick())
            ' Cancel stores the three lines at stake 0; 資金配分 then sizes them.
            TransferTopOdds(card, 3)
            Assert.All(StoredBets(), Sub(b) Assert.EndsWith(" 0", b))
            w.Answer(Of ShikinHaibunForm)(Sub(f) AnswerShikinHaibun(f, 2, 10000))
            card.BtnShikinhaibun.PerformClick()
            ' each line, if it wins at half its odds, returns the whole stake plus 10000
            Dim wTotal As Integer = Kaime(card).Sum(Function(k) k.konyuKin)
            For Each k In Kaime(card).Skip(1)
                Assert.Equal(0, k.konyuKin Mod 100)
                ' With adjusted odds of 20.7 and a total of 3000, a stake s passes only if 20.7 ×
                ' s ≥ 13000, that is s ≥ 629, so the 100-yen rounding gives at least 700.
                Assert.True(k.konyuKin * k.odds * 50 / 100 >= wTotal + 10000, k.kaime & " " & k.konyuKin)
            Next
            ' Sizing also rewrites the stored stakes.
            Assert.Equal(wTotal, StoredBets().Sum(Function(b) CInt(b.Split(" "c).Last)))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub BetLineIsDeletedRestakedAndTheListSorted()
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            w.Answer(Of ShikinHaibunForm)(Sub(f) AnswerShikinHaibun(f, 1, 100))
            TransferTopOdds(card, 3)
            ' 修正 on the second line: KonyuKinChangeForm
            w.Answer(Of KonyuKinChangeForm)(Sub(f)
                                                 f.NumericUpDownKonyuKin.Value = 1200
                                                 f.BtnOK.PerformClick()
                                             End Sub)
            ' Read before the click: grid row 3 shows element 2.
            Dim wSecond As String = Kaime(card)(2).kaime
            ' Column 14 of a bet row is 修正.
            ClickCell(card.C1FlexGridKaimeHyo, 3, 14)
            Assert.Contains("21-01 6:" & wSecond & " 1200", StoredBets())
            ' 購入金 header: the largest stake first
            ClickCell(card.C1FlexGridKaimeHyo, 1, 13)
            Assert.Equal(wSecond, Kaime(card)(1).kaime)
            Assert.Equal("1,200", CStr(card.C1FlexGridKaimeHyo(2, 13)))
            ' 削除 on that line
            ClickCell(card.C1FlexGridKaimeHyo, 2, 8)
            Assert.Equal(2, StoredBets().Count)
            Assert.DoesNotContain(wSecond, StoredBets().Select(Function(b) b.Split(":"c)(1).Split(" "c)(0)))
            ' Two lines are left after removing one of three.
            Assert.Equal(2, UBound(Kaime(card)))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub BetListIsClearedAfterConfirming()
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            w.Answer(Of ShikinHaibunForm)(Sub(f) f.BtnCancel.PerformClick())
            TransferTopOdds(card, 2)
            ' The confirmation box is answered OK, so the clear goes ahead: the stored lines, the
            ' array and the grid rows all go.
            card.BtnKaimeHyoClear.PerformClick()
            Assert.Equal({"資金配分表をクリアします。よろしいでしょうか？"}, w.Messages)
            Assert.Empty(StoredBets())
            Assert.Equal(0, UBound(Kaime(card)))
            ' Only the two header rows remain.
            Assert.Equal(2, card.C1FlexGridKaimeHyo.Rows.Count)
            ' the conditions dialog's 資金配分表クリア clears the card's list at once
            TransferTopOdds(card, 2)
            ' -1 means the answer never ran, so the assertion below also catches a dialog that
            ' never opened.
            Dim wLeft As Integer = -1
            w.Answer(Of KaimeAddForm)(
                Sub(f)
                    f.BtnKaimeClear.PerformClick()
                    ' Zero only if both the stored lines and the card's array were emptied before
                    ' the dialog closed.
                    wLeft = StoredBets().Count + UBound(Kaime(card))
                    f.BtnClose.PerformClick()
                End Sub)
            card.BtnKaimeAdd.PerformClick()
            Assert.Equal(0, wLeft)
        End Using
    End Sub


    <Fact>
    Public Sub ProfitAndLossTableOpensAndGoesToTheChosenRace()
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            ' a bet bought on race 1 (as 車券購入 records it): 3-1-5 and 1-3-5, 200 each
            w.Answer(Of ShikinHaibunForm)(Sub(f) AnswerShikinHaibun(f, 1, 200))
            TransferTopOdds(card, 2)
            Dim wBought = Kaime(card)
            For i As Integer = 1 To UBound(wBought)
                ' tohyoFlg 1 marks each line as bought before RecordShushi records it.
                wBought(i).tohyoFlg = 1
            Next
            ' Recorded for race 01 at 1045, which ShushiForm shows as 10:45.
            CallPrivate(card, "RecordShushi", KAISAIBI, "21", "01", "1045", wBought)
            ' from race 2, 収支表, then 表示 on race 1's row
            card.BtnNextRace.PerformClick()
            Dim wRow As String() = Nothing
            w.Answer(Of ShushiForm)(
                Sub(f)
                    Dim g = f.C1FlexGridShushi
                    ' The first data row whose race column reads 01R.
                    Dim r As Integer = Enumerable.Range(1, g.Rows.Count - 1).First(Function(x) CStr(g(x, 2)) = "01R")
                    ' The seven columns are copied before 表示 (column 7) acts on the row.
                    wRow = Enumerable.Range(0, 7).Select(Function(c) CStr(g(r, c))).ToArray
                    ClickCell(g, r, 7)
                End Sub)
            card.BtnShushi.PerformClick()
            ' the payout is worked out from the result confirmed after the purchase
            Assert.Equal({"2024年05月29日", KeirinInfo.GetKaijyoName("21"), "01R", "10:45", "400", "8,280", "7,880"}, wRow)
            Assert.Equal("01", Field(card, "_RaceNo"))
            Assert.Equal("1R", card.C1FlexGridRaceInfo1(0, 2))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub OneRaceIsRefreshedFromTheSite()
        Using w As New DialogWatcher, card = OpenCard("35", "01")
            ' only the programme is stored for meeting 35: no odds yet
            Assert.Equal(0, UBound(Odds(card)))
            ' 最新 fetches this race's odds from the site and stores them, filling all 210
            ' combinations.
            card.BtnSaishin.PerformClick()
            Assert.Equal(210, UBound(Odds(card)))
            Assert.NotEqual("", DBAccess.GetOddsMoji(KAISAIBI, "35", "01", 2))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub PreviousAndNextRaceLoad()
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            ' With no race before 01, the card stays on 01.
            card.BtnBeforeRace.PerformClick()                   ' none before race 1
            Assert.Equal("01", Field(card, "_RaceNo"))
            card.BtnNextRace.PerformClick()
            Assert.Equal("02", Field(card, "_RaceNo"))
            Assert.EndsWith(" 02R", card.Text)
            Assert.Equal("2R", card.C1FlexGridRaceInfo1(0, 2))
            card.BtnNextRace.PerformClick()                     ' none after race 2
            Assert.Equal("02", Field(card, "_RaceNo"))
            card.BtnBeforeRace.PerformClick()
            Assert.Equal("1R", card.C1FlexGridRaceInfo1(0, 2))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ChosenRaceLoadsWithItsRidersAndLinePrediction()
        ' The second card is opened straight on meeting 35 race 02, giving the values the chosen
        ' race must load.
        Using w As New DialogWatcher, card = OpenCard("21", "01"), other = OpenCard("35", "02")
            w.Answer(Of SelectRaceForm)(
                Sub(f)
                    f.ComboBoxKaijyo.SelectedIndex = 1              ' 35
                    f.ListBoxRace.SelectedIndex = 1                 ' 02
                    f.BtnOK.PerformClick()
                End Sub)
            ' SelectRaceForm's OK loads meeting 35 race 02 into this same card.
            card.BtnRaceSelect.PerformClick()
            Assert.Equal("35", Field(card, "_KaijyoNo"))
            Assert.Equal("02", Field(card, "_RaceNo"))
            Assert.Equal(other.C1FlexGridRaceInfo1(0, 4), card.C1FlexGridRaceInfo1(0, 4))
            Assert.Equal(other.C1FlexGridRaceCard1(3, 2), card.C1FlexGridRaceCard1(3, 2))
            Assert.Equal(other.C1FlexGridNarabiYoso(1, 0), card.C1FlexGridNarabiYoso(1, 0))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub OddsAdjustmentRatesChangeTheAdjustedOdds()
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            w.Answer(Of ShikinHaibunForm)(Sub(f) f.BtnCancel.PerformClick())
            TransferTopOdds(card, 1)
            ' Column 10 is the adjusted odds, equal to the latest odds at 100%.
            Assert.Equal("41.4", CStr(card.C1FlexGridKaimeHyo(2, 10)))
            w.Answer(Of OddsAdjustmentForm)(
                Sub(f)
                    f.NumericUpDownOdds6AdjustmentPercentage.Value = 80
                    f.BtnOK.PerformClick()
                End Sub)
            card.BtnOddsAdjustmentPercentage.PerformClick()
            Assert.Equal("41.4", CStr(card.C1FlexGridKaimeHyo(2, 9)))
            ' 41.4 × 80% = 33.12, shown to one decimal.
            Assert.Equal("33.1", CStr(card.C1FlexGridKaimeHyo(2, 10)))     ' 41.4 x 80%
            ' a card opened now moves picked odds at the rate of their own bet type
            Using card2 = OpenCard("21", "01")
                ' The array is indexed by bet type, so rate 6 is 80 and rate 2 stays 100.
                Assert.Equal(80D, DirectCast(Field(card2, "_OddsAdjustmentPercentage"), Decimal())(6))
                Assert.Equal(100D, DirectCast(Field(card2, "_OddsAdjustmentPercentage"), Decimal())(2))
            End Using
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub RiderTableSortsByAHeaderAndARidersHistoryOpens()
        ' an earlier race of 高橋 悠真 (014111)
        Sql("INSERT OR REPLACE INTO KaisaiInfo (kaisaibi, kaijyoNo, grade, nichime, title) VALUES ('20240501', '21', '4', '1', '前節')")
        ' An earlier race for the rider with 登録番号 014111, which the history dialog below must
        ' list.
        Sql("INSERT OR REPLACE INTO RaceInfo (kaisaibi, kaijyoNo, raceNo, encPrmR, raceName, denwashimekiri, shussoTime, chushiFlg) VALUES ('20240501', '21', '03', '', 'A級予選', '1100', '1105', '0')")
        Sql("INSERT OR REPLACE INTO RacerInfo (kaisaibi, kaijyoNo, raceNo, shaban, torokuBango, shiMei, kekkaChakujyun) VALUES ('20240501', '21', '03', '4', '014111', '高橋 悠真', '2')")
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            ' Clicking the 車番 header sorts the seven rider rows, grid rows 3 to 9, by car number.
            ClickCell(card.C1FlexGridRaceCard1, 0, 0)           ' 車番
            Assert.Equal({"1", "2", "3", "4", "5", "6", "7"}, Enumerable.Range(3, 7).Select(Function(r) CStr(card.C1FlexGridRaceCard1(r, 0))).ToArray)
            ' The second rider grid follows the same order.
            Assert.Equal("1", CStr(card.C1FlexGridRaceCard2(3, 0)))
            Dim wTitle As String = "", wHistory As String = ""
            w.Answer(Of ShussoRirekiForm)(
                Sub(f)
                    wTitle = f.Text
                    wHistory = String.Join(" ", Enumerable.Range(1, 3).Select(Function(c) CStr(f.C1FlexGridShussoHyo(1, c))))
                    f.BtnClose.PerformClick()
                End Sub)
            ' After the sort, grid row 5 is car 3, and clicking its 登録番号 opens that rider's
            ' history.
            ClickCell(card.C1FlexGridRaceCard1, 5, 3)           ' 登録番号 of car 3
            Assert.Equal("出走履歴（014111:高橋 悠真)", wTitle)
            Assert.Equal("2024年05月01日 " & KeirinInfo.GetKaijyoName("21") & " 03R", wHistory)
            Assert.Empty(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DeadlineCountsDownAndTheClockRuns()
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            ' Not cancelled, with the deadline 3×3600+30 = 10830 seconds away.
            SetField(card, "_ChushiFlg", 0)
            SetField(card, "_DenwaShimekiriDateTime", Now.AddSeconds(3 * 3600 + 30))
            ' Pumps messages for 1.5 s so the card's timers tick and redraw the countdown and
            ' clock.
            Dim wUntil = Now.AddSeconds(1.5)
            While Now < wUntil
                Application.DoEvents()
            End While
            ' About 10828 seconds are left: 3 hours, zero minutes not shown, and a seconds count
            ' the pattern leaves open.
            Assert.Matches("^ 電話投票締切まで3時間[0-9]+秒です｡$", CStr(card.C1FlexGridRaceInfo1(0, 7)))
            ' The clock shows HH:mm in full-width digits.
            Assert.Equal(StrConv(Now.ToString("HH:mm"), VbStrConv.Wide), card.LblTime.Text.Substring(0, 5))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' The colour band of the deadline cells by the seconds left (SetTimeColor): before the first
    ''' alert, the 5 minutes before it, the two blinking bands of the last 2 minutes and the last
    ''' minute, closed, and cancelled; the 1-minute sound plays once.
    ''' </summary>
    <Fact>
    Public Sub DeadlineBands()
        Using w As New DialogWatcher, card = OpenCard("21", "01")
            Dim wBand = Function(pSeconds As Integer, pChushi As Integer) As String
                            SetField(card, "_ChushiFlg", pChushi)
                            ' The extra half second makes the seconds left read as pSeconds when
                            ' SetTimeColor runs.
                            SetField(card, "_DenwaShimekiriDateTime", Now.AddSeconds(pSeconds + 0.5))
                            CallPrivate(card, "SetTimeColor")
                            Return card.C1FlexGridRaceInfo1.GetCellStyle(0, 7).Name
                        End Function
            ' 301 seconds left is before the first alert, shown as 5分1秒.
            Assert.Equal("Big.TimeBefore.Center", wBand(301, 0))
            Assert.Contains("5分1秒", CStr(card.C1FlexGridRaceInfo1(0, 7)))
            ' At 299 seconds the cell is inside the 5-minute band.
            Assert.Equal("Big.TimeBefore1Off.Center", wBand(299, 0))
            ' Two calls at 120 seconds alternate on and off. Which comes first is not fixed, so
            ' the pair is sorted before comparing.
            Dim wBlink = {wBand(120, 0), wBand(120, 0)}
            Assert.Equal({"Big.TimeBefore1On.Center", "Big.TimeBefore1Off.Center"}, wBlink.OrderByDescending(Function(x) x.Contains("On")).ToArray)
            Assert.StartsWith("Big.TimeBefore2", wBand(60, 0))
            ' A negative time means closed, and the cell text says so.
            Assert.Equal("Big.TimeOver.Center", wBand(-5, 0))
            Assert.Equal(" このレースは電話投票が締め切られました", card.C1FlexGridRaceInfo1(0, 7))
            ' The cancel flag takes precedence even with 600 seconds left.
            Assert.Equal("Big.TimeCancel.Center", wBand(600, 1))
            Assert.Equal(" このレースは中止です", card.C1FlexGridRaceInfo1(0, 7))
            ' The flag is armed, and the 58-second call plays the sound and resets it to 0.
            SetField(card, "_TimeAlertSound1", 1)
            wBand(58, 0)
            Assert.Equal(0, Field(card, "_TimeAlertSound1"))
            Assert.Empty(w.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' Payout of bought lines from the confirmed result (GetKonyuRirekiShushi, the ShushiForm's and
    ''' RecordShushi's reckoning; GetKaime applies the same rules to the card): a matching line is
    ''' paid its unit per 100, a 無投票 entry is skipped, 返還/不成立/中止 refund the stake, 特払 pays 70%,
    ''' 未発売 pays nothing even beside a refund word, and nothing is paid before confirmation.
    ''' </summary>
    <Fact>
    Public Sub PayoutAndRefundMatching()
        ' Each case is (kakuteiFlg, kekka6), (kaime, stake pairs), total stake, payout. 200 on
        ' 3-1-5 at 4140 per 100 pays 8280, and 特払 on 1000 pays 700.
        Dim wCases = {
            ({"1", "3-1-5:4140/1-2-3:無投票"}, {"3-1-5", "200", "1-2-3", "100"}, 300, 8280),
            ({"1", "返還"}, {"3-1-5", "300"}, 300, 300),
            ({"1", "不成立"}, {"3-1-5", "300"}, 300, 300),
            ({"1", "特払"}, {"3-1-5", "1000"}, 1000, 700),
            ({"1", "未発売/返還"}, {"3-1-5", "300"}, 300, 0),
            ({"0", "3-1-5:4140"}, {"3-1-5", "100"}, 100, 0)}
        For r As Integer = 0 To wCases.Length - 1
            ' Each case uses its own race number under meeting 01 of a day apart from the card's.
            Dim wRace As String = (r + 1).ToString("00")
            Sql("INSERT OR REPLACE INTO RaceInfo (kaisaibi, kaijyoNo, raceNo, encPrmR, raceName, denwashimekiri, shussoTime, kakuteiFlg, kekka6) VALUES ('20000101', '01', @p0, '', '', '1000', '1005', @p1, @p2)", wRace, wCases(r).Item1(0), wCases(r).Item1(1))
            ' The database is shared for the whole run, so purchases from an earlier run of this
            ' test are removed first.
            Sql("DELETE FROM KonyuRireki WHERE kaisaibi='20000101' AND raceNo=@p0", wRace)
            For b As Integer = 0 To wCases(r).Item2.Length - 1 Step 2
                ' noId takes the pair's start index, 0, 2, 4 and so on, keeping the rows of a race
                ' distinct.
                Sql("INSERT INTO KonyuRireki (kaisaibi, kaijyoNo, raceNo, konyuKai, noId, kachishiki, kaime, toshikin, torokuNichiji) VALUES ('20000101', '01', @p0, 1, @p1, '6', @p2, @p3, '')", wRace, b, wCases(r).Item2(b), CInt(wCases(r).Item2(b + 1)))
            Next
            Dim wToshikin, wHaraimodoshi As Integer
            Using wConn = DBManager.GetConnectDB()
                ' Sums the race's stakes and payout into the two ByRef variables.
                Assert.True(KeirinRaceCardForm.GetKonyuRirekiShushi(wConn, "20000101", "01", wRace, wToshikin, wHaraimodoshi))
            End Using
            Assert.Equal((wCases(r).Item3, wCases(r).Item4), (wToshikin, wHaraimodoshi))
        Next
        ' the card's bet list: race 2 of meeting 21 was refunded
        Using w As New DialogWatcher, card = OpenCard("21", "02")
            w.Answer(Of ShikinHaibunForm)(Sub(f) AnswerShikinHaibun(f, 1, 300))
            TransferTopOdds(card, 1)
            ' Race 2 of meeting 21 was refunded, so its line is marked 返還 and paid its 300 stake
            ' back.
            Assert.Equal(("1", 300), (Kaime(card)(1).henkan, Kaime(card)(1).haraimodoshiKin))
            Assert.Empty(w.Messages)
        End Using
    End Sub

End Class
