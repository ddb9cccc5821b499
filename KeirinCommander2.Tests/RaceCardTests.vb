Imports System.Data.SQLite
Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports KeirinCommander2

''' <summary>
''' The race card's jobs (R1-R25), each through the card's own handlers as a user starts them,
''' and the rules they rest on. Dialogs the card opens are answered by a watcher on the card's
''' thread; any message box it meets is recorded and closed.
''' </summary>
<Collection("KeirinJP stand-in")>
Public Class RaceCardTests

    Private Const KAISAIBI As String = "20240529"
    ' The day loaded once, as the program does behind the licence check: the tables, the day's
    ' programme (ConfirmKaisaijyo) and the latest card, odds and results of meeting 21's races.
    Private Shared _DataBasePath As String

    Public Sub New(ByVal pStandIn As KeirinJPStandIn)
        If _DataBasePath Is Nothing Then
            DBManager.DataBasePath = IO.Path.Combine(IO.Path.GetTempPath(), "kc2-racecard-" & Guid.NewGuid.ToString("N"))
            DBManager.CheckCreateTable()
            Using wOwner As New Form
                DBAccess.ConfirmKaisaijyo(KAISAIBI, wOwner)
            End Using
            For Each wRace In {"01", "02"}
                DBAccess.GetSaishin(KAISAIBI, "21", wRace, "")
            Next
            _DataBasePath = DBManager.DataBasePath
        End If
        ' Other tests of the collection point DBManager elsewhere.
        DBManager.DataBasePath = _DataBasePath
    End Sub

#Region "helpers"
    Private Shared Function Field(ByVal pObj As Object, ByVal pName As String) As Object
        Return pObj.GetType.GetField(pName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(pObj)
    End Function

    Private Shared Sub SetField(ByVal pObj As Object, ByVal pName As String, ByVal pValue As Object)
        pObj.GetType.GetField(pName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(pObj, pValue)
    End Sub

    Private Shared Function CallPrivate(ByVal pObj As Object, ByVal pName As String, ParamArray pArgs As Object()) As Object
        Return pObj.GetType.GetMethod(pName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(pObj, pArgs)
    End Function

    ''' <summary>A left click in the middle of a grid cell, as the mouse would give it.</summary>
    Private Shared Sub ClickCell(ByVal pGrid As C1FlexGrid, ByVal pRow As Integer, ByVal pCol As Integer)
        Dim wRect As Rectangle = pGrid.GetCellRect(pRow, pCol)
        Dim wArgs As New MouseEventArgs(MouseButtons.Left, 1, wRect.X + wRect.Width \ 2, wRect.Y + wRect.Height \ 2, 0)
        For Each wName In {"OnMouseMove", "OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(Control).GetMethod(wName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pGrid, {wArgs})
        Next
    End Sub

    ''' <summary>
    ''' While in use, answers the dialogs the card opens: a form of a type in pAnswers gets its
    ''' action; a message box is recorded in Messages and closed with OK.
    ''' </summary>
    Private Class DialogWatcher
        Implements IDisposable
        Public ReadOnly Messages As New List(Of String)
        Private ReadOnly _Answers As New Dictionary(Of Type, Action(Of Form))
        Private ReadOnly _Done As New HashSet(Of Form)
        Private WithEvents _Timer As New Timer With {.Interval = 100}

        Public Sub New()
            _Timer.Start()
        End Sub

        Public Function Answer(Of T As Form)(ByVal pAction As Action(Of T)) As DialogWatcher
            _Answers(GetType(T)) = Sub(f) pAction(DirectCast(f, T))
            Return Me
        End Function

        Private Sub Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
            For Each wForm As Form In Application.OpenForms.Cast(Of Form).ToList
                If _Done.Contains(wForm) OrElse Not wForm.Visible Then Continue For
                If wForm.GetType.Name = "MessageBoxForm" Then
                    _Done.Add(wForm)
                    Messages.Add(CStr(wForm.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(wForm)))
                    wForm.DialogResult = DialogResult.OK
                ElseIf _Answers.ContainsKey(wForm.GetType) AndAlso wForm.Modal Then
                    _Done.Add(wForm)
                    _Answers(wForm.GetType)(wForm)
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _Timer.Dispose()
        End Sub
    End Class

    ''' <summary>Opens the card as MainForm does and shows it, with the watcher running.</summary>
    Private Shared Function OpenCard(ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByVal pWatcher As DialogWatcher) As KeirinRaceCardForm
        Dim wCard As New KeirinRaceCardForm(KAISAIBI, pKaijyoNo, pRaceNo)
        wCard.Show()
        Application.DoEvents()
        Return wCard
    End Function

    Private Shared Function Kaime(ByVal pCard As KeirinRaceCardForm) As KeirinCom.KaimeCom.KaimeStruct()
        Return DirectCast(Field(pCard, "_Kaime"), KeirinCom.KaimeCom.KaimeStruct())
    End Function

    Private Shared Function Odds(ByVal pCard As KeirinRaceCardForm) As KeirinCom.OddsCom.OddsStruct()
        Return DirectCast(Field(pCard, "_Odds"), KeirinCom.OddsCom.OddsStruct())
    End Function
#End Region

    <Fact>
    Public Sub R1_CardShowsTheRaceFromTheDatabase()
        Using w As New DialogWatcher, card = OpenCard("21", "01", w)
            Assert.Equal("21:" & KeirinInfo.GetKaijyoCompactName("21"), card.C1FlexGridRaceInfo1(0, 0))
            Assert.True(card.C1FlexGridRaceCard1.Rows.Count > 3)
            Assert.Equal(7, card.C1FlexGridType1OddsHyo.Rows.Count - 2)
            Assert.Empty(w.Messages)
        End Using
    End Sub

End Class
