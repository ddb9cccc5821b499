Imports System.ComponentModel

''' <summary>
''' WebBrowser に、ブラウザ本体(IWebBrowser2)の RegisterAsBrowser を足したもの。
''' </summary>
Public Class ExWebBrowser
    Inherits WebBrowser

    ''' <summary>
    ''' Kept here so the getter works and the value survives until a native browser exists.
    ''' </summary>
    Private _RegisterAsBrowser As Boolean

    ''' <summary>
    ''' ブラウザ本体の RegisterAsBrowser。本体がまだ無いときは値を覚えておき、本体ができた時に設定する。
    ''' </summary>
    Public Property RegisterAsBrowser As Boolean
        Get
            Return _RegisterAsBrowser
        End Get
        Set(value As Boolean)
            _RegisterAsBrowser = value
            ' Applied at once. Before the ActiveX control exists the cast yields Nothing, and
            ' AttachInterfaces applies the value later.
            SetRegisterAsBrowser()
        End Set
    End Property

    ''' <summary>
    ''' WinForms calls this when the ActiveX control is created. The base call comes first so
    ''' ActiveXInstance is set before it is read.
    ''' </summary>
    Protected Overrides Sub AttachInterfaces(nativeActiveXObject As Object)
        MyBase.AttachInterfaces(nativeActiveXObject)
        SetRegisterAsBrowser()
    End Sub

    Private Sub SetRegisterAsBrowser()
        Dim wBrowser As IWebBrowser2
        Try
            ' TryCast gives Nothing if the instance does not implement IWebBrowser2, which leaves
            ' the value only stored.
            wBrowser = TryCast(Me.ActiveXInstance, IWebBrowser2)
        Catch ex As NotSupportedException
            ' ActiveX の無い環境(Mono)では本体が取れないので、値を覚えるだけにする。
            Return
        End Try
        If wBrowser IsNot Nothing Then
            wBrowser.RegisterAsBrowser = _RegisterAsBrowser
        End If
    End Sub

End Class

''' <summary>
''' DWebBrowserEvents2.NewWindow2 の引数。Cancel で開くのを止める。
''' </summary>
Public Class WebBrowserNewWindow2EventArgs
    Inherits CancelEventArgs
End Class
