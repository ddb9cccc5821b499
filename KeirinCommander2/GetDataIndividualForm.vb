''' <summary>
''' Fetches the latest data for one race, given by date, venue number, race number and an encoded
''' parameter. It runs DBAccess.GetSaishin on a single background thread while the form keeps
''' pumping messages, and closes itself when the thread ends.
''' </summary>
Friend Class GetDataIndividualForm

    Private _Kaisaibi As String
    Private _KaijyoNo As String
    Private _RaceNo As String
    Private _EncPrmR As String

    Public Sub New(pKaisaibi As String, pKaijyoNo As String, pRaceNo As String, pEncPrmR As String)
        InitializeComponent()
        _Kaisaibi = pKaisaibi
        _KaijyoNo = pKaijyoNo
        _RaceNo = pRaceNo
        _EncPrmR = pEncPrmR
    End Sub

    Private Sub GetDataIndividualForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try

            LblMsg.Text = "最新データ取得中・・・"
            Call System.Windows.Forms.Application.DoEvents()

            Dim th As System.Threading.Thread
            th = New System.Threading.Thread(AddressOf ThreadSaishin)
            th.SetApartmentState(System.Threading.ApartmentState.STA)
            th.IsBackground = True
            th.Start()

            ' Polls without sleeping, pumping messages until the worker thread exits.
            While True
                If th.IsAlive = False Then Exit While
                Call System.Windows.Forms.Application.DoEvents()
            End While

        Catch ex As Exception
            Call ExceptionProcess(ex)
        Finally
            ' Closing in Finally means the form closes after success and after an error alike.
            Close()
        End Try
    End Sub

    ''' <summary>
    ''' Exceptions here are raised on the worker thread, so they are handled locally rather than by
    ''' the Shown handler.
    ''' </summary>
    Private Sub ThreadSaishin()
        Try
            DBAccess.GetSaishin(_Kaisaibi, _KaijyoNo, _RaceNo, _EncPrmR)

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try

    End Sub

End Class
