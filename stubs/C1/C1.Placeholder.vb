
' Compile-only skeleton: the exact public surface the project binds to (no behaviour).
Namespace Global.C1.Win.C1FlexGrid
    Public Delegate Sub OwnerDrawCellEventHandler(sender As Object, e As OwnerDrawCellEventArgs)
    Public Delegate Sub RowColEventHandler(sender As Object, e As RowColEventArgs)

    Public Class C1FlexGridBase
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Cols As ColumnCollection
        Public ReadOnly Property Styles As CellStyleCollection
        Public ReadOnly Property MergedRanges As CellRangeCollection
        Default Public Property Item(row As Integer, col As Integer) As Object
            Get
                Return Nothing
            End Get
            Set(value As Object)
            End Set
        End Property
        Public Sub SetCellStyle(row As Integer, col As Integer, styleName As String)
        End Sub
        Public Function GetCellStyle(row As Integer, col As Integer) As CellStyle
            Return Nothing
        End Function
        Public Function GetCellRange(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As CellRange
            Return Nothing
        End Function
        Public Sub Clear()
        End Sub
        Public Property Redraw As Boolean
        Public ReadOnly Property MouseRow As Integer
        Public ReadOnly Property MouseCol As Integer
        Public Property ScrollBars As System.Windows.Forms.ScrollBars
        Public Property AllowEditing As Boolean
        Public Property AllowMerging As AllowMergingEnum
        Public Property DrawMode As DrawModeEnum
        Public Property HighLight As HighLightEnum
        Public Property FocusRect As FocusRectEnum
        Public Property BorderStyle As Util.BaseControls.BorderStyleEnum
        Public Property ShowButtons As ShowButtonsEnum
        Public Property AllowSorting As AllowSortingEnum
        Public Property AllowResizing As AllowResizingEnum
        Public Property AllowDragging As AllowDraggingEnum
        Public Property ColumnInfo As String
        Public Property StyleInfo As String
        Public Property Language As Global.C1.Util.Localization.Language
        Public Property ScrollOptions As ScrollFlags
        Public ReadOnly Property Tree As GridTree
    End Class

    Public Class C1FlexGrid
        Inherits C1FlexGridBase
        Public Event OwnerDrawCell As OwnerDrawCellEventHandler
        Public Event MouseEnterCell As RowColEventHandler
        Public Event MouseLeaveCell As RowColEventHandler
        Public Event BeforeEdit As RowColEventHandler
    End Class

    Public Class GridTree
        Public Property LineColor As System.Drawing.Color
    End Class
    Public Class RowCollection
        Public Property Count As Integer
        Public Property Fixed As Integer
        Public Property Frozen As Integer
        Public Property DefaultSize As Integer
        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return Nothing
            End Get
        End Property
    End Class
    Public Class ColumnCollection
        Public Property Count As Integer
        Public Property Fixed As Integer
        Public Property Frozen As Integer
        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return Nothing
            End Get
        End Property
    End Class
    Public Class Row
        Public Property Height As Integer
    End Class
    Public Class Column
        Public Property Width As Integer
    End Class
    Public Structure CellRange
        Friend r1, c1, r2, c2 As Integer
    End Structure
    Public Class CellRangeCollection
        Public Sub Add(range As CellRange)
        End Sub
    End Class
    Public Class CellStyleCollection
        Public Function Add(name As String) As CellStyle
            Return Nothing
        End Function
        Public ReadOnly Property Normal As CellStyle
        Public ReadOnly Property Fixed As CellStyle
        Public ReadOnly Property Frozen As CellStyle
    End Class
    Public Class CellStyle
        Public ReadOnly Property Name As String
        Public Property DataType As System.Type
        Public Property TextEffect As TextEffectEnum
        Public Property TextDirection As TextDirectionEnum
        Public Property TextAlign As TextAlignEnum
        Public Property BackColor As System.Drawing.Color
        Public Property ForeColor As System.Drawing.Color
        Public Property Font As System.Drawing.Font
        Public Property BackgroundImage As System.Drawing.Image
        Public Property BackgroundImageLayout As ImageAlignEnum
        Public Property ImageAlign As ImageAlignEnum
        Public Property WordWrap As Boolean
        Public ReadOnly Property Border As CellBorder
    End Class
    Public Class CellBorder
        Public Property Color As System.Drawing.Color
    End Class
    Public Class OwnerDrawCellEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public ReadOnly Property Graphics As System.Drawing.Graphics
        Public ReadOnly Property Bounds As System.Drawing.Rectangle
        Public Sub DrawCell(flags As DrawCellFlags)
        End Sub
    End Class
    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Property Cancel As Boolean
    End Class

    Public Enum AllowDraggingEnum : [None] = 0 : Columns = 1 : Rows = 2 : Both = 3 : End Enum
    Public Enum AllowMergingEnum : [None] = 0 : Free = 1 : Custom = 8 : End Enum
    Public Enum AllowResizingEnum : [None] = 0 : Columns = 1 : Rows = 2 : Both = 3 : End Enum
    Public Enum AllowSortingEnum : [None] = 0 : SingleColumn = 1 : End Enum
    <Flags> Public Enum DrawCellFlags : Background = 1 : Border = 2 : Content = 4 : All = 7 : End Enum
    Public Enum DrawModeEnum : Normal = 0 : OwnerDraw = 1 : End Enum
    Public Enum FocusRectEnum : [None] = 0 : Light = 1 : Heavy = 2 : End Enum
    Public Enum HighLightEnum : Never = 0 : Always = 1 : WithFocus = 2 : End Enum
    Public Enum ImageAlignEnum : LeftTop = 0 : LeftCenter = 1 : LeftBottom = 2 : CenterTop = 3 : CenterCenter = 4 : CenterBottom = 5 : RightTop = 6 : RightCenter = 7 : RightBottom = 8 : Scale = 9 : Stretch = 10 : Tile = 11 : Hide = 12 : End Enum
    Public Enum ScrollFlags : [None] = 0 : DelayedScroll = 1 : End Enum
    Public Enum ShowButtonsEnum : WithFocus = 0 : Always = 1 : [None] = 2 : AlwaysNone = 2 : End Enum
    Public Enum TextAlignEnum : LeftTop = 0 : LeftCenter = 1 : LeftBottom = 2 : CenterTop = 3 : CenterCenter = 4 : CenterBottom = 5 : RightTop = 6 : RightCenter = 7 : RightBottom = 8 : GeneralTop = 9 : GeneralCenter = 10 : GeneralBottom = 11 : End Enum
    Public Enum TextDirectionEnum : Normal = 0 : Up = 1 : Down = 2 : End Enum
    Public Enum TextEffectEnum : Flat = 0 : Raised = 1 : Inset = 2 : End Enum
End Namespace

Namespace Global.C1.Win.C1FlexGrid.Util.BaseControls
    Public Enum BorderStyleEnum : [None] = 0 : FixedSingle = 1 : Fixed3D = 2 : Light3D = 3 : XpThemes = 4 : End Enum
End Namespace

Namespace Global.C1.Util.Localization
    Public Enum Language : [Default] = 0 : English = 1 : Japanese = 2 : End Enum
End Namespace

Namespace Global.C1.Win.C1Command
    Public Class C1DockingTab
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
        Public Shadows Property Padding As System.Drawing.Point
        Public Property HotTrack As Boolean
        Public Property ImageList As System.Windows.Forms.ImageList
        Public Property Indent As Integer
        Public Property ItemSize As System.Drawing.Size
        Public Property SelectedTabBold As Boolean
        Public Property ShowTabList As Boolean
        Public Property TabAreaSpacing As Integer
        Public Property TabLook As ButtonLookFlags
        Public Property TabSizeMode As TabSizeModeEnum
        Public Property TabsSpacing As Integer
        Public Property TabStyle As TabStyleEnum
        Public Property TabTextAlignment As System.Drawing.StringAlignment
        Public Property TextDirection As TabTextDirectionEnum
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBase As VisualStyle
    End Class
    Public Class C1DockingTabPage
        Inherits System.Windows.Forms.Panel
        Public Property ImageIndex As Integer
        Public Property TabBackColor As System.Drawing.Color
        Public Property TabBackColorSelected As System.Drawing.Color
        Public Property TabForeColor As System.Drawing.Color
        Public Property TabForeColorSelected As System.Drawing.Color
    End Class
    Public Enum ButtonLookFlags : Text = 1 : Image = 2 : TextAndImage = 3 : End Enum
    Public Enum TabSizeModeEnum : Normal = 0 : Fit = 1 : End Enum
    Public Enum TabStyleEnum : [Default] = 0 : End Enum
    Public Enum TabTextDirectionEnum : Auto = 0 : Horizontal = 1 : End Enum
    Public Enum VisualStyle : Custom = 0 : End Enum
End Namespace
