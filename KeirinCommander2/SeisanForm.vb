''' <summary>
''' Runs settlement on the betting site. The settlement-mail choice is loaded from the current
''' user's registry when the form opens and written back before each run. The click handler disables
''' every input while it works and checks the login info chosen on the login settings form. It then
''' passes that login info and the mail flag to KeirinBet.SeisanShori.
''' </summary>
Friend Class SeisanForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Icon = My.Resources.softicon

        ' Any stored value other than "1" selects no mail.
        If RegistryCom.GetCurrentUserRegistry(REG_SEISAN_SUBKEY, "SeisanMail", "1") = "1" Then
            Me.RdoSeisanMailYes.Checked = True
        Else
            Me.RdoSeisanMailNo.Checked = True
        End If
    End Sub

    Private Sub ButtonState(ByVal pbEnable As Boolean)
        Me.RdoSeisanMailYes.Enabled = pbEnable
        Me.RdoSeisanMailNo.Enabled = pbEnable
        Me.BtnSeisan.Enabled = pbEnable
        Me.BtnClose.Enabled = pbEnable
    End Sub

    Private Sub BtnSeisan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSeisan.Click
        Try
            ' Controls are re-enabled in Finally, which also runs after the early exit below when
            ' login info is missing.
            Call Me.ButtonState(False)

            ' ログイン設定画面で選んだログイン情報
            Dim loginInfo As KeirinCom.KeirinBet.LoginInfoStruct = LoginSetForm.GetLoginInfo()
            ' A blank or whitespace-only id, pwd or an stops the run before the mail choice is
            ' saved.
            If Trim(loginInfo.id) = "" OrElse Trim(loginInfo.pwd) = "" OrElse Trim(loginInfo.an) = "" Then
                MessageBox.Show(Me, "投票サイトのログイン情報が設定されていません。" & vbCr & vbCr & "メイン画面の［ログイン設定］で設定してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The flag is "1" for mail and "0" for none, matching the "1" test the constructor
            ' uses when reading it back.
            Dim strMail As String = If(Me.RdoSeisanMailYes.Checked, "1", "0")
            RegistryCom.SaveCurrentUserRegistry(REG_SEISAN_SUBKEY, "SeisanMail", strMail)  'レジストリに保存

            KeirinBet.SeisanShori(APP_TITLE, APP_NAME, loginInfo, strMail, Me, 0)
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        Finally
            Call Me.ButtonState(True)
        End Try
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
End Class
