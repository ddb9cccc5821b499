Imports C1.Win.C1FlexGrid

''' <summary>
''' グリッドのセルにコントロールを載せる。
''' コントロールはグリッドの子になり、UpdatePosition1 でセルの矩形に合わせて置き直す。
''' </summary>
Friend Class HostedControl

    Private _Flex As C1FlexGrid
    Private _Ctl As Control
    Private _Row As Integer
    Private _Col As Integer

    Public Sub New(ByVal flex As C1FlexGrid, ByVal ctl As Control, ByVal row As Integer, ByVal col As Integer)
        _Flex = flex
        _Ctl = ctl
        _Row = row
        _Col = col
        ' Adding the control to the grid's Controls makes the grid its parent, so the cell
        ' rectangle can be used directly as its Bounds.
        _Flex.Controls.Add(_Ctl)
        UpdatePosition1()
    End Sub

    ''' <summary>
    ''' セルが見えていればセルの矩形に置き、見えていなければ隠す。
    ''' </summary>
    Public Sub UpdatePosition1()
        ' The rectangle is recomputed on every call, and nothing here reacts to scrolling or
        ' resizing, so callers must call this again after those changes.
        Dim rc As Rectangle = _Flex.GetCellRect(_Row, _Col)
        ' A zero-size cell, or one scrolled out of the client area, hides the control.
        If rc.Width > 0 AndAlso rc.Height > 0 AndAlso _Flex.ClientRectangle.IntersectsWith(rc) Then
            _Ctl.Bounds = rc
            _Ctl.Visible = True
        Else
            _Ctl.Visible = False
        End If
    End Sub

End Class
