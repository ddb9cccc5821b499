Imports System.Data.SQLite

''' <summary>
''' レース選択。開催日の競輪場とレースを一覧し、選んだ競輪場番号とレース番号を返す。
''' </summary>
Friend Class SelectRaceForm

    ''' <summary>
    ''' Date key in yyyyMMdd form that filters both queries; the title takes characters 1-4, 5-6 and
    ''' 7-8 as year, month and day.
    ''' </summary>
    Private _Kaisaibi As String
    '一覧の並びと同じ順のキー
    Private _KaijyoNoList As New List(Of String)
    ''' <summary>
    ''' Rebuilt on every venue change in the same order as the ListBoxRace items, so a list index
    ''' maps straight to a race number.
    ''' </summary>
    Private _RaceNoList As New List(Of String)
    '選択結果（未選択は""）
    Private _KaijyoNo As String = ""
    Private _RaceNo As String = ""

    Public Sub New(ByVal pKaisaibi As String)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Try
            Me.Icon = My.Resources.softicon
            _Kaisaibi = pKaisaibi
            ' Mid returns empty text instead of throwing when the string is short, so the title
            ' still builds from a short or empty date.
            Me.Text = "レース選択（" & Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日）"

            ' OKボタン以外で閉じた場合はNo
            Me.DialogResult = System.Windows.Forms.DialogResult.No

            '開催場一覧
            Dim sql As String = "SELECT kaijyoNo FROM " & DBManager.TABLE_KAISAIINFO & " WHERE kaisaibi=@kaisaibi ORDER BY kaijyoNo ASC"
            ' Each query opens its own connection, and the Using blocks dispose the connection,
            ' adapter and table when the query ends.
            Using cn As SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLiteDataAdapter(sql, cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                    Using dt As New DataTable
                        da.Fill(dt)
                        ' Each venue number goes into _KaijyoNoList at the same index as its combo
                        ' box label; the change handler and OK use that index to read the number.
                        For i As Integer = 0 To dt.Rows.Count - 1
                            Dim kaijyoNo As String = TypeChangeCom.DBNull2Str(dt.Rows(i)("kaijyoNo"))
                            _KaijyoNoList.Add(kaijyoNo)
                            ComboBoxKaijyo.Items.Add(kaijyoNo & ":" & KeirinInfo.GetKaijyoName(kaijyoNo))
                        Next
                    End Using
                End Using
            End Using
            ' 先頭の競輪場のレースを表示する
            If ComboBoxKaijyo.Items.Count > 0 Then ComboBoxKaijyo.SelectedIndex = 0

        Catch ex As Exception
            ' If loading fails partway, the venues added so far stay, and the form still opens.
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Both getters return empty text unless OK succeeded, because only BtnOK_Click assigns the
    ''' results.
    ''' </summary>
    Public Function GetKaijyoNo() As String
        Return _KaijyoNo
    End Function

    Public Function GetRaceNo() As String
        Return _RaceNo
    End Function

    ''' <summary>
    ''' Selecting the first venue in the constructor fires this handler, so races appear when the
    ''' form opens.
    ''' </summary>
    Private Sub ComboBoxKaijyo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxKaijyo.SelectedIndexChanged
        Try
            ' Both race lists are cleared first so they stay the same length, even when no venue
            ' is selected or the query throws.
            ListBoxRace.Items.Clear()
            _RaceNoList.Clear()
            If ComboBoxKaijyo.SelectedIndex < 0 Then Exit Sub

            'レース一覧
            Dim sql As String = "SELECT raceNo, raceName, denwashimekiri FROM " & DBManager.TABLE_RACEINFO & " WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo ORDER BY raceNo ASC"
            Using cn As SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLiteDataAdapter(sql, cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                    ' The venue key comes from the parallel list, not from the "number:name"
                    ' display text.
                    da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", _KaijyoNoList(ComboBoxKaijyo.SelectedIndex))
                    Using dt As New DataTable
                        da.Fill(dt)
                        For i As Integer = 0 To dt.Rows.Count - 1
                            Dim raceNo As String = TypeChangeCom.DBNull2Str(dt.Rows(i)("raceNo"))
                            Dim shimekiri As String = TypeChangeCom.DBNull2Str(dt.Rows(i)("denwashimekiri"))
                            _RaceNoList.Add(raceNo)
                            ' The deadline is read as HHmm: its first two characters become hours
                            ' and the next two become minutes.
                            ListBoxRace.Items.Add(raceNo & "R  締切 " & Mid(shimekiri, 1, 2) & ":" & Mid(shimekiri, 3, 2) & "  " & TypeChangeCom.DBNull2Str(dt.Rows(i)("raceName")))
                        Next
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Try
            ' A venue and a race must both be selected; otherwise the dialog stays open.
            If ComboBoxKaijyo.SelectedIndex < 0 OrElse ListBoxRace.SelectedIndex < 0 Then
                MessageBox.Show(Me, "レースを選択してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            _KaijyoNo = _KaijyoNoList(ComboBoxKaijyo.SelectedIndex)
            _RaceNo = _RaceNoList(ListBoxRace.SelectedIndex)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Try
            ' Cancel leaves DialogResult as No from the constructor and the selection empty.
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

End Class
