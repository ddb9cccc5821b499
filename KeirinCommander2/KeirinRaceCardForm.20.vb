' Part of the race card form. It declares delegate types with zero, one integer or three string
' parameters. One button opens a live-video web page for the current venue number _KaijyoNo in the
' default browser. A click on the top-left cell of the race info grid sends KeirinWeb to that
' venue's guide page. RaceInfoStruct keeps per-race data such as number, name, cancellation flag,
' voting deadline and trifecta and trio results as strings. The deadline is also kept as a
' DateTime alongside its display text.
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Command
Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

    '------------------------------
    'デリゲート宣言
    '------------------------------
    Public Delegate Sub Delegate0()
    Public Delegate Sub Delegate1(ByVal pPar1 As Integer)
    Public Delegate Sub Delegate3(ByVal pPar1 As String, ByVal pPar2 As String, ByVal pPar3 As String)

    Private Sub BtnLive2_Click(sender As Object, e As EventArgs) Handles BtnLive2.Click
        Try
            ' Process.Start hands the address to the shell, so the page opens in the default
            ' browser. A failure is shown in a message box instead of going to ExceptionProcess.
            System.Diagnostics.Process.Start("https://www.oddspark.com/keirin/auth-yosou/movie/" & _KaijyoNo & "/")
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub C1FlexGridRaceInfo1_MouseClick(sender As Object, e As MouseEventArgs) Handles C1FlexGridRaceInfo1.MouseClick
        Try
            '行位置取得
            Dim RowIndex As Integer = C1FlexGridRaceInfo1.MouseRow
            Dim ColIndex As Integer = C1FlexGridRaceInfo1.MouseCol

            ' Only the cell at row 0 and column 0 reacts; clicks on any other cell do nothing.
            If ColIndex = 0 AndAlso RowIndex = 0 Then
                ' The venue number is passed as the jocd query value, and the page is shown
                ' through KeirinWeb rather than an external browser.
                Dim url As String = "http://keirin.jp/pc/jyoguide?jocd=" & _KaijyoNo
                KeirinWeb.WebNavigate(url)
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' レース情報格納構造体
    ''' </summary>
    Private Structure RaceInfoStruct
        ''' <summary>レース番号</summary>
        Public raceNo As String
        ''' <summary>レース名</summary>
        Public raceName As String
        ''' <summary>中止フラグ</summary>
        Public chushiFlg As String
        ''' <summary>電話投票締切時刻</summary>
        Public denwaShimekiri As String
        ''' <summary>電話投票締切時刻・日付型</summary>
        Public denwaShimekiriDateTime As DateTime
        ''' <summary>電話投票締切表示文字列</summary>
        Public denwaShimekiriMoji As String
        ''' <summary>三連単買目</summary>
        Public kekka3Kaime As String
        ''' <summary>三連単払戻し金</summary>
        Public kekka3Haraimodoshi As String
        ''' <summary>三連単番手</summary>
        Public kekka3Ninki As String
        ''' <summary>三連複買目</summary>
        Public kekka6Kaime As String
        ''' <summary>三連複払戻し金</summary>
        Public kekka6Haraimodoshi As String
        ''' <summary>三連複番手</summary>
        Public kekka6Ninki As String
        ''' <summary>返還選手数</summary>
        Public henkanMoji As String
    End Structure


End Class
