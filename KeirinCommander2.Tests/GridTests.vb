Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports KeirinCommander2

''' <summary>
''' The program's grids as its own code fills them: ZandakaForm's balance figures, MainForm's race
''' programme (race rows from SetRaceInfo, the 表示 button cell that FlexGridCom swaps and outlines
''' under the mouse).
''' They run apart from the other collections, as they point DBManager at a database of their own.
''' </summary>
<Collection("GridTests")>
Public Class GridTests
    Private Const ANY As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' MainForm for 2024-05-29 on an empty database of its own, then SetRaceInfo with three races
    ''' (default fields, so their deadlines have passed).
    ''' </summary>
    Private Shared Function ProgrammeForm() As MainForm
        Dim wSaved As String = DBManager.DataBasePath
        Dim wForm As MainForm
        DBManager.DataBasePath = IO.Path.Combine(IO.Path.GetTempPath(), "kc2-gridtests")
        Try
            DBManager.CheckCreateTable()
            wForm = New MainForm("20240529")
        Finally
            DBManager.DataBasePath = wSaved
        End Try
        Dim wStruct As Type = wForm.GetType().GetNestedType("RaceInfoStruct", ANY)
        Dim wRaces As Array = Array.CreateInstance(wStruct, 4)
        For i As Integer = 1 To 3
            Dim wRace As ValueType = CType(wRaces.GetValue(i), ValueType)  ' not Object: VB would copy the box
            wStruct.GetField("kaijyoName").SetValue(wRace, "平塚")
            wStruct.GetField("raceNum").SetValue(wRace, i)
            wRaces.SetValue(wRace, i)
        Next
        wForm.GetType().GetField("_RaceInfo", ANY).SetValue(wForm, wRaces)
        wForm.GetType().GetMethod("SetRaceInfo", ANY).Invoke(wForm, Nothing)
        Return wForm
    End Function

    Private Shared Sub MouseAt(pGrid As C1FlexGrid, pX As Integer, pY As Integer)
        GetType(Control).GetMethod("OnMouseMove", ANY).Invoke(pGrid, {New MouseEventArgs(MouseButtons.None, 0, pX, pY, 0)})
    End Sub

    Private Shared Function Picture(pGrid As C1FlexGrid) As Bitmap
        Dim wBitmap As New Bitmap(pGrid.Width, pGrid.Height)
        pGrid.DrawToBitmap(wBitmap, New Rectangle(0, 0, pGrid.Width, pGrid.Height))
        Return wBitmap
    End Function

    <Fact>
    Public Sub ZandakaFormShowsItsFiguresRightAlignedBesideTheirTitles()
        Using wForm As New ZandakaForm()
            Dim wGrid As C1FlexGrid = wForm.FlexGridZandaka
            Assert.Equal("購入限度額", wGrid(0, 0))
            Assert.Equal("残りベット数", wGrid(1, 0))
            Assert.Equal("Title", wGrid.GetCellStyle(1, 0).Name)
            Assert.EndsWith(" 円", CStr(wGrid(0, 1)))
            Assert.EndsWith(" 点", CStr(wGrid(1, 1)))
            Assert.Equal("Output.Right.White.Black", wGrid.GetCellStyle(0, 1).Name)
        End Using
    End Sub

    <Fact>
    Public Sub RaceButtonTakesTheFocusStyleAndBlueOutlineWhileTheMouseIsOverIt()
        Using wForm As MainForm = ProgrammeForm()
            Dim wGrid As C1FlexGrid = wForm.C1FlexGridProgram
            Dim wButton As Rectangle = wGrid.GetCellRect(3, 3)
            MouseAt(wGrid, wButton.X + 5, wButton.Y + 5)
            Assert.Equal("Big.FocusBtn", wGrid.GetCellStyle(3, 3).Name)
            Using wBitmap As Bitmap = Picture(wGrid)
                Assert.Equal(Color.Blue.ToArgb, wBitmap.GetPixel(wButton.X + 1, wButton.Y + 5).ToArgb)
            End Using
            Dim wName As Rectangle = wGrid.GetCellRect(3, 5)
            MouseAt(wGrid, wName.X + 5, wName.Y + 5)
            Assert.Equal("Big.NormalBtn", wGrid.GetCellStyle(3, 3).Name)
            Using wBitmap As Bitmap = Picture(wGrid)
                Assert.Equal(Color.LightBlue.ToArgb, wBitmap.GetPixel(wButton.X + 1, wButton.Y + 5).ToArgb)
            End Using
        End Using
    End Sub
End Class

<CollectionDefinition("GridTests", DisableParallelization:=True)>
Public Class GridTestsCollection
End Class
