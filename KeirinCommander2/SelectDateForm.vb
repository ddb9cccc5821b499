''' <summary>
''' Date picker dialog. The constructor preselects the given yyyyMMdd date, or today when conversion
''' throws, and GetDate returns the choice in the same format. DialogResult starts as No, and only
''' OK changes it, so callers can tell a confirmed date from a closed window.
''' </summary>
Friend Class SelectDateForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="pKaisaibi">開催日(yyyyMMdd)。空や不正な値のときは今日を選択する</param>
    Public Sub New(ByVal pKaisaibi As String)
        MyBase.New()
        InitializeComponent()
        Me.Icon = My.Resources.softicon
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        Try
            Me.MonthCalendar1.SetDate(DateTimeCom.GetYYYYMMDDToDate(pKaisaibi))
        Catch
            Me.MonthCalendar1.SetDate(Today)
        End Try
    End Sub

    ''' <summary>
    ''' 選択した開催日(yyyyMMdd)
    ''' </summary>
    Public Function GetDate() As String
        ' SelectionStart is read, so when a range of days is selected only its first day is
        ' returned.
        Return Me.MonthCalendar1.SelectionStart.ToString("yyyyMMdd")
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
