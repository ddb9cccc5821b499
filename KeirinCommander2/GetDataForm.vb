''' <summary>
''' Shows a progress dialog that fetches the latest data for every race held on one date. When the
''' form is shown, ShoriStart reads that date's races from the RaceInfo table. It then hands each
''' race to DBAccess.GetSaishin on a pool of up to eight background threads. While it waits, the UI
''' thread keeps pumping messages and updates the progress bar and labels. It reports the shared
''' failure count after all threads finish, and the Shown handler closes the form whatever the
''' outcome.
''' </summary>
Friend Class GetDataForm
    Private _Kaisaibi As String

    Public Sub New(pKaisaibi As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _Kaisaibi = pKaisaibi
        ' Builds the caption from the date string, taking characters 1-4 as the year, 5-6 as the
        ' month and 7-8 as the day, so an eight-digit yyyyMMdd value becomes the year 年, the month
        ' 月 and the day 日.
        Me.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日"
    End Sub

    ''' <summary>
    ''' Timeout and web errors only show their message, and any other error goes to
    ''' ExceptionProcess; the Finally block closes the dialog in every case.
    ''' </summary>
    Private Sub GetDataForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            System.Windows.Forms.Application.DoEvents()
            ShoriStart()

        Catch exc As System.TimeoutException
            MessageBox.Show(exc.Message, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch exc As System.Net.WebException
            MessageBox.Show(exc.Message, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch exc As System.Exception
            Call ExceptionProcess(exc)
        Finally
            Me.Close()
        End Try
    End Sub

    Private Sub ShoriStart()
        Try

            Dim DUMMY_zen As String

            Const THREAD_MAX As Integer = 8
            ' Only slots 1 to THREAD_MAX are used, so eight worker threads can run at once.
            Dim th(THREAD_MAX) As System.Threading.Thread

            Dim sShoriInfo(0) As ShoriInfoStruct
            Dim sql As String
            Dim i As Integer
            Dim nowDateTime As String
            Dim temp As String
            Dim sDenwashimekiri As String

            nowDateTime = Now.ToString("yyyyMMddHHmm")
            temp = Mid(nowDateTime, 9, 4)
            sDenwashimekiri = Mid(nowDateTime, 1, 8)

            sql = ""
            ' Ordering by denwashimekiri ascending means races are dispatched in that order.
            sql = "SELECT * from RaceInfo WHERE kaisaibi=@kaisaibi" & " ORDER BY denwashimekiri ASC"

            Dim j As Integer = 0
            Using cn = DBManager.GetConnectDB()
                Using da = New SQLite.SQLiteDataAdapter(sql.ToString, cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                    Using dt = New DataTable
                        da.Fill(dt)
                        ' Entries are filled from index 1 upward, so index 0 stays empty and
                        ' UBound equals the row count; with no rows the dispatch loop below does
                        ' not run.
                        ReDim Preserve sShoriInfo(dt.Rows.Count)
                        For i = 0 To dt.Rows.Count - 1
                            j = j + 1
                            With sShoriInfo(j)
                                .kaisaibi = _Kaisaibi
                                .kaijyoNo = TypeChangeCom.DBNull2Str(dt.Rows(i).Item("kaijyoNo"))
                                .raceNo = TypeChangeCom.DBNull2Str(dt.Rows(i).Item("raceNo"))
                                .encPrmR = TypeChangeCom.DBNull2Str(dt.Rows(i).Item("encPrmR"))
                            End With
                        Next i
                    End Using
                End Using
            End Using

            ProgressBar1.Minimum = 0
            ' With 10 races, UBound is 10 and Maximum is 11, so the bar and the percentage label
            ' reach 100 only through the explicit set after the wait.
            ProgressBar1.Maximum = UBound(sShoriInfo) + 1
            ProgressBar1.Value = 0
            ' The failure counter is reset here so the count reported at the end covers only this
            ' run.
            DBAccess.GetSaishinTsushinErrCnt = 0

            For i = 1 To THREAD_MAX
                ' These threads are never started, so IsAlive is False and every slot counts as
                ' free on the first pass.
                th(i) = New System.Threading.Thread(AddressOf GetSaishinTH)
            Next
            'threadの起動
            For i = 1 To UBound(sShoriInfo)

                DUMMY_zen = "0"

                ' Scans the slots for one whose thread has finished and starts the race there. If
                ' all eight are busy, it sleeps 100 ms and pumps messages before scanning again,
                ' which keeps the window responsive.
                While DUMMY_zen = "0"
                    For j = 1 To THREAD_MAX
                        If th(j).IsAlive = False Then
                            th(j) = New System.Threading.Thread(AddressOf GetSaishinTH)
                            th(j).SetApartmentState(System.Threading.ApartmentState.STA)
                            th(j).IsBackground = True
                            ' The structure is boxed when passed as the thread argument, so each
                            ' worker receives its own copy of the race fields.
                            th(j).Start(sShoriInfo(i))
                            ProgressBar1.Value = i
                            ProgressBar1.Refresh()
                            LblMsg1.Text = KeirinInfo.GetKaijyoCompactName(sShoriInfo(i).kaijyoNo) & " " & sShoriInfo(i).raceNo & "R"
                            ' Fix truncates, so race 3 of 10 shows Fix(300 / 11) = 27%.
                            LblMsg2.Text = Fix((i * 100) / (UBound(sShoriInfo) + 1)).ToString("0") & "%"
                            DUMMY_zen = "1"
                            Exit For
                        End If
                    Next
                    If DUMMY_zen <> "0" Then Exit While
                    System.Threading.Thread.Sleep(100)
                    Application.DoEvents()
                End While

                System.Threading.Thread.Sleep(100)
                Application.DoEvents()

            Next
            'すべてのスレッドが終わるまで待つ
            Dim DUMMY As String
            ' Busy-waits, pumping messages, until no slot holds a live thread, so the error count
            ' is read only after every fetch has ended.
            While 1
                DUMMY = "1"
                For j = 1 To THREAD_MAX
                    If th(j).IsAlive = True Then
                        DUMMY = "0"
                        Exit For
                    End If
                Next
                If DUMMY = "1" Then Exit While
                Application.DoEvents()
            End While

            LblMsg2.Text = "100%"
            ProgressBar1.Value = ProgressBar1.Maximum

            System.Threading.Thread.Sleep(500)

            Call System.Windows.Forms.Application.DoEvents()

            If DBAccess.GetSaishinTsushinErrCnt > 0 Then
                MessageBox.Show(Me, DBAccess.GetSaishinTsushinErrCnt.ToString & " 件のレースを取得できませんでした。" & vbCr _
                    & "keirin.jp とつながらないか、メンテナンス中の可能性があります。" & vbCr _
                    & "しばらく待ってから、もう一度取得してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation _
                    )
            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try

    End Sub

    Private Structure ShoriInfoStruct
        Dim kaisaibi As String
        Dim kaijyoNo As String
        Dim raceNo As String
        Dim encPrmR As String
    End Structure

    ''' <summary>
    ''' Runs on a worker thread; its exceptions are handled here and do not reach ShoriStart's
    ''' handler.
    ''' </summary>
    Private Sub GetSaishinTH(pShoriInfo As Object)
        Try
            Dim sShoriInfo As ShoriInfoStruct
            sShoriInfo = CType(pShoriInfo, ShoriInfoStruct)
            DBAccess.GetSaishin(sShoriInfo.kaisaibi, sShoriInfo.kaijyoNo, sShoriInfo.raceNo, sShoriInfo.encPrmR)
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub


End Class
