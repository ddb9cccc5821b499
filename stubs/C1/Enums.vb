' Stand-in for the ComponentOne grid and docking-tab enumerations (C1.Win.C1FlexGrid, C1.Win.C1Command),
' written from the program's callers. Only the members the forms name are here; where a form assigns a
' raw integer, the member it means has that value (TextAlign 4 = CenterCenter, HighLight 0 = Never,
' ShowButtons 2 = no buttons, BorderStyle 4 = XpThemes). TabStyleEnum, set only as 3, keeps the one member an
' Enum must have.
Namespace Global.C1.Win.C1FlexGrid
    Public Enum AllowDraggingEnum : [None] = 0 : End Enum
    Public Enum AllowMergingEnum : Custom = 8 : End Enum
    Public Enum AllowResizingEnum : [None] = 0 : End Enum
    Public Enum AllowSortingEnum : [None] = 0 : End Enum
    ''' <summary>The parts of a cell that OwnerDrawCellEventArgs.DrawCell paints.</summary>
    <Flags> Public Enum DrawCellFlags : Background = 1 : Border = 2 : Content = 4 : All = 7 : End Enum
    Public Enum DrawModeEnum : OwnerDraw = 1 : End Enum
    Public Enum FocusRectEnum : [None] = 0 : Light = 1 : End Enum
    Public Enum HighLightEnum : Never = 0 : End Enum
    ''' <summary>0-8: placed at natural size (value \ 3 = left/centre/right, value Mod 3 = top/centre/bottom).</summary>
    Public Enum ImageAlignEnum : LeftCenter = 1 : CenterCenter = 4 : Stretch = 10 : Tile = 11 : End Enum
    Public Enum ScrollFlags : DelayedScroll = 1 : End Enum
    Public Enum ShowButtonsEnum : Always = 1 : [None] = 2 : AlwaysNone = 2 : End Enum
    ''' <summary>Same layout as ImageAlignEnum's positions.</summary>
    Public Enum TextAlignEnum : LeftCenter = 1 : CenterCenter = 4 : RightCenter = 7 : End Enum
    Public Enum TextDirectionEnum : Normal = 0 : End Enum
    Public Enum TextEffectEnum : Flat = 0 : End Enum
End Namespace

Namespace Global.C1.Win.C1FlexGrid.Util.BaseControls
    ''' <summary>Any value but None gives the grid a 1-pixel frame, so cell (0, 0) starts at (1, 1).</summary>
    Public Enum BorderStyleEnum : [None] = 0 : FixedSingle = 1 : Light3D = 3 : XpThemes = 4 : End Enum
End Namespace

Namespace Global.C1.Util.Localization
    Public Enum Language : Japanese = 2 : End Enum
End Namespace

Namespace Global.C1.Win.C1Command
    Public Enum ButtonLookFlags : Text = 1 : Image = 2 : TextAndImage = 3 : End Enum
    Public Enum TabSizeModeEnum : Fit = 1 : End Enum
    Public Enum TabStyleEnum : [Default] = 0 : End Enum
    Public Enum TabTextDirectionEnum : Horizontal = 1 : End Enum
    Public Enum VisualStyle : Custom = 0 : End Enum
End Namespace
