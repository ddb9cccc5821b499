' Runs two independent handlers at application startup. One copies user registration values from
' the RegistryCom store into the RegistryUserCom store, guarded by a migration flag. The other
' warns when the program was started straight from the ClickOnce install folder instead of through
' ClickOnce, and it swallows any error so startup goes on.
Imports System.Data.SQLite
Imports KeirinCommander2.TopMostBox

Namespace My
Partial Friend Class MyApplication

    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        ' ユーザー登録情報
        'バージョンアップによる設定値移行（フラグ“０”は未処理、”１”は処理済み）
        If (mKeirinInvestorPE.RegistryUserCom.GetCurrentUserRegistry("migration", "6.0.0.26", "0") = "0") Then
            'メアドが設定済みならば、ユーザー情報設定をコピーする
            Dim strMailAddress As String = mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_SECURITY_SUBKEY, "MailAddress", "")
            If (strMailAddress <> "") Then
                mKeirinInvestorPE.RegistryUserCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_SECURITY_SUBKEY, "MailAddress", mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_SECURITY_SUBKEY, "MailAddress", ""))
                mKeirinInvestorPE.RegistryUserCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_SECURITY_SUBKEY, "UserName", mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_SECURITY_SUBKEY, "UserName", ""))
                mKeirinInvestorPE.RegistryUserCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_SECURITY_SUBKEY, "RiyoStatus", mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_SECURITY_SUBKEY, "RiyoStatus", ""))
                mKeirinInvestorPE.RegistryUserCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_SECURITY_SUBKEY, "YukoKigen", mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_SECURITY_SUBKEY, "YukoKigen", ""))
                mKeirinInvestorPE.RegistryUserCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_SECURITY_SUBKEY, "UserKbn", mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_SECURITY_SUBKEY, "UserKbn", ""))
                ' The flag is set only after all five values are written, so an exception partway
                ' through leaves it at "0" and the copy is retried next launch.
                mKeirinInvestorPE.RegistryUserCom.SaveCurrentUserRegistry("migration", "6.0.0.26", "1")
            End If
        End If
    End Sub

    Private Sub ClickOnceKidoCheck_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        Try
            ' 要件: タスクバーピン留めだと新バージョンを読み込んでくれない。その対応

            If System.AppDomain.CurrentDomain.ActivationContext IsNot Nothing Then
                ' ClickOnce 正常起動
                Return
            End If

            ' A non-null ActivationContext means ClickOnce launched the app, so reaching this line
            ' means the exe was run directly.
            Dim exePath As String = System.Windows.Forms.Application.ExecutablePath

            ' For example, a path under the per-user ClickOnce store containing \apps\2.0\ in any
            ' letter case matches and falls through to the warning, while a build output folder
            ' returns silently.
            If exePath.IndexOf("\Apps\2.0\", StringComparison.OrdinalIgnoreCase) < 0 Then
                ' インストール (\Apps\2.0\)配下だけ対象。それ以外なら何もしない
                Return
            End If

            MessageBox.Show("いまの起動のしかたでは、ソフトが新しい版に更新されません。" & vbCr & vbCr &
                            "タスクバーにピン留めしたアイコンから起動すると、このようになることがあります。" & vbCr &
                            "ピン留めを外して、スタートメニュー（またはデスクトップ）のアイコンから起動してください。" & vbCr & vbCr &
                            "タスクバーから起動したいときは、スタートメニューのソフト名を右クリックして" & vbCr &
                            "「タスクバーにピン留めする」を選び直してください。",
                            My.Application.Info.Title,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)

        Catch
            ' 通知処理失敗はアプリ起動を阻害しない
        End Try
    End Sub

End Class

End Namespace
