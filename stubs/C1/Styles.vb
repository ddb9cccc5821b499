' Stand-in for the ComponentOne C1FlexGrid cell styles (C1.Win.C1FlexGrid), written from the program's
' callers: named styles registered with Styles.Add and given to cells by name, plus the built-in
' Normal, Fixed and Frozen styles. A style holds only the attributes set on it; the rest come from the
' cell's base style (Fixed for fixed rows and columns, Frozen for frozen ones, else Normal).
Namespace Global.C1.Win.C1FlexGrid

    Public Class CellStyle
        Private ReadOnly _Name As String
        Private ReadOnly _Border As CellBorder
        Friend Grid As C1FlexGridBase
        ' Style whose attributes this one falls back to (Fixed and Frozen fall back to Normal).
        Friend BasedOn As CellStyle
        ' The attributes set on this style, by property name.
        Friend ReadOnly Values As New Dictionary(Of String, Object)

        Friend Sub New(name As String, grid As C1FlexGridBase)
            _Name = name
            Me.Grid = grid
            _Border = New CellBorder(Me)
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property

        Public ReadOnly Property Border As CellBorder
            Get
                Return _Border
            End Get
        End Property

        Friend Function GetValue(key As String) As Object
            Dim v As Object = Nothing
            Values.TryGetValue(key, v)
            Return v
        End Function

        Friend Sub SetValue(key As String, value As Object)
            Values(key) = value
            Grid.Changed(False)
        End Sub

        Public Property DataType As System.Type
            Get
                Return CType(GetValue("DataType"), System.Type)
            End Get
            Set(value As System.Type)
                SetValue("DataType", value)
            End Set
        End Property

        Public Property TextEffect As TextEffectEnum
            Get
                Return CType(If(GetValue("TextEffect"), TextEffectEnum.Flat), TextEffectEnum)
            End Get
            Set(value As TextEffectEnum)
                SetValue("TextEffect", value)
            End Set
        End Property

        Public Property TextDirection As TextDirectionEnum
            Get
                Return CType(If(GetValue("TextDirection"), TextDirectionEnum.Normal), TextDirectionEnum)
            End Get
            Set(value As TextDirectionEnum)
                SetValue("TextDirection", value)
            End Set
        End Property

        Public Property TextAlign As TextAlignEnum
            Get
                Return CType(If(GetValue("TextAlign"), TextAlignEnum.LeftCenter), TextAlignEnum)
            End Get
            Set(value As TextAlignEnum)
                SetValue("TextAlign", value)
            End Set
        End Property

        ''' <summary>Color.Transparent leaves the cell unfilled (its background image still shows).</summary>
        Public Property BackColor As Color
            Get
                Return CType(If(GetValue("BackColor"), Color.Empty), Color)
            End Get
            Set(value As Color)
                SetValue("BackColor", value)
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return CType(If(GetValue("ForeColor"), Color.Empty), Color)
            End Get
            Set(value As Color)
                SetValue("ForeColor", value)
            End Set
        End Property

        ''' <summary>Nothing here and in the base style means the grid's own Font.</summary>
        Public Property Font As Font
            Get
                Return CType(GetValue("Font"), Font)
            End Get
            Set(value As Font)
                SetValue("Font", value)
            End Set
        End Property

        Public Property BackgroundImage As Image
            Get
                Return CType(GetValue("BackgroundImage"), Image)
            End Get
            Set(value As Image)
                SetValue("BackgroundImage", value)
            End Set
        End Property

        ''' <summary>Stretch, Tile, or one of the nine positions at natural size.</summary>
        Public Property BackgroundImageLayout As ImageAlignEnum
            Get
                Return CType(If(GetValue("BackgroundImageLayout"), ImageAlignEnum.CenterCenter), ImageAlignEnum)
            End Get
            Set(value As ImageAlignEnum)
                SetValue("BackgroundImageLayout", value)
            End Set
        End Property

        ''' <summary>Stored only: no cell of the program holds an image of its own.</summary>
        Public Property ImageAlign As ImageAlignEnum
            Get
                Return CType(If(GetValue("ImageAlign"), ImageAlignEnum.LeftCenter), ImageAlignEnum)
            End Get
            Set(value As ImageAlignEnum)
                SetValue("ImageAlign", value)
            End Set
        End Property

        ''' <summary>Without it long text stays on one line; line breaks in the text always break.</summary>
        Public Property WordWrap As Boolean
            Get
                Return CBool(If(GetValue("WordWrap"), False))
            End Get
            Set(value As Boolean)
                SetValue("WordWrap", value)
            End Set
        End Property
    End Class

    ''' <summary>The colour of the grid lines drawn along a cell's right and bottom edges.</summary>
    Public Class CellBorder
        Private ReadOnly _Style As CellStyle

        Friend Sub New(style As CellStyle)
            _Style = style
        End Sub

        Public Property Color As Color
            Get
                Return CType(If(_Style.GetValue("BorderColor"), Color.Empty), Color)
            End Get
            Set(value As Color)
                _Style.SetValue("BorderColor", value)
            End Set
        End Property
    End Class

    Public Class CellStyleCollection
        Private ReadOnly _Grid As C1FlexGridBase
        Private ReadOnly _Styles As New Dictionary(Of String, CellStyle)(StringComparer.Ordinal)
        Private ReadOnly _Normal, _Fixed, _Frozen As CellStyle

        Friend Sub New(grid As C1FlexGridBase)
            _Grid = grid
            _Normal = Add("Normal")
            _Normal.Values("BackColor") = SystemColors.Window
            _Normal.Values("ForeColor") = SystemColors.WindowText
            _Normal.Values("BorderColor") = Color.LightGray
            _Fixed = Add("Fixed")
            _Fixed.BasedOn = _Normal
            _Fixed.Values("BackColor") = SystemColors.Control
            _Fixed.Values("ForeColor") = SystemColors.ControlText
            _Fixed.Values("BorderColor") = SystemColors.ControlDark
            _Frozen = Add("Frozen")
            _Frozen.BasedOn = _Normal
        End Sub

        ''' <summary>Registers an empty style under this name, or returns the one already registered.</summary>
        Public Function Add(name As String) As CellStyle
            Dim s As CellStyle = Nothing
            If Not _Styles.TryGetValue(name, s) Then
                s = New CellStyle(name, _Grid)
                _Styles.Add(name, s)
            End If
            Return s
        End Function

        ''' <summary>The style registered under this name, or Nothing.</summary>
        Friend Function Find(name As String) As CellStyle
            Dim s As CellStyle = Nothing
            If name IsNot Nothing Then _Styles.TryGetValue(name, s)
            Return s
        End Function

        Public ReadOnly Property Normal As CellStyle
            Get
                Return _Normal
            End Get
        End Property

        Public ReadOnly Property Fixed As CellStyle
            Get
                Return _Fixed
            End Get
        End Property

        Public ReadOnly Property Frozen As CellStyle
            Get
                Return _Frozen
            End Get
        End Property
    End Class
End Namespace
