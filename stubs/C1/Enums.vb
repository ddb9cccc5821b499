' Stand-in for the ComponentOne grid and docking-tab enumerations (C1.Win.C1FlexGrid, C1.Win.C1Command),
' written from the program's callers. Only the members the forms name are here; where a form assigns a
' raw integer, the member it means has that value (TextAlign 4 = CenterCenter, HighLight 0 = Never,
' ShowButtons 2 = no buttons, BorderStyle 4 = XpThemes).
Namespace Global.C1.Win.C1FlexGrid
    Public Enum AllowDraggingEnum : [None] = 0 : Columns = 1 : Rows = 2 : Both = 3 : End Enum
    Public Enum AllowMergingEnum : [None] = 0 : Free = 1 : Custom = 8 : End Enum
    Public Enum AllowResizingEnum : [None] = 0 : Columns = 1 : Rows = 2 : Both = 3 : End Enum
    Public Enum AllowSortingEnum : [None] = 0 : SingleColumn = 1 : End Enum
    ''' <summary>The parts of a cell that OwnerDrawCellEventArgs.DrawCell paints.</summary>
    <Flags> Public Enum DrawCellFlags : Background = 1 : Border = 2 : Content = 4 : All = 7 : End Enum
    Public Enum DrawModeEnum : Normal = 0 : OwnerDraw = 1 : End Enum
    Public Enum FocusRectEnum : [None] = 0 : Light = 1 : Heavy = 2 : End Enum
    Public Enum HighLightEnum : Never = 0 : Always = 1 : WithFocus = 2 : End Enum
    ''' <summary>0-8: placed at natural size (value \ 3 = left/centre/right, value Mod 3 = top/centre/bottom).</summary>
    Public Enum ImageAlignEnum : LeftTop = 0 : LeftCenter = 1 : LeftBottom = 2 : CenterTop = 3 : CenterCenter = 4 : CenterBottom = 5 : RightTop = 6 : RightCenter = 7 : RightBottom = 8 : Stretch = 10 : Tile = 11 : End Enum
    Public Enum ScrollFlags : [None] = 0 : DelayedScroll = 1 : End Enum
    Public Enum ShowButtonsEnum : WithFocus = 0 : Always = 1 : [None] = 2 : AlwaysNone = 2 : End Enum
    ''' <summary>Same layout as ImageAlignEnum's nine positions.</summary>
    Public Enum TextAlignEnum : LeftTop = 0 : LeftCenter = 1 : LeftBottom = 2 : CenterTop = 3 : CenterCenter = 4 : CenterBottom = 5 : RightTop = 6 : RightCenter = 7 : RightBottom = 8 : End Enum
    Public Enum TextDirectionEnum : Normal = 0 : Up = 1 : Down = 2 : End Enum
    Public Enum TextEffectEnum : Flat = 0 : Raised = 1 : Inset = 2 : End Enum
End Namespace

Namespace Global.C1.Win.C1FlexGrid.Util.BaseControls
    ''' <summary>Any value but None gives the grid a 1-pixel frame, so cell (0, 0) starts at (1, 1).</summary>
    Public Enum BorderStyleEnum : [None] = 0 : FixedSingle = 1 : Fixed3D = 2 : Light3D = 3 : XpThemes = 4 : End Enum
End Namespace

Namespace Global.C1.Util.Localization
    Public Enum Language : [Default] = 0 : English = 1 : Japanese = 2 : End Enum
End Namespace

Namespace Global.C1.Win.C1Command
    Public Enum ButtonLookFlags : Text = 1 : Image = 2 : TextAndImage = 3 : End Enum
    Public Enum TabSizeModeEnum : Normal = 0 : Fit = 1 : End Enum
    Public Enum TabStyleEnum : [Default] = 0 : End Enum
    Public Enum TabTextDirectionEnum : Auto = 0 : Horizontal = 1 : End Enum
    Public Enum VisualStyle : Custom = 0 : End Enum
End Namespace
