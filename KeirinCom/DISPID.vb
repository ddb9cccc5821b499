''' <summary>
''' Dispatch identifier 251 (&amp;HFB), the same number DWebBrowserEvents2.NewWindow2 carries.
''' </summary>
Public Enum DISPID
    NEWWINDOW2 = &HFB
End Enum
