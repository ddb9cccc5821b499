' Stand-in for the ComponentOne C1FlexGrid control (C1.Win.C1FlexGrid), written from the program's
' callers: a custom-drawn Windows Forms control that holds cell values and cell styles, draws fixed,
' frozen and scrolling rows and columns with merged ranges, raises OwnerDrawCell, MouseEnterCell,
' MouseLeaveCell and BeforeEdit, and tells which cell is under the mouse. Only the members the
' program uses are here.
Imports C1.Win.C1FlexGrid.Util.BaseControls

Namespace Global.C1.Win.C1FlexGrid
    Public Delegate Sub OwnerDrawCellEventHandler(sender As Object, e As OwnerDrawCellEventArgs)
    Public Delegate Sub RowColEventHandler(sender As Object, e As RowColEventArgs)

    Public Class C1FlexGridBase
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _Rows As RowCollection
        Private ReadOnly _Cols As ColumnCollection
        Private ReadOnly _Styles As CellStyleCollection
        Private ReadOnly _MergedRanges As CellRangeCollection
        Private ReadOnly _Tree As New GridTree
        Private ReadOnly _VBar As New VScrollBar With {.Visible = False, .TabStop = False}
        Private ReadOnly _HBar As New HScrollBar With {.Visible = False, .TabStop = False}
        Private _Redraw As Boolean = True
        Private _ScrollBars As ScrollBars = ScrollBars.Both
        Private _BorderStyle As BorderStyleEnum = BorderStyleEnum.FixedSingle
        ' Layout, rebuilt on demand after any size or count change: _RowPos(i) is the top of row i
        ' and _ColPos(i) the left of column i, measured from the first cell (Count + 1 entries);
        ' _View is the client area the cells are drawn in (inside the frame, beside the scroll bars).
        Private _LayoutValid As Boolean
        Private _RowPos(), _ColPos() As Integer
        Private _View As Rectangle
        Private _ScrollX, _ScrollY As Integer
        Private _NeedV, _NeedH As Boolean
        ' Last mouse position seen over the grid, and the cell it was over (-1 when none).
        Private _MousePoint As New Point(-1, -1)
        Private _HotRow As Integer = -1, _HotCol As Integer = -1

        Public Event OwnerDrawCell As OwnerDrawCellEventHandler
        Public Event MouseEnterCell As RowColEventHandler
        Public Event MouseLeaveCell As RowColEventHandler
        Public Event BeforeEdit As RowColEventHandler

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            _Rows = New RowCollection(Me)
            _Cols = New ColumnCollection(Me)
            _Styles = New CellStyleCollection(Me)
            _MergedRanges = New CellRangeCollection(Me)
            AddHandler _VBar.ValueChanged, Sub() SetScroll(_ScrollX, _VBar.Value)
            AddHandler _HBar.ValueChanged, Sub() SetScroll(_HBar.Value, _ScrollY)
            Controls.Add(_VBar)
            Controls.Add(_HBar)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

