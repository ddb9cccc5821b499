' Stand-in for the ComponentOne C1DockingTab and C1DockingTabPage controls (C1.Win.C1Command), written
' from the program's callers: a strip of tabs ItemSize.Height high along the top, and the selected page
' below it at (1, ItemSize.Height + 1), 2 pixels narrower and ItemSize.Height + 2 lower than the
' control. Clicking a tab shows its page. Only the members the race card form uses are here.
Namespace Global.C1.Win.C1Command

    Public Class C1DockingTab
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private _Selected As Integer
        Private _ItemSize As Size
        Private _Padding As New Point(6, 3)
        Private _BoldFont As Font

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>Height of the tab strip (Width is not used: tabs fit their text).</summary>
        Public Property ItemSize As Size
            Get
                Return _ItemSize
            End Get
            Set(value As Size)
                _ItemSize = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        ''' <summary>Space left and right of a tab's image and text (X) and above and below (Y).</summary>
        Public Shadows Property Padding As Point
            Get
                Return _Padding
            End Get
            Set(value As Point)
                _Padding = value
                Invalidate()
            End Set
        End Property

        Public Property ImageList As ImageList
        ''' <summary>Gap before the first tab.</summary>
        Public Property Indent As Integer
        Public Property SelectedTabBold As Boolean
        Public Property TabLook As ButtonLookFlags = ButtonLookFlags.Text
        Public Property TabsSpacing As Integer
        ' Kept for the Designer; the strip looks the same whatever they hold.
        Public Property HotTrack As Boolean
        Public Property ShowTabList As Boolean
        Public Property TabAreaSpacing As Integer
        Public Property TabSizeMode As TabSizeModeEnum
        Public Property TabStyle As TabStyleEnum
        Public Property TabTextAlignment As StringAlignment
        Public Property TextDirection As TabTextDirectionEnum
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBase As VisualStyle

        Private ReadOnly Property Pages As List(Of C1DockingTabPage)
            Get
                Return Controls.OfType(Of C1DockingTabPage)().ToList()
            End Get
        End Property

        Private ReadOnly Property StripHeight As Integer
            Get
                Return If(_ItemSize.Height > 0, _ItemSize.Height, Font.Height + 2 * _Padding.Y + 4)
            End Get
        End Property

        Private Function TabImage(page As C1DockingTabPage) As Image
            If ImageList Is Nothing OrElse (TabLook And ButtonLookFlags.Image) = 0 Then Return Nothing
            If page.ImageIndex < 0 OrElse page.ImageIndex >= ImageList.Images.Count Then Return Nothing
            Return ImageList.Images(page.ImageIndex)
        End Function

        Private Function TabFont(selected As Boolean) As Font
            If Not (selected AndAlso SelectedTabBold) OrElse Font.Bold Then Return Font
            If _BoldFont Is Nothing Then _BoldFont = New Font(Font, Font.Style Or FontStyle.Bold)
            Return _BoldFont
        End Function

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            _BoldFont = Nothing
            MyBase.OnFontChanged(e)
        End Sub

        ''' <summary>The tabs' rectangles, left to right, each as wide as its image and text.</summary>
        Private Function TabRects(g As Graphics, pages As List(Of C1DockingTabPage)) As List(Of Rectangle)
            Dim rects As New List(Of Rectangle)
            Dim x As Integer = Indent
            For i As Integer = 0 To pages.Count - 1
                Dim img As Image = TabImage(pages(i))
                Dim w As Integer = 2 * _Padding.X + If(img Is Nothing, 0, img.Width + 3)
                If (TabLook And ButtonLookFlags.Text) <> 0 Then w += CInt(Math.Ceiling(g.MeasureString(pages(i).Text, TabFont(True)).Width))
                rects.Add(New Rectangle(x, 0, w, StripHeight))
                x += w + TabsSpacing
            Next
            Return rects
        End Function

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            ShowSelected()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim h As Integer = StripHeight
            For Each p As C1DockingTabPage In Pages
                p.SetBounds(1, h + 1, Math.Max(0, Width - 2), Math.Max(0, Height - h - 2))
            Next
        End Sub

        Private Sub ShowSelected()
            Dim pages As List(Of C1DockingTabPage) = Me.Pages
            For i As Integer = 0 To pages.Count - 1
                pages(i).Visible = (i = _Selected)
            Next
            PerformLayout()
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Using g As Graphics = CreateGraphics()
                Dim i As Integer = TabRects(g, Pages).FindIndex(Function(r) r.Contains(e.Location))
                If i >= 0 AndAlso i <> _Selected Then
                    ' Changing the page raises no selection-changed event here, unlike
                    ' C1DockingTab, which raises SelectedIndexChanged when a tab is clicked.
                    _Selected = i
                    ShowSelected()
                End If
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim pages As List(Of C1DockingTabPage) = Me.Pages
            Dim rects As List(Of Rectangle) = TabRects(g, pages)
            Dim h As Integer = StripHeight
            g.DrawRectangle(SystemPens.ControlDark, 0, h, Width - 1, Height - h - 1)
            For i As Integer = 0 To pages.Count - 1
                Dim p As C1DockingTabPage = pages(i), rc As Rectangle = rects(i), selected As Boolean = (i = _Selected)
                Using br As New SolidBrush(If(selected, p.TabBackColorSelected, p.TabBackColor))
                    g.FillRectangle(br, rc)
                End Using
                g.DrawRectangle(SystemPens.ControlDark, rc.X, rc.Y, rc.Width - 1, rc.Height - If(selected, 0, 1))
                Dim x As Integer = rc.X + _Padding.X
                Dim img As Image = TabImage(p)
                If img IsNot Nothing Then
                    g.DrawImage(img, x, rc.Y + (rc.Height - img.Height) \ 2, img.Width, img.Height)
                    x += img.Width + 3
                End If
                If (TabLook And ButtonLookFlags.Text) <> 0 Then
                    Dim f As Font = TabFont(selected)
                    Using br As New SolidBrush(If(selected, p.TabForeColorSelected, p.TabForeColor)),
                          sf As New StringFormat With {.LineAlignment = StringAlignment.Center, .FormatFlags = StringFormatFlags.NoWrap}
                        g.DrawString(p.Text, f, br, New RectangleF(x, rc.Y, rc.Right - x, rc.Height), sf)
                    End Using
                End If
            Next
            MyBase.OnPaint(e)
        End Sub
    End Class

    ''' <summary>One page of a C1DockingTab; its Text and colours are shown on its tab.</summary>
    Public Class C1DockingTabPage
        Inherits Panel

        Public Property ImageIndex As Integer = -1
        Public Property TabBackColor As Color = SystemColors.Control
        Public Property TabBackColorSelected As Color = SystemColors.Control
        Public Property TabForeColor As Color = SystemColors.ControlText
        Public Property TabForeColorSelected As Color = SystemColors.ControlText

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Parent?.Invalidate()
        End Sub
    End Class
End Namespace
