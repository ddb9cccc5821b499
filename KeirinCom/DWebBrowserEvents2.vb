' Declares an IDispatch event interface whose NewWindow2 member, dispatch id 251, takes the new
' window object and a cancel flag by reference.
Imports System.Runtime.InteropServices

<ComImport>
<TypeLibType(TypeLibTypeFlags.FHidden)>
<Guid("34A715A0-6587-11D0-924A-0020AFC7AC4D")>
<InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
Public Interface DWebBrowserEvents2
    <DispId(251)>
    Sub NewWindow2(<[In], Out, MarshalAs(UnmanagedType.IDispatch)> ByRef ppDisp As Object, <[In], Out> ByRef cancel As Boolean)
End Interface
