''' <summary>
''' Dialog for maintaining the application's database files. On load it lists every file in
''' DataBasePath whose extension is DATABASE_EXTENSION, with its size in whole kilobytes: 10240
''' bytes shows as "10 KB", and a 300-byte file rounds to "0 KB". The restructure button first asks
''' for a Yes/No confirmation. On Yes it deletes each listed file and any matching "-wal" and "-shm"
''' companion files, then calls CheckCreateTable to recreate the tables. It reports completion and
''' closes with DialogResult.OK. On No nothing is deleted and the form stays open. Close returns
''' DialogResult.Cancel. Both buttons are disabled while the restructure runs and re-enabled in the
''' Finally block, whether it succeeds, is declined or fails. An error partway through goes to
''' ExceptionProcess, and files already deleted stay deleted.
''' </summary>
Friend Class DataBaseMaintenanceForm

    Private Sub BtnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnClose.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' サイズ取得
    ''' </summary>
    Private Sub SetSize()
        Try
            lstvwDB.Items.Clear()
            ' リストコントロールのヘルダ設定
            lstvwDB.Columns.Clear()
            lstvwDB.Columns.Add("データベース", 250, System.Windows.Forms.HorizontalAlignment.Left)
            lstvwDB.Columns.Add("サイズ", 200, System.Windows.Forms.HorizontalAlignment.Right)

            Dim afile As String
            Dim fInfo As IO.FileInfo
            Dim files As String()

            files = IO.Directory.GetFiles(DataBasePath, "*." + DATABASE_EXTENSION)
            For Each afile In files
                fInfo = New IO.FileInfo(afile)

                Dim itms(1) As String
                itms(0) = IO.Path.GetFileName(afile)
                itms(1) = FormatNumber(fInfo.Length / 1024, 0) + " KB"

                lstvwDB.Items.Add(New ListViewItem(itms))
            Next afile
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ボタン処理可否
    ''' </summary>
    ''' <param name="pEnable"></param>
    Private Sub ButtonState(ByVal pEnable As Boolean)
        Try
            BtnDbRestruct.Enabled = pEnable
            BtnClose.Enabled = pEnable
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub DataBaseMaintenanceForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Me.Icon = My.Resources.softicon

            '起動時サイズ取得
            SetSize()

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' データベース再構築
    ''' </summary>
    Private Sub BtnDbRestruct_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDbRestruct.Click
        Try
            Call ButtonState(False)

            If MessageBox.Show(Me, "全てのデータが削除されますが、よろしいですか？", APP_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' 確定データベースファイル一覧取得

                Dim afile As String
                Dim files As String() = IO.Directory.GetFiles(DataBasePath, "*." + DATABASE_EXTENSION)

                ' コミット済みデータベースファイルの削除
                For Each afile In files
                    IO.File.Delete(afile)

                    Dim EXTs As String() = {"-wal", "-shm"}
                    For Each ext As String In EXTs
                        ' 書き込みログファイル、共有メモリファイルが存在する場合は削除
                        If IO.File.Exists(afile & ext) Then IO.File.Delete(afile & ext)

                    Next

                Next afile

                Call CheckCreateTable()

                MessageBox.Show(Me, "初期化が完了しました", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Call ExceptionProcess(ex)
        Finally
            Call ButtonState(True)
        End Try
    End Sub


End Class
