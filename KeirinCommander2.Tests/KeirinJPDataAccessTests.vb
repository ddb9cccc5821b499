Imports System.Configuration
Imports System.Data.SQLite
Imports System.IO
Imports KeirinCom

''' <summary>
''' Tests that talk to the racing site's stand-in share it and run one at a time.
''' </summary>
<CollectionDefinition("KeirinJP stand-in")>
Public Class KeirinJPStandInCollection
    Implements ICollectionFixture(Of KeirinJPStandIn)
End Class

''' <summary>
''' The stand-in (stubs/KeirinJPServer) at the KeirinJPJsonUrl of the tests' App.config, serving a
''' copy of its data folder (the day 2024-05-29) to which a test may add answers of its own. The
''' copy, beside the tests, is made afresh for each run and also holds the tests' databases.
''' </summary>
Public Class KeirinJPStandIn
    Implements IDisposable

    Public ReadOnly DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StandInData")
    Private ReadOnly _Server As KeirinJPServer.KeirinJPServer

    Public Sub New()
        If Directory.Exists(DataFolder) Then Directory.Delete(DataFolder, True)
        Directory.CreateDirectory(DataFolder)
        For Each wFile In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
            File.Copy(wFile, Path.Combine(DataFolder, Path.GetFileName(wFile)))
        Next
        _Server = New KeirinJPServer.KeirinJPServer(ConfigurationManager.AppSettings("KeirinJPJsonUrl"), DataFolder)
        _Server.Start()
    End Sub

    ''' <summary>
    ''' Serves pJson for the answer named pName (type_key, as in the data folder).
    ''' </summary>
    Public Sub Add(ByVal pName As String, ByVal pJson As String)
        File.WriteAllText(Path.Combine(DataFolder, pName & ".json"), pJson)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Server.Dispose()
    End Sub
End Class

''' <summary>
''' The downloads of KeirinJPDataAccess and their storing by DBAccess, against the stand-in's day
''' 2024-05-29: meetings 21 (F1, first day; race 1 run, race 2 refunded) and 35 (G3, second day;
''' both races on sale, car 7 of race 2 a substitute), 7 riders a race.
''' </summary>
<Collection("KeirinJP stand-in")>
Public Class KeirinJPDataAccessTests

    Private Const DAY As String = "20240529"
    Private ReadOnly _StandIn As KeirinJPStandIn
    Private ReadOnly _DataAccess As New KeirinJPDataAccess("test")

    Public Sub New(ByVal pStandIn As KeirinJPStandIn)
        _StandIn = pStandIn
    End Sub

    ''' <summary>
    ''' Points DBManager at a new database folder and creates the tables, as the start does.
    ''' </summary>
    Private Sub NewDataBase()
        DBManager.DataBasePath = Path.Combine(_StandIn.DataFolder, "DataBase" & Guid.NewGuid.ToString("N"))
        DBManager.CheckCreateTable()
    End Sub

    Private Shared Function Query(ByVal pSql As String) As DataTable
        Dim wTable As New DataTable
        Using wConnection = DBManager.GetConnectDB()
            Using wAdapter As New SQLiteDataAdapter(pSql, wConnection)
                wAdapter.Fill(wTable)
            End Using
        End Using
        Return wTable
    End Function

    <Fact>
    Public Sub GetBangumiDataReadsTheDaysMeetingsRacesAndRiders()
        Dim wBangumi = _DataAccess.GetBangumiData(DAY, Nothing)

        Assert.Equal(2, UBound(wBangumi))
        With wBangumi(1)
            Assert.Equal({"K20240529-21", "21", "弥彦", "5", "1", "弥彦さつき賞"}, {.encPrmK, .kaijyoNo, .kaijyoName, .grade, .nichime, .title})
            With .raceInfo(1)
                Assert.Equal({"R20240529-21-01", "01", "A級予選", "1045", "10:45", "1050"}, {.encPrmR, .raceNo, .raceName, .denwashimekiri, .denwashimekiriMoji, .shussoTime})
                Assert.Equal(7, .ninzu)
                Assert.Equal("0", .hatubaiFlg(1))
                Assert.Equal("315-72-46", .lineKeitai)
                Assert.Equal("3-15-157/3=1-5", .yosoKaime)
                Assert.Equal({"高橋 悠真", "A1", "◎"}, {.RacerInfo(3).shiMei, .RacerInfo(3).kyuNow, .RacerInfo(3).yosoMark})
                Assert.Equal(101D, .RacerInfo(3).tyo4mKyosoTokuten)
                Assert.Equal(6, .RacerInfo(7).wakuban)
            End With
            Assert.Equal("R20240529-21-02", .raceInfo(2).encPrmR)
            Assert.Null(.raceInfo(3).encPrmR)
        End With
        With wBangumi(2)
            Assert.Equal({"35", "平塚", "4", "2"}, {.kaijyoNo, .kaijyoName, .grade, .nichime})
            Assert.Equal("1", .raceInfo(1).hatubaiFlg(7))
            Assert.Equal({"7", "1"}, {.raceInfo(1).RacerInfo(2).konsetsu1Kekka, .raceInfo(1).RacerInfo(2).konsetsu1BackTori})
            Assert.Equal({"1", "0"}, {.raceInfo(2).RacerInfo(7).hojyuFlg, .raceInfo(2).RacerInfo(6).hojyuFlg})
        End With

        ' A day the site holds nothing for: no meetings, no error.
        Assert.Equal(0, UBound(_DataAccess.GetBangumiData("20240530", Nothing)))
    End Sub

    <Fact>
    Public Sub GetRaceInfoDataRefreshesOneRacesCard()
        With _DataAccess.GetRaceInfoData("R20240529-35-02")
            Assert.Equal({"1", "1", "1", "1", "1", "1", "1"}, .hatubaiFlg.Skip(1).Take(7))
            Assert.Equal({"予想 花子", "競輪日報", "137-52-64", "1-37-375/1=3-7"}, {.yosoinTeikyo, .senComTeikyo, .lineKeitai, .yosoKaime})
            Assert.Equal({"◎", "0", "6-6", "0-2", "1"}, {.RacerInfo(1).yosoMark, .RacerInfo(1).hojyuFlg, .RacerInfo(1).taisenSeisekiSogo, .RacerInfo(1).taisenSeiseki2, .RacerInfo(1).lineNarabiIchi})
            Assert.Equal(10, .RacerInfo(1).tyo1yNigeCnt)
            Assert.Equal(3.93D, .RacerInfo(2).gearbaisokuA)
            Assert.Equal({7, "1", "▲"}, {.RacerInfo(7).shaban, .RacerInfo(7).hojyuFlg, .RacerInfo(7).yosoMark})
        End With
    End Sub

    <Fact>
    Public Sub GetOddsDataPutsEveryOddsAtItsCombinationsSlot()
        Dim wOdds = _DataAccess.GetOddsData("R20240529-21-01")

        Assert.Equal({"1035", "1035", "1035", "1035", "1035", "1035", "1035"}, {wOdds.odds1UpdTime, wOdds.odds2UpdTime, wOdds.odds3UpdTime, wOdds.odds4UpdTime, wOdds.odds5UpdTime, wOdds.odds6UpdTime, wOdds.odds7UpdTime})
        Assert.Equal({3456, 23456, 4567, 12345, 8765, 98765, 34567}, {wOdds.vote1, wOdds.vote2, wOdds.vote3, wOdds.vote4, wOdds.vote5, wOdds.vote6, wOdds.vote7})
        Assert.Equal({105, 360, 180, 180, 180, 2520, 420}, {wOdds.odds1, wOdds.odds2, wOdds.odds3, wOdds.odds4, wOdds.odds5, wOdds.odds6, wOdds.odds7}.Select(Function(s) s.Length))
        ' Combinations of cars 8 and 9 stay dashes.
        Assert.Equal(30 * 5, wOdds.odds2.Count(Function(c) c = "-"c))
    End Sub

    <Fact>
    Public Sub GetResultDataReadsPlacesAndPayouts()
        With _DataAccess.GetResultData("R20240529-21-01")
            Assert.Equal({"1", "0"}, {.kakuteiFlg, .chushiFlg})
            Assert.Equal({"1=3:600:1", "3-1:1160:1", "3-1:1160:1", "1=3:600:1", "1=3:230:1/3=5:280:2/1=5:330:3", "3-1-5:4140:1", "1=3=5:780:1"},
                         {.result1, .result2, .result3, .result4, .result5, .result6, .result7})
            Assert.Equal({"1", "", "逃げ", "B"}, {.RacerInfo(3).kekkaChakujyun, .RacerInfo(3).kekkaChakusa, .RacerInfo(3).kekkaKimarite, .RacerInfo(3).kekkaHB})
            Assert.Equal({"2", "1/2車身", "11.2", "H"}, {.RacerInfo(1).kekkaChakujyun, .RacerInfo(1).kekkaChakusa, .RacerInfo(1).kekkaAgari, .RacerInfo(1).kekkaHB})
        End With
        ' Not yet run.
        With _DataAccess.GetResultData("R20240529-35-01")
            Assert.Equal({"0", "0", ""}, {.kakuteiFlg, .chushiFlg, .result1})
        End With
    End Sub

    <Fact>
    Public Sub BangumiInfoRecordStoresTheProgrammeInTheDataBase()
        NewDataBase()
        DBAccess.BangumiInfoRecord(DAY, _DataAccess.GetBangumiData(DAY, Nothing))

        Dim wKaisai = Query("SELECT kaijyoNo, grade, nichime, title FROM KaisaiInfo WHERE kaisaibi='20240529' ORDER BY kaijyoNo")
        Assert.Equal({"21|5|1|弥彦さつき賞", "35|4|2|平塚記念杯"}, wKaisai.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
        Dim wRace = Query("SELECT kaijyoNo, raceNo, encPrmR, denwashimekiri, shussoTime, ninzu, chushiFlg FROM RaceInfo WHERE kaisaibi='20240529' ORDER BY kaijyoNo, raceNo")
        Assert.Equal({"21|01|R20240529-21-01|1045|1050|7|0", "21|02|R20240529-21-02|1115|1120|7|0", "35|01|R20240529-35-01|1525|1530|7|0", "35|02|R20240529-35-02|1600|1605|7|0"},
                     wRace.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
        Assert.Equal(28L, Query("SELECT COUNT(*) FROM RacerInfo WHERE kaisaibi='20240529'").Rows(0)(0))
        Assert.Equal("高橋 悠真", Query("SELECT shiMei FROM RacerInfo WHERE kaisaibi='20240529' AND kaijyoNo='21' AND raceNo='01' AND shaban='3'").Rows(0)(0))

        ' Reloaded with race 21-02's slot now empty: its stored row goes.
        Dim wReloaded = _DataAccess.GetBangumiData(DAY, Nothing)
        wReloaded(Array.FindIndex(wReloaded, Function(b) b.kaijyoNo = "21")).raceInfo(2).raceNo = ""
        DBAccess.BangumiInfoRecord(DAY, wReloaded)
        Assert.Equal(0L, Query("SELECT COUNT(*) FROM RaceInfo WHERE kaisaibi='20240529' AND kaijyoNo='21' AND raceNo='02'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub GetSaishinStoresOddsResultAndCancellationOfOneRace()
        NewDataBase()
        DBAccess.BangumiInfoRecord(DAY, _DataAccess.GetBangumiData(DAY, Nothing))

        ' No race key given: it is looked up from the day, venue and race number.
        DBAccess.GetSaishin(DAY, "21", "01", "")
        Dim wRow = Query("SELECT * FROM RaceInfo WHERE kaisaibi='20240529' AND kaijyoNo='21' AND raceNo='01'").Rows(0)
        Assert.Equal({"1", "0", "3-1:1160:1", "3-1-5:4140:1", "1035", "23456"},
                     {CStr(wRow("kakuteiFlg")), CStr(wRow("chushiFlg")), CStr(wRow("kekka2")), CStr(wRow("kekka6")), CStr(wRow("odds2SaishinTime")), CStr(wRow("hatsubaiHyosu2"))})
        Assert.Equal(11.6D, DBAccess.GetOddsValue(2, "3-1", CStr(wRow("odds2Saishin"))))
        Assert.Equal("1", Query("SELECT kekkaChakujyun FROM RacerInfo WHERE kaisaibi='20240529' AND kaijyoNo='21' AND raceNo='01' AND shaban='3'").Rows(0)(0))

        ' The refunded race is stored as cancelled.
        DBAccess.GetSaishin(DAY, "21", "02", "R20240529-21-02")
        Assert.Equal("1", Query("SELECT chushiFlg FROM RaceInfo WHERE kaisaibi='20240529' AND kaijyoNo='21' AND raceNo='02'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ANonJsonAnswerRaisesKeirinJPResponseExceptionWithTheUrl()
        ' While the site is under maintenance it answers every request with a page, status 200.
        Dim wPage = Path.Combine(_StandIn.DataFolder, "maintenance.html")
        File.WriteAllText(wPage, "<html><body>ただいまメンテナンス中です</body></html>")
        Try
            Dim wEx = Assert.Throws(Of KeirinJPResponseException)(Function() _DataAccess.GetEncPrmK(DAY, "21"))
            Assert.Equal(ConfigurationManager.AppSettings("KeirinJPJsonUrl") & "?kday=20240529&type=JSJ057", wEx.Url)
            Assert.StartsWith("<html>", wEx.ResponseHead)
            Assert.Throws(Of KeirinJPResponseException)(Function() _DataAccess.GetOddsData("R20240529-21-01"))
        Finally
            File.Delete(wPage)
        End Try
    End Sub

    <Fact>
    Public Sub GradeAndDayTextsBecomeCodesAndTimesLoseTheirColons()
        Dim wGrades = {"GP", "GI", "G2", "GIII", "F1", "FII", "Ｇ１", "A"}
        Dim wDays = {"初日", "最終日", "3日目", "5日目", "2日目", "6日目", "4日目", "x"}
        _StandIn.Add("JSJ057_20990101", "{""kInfo"":[" & String.Join(",", Enumerable.Range(0, 8).Select(
            Function(i) String.Format("{{""encPrm"":""K20990101-{0}"",""KeirinCd"":""{0}"",""bKeirinCd"":""{0}"",""jyoName"":""場{0}"",""gradeIconChar"":""{1}"",""nitijiIconChar"":""{2}""}}", 11 + i, wGrades(i), wDays(i)))) & "]}")
        _StandIn.Add("JSJ001_K20990101-11", "{""C0201data"":{""raceName"":""t"",""C0201race"":[{""encParaR"":""R20990101-11-01""},{""encParaR"":""R20990101-11-02""},{""encParaR"":""R20990101-11-03""}]}}")
        _StandIn.Add("JSJ002_K20990101-11", "{""raceInfo"":[{""raceNo"":""3"",""shumokuName"":""x"",""dentoShimekiri"":""09:05"",""hassouYotei"":""09:10"",""kyori"":"""",""shukai"":"""",""kyosoShurui"":"""",""yudoSensyuName"":"""",""raceResult1Syaban"":"""",""raceResult2Syaban"":"""",""backCnt1Syaban"":"""",""backCnt2Syaban"":"""",""sensyuTypeInfo"":[]}]}")

        Dim wBangumi = _DataAccess.GetBangumiData("20990101", Nothing)

        Assert.Equal({"1", "2", "3", "4", "5", "6", "0", "0"}, wBangumi.Skip(1).Select(Function(b) b.grade))
        Assert.Equal({"1", "9", "3", "5", "2", "6", "4", "0"}, wBangumi.Skip(1).Select(Function(b) b.nichime))
        ' The race number is the slot and is kept with two digits; the times keep their digits.
        With wBangumi(1).raceInfo(3)
            Assert.Equal({"03", "0905", "09:05", "0910"}, {.raceNo, .denwashimekiri, .denwashimekiriMoji, .shussoTime})
            Assert.Equal("R20990101-11-03", .encPrmR)
        End With
    End Sub

    <Fact>
    Public Sub OddsAreTenthsInFiveFiguresRoundedAwayFromZeroAndCapped()
        _StandIn.Add("JST011_T-ODDS_k2", "{""data"":{""ozz2SyatanData"":{""HYOSUM_CNT"":""1,234"",""UP_DATE"":""20240530101500"",""OZZ12"":""3.4"",""OZZ13"":""12.35"",""OZZ14"":""12.25"",""OZZ21"":""1234.5"",""OZZ23"":""0.95"",""OZZ24"":""10000.0""}}}")

        Dim wOdds = _DataAccess.GetOddsData("T-ODDS")

        Dim wInfo As New KeirinInfo
        Dim Slot = Function(a As Integer, b As Integer) Mid(wOdds.odds2, (wInfo.Get2RTPos(a, b) - 1) * 5 + 1, 5)
        Assert.Equal({"00034", "00124", "00123", "12345", "00010", "99999", "-----"}, {Slot(1, 2), Slot(1, 3), Slot(1, 4), Slot(2, 1), Slot(2, 3), Slot(2, 4), Slot(3, 1)})
        Assert.Equal({"1015", "1234"}, {wOdds.odds2UpdTime, CStr(wOdds.vote2)})
        ' A bet type the site sent nothing for has no time and only dashes.
        Assert.Equal("", wOdds.odds1UpdTime)
        Assert.Equal(New String("-"c, 105), wOdds.odds1)
    End Sub

    ''' <summary>
    ''' A shown JSJ012 result whose seven bet types (result1..7 order) hold the given payout entries.
    ''' </summary>
    Private Shared Function Payouts(ByVal ParamArray pEntries() As String) As String
        Return "{""tyakujyunItemSubData"":[],""haraiGakuDispFlg"":true,""haraiGakuSubData"":{" &
            String.Join(",", {"WH2", "ST2", "WT2", "SH2", "W", "RT3", "RH3"}.Select(Function(k, i) """" & k & "HaraiGakuDispItemSubData"":[" & If(i < pEntries.Length, pEntries(i), "") & "]")) & "}}"
    End Function

    <Fact>
    Public Sub ResultMarkersAndTheCancelledFlag()
        ' Each marker is stored in place of kumiBan:haraiGaku:ninki, 特払 always as 70 yen; an entry
        ' without haraiGaku is left out.
        _StandIn.Add("JSJ012_T-MARK", Payouts("{""haraiGaku"":""未発売""}", "{""haraiGaku"":""未実施""}", "{""haraiGaku"":""中止""}", "{""haraiGaku"":""不成立""}",
                                              "{""haraiGaku"":""返還""},{""kumiBan"":""1=3""}", "{""haraiGaku"":""特払 100円""}", "{""haraiGaku"":""返還""},{""kumiBan"":""1=2=3"",""haraiGaku"":""500"",""ninki"":""(2)""}"))
        ' Refunds and no payout: cancelled, whatever bet types were not sold.
        _StandIn.Add("JSJ012_T-CANCEL", Payouts("{""haraiGaku"":""未発売""}", "{""haraiGaku"":""返還""}", "", "{""haraiGaku"":""不成立""}"))
        ' A special payout is a payout: not cancelled.
        _StandIn.Add("JSJ012_T-TOKUBARAI", Payouts("{""haraiGaku"":""返還""}", "{""haraiGaku"":""特払""}"))
        ' Payouts not shown yet: none is read.
        _StandIn.Add("JSJ012_T-UNSHOWN", "{""tyakujyunItemSubData"":[],""haraiGakuDispFlg"":false,""haraiGakuSubData"":{""WH2HaraiGakuDispItemSubData"":[{""kumiBan"":""1=3"",""haraiGaku"":""600"",""ninki"":""(1)""}]}}")

        With _DataAccess.GetResultData("T-MARK")
            Assert.Equal({":未発売:", ":未実施:", ":中止:", ":不成立:", ":返還:", ":特払70円:", ":返還:/1=2=3:500:2"}, {.result1, .result2, .result3, .result4, .result5, .result6, .result7})
            Assert.Equal({"1", "0"}, {.kakuteiFlg, .chushiFlg})
        End With
        With _DataAccess.GetResultData("T-CANCEL")
            Assert.Equal({"1", "1"}, {.kakuteiFlg, .chushiFlg})
        End With
        Assert.Equal("0", _DataAccess.GetResultData("T-TOKUBARAI").chushiFlg)
        With _DataAccess.GetResultData("T-UNSHOWN")
            Assert.Equal({"0", "0", ""}, {.kakuteiFlg, .chushiFlg, .result1})
        End With
    End Sub

End Class
