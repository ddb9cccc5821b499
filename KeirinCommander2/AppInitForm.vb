''' <summary>
''' Startup form that checks the license as soon as it is shown. If the check passes, it goes
''' straight to the main screen. If not, it reveals the user ID and serial inputs so the user can
''' authenticate by hand. Either success path runs StartMain, which prepares the database, confirms
''' today's venues, opens MainForm and hides this form. This form then stays alive until MainForm
''' closes. A failed manual authentication, or any exception, closes this form.
''' </summary>
Friend Class AppInitForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' コンストラクタ（起動フォーム）
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Icon = My.Resources.softicon
        Me.Text = APP_TITLE
        ' The inputs stay hidden until the Shown handler finds the license check has failed.
        ShowLicenseInput(False)
    End Sub

    Private Sub ShowLicenseInput(ByVal pShow As Boolean)
        Me.LblUserId.Visible = pShow
        Me.TxtUserId.Visible = pShow
        Me.LblSerial.Visible = pShow
        Me.TxtSerial.Visible = pShow
        Me.BtnAuth.Visible = pShow
        If pShow Then Me.LblMsg.Text = "ユーザーIDとシリアルNo.を入力して認証してください。"
    End Sub

    ''' <summary>
    ''' ライセンス確認。認証できなければユーザーIDとシリアルNo.の入力を求める
    ''' </summary>
    Private Sub AppInitForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Pending messages are processed so the form paints before the license check runs.
            Application.DoEvents()
            If mKeirinInvestorPE.GetUserInfo(Me) Then
                StartMain()
            Else
                If LicenseFailureMessage <> "" Then
                    MessageBox.Show(Me, LicenseFailureMessage, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                ShowLicenseInput(True)
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
            Me.Close()
        End Try
    End Sub

    Private Sub BtnAuth_Click(sender As Object, e As EventArgs) Handles BtnAuth.Click
        Try
            ' Blank or whitespace-only entries are rejected before any authentication call, and
            ' only the trimmed values are sent.
            If Trim(Me.TxtUserId.Text) = "" OrElse Trim(Me.TxtSerial.Text) = "" Then
                MessageBox.Show(Me, "ユーザーIDとシリアルNo.を入力してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The button is disabled to block a second click during authentication.
            Me.BtnAuth.Enabled = False
            If mKeirinInvestorPE.AuthenticateCommander(Trim(Me.TxtUserId.Text), Trim(Me.TxtSerial.Text), True) Then
                ShowLicenseInput(False)
                StartMain()
            Else
                ' 認証できなければプログラムを終了する
                MessageBox.Show(Me, If(LicenseFailureMessage <> "", LicenseFailureMessage, "認証できませんでした。"), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            ' This runs on every path, including Exit Sub and after Close.
            Me.BtnAuth.Enabled = True
        End Try
    End Sub

    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles BtnEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 認証後：データベース準備、本日の開催取得、メイン画面表示。メイン画面を閉じるとプログラムを終了する
    ''' </summary>
    Private Sub StartMain()
        Try
            ' Disabling End stops the user from closing the form partway through preparation.
            Me.BtnEnd.Enabled = False
            Me.LblMsg.Text = "データを準備しています・・・"
            ' The label is repainted now because the database work below runs on this thread.
            Me.LblMsg.Refresh()
            DBManager.CheckCreateTable()
            ' The date is taken once and passed to both the venue check and MainForm, so both use
            ' the same eight-digit day.
            Dim kaisaibi As String = Now.ToString("yyyyMMdd")
            DBAccess.ConfirmKaisaijyo(kaisaibi, Me)
            Dim f As New MainForm(kaisaibi)
            ' この画面がアプリケーションのメインフォームなので、閉じるとプログラムが終了する
            AddHandler f.FormClosed, Sub(s, a) Me.Close()
            f.Show()
            ' The form is hidden rather than closed, so the program keeps running until the
            ' handler above closes it.
            Me.Hide()
        Catch ex As Exception
            ExceptionProcess(ex)
            Me.Close()
        End Try
    End Sub
End Class
