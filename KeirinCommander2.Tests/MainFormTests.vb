' Drives the main window and the dialogs it opens in-process, pressing buttons and then checking
' the tree, grid, registry and a SQLite store of its own. Every job is clicked inside a Using
' Dialogs block: its timer keeps ticking while a modal window runs its own message loop, so each
' new dialog is recorded and answered, and the timer stops once the job returns. The constructor
' points DBManager at one temporary folder per test process. OpenMain loads the day's meetings
' before it builds MainForm. Tests then change rows through Scalar, so that what they assert can
' only come from the job under test.
Imports System.Configuration
Imports System.Reflection
Imports System.Data.SQLite
Imports KeirinCommander2

''' <summary>
''' The main window's jobs behind the licence check (MainForm created directly, as AppInitForm does
''' after a passed check), the start form's refusal, and the checks of the dialogs MainForm opens.
''' The racing site is the stand-in (2024-05-29: 弥彦 21 and 平塚 35, two races each); the database
''' lives in a folder of its own for these tests.
''' </summary>
<Collection("KeirinJP stand-in")>
Public Class MainFormTests

    Private Const DAY As String = "20240529"
    ''' <summary>
    ''' Shared, because a fresh instance is created for each test: the folder is created and its
    ''' tables checked only once per process, and later tests reuse it.
    ''' </summary>
    Private Shared _DataBasePath As String

    Public Sub New(ByVal pStandIn As KeirinJPStandIn)
        ' A new GUID in "N" form gives a folder name no earlier run can clash with.
        ' CheckCreateTable runs only on this first pass.
        If _DataBasePath Is Nothing Then
            DBManager.DataBasePath = IO.Path.Combine(IO.Path.GetTempPath(), "kc2-mainform-" & Guid.NewGuid.ToString("N"))
            DBManager.CheckCreateTable()
            ' Keeps the path DBManager holds after CheckCreateTable, and restores it on every
            ' later construction.
            _DataBasePath = DBManager.DataBasePath
        End If
        ' Other tests of the collection point DBManager elsewhere.
        DBManager.DataBasePath = _DataBasePath
    End Sub

