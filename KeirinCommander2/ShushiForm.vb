Imports System.Data.SQLite

''' <summary>
''' 収支表。購入したレース（ShushiHyo）を新しい順に一覧し、払戻は購入履歴とレース結果から集計し直す。
''' 行の「表示」を押すとそのレースを返して OK で閉じる。
''' </summary>
Friend Class ShushiForm

    ''' <summary>
    ''' Grid column indexes; the titles and widths arrays in ReadShushi list the columns in this
    ''' same order.
    ''' </summary>
    Private Const COL_KAISAIBI As Integer = 0
    Private Const COL_KAIJYO As Integer = 1
    Private Const COL_RACENO As Integer = 2
    Private Const COL_SHIMEKIRI As Integer = 3
    Private Const COL_TOSHIKIN As Integer = 4
    Private Const COL_HARAIMODOSHI As Integer = 5
    Private Const COL_SHUSHI As Integer = 6
    Private Const COL_HYOJI As Integer = 7

    '表示行（1～）のレース
    Private _ShushiList As New List(Of ShushiStruct)
    '選択結果
    Private _Kaisaibi As String = ""
    Private _KaijyoNo As String = ""
    Private _RaceNo As String = ""

    ''' <summary>
    ''' pMode 0：レースカードから開く。pShushi はそのレースの収支。
    ''' </summary>
    Public Sub New(ByVal pMode As Integer, ByVal pShushi As ShushiStruct)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Try
            Me.Icon = My.Resources.softicon
            ' Preset to No, so any close other than a 表示 click reports that no race was chosen.
            Me.DialogResult = System.Windows.Forms.DialogResult.No

            'このレース
            LblRace.Text = Mid(pShushi.kaisaibi, 1, 4) & "年" & Mid(pShushi.kaisaibi, 5, 2) & "月" & Mid(pShushi.kaisaibi, 7, 2) & "日 " &
                KeirinInfo.GetKaijyoName(pShushi.kaijyoNo) & " " & pShushi.raceNo & "R　" &
                "投資額 " & pShushi.konyuKin.ToString("#,0") & "円　払戻額 " & pShushi.haraimodoshiKin.ToString("#,0") & "円　収支 " & pShushi.shushiKin.ToString("#,0") & "円"

            FlexGridCom.SetFlexGridCellStyle(C1FlexGridShushi)
            ' Cell styles are set up before ReadShushi, which assigns them to cells by name.
            ReadShushi()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' These three getters return empty strings unless the form closed with OK after a 表示 click, so
    ''' callers should check DialogResult first.
    ''' </summary>
    Public Function GetKaisaibi() As String
        Return _Kaisaibi
    End Function

    Public Function GetKaijyoNo() As String
        Return _KaijyoNo
    End Function

    Public Function GetRaceNo() As String
        Return _RaceNo
    End Function

    Private Sub ReadShushi()

        ' Cleared so that grid row r always shows _ShushiList(r - 1), which the click handler
        ' relies on.
        _ShushiList.Clear()
        Using cn As SQLiteConnection = DBManager.GetConnectDB()
            ' Sorted newest day first and, within a day, latest deadline first; kaijyoNo and
            ' raceNo break ties.
            Using da As New SQLiteDataAdapter("SELECT kaisaibi, kaijyoNo, raceNo, denwashimekiri FROM " & DBManager.TABLE_SHUSHIHYO & " ORDER BY kaisaibi DESC, denwashimekiri DESC, kaijyoNo ASC, raceNo ASC", cn)
                Using dt As New DataTable
                    da.Fill(dt)
                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim shushi As ShushiStruct
                        shushi.kaisaibi = TypeChangeCom.DBNull2Str(dt.Rows(i)("kaisaibi"))
                        shushi.kaijyoNo = TypeChangeCom.DBNull2Str(dt.Rows(i)("kaijyoNo"))
                        shushi.raceNo = TypeChangeCom.DBNull2Str(dt.Rows(i)("raceNo"))
                        shushi.denwashimekiri = TypeChangeCom.DBNull2Str(dt.Rows(i)("denwashimekiri"))
                        ' 購入時の払戻は未確定のため、購入履歴と現在の結果から集計し直す
                        KeirinRaceCardForm.GetKonyuRirekiShushi(cn, shushi.kaisaibi, shushi.kaijyoNo, shushi.raceNo, shushi.konyuKin, shushi.haraimodoshiKin)
                        ' Negative when the payout is below the stake: 1,000 bought with 300 paid
                        ' back gives -700, which is then styled red.
                        shushi.shushiKin = shushi.haraimodoshiKin - shushi.konyuKin
                        _ShushiList.Add(shushi)
                    Next
                End Using
            End Using
        End Using

        Dim totalKonyu As Integer = 0
        Dim totalHaraimodoshi As Integer = 0
        With C1FlexGridShushi
            ' One header row plus one row per race, so an empty table leaves only the header.
            .Rows.Count = _ShushiList.Count + 1
            .Rows.Fixed = 1
            .Cols.Count = 8
            .Cols.Fixed = 0
            ' Cells are read-only; a race is chosen by clicking its 表示 cell instead.
            .AllowEditing = False
            .Rows.DefaultSize = 25
            Dim titles As String() = {"開催日", "開催場", "Ｒ", "締切", "投資額", "払戻額", "収支", "レース"}
            Dim widths As Integer() = {110, 80, 40, 60, 100, 100, 100, 70}
            For c As Integer = 0 To 7
                .Item(0, c) = titles(c)
                .SetCellStyle(0, c, "Title")
                .Cols(c).Width = widths(c)
            Next
            For i As Integer = 0 To _ShushiList.Count - 1
                Dim r As Integer = i + 1
                Dim s As ShushiStruct = _ShushiList(i)
                ' An eight-character kaisaibi is split 4-2-2, so yyyyMMdd becomes yyyy年MM月dd日; a
                ' shorter value gives shorter or empty parts from Mid rather than an error.
                .Item(r, COL_KAISAIBI) = Mid(s.kaisaibi, 1, 4) & "年" & Mid(s.kaisaibi, 5, 2) & "月" & Mid(s.kaisaibi, 7, 2) & "日"
                .Item(r, COL_KAIJYO) = KeirinInfo.GetKaijyoName(s.kaijyoNo)
                .Item(r, COL_RACENO) = s.raceNo & "R"
                ' An HHmm deadline such as "1530" is shown as "15:30".
                .Item(r, COL_SHIMEKIRI) = Mid(s.denwashimekiri, 1, 2) & ":" & Mid(s.denwashimekiri, 3, 2)
                .Item(r, COL_TOSHIKIN) = s.konyuKin.ToString("#,0")
                .Item(r, COL_HARAIMODOSHI) = s.haraimodoshiKin.ToString("#,0")
                .Item(r, COL_SHUSHI) = s.shushiKin.ToString("#,0")
                .Item(r, COL_HYOJI) = "表示"
                For c As Integer = COL_KAISAIBI To COL_SHIMEKIRI
                    .SetCellStyle(r, c, "Output.Center.LightYellow.Black")
                Next
                .SetCellStyle(r, COL_TOSHIKIN, "Output.Right.LightYellow.Black")
                .SetCellStyle(r, COL_HARAIMODOSHI, "Output.Right.LightYellow.Black")
                .SetCellStyle(r, COL_SHUSHI, If(s.shushiKin < 0, "Output.Right.LightYellow.Red", "Output.Right.LightYellow.Black"))
                .SetCellStyle(r, COL_HYOJI, "NormalBtn")
                ' Totals are summed from the same recomputed row values; the label after the loop
                ' shows 回収率 as payout over stake (1,500 back on 1,000 gives 150.0%) and "-" when
                ' nothing was bought, avoiding a division by zero.
                totalKonyu += s.konyuKin
                totalHaraimodoshi += s.haraimodoshiKin
            Next
        End With

        '合計
        LblTotal.Text = "合計　投資額 " & totalKonyu.ToString("#,0") & "円　払戻額 " & totalHaraimodoshi.ToString("#,0") & "円　収支 " & (totalHaraimodoshi - totalKonyu).ToString("#,0") & "円　回収率 " &
            If(totalKonyu = 0, "-", (totalHaraimodoshi / totalKonyu).ToString("0.0%"))

    End Sub

    Private Sub C1FlexGridShushi_MouseClick(sender As Object, e As MouseEventArgs) Handles C1FlexGridShushi.MouseClick
        Try
            ' MouseRow is -1 off the cells and 0 on the header, so the range check admits only
            ' data rows.
            Dim row As Integer = C1FlexGridShushi.MouseRow
            If row >= 1 AndAlso row <= _ShushiList.Count AndAlso C1FlexGridShushi.MouseCol = COL_HYOJI Then
                _Kaisaibi = _ShushiList(row - 1).kaisaibi
                _KaijyoNo = _ShushiList(row - 1).kaijyoNo
                _RaceNo = _ShushiList(row - 1).raceNo
                ' OK tells the caller to read the chosen race through the getters.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

End Class
