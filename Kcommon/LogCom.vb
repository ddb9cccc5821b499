Imports System.IO

''' <summary>
''' アプリごとのログファイルに１行ずつ追記する。
''' 場所は (ローカルアプリケーションデータ)\(アプリID)\log\yyyyMMdd.log。
''' 書けなくても例外は出さない(呼び出し側の処理や例外を妨げないため)。
''' </summary>
Public Class LogCom

    ''' <summary>
    ''' Folder name under local application data, fixed by the constructor.
    ''' </summary>
    Private _AppID As String

    Public Sub New(ByVal pAppID As String)
        _AppID = pAppID
    End Sub

    Public Sub LogFileWrite(ByVal pMsg As String)
        Try
            Dim wDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), _AppID, "log")
            ' CreateDirectory returns quietly when the folder already exists, so repeating it on
            ' every write is harmless.
            Directory.CreateDirectory(wDir)
            ' The time carries milliseconds so that close calls stay in order, while the file name
            ' below takes only the date, giving one file per local day.
            Dim wLine As String = Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " " & pMsg & Environment.NewLine
            ' 複数のプロセスが同じファイルに書くことがあるので、共有を許して追記する。
            Using wStream As New FileStream(Path.Combine(wDir, Now.ToString("yyyyMMdd") & ".log"), FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
                ' Encoding.UTF8.GetBytes emits no byte-order mark, so appended chunks join into
                ' one plain UTF-8 file.
                Dim wBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(wLine)
                wStream.Write(wBytes, 0, wBytes.Length)
            End Using
        Catch
            ' ログが書けなくても処理は続ける。
        End Try
    End Sub

End Class