#Region "helpers"
    ''' <summary>The day's programme in the store, then the main window on that day, shown.</summary>
    Private Shared Function OpenMain() As MainForm
        ' The owner form exists only for the ConfirmKaisaijyo call and is disposed at once. The
        ' day's meetings must be in the store before MainForm is built from it.
        Using wOwner As New Form
            DBAccess.ConfirmKaisaijyo(DAY, wOwner)
        End Using
        Dim wMain As New MainForm(DAY)
        wMain.Show()
        ' Lets the queued load and paint messages run, so the tree and grid are filled before the
        ' caller reads them.
        Application.DoEvents()
        Return wMain
    End Function

    Private Shared Sub CloseMain(ByVal pMain As MainForm)
        ' Closing asks for confirmation, as CloseAsksFirst shows; a Dialogs with no answers
        ' presses OK or はい, so the close goes through and the window can then be disposed.
        Using New Dialogs()
            pMain.Close()
        End Using
        pMain.Dispose()
    End Sub

    Private Shared Function Scalar(ByVal pSql As String) As Object
        Using cn As SQLiteConnection = DBManager.GetConnectDB()
            Using cmd As New SQLiteCommand(pSql, cn)
                cmd.Parameters.AddWithValue("@kaisaibi", DAY)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Function Rows(ByVal pMain As MainForm) As List(Of String)
        Dim wList As New List(Of String)
        ' Rows 0 and 1 are skipped as header rows. Each entry joins column 0 and column 1, for
        ' example the venue name and "2R", which VenueFilter and CancelledRace rely on.
        For r As Integer = 2 To pMain.C1FlexGridProgram.Rows.Count - 1
            wList.Add(CStr(pMain.C1FlexGridProgram(r, 0)) & " " & CStr(pMain.C1FlexGridProgram(r, 1)))
        Next
        Return wList
    End Function

    Private Shared Sub ClickNode(ByVal pMain As MainForm, ByVal pKey As String)
        ' Searches every level and takes the first match, so an unknown key throws here rather
        ' than being skipped. "r" is the root and "k21" or "k35" a venue.
        Dim wNode As TreeNode = pMain.TreeViewKaijyo.Nodes.Find(pKey, True)(0)
        ' Calls the protected OnNodeMouseClick through reflection, so the window's node-click
        ' handler runs as it would for a left click, with no real mouse.
        GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pMain.TreeViewKaijyo, {New TreeNodeMouseClickEventArgs(wNode, MouseButtons.Left, 1, 0, 0)})
    End Sub
#End Region

#Region "jobs"
    <Fact>
    Public Sub DateChangeListsTheDaysMeetingsAndRacesWithDeadlineColours()
        ' With the day's stored meetings deleted, the tree built after the date change has to come
        ' from the job itself, not from an earlier test.
        Scalar("DELETE FROM KaisaiInfo WHERE kaisaibi=@kaisaibi")
        ' Starts on today, so choosing the test day in the calendar is a real change of date.
        Dim wMain As New MainForm(Now.ToString("yyyyMMdd"))
        Try
            wMain.Show()
            Using New Dialogs(Dialogs.Answer(Of SelectDateForm)(Sub(f)
                                                                    f.MonthCalendar1.SetDate(New Date(2024, 5, 29))
                                                                    f.BtnOK.PerformClick()
                                                                End Sub))
                wMain.BtnKaisaibi.PerformClick()
            End Using
            Assert.Equal("2024年05月29日", wMain.BtnKaisaibi.Text)
            Dim wVenues = wMain.TreeViewKaijyo.Nodes("r").Nodes.Cast(Of TreeNode).Select(Function(n) n.Name).ToArray()
            Assert.Equal({"k21", "k35"}, wVenues)
            ' Two venues with two races each give four rows.
            Assert.Equal(4, Rows(wMain).Count)
            ' A past day: every race is past its deadline.
            Assert.Equal("Big.TimeOver.Center", wMain.C1FlexGridProgram.GetCellStyle(2, 2).Name)
        Finally
            CloseMain(wMain)
        End Try
    End Sub

    <Fact>
    Public Sub RefetchBringsBackTheProgrammeFromTheSite()
        Dim wMain As MainForm = OpenMain()
        Try
            ' With the day's races deleted, the count of 4 afterwards can only come from the
            ' re-fetch.
            Scalar("DELETE FROM RaceInfo WHERE kaisaibi=@kaisaibi")
            Using New Dialogs()
                wMain.BtnBangumihyo.PerformClick()
            End Using
            Assert.Equal(4L, Scalar("SELECT COUNT(*) FROM RaceInfo WHERE kaisaibi=@kaisaibi"))
            Assert.Equal(4, Rows(wMain).Count)
        Finally
            CloseMain(wMain)
        End Try
    End Sub

    <Fact>
    Public Sub VenueFilterListsOnlyThatVenuesRaces()
        Dim wMain As MainForm = OpenMain()
        Try
            ' Filtering on venue 35 leaves its two races, each row starting with that venue's
            ' name; clicking the root node "r" brings back all four.
            ClickNode(wMain, "k35")
            Assert.Equal(2, Rows(wMain).Count)
            Assert.All(Rows(wMain), Sub(r) Assert.StartsWith(KeirinInfo.GetKaijyoName("35"), r))
            ClickNode(wMain, "r")
            Assert.Equal(4, Rows(wMain).Count)
        Finally
            CloseMain(wMain)
        End Try
    End Sub

    <Fact>
    Public Sub BulkFetchStoresOddsAndResults()
        Dim wMain As MainForm = OpenMain()
        Try
            ' Clears the columns the bulk fetch fills, so non-empty values afterwards show that it
            ' wrote them.
            Scalar("UPDATE RaceInfo SET odds6Saishin=NULL, kekka6=NULL, kakuteiFlg=NULL WHERE kaisaibi=@kaisaibi")
            Using New Dialogs()
                wMain.BtnIkkatsuShutoku.PerformClick()
            End Using
            ' In SQL, NULL <> '' is not true, so rows still NULL are not counted; only odds
            ' strings actually written are.
            Assert.Equal(4L, Scalar("SELECT COUNT(*) FROM RaceInfo WHERE kaisaibi=@kaisaibi AND odds6Saishin <> ''"))
            Assert.NotEqual("", CStr(Scalar("SELECT kekka6 FROM RaceInfo WHERE kaisaibi=@kaisaibi AND kaijyoNo='21' AND raceNo='01'")))
            ' The list shows the 3連単 result of the races that have one.
            Assert.Contains(Enumerable.Range(2, 4), Function(r) CStr(wMain.C1FlexGridProgram(r, 11)) <> "")
        Finally
            CloseMain(wMain)
        End Try
    End Sub

    <Fact>
    Public Sub PastDataImportTakesEachDayOfThePeriod()
        Dim wMain As MainForm = OpenMain()
        Try
            ' The odds are cleared again, so the count at the end shows that the import wrote them
            ' for this day.
            Scalar("UPDATE RaceInfo SET odds6Saishin=NULL WHERE kaisaibi=@kaisaibi")
            Dim wDialogs As New Dialogs(Dialogs.Answer(Of SelectPeriodForm)(Sub(f)
                                                                                f.DateTimePickerFrom.Value = New Date(2024, 5, 28)
                                                                                f.DateTimePickerTo.Value = New Date(2024, 5, 29)
                                                                                f.BtnOK.PerformClick()
                                                                            End Sub))
            ' The first recorded window is the period form itself; the assertion below skips it
            ' and expects one window per day in the chosen range, both ends included.
            Using wDialogs
                wMain.ToolStripButtonKakoDaraTorikomi.PerformClick()
            End Using
            ' One fetch window per day, then the closing message.
            Assert.Equal({"2024年05月28日", "2024年05月29日", "取込処理が終了しました"}, wDialogs.Shown.Skip(1).ToArray())
            Assert.Equal(4L, Scalar("SELECT COUNT(*) FROM RaceInfo WHERE kaisaibi=@kaisaibi AND odds6Saishin <> ''"))
            ' The chosen period is stored as yyyyMMdd strings under From and To.
            Assert.Equal("20240528", RegistryCom.GetCurrentUserRegistry(REG_PERIOD_SUBKEY, "From", ""))
            Assert.Equal("20240529", RegistryCom.GetCurrentUserRegistry(REG_PERIOD_SUBKEY, "To", ""))
        Finally
            CloseMain(wMain)
        End Try
    End Sub

    <Fact>
    Public Sub DatabaseReinitialiseEmptiesTheStoreAndRefetchesTheDay()
        Dim wMain As MainForm = OpenMain()
        Try
            ' A bet line for the day makes emptying the store visible. VALUES is positional, so it
            ' follows the Kaime table's column order.
            Scalar("INSERT INTO Kaime VALUES (@kaisaibi, '21', '01', 1, '6', '1-2-3', 10.5, 100, NULL)")
            ' Only the maintenance form has a queued answer; any confirmation box it raises gets
            ' OK or はい by default.
            Dim wDialogs As New Dialogs(Dialogs.Answer(Of DataBaseMaintenanceForm)(Sub(f) f.BtnDbRestruct.PerformClick()))
            Using wDialogs
                wMain.ToolStripButtonDataBaseMaintenance.PerformClick()
            End Using
            Assert.Contains("初期化が完了しました", wDialogs.Shown)
            Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM Kaime"))
            ' After the reset the day is fetched again, so the tree shows both venues and the list
            ' shows four races.
            Assert.Equal(2, wMain.TreeViewKaijyo.Nodes("r").Nodes.Count)
            Assert.Equal(4, Rows(wMain).Count)
        Finally
            CloseMain(wMain)
        End Try
    End Sub

    <Fact>
    Public Sub LoginSettingsAreSavedAndReadBack()
        Dim wMain As MainForm = OpenMain()
        Try
            Using New Dialogs(Dialogs.Answer(Of LoginSetForm)(Sub(f)
                                                                  f.RdoLoginInfo2.Checked = True
                                                                  f.TxtLoginId2.Text = "user2"
                                                                  f.TxtPassword2.Text = "pass2"
                                                                  f.TxtAnsyoNo2.Text = "1234"
                                                                  f.BtnSet.PerformClick()
                                                              End Sub))
                wMain.ToolStripButtonLoginSet.PerformClick()
            End Using
            ' A new form has to show the saved set 2, and GetLoginInfo has to return the plain
            ' values, although the registry holds them in another form.
            Using f As New LoginSetForm
                Assert.True(f.RdoLoginInfo2.Checked)
                Assert.Equal({"user2", "pass2", "1234"}, {f.TxtLoginId2.Text, f.TxtPassword2.Text, f.TxtAnsyoNo2.Text})
                Dim wLogin = f.GetLoginInfo()
                Assert.Equal({"user2", "pass2", "1234"}, {wLogin.id, wLogin.pwd, wLogin.an})
            End Using
            ' The registry holds them protected, not as typed.
            For Each wName As String In {"LoginId2", "Password2", "AnsyoNo2"}
                Assert.DoesNotContain(RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, wName, ""), {"user2", "pass2", "1234"})
            Next
        Finally
            CloseMain(wMain)
        End Try
    End Sub

    <Fact>
    Public Sub EnvironmentSettingsAreSavedAndReadBack()
        Dim wMain As MainForm = OpenMain()
        Try
            ' Two rounds write both states. The last round leaves TimeAlertSound2 at "0", which
            ' the Cancel check below depends on.
            For Each wOn As Boolean In {True, False}
                Using New Dialogs(Dialogs.Answer(Of EnvSetForm)(Sub(f)
                                                                    f.ChkTimeAlertSound2.Checked = wOn
                                                                    f.ChkTimeAlertSound1.Checked = Not wOn
                                                                    f.BtnOK.PerformClick()
                                                                End Sub))
                    wMain.ToolStripButtonEnvSet.PerformClick()
                End Using
                Assert.Equal(If(wOn, "1", "0"), RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound2", ""))
                Assert.Equal(If(wOn, "0", "1"), RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound1", ""))
                Using f As New EnvSetForm
                    Assert.Equal(wOn, f.ChkTimeAlertSound2.Checked)
                    Assert.Equal(Not wOn, f.ChkTimeAlertSound1.Checked)
                End Using
            Next
            ' キャンセル keeps what was stored.
            Using New Dialogs(Dialogs.Answer(Of EnvSetForm)(Sub(f)
                                                                ' Ticking the box and then cancelling must leave the
                                                                ' stored "0" from the last round.
                                                                f.ChkTimeAlertSound2.Checked = True
                                                                f.BtnCancel.PerformClick()
                                                            End Sub))
                wMain.ToolStripButtonEnvSet.PerformClick()
            End Using
            Assert.Equal("0", RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound2", ""))
        Finally
            CloseMain(wMain)
        End Try
    End Sub

    <Fact>
    Public Sub RaceRowOpensItsRaceCard()
        Dim wMain As MainForm = OpenMain()
        Try
            Dim wGrid = wMain.C1FlexGridProgram
            ' Row 3 of the grid, clicked at the centre of its column 3 cell.
            Dim wCell As Rectangle = wGrid.GetCellRect(3, 3)
            Dim wArgs As New MouseEventArgs(MouseButtons.Left, 1, wCell.X + wCell.Width \ 2, wCell.Y + wCell.Height \ 2, 0)
            ' The move is raised before the click at the same point, as a real pointer would.
            GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(wGrid, {wArgs})
            Using New Dialogs()
                GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(wGrid, {wArgs})
            End Using
            ' The race card opens as a window owned by the main window, and it must be the only
            ' one.
            Dim wCard As Form = Assert.Single(wMain.OwnedForms)
            Assert.IsType(Of KeirinRaceCardForm)(wCard)
            ' Row 3 is the day's second race by deadline.
            Assert.Equal("2024年05月29日 " & KeirinInfo.GetKaijyoCompactName(CStr(Scalar("SELECT kaijyoNo FROM RaceInfo WHERE kaisaibi=@kaisaibi ORDER BY denwaShimekiri LIMIT 1 OFFSET 1"))) & " " & CStr(Scalar("SELECT raceNo FROM RaceInfo WHERE kaisaibi=@kaisaibi ORDER BY denwaShimekiri LIMIT 1 OFFSET 1")) & "R", wCard.Text)
            wCard.Close()
        Finally
            CloseMain(wMain)
        End Try
    End Sub

    <Fact>
    Public Sub CloseAsksFirst()
        Dim wMain As MainForm = OpenMain()
        Try
            ' 閉じる and the title bar both ask; キャンセル keeps the window.
            Dim wDialogs As New Dialogs(Dialogs.Reply(DialogResult.Cancel), Dialogs.Reply(DialogResult.Cancel))
            Using wDialogs
                wMain.BtnClose.PerformClick()
                ' Close goes through the title-bar path; each Cancel reply matches only a message
                ' box, because Reply tests for message text.
                wMain.Close()
            End Using
            Assert.Equal({"終了しますか？", "終了しますか？"}, wDialogs.Shown)
            Assert.True(wMain.Visible)
            ' OK on 閉じる closes without asking again.
            wDialogs = New Dialogs(Dialogs.Reply(DialogResult.OK))
            Using wDialogs
                wMain.BtnClose.PerformClick()
            End Using
            Assert.Equal({"終了しますか？"}, wDialogs.Shown)
            ' After OK the window may be disposed or only hidden; either one passes.
            Assert.True(wMain.IsDisposed OrElse Not wMain.Visible)
        Finally
            ' Disposed directly, because CloseMain would try to close the window again.
            wMain.Dispose()
        End Try
    End Sub
#End Region

#Region "rules the jobs rest on"
    <Fact>
    Public Sub CancelledRaceShowsChushiInTheList()
        Dim wMain As MainForm = OpenMain()
        Try
            ' Marks race 02 of venue 35 as cancelled. The Finally block sets the flag back to '0'
            ' for every race of the day.
            Scalar("UPDATE RaceInfo SET chushiFlg='1' WHERE kaisaibi=@kaisaibi AND kaijyoNo='35' AND raceNo='02'")
            ClickNode(wMain, "k35")
            ' The two rows of venue 35 are found by their column 1 text, so the test does not
            ' depend on their order.
            Dim r As Integer = If(CStr(wMain.C1FlexGridProgram(2, 1)) = "2R", 2, 3)
            Assert.Equal("中止", wMain.C1FlexGridProgram(r, 7))
            Assert.Equal("Big.TimeCancel.Center", wMain.C1FlexGridProgram.GetCellStyle(r, 2).Name)
        Finally
            Scalar("UPDATE RaceInfo SET chushiFlg='0' WHERE kaisaibi=@kaisaibi")
            CloseMain(wMain)
        End Try
    End Sub

    <Fact>
    Public Sub SeisanFormRefusesWhenLoginDataIsNotSet()
        ' Makes login set 3 the active one, with its AnsyoNo3 left empty.
        RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "3")
        RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginId3", "user3")
        RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "Password3", "pass3")
        RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "AnsyoNo3", "")
        Using f As New SeisanForm
            f.Show()
            f.RdoSeisanMailNo.Checked = True
            ' No answers are queued, so the refusal box gets OK.
            Dim wDialogs As New Dialogs()
            Using wDialogs
                f.BtnSeisan.PerformClick()
            End Using
            Assert.Single(wDialogs.Shown)
            Assert.StartsWith("投票サイトのログイン情報が設定されていません。", wDialogs.Shown(0))
            ' Refused before anything is saved or sent; the inputs are usable again.
            Assert.Equal("1", RegistryCom.GetCurrentUserRegistry(REG_SEISAN_SUBKEY, "SeisanMail", "1"))
            ' The button is enabled again after the refusal.
            Assert.True(f.BtnSeisan.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub StartFormEndsWhenTheLicenceIsRefused()
        ' The licence server listens at the URL from the app config for as long as the form is
        ' tested.
        Using wLicense As New LicenseServer.LicenseServer(ConfigurationManager.AppSettings("CommanderLicenseUrl")), f As New AppInitForm
            wLicense.Start()
            Dim wDialogs As New Dialogs()
            Using wDialogs
                f.Show()
                ' Lets the form's load run, and the licence check runs with it.
                Application.DoEvents()
                ' No licence stored here: the check fails and asks for the user ID and serial No.
                Assert.True(f.TxtUserId.Visible AndAlso f.TxtSerial.Visible)
                f.TxtUserId.Text = "user"
                f.TxtSerial.Text = "serial"
                f.BtnAuth.PerformClick()
            End Using
            Assert.Single(wDialogs.Shown)
            Assert.Equal("ユーザーID、シリアルNo.、または端末の登録情報が一致しません。", wDialogs.Shown(0))
            ' After the refusal the start form is hidden, and no MainForm is open.
            Assert.False(f.Visible)
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(x) TypeOf x Is MainForm)
        End Using
    End Sub
#End Region

End Class

''' <summary>
''' Answers the modal windows a job opens on this thread, as the user would. Each new window goes to
''' the next queued answer when it is for that kind of window; otherwise a message box gets its
''' first button (OK / はい) and any other window is left to close itself. Every window's message or
''' title is kept in order in Shown.
''' </summary>
Friend NotInheritable Class Dialogs
    Implements IDisposable

    ''' <summary>
    ''' A WinForms timer ticks on this thread; a modal dialog's own loop keeps dispatching the ticks
    ''' while ShowDialog blocks the job.
    ''' </summary>
    Private ReadOnly _Timer As New Timer With {.Interval = 50}
    ''' <summary>
    ''' Pairs of (which window, what to do). Only the head is ever tested, so answers are used
    ''' strictly in order, and a window that does not match leaves the queue as it is.
    ''' </summary>
    Private ReadOnly _Answers As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    ''' <summary>
    ''' Holds windows already handled and every window open at construction, so each window is
    ''' handled once and windows that were already open are never touched.
    ''' </summary>
    Private ReadOnly _Seen As New HashSet(Of Form)
    Public ReadOnly Shown As New List(Of String)

    Public Sub New(ParamArray pAnswers As KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))())
        For Each a In pAnswers
            _Answers.Enqueue(a)
        Next
        ' Takes a snapshot of the windows open now, such as the main window, so that later ticks
        ' ignore them.
        For Each f As Form In Application.OpenForms
            _Seen.Add(f)
        Next
        AddHandler _Timer.Tick, AddressOf Answer
        _Timer.Start()
    End Sub

    Public Shared Function Answer(Of T As Form)(ByVal pAction As Action(Of T)) As KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))
        ' Matches on the runtime type only, so the first window of type T takes the answer.
        Return New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) TypeOf f Is T, Sub(f) pAction(CType(f, T)))
    End Function

    Public Shared Function Reply(ByVal pResult As DialogResult) As KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))
        ' Matches any window that has message text, that is, a message box; setting DialogResult
        ' closes the modal.
        Return New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) MessageText(f) IsNot Nothing, Sub(f) f.DialogResult = pResult)
    End Function

    Private Shared Function Field(ByVal f As Form, ByVal pName As String) As Object
        Dim wField As FieldInfo = f.GetType().GetField(pName, BindingFlags.NonPublic Or BindingFlags.Instance)
        ' A form of any other type, or one without the field, gives Nothing, so MessageText is
        ' Nothing for every ordinary form.
        Return If(f.GetType().Name = "MessageBoxForm" AndAlso wField IsNot Nothing, wField.GetValue(f), Nothing)
    End Function

    Private Shared Function MessageText(ByVal f As Form) As String
        Return CStr(Field(f, "msgbox_text"))
    End Function

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        ' Copied to an array first, because answering can open or close windows while the loop
        ' runs.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            ' Skips windows already seen, windows that are not modal, and windows owned by another
            ' thread.
            If _Seen.Contains(f) OrElse Not f.Modal OrElse f.InvokeRequired Then Continue For
            _Seen.Add(f)
            Dim wText As String = MessageText(f)
            ' Records the message text, or the window title when there is none.
            Shown.Add(If(wText, f.Text))
            If _Answers.Count > 0 AndAlso _Answers.Peek().Key.Invoke(f) Then
                ' Run after this tick, so that the dialogs the answer opens are answered too.
                Dim wAnswer As Action(Of Form) = _Answers.Dequeue().Value
                f.BeginInvoke(New MethodInvoker(Sub() wAnswer(f)))
            ElseIf wText IsNot Nothing Then
                ' Yes/No boxes get Yes; every other message box gets OK, which is also the first
                ' button of OK/Cancel.
                Select Case CType(Field(f, "msgbox_buttons"), MessageBoxButtons)
                    Case MessageBoxButtons.YesNo, MessageBoxButtons.YesNoCancel
                        f.DialogResult = DialogResult.Yes
                    Case Else
                        f.DialogResult = DialogResult.OK
                End Select
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stops the answering; any answers still queued are dropped.
        _Timer.Dispose()
    End Sub
End Class
