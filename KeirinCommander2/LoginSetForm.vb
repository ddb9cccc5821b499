Option Strict Off
Option Explicit On
Friend Class LoginSetForm

	Private FR_COLOR_CHK_ON As System.Drawing.Color = System.Drawing.SystemColors.Highlight
	Private FR_COLOR_CHK_OFF As System.Drawing.Color = System.Drawing.SystemColors.ControlText
	
	Public Sub New()
		InitializeComponent()		
		Try
			Me.Icon = My.Resources.softicon
            If mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Dsp", "1") = "1" Then
                Me.RdoDsp1.Checked = True
            ElseIf mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Dsp", "1") = "2" Then
                Me.RdoDsp2.Checked = True
            End If


            If mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginInfo", "1") = "1" Then
                Me.RdoLoginInfo1.Checked = True
            ElseIf mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginInfo", "1") = "2" Then
                Me.RdoLoginInfo2.Checked = True
            ElseIf mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginInfo", "1") = "3" Then
                Me.RdoLoginInfo3.Checked = True
            End If

            Me.TxtBiko1.Text = mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Biko1", "")
            Me.TxtLoginId1.Text = mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginId1", "")
            Me.TxtPassword1.Text = mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Password1", "")
            Me.TxtAnsyoNo1.Text = mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "AnsyoNo1", "")

            Me.TxtBiko2.Text = mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Biko2", "")
            Me.TxtLoginId2.Text = mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginId2", "")
            Me.TxtPassword2.Text = mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Password2", "")
            Me.TxtAnsyoNo2.Text = mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "AnsyoNo2", "")

            Me.TxtBiko3.Text = mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Biko3", "")
            Me.TxtLoginId3.Text = mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginId3", "")
            Me.TxtPassword3.Text = mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Password3", "")
            Me.TxtAnsyoNo3.Text = mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "AnsyoNo3", "")
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)

        End Try
    End Sub

    Private Sub BtnSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnSet.Click
        Try

            If Me.RdoDsp1.Checked Then
                mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Dsp", "1")
            ElseIf Me.RdoDsp2.Checked Then
                mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Dsp", "2")
            End If

            If Me.RdoLoginInfo1.Checked Then
                mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginInfo", "1")
            ElseIf Me.RdoLoginInfo2.Checked Then
                mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginInfo", "2")
            ElseIf Me.RdoLoginInfo3.Checked Then
                mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginInfo", "3")
            End If


            mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Biko1", Trim(Me.TxtBiko1.Text))
            mKeirinInvestorPE.RegistryCom.SaveCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginId1", Trim(Me.TxtLoginId1.Text))
            mKeirinInvestorPE.RegistryCom.SaveCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Password1", Trim(Me.TxtPassword1.Text))
            mKeirinInvestorPE.RegistryCom.SaveCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "AnsyoNo1", Trim(Me.TxtAnsyoNo1.Text))

            mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Biko2", Trim(Me.TxtBiko2.Text))
            mKeirinInvestorPE.RegistryCom.SaveCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginId2", Trim(Me.TxtLoginId2.Text))
            mKeirinInvestorPE.RegistryCom.SaveCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Password2", Trim(Me.TxtPassword2.Text))
            mKeirinInvestorPE.RegistryCom.SaveCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "AnsyoNo2", Trim(Me.TxtAnsyoNo2.Text))

            mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Biko3", Trim(Me.TxtBiko3.Text))
            mKeirinInvestorPE.RegistryCom.SaveCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginId3", Trim(Me.TxtLoginId3.Text))
            mKeirinInvestorPE.RegistryCom.SaveCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Password3", Trim(Me.TxtPassword3.Text))
            mKeirinInvestorPE.RegistryCom.SaveCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "AnsyoNo3", Trim(Me.TxtAnsyoNo3.Text))

            Me.Close()
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)

        End Try
    End Sub

    ''' <summary>
    ''' 変更状況チェック
    ''' </summary>
    ''' <returns>True:差異あり False:差異無し</returns>
    ''' <remarks></remarks>
    Private Function HenkoAri() As Boolean
        Dim loginInfoSt As String
        If Me.RdoLoginInfo2.Checked Then
            loginInfoSt = "2"
        ElseIf Me.RdoLoginInfo3.Checked Then
            loginInfoSt = "3"
        Else
            loginInfoSt = "1"
        End If
        HenkoAri = mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginInfo", "1") <> loginInfoSt

        Dim txtLgnId() As TextBox = {Me.TxtLoginId1, Me.TxtLoginId2, Me.TxtLoginId3}
        Dim txtPassword() As TextBox = {Me.TxtPassword1, Me.TxtPassword2, Me.TxtPassword3}
        Dim txtAnsyoNo() As TextBox = {Me.TxtAnsyoNo1, Me.TxtAnsyoNo2, Me.TxtAnsyoNo3}
        Dim txtBiko() As TextBox = {Me.TxtBiko1, Me.TxtBiko2, Me.TxtBiko3}
        For i As Integer = 1 To 3
            Dim num As String = i.ToString
            If Not (mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginId" & num, "") = Trim(txtLgnId(i - 1).Text) AndAlso
                    mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Password" & num, "") = Trim(txtPassword(i - 1).Text) AndAlso
                    mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "AnsyoNo" & num, "") = Trim(txtAnsyoNo(i - 1).Text)) OrElse
                    mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Biko" & num, "") <> Trim(txtBiko(i - 1).Text) Then
                HenkoAri = True
            End If

        Next
    End Function

    Private Sub BtnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnClose.Click
        Try
            If HenkoAri Then
                If MessageBox.Show(Me, "変更を保存せずに閉じますか？", mKeirinInvestorPE.APP_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If
            Me.Close()
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub RdoDsp1_CheckedChanged(sender As Object, e As EventArgs) Handles RdoDsp1.CheckedChanged
        If Me.RdoDsp1.Checked Then
            Me.RdoDsp1.ForeColor = FR_COLOR_CHK_ON

            TxtLoginId1.PasswordChar = ""
            TxtPassword1.PasswordChar = ""
            TxtAnsyoNo1.PasswordChar = ""

            TxtLoginId2.PasswordChar = ""
            TxtPassword2.PasswordChar = ""
            TxtAnsyoNo2.PasswordChar = ""

            TxtLoginId3.PasswordChar = ""
            TxtPassword3.PasswordChar = ""
            TxtAnsyoNo3.PasswordChar = ""
        Else
            Me.RdoDsp1.ForeColor = FR_COLOR_CHK_OFF
        End If
    End Sub

    Private Sub RdoDsp2_CheckedChanged(sender As Object, e As EventArgs) Handles RdoDsp2.CheckedChanged
        If Me.RdoDsp2.Checked Then
            Me.RdoDsp2.ForeColor = FR_COLOR_CHK_ON

            TxtLoginId1.PasswordChar = "*"c
            TxtPassword1.PasswordChar = "*"c
            TxtAnsyoNo1.PasswordChar = "*"c

            TxtLoginId2.PasswordChar = "*"c
            TxtPassword2.PasswordChar = "*"c
            TxtAnsyoNo2.PasswordChar = "*"c

            TxtLoginId3.PasswordChar = "*"c
            TxtPassword3.PasswordChar = "*"c
            TxtAnsyoNo3.PasswordChar = "*"c
        Else
            Me.RdoDsp2.ForeColor = FR_COLOR_CHK_OFF
        End If
    End Sub

    Private Sub RdoLoginInfo1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoLoginInfo1.CheckedChanged
        Try

            If Me.RdoLoginInfo1.Checked Then
                Me.RdoLoginInfo1.ForeColor = FR_COLOR_CHK_ON
                Me.GroupBox1.Enabled = True
                Me.TxtBiko1.Enabled = True
            Else
                Me.RdoLoginInfo1.ForeColor = FR_COLOR_CHK_OFF
                Me.GroupBox1.Enabled = False
                Me.TxtBiko1.Enabled = False
            End If
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub RdoLoginInfo2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoLoginInfo2.CheckedChanged
        Try

            If Me.RdoLoginInfo2.Checked Then
                Me.RdoLoginInfo2.ForeColor = FR_COLOR_CHK_ON
                Me.GroupBox2.Enabled = True
                Me.TxtBiko2.Enabled = True
            Else
                Me.RdoLoginInfo2.ForeColor = FR_COLOR_CHK_OFF
                Me.GroupBox2.Enabled = False
                Me.TxtBiko2.Enabled = False
            End If
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub RdoLoginInfo3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoLoginInfo3.CheckedChanged
        Try

            If Me.RdoLoginInfo3.Checked Then
                Me.RdoLoginInfo3.ForeColor = FR_COLOR_CHK_ON
                Me.GroupBox3.Enabled = True
                Me.TxtBiko3.Enabled = True
            Else
                Me.RdoLoginInfo3.ForeColor = FR_COLOR_CHK_OFF
                Me.GroupBox3.Enabled = False
                Me.TxtBiko3.Enabled = False
            End If
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

    Public Function GetLoginInfo() As KeirinCom.KeirinBet.LoginInfoStruct
        GetLoginInfo = New KeirinCom.KeirinBet.LoginInfoStruct
        Try
            Dim no As String = "1"
            If mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginInfo", "1") = "1" Then
                no = "1"
            ElseIf mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginInfo", "1") = "2" Then
                no = "2"
            ElseIf mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginInfo", "1") = "3" Then
                no = "3"
            End If
            GetLoginInfo.id = mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "LoginId" & no, "")
            GetLoginInfo.pwd = mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "Password" & no, "")
            GetLoginInfo.an = mKeirinInvestorPE.RegistryCom.GetCurrentUserProtectedRegistry(mKeirinInvestorPE.REG_LOGIN_SUBKEY, "AnsyoNo" & no, "")
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Function

End Class
