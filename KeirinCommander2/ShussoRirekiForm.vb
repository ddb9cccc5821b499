' Shows one racer's earlier race entries in a read-only grid, newest first, counting back from a
' given date and race number. The constructor stores the racer number, date and race number,
' styles the grid, then calls ClearC1FlexGridSussoHyo and ReadShussoHyo in that order. The first
' builds the 11-column header; the second reads SQLite and fills one row per record by the same
' column indices. Exceptions in each method go to ExceptionProcess instead of propagating, so the
' form still opens with whatever the grid already holds.
Imports C1.Win.C1FlexGrid
Imports KeirinCom
Imports Kcommon
Imports mKeirinInvestorPE
Imports System.Data.SQLite

Friend Class ShussoRirekiForm

    ''' <summary>
    ''' Set only in the constructor and bound as the three query parameters in ReadShussoHyo.
    ''' </summary>
    Private _TorokuBango As String
    Private _Kaisaibi As String
    Private _RaceNo As String

    Public Sub New(ByVal pKaisaibi As String, ByVal pRaceNo As String, ByVal pTorokuBango As String, ByVal pShimei As String)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Icon = My.Resources.softicon

        ' pShimei is used only in this caption; it is neither stored nor queried.
        Me.Text = "出走履歴" & "（" & pTorokuBango & ":" & pShimei & ")"
        _TorokuBango = pTorokuBango
        _Kaisaibi = pKaisaibi
        _RaceNo = pRaceNo
        ' Grid styling is applied before the header and data cells, which set named styles such as
        ' "Title", are written.
        FlexGridCom.SetFlexGridCellStyle(Me.C1FlexGridShussoHyo)
        ' The header must be built before reading, because it resets Rows.Count to 1, which would
        ' discard any data rows written earlier.
        ClearC1FlexGridSussoHyo()
        ReadShussoHyo()

    End Sub

    Private Sub ClearC1FlexGridSussoHyo()

        Try
            '出力対象予定一覧
            With C1FlexGridShussoHyo
                .ShowButtons = ShowButtonsEnum.None
                .Styles.Normal.WordWrap = True
                ' The 11 columns match the literal indices 0 to 10 that ReadShussoHyo writes into;
                ' data rows are added there below the single fixed header row.
                .Cols.Count = 11
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
                .Cols.Frozen = 0
                .AllowEditing = False
                .AllowMerging = AllowMergingEnum.Custom

                'スタイルの設定
                .Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
                .Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter
                .Rows.DefaultSize = 25

                'タイトル
                Dim ROW_TITLE As Integer = 0
                ' The taller header row, with WordWrap on, leaves room for titles that contain
                ' vbCrLf and so span two lines.
                .Rows(0).Height = 40
                ' These column indices are local to this method; ReadShussoHyo repeats them as
                ' literals, so reordering a column means changing both methods.
                Dim COL_NUMBER As Integer = 0
                .Item(ROW_TITLE, COL_NUMBER) = "No"
                .SetCellStyle(ROW_TITLE, COL_NUMBER, "Title")
                Dim COL_KAISAIBI As Integer = 1
                .Item(ROW_TITLE, COL_KAISAIBI) = "開催日"
                .SetCellStyle(ROW_TITLE, COL_KAISAIBI, "Title")
                Dim COL_KAIJYONO As Integer = 2
                .Item(ROW_TITLE, COL_KAIJYONO) = "開催場"
                .SetCellStyle(ROW_TITLE, COL_KAIJYONO, "Title")
                Dim COL_RACENO As Integer = 3
                .Item(ROW_TITLE, COL_RACENO) = "Ｒ"
                .SetCellStyle(ROW_TITLE, COL_RACENO, "Title")
                Dim COL_GRADE As Integer = 4
                .Item(ROW_TITLE, COL_GRADE) = "グレード"
                .SetCellStyle(ROW_TITLE, COL_GRADE, "Title")
                Dim COL_SERIES As Integer = 5
                .Item(ROW_TITLE, COL_SERIES) = "シリーズ"
                .SetCellStyle(ROW_TITLE, COL_SERIES, "Title")
                Dim COL_NICHIME As Integer = 6
                .Item(ROW_TITLE, COL_NICHIME) = "日目"
                .SetCellStyle(ROW_TITLE, COL_NICHIME, "Title")
                Dim COL_RACENAME As Integer = 7
                .Item(ROW_TITLE, COL_RACENAME) = "レース名"
                .SetCellStyle(ROW_TITLE, COL_RACENAME, "Title")
                Dim COL_SHABAN As Integer = 8
                .Item(ROW_TITLE, COL_SHABAN) = "車" & vbCrLf & "番"
                .SetCellStyle(ROW_TITLE, COL_SHABAN, "Title")
                Dim COL_KEKKAOHYO_JYUNI As Integer = 9
                .Item(ROW_TITLE, COL_KEKKAOHYO_JYUNI) = "着" & vbCrLf & "順"
                .SetCellStyle(ROW_TITLE, COL_KEKKAOHYO_JYUNI, "Title")
                Dim COL_KEKKAOHYO_KIMARITE As Integer = 10
                .Item(ROW_TITLE, COL_KEKKAOHYO_KIMARITE) = "決まり手"
                .SetCellStyle(ROW_TITLE, COL_KEKKAOHYO_KIMARITE, "Title")

                .Cols(COL_NUMBER).Width = 50
                .Cols(COL_KAISAIBI).Width = 110
                .Cols(COL_KAIJYONO).Width = 70
                .Cols(COL_RACENO).Width = 50
                .Cols(COL_GRADE).Width = 70
                .Cols(COL_SERIES).Width = 180
                .Cols(COL_NICHIME).Width = 60
                .Cols(COL_RACENAME).Width = 110
                .Cols(COL_SHABAN).Width = 30
                .Cols(COL_KEKKAOHYO_JYUNI).Width = 30
                .Cols(COL_KEKKAOHYO_KIMARITE).Width = 100

            End With
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub ReadShussoHyo()

        Try
            Dim sql As String
            ' Selects this racer's entries strictly before the current race: any earlier date, or
            ' the same date with a lower race number; for race 5, that day's races 1 to 4 qualify.
            ' Because R.chushiFlg is tested in WHERE, an entry with no matching RaceInfo row gets
            ' a NULL flag and is dropped, while a missing KaisaiInfo row only leaves nichime,
            ' grade and title NULL.
            sql = "SELECT SH.*,R.raceName,K.nichime,K.grade,K.title FROM RacerInfo SH LEFT JOIN RaceInfo R ON (SH.kaisaibi = R.kaisaibi AND SH.kaijyoNo = R.kaijyoNo AND SH.raceNo = R.raceNo) LEFT JOIN KaisaiInfo K ON (SH.kaisaibi = K.kaisaibi AND SH.kaijyoNo = K.kaijyoNo) WHERE SH.torokuBango=@torokuBango AND (SH.kaisaibi<@kaisaibi OR (SH.kaisaibi=@kaisaibi AND SH.raceNo<@raceNo)) AND R.chushiFlg<>'1' ORDER BY SH.kaisaibi DESC, SH.raceNo DESC"

            Dim RecordCount As Integer = 0
            Using cn As SQLiteConnection = DBManager.GetConnectDB
                Using da As New SQLiteDataAdapter(sql.ToString, cn)
                    ' Values are bound as parameters, so the racer number and date never become
                    ' part of the SQL text.
                    da.SelectCommand.Parameters.AddWithValue("@torokuBango", _TorokuBango)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                    da.SelectCommand.Parameters.AddWithValue("@raceNo", _RaceNo)
                    Using dt As New DataTable
                        '出力実行
                        da.Fill(dt)

                        Dim colCount As Integer
                        Dim rowCount As Integer

                        '出走表
                        C1FlexGridShussoHyo.Rows.Count = (dt.Rows.Count + 1)

                        For ct As Integer = 0 To dt.Rows.Count - 1
                            '行Ｎｏ設定
                            rowCount = ct + 1

                            'No
                            colCount = 0
                            ' Numbering follows the newest-first order, so 1 is the race
                            ' immediately before the current one.
                            C1FlexGridShussoHyo.Item(rowCount, colCount) = ct + 1
                            C1FlexGridShussoHyo.SetCellStyle(rowCount, colCount, "Title")

                            '開催日
                            Dim kaisaibi As String
                            colCount = 1
                            kaisaibi = DBNull2Str(dt.Rows(ct)("kaisaibi"))
                            ' Slices an 8-character value as YYYYMMDD into YYYY年MM月DD日; because
                            ' Mid returns empty text past the end, an empty date shows as 年月日.
                            C1FlexGridShussoHyo.Item(rowCount, colCount) = Mid(kaisaibi, 1, 4) & "年" & Mid(kaisaibi, 5, 2) & "月" & Mid(kaisaibi, 7, 2) & "日"
                            C1FlexGridShussoHyo.SetCellStyle(rowCount, colCount, "Output.Center.LightYellow.Black") '背景色は黄色


                            '開催場
                            colCount = 2
                            ' The venue name is looked up from the venue number rather than stored
                            ' in the row.
                            C1FlexGridShussoHyo.Item(rowCount, colCount) = KeirinInfo.GetKaijyoName(DBNull2Str(dt.Rows(ct)("kaijyoNo")))
                            C1FlexGridShussoHyo.SetCellStyle(rowCount, colCount, "Output.Center.LightYellow.Black") '背景色は黄色

                            'R
                            Dim raceNo As String
                            colCount = 3
                            raceNo = DBNull2Str(dt.Rows(ct)("raceNo"))
                            C1FlexGridShussoHyo.Item(rowCount, colCount) = raceNo & "R"
                            C1FlexGridShussoHyo.SetCellStyle(rowCount, colCount, "Output.Center.LightYellow.Black") '背景色は黄色

                            'グレード
                            Dim grade As String
                            colCount = 4
                            grade = DBNull2Str(dt.Rows(ct)("grade"))
                            C1FlexGridShussoHyo.Item(rowCount, colCount) = KeirinInfo.GetGradeName(grade)
                            C1FlexGridShussoHyo.SetCellStyle(rowCount, colCount, "Output.Center.LightYellow.Black") '背景色は黄色

                            'シリーズ
                            Dim title As String
                            colCount = 5
                            title = DBNull2Str(dt.Rows(ct)("title"))
                            C1FlexGridShussoHyo.Item(rowCount, colCount) = title
                            C1FlexGridShussoHyo.SetCellStyle(rowCount, colCount, "Output.Left.LightYellow.Black") '背景色は黄色

                            '初日・・・　最終日を表示する
                            Dim nichime As String
                            colCount = 6
                            nichime = DBNull2Str(dt.Rows(ct)("nichime"))
                            ' "9" is shown as the final day and "1" as the first day; any other
                            ' value such as "3" becomes 3日目, and an empty value from a missing
                            ' KaisaiInfo row becomes 日目 alone.
                            If nichime = "9" Then
                                C1FlexGridShussoHyo.Item(rowCount, colCount) = "最終日"
                            Else
                                If nichime = "1" Then
                                    C1FlexGridShussoHyo.Item(rowCount, colCount) = "初日"
                                Else
                                    C1FlexGridShussoHyo.Item(rowCount, colCount) = nichime & "日目"
                                End If
                            End If

                            C1FlexGridShussoHyo.SetCellStyle(rowCount, colCount, "Output.Center.LightYellow.Black") '背景色は黄色

                            'レース名
                            Dim raceName As String
                            colCount = 7
                            raceName = DBNull2Str(dt.Rows(ct)("raceName"))
                            C1FlexGridShussoHyo.Item(rowCount, colCount) = raceName
                            C1FlexGridShussoHyo.SetCellStyle(rowCount, colCount, "Output.Left.LightYellow.Black") '背景色は黄色

                            '車番
                            Dim shaban As String
                            colCount = 8
                            shaban = DBNull2Str(dt.Rows(ct)("shaban"))
                            C1FlexGridShussoHyo.Item(rowCount, colCount) = shaban
                            ' The style name is built from the car number, so "3" selects
                            ' "Shaban3" and an empty value selects "Shaban".
                            C1FlexGridShussoHyo.SetCellStyle(rowCount, colCount, "Shaban" & shaban)

                            '着順
                            Dim kekkaChakujyun As String
                            colCount = 9
                            kekkaChakujyun = DBNull2Str(dt.Rows(ct)("kekkaChakujyun"))
                            C1FlexGridShussoHyo.Item(rowCount, colCount) = kekkaChakujyun
                            ' Numeric results pick a per-place style, "2" giving "Chakujyun2";
                            ' non-numeric text falls back to "Chakujyun0", and an empty result
                            ' uses plain "Chakujyun".
                            If kekkaChakujyun <> "" Then
                                If IsNumeric(kekkaChakujyun) Then
                                    C1FlexGridShussoHyo.SetCellStyle(rowCount, colCount, "Chakujyun" & kekkaChakujyun)
                                Else
                                    C1FlexGridShussoHyo.SetCellStyle(rowCount, colCount, "Chakujyun0")
                                End If
                            Else
                                C1FlexGridShussoHyo.SetCellStyle(rowCount, colCount, "Chakujyun")
                            End If


                            '決まり手
                            Dim kekkaKimarite As String
                            colCount = 10
                            kekkaKimarite = DBNull2Str(dt.Rows(ct)("kekkaKimarite"))
                            C1FlexGridShussoHyo.Item(rowCount, colCount) = kekkaKimarite
                            C1FlexGridShussoHyo.SetCellStyle(rowCount, colCount, "Output.Left.LightYellow.Black") '背景色は黄色

                        Next


                    End Using
                End Using
            End Using

        Catch ex As Exception
            ' A failure such as a connection error ends filling early, leaving the header and any
            ' rows already written.
            Call ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Try
            ' Closing goes through the same ExceptionProcess handling as the other methods.
            Me.Close()
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub
End Class
