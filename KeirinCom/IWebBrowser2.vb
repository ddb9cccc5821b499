Imports System.Runtime.InteropServices

'This Interface is defined in the Shdocvw.dll
<ComImport>
<Guid("D30C1661-CDAF-11D0-8A3E-00C04FC9E26E")>
<InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
Public Interface IWebBrowser2

    ''' <summary>
    ''' The GUID identifies this interface when a COM browser object is cast to it.
    ''' </summary>
    <DispId(200)>
    ReadOnly Property Application As Object

    <DispId(552)>
    Property RegisterAsBrowser As Boolean

End Interface

'Define the delegate for executing an the events
Public Delegate Sub WebBrowserNewWindow2EventHandler(ByVal sender As Object, ByVal e As WebBrowserNewWindow2EventArgs)