#Region "Model"
        Public ReadOnly Property Rows As RowCollection
            Get
                Return _Rows
            End Get
        End Property

        Public ReadOnly Property Cols As ColumnCollection
            Get
                Return _Cols
            End Get
        End Property

        Public ReadOnly Property Styles As CellStyleCollection
            Get
                Return _Styles
            End Get
        End Property

        Public ReadOnly Property MergedRanges As CellRangeCollection
            Get
                Return _MergedRanges
            End Get
        End Property

        ''' <summary>
        ''' Painting here never reads Tree, so no outline is drawn, unlike C1FlexGrid, which draws
        ''' its outline tree once the tree is set up.
        ''' </summary>
        Public ReadOnly Property Tree As GridTree
            Get
                Return _Tree
            End Get
        End Property

        ''' <summary>The cell's value, Nothing while empty. Throws for a row or column out of range.</summary>
        Default Public Property Item(row As Integer, col As Integer) As Object
            Get
                Dim v As Object = Nothing
                CellRow(row, col).Data.TryGetValue(col, v)
                Return v
            End Get
            Set(value As Object)
                CellRow(row, col).Data(col) = value
                Changed(False)
            End Set
        End Property

        ''' <summary>Gives the cell a registered style; an unregistered name leaves it with none.</summary>
        Public Sub SetCellStyle(row As Integer, col As Integer, styleName As String)
            Dim s As CellStyle = _Styles.Find(styleName)
            If s Is Nothing Then
                CellRow(row, col).Style.Remove(col)
            Else
                CellRow(row, col).Style(col) = s
            End If
            Changed(False)
        End Sub

        ''' <summary>The style given to the cell, or Nothing when it has none of its own.</summary>
        Public Function GetCellStyle(row As Integer, col As Integer) As CellStyle
            Dim s As CellStyle = Nothing
            CellRow(row, col).Style.TryGetValue(col, s)
            Return s
        End Function

        Public Function GetCellRange(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As CellRange
            Return New CellRange With {.r1 = Math.Min(r1, r2), .c1 = Math.Min(c1, c2), .r2 = Math.Max(r1, r2), .c2 = Math.Max(c1, c2)}
        End Function

        ''' <summary>Empties every cell and drops cell styles and merged ranges; counts and sizes stay.</summary>
        Public Sub Clear()
            For Each r As Row In _Rows.List
                r.Data.Clear()
                r.Style.Clear()
            Next
            _MergedRanges.List.Clear()
            Changed(False)
        End Sub

        Private Function CellRow(row As Integer, col As Integer) As Row
            If col < 0 OrElse col >= _Cols.Count Then Throw New ArgumentOutOfRangeException(NameOf(col))
            Return _Rows(row)
        End Function

        ''' <summary>Called by the model on every change: repaint, and rebuild the layout if sizes changed.</summary>
        Friend Sub Changed(layout As Boolean)
            If layout Then _LayoutValid = False
            If _Redraw Then Invalidate()
        End Sub
#End Region

#Region "Appearance"
        ''' <summary>False suspends painting while the grid is filled; True repaints.</summary>
        Public Property Redraw As Boolean
            Get
                Return _Redraw
            End Get
            Set(value As Boolean)
                _Redraw = value
                If value Then Invalidate()
            End Set
        End Property

        ''' <summary>Which scroll bars may show; each shows only while the cells overflow that way.</summary>
        Public Property ScrollBars As ScrollBars
            Get
                Return _ScrollBars
            End Get
            Set(value As ScrollBars)
                _ScrollBars = value
                Changed(True)
            End Set
        End Property

        ''' <summary>
        ''' Every style except None gets the same one-pixel ControlDark frame here, while C1FlexGrid
        ''' draws Fixed3D and Light3D with a 3D edge.
        ''' </summary>
        Public Property BorderStyle As BorderStyleEnum
            Get
                Return _BorderStyle
            End Get
            Set(value As BorderStyleEnum)
                _BorderStyle = value
                Changed(True)
            End Set
        End Property

        ''' <summary>OwnerDraw raises OwnerDrawCell for each cell drawn.</summary>
        Public Property DrawMode As DrawModeEnum
        ''' <summary>Custom joins the MergedRanges; None draws every cell on its own.</summary>
        Public Property AllowMerging As AllowMergingEnum
        ''' <summary>Double-clicking a cell raises BeforeEdit while this is True.</summary>
        Public Property AllowEditing As Boolean = True
        ' Kept for the forms that set them; the grid has no selection, buttons, sorting, resizing or dragging.
        Public Property HighLight As HighLightEnum
        Public Property FocusRect As FocusRectEnum
        Public Property ShowButtons As ShowButtonsEnum
        Public Property AllowSorting As AllowSortingEnum
        Public Property AllowResizing As AllowResizingEnum
        Public Property AllowDragging As AllowDraggingEnum
        Public Property ColumnInfo As String
        Public Property StyleInfo As String
        Public Property Language As Global.C1.Util.Localization.Language
        Public Property ScrollOptions As ScrollFlags
#End Region

