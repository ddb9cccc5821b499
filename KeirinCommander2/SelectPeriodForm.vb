''' <summary>
''' Dialog for picking a date range. Two pickers are filled from yyyyMMdd strings and read back in
''' that format through GetDateFrom and GetDateTo. DialogResult is preset to No, and only the OK
''' button sets it to OK.
''' </summary>
Friend Class SelectPeriodForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="pDateFrom">期間の開始日(yyyyMMdd)</param>
    ''' <param name="pDateTo">期間の終了日(yyyyMMdd)</param>
    Public Sub New(ByVal pDateFrom As String, ByVal pDateTo As String)
        MyBase.New()
        InitializeComponent()
        Me.Icon = My.Resources.softicon
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        ' Each bound is converted separately, so one bad value falls back to today while the other
        ' keeps its date.
        Me.DateTimePickerFrom.Value = ToDate(pDateFrom)
        Me.DateTimePickerTo.Value = ToDate(pDateTo)
    End Sub

    ' 空や不正な値のときは今日
    Private Function ToDate(ByVal pDate As String) As Date
        ' Any exception from the conversion, such as one from an empty or malformed string, yields
        ' today instead of reaching the caller.
        Try
            Return DateTimeCom.GetYYYYMMDDToDate(pDate)
        Catch
            Return Today
        End Try
    End Function

    Public Function GetDateFrom() As String
        Return Me.DateTimePickerFrom.Value.ToString("yyyyMMdd")
    End Function

    Public Function GetDateTo() As String
        Return Me.DateTimePickerTo.Value.ToString("yyyyMMdd")
    End Function

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.No
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
End Class
