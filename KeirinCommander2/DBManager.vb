' Defines the SQLite schema of the application's single database file as arrays of column rows,
' and turns those rows into SQL text. Each COL_ array row holds a key flag ("1" for a primary-key
' column, "0" otherwise), the column name, its SQL type and its NULL or NOT NULL clause. The same
' array drives the CREATE TABLE, INSERT and UPDATE text, so editing one row changes all three.
' CheckCreateTable must run first, since it creates the folder, the file and the tables.
' GetConnectDB then hands out opened connections built from the same connection string.
Imports System.Data.SQLite
Imports C1.Win.C1FlexGrid
Imports System.Text
Imports Microsoft.VisualBasic.FileIO

Module DBManager

    ''' <summary>
    ''' Picks one of the two durability presets applied in GetComDBConnectionString; the default 2
    ''' applies unless other code changes this public field before a connection is opened.
    ''' </summary>
    Public DATABASE_REGISTER_MODE As Integer = 2
    ''' <summary>
    ''' Base name of the database file; the full name becomes the assembly name plus "." plus
    ''' DATABASE_EXTENSION, placed inside DataBasePath.
    ''' </summary>
    Public DATABASE_COMDB_FILENAME As String = My.Application.Info.AssemblyName
    Public DATABASE_EXTENSION As String = "db"
    ''' <summary>
    ''' Folder for the database under the machine-wide application data folder rather than a
    ''' per-user one, so all users of the machine open the same file; CheckCreateTable creates it
    ''' when missing.
    ''' </summary>
    Public DataBasePath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\" & My.Application.Info.AssemblyName & "\" & "DataBase"

    ''' <summary>
    ''' This name is used in the CREATE, INSERT and UPDATE text, so renaming it here makes new code
    ''' use a new table while existing files keep the old one.
    ''' </summary>
    Public TABLE_KAISAIINFO As String = "KaisaiInfo"
    ''' <summary>
    ''' Keyed by kaisaibi and kaijyoNo; GetTableCreateSqlText turns this array into CREATE TABLE IF
    ''' NOT EXISTS KaisaiInfo (kaisaibi TEXT NOT NULL,kaijyoNo TEXT NOT NULL,grade TEXT NULL,nichime
    ''' TEXT NULL,title TEXT NULL,PRIMARY KEY(kaisaibi,kaijyoNo)).
    ''' </summary>
    Public COL_KAISAIINFO(,) As String = {{"1", "kaisaibi", "TEXT", "NOT NULL", ""}, _
                                 {"1", "kaijyoNo", "TEXT", "NOT NULL", ""}, _
                                 {"0", "grade", "TEXT", "NULL", ""}, _
                                 {"0", "nichime", "TEXT", "NULL", ""}, _
                                 {"0", "title", "TEXT", "NULL", ""} _
                                 }

    Public TABLE_RACEINFO As String = "RaceInfo"
    ''' <summary>
    ''' Keyed by kaisaibi, kaijyoNo and raceNo. Only the seven hatsubaiHyosu columns are INT; every
    ''' other value is stored as TEXT, so SQL comparisons and ORDER BY on them are textual. Because
    ''' GetSqlUpdateCmd sets every non-key column, each update must also supply the NOT NULL ones
    ''' such as encPrmR and shussoTime.
    ''' </summary>
    Public COL_RACEINFO(,) As String = {{"1", "kaisaibi", "TEXT", "NOT NULL", ""}, _
                                 {"1", "kaijyoNo", "TEXT", "NOT NULL", ""}, _
                                 {"1", "raceNo", "TEXT", "NOT NULL", ""}, _
                                 {"0", "encPrmR", "TEXT", "NOT NULL", ""}, _
                                 {"0", "raceName", "TEXT", "NOT NULL", ""}, _
                                 {"0", "ninzu", "TEXT", "NULL", ""}, _
                                 {"0", "kyori", "TEXT", "NULL", ""}, _
                                 {"0", "shukai", "TEXT", "NULL", ""}, _
                                 {"0", "kyosoShurui", "TEXT", "NULL", ""}, _
                                 {"0", "yudoSensyuName", "TEXT", "NULL", ""}, _
                                 {"0", "chushiFlg", "TEXT", "NULL", ""}, _
                                 {"0", "kakuteiFlg", "TEXT", "NULL", ""}, _
                                 {"0", "denwashimekiri", "TEXT", "NOT NULL", ""}, _
                                 {"0", "shussoTime", "TEXT", "NOT NULL", ""}, _
                                 {"0", "odds1KonyuTime", "TEXT", "NULL", ""}, _
                                 {"0", "odds2KonyuTime", "TEXT", "NULL", ""}, _
                                 {"0", "odds3KonyuTime", "TEXT", "NULL", ""}, _
                                 {"0", "odds4KonyuTime", "TEXT", "NULL", ""}, _
                                 {"0", "odds5KonyuTime", "TEXT", "NULL", ""}, _
                                 {"0", "odds6KonyuTime", "TEXT", "NULL", ""}, _
                                 {"0", "odds7KonyuTime", "TEXT", "NULL", ""}, _
                                 {"0", "odds1SaishinTime", "TEXT", "NULL", ""}, _
                                 {"0", "odds2SaishinTime", "TEXT", "NULL", ""}, _
                                 {"0", "odds3SaishinTime", "TEXT", "NULL", ""}, _
                                 {"0", "odds4SaishinTime", "TEXT", "NULL", ""}, _
                                 {"0", "odds5SaishinTime", "TEXT", "NULL", ""}, _
                                 {"0", "odds6SaishinTime", "TEXT", "NULL", ""}, _
                                 {"0", "odds7SaishinTime", "TEXT", "NULL", ""}, _
                                 {"0", "hatsubaiFlg1", "TEXT", "NULL", ""}, _
                                 {"0", "hatsubaiFlg2", "TEXT", "NULL", ""}, _
                                 {"0", "hatsubaiFlg3", "TEXT", "NULL", ""}, _
                                 {"0", "hatsubaiFlg4", "TEXT", "NULL", ""}, _
                                 {"0", "hatsubaiFlg5", "TEXT", "NULL", ""}, _
                                 {"0", "hatsubaiFlg6", "TEXT", "NULL", ""}, _
                                 {"0", "hatsubaiFlg7", "TEXT", "NULL", ""}, _
                                 {"0", "hatsubaiHyosu1", "INT", "NULL", ""}, _
                                 {"0", "hatsubaiHyosu2", "INT", "NULL", ""}, _
                                 {"0", "hatsubaiHyosu3", "INT", "NULL", ""}, _
                                 {"0", "hatsubaiHyosu4", "INT", "NULL", ""}, _
                                 {"0", "hatsubaiHyosu5", "INT", "NULL", ""}, _
                                 {"0", "hatsubaiHyosu6", "INT", "NULL", ""}, _
                                 {"0", "hatsubaiHyosu7", "INT", "NULL", ""}, _
                                 {"0", "odds1Konyu", "TEXT", "NULL", ""}, _
                                 {"0", "odds2Konyu", "TEXT", "NULL", ""}, _
                                 {"0", "odds3Konyu", "TEXT", "NULL", ""}, _
                                 {"0", "odds4Konyu", "TEXT", "NULL", ""}, _
                                 {"0", "odds5Konyu", "TEXT", "NULL", ""}, _
                                 {"0", "odds6Konyu", "TEXT", "NULL", ""}, _
                                 {"0", "odds7Konyu", "TEXT", "NULL", ""}, _
                                 {"0", "odds1Saishin", "TEXT", "NULL", ""}, _
                                 {"0", "odds2Saishin", "TEXT", "NULL", ""}, _
                                 {"0", "odds3Saishin", "TEXT", "NULL", ""}, _
                                 {"0", "odds4Saishin", "TEXT", "NULL", ""}, _
                                 {"0", "odds5Saishin", "TEXT", "NULL", ""}, _
                                 {"0", "odds6Saishin", "TEXT", "NULL", ""}, _
                                 {"0", "odds7Saishin", "TEXT", "NULL", ""}, _
                                 {"0", "kekka1", "TEXT", "NULL", ""}, _
                                 {"0", "kekka2", "TEXT", "NULL", ""}, _
                                 {"0", "kekka3", "TEXT", "NULL", ""}, _
                                 {"0", "kekka4", "TEXT", "NULL", ""}, _
                                 {"0", "kekka5", "TEXT", "NULL", ""}, _
                                 {"0", "kekka6", "TEXT", "NULL", ""}, _
                                 {"0", "kekka7", "TEXT", "NULL", ""}, _
                                 {"0", "yosoinTeikyo", "TEXT", "NULL", ""}, _
                                 {"0", "senComTeikyo", "TEXT", "NULL", ""}, _
                                 {"0", "lineKeitai", "TEXT", "NULL", ""}, _
                                 {"0", "lineTeikyo", "TEXT", "NULL", ""}, _
                                 {"0", "yosoKaimeTeikyo", "TEXT", "NULL", ""}, _
                                 {"0", "yosoKaime", "TEXT", "NULL", ""} _
                                 }

    Public TABLE_RACERINFO As String = "RacerInfo"
    ''' <summary>
    ''' Keyed by the three race key columns plus shaban; every other column is nullable TEXT, so an
    ''' insert or update may pass NULL for any of them.
    ''' </summary>
    Public COL_RACERINFO(,) As String = {{"1", "kaisaibi", "TEXT", "NOT NULL", ""}, _
                                 {"1", "kaijyoNo", "TEXT", "NOT NULL", ""}, _
                                 {"1", "raceNo", "TEXT", "NOT NULL", ""}, _
                                 {"1", "shaban", "TEXT", "NOT NULL", ""}, _
                                 {"0", "ketsujyoFlg", "TEXT", "NULL", ""}, _
                                 {"0", "hojyuFlg", "TEXT", "NULL", ""}, _
                                 {"0", "wakuban", "TEXT", "NULL", ""}, _
                                 {"0", "torokubango", "TEXT", "NULL", ""}, _
                                 {"0", "shiMei", "TEXT", "NULL", ""}, _
                                 {"0", "nenrei", "TEXT", "NULL", ""}, _
                                 {"0", "todofuken", "TEXT", "NULL", ""}, _
                                 {"0", "homeBank", "TEXT", "NULL", ""}, _
                                 {"0", "kibetsu", "TEXT", "NULL", ""}, _
                                 {"0", "kyuBefore", "TEXT", "NULL", ""}, _
                                 {"0", "kyuNow", "TEXT", "NULL", ""}, _
                                 {"0", "kyakushitsu", "TEXT", "NULL", ""}, _
                                 {"0", "gearbaisokuB", "TEXT", "NULL", ""}, _
                                 {"0", "gearbaisokuA", "TEXT", "NULL", ""}, _
                                 {"0", "shikkakuten", "TEXT", "NULL", ""}, _
                                 {"0", "senshuComment", "TEXT", "NULL", ""}, _
                                 {"0", "yosoMark", "TEXT", "NULL", ""}, _
                                 {"0", "kekkaChakujyun", "TEXT", "NULL", ""}, _
                                 {"0", "kekkaChakusa", "TEXT", "NULL", ""}, _
                                 {"0", "kekkaKimarite", "TEXT", "NULL", ""}, _
                                 {"0", "kekkaAgari", "TEXT", "NULL", ""}, _
                                 {"0", "kekkaHB", "TEXT", "NULL", ""}, _
                                 {"0", "kekkaSenshuJyokyo", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mKyosoTokuten", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mChaku1", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mChaku2", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mChaku3", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mChakugai", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mShoritsu", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mRenritsu2", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mRenritsu3", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mNigeCnt", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mMakuriCnt", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mSasiCnt", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mMarkCnt", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mKaisuS", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mKaisuH", "TEXT", "NULL", ""}, _
                                 {"0", "tyo4mKaisuB", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1yChaku1", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1yChaku2", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1yChaku3", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1yChakugai", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1yShoritsu", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1yRenritsu2", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1yRenritsu3", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1yNigeCnt", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1yMakuriCnt", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1ySasiCnt", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1yMarkCnt", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1yKaisuS", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1yKaisuH", "TEXT", "NULL", ""}, _
                                 {"0", "tyo1yKaisuB", "TEXT", "NULL", ""}, _
                                 {"0", "taisenSeisekiSogo", "TEXT", "NULL", ""}, _
                                 {"0", "taisenSeiseki1", "TEXT", "NULL", ""}, _
                                 {"0", "taisenSeiseki2", "TEXT", "NULL", ""}, _
                                 {"0", "taisenSeiseki3", "TEXT", "NULL", ""}, _
                                 {"0", "taisenSeiseki4", "TEXT", "NULL", ""}, _
                                 {"0", "taisenSeiseki5", "TEXT", "NULL", ""}, _
                                 {"0", "taisenSeiseki6", "TEXT", "NULL", ""}, _
                                 {"0", "taisenSeiseki7", "TEXT", "NULL", ""}, _
                                 {"0", "taisenSeiseki8", "TEXT", "NULL", ""}, _
                                 {"0", "taisenSeiseki9", "TEXT", "NULL", ""}, _
                                 {"0", "konsetsu1Kekka", "TEXT", "NULL", ""}, _
                                 {"0", "konsetsu1BackTori", "TEXT", "NULL", ""}, _
                                 {"0", "konsetsu2Kekka", "TEXT", "NULL", ""}, _
                                 {"0", "konsetsu2BackTori", "TEXT", "NULL", ""}, _
                                 {"0", "konsetsu3Kekka", "TEXT", "NULL", ""}, _
                                 {"0", "konsetsu3BackTori", "TEXT", "NULL", ""}, _
                                 {"0", "konsetsu4Kekka", "TEXT", "NULL", ""}, _
                                 {"0", "konsetsu4BackTori", "TEXT", "NULL", ""}, _
                                 {"0", "zensetsukaisaiKbn", "TEXT", "NULL", ""}, _
                                 {"0", "zensetsuKaijyoNo", "TEXT", "NULL", ""}, _
                                 {"0", "zensetsuKaisaibiShonichi", "TEXT", "NULL", ""}, _
                                 {"0", "zensetsuGrade", "TEXT", "NULL", ""}, _
                                 {"0", "zensetsu1Kekka", "TEXT", "NULL", ""}, _
                                 {"0", "zensetsu1BackTori", "TEXT", "NULL", ""}, _
                                 {"0", "zensetsu2Kekka", "TEXT", "NULL", ""}, _
                                 {"0", "zensetsu2BackTori", "TEXT", "NULL", ""}, _
                                 {"0", "zensetsu3Kekka", "TEXT", "NULL", ""}, _
                                 {"0", "zensetsu3BackTori", "TEXT", "NULL", ""}, _
                                 {"0", "zensetsu4Kekka", "TEXT", "NULL", ""}, _
                                 {"0", "zensetsu4BackTori", "TEXT", "NULL", ""}, _
                                 {"0", "lineNarabiIchi", "TEXT", "NULL", ""} _
                                 }

    Public TABLE_KAIME As String = "Kaime"
    ''' <summary>
    ''' Keyed by the race key plus noId. noId has REAL affinity, so 1 and 1.0 address the same row.
    ''' Every non-key column except hokenFlg is NOT NULL.
    ''' </summary>
    Public COL_KAIME(,) As String = {{"1", "kaisaibi", "TEXT", "NOT NULL", ""}, _
                                 {"1", "kaijyoNo", "TEXT", "NOT NULL", ""}, _
                                 {"1", "raceNo", "TEXT", "NOT NULL", ""}, _
                                 {"1", "noId", "REAL", "NOT NULL", ""}, _
                                 {"0", "kachishiki", "TEXT", "NOT NULL", ""}, _
                                 {"0", "kaime", "TEXT", "NOT NULL", ""}, _
                                 {"0", "choseimaeKonyuOdds", "REAL", "NOT NULL", ""}, _
                                 {"0", "toshikin", "REAL", "NOT NULL", ""}, _
                                 {"0", "hokenFlg", "TEXT", "NULL", ""} _
                                 }

    Public TABLE_SHUSHIHYO As String = "ShushiHyo"
    ''' <summary>
    ''' Keyed by the race key plus denwashimekiri; toshiKin, haraimodoshi and rieki are the only
    ''' columns GetSqlUpdateCmd rewrites for this table.
    ''' </summary>
    Public COL_SHUSHIHYO(,) As String = {{"1", "kaisaibi", "TEXT", "NOT NULL", ""}, _
                                 {"1", "kaijyoNo", "TEXT", "NOT NULL", ""}, _
                                 {"1", "raceNo", "TEXT", "NOT NULL", ""}, _
                                 {"1", "denwashimekiri", "TEXT", "NULL", ""}, _
                                 {"0", "toshiKin", "REAL", "NULL", ""}, _
                                 {"0", "haraimodoshi", "REAL", "NULL", ""}, _
                                 {"0", "rieki", "REAL", "NULL", ""} _
                                 }

    Public TABLE_KONYURIREKI As String = "KonyuRireki"
    ''' <summary>
    ''' Keyed by the race key plus konyuKai and noId, so one noId may appear once for each konyuKai
    ''' value; only torokuNichiji may be NULL.
    ''' </summary>
    Public COL_KONYURIREKI(,) As String = {{"1", "kaisaibi", "TEXT", "NOT NULL", ""}, _
                                 {"1", "kaijyoNo", "TEXT", "NOT NULL", ""}, _
                                 {"1", "raceNo", "TEXT", "NOT NULL", ""}, _
                                 {"1", "konyuKai", "REAL", "NOT NULL", ""}, _
                                 {"1", "noId", "REAL", "NOT NULL", ""}, _
                                 {"0", "kachishiki", "TEXT", "NOT NULL", ""}, _
                                 {"0", "kaime", "TEXT", "NOT NULL", ""}, _
                                 {"0", "toshikin", "REAL", "NOT NULL", ""}, _
                                 {"0", "torokuNichiji", "TEXT", "NULL", ""} _
                                 }

    ''' <summary>
    ''' Builds the connection string from DataBasePath, DATABASE_COMDB_FILENAME and
    ''' DATABASE_EXTENSION, then appends pooling, format and durability settings. With mode 2 it
    ''' reads Data Source = &lt;DataBasePath&gt;\&lt;name&gt;.db;Pooling = false;Version =
    ''' 3;LegacyFormat = False;SyncMode = …;JournalMode = …. GetConnectDB and CheckCreateTable both
    ''' call it, so they open the same file with the same settings while the public fields stay
    ''' unchanged.
    ''' </summary>
    Public Function GetComDBConnectionString() As String

        Dim sb As New System.Text.StringBuilder("")


        sb.Append("Data Source = ")
        sb.Append(DataBasePath)
        ' The separator is added here because DataBasePath is built without a trailing backslash.
        sb.Append("\")
        sb.Append(DATABASE_COMDB_FILENAME)
        sb.Append(".")
        sb.Append(DATABASE_EXTENSION)

        'ポーリングを無効にする指定(これがないとDB使用後.sqlite-journalファイルが残る)
        '「Pooling = true」だと接続時間を毎回測る為か、僅かの時間中.sqlite-journalファイル削除が
        'できず残ってしまうケースはあった。無効にして影響があったことがないため無効のままとする
        sb.Append(";Pooling = false")

        'DB作成時に固定で指定したいことがあれば記述する必要あり(今は問題なし)
        'http://www.codeproject.com/Articles/43438/Connection-Strings-for-SQLite
        sb.Append(";Version = 3;LegacyFormat = False")

        ' A value other than 1 or 2 matches no Case, so neither SyncMode nor JournalMode is
        ' appended and the provider defaults apply.
        Select Case DATABASE_REGISTER_MODE

            Case 1

                sb.Append(";SyncMode = ")
                'http://www.sqlite.org/pragma.html#pragma_synchronous
                'PCのクラッシュOFFだと
                'アプリがクラッシュした場合でもコミットの措置にてデータが保存されることは保護される
                sb.Append(Convert.ToInt32(System.Data.SQLite.SynchronizationModes.Off))

                sb.Append(";JournalMode = ")
                'http://www.sqlite.org/pragma.html#pragma_journal_mode
                'Memoryだとアプリがクラッシュするとコミットできないため保護されない
                'NTFS以外では矛盾が起こる可能性は機器の運を宛にするしかない
                sb.Append(Convert.ToInt32(System.Data.SQLite.SQLiteJournalModeEnum.Memory))

            Case 2

                sb.Append(";SyncMode = ")
                'http://www.sqlite.org/pragma.html#pragma_synchronous
                'アプリがクラッシュしてもコミットの措置をしていればデータは保存されることが保証される
                sb.Append(Convert.ToInt32(System.Data.SQLite.SynchronizationModes.Normal))

                ' Write-ahead logging keeps -wal and -shm files next to the database, so copying
                ' only the .db file while it is in use can miss recent commits.
                sb.Append(";JournalMode = ")
                'http://www.sqlite.org/pragma.html#pragma_journal_mode
                sb.Append(Convert.ToInt32(System.Data.SQLite.SQLiteJournalModeEnum.Wal))

        End Select

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Opens and returns a new connection on each call. Pooling is off, so each call opens a fresh
    ''' physical connection that the caller owns and must close or dispose. Open throws if the file
    ''' cannot be reached, for example before CheckCreateTable has created the folder.
    ''' </summary>
    Public Function GetConnectDB() As SQLiteConnection

        Dim connection As SQLite.SQLiteConnection

        connection = New SQLite.SQLiteConnection(GetComDBConnectionString())
        connection.Open()

        Return connection

    End Function

    ''' <summary>
    ''' Prepares the database in order: folder, then file (opening a connection creates a missing
    ''' file), then each table and the RacerInfo index. Each statement uses IF NOT EXISTS, so
    ''' repeated calls leave existing objects untouched. A table that already exists is never
    ''' altered, so a column added to a COL_ array later does not reach a file created earlier.
    ''' </summary>
    Public Sub CheckCreateTable()

        Try

            ' The folder must exist before Open, because SQLite creates a missing database file
            ' but not missing folders.
            If My.Computer.FileSystem.DirectoryExists(DataBasePath) = False Then
                My.Computer.FileSystem.CreateDirectory(DataBasePath)
            End If

            Using connection As SQLite.SQLiteConnection = New SQLite.SQLiteConnection(GetComDBConnectionString())

                connection.Open()

                ' One command object is reused, with only CommandText changing. The statements run
                ' one by one with no explicit transaction, so a failure partway keeps the tables
                ' already created.
                Using command As SQLiteCommand = connection.CreateCommand()


                    command.CommandText = GetTableCreateSqlText(TABLE_KAISAIINFO, COL_KAISAIINFO)
                    command.ExecuteNonQuery()

                    command.CommandText = GetTableCreateSqlText(TABLE_RACEINFO, COL_RACEINFO)
                    command.ExecuteNonQuery()

                    command.CommandText = GetTableCreateSqlText(TABLE_RACERINFO, COL_RACERINFO)
                    command.ExecuteNonQuery()

                    ' RacerInfo must exist before its index. torokuBango matches the column
                    ' torokubango because SQLite compares identifiers without regard to case.
                    command.CommandText = "CREATE INDEX IF NOT EXISTS " & TABLE_RACERINFO & "_INDEX1 ON " & TABLE_RACERINFO & "(torokuBango)"
                    command.ExecuteNonQuery()

                    command.CommandText = GetTableCreateSqlText(TABLE_KAIME, COL_KAIME)
                    command.ExecuteNonQuery()

                    command.CommandText = GetTableCreateSqlText(TABLE_SHUSHIHYO, COL_SHUSHIHYO)
                    command.ExecuteNonQuery()

                    command.CommandText = GetTableCreateSqlText(TABLE_KONYURIREKI, COL_KONYURIREKI)
                    command.ExecuteNonQuery()

                End Using

                connection.Close()

            End Using

        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its original stack trace.
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' Builds CREATE TABLE IF NOT EXISTS text from a column array. Every row becomes "name type
    ''' nullability," in array order, then rows flagged "1" are gathered in array order into one
    ''' PRIMARY KEY(...) clause. Each definition ends with a comma that only that clause follows, so
    ''' the array needs at least one key row for valid SQL. For COL_KAIME the text ends ...,hokenFlg
    ''' TEXT NULL,PRIMARY KEY(kaisaibi,kaijyoNo,raceNo,noId)).
    ''' </summary>
    Public Function GetTableCreateSqlText(pTableName As String, pColNames(,) As String) As String

        Dim sb As New System.Text.StringBuilder("")

        sb.Append("CREATE TABLE IF NOT EXISTS ")
        sb.Append(pTableName)
        sb.Append(" (")

        Dim iWork As Integer = 0

        ' UBound on dimension 1 gives the last row index, so a five-row array runs i from 0 to 4.
        For i As Integer = 0 To UBound(pColNames, 1)

            sb.Append(pColNames(i, 1))
            sb.Append(" ")
            sb.Append(pColNames(i, 2))
            sb.Append(" ")
            sb.Append(pColNames(i, 3))
            sb.Append(",")

        Next i

        Dim iCnt As Integer

        iCnt = 0
        For i As Integer = 0 To UBound(pColNames, 1)

            ' The key columns appear in row order, so moving a key row in the array changes the
            ' column order of the primary key for newly created tables.
            If pColNames(i, 0) = "1" Then

                iCnt = iCnt + 1
                If iCnt = 1 Then
                    sb.Append("PRIMARY KEY(")
                Else
                    sb.Append(",")
                End If

                sb.Append(pColNames(i, 1))

            End If

        Next i

        ' Closes the PRIMARY KEY list; the ")" after it closes the column list.
        If iCnt <> 0 Then
            sb.Append(")")
        End If

        sb.Append(")")

        Return sb.ToString()

    End Function

    Public Function GetSqlUpdateCmd(ByRef pSqlCon As SQLiteConnection, pTableName As String, pColNames(,) As String) As SQLiteCommand

        Dim sb As New System.Text.StringBuilder("")

        sb.Append("UPDATE ")
        sb.Append(pTableName)

        Dim iWork As Integer = 0

        For i As Integer = 0 To UBound(pColNames, 1)

            ' The SET list needs at least one "0" row; an array of key columns alone would give
            ' UPDATE name WHERE ..., which SQLite rejects.
            If pColNames(i, 0) = "0" Then

                iWork = iWork + 1
                If iWork = 1 Then
                    sb.Append(" SET ")
                Else
                    sb.Append(",")
                End If

                sb.Append(pColNames(i, 1))
                sb.Append(" = @")
                sb.Append(pColNames(i, 1))

            End If

        Next i

        ' The counter is reset so the first key column gets WHERE and each later one gets AND.
        iWork = 0

        For i As Integer = 0 To UBound(pColNames, 1)

            ' A key column holding NULL never matches, since "=" with NULL is not true in SQL. An
            ' array with no key rows gets no WHERE, so the update would reach every row.
            If pColNames(i, 0) = "1" Then

                iWork = iWork + 1
                If iWork = 1 Then
                    sb.Append(" WHERE ")
                Else
                    sb.Append(" AND ")
                End If

                sb.Append(pColNames(i, 1))
                sb.Append(" = @")
                sb.Append(pColNames(i, 1))

            End If

        Next i

        Dim cmd As New SQLiteCommand(sb.ToString(), pSqlCon)

        ' Parameters are added for all columns, keys included. Each has SourceColumn set to its
        ' column name, so a data adapter copies values from the DataRow field of the same name.
        For i As Integer = 0 To UBound(pColNames, 1)

            Dim sqlParam As New System.Data.SQLite.SQLiteParameter
            sqlParam.ParameterName = "@" & pColNames(i, 1)
            sqlParam.SourceColumn = pColNames(i, 1)
            cmd.Parameters.Add(sqlParam)

        Next i

        Return cmd

    End Function

    Public Function GetSqlInsertCmd(ByRef pSqlCon As SQLiteConnection, pTableName As String, pColNames(,) As String) As SQLiteCommand

        Dim sb As New System.Text.StringBuilder("")

        sb.Append("INSERT INTO ")
        sb.Append(pTableName)
        sb.Append(" (")

        For i As Integer = 0 To UBound(pColNames, 1)
            ' The comma goes before every name but the first, so the list never ends in a comma.
            If i > 0 Then
                sb.Append(",")
            End If
            sb.Append(pColNames(i, 1))
        Next i

        sb.Append(") VALUES (")

        For i As Integer = 0 To UBound(pColNames, 1)
            If i > 0 Then
                sb.Append(",")
            End If
            sb.Append("@")
            sb.Append(pColNames(i, 1))
        Next i

        sb.Append(")")

        Dim cmd As New SQLiteCommand(sb.ToString(), pSqlCon)

        ' The parameter names match the placeholders exactly; the SourceColumn mapping works as in
        ' GetSqlUpdateCmd.
        For i As Integer = 0 To UBound(pColNames, 1)

            Dim sqlParam As New System.Data.SQLite.SQLiteParameter
            sqlParam.ParameterName = "@" & pColNames(i, 1)
            sqlParam.SourceColumn = pColNames(i, 1)
            cmd.Parameters.Add(sqlParam)

        Next i

        Return cmd

    End Function

End Module
