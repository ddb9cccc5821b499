' Stand-in for the racing site's JSON interface (https://keirin.jp/pc/json), the server that
' KeirinJPDataAccess (KeirinCom) downloads the programme, race cards, odds and results from.
' It answers the same bodyless POSTs, <base>?...&type=XXX, from a data folder holding one JSON
' document per answer, named after the query's keys:
'   JSJ057_<kday>.json                    meetings of a day
'   JSJ001_<encp>.json, JSJ002_<encp>.json race keys and race card of a meeting
'   JST015/JSJ011/JSJ009/JSJ008/JSJ005/JSJ012_<encp>.json   sale flags, marks, form, head-to-head,
'                                          line prediction and result of a race
'   JST011_<encp>_k<kake>.json             odds of a race for bet type kake (1..7)
' A day or key the folder does not hold gets the empty answer of the same shape. While the folder
' holds maintenance.html, every request gets that page instead, as the site does during
' maintenance.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Class KeirinJPServer
    Implements IDisposable

    ''' <summary>
    ''' The answer for a key the data folder does not hold, per type: the same top-level keys with
    ''' no meetings, races, riders, odds or payouts.
    ''' </summary>
    Private Shared ReadOnly EmptyAnswers As New Dictionary(Of String, String) From {
        {"JSJ057", "{""kInfo"":[]}"},
        {"JSJ001", "{""C0201data"":{""C0201race"":[]}}"},
        {"JSJ002", "{""raceInfo"":[]}"},
        {"JST015", "{""data"":{}}"},
        {"JSJ011", "{""sensyuTypeInfo"":[]}"},
        {"JSJ009", "{""syumokuTypeInfo"":[]}"},
        {"JSJ008", "{""sensyuTypeInfo"":[]}"},
        {"JSJ005", "{""narabiyoso"":{},""kaime"":{}}"},
        {"JST011", "{""data"":{}}"},
        {"JSJ012", "{""tyakujyunItemSubData"":[],""haraiGakuDispFlg"":""false"",""haraiGakuSubData"":{}}"}}

    Private ReadOnly _Listener As New HttpListener
    Private ReadOnly _Path As String
    Private ReadOnly _DataFolder As String
    Private _Thread As Thread

    ''' <summary>
    ''' pBaseUrl is the address the client is given as KeirinJPJsonUrl, e.g.
    ''' http://127.0.0.1:8811/pc/json; the server listens on its host and port and answers its path.
    ''' </summary>
    Public Sub New(ByVal pBaseUrl As String, ByVal pDataFolder As String)
        Dim wUri As New Uri(pBaseUrl)
        _Path = wUri.AbsolutePath.TrimEnd("/"c)
        _DataFolder = pDataFolder
        _Listener.Prefixes.Add(wUri.Scheme & "://" & wUri.Host & ":" & wUri.Port & "/")
    End Sub

    Public Sub Start()
        _Listener.Start()
        _Thread = New Thread(AddressOf Listen) With {.IsBackground = True, .Name = "KeirinJPServer"}
        _Thread.Start()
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
                Console.Error.WriteLine("KeirinJPServer: " & ex.Message)
            End Try
        Loop
    End Sub

    Private Sub Answer(ByVal pContext As HttpListenerContext)
        Dim wRequest = pContext.Request
        Dim wType As String = If(wRequest.QueryString("type"), "")
        Dim wStatus As Integer = 200
        Dim wContentType As String = "application/json; charset=utf-8"
        Dim wBody As Byte()
        Dim wFrom As String

        Dim wMaintenance = Path.Combine(_DataFolder, "maintenance.html")
        If wRequest.Url.AbsolutePath.TrimEnd("/"c) <> _Path Then
            wStatus = 404 : wFrom = "not found"
            wBody = Encoding.UTF8.GetBytes("Not Found")
            wContentType = "text/plain"
        ElseIf wRequest.HttpMethod <> "POST" Then
            wStatus = 405 : wFrom = "method not allowed"
            wBody = Encoding.UTF8.GetBytes("Method Not Allowed")
            wContentType = "text/plain"
        ElseIf File.Exists(wMaintenance) Then
            wFrom = "maintenance.html"
            wBody = File.ReadAllBytes(wMaintenance)
            wContentType = "text/html; charset=utf-8"
        ElseIf Not EmptyAnswers.ContainsKey(wType) Then
            wStatus = 404 : wFrom = "unknown type"
            wBody = Encoding.UTF8.GetBytes("Not Found")
            wContentType = "text/plain"
        Else
            ' JSJ057 is looked up by the day, every other type by the meeting or race key, and the
            ' odds also by the bet type.
            Dim wKey As String = If(wType = "JSJ057", wRequest.QueryString("kday"), wRequest.QueryString("encp"))
            Dim wName As String = wType & "_" & wKey
            If wType = "JST011" Then
                wName &= "_k" & wRequest.QueryString("kake")
            End If
            Dim wFile = Path.Combine(_DataFolder, wName & ".json")
            ' Keys are made of letters, digits, "-" and "_" only, so nothing outside the folder is read.
            If wKey <> "" AndAlso Text.RegularExpressions.Regex.IsMatch(wName, "^[A-Za-z0-9_-]+$") AndAlso File.Exists(wFile) Then
                wFrom = wName & ".json"
                wBody = File.ReadAllBytes(wFile)
            Else
                wFrom = "empty " & wType
                wBody = Encoding.UTF8.GetBytes(EmptyAnswers(wType))
            End If
        End If

        Console.WriteLine("{0} {1} -> {2} {3}", wRequest.HttpMethod, wRequest.Url.PathAndQuery, wStatus, wFrom)
        Using wResponse = pContext.Response
            wResponse.StatusCode = wStatus
            wResponse.ContentType = wContentType
            wResponse.ContentLength64 = wBody.Length
            wResponse.OutputStream.Write(wBody, 0, wBody.Length)
        End Using
    End Sub

End Class
