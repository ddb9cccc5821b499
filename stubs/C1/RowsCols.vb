' Stand-in for the ComponentOne C1FlexGrid rows, columns and merged ranges (C1.Win.C1FlexGrid), written
' from the program's callers: counts that keep the surviving rows' data, fixed and frozen counts,
' heights and widths (0 hides), and the ranges that MergedRanges.Add joins into one cell.
Namespace Global.C1.Win.C1FlexGrid

    Public Class Row
        Private ReadOnly _Owner As RowCollection
        Private _Height As Integer = -1
        ' Cell values and cell styles of this row, by column index.
        Friend ReadOnly Data As New Dictionary(Of Integer, Object)
        Friend ReadOnly Style As New Dictionary(Of Integer, CellStyle)

        Friend Sub New(owner As RowCollection)
            _Owner = owner
        End Sub

        ''' <summary>Rows.DefaultSize until set; 0 hides the row.</summary>
        Public Property Height As Integer
            Get
                Return If(_Height < 0, _Owner.DefaultSize, _Height)
            End Get
            Set(value As Integer)
                _Height = value
                _Owner.Grid.Changed(True)
            End Set
        End Property
    End Class

    Public Class Column
        Private ReadOnly _Owner As ColumnCollection
        Private _Width As Integer = -1

        Friend Sub New(owner As ColumnCollection)
            _Owner = owner
        End Sub

        ''' <summary>ColumnCollection.DefaultWidth until set; 0 hides the column.</summary>
        Public Property Width As Integer
            Get
                Return If(_Width < 0, ColumnCollection.DefaultWidth, _Width)
            End Get
            Set(value As Integer)
                _Width = value
                _Owner.Grid.Changed(True)
            End Set
        End Property
    End Class

    Public Class RowCollection
        Friend ReadOnly Grid As C1FlexGridBase
        Friend ReadOnly List As New List(Of Row)
        Private _Fixed, _Frozen As Integer
        Private _DefaultSize As Integer = 20

        Friend Sub New(grid As C1FlexGridBase)
            Me.Grid = grid
        End Sub

        ''' <summary>Shrinking drops the last rows; growing adds empty rows of the default height.</summary>
        Public Property Count As Integer
            Get
                Return List.Count
            End Get
            Set(value As Integer)
                If value < 0 Then Throw New ArgumentOutOfRangeException(NameOf(Count))
                If value < List.Count Then List.RemoveRange(value, List.Count - value)
                While List.Count < value
                    List.Add(New Row(Me))
                End While
                Grid.Changed(True)
            End Set
        End Property

        ''' <summary>Header rows: they do not scroll and take Styles.Fixed as their base style.</summary>
        Public Property Fixed As Integer
            Get
                Return _Fixed
            End Get
            Set(value As Integer)
                _Fixed = value
                Grid.Changed(True)
            End Set
        End Property

        ''' <summary>Rows after the fixed ones that do not scroll either (Normal style).</summary>
        Public Property Frozen As Integer
            Get
                Return _Frozen
            End Get
            Set(value As Integer)
                _Frozen = value
                Grid.Changed(True)
            End Set
        End Property

        Public Property DefaultSize As Integer
            Get
                Return _DefaultSize
            End Get
            Set(value As Integer)
                _DefaultSize = value
                Grid.Changed(True)
            End Set
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return List(index)
            End Get
        End Property
    End Class

    Public Class ColumnCollection
        Friend Const DefaultWidth As Integer = 75
        Friend ReadOnly Grid As C1FlexGridBase
        Friend ReadOnly List As New List(Of Column)
        Private _Fixed, _Frozen As Integer

        Friend Sub New(grid As C1FlexGridBase)
            Me.Grid = grid
        End Sub

        ''' <summary>Shrinking drops the last columns with their cells; growing adds empty ones.</summary>
        Public Property Count As Integer
            Get
                Return List.Count
            End Get
            Set(value As Integer)
                If value < 0 Then Throw New ArgumentOutOfRangeException(NameOf(Count))
                If value < List.Count Then
                    List.RemoveRange(value, List.Count - value)
                    For Each r As Row In Grid.Rows.List
                        For Each c As Integer In r.Data.Keys.Where(Function(k) k >= value).ToList()
                            r.Data.Remove(c)
                        Next
                        For Each c As Integer In r.Style.Keys.Where(Function(k) k >= value).ToList()
                            r.Style.Remove(c)
                        Next
                    Next
                End If
                While List.Count < value
                    List.Add(New Column(Me))
                End While
                Grid.Changed(True)
            End Set
        End Property

        Public Property Fixed As Integer
            Get
                Return _Fixed
            End Get
            Set(value As Integer)
                _Fixed = value
                Grid.Changed(True)
            End Set
        End Property

        Public Property Frozen As Integer
            Get
                Return _Frozen
            End Get
            Set(value As Integer)
                _Frozen = value
                Grid.Changed(True)
            End Set
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return List(index)
            End Get
        End Property
    End Class

    ''' <summary>A block of cells from (r1, c1) to (r2, c2), corners in order.</summary>
    Public Structure CellRange
        Friend r1, c1, r2, c2 As Integer

        Friend Function Contains(row As Integer, col As Integer) As Boolean
            Return row >= r1 AndAlso row <= r2 AndAlso col >= c1 AndAlso col <= c2
        End Function
    End Structure

    ''' <summary>The grid's merged ranges: each is drawn as one cell with its top-left cell's value and style.</summary>
    Public Class CellRangeCollection
        Private ReadOnly _Grid As C1FlexGridBase
        Friend ReadOnly List As New List(Of CellRange)

        Friend Sub New(grid As C1FlexGridBase)
            _Grid = grid
        End Sub

        Public Sub Add(range As CellRange)
            List.Add(range)
            _Grid.Changed(False)
        End Sub

        ''' <summary>Index of the first range holding (row, col), or -1.</summary>
        Friend Function IndexAt(row As Integer, col As Integer) As Integer
            Return List.FindIndex(Function(m) m.Contains(row, col))
        End Function
    End Class

    ''' <summary>Holds the outline colour the Designer sets; the grid draws no tree.</summary>
    Public Class GridTree
        Public Property LineColor As Color
    End Class
End Namespace
