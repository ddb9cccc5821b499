''' <summary>
''' Button1's click builds a KeirinJPDataAccess and requests bangumi data for a fixed date, passing
''' this form.
''' </summary>
Public Class TestForm

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim dataAccess As New KeirinJPDataAccess("Test")
        dataAccess.GetBangumiData("20240529", Me)
    End Sub
End Class
