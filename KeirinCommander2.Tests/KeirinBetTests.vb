Imports System.Data.SQLite
Imports System.Reflection
Imports KeirinCom
Imports KeirinCommander2

''' <summary>
''' Vote, deposit, settlement and balance on the betting site (KeirinBet). No browser engine runs
''' here and the site is not reached, so these tests cover what the code checks before any page
''' loads, the end it comes to when no page ever loads, the log of a call, and what a vote leaves
''' in the database. Message boxes are answered by Dialogs (MainFormTests.vb).
''' </summary>
<Collection("Forms")>
Public Class KeirinBetTests
    Implements IDisposable

    ' The log of these calls goes to a folder of its own (Kcommon.LogCom: LocalApplicationData\appID\log).
    Private ReadOnly _AppID As String = "kc2-bet-" & Guid.NewGuid.ToString("N")
    Private ReadOnly _Bet As New KeirinBet("1")
    Private Shared ReadOnly BLANK As New KeirinBet.LoginInfoStruct
    ' LoginCom's refusal when no ID is set; the forms' own refusal when any login value is missing.
    Private Const ID_NOT_SET As String = "ログイン情報（インターネット投票認証ID）が未設定です。" & vbCr & "投票ログイン情報設定画面で、設定を行ってください。"
    Private Const LOGIN_NOT_SET As String = "投票サイトのログイン情報が設定されていません。" & vbCr & vbCr & "メイン画面の［ログイン設定］で設定してください。"

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim wDir As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), _AppID)
        If IO.Directory.Exists(wDir) Then IO.Directory.Delete(wDir, True)
    End Sub

    ''' <summary>Bet lines 1..n (slot 0 unused, as the program keeps them): 3連単 1-2-3, 1-2-4, … at the given stakes.</summary>
    Private Shared Function Lines(ParamArray pKin As Integer()) As KaimeCom.KaimeStruct()
        Dim w(pKin.Length) As KaimeCom.KaimeStruct
        For i As Integer = 1 To pKin.Length
            w(i).kachishiki = 6
            w(i).kaime = "1-2-" & (i + 2).ToString
            w(i).konyuKin = pKin(i - 1)
        Next
        Return w
    End Function

    ''' <summary>The login data the program's forms read (ログイン情報1).</summary>
    Private Shared Sub SaveLogin(ByVal pId As String, ByVal pPwd As String, ByVal pAn As String)
        RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1")
        RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginId1", pId)
        RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "Password1", pPwd)
        RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "AnsyoNo1", pAn)
    End Sub

    Private Const RACE As String = " WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo"

    ''' <summary>The first column of pSql's rows as text, for race 2024-05-29 弥彦(21) 1R.</summary>
    Private Shared Function Query(ByVal pSql As String) As List(Of String)
        Dim wList As New List(Of String)
        Using cn As SQLiteConnection = DBManager.GetConnectDB(), cmd As New SQLiteCommand(pSql, cn)
            cmd.Parameters.AddWithValue("@kaisaibi", "20240529")
            cmd.Parameters.AddWithValue("@kaijyoNo", "21")
            cmd.Parameters.AddWithValue("@raceNo", "01")
            Using r As SQLiteDataReader = cmd.ExecuteReader()
                While r.Read()
                    wList.Add(CStr(r(0)))
                End While
            End Using
        End Using
        Return wList
    End Function

    <Fact>
    Public Sub TohyoShoriRefusesBeforeAnyPage()
        Dim wMany(10000) As KaimeCom.KaimeStruct
        wMany(1).konyuKin = 100
        ' Automatic mode (1) reports by exception. The bet lines are checked before the login data.
        Dim wCases = {(Lines(), "Ｅ買数", "購入する買目がありません。"),
                      (Lines(0, 0), "Ｅ購金", "買目の購入金額が全て０円です。"),
                      (wMany, "Ｅ買数", "購入する買目が多すぎます。"),
                      (Lines(100, 0), "Ｅパス", ID_NOT_SET)}
        Dim wTime As Stopwatch = Stopwatch.StartNew
        For Each c In wCases
            Dim wKaime As KaimeCom.KaimeStruct() = c.Item1
            Dim ex = Assert.Throws(Of KeirinBetSkipException)(Sub() _Bet.TohyoShori("t", _AppID, "21", "01", wKaime, BLANK, 1, 0))
            Assert.Equal(c.Item2, ex.shortMessage)
            Assert.Equal(c.Item3, ex.Message)
            Assert.DoesNotContain(wKaime, Function(k) k.tohyoFlg <> 0)
        Next
        ' A page wait lasts over 30 s; none was started.
        Assert.True(wTime.Elapsed.TotalSeconds < 20, wTime.Elapsed.ToString)

        ' Any other mode is a bad parameter, which is shown rather than thrown.
        Dim wDialogs As New Dialogs()
        Using wDialogs
            _Bet.TohyoShori("t", _AppID, "21", "01", Lines(100), BLANK, 2, 0)
        End Using
        Assert.Equal({"パラメータが不正です"}, wDialogs.Shown)
    End Sub

    <Fact>
    Public Sub LoginComRefusesAMissingPasswordOrPin()
        Dim wNoBrowser As ExWebBrowser = Nothing
        Dim wCases = {(New KeirinBet.LoginInfoStruct With {.id = "user1", .pwd = " ", .an = "1357"}, "インターネット投票パスワード"),
                      (New KeirinBet.LoginInfoStruct With {.id = "user1", .pwd = "pass1", .an = ""}, "電話投票暗証番号")}
        For Each c In wCases
            Dim ex = Assert.Throws(Of KeirinBetSkipException)(Sub() _Bet.LoginCom("t", _AppID, c.Item1, wNoBrowser))
            Assert.Equal("ログイン情報（" & c.Item2 & "）が未設定です。" & vbCr & "投票ログイン情報設定画面で、設定を行ってください。", ex.Message)
        Next
    End Sub

    ''' <summary>
    ''' With login data set, the vote logs in twice (UpdateCom, then its own LoginCom); each waits
    ''' about 31 s for a page that never loads here, and the second wait ends the vote with a retry.
    ''' </summary>
    <Fact>
    Public Sub TohyoShoriEndsWithARetryWhenNoPageLoads()
        Dim wLogin As New KeirinBet.LoginInfoStruct With {.id = "kc2user01", .pwd = "Pw-secret9", .an = "7391"}
        Dim wKaime As KaimeCom.KaimeStruct() = Lines(100, 200)
        Dim wTime As Stopwatch = Stopwatch.StartNew
        Dim ex = Assert.Throws(Of KeirinBetRetryException)(Sub() _Bet.TohyoShori("t", _AppID, "21", "01", wKaime, wLogin, 1, 0))
        Assert.Equal("一定時間を過ぎてもサーバーからの" & vbCr & "応答がビジー状態のため処理を中断します。", ex.Message)
        Assert.InRange(wTime.Elapsed.TotalSeconds, 60, 90)
        Assert.DoesNotContain(wKaime, Function(k) k.tohyoFlg <> 0)

        ' The call's start, failure and end are logged through Kcommon.LogCom, with no ID, password or PIN.
        Dim wLog As String() = IO.Directory.GetFiles(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), _AppID, "log")).SelectMany(Function(p) IO.File.ReadAllLines(p)).ToArray
        Assert.Contains(wLog, Function(l) l.Contains("] 開始 ") AndAlso l.Contains("買目2点 合計300円"))
        Assert.Contains(wLog, Function(l) l.Contains("] 失敗(RETRY:) 手順2 ログインの途中 理由=一定時間を過ぎてもサーバーからの 買えた0/2点"))
        Assert.Contains(wLog, Function(l) l.Contains("] 終了 結果=失敗(RETRY:)"))
        Assert.DoesNotContain(wLog, Function(l) l.Contains("kc2user01") OrElse l.Contains("Pw-secret9") OrElse l.Contains("7391"))
    End Sub

    <Fact>
    Public Sub NyukinFormRefusesABadAmountOrMissingLoginData()
        SaveLogin("", "", "")
        RegistryCom.SaveCurrentUserRegistry(REG_NYUKIN_SUBKEY, "Nyukin", "10000")
        Using f As New NyukinForm
            f.Show()
            Dim wDialogs As New Dialogs()
            Using wDialogs
                For Each wText In {"abc", "50", "150", "１０００"}
                    f.TxtNyukin.Text = wText
                    f.BtnNyukin.PerformClick()
                Next
            End Using
            Assert.Equal({"金額が不正です。",
                          "入金指示金額(半角数字)は100円～9,990,000円" & vbCr & "の範囲で指定してください。",
                          "入金指示金額は100円単位で指定してください。",
                          LOGIN_NOT_SET}, wDialogs.Shown)
            ' Full-width digits are read as narrow ones; nothing is saved before every check passes.
            Assert.Equal("1000", f.TxtNyukin.Text)
            Assert.Equal("10000", RegistryCom.GetCurrentUserRegistry(REG_NYUKIN_SUBKEY, "Nyukin", ""))
            Assert.True(f.BtnNyukin.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ZandakaFormShowsAndClearsTheStoredBalanceAndRefusesWithoutLoginData()
        RegistryCom.SaveCurrentUserRegistry(REG_ZANDAKA_SUBKEY, "KonyuGendoKin", "12345")
        RegistryCom.SaveCurrentUserRegistry(REG_ZANDAKA_SUBKEY, "KonyuKanoBetSu", "67")
        SaveLogin("", "", "")
        Using f As New ZandakaForm
            f.Show()
            Assert.Equal("12,345 円", f.FlexGridZandaka(0, 1))
            Assert.Equal("67 点", f.FlexGridZandaka(1, 1))
            f.BtnClear.PerformClick()
            Assert.Equal("0 円", f.FlexGridZandaka(0, 1))
            Assert.Equal("0", RegistryCom.GetCurrentUserRegistry(REG_ZANDAKA_SUBKEY, "KonyuKanoBetSu", ""))

            ' 最新情報 without login data: LoginCom refuses before any page, the message is shown
            ' and the balance read as nothing is stored as 0.
            RegistryCom.SaveCurrentUserRegistry(REG_ZANDAKA_SUBKEY, "KonyuGendoKin", "5000")
            Dim wDialogs As New Dialogs()
            Using wDialogs
                f.BtnRefresh.PerformClick()
            End Using
            Assert.Equal({ID_NOT_SET}, wDialogs.Shown)
            Assert.Equal("0", RegistryCom.GetCurrentUserRegistry(REG_ZANDAKA_SUBKEY, "KonyuGendoKin", ""))
            Assert.True(f.BtnRefresh.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' The race card's 車券購入 on its bet list, and what RecordShushi (run after a vote) writes.
    ''' </summary>
    <Fact>
    Public Sub RaceCardVoteChecksTheBetListAndRecordShushiWritesTheHistory()
        ' A database of its own (the tables only), given back to the collection's other tests after.
        Dim wPath As String = DBManager.DataBasePath
        DBManager.DataBasePath = IO.Path.Combine(IO.Path.GetTempPath(), "kc2-bet-" & Guid.NewGuid.ToString("N"))
        Try
            DBManager.CheckCreateTable()
            SaveLogin("", "", "")
            Dim wKaimeField As FieldInfo = GetType(KeirinRaceCardForm).GetField("_Kaime", BindingFlags.Instance Or BindingFlags.NonPublic)
            Dim wRecord As MethodInfo = GetType(KeirinRaceCardForm).GetMethod("RecordShushi", BindingFlags.Instance Or BindingFlags.NonPublic)
            Dim wDialogs As New Dialogs()
            Using wDialogs
                Using card As New KeirinRaceCardForm("20240529", "21", "01")
                    card.Show()
                    For Each wKaime In {Lines(), Lines(0, 0), Lines(100, 200)}
                        wKaimeField.SetValue(card, wKaime)
                        card.BtnTohyo.PerformClick()
                    Next
                    ' The last list is confirmed (はい), and KeirinBet refuses it for the missing login data.
                    Assert.Equal({"ベットする買目がありません。", "購入金額の合計が０円です。", "車券を購入しますか？",
                                  ID_NOT_SET, "車券購入ができませんでした。"}, wDialogs.Shown)
                    Assert.True(card.BtnTohyo.Enabled)

                    ' Two votes on the race: only the lines KeirinBet marked bought are recorded, each
                    ' vote as the next round, and the race's one total row sums both.
                    Dim wVote1 As KaimeCom.KaimeStruct() = Lines(100, 0, 300)
                    wVote1(1).tohyoFlg = 1 : wVote1(3).tohyoFlg = 1
                    wRecord.Invoke(card, New Object() {"20240529", "21", "01", "1530", wVote1})
                    Dim wVote2 As KaimeCom.KaimeStruct() = Lines(500)
                    wVote2(1).tohyoFlg = 1
                    wRecord.Invoke(card, New Object() {"20240529", "21", "01", "1530", wVote2})
                End Using
            End Using
            ' RecordShushi showed no error.
            Assert.Equal(5, wDialogs.Shown.Count)
            Assert.Equal({"1 1 1-2-3 100", "1 2 1-2-5 300", "2 1 1-2-3 500", "ShushiHyo 1 900 -900"},
                         Query("SELECT CAST(konyuKai AS INTEGER) || ' ' || CAST(noId AS INTEGER) || ' ' || kaime || ' ' || CAST(toshikin AS INTEGER) FROM KonyuRireki" & RACE & " ORDER BY konyuKai, noId").Concat(
                         Query("SELECT 'ShushiHyo ' || COUNT(*) || ' ' || CAST(SUM(toshiKin) AS INTEGER) || ' ' || CAST(SUM(rieki) AS INTEGER) FROM ShushiHyo" & RACE)))
        Finally
            IO.Directory.Delete(DBManager.DataBasePath, True)
            DBManager.DataBasePath = wPath
        End Try
    End Sub

End Class
