Imports KeirinCom
Imports Kcommon

''' <summary>
''' The library parts the program rests on: the fund allocation and bet-line sort of KaimeCom and the
''' lenient number reading.
''' </summary>
Public Class LibraryTests

    Private Shared Function Kaime(ByVal pKachishiki As Integer, ByVal pKaime As String, ByVal pOdds As Decimal,
                                  Optional ByVal pKonyuKin As Integer = 0) As KaimeCom.KaimeStruct
        Dim w As KaimeCom.KaimeStruct
        w.kachishiki = pKachishiki
        w.kaime = pKaime
        w.choseimaeKonyuOdds = pOdds
        w.odds = pOdds
        w.konyuKin = pKonyuKin
        Return w
    End Function

    Private Shared Function Condition(ByVal pMethodNo As Integer, Optional ByVal pRitsu As Integer = 100) As KaimeCom.ShikinHaibunConditionStruct
        ' As KeirinRaceCardForm.KaimeShikinHaibun fills it: slot i holds bet type i's own percentage
        ' (here the same for every type).
        Dim w As KaimeCom.ShikinHaibunConditionStruct
        Dim wRitsu(8) As Integer
        For i As Integer = 1 To 8
            wRitsu(i) = pRitsu
        Next
        w.oddsChoseiRitsu = wRitsu
        w.maxBetKingaku = New KeirinBet("1").GetMaxBetKingaku
        w.methodNo = pMethodNo
        Return w
    End Function

    <Fact>
    Public Sub ShikinHaibunSizesStakesByEachMethod()
        Dim wKaimeCom As New KaimeCom
        Dim wKaime() As KaimeCom.KaimeStruct = {Nothing, Kaime(2, "1-2", 4D), Kaime(6, "1-2-3", 5D), Kaime(2, "2-1", 0D)}

        ' 1: the same stake on every line, odds or not.
        Dim wCond = Condition(1)
        wCond.method1Kin = 300
        Assert.Equal({300, 300, 300}, wKaimeCom.ShikinHaibun(wCond, wKaime, "1").Skip(1).Select(Function(k) k.konyuKin))

        ' 2: the least stakes (100-yen units) with which any hit pays back the total stake + loss + profit.
        wCond = Condition(2)
        wCond.method2Sonkin = 500
        wCond.method2Rieki = 1000
        Dim wResult = wKaimeCom.ShikinHaibun(wCond, wKaime, "1")
        Assert.Equal({700, 600, 0}, wResult.Skip(1).Select(Function(k) k.konyuKin))
        ' It plans with the adjusted odds (50 %: 4.0 -> 2.0, 5.0 -> 2.5).
        wCond = Condition(2, 50)
        wCond.method2Rieki = 1000
        Assert.Equal({5000, 4000, 0}, wKaimeCom.ShikinHaibun(wCond, wKaime, "1").Skip(1).Select(Function(k) k.konyuKin))
        ' Odds whose reciprocals add up to 1 or more can never make a profit: nothing is staked.
        Dim wShort() As KaimeCom.KaimeStruct = {Nothing, Kaime(2, "1-2", 1.5D), Kaime(2, "2-1", 2D)}
        Assert.Equal({0, 0}, wKaimeCom.ShikinHaibun(wCond, wShort, "1").Skip(1).Select(Function(k) k.konyuKin))

        ' 3: the total split by 1/odds, so any hit pays about the same (4.0 and 5.0 of 9000: 5000 and 4000).
        wCond = Condition(3)
        wCond.method3Sogaku = 9000
        Assert.Equal({5000, 4000, 0}, wKaimeCom.ShikinHaibun(wCond, wKaime, "1").Skip(1).Select(Function(k) k.konyuKin))

        ' No stake above the per-line maximum.
        wCond = Condition(1)
        wCond.method1Kin = 2000000
        Assert.Equal(wCond.maxBetKingaku, wKaimeCom.ShikinHaibun(wCond, wKaime, "1")(1).konyuKin)
    End Sub

    <Fact>
    Public Sub GetSortKaimeOrdersBetLinesByTheClickedColumn()
        Dim wKaimeCom As New KaimeCom
        Dim wKaime() As KaimeCom.KaimeStruct = {Nothing, Kaime(6, "1-2-3", 0D, 100), Kaime(2, "2-1", 8D, 300), Kaime(2, "1-2", 3.5D, 100), Kaime(4, "1=2", 6D, 300)}
        Dim Order = Function(pSort As Integer) String.Join(" ", wKaimeCom.GetSortKaime(pSort, wKaime).Skip(1).Select(Function(k) k.kachishiki & ":" & k.kaime))

        ' 1 (bet type / kaime columns): bet type, then kaime.
        Assert.Equal("2:1-2 2:2-1 4:1=2 6:1-2-3", Order(1))
        ' 4 (latest odds): ascending, missing odds (0) last.
        Assert.Equal("2:1-2 4:1=2 2:2-1 6:1-2-3", Order(4))
        ' 5 (stake): largest first.
        Assert.Equal("2:2-1 4:1=2 2:1-2 6:1-2-3", Order(5))
        ' Unknown key: unchanged; the caller's array is not touched.
        Assert.Equal("6:1-2-3 2:2-1 2:1-2 4:1=2", Order(99))
        Assert.Equal("1-2-3", wKaime(1).kaime)
    End Sub

    <Fact>
    Public Sub Str2IntReadsSitePayoutTextAndIsLenient()
        Dim wCom As New TypeChangeCom
        Assert.Equal(1230, wCom.str2Int("1,230"))
        Assert.Equal(42, wCom.str2Int(" 42 "))
        Assert.Equal(3, wCom.str2Int("3.92"))
        Assert.Equal(0, wCom.str2Int("特払"))
        Assert.Equal(0, wCom.str2Int(""))
        Assert.Equal(0, wCom.str2Int(Nothing))
        Assert.Equal(0, wCom.str2Int(DBNull.Value))
        Assert.Equal(0, wCom.str2Int("99999999999"))
        Assert.Equal(3.92D, wCom.str2Dec("3.92"))
        Assert.Equal("", wCom.DBNull2Str(DBNull.Value))
    End Sub

