Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports KeirinCommander2

''' <summary>
''' The program's grids as its own code fills them: ZandakaForm's balance figures, MainForm's race
''' programme (merged headers, race rows from SetRaceInfo, the 表示 button cell that FlexGridCom
''' swaps and outlines under the mouse).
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

    ''' <summary>
    ''' The smallest rectangle holding every pixel of pArea that passes pInk (empty if none does).
    ''' </summary>
    Private Shared Function InkBox(pBitmap As Bitmap, pArea As Rectangle, pInk As Func(Of Color, Boolean)) As Rectangle
        Dim wBox As Rectangle = Rectangle.Empty
        For y As Integer = pArea.Top To pArea.Bottom - 1
            For x As Integer = pArea.Left To pArea.Right - 1
                If pInk(pBitmap.GetPixel(x, y)) Then
                    wBox = If(wBox.IsEmpty, New Rectangle(x, y, 1, 1), Rectangle.Union(wBox, New Rectangle(x, y, 1, 1)))
                End If
            Next
        Next
        Return wBox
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
            ' Sized from the column widths and row heights it read back, plus the frame.
            Assert.Equal(New Size(312, 52), wGrid.Size)
            Dim wCell As Rectangle = wGrid.GetCellRect(0, 1)
            Assert.Equal(New Rectangle(141, 1, 170, 25), wCell)
            Using wBitmap As Bitmap = Picture(wGrid)
                Assert.Equal(Color.White.ToArgb, wBitmap.GetPixel(wCell.X + 3, wCell.Y + 3).ToArgb)
                Dim wInk As Rectangle = InkBox(wBitmap, wCell, Function(c) c.GetBrightness() < 0.5)
                Assert.False(wInk.IsEmpty)
                Assert.True(wInk.Left > wCell.X + wCell.Width \ 2 AndAlso wInk.Right >= wCell.Right - 8, wInk.ToString)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ProgrammeGridListsRacesUnderMergedHeaders()
        Using wForm As MainForm = ProgrammeForm()
            Dim wGrid As C1FlexGrid = wForm.C1FlexGridProgram
            Assert.Equal(5, wGrid.Rows.Count)
            Assert.Equal("平塚", wGrid(2, 0))
            Assert.Equal("3R", wGrid(4, 1))
            Assert.Equal("表示", wGrid(3, 3))
            Assert.Equal("Big.NormalBtn", wGrid.GetCellStyle(3, 3).Name)
            Assert.Equal("Big.TimeOver.Center", wGrid.GetCellStyle(3, 0).Name)
            Assert.Null(wGrid(1, 0))
            Using wBitmap As Bitmap = Picture(wGrid)
                Dim wWhite As Func(Of Color, Boolean) = Function(c) c.GetBrightness() > 0.9
                ' "場" spans header rows 0 and 1, so its text is centred on the line between them
                ' and the lower row shows the same title background.
                Dim wTop As Rectangle = wGrid.GetCellRect(0, 0), wLow As Rectangle = wGrid.GetCellRect(1, 0)
                Dim wInk As Rectangle = InkBox(wBitmap, Rectangle.Union(wTop, wLow), wWhite)
                Assert.InRange(wInk.Top + wInk.Height \ 2, wLow.Top - 4, wLow.Top + 4)
                Assert.Equal(wBitmap.GetPixel(wTop.X + 3, wTop.Y + 3), wBitmap.GetPixel(wLow.X + 3, wLow.Bottom - 4))
                ' "２車単" spans columns 7 to 10.
                Dim wFirst As Rectangle = wGrid.GetCellRect(0, 7), wLast As Rectangle = wGrid.GetCellRect(0, 10)
                wInk = InkBox(wBitmap, Rectangle.Union(wFirst, wLast), wWhite)
                Assert.InRange(wInk.Left + wInk.Width \ 2, (wFirst.Left + wLast.Right) \ 2 - 4, (wFirst.Left + wLast.Right) \ 2 + 4)
            End Using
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
