''' <summary>
''' Dialog that edits two on/off sound settings stored as "1" or "0" under the current user's
''' registry. OK writes both values and then closes with DialogResult.OK.
''' </summary>
Friend Class EnvSetForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Icon = My.Resources.softicon
        Me.DialogResult = System.Windows.Forms.DialogResult.No

        ' 出走表画面が締切前の音の有無を読む値 (KeirinRaceCardForm.ReadRaceInfo)
        Me.ChkTimeAlertSound2.Checked = (RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound2", "0") = "1")
        ' Only a stored "1" ticks the box, and a missing value falls back to "0".
        Me.ChkTimeAlertSound1.Checked = (RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound1", "0") = "1")
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Try
            ' The values are written in the "1"/"0" form that the constructor reads back.
            RegistryCom.SaveCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound2", If(Me.ChkTimeAlertSound2.Checked, "1", "0"))
            RegistryCom.SaveCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound1", If(Me.ChkTimeAlertSound1.Checked, "1", "0"))
            ' If either write throws, this line is skipped and the form stays open.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
End Class