End Class

''' <summary>
''' The odds string layout shared by the writer (KeirinJPDataAccess.GetOddsData, through the racing
''' site's stand-in) and the program's reader (DBAccess.GetOddsValue): the KeirinInfo slot functions.
''' </summary>
<Collection("KeirinJP stand-in")>
Public Class OddsSlotTests

    Private ReadOnly _StandIn As KeirinJPStandIn

    Public Sub New(ByVal pStandIn As KeirinJPStandIn)
        _StandIn = pStandIn
    End Sub

    ' 勝式ごとの JSON のデータ名・キーの頭・買い目の区切り・同じ番号を許すか・複式か・番号の上限・件数
    Private Shared ReadOnly KAKE As Object()() = {
        New Object() {1, "ozz2WakuhukuData", "OZZ", "=", True, True, 6, 21},
        New Object() {2, "ozz2SyatanData", "OZZ", "-", False, False, 9, 72},
        New Object() {3, "ozz2WakutanData", "OZZ", "-", True, False, 6, 36},
        New Object() {4, "ozz2SyahukuData", "OZZ", "=", False, True, 9, 36},
        New Object() {5, "ozzWideData", "DN_OZZ", "=", False, True, 9, 36},
        New Object() {6, "ozz3RentanData", "OZZ", "-", False, False, 9, 504},
        New Object() {7, "ozz3RenhukuData", "OZZ", "=", False, True, 9, 84}}

    ''' <summary>
    ''' Every combination of one bet type, as number arrays in the writer's loop order.
    ''' </summary>
    Private Shared Function Kumiawase(ByVal pKake As Object()) As List(Of Integer())
        Dim wList As New List(Of Integer())
        Dim wSanren As Boolean = CInt(pKake(0)) >= 6
        Dim wMax As Integer = CInt(pKake(6))
        For a As Integer = 1 To wMax
            For b As Integer = 1 To wMax
                For c As Integer = 1 To If(wSanren, wMax, 1)
                    Dim w() As Integer = If(wSanren, {a, b, c}, {a, b})
                    If w.Distinct.Count < w.Length AndAlso Not CBool(pKake(4)) Then Continue For
                    If CBool(pKake(5)) AndAlso Not w.SequenceEqual(w.OrderBy(Function(x) x)) Then Continue For
                    wList.Add(w)
                Next
            Next
        Next
        Return wList
    End Function

    ''' <summary>
    ''' Odds unique to each combination: "1-2-3" gets 123.4, "2=5" gets 25.4.
    ''' </summary>
    Private Shared Function OddsOf(ByVal pKumi() As Integer) As Decimal
        Return CDec(String.Join("", pKumi)) + 0.4D
    End Function

    <Fact>
    Public Sub OddsStringWrittenByGetOddsDataIsReadBackAtTheSameSlotsByDBAccess()
        ' The site's JST011 answers: every combination with its own odds, plus for 2車単 and 3連単 a
        ' key with a car twice (no combination), which must not move any slot.
        For Each wKake In KAKE
            Dim wSb As New Text.StringBuilder("{""data"":{""" & CStr(wKake(1)) & """:{""HYOSUM_CNT"":""10"",""UP_DATE"":""202405291234""")
            For Each wKumi In Kumiawase(wKake)
                wSb.Append(",""" & CStr(wKake(2)) & String.Join("", wKumi) & """:""" & OddsOf(wKumi).ToString(Globalization.CultureInfo.InvariantCulture) & """")
            Next
            If CInt(wKake(0)) = 2 Then wSb.Append(",""OZZ11"":""1.1""")
            If CInt(wKake(0)) = 6 Then wSb.Append(",""OZZ112"":""1.1""")
            _StandIn.Add("JST011_T-ALLODDS_k" & CInt(wKake(0)), wSb.Append("}}}").ToString)
        Next

        Dim wData = New KeirinJPDataAccess("test").GetOddsData("T-ALLODDS")

        Dim wStrings() As String = {wData.odds1, wData.odds2, wData.odds3, wData.odds4, wData.odds5, wData.odds6, wData.odds7}
        For Each wKake In KAKE
            Dim wKachishiki As Integer = CInt(wKake(0))
            Dim wOddsMoji As String = wStrings(wKachishiki - 1)
            ' N slots of 5 characters, every one filled: the slots are onto 1..N.
            Assert.Equal(CInt(wKake(7)) * 5, wOddsMoji.Length)
            Assert.DoesNotContain("-", wOddsMoji)
            Dim wKumiList As List(Of Integer()) = Kumiawase(wKake)
            Assert.Equal(CInt(wKake(7)), wKumiList.Count)
            For Each wKumi In wKumiList
                Dim wKaime As String = String.Join(CStr(wKake(3)), wKumi)
                ' The program's reader, as KaimeAddForm and the race card call it.
                Dim wOdds As Decimal = KeirinCommander2.DBAccess.GetOddsValue(wKachishiki, wKaime, wOddsMoji)
                Assert.True(OddsOf(wKumi) = wOdds, wKachishiki & ":" & wKaime & " read " & wOdds)
            Next
        Next
    End Sub

    <Fact>
    Public Sub OddsSlotFunctionsGiveZeroForNoCombinationAndIgnoreOrderForQuinellas()
        Dim wInfo As New KeirinInfo
        ' 複式 ignore the order of the numbers.
        Assert.Equal(wInfo.Get2RFPos(2, 5), wInfo.Get2RFPos(5, 2))
        Assert.Equal(wInfo.Get3RFPos(1, 2, 3), wInfo.Get3RFPos(3, 1, 2))
        ' No combination (same car twice, car or frame out of range): 0, the unused slot of every
        ' writer and reader array, so a stray key lands nowhere.
        Assert.Equal(0, wInfo.Get2RTPos(3, 3))
        Assert.Equal(0, wInfo.Get2RFPos(4, 4))
        Assert.Equal(0, wInfo.Get3RTPos(1, 2, 1))
        Assert.Equal(0, wInfo.Get3RFPos(1, 1, 2))
        Assert.Equal(0, wInfo.Get2WFPos(0, 3))
        Assert.Equal(0, wInfo.Get2WTPos(7, 1))
        Assert.Equal(0, wInfo.GetWidePos(1, 10))
    End Sub

End Class
