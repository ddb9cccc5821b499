Imports System.Drawing
Imports kcommon

''' <summary>
''' Holds no per-grid state: the private fields are font settings and name tables that nothing in
''' this module reassigns, and each grid keeps its own styles in its Styles collection. For each
''' grid, SetFlexGridCellStyle comes first. Cells are then given these style names. Only after that
''' do the MouseEnterCell, MouseLeaveCell, OwnerDrawCell and BeforeEdit handlers read those names.
''' The handlers match names by exact string, so renaming a style in SetFlexGridCellStyle also means
''' renaming it in every handler that tests for it.
''' </summary>
Module FlexGridCom
    ''' <summary>
    ''' If this family is not installed, System.Drawing.Font falls back to a default family instead
    ''' of failing. The sizes below still apply.
    ''' </summary>
    Private FONT_FAMILY As String = "游ゴシック"
    ''' <summary>
    ''' Font(String, Single, FontStyle) takes the size in points, so the regular styles are 9pt. The
    ''' value is read only when each style is created, so a change here affects styles registered
    ''' afterwards, not ones already on a grid.
    ''' </summary>
    Private FONT_SIZE As Single = 9.0F
    ''' <summary>
    ''' Regular applies to most 9pt styles. Styles that need bold at 9pt pass FontStyle.Bold
    ''' directly instead: TitleMain, Title, the Shaban and LineGroup sets, Chakujyun1 to 3, Jyuni1
    ''' and 2, Chiku, Kyakushitsu and Yajirushi1. Changing this field leaves all of those as they
    ''' are.
    ''' </summary>
    Private FONT_STYLE As FontStyle = FontStyle.Regular
    ''' <summary>
    ''' The Big.* styles use this 11pt bold set, except where a style sets its font explicitly.
    ''' </summary>
    Private FONT_FAMILY_BIG As String = "游ゴシック"
    ''' <summary>
    ''' Also in points, so 11pt. Big.Shaban ignores this field and uses a literal 14pt, so resizing
    ''' the Big set through these fields does not reach Big.Shaban.
    ''' </summary>
    Private FONT_SIZE_BIG As Single = 11.0F
    ''' <summary>
    ''' This is already Bold, so Big.Title, which passes FontStyle.Bold literally, matches the
    ''' styles that use this field. If this were Regular, the Big.Output, Big button,
    ''' Big.TitleGrade, Big.TitleLeft, Big.TitleCenter and Big.Time styles would change, while
    ''' Big.Title, Big.TitleMain and Big.Shaban would stay bold.
    ''' </summary>
    Private FONT_STYLE_BIG As FontStyle = FontStyle.Bold

    ''' <summary>
    ''' Each row is a {background, foreground} pair of names that GetColor understands. Row 0 is
    ''' empty; the loops that start at 1 skip it. The highest index, UBound(...,1), is 30. Each pair
    ''' becomes part of a style name: row 2 gives "Output.Left.Black.Red". Grids look these styles
    ''' up by that exact string, so editing a pair renames styles in several families.
    ''' </summary>
    Private CELL_STYLE_COLOR As String(,) = {{"", ""}, {"Black", "White"},
     {"Black", "Red"},
     {"White", "Black"},
     {"White", "Red"},
     {"White", "Pink"},
     {"White", "Blue"},
     {"Red", "Black"},
     {"Red", "White"},
     {"Red", "Yellow"},
     {"Green", "Black"},
     {"Green", "White"},
     {"Blue", "Black"},
     {"Blue", "White"},
     {"Yellow", "Black"},
     {"Yellow", "Red"},
     {"Pink", "Black"},
     {"Pink", "Red"},
     {"Cyan", "Black"},
     {"Cyan", "White"},
     {"LightBlue", "Black"},
     {"LightBlue", "White"},
     {"LightGreen", "Black"},
     {"LightGreen", "Red"},
     {"LightYellow", "Black"},
     {"LightYellow", "Red"},
     {"ControlColor", "Black"},
     {"ScrollBar", "White"},
     {"Magenta", "White"},
     {"Gray", "White"},
     {"Gray", "Black"}}

    ''' <summary>
    ''' These suffixes name the Time* style variants. They are also compared as literal strings in
    ''' the If chains below. An entry not matched there keeps the style's default alignment.
    ''' </summary>
    Private CELL_STYLE_ALIGNMENT As String() = {
      "Left",
      "Center",
      "Right"}

    ''' <summary>
    ''' Returns "" for an empty cell, so callers never get Nothing back.
    ''' </summary>
    Public Function GetCellValue(ByRef pFlexGrid As C1.Win.C1FlexGrid.C1FlexGrid, pRow As Integer, pCol As Integer) As String
        ' pFlexGrid is passed ByRef but is only read here, so the caller's variable is never
        ' replaced. The "" set here stands unless the cell holds an object.
        Dim _OutVal As String = ""
        ' Without this check, an empty cell would raise a NullReferenceException on ToString.
        If IsNothing(pFlexGrid(pRow, pCol)) = False Then
            ' ToString is called on whatever the cell stores. A Decimal or Int32 held under the
            ' Input.Right styles therefore comes back as its own ToString text, formatted with the
            ' current culture, not as a number.
            _OutVal = pFlexGrid(pRow, pCol).ToString
        End If
        ' A cell holding an empty string and a cell holding nothing both return "", so callers
        ' cannot tell the two apart from this result.
        Return _OutVal
    End Function

    ''' <summary>
    ''' Hover handler: swaps a button cell to its focus style while the mouse is over it.
    ''' C1FlexGrid_MouseLeaveCell swaps it back.
    ''' </summary>
    Public Sub C1FlexGrid_MouseEnterCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs)
        ' A row or column at or past the current count is ignored before any style lookup is made.
        If e.Row >= CType(sender, C1.Win.C1FlexGrid.C1FlexGridBase).Rows.Count OrElse
           e.Col >= CType(sender, C1.Win.C1FlexGrid.C1FlexGridBase).Cols.Count Then
            ' Valid indices run from 0 to Count - 1. With 10 rows, e.Row = 9 is handled and e.Row
            ' = 10 returns here, and columns work the same way.
            Return
        End If
        ' The guard above casts to C1FlexGridBase, but GetCellStyle and SetCellStyle below need
        ' the concrete C1FlexGrid. The sender must be a C1FlexGrid, or this cast throws
        ' InvalidCastException.
        Dim _FlexGrid As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)

        Dim _Col As Integer = e.Col
        Dim _Row As Integer = e.Row
        ' Cells with no style of their own give Nothing and are left unchanged.
        Dim _CellStyle As C1.Win.C1FlexGrid.CellStyle = _FlexGrid.GetCellStyle(_Row, _Col)
        If IsNothing(_CellStyle) = False Then
            ' The names are matched exactly and must equal the ones registered in
            ' SetFlexGridCellStyle. Only NormalBtn and Big.NormalBtn swap on hover. Del and Ref
            ' buttons are never matched here.
            If _CellStyle.Name.Equals("NormalBtn") Then
                ' SetCellStyle by name finds the style that SetFlexGridCellStyle registered on
                ' this grid and points the cell at it; the cell's value is not changed. When the
                ' cell is next painted, C1FlexGrid_OwnerDrawCell sees FocusBtn and draws the
                ' FocusBtn image with a Blue outline.
                _FlexGrid.SetCellStyle(_Row, _Col, "FocusBtn")
            ElseIf _CellStyle.Name.Equals("Big.NormalBtn") Then
                ' Big cells move to Big.FocusBtn rather than FocusBtn. The hovered button
                ' therefore keeps the 11pt bold Big font while its image and outline colour
                ' change.
                _FlexGrid.SetCellStyle(_Row, _Col, "Big.FocusBtn")
            End If
        End If
        Return
    End Sub

    ''' <summary>
    ''' Owner-draw handler. Only the four NormalBtn/FocusBtn styles, plain and Big, are drawn here,
    ''' with a LightBlue outline when normal and a Blue one when focused. For any other cell e is
    ''' left untouched, so the grid draws it as usual.
    ''' </summary>
    Public Sub C1FlexGrid_OwnerDrawCell(sender As Object, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs)

        Dim _FlexGrid As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
        Dim _Col As Integer = e.Col
        Dim _Row As Integer = e.Row
        ' GetCellStyle returns only the style given to this single cell. A button style set on a
        ' whole row or column would not be seen here, and such cells would get no outline.
        Dim _CellStyle As C1.Win.C1FlexGrid.CellStyle = _FlexGrid.GetCellStyle(_Row, _Col)

        If IsNothing(_CellStyle) = False Then
            If _CellStyle.Name.Equals("NormalBtn") OrElse _CellStyle.Name.Equals("FocusBtn") Then
                ' The cell is painted in full here first, so the border lines below land on top of
                ' the stretched background image and the text rather than under them.
                e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.All)
                ' Every line below is placed by offsets from the edges of this rectangle, so the
                ' outline follows any row height or column width.
                Dim rect As Rectangle = e.Bounds
                ' The pen starts LightBlue and one pixel wide. Only the FocusBtn test below gives
                ' it a different colour, so a NormalBtn cell keeps the starting colour.
                Dim _Pen As Pen = New Pen(Drawing.Color.LightBlue, 1)
                If _CellStyle.Name.Equals("NormalBtn") Then
                    _Pen.Color = Drawing.Color.LightBlue
                ElseIf _CellStyle.Name.Equals("FocusBtn") Then
                    ' Blue against LightBlue is the only difference the outline makes between the
                    ' two states. The change of picture comes from each style's BackgroundImage.
                    _Pen.Color = Drawing.Color.Blue
                End If

                ' The outline sits 1 px in from the left and top and 3 px in from the right and
                ' bottom. Rectangle.Right and Bottom are exclusive, so bounds of Left=0, Top=0,
                ' Right=80, Bottom=20 give a box from (1,1) to (77,17).
                Dim _Width As Integer = 1
                Dim _Width2 As Integer = 3
                ' Top edge, inset 1 from the top. With the example bounds it runs from (1,1) to
                ' (77,1).
                e.Graphics.DrawLine(_Pen, rect.Left + _Width, rect.Top + _Width, rect.Right - _Width2, rect.Top + _Width)
                ' Bottom edge at Bottom - 3. In the example it runs from (1,17) to (77,17).
                e.Graphics.DrawLine(_Pen, rect.Left + _Width, rect.Bottom - _Width2, rect.Right - _Width2, rect.Bottom - _Width2)
                ' Left edge at Left + 1. In the example it runs from (1,1) to (1,17), joining the
                ' left ends of the top and bottom edges.
                e.Graphics.DrawLine(_Pen, rect.Left + _Width, rect.Top + _Width, rect.Left + _Width, rect.Bottom - _Width2)
                ' Right edge at Right - 3, from (77,1) to (77,17) in the example. The inset of 3
                ' leaves pixel columns 78 and 79 and pixel rows 18 and 19 of the cell outside the
                ' box.
                e.Graphics.DrawLine(_Pen, rect.Right - _Width2, rect.Top + _Width, rect.Right - _Width2, rect.Bottom - _Width2)
                ' Pen holds a GDI+ handle, so it is disposed as soon as the four lines are drawn.
                ' Each paint of a button cell creates and frees its own pen.
                _Pen.Dispose()

            ElseIf _CellStyle.Name.Equals("Big.NormalBtn") OrElse _CellStyle.Name.Equals("Big.FocusBtn") Then
                ' These are the same steps as the plain branch, with only the style names changed,
                ' so Big buttons get an outline of the same geometry and colours. A change to the
                ' outline has to be made in both branches to keep them alike.
                e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.All)
                Dim rect As Rectangle = e.Bounds
                Dim _Pen As Pen = New Pen(Drawing.Color.LightBlue, 1)
                If _CellStyle.Name.Equals("Big.NormalBtn") Then
                    _Pen.Color = Drawing.Color.LightBlue
                ElseIf _CellStyle.Name.Equals("Big.FocusBtn") Then
                    _Pen.Color = Drawing.Color.Blue
                End If

                Dim _Width As Integer = 1
                Dim _Width2 As Integer = 3
                e.Graphics.DrawLine(_Pen, rect.Left + _Width, rect.Top + _Width, rect.Right - _Width2, rect.Top + _Width)
                e.Graphics.DrawLine(_Pen, rect.Left + _Width, rect.Bottom - _Width2, rect.Right - _Width2, rect.Bottom - _Width2)
                e.Graphics.DrawLine(_Pen, rect.Left + _Width, rect.Top + _Width, rect.Left + _Width, rect.Bottom - _Width2)
                e.Graphics.DrawLine(_Pen, rect.Right - _Width2, rect.Top + _Width, rect.Right - _Width2, rect.Bottom - _Width2)
                _Pen.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Undoes C1FlexGrid_MouseEnterCell. The name pairs here must mirror those there, or a cell
    ''' stays in its focus style after the mouse leaves.
    ''' </summary>
    Public Sub C1FlexGrid_MouseLeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs)
        ' This is the same bounds test as in C1FlexGrid_MouseEnterCell. With 10 columns, e.Col =
        ' 10 returns before any style lookup.
        If e.Row >= CType(sender, C1.Win.C1FlexGrid.C1FlexGridBase).Rows.Count OrElse
           e.Col >= CType(sender, C1.Win.C1FlexGrid.C1FlexGridBase).Cols.Count Then
            Return
        End If
        Dim _FlexGrid As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
        Dim _Col As Integer = e.Col
        Dim _Row As Integer = e.Row
        ' The style is read again when the mouse leaves rather than remembered from entry, so the
        ' reset depends only on the name the cell has now.
        Dim _CellStyle As C1.Win.C1FlexGrid.CellStyle = _FlexGrid.GetCellStyle(_Row, _Col)
        If IsNothing(_CellStyle) = False Then
            ' Only a cell currently named FocusBtn is reset. If other code gave the cell a
            ' different style while the mouse was over it, that style is left as it is.
            If _CellStyle.Name.Equals("FocusBtn") Then
                _FlexGrid.SetCellStyle(_Row, _Col, "NormalBtn")
            ElseIf _CellStyle.Name.Equals("Big.FocusBtn") Then
                ' Big.FocusBtn goes back to Big.NormalBtn, never to NormalBtn, so a Big button
                ' keeps its font through a full enter-and-leave cycle.
                _FlexGrid.SetCellStyle(_Row, _Col, "Big.NormalBtn")
            End If
        End If
        Return
    End Sub

    ''' <summary>
    ''' Edit gate for every grid wired to this handler. A cell is editable only if its style name
    ''' contains "Input.". Cells with no style of their own are also blocked.
    ''' </summary>
    Public Sub FlexGrid_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs)
        Dim flex As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
        Dim _Col As Integer = e.Col
        Dim _Row As Integer = e.Row
        ' Editability is judged only from the cell's own style at the moment this event fires.
        ' Giving a cell a different style later changes whether it can be edited.
        Dim _CellStyle As C1.Win.C1FlexGrid.CellStyle = flex.GetCellStyle(_Row, _Col)
        ' For example, "Input.Right.Decimal" and "Input.CheckBox.Checked" contain "Input." and are
        ' allowed. "Output.Left.Black.White", "NormalBtn" and "TimeBefore.Left" do not contain it
        ' and are cancelled.
        If IsNothing(_CellStyle) = False Then
            ' Contains, not StartsWith, so any style with "Input." anywhere in its name is
            ' editable. That includes both checkbox styles. Renaming an Input style makes its
            ' cells read-only.
            If _CellStyle.Name.Contains("Input.") = False Then
                ' Setting e.Cancel in BeforeEdit stops the editor from opening, so the cell cannot
                ' be changed through the grid's editor.
                e.Cancel = True
            End If
        Else
            ' Editing is opt-in: a cell that was never given a style is blocked just like one with
            ' a non-Input style.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Maps the colour names used in CELL_STYLE_COLOR to Color values. Any other name, including
    ''' "", falls through to Black. A pair added to CELL_STYLE_COLOR with a new name therefore shows
    ''' as black until a branch is added here.
    ''' </summary>
    Public Function GetColor(pColor As String) As Color
        Dim _OutColor As Color = Color.Black
        ' Names are tested top to bottom, and each appears only once, so the order of the branches
        ' does not change the result. Each test is an exact string comparison, not a prefix test,
        ' so "LightBlue" never lands in the "Blue" branch.
        If pColor = "Black" Then
            _OutColor = Color.Black
        ElseIf pColor = "White" Then
            _OutColor = Color.White
        ElseIf pColor = "Red" Then
            _OutColor = Color.Red
        ElseIf pColor = "Green" Then
            ' Color.Green is the named colour RGB(0,128,0), darker than the LightGreen branch
            ' below.
            _OutColor = Color.Green
        ElseIf pColor = "Blue" Then
            _OutColor = Color.Blue
        ElseIf pColor = "Yellow" Then
            ' This is the named Color.Yellow, RGB(255,255,0), which is a different colour from the
            ' "LightYellow" value built below.
            _OutColor = Color.Yellow
        ElseIf pColor = "Pink" Then
            _OutColor = Color.Pink
        ElseIf pColor = "Cyan" Then
            _OutColor = Color.Cyan
        ElseIf pColor = "Gray" Then
            _OutColor = Color.Gray
        ElseIf pColor = "LightBlue" Then
            ' This is the same named LightBlue that OwnerDrawCell uses for the normal button
            ' outline, although that code takes it from Drawing.Color directly and not from this
            ' function.
            _OutColor = Color.LightBlue
        ElseIf pColor = "LightYellow" Then
            ' This LightYellow is RGB(255,255,192), not Color.LightYellow. RGB packs it as
            ' 192*65536 + 255*256 + 255 = 12648447 in OLE order, and FromOle turns that back into
            ' R=255, G=255, B=192. The "Chakujyun" style uses the same value.
            _OutColor = ColorTranslator.FromOle(RGB(255, 255, 192))
        ElseIf pColor = "LightGreen" Then
            ' LightGreen comes from the named colour. Of all the names this function handles, only
            ' "LightYellow" maps to something other than its System.Drawing namesake.
            _OutColor = Color.LightGreen
        ElseIf pColor = "Magenta" Then
            _OutColor = Color.Magenta
        ElseIf pColor = "ControlColor" Then
            ' ControlColor and ScrollBar follow the current Windows theme, so these cells change
            ' colour with it.
            _OutColor = SystemColors.Control
        ElseIf pColor = "ScrollBar" Then
            _OutColor = SystemColors.ScrollBar
        Else
        End If
        Return _OutColor
    End Function

    ''' <summary>
    ''' Registers every named style that grids refer to by string. It must run on a grid before any
    ''' cell is given one of these names and before the hover, draw and edit handlers act on it.
    ''' Each style gets its own new Font.
    ''' </summary>
    Public Sub SetFlexGridCellStyle(ByRef pC1FlexGrid As C1.Win.C1FlexGrid.C1FlexGrid)
        ' A single Try covers every Add below, so the order of the blocks decides how much of the
        ' style set survives a failure. The 150 colour-table styles come first, and Yajirushi1
        ' comes last.
        Try

            ' _CellStyle only carries the result of each Styles.Add into its With block. The
            ' grid's Styles collection holds the styles, so reassigning this variable loses
            ' nothing. pC1FlexGrid is ByRef but is only read.
            Dim _CellStyle As C1.Win.C1FlexGrid.CellStyle

            ' UBound of the first dimension is 30, so this adds 30 styles, from
            ' "Output.Left.Black.White" to "Output.Left.Gray.Black".
            For _iCnt As Integer = 1 To UBound(CELL_STYLE_COLOR, 1) Step +1

                ' Row 1 gives "Output.Left.Black.White", with BackColor Black and ForeColor White.
                ' Row 26 gives "Output.Left.ControlColor.Black", with the themed
                ' SystemColors.Control behind black text.
                _CellStyle = pC1FlexGrid.Styles.Add("Output.Left." & CELL_STYLE_COLOR(_iCnt, 0) & "." & CELL_STYLE_COLOR(_iCnt, 1))
                With _CellStyle
                    ' Type.GetType finds "System.String" without an assembly name because String
                    ' lives in the core library. Every style in this method uses it except
                    ' Input.Right.Decimal and Input.Right.Integer.
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ' Column 0 of each row supplies BackColor and column 1 supplies ForeColor, in
                    ' the same order as the two colour parts of the style name.
                    .BackColor = GetColor(CELL_STYLE_COLOR(_iCnt, 0))
                    .ForeColor = GetColor(CELL_STYLE_COLOR(_iCnt, 1))
                    ' Each of the five colour-table loops builds a new Font for every style, so
                    ' these loops alone create 5 × 30 = 150 Font objects per grid.
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
            Next
            For _iCnt As Integer = 1 To UBound(CELL_STYLE_COLOR, 1) Step +1

                ' The same 30 pairs with centred text. Row 15 gives "Output.Center.Yellow.Red",
                ' which is red text on yellow.
                _CellStyle = pC1FlexGrid.Styles.Add("Output.Center." & CELL_STYLE_COLOR(_iCnt, 0) & "." & CELL_STYLE_COLOR(_iCnt, 1))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .BackColor = GetColor(CELL_STYLE_COLOR(_iCnt, 0))
                    .ForeColor = GetColor(CELL_STYLE_COLOR(_iCnt, 1))
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
            Next
            For _iCnt As Integer = 1 To UBound(CELL_STYLE_COLOR, 1) Step +1

                ' A right-aligned copy of the same 30 pairs; row 30 gives
                ' "Output.Right.Gray.Black".
                _CellStyle = pC1FlexGrid.Styles.Add("Output.Right." & CELL_STYLE_COLOR(_iCnt, 0) & "." & CELL_STYLE_COLOR(_iCnt, 1))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    .BackColor = GetColor(CELL_STYLE_COLOR(_iCnt, 0))
                    .ForeColor = GetColor(CELL_STYLE_COLOR(_iCnt, 1))
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
            Next
            ' The Big output set has only Center and Left families; there are no
            ' "Big.Output.Right.*" styles.
            For _iCnt As Integer = 1 To UBound(CELL_STYLE_COLOR, 1) Step +1

                ' A Big centred copy of the pairs. Row 9 gives "Big.Output.Center.Red.Yellow",
                ' which is yellow 11pt bold text on red.
                _CellStyle = pC1FlexGrid.Styles.Add("Big.Output.Center." & CELL_STYLE_COLOR(_iCnt, 0) & "." & CELL_STYLE_COLOR(_iCnt, 1))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .BackColor = GetColor(CELL_STYLE_COLOR(_iCnt, 0))
                    .ForeColor = GetColor(CELL_STYLE_COLOR(_iCnt, 1))
                    .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With
            Next
            For _iCnt As Integer = 1 To UBound(CELL_STYLE_COLOR, 1) Step +1

                ' A Big left-aligned copy. Together with the Big Center loop this makes 60 Big
                ' output styles, against 90 at the normal size.
                _CellStyle = pC1FlexGrid.Styles.Add("Big.Output.Left." & CELL_STYLE_COLOR(_iCnt, 0) & "." & CELL_STYLE_COLOR(_iCnt, 1))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .BackColor = GetColor(CELL_STYLE_COLOR(_iCnt, 0))
                    .ForeColor = GetColor(CELL_STYLE_COLOR(_iCnt, 1))
                    .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With
            Next
            ' The Input styles carry the "Input." prefix that FlexGrid_BeforeEdit checks. DataType
            ' is String here, Decimal and Int32 in the next two, so these differ in the type of
            ' value the cell holds.
            _CellStyle = pC1FlexGrid.Styles.Add("Input.Left.String")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                ' The Input styles use fixed black-on-white colours rather than a CELL_STYLE_COLOR
                ' pair, and all three are 9pt regular.
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Input.Right.Decimal")
            With _CellStyle
                .DataType = System.Type.GetType("System.Decimal")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Input.Right.Integer")
            With _CellStyle
                ' The name says Integer and the type is System.Int32, which is the same type as
                ' VB's Integer keyword.
                .DataType = System.Type.GetType("System.Int32")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With


            ' BackColor is Transparent, so the stretched button image is what shows. This name and
            ' FocusBtn must match the strings in the hover and owner-draw handlers.
            _CellStyle = pC1FlexGrid.Styles.Add("NormalBtn")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.NormalBtn
                ' Stretch scales the image to the whole cell, so the button picture grows or
                ' shrinks with the row height and column width.
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Stretch
                .BackColor = System.Drawing.Color.Transparent
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("FocusBtn")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                ' FocusBtn differs from NormalBtn only in its image. The hover handlers switch
                ' between these two names, so this image shows while the mouse is over a plain
                ' button.
                .BackgroundImage = My.Resources.FocusBtn
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Stretch
                .BackColor = System.Drawing.Color.Transparent
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            ' The Big buttons reuse the NormalBtn and FocusBtn images and differ only in font.
            _CellStyle = pC1FlexGrid.Styles.Add("Big.NormalBtn")
            ' Big.NormalBtn and Big.FocusBtn are the exact names that the Big branches of the
            ' hover and owner-draw handlers test for.
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.NormalBtn
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Stretch
                .BackColor = System.Drawing.Color.Transparent
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Big.FocusBtn")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.FocusBtn
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Stretch
                .BackColor = System.Drawing.Color.Transparent
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With


            ' These Del and Ref styles use their own image pairs. The hover and draw handlers in
            ' this module never match their names, so they get no automatic swap and no outline.
            _CellStyle = pC1FlexGrid.Styles.Add("DelNormalBtn")
            ' ForeColor is White over a LightYellow BackColor, so any text in these cells is drawn
            ' white.
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.delete1
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Stretch
                ' This is the named Color.LightYellow from System.Drawing, not the
                ' RGB(255,255,192) that GetColor returns for "LightYellow".
                .BackColor = System.Drawing.Color.LightYellow
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            ' DelFocusBtn differs from DelNormalBtn only in its image.
            _CellStyle = pC1FlexGrid.Styles.Add("DelFocusBtn")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.delete2
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Stretch
                .BackColor = System.Drawing.Color.LightYellow
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            ' The Ref pair repeats the Del settings with its own two images. All four of these
            ' styles share every setting except BackgroundImage.
            _CellStyle = pC1FlexGrid.Styles.Add("RefNormalBtn")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.ref1
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Stretch
                .BackColor = System.Drawing.Color.LightYellow
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("RefFocusBtn")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.ref2
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Stretch
                .BackColor = System.Drawing.Color.LightYellow
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With


            'checkBoxセル
            _CellStyle = pC1FlexGrid.Styles.Add("Input.CheckBox.Checked")
            ' Both checkbox styles contain "Input.", so their cells pass the edit gate. Checked
            ' differs from UnChecked only in the Highlight text colour.
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                ' ImageAlign places any image the cell carries at the left, vertically centred,
                ' next to the left-aligned text.
                .ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
                .BackColor = SystemColors.Control
                .ForeColor = SystemColors.Highlight
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            _CellStyle = pC1FlexGrid.Styles.Add("Input.CheckBox.UnChecked")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter
                .BackColor = SystemColors.Control
                .ForeColor = SystemColors.ControlText
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            ' Tile repeats titleBack at its own size across the cell instead of stretching it as
            ' the button styles do, so wide title cells show the image several times.
            _CellStyle = pC1FlexGrid.Styles.Add("TitleMain")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.titleBack
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Tile
                ' The title styles share the same tiled image but set different BackColors:
                ' MediumPurple here, CadetBlue for Big.TitleMain, BlueViolet for Title, Black for
                ' Big.Title, and DarkBlue for Big.TitleLeft and Big.TitleCenter.
                .BackColor = System.Drawing.Color.MediumPurple
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Big.TitleMain")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.titleBack
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Tile
                .BackColor = System.Drawing.Color.CadetBlue
                .ForeColor = Color.White
                ' This font combines FONT_FAMILY with FONT_SIZE_BIG and a literal Bold. It matches
                ' the rest of the Big set only while the two family fields hold the same name.
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE_BIG, FontStyle.Bold)
            End With

            ' Title is the 9pt counterpart of Big.Title. Apart from the font, the two differ only
            ' in BackColor.
            _CellStyle = pC1FlexGrid.Styles.Add("Title")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.titleBack
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Tile
                .BackColor = System.Drawing.Color.BlueViolet
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Big.Title")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.titleBack
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Tile
                .BackColor = System.Drawing.Color.Black
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FontStyle.Bold)
            End With

            ' The grade title styles have no background image, only plain colours. Grades 0, 5 and
            ' 6 share the same DarkBlue look.
            _CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade0")
            ' Big.TitleGrade0 to Big.TitleGrade6 make seven styles, all centred and 11pt bold;
            ' there are no normal-size TitleGrade styles.
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.DarkBlue
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade1")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                ' Grades 1 (Gold) and 4 (Yellow) take black text; grades 0, 2, 3, 5 and 6 take
                ' white.
                .BackColor = System.Drawing.Color.Gold
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade2")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.Red
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade3")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.Blue
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With

            _CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade4")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.Yellow
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade5")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.DarkBlue
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Big.TitleGrade6")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.DarkBlue
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With


            ' Big.TitleLeft and Big.TitleCenter differ only in TextAlign, and both put DarkBlue
            ' behind the tiled image.
            _CellStyle = pC1FlexGrid.Styles.Add("Big.TitleLeft")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.titleBack
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Tile
                .BackColor = System.Drawing.Color.DarkBlue
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With

            _CellStyle = pC1FlexGrid.Styles.Add("Big.TitleCenter")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.titleBack
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.Tile
                .BackColor = System.Drawing.Color.DarkBlue
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
            End With

            ' Each alignment gets 12 styles, 36 in all, for example "TimeBefore.Left" and
            ' "Big.TimeCancel.Right".
            For _iAli As Integer = 0 To UBound(CELL_STYLE_ALIGNMENT, 1) Step +1
                ' _iAli runs 0, 1, 2 over Left, Center, Right, so pass 1 adds "TimeBefore.Center".
                ' Each pass adds seven normal and seven Big Time styles: 14 per alignment and 42
                ' in all.
                _CellStyle = pC1FlexGrid.Styles.Add("TimeBefore." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    ' The string must equal an entry in CELL_STYLE_ALIGNMENT for TextAlign to be
                    ' set.
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = Color.White
                    .ForeColor = Color.Blue
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
                ' TimeOver's SystemColors.Control background follows the Windows theme, while its
                ' Gray text stays fixed.
                _CellStyle = pC1FlexGrid.Styles.Add("TimeOver." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = System.Drawing.SystemColors.Control
                    .ForeColor = Color.Gray
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
                ' TimeCancel reverses TimeOver's two colours: a Gray background with
                ' SystemColors.Control text.
                _CellStyle = pC1FlexGrid.Styles.Add("TimeCancel." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = System.Drawing.Color.Gray
                    .ForeColor = SystemColors.Control
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
                ' Red text on Pink, the same pair as CELL_STYLE_COLOR row 17 and Chakujyun0. Here
                ' it is registered under its own name in each of the three alignments.
                _CellStyle = pC1FlexGrid.Styles.Add("TimeBefore1On." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = System.Drawing.Color.Pink
                    .ForeColor = Color.Red
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
                ' TimeBefore1Off and TimeBefore2Off look the same (red on white). Only the On
                ' variants differ.
                _CellStyle = pC1FlexGrid.Styles.Add("TimeBefore1Off." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = Color.White
                    .ForeColor = Color.Red
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
                ' TimeBefore2On is white on Red, the reverse of the Off variants' red on white.
                _CellStyle = pC1FlexGrid.Styles.Add("TimeBefore2On." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = Color.Red
                    .ForeColor = Color.White
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
                _CellStyle = pC1FlexGrid.Styles.Add("TimeBefore2Off." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = Color.White
                    .ForeColor = Color.Red
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
                ' The seven Big.Time styles repeat the seven above colour for colour; only the
                ' font fields differ.
                _CellStyle = pC1FlexGrid.Styles.Add("Big.TimeBefore." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = Color.White
                    .ForeColor = Color.Blue
                    .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With
                _CellStyle = pC1FlexGrid.Styles.Add("Big.TimeOver." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = System.Drawing.SystemColors.Control
                    .ForeColor = Color.Gray
                    .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With
                _CellStyle = pC1FlexGrid.Styles.Add("Big.TimeCancel." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = System.Drawing.Color.Gray
                    .ForeColor = SystemColors.Control
                    .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With
                _CellStyle = pC1FlexGrid.Styles.Add("Big.TimeBefore1On." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = System.Drawing.Color.Pink
                    .ForeColor = Color.Red
                    .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With
                _CellStyle = pC1FlexGrid.Styles.Add("Big.TimeBefore1Off." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = Color.White
                    .ForeColor = Color.Red
                    .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With
                _CellStyle = pC1FlexGrid.Styles.Add("Big.TimeBefore2On." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = Color.Red
                    .ForeColor = Color.White
                    .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With
                _CellStyle = pC1FlexGrid.Styles.Add("Big.TimeBefore2Off." & CELL_STYLE_ALIGNMENT(_iAli))
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    If CELL_STYLE_ALIGNMENT(_iAli) = "Left" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Center" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ElseIf CELL_STYLE_ALIGNMENT(_iAli) = "Right" Then
                        .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                    End If
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = Color.White
                    .ForeColor = Color.Red
                    .Font = New Drawing.Font(FONT_FAMILY_BIG, FONT_SIZE_BIG, FONT_STYLE_BIG)
                End With

            Next

            ' Shaban1..9, Big.Shaban1..9 and LineGroup1..9 all take their colours from
            ' GetShabanColor with the same number. mKeirinInvestorPE must be ready before this
            ' method runs. If it is not, the Catch stops style setup from here on.
            For _iNo As Integer = 1 To 9 Step +1
                ' GetShabanColor is called once per number. Its bgColor and frColor feed all three
                ' styles below, so Shaban, Big.Shaban and LineGroup with the same number start out
                ' with identical colours.
                Dim _ShabanColor As KeirinCom.KeirinInfo.ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(_iNo)
                ' _iNo.ToString gives "1" to "9", so _iNo = 3 adds "Shaban3". No Shaban0 or
                ' Shaban10 is created.
                _CellStyle = pC1FlexGrid.Styles.Add("Shaban" & _iNo.ToString)
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = _ShabanColor.bgColor
                    .ForeColor = _ShabanColor.frColor
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
                End With
                _CellStyle = pC1FlexGrid.Styles.Add("Big.Shaban" & _iNo.ToString)
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = _ShabanColor.bgColor
                    .ForeColor = _ShabanColor.frColor
                    ' Big.Shaban uses a literal 14pt bold font, not FONT_SIZE_BIG.
                    .Font = New Drawing.Font(FONT_FAMILY, 14.0F, FontStyle.Bold)
                End With
                ' LineGroup styles share the Shaban colours and differ only in name, so the two
                ' sets can be recoloured apart later.
                _CellStyle = pC1FlexGrid.Styles.Add("LineGroup" & _iNo.ToString)
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = _ShabanColor.bgColor
                    .ForeColor = _ShabanColor.frColor
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
                End With
            Next

            '性別
            _CellStyle = pC1FlexGrid.Styles.Add("Sex1")
            ' Sex1 is white on Blue and Sex2 is white on Red; only these two numbers are
            ' registered.
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.Blue
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Sex2")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.Red
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            '着順
            _CellStyle = pC1FlexGrid.Styles.Add("Chakujyun")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = ColorTranslator.FromOle(RGB(255, 255, 192))
                ' With black text in a centred 9pt regular font, "Chakujyun" looks the same as
                ' "Output.Center.LightYellow.Black" from row 24, though the two are separate
                ' styles.
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            ' Chakujyun0 to Chakujyun3 each have their own colours, and 1 to 3 are bold.
            ' Chakujyun4 to Chakujyun9 come from the loop below. "Chakujyun" with no number is a
            ' separate style.
            _CellStyle = pC1FlexGrid.Styles.Add("Chakujyun0")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                ' Chakujyun0 uses the same red-on-Pink pair as the TimeBefore1On styles, at
                ' regular weight.
                .BackColor = System.Drawing.Color.Pink
                .ForeColor = Color.Red
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Chakujyun1")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                ' Chakujyun1 to 3 have Red, Blue and Yellow backgrounds in that order. Yellow
                ' takes black text and the other two take white.
                .BackColor = System.Drawing.Color.Red
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Chakujyun2")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.Blue
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Chakujyun3")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.Yellow
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With
            ' Adds six styles, Chakujyun4 to Chakujyun9, all with the same LightGray look.
            For _iChk As Integer = 4 To 9 Step +1
                ' The & operator converts _iChk to text, so _iChk = 4 gives "Chakujyun4". The loop
                ' adds exactly six names, 4 through 9.
                _CellStyle = pC1FlexGrid.Styles.Add("Chakujyun" & _iChk)
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    ' LightGray with black regular text sets 4 to 9 apart from the coloured, bold
                    ' 1 to 3.
                    .BackColor = System.Drawing.Color.LightGray
                    .ForeColor = Color.Black
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
                End With
            Next

            '予想順位
            _CellStyle = pC1FlexGrid.Styles.Add("Jyuni1")
            ' Only Jyuni1 and Jyuni2 are registered.
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                ' Jyuni1 matches Chakujyun1 (white on Red, bold) and Jyuni2 matches Chakujyun2
                ' (white on Blue, bold). Each is still its own style and can be changed without
                ' affecting the other.
                .BackColor = System.Drawing.Color.Red
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Jyuni2")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.Blue
                .ForeColor = Color.White
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With

            ' Kaijyo0 puts Silver text on Gray, and Kaijyo1 puts black text on LightGreen. These
            ' are the only two Kaijyo styles.
            _CellStyle = pC1FlexGrid.Styles.Add("Kaijyo0")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.Gray
                .ForeColor = Color.Silver
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Kaijyo1")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.LightGreen
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            ' FromArgb with three arguments gives an opaque colour: (255,128,0) is R=255, G=128,
            ' B=0.
            _CellStyle = pC1FlexGrid.Styles.Add("Kachishiki1")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.FromArgb(255, 128, 0)
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Kachishiki2")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            ' Kachishiki1 to Kachishiki7 all use black 9pt regular text and differ only in
            ' background. In each background, every channel is 0, 128, 192 or 255.
            _CellStyle = pC1FlexGrid.Styles.Add("Kachishiki3")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Kachishiki4")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.FromArgb(128, 255, 128)
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Kachishiki5")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.FromArgb(128, 255, 255)
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Kachishiki6")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.FromArgb(192, 192, 255)
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With
            _CellStyle = pC1FlexGrid.Styles.Add("Kachishiki7")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackColor = System.Drawing.Color.FromArgb(255, 128, 255)
                .ForeColor = Color.Black
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
            End With

            ' _ColorInfo is reused by both loops below and overwritten on every pass.
            Dim _ColorInfo As KeirinCom.KeirinInfo.ColorInfoStruct
            '地区
            For _iNo As Integer = 1 To 9 Step +1
                ' The key is passed as a string, "1" to "9", and the resulting styles are named
                ' Chiku1 to Chiku9.
                _ColorInfo = mKeirinInvestorPE.KeirinInfo.GetChikuColor2(_iNo.ToString)
                ' The same number serves as the lookup key and as the style suffix, so
                ' GetChikuColor2("4") supplies the colours of "Chiku4".
                _CellStyle = pC1FlexGrid.Styles.Add("Chiku" & _iNo.ToString)
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = _ColorInfo.bgColor
                    .ForeColor = _ColorInfo.frColor
                    ' The Chiku and Kyakushitsu styles are bold at 9pt, and their colours come
                    ' entirely from the lookup result.
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
                End With
            Next
            '脚質
            For _iNo As Integer = 1 To 3 Step +1
                ' Only Kyakushitsu1 to Kyakushitsu3 are created, from the keys "1" to "3".
                _ColorInfo = mKeirinInvestorPE.KeirinInfo.GetKyakushitsuColor(_iNo.ToString)
                ' GetKyakushitsuColor is given the same string form of key as GetChikuColor2, here
                ' "1" to "3".
                _CellStyle = pC1FlexGrid.Styles.Add("Kyakushitsu" & _iNo.ToString)
                With _CellStyle
                    .DataType = System.Type.GetType("System.String")
                    .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                    .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                    .BackColor = _ColorInfo.bgColor
                    .ForeColor = _ColorInfo.frColor
                    .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
                End With
            Next

            ' Only the image, its centred layout and the font are set here; no colours are given.
            _CellStyle = pC1FlexGrid.Styles.Add("Yajirushi1")
            With _CellStyle
                .DataType = System.Type.GetType("System.String")
                .TextEffect = C1.Win.C1FlexGrid.TextEffectEnum.Flat
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Normal
                .BackgroundImage = My.Resources.yasjirusi1
                ' CenterCenter places the image in the middle of the cell, unlike the Stretch used
                ' for the button styles.
                .BackgroundImageLayout = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                ' Yajirushi1 is the last style added, so it is missing whenever any earlier step
                ' in this method throws.
                .Font = New Drawing.Font(FONT_FAMILY, FONT_SIZE, FontStyle.Bold)
            End With

        Catch ex As Exception
            ' The whole body is one Try block. A failure at any point hands the exception to
            ' ErrorModule.ExceptionProcess, and every style after that point is left unregistered
            ' on this grid.
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
End Module