#Region "Layout"
        Private ReadOnly Property NonScrollRows As Integer
            Get
                Return Math.Max(0, Math.Min(_Rows.Fixed + _Rows.Frozen, _Rows.Count))
            End Get
        End Property

        Private ReadOnly Property NonScrollCols As Integer
            Get
                Return Math.Max(0, Math.Min(_Cols.Fixed + _Cols.Frozen, _Cols.Count))
            End Get
        End Property

        Private Shared Function Positions(sizes As IEnumerable(Of Integer)) As Integer()
            Dim pos As New List(Of Integer) From {0}
            For Each s As Integer In sizes
                pos.Add(pos(pos.Count - 1) + Math.Max(0, s))
            Next
            Return pos.ToArray()
        End Function

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            _LayoutValid = False
            MyBase.OnSizeChanged(e)
        End Sub

        Private Sub EnsureLayout()
            If _LayoutValid Then Return
            _LayoutValid = True
            _RowPos = Positions(_Rows.List.Select(Function(r) r.Height))
            _ColPos = Positions(_Cols.List.Select(Function(c) c.Width))
            Dim b As Integer = If(_BorderStyle = BorderStyleEnum.None, 0, 1)
            Dim inner As New Rectangle(b, b, Math.Max(0, ClientSize.Width - 2 * b), Math.Max(0, ClientSize.Height - 2 * b))
            Dim totalW As Integer = _ColPos(_Cols.Count), totalH As Integer = _RowPos(_Rows.Count)
            Dim allowV As Boolean = _ScrollBars = ScrollBars.Vertical OrElse _ScrollBars = ScrollBars.Both
            Dim allowH As Boolean = _ScrollBars = ScrollBars.Horizontal OrElse _ScrollBars = ScrollBars.Both
            _NeedV = False
            _NeedH = False
            ' Twice, because one bar taking room can make the other one needed.
            For pass As Integer = 1 To 2
                _NeedV = allowV AndAlso totalH > inner.Height - If(_NeedH, _HBar.Height, 0)
                _NeedH = allowH AndAlso totalW > inner.Width - If(_NeedV, _VBar.Width, 0)
            Next
            _View = New Rectangle(inner.X, inner.Y, Math.Max(0, inner.Width - If(_NeedV, _VBar.Width, 0)),
                                  Math.Max(0, inner.Height - If(_NeedH, _HBar.Height, 0)))
            Dim fixedH As Integer = _RowPos(NonScrollRows), fixedW As Integer = _ColPos(NonScrollCols)
            SetBar(_VBar, _NeedV, New Rectangle(_View.Right, inner.Y, _VBar.Width, _View.Height), totalH - fixedH, _View.Height - fixedH)
            SetBar(_HBar, _NeedH, New Rectangle(inner.X, _View.Bottom, _View.Width, _HBar.Height), totalW - fixedW, _View.Width - fixedW)
            SetScroll(If(_NeedH, _HBar.Value, 0), If(_NeedV, _VBar.Value, 0))
        End Sub

        Private Shared Sub SetBar(bar As ScrollBar, show As Boolean, bounds As Rectangle, content As Integer, page As Integer)
            If show Then
                page = Math.Max(1, page)
                bar.Bounds = bounds
                bar.Maximum = Math.Max(0, content - 1)
                bar.LargeChange = page
                bar.SmallChange = 20
                bar.Value = Math.Max(0, Math.Min(bar.Value, content - page))
            End If
            bar.Visible = show
        End Sub

        Private Sub SetScroll(x As Integer, y As Integer)
            If x = _ScrollX AndAlso y = _ScrollY Then Return
            _ScrollX = x
            _ScrollY = y
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            EnsureLayout()
            If _NeedV Then
                Dim maxValue As Integer = Math.Max(0, _VBar.Maximum - _VBar.LargeChange + 1)
                _VBar.Value = Math.Max(0, Math.Min(maxValue, _VBar.Value - (e.Delta \ 120) * 3 * _Rows.DefaultSize))
            End If
            MyBase.OnMouseWheel(e)
        End Sub

        ''' <summary>The cell's rectangle in client coordinates, after scrolling (merges not joined).</summary>
        Public Function GetCellRect(row As Integer, col As Integer) As Rectangle
            CellRow(row, col)
            EnsureLayout()
            Return CellRect(row, col)
        End Function

        Private Function CellRect(row As Integer, col As Integer) As Rectangle
            Dim x As Integer = _View.X + _ColPos(col) - If(col >= NonScrollCols, _ScrollX, 0)
            Dim y As Integer = _View.Y + _RowPos(row) - If(row >= NonScrollRows, _ScrollY, 0)
            Return New Rectangle(x, y, _ColPos(col + 1) - _ColPos(col), _RowPos(row + 1) - _RowPos(row))
        End Function

        ''' <summary>The row (or column) at client coordinate p, or -1 when p is on no cell.</summary>
        Private Shared Function HitIndex(p As Integer, viewStart As Integer, viewSize As Integer, pos() As Integer, nonScroll As Integer, scroll As Integer) As Integer
            Dim v As Integer = p - viewStart
            If v < 0 OrElse v >= viewSize Then Return -1
            Dim first As Integer = 0, last As Integer = nonScroll
            If v >= pos(nonScroll) Then
                v += scroll
                first = nonScroll
                last = pos.Length - 1
            End If
            For i As Integer = first To last - 1
                If v >= pos(i) AndAlso v < pos(i + 1) Then Return i
            Next
            Return -1
        End Function

        Private Sub HitTest(pt As Point, ByRef row As Integer, ByRef col As Integer)
            EnsureLayout()
            row = HitIndex(pt.Y, _View.Y, _View.Height, _RowPos, NonScrollRows, _ScrollY)
            col = HitIndex(pt.X, _View.X, _View.Width, _ColPos, NonScrollCols, _ScrollX)
            If row < 0 OrElse col < 0 Then
                row = -1
                col = -1
            End If
        End Sub
