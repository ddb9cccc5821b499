' Stand-in for the licence server that mKeirinInvestorPE.AuthenticateCommander posts to (the
' CommanderLicenseUrl value in the program's App.config). It holds no licences, so it refuses every
' check and activation: it reads the posted form (UserID, SerialNo, Action, DeviceToken, Version)
' and answers the one-line status NOT_FOUND, never a YDATA reply, so no key is ever issued.
'   LicenseServer.exe [--url <address>]      (default http://127.0.0.1:8812/)
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Class LicenseServer
    Implements IDisposable

    Private ReadOnly _Listener As New HttpListener

    Public Sub New(ByVal pUrl As String)
        _Listener.Prefixes.Add(pUrl)
    End Sub

    Public Sub Start()
        _Listener.Start()
        Dim wThread As New Thread(AddressOf Listen) With {.IsBackground = True, .Name = "LicenseServer"}
        wThread.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Listener.Close()
    End Sub

    Private Sub Listen()
        Do
            Dim wContext As HttpListenerContext
            Try
                wContext = _Listener.GetContext()
            Catch ex As Exception
                Exit Do     ' the listener was closed
            End Try
            Try
                Answer(wContext)
            Catch ex As Exception
                Console.Error.WriteLine("LicenseServer: " & ex.Message)
            End Try
        Loop
    End Sub

    Private Sub Answer(ByVal pContext As HttpListenerContext)
        Dim wStatus As Integer = 200
        Dim wText As String
        If pContext.Request.HttpMethod <> "POST" Then
            wStatus = 405
            wText = "Method Not Allowed"
            Console.WriteLine("{0} {1} -> 405", pContext.Request.HttpMethod, pContext.Request.Url.PathAndQuery)
        Else
            ' Parsed here, not by System.Web, whose HttpUtility swaps the configuration system of the
            ' process it runs in (the tests run this stand-in in theirs).
            Dim wForm As New Specialized.NameValueCollection
            Using wReader As New StreamReader(pContext.Request.InputStream, Encoding.UTF8)
                For Each wPair In wReader.ReadToEnd().Split("&"c)
                    Dim wParts = wPair.Replace("+", " ").Split({"="c}, 2)
                    wForm.Add(Uri.UnescapeDataString(wParts(0)), If(wParts.Length > 1, Uri.UnescapeDataString(wParts(1)), ""))
                Next
            End Using
            ' No user is registered here, so every user ID is unknown.
            wText = "NOT_FOUND"
            Console.WriteLine("POST Action={0} UserID={1} Version={2} -> {3}", wForm("Action"), wForm("UserID"), wForm("Version"), wText)
        End If
        Dim wBody = Encoding.UTF8.GetBytes(wText & vbLf)
        Using wResponse = pContext.Response
            wResponse.StatusCode = wStatus
            wResponse.ContentType = "text/plain; charset=utf-8"
            wResponse.ContentLength64 = wBody.Length
            wResponse.OutputStream.Write(wBody, 0, wBody.Length)
        End Using
    End Sub

End Class

Module Program

    Sub Main(ByVal pArgs As String())
        Dim wUrl As String = "http://127.0.0.1:8812/"
        For i As Integer = 0 To pArgs.Length - 2
            If pArgs(i) = "--url" Then wUrl = pArgs(i + 1)
        Next
        Using wServer As New LicenseServer(wUrl)
            wServer.Start()
            Console.WriteLine("LicenseServer: refusing every licence at {0}", wUrl)
            Thread.Sleep(Timeout.Infinite)
        End Using
    End Sub

End Module
