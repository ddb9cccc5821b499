' Opens keirin web pages with the system's default handler, and defines an exception that carries
' a bad reply's URL and first characters. KeirinWeb's constructor turns on lenient HTTP header
' parsing in the executable's config file. The two page methods check that a network is available,
' build a URL and pass it to WebNavigate, which shows any failure in a message box instead of
' throwing.
Imports System.Configuration
Imports System.Net.Configuration
Imports System.Net.NetworkInformation

''' <summary>
''' Keeps the URL and the start of the response as separate properties as well as inside the
''' message, so a handler can read them without parsing text.
''' </summary>
Public Class KeirinJPResponseException
    Inherits Exception

    Public ReadOnly Property Url As String
    Public ReadOnly Property ResponseHead As String

    Public Sub New(pUrl As String, pResponseHead As String)
        MyBase.New($"keirin.jp から正しい応答(JSON)が返りませんでした。メンテナンス中か、一時的にアクセスが制限されている可能性があります。しばらく待ってから再度実行してください。[応答の先頭]{pResponseHead} [URL]{pUrl}")
        _Url = pUrl
        _ResponseHead = pResponseHead
    End Sub

End Class
Public Class KeirinWeb
    Public Sub New()
        ' Opens the running executable's own configuration (not per user), sets
        ' UseUnsafeHeaderParsing in system.net/settings and saves it back to the file, on every
        ' construction.
        Dim cfg As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        Dim webSection As SettingsSection = CType((cfg.GetSection("system.net/settings")), SettingsSection)
        webSection.HttpWebRequest.UseUnsafeHeaderParsing = True
        cfg.Save()
    End Sub
    Public Sub WebNavigate(ByVal pURL As String)
        Try
            ' Process.Start with a URL lets the operating system's default handler open it; any
            ' exception is caught here and shown, so callers never see it.
            Process.Start(pURL)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "例外", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '
    ' keirin.jpのトップページを表示する。
    '
    Public Sub WebKeirinJP()
        Try
            ' Stops with an error dialog when no network interface is up, so nothing is launched
            ' offline.
            If NetworkInterface.GetIsNetworkAvailable = False Then
                MessageBox.Show("ネットワークに接続されていません。" & Chr(13) & "ネットワークの接続を確認後してください。" & Chr(13) & _
                                "確認後に、再度、ソフトをご起動してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            Dim str As String

            str = "http://keirin.jp/"

            WebNavigate(str)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "例外", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try 'KeirinJP
    End Sub
    '
    'Keirin Live
    '
    Public Sub KeirinLive(ByVal pKaijyoNo As String, ByVal pKaisaibi As String)
        Dim str As String

        Try
            If NetworkInterface.GetIsNetworkAvailable = False Then
                MessageBox.Show("ネットワークに接続されていません。" & Chr(13) & "ネットワークの接続を確認後してください。" & Chr(13) & _
                                "確認後に、再度、ソフトをご起動してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' Station code and date are appended to the query string exactly as passed.
            str = "http://keirin-station.com/keirindb/list/livejump/?jyocd=" & pKaijyoNo & _
                  "&kday=" & pKaisaibi
            WebNavigate(str)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "例外", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try 'KeirinLive
    End Sub
End Class
