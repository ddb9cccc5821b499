''' <summary>
''' A deposit form: it shows the amount and mail preference stored in the registry, then checks the
''' amount entered. It reads the betting-site login for the configured slot, saves the settings and
''' hands everything to KeirinBet.NyukinShori. Controls stay disabled while a request runs. Every
''' exit, including early validation exits, passes through Finally, which re-enables them.
''' </summary>
Friend Class NyukinForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        MyBase.new()
        InitializeComponent()
        Me.Icon = My.Resources.softicon

        ' When no saved amount exists, the box starts at 10000.
        Me.TxtNyukin.Text = RegistryCom.GetCurrentUserRegistry(REG_NYUKIN_SUBKEY, "Nyukin", "10000")

        ' Only a stored "1" selects Yes; any other stored value selects No.
        If RegistryCom.GetCurrentUserRegistry(REG_NYUKIN_SUBKEY, "NyukinMail", "1") = "1" Then
            Me.RdoNyukinMailYes.Checked = True
        Else
            Me.RdoNyukinMailNo.Checked = True
        End If
    End Sub


    Private Sub ButtonState(ByVal pbEnable As Boolean)
        Me.TxtNyukin.Enabled = pbEnable
        Me.RdoNyukinMailYes.Enabled = pbEnable
        Me.RdoNyukinMailNo.Enabled = pbEnable
        Me.BtnNyukin.Enabled = pbEnable
        Me.BtnClose.Enabled = pbEnable
    End Sub

    Private Sub BtnNyukin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnNyukin.Click
        Try
            Call Me.ButtonState(False)

            Dim lngNyukinYen As Integer
            Dim strNyusankin As String
            Dim strLoginNo As String
            Dim loginInfo As KeirinCom.KeirinBet.LoginInfoStruct

            ' Full-width digits are turned into half-width ones before the numeric check, so
            ' "１０００" becomes "1000".
            Me.TxtNyukin.Text = StrConv(Me.TxtNyukin.Text, vbNarrow)
            If Not IsNumeric(Me.TxtNyukin.Text) Then
                Me.TxtNyukin.Enabled = True
                Me.TxtNyukin.Focus()
                MessageBox.Show(Me, "金額が不正です。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Accepts amounts from 100 through 9,990,000 inclusive; 50 or 10,000,000 is rejected
            ' here.
            If CInt(Me.TxtNyukin.Text) < 100 Or CInt(Me.TxtNyukin.Text) > 9990000 Then
                Me.TxtNyukin.Enabled = True
                Me.TxtNyukin.Focus()
                MessageBox.Show(Me, "入金指示金額(半角数字)は100円～9,990,000円" & vbCr & "の範囲で指定してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '===入金額チェック==========================================================
            If (CInt(Me.TxtNyukin.Text) Mod 100) <> 0 Then
                Me.TxtNyukin.Enabled = True
                Me.TxtNyukin.Focus()
                MessageBox.Show(Me, "入金指示金額は100円単位で指定してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
                lngNyukinYen = CInt(Me.TxtNyukin.Text)
            End If
            '===================================================================

            strLoginNo = "1"     'とりあえず1固定

            ' A LoginInfo value of "1", "2" or "3" picks the suffix for the LoginId, Password and
            ' AnsyoNo keys; any other value keeps "1".
            If (RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "1") Then 'ログイン情報設定画面から
                strLoginNo = "1"
            ElseIf (RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "2") Then   'メインログインを使用
                strLoginNo = "2"
            ElseIf (RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "3") Then   'サブログインを使用
                strLoginNo = "3"
            End If

            loginInfo.id = RegistryCom.GetCurrentUserProtectedRegistry(REG_LOGIN_SUBKEY, "LoginId" & strLoginNo, "")
            loginInfo.pwd = RegistryCom.GetCurrentUserProtectedRegistry(REG_LOGIN_SUBKEY, "Password" & strLoginNo, "")
            loginInfo.an = RegistryCom.GetCurrentUserProtectedRegistry(REG_LOGIN_SUBKEY, "AnsyoNo" & strLoginNo, "")

            ' If any credential is blank or only spaces, the request stops here, and Finally
            ' re-enables the controls.
            If Trim(loginInfo.id) = "" OrElse Trim(loginInfo.pwd) = "" OrElse Trim(loginInfo.an) = "" Then
                MessageBox.Show(Me, "投票サイトのログイン情報が設定されていません。" & vbCr & vbCr & "メイン画面の［ログイン設定］で設定してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            strNyusankin = "1"

            ' "1" means Yes and "0" means No; the same string is both saved and sent with the
            ' request.
            If Me.RdoNyukinMailYes.Checked = True Then
                strNyusankin = "1"
            Else
                strNyusankin = "0"

            End If

            ' Settings are saved only after every check passes and before the request, so they
            ' persist even if NyukinShori throws.
            RegistryCom.SaveCurrentUserRegistry(REG_NYUKIN_SUBKEY, "NyukinMail", strNyusankin)  'レジストリに保存
            RegistryCom.SaveCurrentUserRegistry(REG_NYUKIN_SUBKEY, "Nyukin", Trim(Me.TxtNyukin.Text))

            KeirinBet.NyukinShori(APP_TITLE, APP_NAME, loginInfo, lngNyukinYen, strNyusankin, "1", Me, 0)
        Catch ex As Exception
            ' Exceptions are handed to ErrorModule.ExceptionProcess and not rethrown, so the form
            ' stays open with its controls re-enabled.
            ErrorModule.ExceptionProcess(ex)
        Finally
            Call Me.ButtonState(True)
        End Try
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
End Class
