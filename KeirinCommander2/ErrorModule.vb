' Shows an exception's message in an OK dialog with an error icon.
Imports KeirinCom

Module ErrorModule

    Public Sub ExceptionProcess(pEx As Exception)

        'エラーメッセージ表示
        TopMostBox.Show(pEx.Message, mKeirinInvestorPE.APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

End Module