#End Region

#Region "Painting"
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If Not _Redraw Then Return
            EnsureLayout()
            Dim g As Graphics = e.Graphics
            Dim nsr As Integer = NonScrollRows, nsc As Integer = NonScrollCols
            Dim fixedH As Integer = Math.Min(_RowPos(nsr), _View.Height), fixedW As Integer = Math.Min(_ColPos(nsc), _View.Width)
            ' Four panes: fixed/frozen rows or not, by fixed/frozen columns or not. Each is clipped
            ' to its own area so scrolled cells never cover the non-scrolling ones.
            For Each rowPane As Boolean In {False, True}
                For Each colPane As Boolean In {False, True}
                    Dim pane As New Rectangle(_View.X + If(colPane, fixedW, 0), _View.Y + If(rowPane, fixedH, 0),
                                              If(colPane, _View.Width - fixedW, fixedW), If(rowPane, _View.Height - fixedH, fixedH))
                    If pane.Width <= 0 OrElse pane.Height <= 0 OrElse Not pane.IntersectsWith(e.ClipRectangle) Then Continue For
                    g.SetClip(pane)
                    PaintPane(g, pane, If(rowPane, nsr, 0), If(rowPane, _Rows.Count, nsr), If(colPane, nsc, 0), If(colPane, _Cols.Count, nsc))
                Next
            Next
            g.ResetClip()
            If _BorderStyle <> BorderStyleEnum.None Then
                g.DrawRectangle(SystemPens.ControlDark, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            End If
            MyBase.OnPaint(e)
        End Sub

        Private Sub PaintPane(g As Graphics, pane As Rectangle, r0 As Integer, r1 As Integer, c0 As Integer, c1 As Integer)
            Dim merged As Boolean = AllowMerging = AllowMergingEnum.Custom
            Dim drawn As New HashSet(Of Integer)
            For r As Integer = r0 To r1 - 1
                For c As Integer = c0 To c1 - 1
                    Dim rc As Rectangle = CellRect(r, c)
                    If rc.Width <= 0 OrElse rc.Height <= 0 OrElse Not rc.IntersectsWith(pane) Then Continue For
                    Dim m As Integer = If(merged, _MergedRanges.IndexAt(r, c), -1)
                    If m < 0 Then
                        PaintCell(g, r, c, rc)
                    ElseIf drawn.Add(m) Then
                        ' The range is drawn once, over its whole area, as its top-left cell.
                        Dim range As CellRange = _MergedRanges.List(m)
                        Dim rLast As Integer = Math.Min(range.r2, _Rows.Count - 1), cLast As Integer = Math.Min(range.c2, _Cols.Count - 1)
                        If range.r1 <= rLast AndAlso range.c1 <= cLast Then
                            PaintCell(g, range.r1, range.c1, Rectangle.Union(CellRect(range.r1, range.c1), CellRect(rLast, cLast)))
                        End If
                    End If
                Next
            Next
        End Sub

        Private Sub PaintCell(g As Graphics, row As Integer, col As Integer, bounds As Rectangle)
            If DrawMode = DrawModeEnum.OwnerDraw AndAlso OwnerDrawCellEvent IsNot Nothing Then
                Dim e As New OwnerDrawCellEventArgs(Me, g, row, col, bounds)
                RaiseEvent OwnerDrawCell(Me, e)
                If e.Handled Then Return
            End If
            DrawCellParts(g, row, col, bounds, DrawCellFlags.All)
        End Sub

        ''' <summary>The attribute from the cell's own style, else from its base style chain.</summary>
        Private Shared Function Attr(cell As CellStyle, base As CellStyle, key As String) As Object
            Dim v As Object = cell?.GetValue(key)
            While v Is Nothing AndAlso base IsNot Nothing
                v = base.GetValue(key)
                base = base.BasedOn
            End While
            Return v
        End Function

        Friend Sub DrawCellParts(g As Graphics, row As Integer, col As Integer, rc As Rectangle, flags As DrawCellFlags)
            Dim cell As CellStyle = GetCellStyle(row, col)
            Dim base As CellStyle = _Styles.Normal
            If row < _Rows.Fixed OrElse col < _Cols.Fixed Then
                base = _Styles.Fixed
            ElseIf row < _Rows.Fixed + _Rows.Frozen OrElse col < _Cols.Fixed + _Cols.Frozen Then
                base = _Styles.Frozen
            End If
            If (flags And DrawCellFlags.Background) <> 0 Then
                Dim back As Color = CType(Attr(cell, base, "BackColor"), Color)
                If back.A > 0 Then
                    Using br As New SolidBrush(back)
                        g.FillRectangle(br, rc)
                    End Using
                End If
                Dim img As Image = CType(Attr(cell, base, "BackgroundImage"), Image)
                If img IsNot Nothing Then DrawImage(g, img, rc, CType(If(Attr(cell, base, "BackgroundImageLayout"), ImageAlignEnum.CenterCenter), ImageAlignEnum))
            End If
            If (flags And DrawCellFlags.Border) <> 0 Then
                Using p As New Pen(CType(Attr(cell, base, "BorderColor"), Color))
                    g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
                    g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                End Using
            End If
            If (flags And DrawCellFlags.Content) <> 0 Then
                Dim value As Object = Me(row, col)
                Dim text As String = Convert.ToString(value)
                If text = "" Then Return
                Dim align As Integer = CInt(If(Attr(cell, base, "TextAlign"), TextAlignEnum.LeftCenter))
                Dim place() As StringAlignment = {StringAlignment.Near, StringAlignment.Center, StringAlignment.Far}
                Using sf As New StringFormat With {.Trimming = StringTrimming.None, .Alignment = place(align \ 3), .LineAlignment = place(align Mod 3)}
                    If Not CBool(If(Attr(cell, base, "WordWrap"), False)) Then sf.FormatFlags = StringFormatFlags.NoWrap
                    Dim font As Font = If(CType(Attr(cell, base, "Font"), Font), Me.Font)
                    Using br As New SolidBrush(CType(Attr(cell, base, "ForeColor"), Color))
                        g.DrawString(text, font, br, New RectangleF(rc.X + 2, rc.Y + 1, rc.Width - 5, rc.Height - 3), sf)
                    End Using
                End Using
            End If
        End Sub

        Private Shared Sub DrawImage(g As Graphics, img As Image, rc As Rectangle, layout As ImageAlignEnum)
            Select Case layout
                Case ImageAlignEnum.Stretch
                    g.DrawImage(img, rc)
                Case ImageAlignEnum.Tile
                    Using tb As New TextureBrush(img)
                        tb.TranslateTransform(rc.X, rc.Y)
                        g.FillRectangle(tb, rc)
                    End Using
                Case Else
                    ' The nine positions, at the image's own size.
                    Dim a As Integer = CInt(layout)
                    g.DrawImage(img, rc.X + (rc.Width - img.Width) * (a \ 3) \ 2, rc.Y + (rc.Height - img.Height) * (a Mod 3) \ 2, img.Width, img.Height)
            End Select
        End Sub
#End Region

#Region "Mouse"
        ''' <summary>Row under the last mouse position, -1 when it is on no cell.</summary>
        Public ReadOnly Property MouseRow As Integer
            Get
                Dim r, c As Integer
                HitTest(_MousePoint, r, c)
                Return r
            End Get
        End Property

        ''' <summary>Column under the last mouse position, -1 when it is on no cell.</summary>
        Public ReadOnly Property MouseCol As Integer
            Get
                Dim r, c As Integer
                HitTest(_MousePoint, r, c)
                Return c
            End Get
        End Property

        Private Sub TrackMouse(pt As Point)
            _MousePoint = pt
            Dim r, c As Integer
            HitTest(pt, r, c)
            SetHotCell(r, c)
        End Sub

        ''' <summary>Raises MouseLeaveCell for the cell left and MouseEnterCell for the cell entered.</summary>
        Private Sub SetHotCell(row As Integer, col As Integer)
            If row = _HotRow AndAlso col = _HotCol Then Return
            Dim oldRow As Integer = _HotRow, oldCol As Integer = _HotCol
            _HotRow = row
            _HotCol = col
            If oldRow >= 0 Then RaiseEvent MouseLeaveCell(Me, New RowColEventArgs(oldRow, oldCol))
            If row >= 0 Then RaiseEvent MouseEnterCell(Me, New RowColEventArgs(row, col))
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            TrackMouse(e.Location)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            TrackMouse(e.Location)
            If CanFocus Then Focus()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            TrackMouse(e.Location)
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            _MousePoint = New Point(-1, -1)
            SetHotCell(-1, -1)
            MyBase.OnMouseLeave(e)
        End Sub

        ''' <summary>No cell editor is shown: the program's only editing grid cancels every edit.</summary>
        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            If AllowEditing AndAlso _HotRow >= 0 Then RaiseEvent BeforeEdit(Me, New RowColEventArgs(_HotRow, _HotCol))
            MyBase.OnDoubleClick(e)
        End Sub
#End Region
    End Class

    Public Class C1FlexGrid
        Inherits C1FlexGridBase
    End Class

    Public Class OwnerDrawCellEventArgs
        Inherits EventArgs
        Private ReadOnly _Grid As C1FlexGridBase
        ' Set by DrawCell; a cell left unhandled is drawn by the grid after the event.
        Friend Handled As Boolean

        Friend Sub New(grid As C1FlexGridBase, g As Graphics, row As Integer, col As Integer, bounds As Rectangle)
            _Grid = grid
            Me.Graphics = g
            Me.Row = row
            Me.Col = col
            Me.Bounds = bounds
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        ''' <summary>Clipped to the grid's pane, not to the cell.</summary>
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle

        ''' <summary>Draws the given parts of the cell as the grid would; Content draws text only.</summary>
        Public Sub DrawCell(flags As DrawCellFlags)
            _Grid.DrawCellParts(Graphics, Row, Col, Bounds, flags)
            Handled = True
        End Sub
    End Class

    Public Class RowColEventArgs
        Inherits EventArgs

        Friend Sub New(row As Integer, col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Property Cancel As Boolean
    End Class
End Namespace
