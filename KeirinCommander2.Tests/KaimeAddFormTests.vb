Imports System.Globalization
Imports System.Reflection
Imports KeirinCom
Imports KeirinCommander2

''' <summary>
''' KaimeAddForm (買目条件指定): each expansion through the dialog's own buttons, against race
''' 21-01 of the stand-in's day 2024-05-29 (7 cars) loaded into a database as the program loads it.
''' A line reads "２車単 1-3 12.3": bet type, combination and the odds stored for it.
''' </summary>
<Collection("KeirinJP stand-in")>
Public Class KaimeAddFormTests

    ''' <summary>
    ''' The meeting day that the constructor loads and that every dialog here is opened for.
    ''' </summary>
    Private Const KAISAIBI As String = "20240529"
    Private Const NO_COMBINATION As String = "正しい組合せを選択してください。"
    ''' <summary>
    ''' Shared across instances: the first instance builds the database, and later instances (one
    ''' per test) only point DBManager back at it.
    ''' </summary>
    Private Shared _DataBasePath As String

    Public Sub New(ByVal pStandIn As KeirinJPStandIn)
        ' The tables must exist before the programme is recorded. The programme must be recorded
        ' before GetSaishin, which, given an empty race key, looks the key up from the day, venue
        ' and race number already stored.
        If _DataBasePath Is Nothing Then
            DBManager.DataBasePath = IO.Path.Combine(pStandIn.DataFolder, "KaimeAddForm")
            DBManager.CheckCreateTable()
            DBAccess.BangumiInfoRecord(KAISAIBI, New KeirinJPDataAccess("test").GetBangumiData(KAISAIBI, Nothing))
            DBAccess.GetSaishin(KAISAIBI, "21", "01", "")
            _DataBasePath = DBManager.DataBasePath
        End If
        ' Set on every construction, because other tests in the collection point
        ' DBManager.DataBasePath at databases of their own.
        DBManager.DataBasePath = _DataBasePath
    End Sub

#Region "helpers"
    ''' <summary>Runs pAction; a message box it shows is recorded and closed with OK.</summary>
    Private Shared Function Run(ByVal pAction As Action) As List(Of String)
        ' Collected in the order the boxes appear, so a test can compare the whole sequence.
        Dim wMessages As New List(Of String)
        ' A box still visible at the next 50 ms tick is not recorded a second time, because
        ' HashSet.Add returns False for a form it already holds.
        Dim wSeen As New HashSet(Of Form)
        ' A Windows Forms timer only ticks while a message loop runs, which a modal box's own loop
        ' provides. The handler therefore sees the box while pAction is still blocked inside it.
        Using wTimer As New Timer With {.Interval = 50}
            AddHandler wTimer.Tick, Sub()
                                        For Each wBox In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Visible AndAlso wSeen.Add(f)).ToList
                                            ' The text is read from the box's private msgbox_text
                                            ' field by reflection. Setting DialogResult then ends
                                            ' the box's modal loop, so pAction can continue.
                                            wMessages.Add(CStr(wBox.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(wBox)))
                                            wBox.DialogResult = DialogResult.OK
                                        Next
                                    End Sub
            ' Started before pAction, so a box shown synchronously by the action is caught.
            wTimer.Start()
            pAction()
        End Using
        Return wMessages
    End Function

    ''' <summary>Opens the dialog for the race as the card's 買目追加 does.</summary>
    Private Shared Function Open() As KaimeAddForm
        Dim wForm As KaimeAddForm = Nothing
        ' Opening must itself show no message box. Show, rather than ShowDialog, leaves the test
        ' free to drive the controls.
        Assert.Empty(Run(Sub()
                             wForm = New KaimeAddForm(KAISAIBI, "21", "01")
                             wForm.Show()
                         End Sub))
        Return wForm
    End Function

    ''' <summary>
    ''' Only ever ticks boxes; checkboxes not passed keep whatever state the form gave them.
    ''' </summary>
    Private Shared Sub Tick(ParamArray pBoxes() As CheckBox)
        For Each wBox In pBoxes
            wBox.Checked = True
        Next
    End Sub

    ''' <summary>The lines the dialog hands back to the card (GetAddkaime, from index 1).</summary>
    Private Shared Function Lines(ByVal pForm As KaimeAddForm) As String()
        ' Slot 0 of GetAddkaime is skipped. Odds use the invariant culture with one decimal, so
        ' 12.3 stays "12.3" and a combination with no odds reads "0.0".
        Return pForm.GetAddkaime().Skip(1).Select(Function(k) String.Format(CultureInfo.InvariantCulture, "{0} {1} {2:0.0}", k.kachishikiMoji, k.kaime, k.choseimaeKonyuOdds)).ToArray
    End Function

    ''' <summary>Opens the dialog, sets it with pSet, clicks pButton: the dialog closes with OK, silently.</summary>
    Private Shared Function Expand(ByVal pSet As Action(Of KaimeAddForm), ByVal pButton As Func(Of KaimeAddForm, Button)) As String()
        ' The Return inside Using evaluates Lines before the form is disposed.
        Using wForm = Open()
            pSet(wForm)
            Dim wButton = pButton(wForm)
            ' The click must add its lines without any warning box.
            Assert.Empty(Run(AddressOf wButton.PerformClick))
            Assert.Equal(DialogResult.OK, wForm.DialogResult)
            Return Lines(wForm)
        End Using
    End Function
#End Region

    <Fact>
    Public Sub BoxTakesEveryOrderOfTheTickedCars()
        ' Two ticked cars give both orders (2 lines); three ticked cars give 3! = 6 orders, listed
        ' by first car, then second.
        Assert.Equal({"２車単 1-3 12.3", "２車単 3-1 11.6"},
                     Expand(Sub(f) Tick(f.ChkBoxShaNo1, f.ChkBoxShaNo3), Function(f) f.BtnBoxTenkai2RT))
        Assert.Equal({"３連単 1-3-5 43.8", "３連単 1-5-3 50.8", "３連単 3-1-5 41.4", "３連単 3-5-1 44.7", "３連単 5-1-3 53.7", "３連単 5-3-1 50.0"},
                     Expand(Sub(f) Tick(f.ChkBoxShaNo1, f.ChkBoxShaNo3, f.ChkBoxShaNo5), Function(f) f.BtnBoxTenkai3RT))
    End Sub

    <Fact>
    Public Sub FirstPlaceWheelPutsTheAxisFirstBeforeEveryOtherCar()
        ' Every car number up to nine, so cars 8 and 9 of this 7-car race come with no odds.
        Assert.Equal({"２車単 3-1 11.6", "２車単 3-2 20.9", "２車単 3-4 26.1", "２車単 3-5 14.9", "２車単 3-6 34.8", "２車単 3-7 17.4", "２車単 3-8 0.0", "２車単 3-9 0.0"},
                     Expand(Sub(f) Tick(f.ChkNagashi1ShaNo3), Function(f) f.BtnNagashi1Tenkai2RT))
        ' Axis 3 first, then any of the 8 other car numbers 1–9 second, then any of the remaining
        ' 7 third: 8 × 7 = 56 lines.
        Dim wLines = Expand(Sub(f) Tick(f.ChkNagashi1ShaNo3), Function(f) f.BtnNagashi1Tenkai3RT)
        Assert.Equal(8 * 7, wLines.Length)
        Assert.All(wLines, Sub(l) Assert.StartsWith("３連単 3-", l))
        ' Lines run in ascending order of second place, then third.
        Assert.Equal({"３連単 3-1-2 58.0", "３連単 3-1-4 72.4", "３連単 3-1-5 41.4"}, wLines.Take(3))
    End Sub

    <Fact>
    Public Sub SecondPlaceWheelPutsTheAxisSecond()
        Assert.Equal({"２車単 2-1 30.0", "２車単 3-1 11.6", "２車単 4-1 38.4", "２車単 5-1 20.4", "２車単 6-1 52.5", "２車単 7-1 24.4", "２車単 8-1 0.0", "２車単 9-1 0.0"},
                     Expand(Sub(f) Tick(f.ChkNagashi2ShaNo1), Function(f) f.BtnNagashi2Tenkai2RT))
        Dim wLines = Expand(Sub(f) Tick(f.ChkNagashi2ShaNo1), Function(f) f.BtnNagashi2Tenkai3RT)
        Assert.Equal(8 * 7, wLines.Length)
        ' The axis car 1 must sit in the middle place of every line.
        Assert.All(wLines, Sub(l) Assert.Matches("^３連単 \d-1-\d ", l))
        Assert.Equal({"３連単 2-1-3 84.5", "３連単 2-1-4 232.5", "３連単 2-1-5 132.9"}, wLines.Take(3))
    End Sub

    <Fact>
    Public Sub FormationOneTakesOneCarFromEachPlace()
        ' 1着 {1}, 2着 {3,5}, 3着 {5,7}: a car is never used twice in one line.
        Dim wSet As Action(Of KaimeAddForm) = Sub(f) Tick(f.ChkF1Chaku1ShaNo1, f.ChkF1Chaku2ShaNo3, f.ChkF1Chaku2ShaNo5, f.ChkF1Chaku3ShaNo5, f.ChkF1Chaku3ShaNo7)
        ' First place is 1 only, second 3 or 5, so 2 lines. For 3連単, 1-5-5 is dropped because car
        ' 5 would repeat, leaving 3 lines.
        Assert.Equal({"２車単 1-3 12.3", "２車単 1-5 19.3"}, Expand(wSet, Function(f) f.BtnF1Tenkai2RT))
        Assert.Equal({"３連単 1-3-5 43.8", "３連単 1-3-7 51.1", "３連単 1-5-7 93.2"}, Expand(wSet, Function(f) f.BtnF1Tenkai3RT))
        Assert.Equal({"３連複 1=3=5 7.8", "３連複 1=3=7 9.4", "３連複 1=5=7 16.9"}, Expand(wSet, Function(f) f.BtnF1Tenkai3RF))
        ' 1着 {1,3}, 2着 {1,3}, 3着 {5}: 1-3-5 and 3-1-5 are one trio line.
        Assert.Equal({"３連複 1=3=5 7.8"}, Expand(Sub(f) Tick(f.ChkF1Chaku1ShaNo1, f.ChkF1Chaku1ShaNo3, f.ChkF1Chaku2ShaNo1, f.ChkF1Chaku2ShaNo3, f.ChkF1Chaku3ShaNo5), Function(f) f.BtnF1Tenkai3RF))
    End Sub

    <Fact>
    Public Sub FormationTwoJoinsTheAxisToEachPairOfPartnersInAscendingOrder()
        ' Axis 3 with partners {1,5,7} forms the pairs {1,5}, {1,7} and {5,7}. Each trio is
        ' written in ascending car order, so 3 with {5,7} becomes 3=5=7.
        Assert.Equal({"３連複 1=3=5 7.8", "３連複 1=3=7 9.4", "３連複 3=5=7 12.9"},
                     Expand(Sub(f) Tick(f.ChkF2Chaku1ShaNo3, f.ChkF2Chaku2ShaNo1, f.ChkF2Chaku2ShaNo5, f.ChkF2Chaku2ShaNo7), Function(f) f.BtnF2Tenkai3RF))
        ' Axes {1,3} with partners {1,3,5}: 1=3=5 comes once, not once per axis.
        Assert.Equal({"３連複 1=3=5 7.8"},
                     Expand(Sub(f) Tick(f.ChkF2Chaku1ShaNo1, f.ChkF2Chaku1ShaNo3, f.ChkF2Chaku2ShaNo1, f.ChkF2Chaku2ShaNo3, f.ChkF2Chaku2ShaNo5), Function(f) f.BtnF2Tenkai3RF))
    End Sub

    <Fact>
    Public Sub OddsBorderTakesTheFirstNLinesFromXTimesUp()
        ' Index 1 is the 2車単 list (as the lines show). Odds of 15 and up are taken, lowest first,
        ' and the count is capped at 3: 16.7, 17.4, 19.3. The 14.9 of 3-5 seen above is excluded.
        Assert.Equal({"２車単 5-3 16.7", "２車単 3-7 17.4", "２車単 1-5 19.3"},
                     Expand(Sub(f)
                                f.CboOddsBorderKaimeKakeshiki.SelectedIndex = 1
                                f.NumericUpDownOddsBorderOdds.Value = 15D
                                f.NumericUpDownOddsBorderTensu.Value = 3
                            End Sub, Function(f) f.BtnOddsBorderTenkai))
    End Sub

    <Fact>
    Public Sub OddsRangeTakesEveryLineWithinItsBounds()
        ' Index 6 selects 3連複, and both bounds are inclusive: 11.6 and 12.9 are the limits
        ' themselves.
        Assert.Equal({"３連複 1=2=3 11.6", "３連複 3=5=7 12.9"},
                     Expand(Sub(f)
                                f.CboOddsHaniKakeshiki.SelectedIndex = 6
                                f.NumericUpDownOddsHaniOddsF.Value = 11.6D
                                f.NumericUpDownOddsHaniOddsT.Value = 12.9D
                            End Sub, Function(f) f.BtnOddsHaniTenkai))
    End Sub

    <Fact>
    Public Sub PopularityRangeCountsFromTheLowestOdds()
        ' Index 5 selects 3連単. Popularity 2 is 43.8, so only one line ranks above it: 3-1-5 at
        ' 41.4, which is excluded.
        Assert.Equal({"３連単 1-3-5 43.8", "３連単 3-5-1 44.7"},
                     Expand(Sub(f)
                                f.CboNinkiKakeshiki.SelectedIndex = 5
                                f.NumericUpDownNinkiNinkiF.Value = 2
                                f.NumericUpDownNinkiNinkiT.Value = 3
                            End Sub, Function(f) f.BtnNinkiTenkai))
    End Sub

    <Fact>
    Public Sub NoCombinationWarnsAndKeepsTheDialogOpen()
        Using wForm = Open()
            ' With nothing ticked, the 3連単 box button warns.
            Assert.Equal({NO_COMBINATION}, Run(AddressOf wForm.BtnBoxTenkai3RT.PerformClick))
            ' One car ticked for both places makes no line either.
            Tick(wForm.ChkF1Chaku1ShaNo3, wForm.ChkF1Chaku2ShaNo3)
            ' Car 3 ticked for both first and second place still yields no 2車単 line, because a car
            ' is never used twice.
            Assert.Equal({NO_COMBINATION}, Run(AddressOf wForm.BtnF1Tenkai2RT.PerformClick))
            ' Formation 2 has nothing ticked for it at all.
            Assert.Equal({NO_COMBINATION}, Run(AddressOf wForm.BtnF2Tenkai3RF.PerformClick))
            Assert.True(wForm.Visible)
            Assert.Equal(DialogResult.None, wForm.DialogResult)
            ' An upper bound of 0 means only the unused slot 0 exists: none of the three refused
            ' clicks added a line.
            Assert.Equal(0, UBound(wForm.GetAddkaime()))
        End Using
    End Sub

    <Fact>
    Public Sub ARangeTheWrongWayRoundAddsNoLines()
        ' From 50 to 10 is the wrong way round; the dialog still closes with OK and no message,
        ' but hands back nothing. The 5-to-2 popularity range below behaves the same way.
        Assert.Empty(Expand(Sub(f)
                                f.CboOddsHaniKakeshiki.SelectedIndex = 6
                                f.NumericUpDownOddsHaniOddsF.Value = 50D
                                f.NumericUpDownOddsHaniOddsT.Value = 10D
                            End Sub, Function(f) f.BtnOddsHaniTenkai))
        Assert.Empty(Expand(Sub(f)
                                f.CboNinkiKakeshiki.SelectedIndex = 5
                                f.NumericUpDownNinkiNinkiF.Value = 5
                                f.NumericUpDownNinkiNinkiT.Value = 2
                            End Sub, Function(f) f.BtnNinkiTenkai))
    End Sub

    <Fact>
    Public Sub CarBoxesTakeTheirCarsColoursWhileTicked()
        Using wForm = Open()
            For Each wGroup In {"Box", "Nagashi1", "Nagashi2", "F1Chaku1", "F1Chaku2", "F1Chaku3", "F2Chaku1", "F2Chaku2"}
                For wShaban = 1 To 9
                    ' Find searches nested containers, and Single asserts that each group has
                    ' exactly one box per car number 1 to 9.
                    Dim wBox = DirectCast(wForm.Controls.Find("Chk" & wGroup & "ShaNo" & wShaban, True).Single, CheckBox)
                    Dim wColor = mKeirinInvestorPE.KeirinInfo.GetShabanColor(wShaban)
                    wBox.Checked = True
                    Assert.Equal({wColor.frColor, wColor.bgColor}, {wBox.ForeColor, wBox.BackColor})
                    wBox.Checked = False
                    ' Unticking restores black text on a transparent background, whatever the
                    ' car's colour.
                    Assert.Equal({Color.Black, Color.Transparent}, {wBox.ForeColor, wBox.BackColor})
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SettingsAreSavedOnCloseAndRestoredOnOpen()
        Using wForm = Open()
            wForm.CboNinkiKakeshiki.SelectedIndex = 3
            wForm.NumericUpDownNinkiNinkiF.Value = 2
            wForm.NumericUpDownNinkiNinkiT.Value = 9
            wForm.CboOddsHaniKakeshiki.SelectedIndex = 4
            wForm.NumericUpDownOddsHaniOddsF.Value = 12.5D
            wForm.NumericUpDownOddsHaniOddsT.Value = 99.9D
            wForm.CboOddsBorderKaimeKakeshiki.SelectedIndex = 0
            wForm.NumericUpDownOddsBorderOdds.Value = 3.5D
            wForm.NumericUpDownOddsBorderTensu.Value = 7
            ' 閉じる ends with No rather than OK. The nine settings above must survive it and be
            ' reloaded by the next Open.
            Assert.Empty(Run(AddressOf wForm.BtnClose.PerformClick))
            Assert.Equal(DialogResult.No, wForm.DialogResult)
        End Using
        Using wForm = Open()
            Assert.Equal({3, 4, 0}, {wForm.CboNinkiKakeshiki.SelectedIndex, wForm.CboOddsHaniKakeshiki.SelectedIndex, wForm.CboOddsBorderKaimeKakeshiki.SelectedIndex})
            Assert.Equal({2D, 9D, 12.5D, 99.9D, 3.5D, 7D}, {wForm.NumericUpDownNinkiNinkiF.Value, wForm.NumericUpDownNinkiNinkiT.Value, wForm.NumericUpDownOddsHaniOddsF.Value,
                                                        wForm.NumericUpDownOddsHaniOddsT.Value, wForm.NumericUpDownOddsBorderOdds.Value, wForm.NumericUpDownOddsBorderTensu.Value})
        End Using
    End Sub

End Class
