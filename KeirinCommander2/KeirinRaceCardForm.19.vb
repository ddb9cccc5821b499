' Builds the race-card rider array for one race, identified by date, venue number and race number.
' It reads that race's RacerInfo rows from SQLite in car-number order and copies each column into
' a RacerInfoStruct, adding sort keys for class, running style and prediction mark. While the rows
' are read, it builds a position string that later splits the riders into lines A to I. It then
' turns the two-car and three-car odds strings into per-car popularity totals. Finally it ranks
' two counters over each of two periods. The array is 1-based and slot 0 is never filled; if
' anything throws, ExceptionProcess runs and the caller gets the initial one-element array.
Option Explicit On
Option Strict On

Imports System.Data.SQLite

Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 出走表情報を取得する。
    ''' </summary>
    Private Function GetShussoHyo(pKaisaibi As String, pKaijyoNo As String, pRaceNo As String) As KeirinCom.KeirinJPDataAccess.RacerInfoStruct()

        ' Starts as a one-slot array (index 0 only), so a caller that checks UBound sees 0 and
        ' finds no riders.
        Dim RetRaceInfo() As KeirinCom.KeirinJPDataAccess.RacerInfoStruct = New KeirinCom.KeirinJPDataAccess.RacerInfoStruct(0) {}
        ' The return value is bound to this first array now, so if the Catch block is reached the
        ' function returns it. The ReDim below creates a new array that only the final Return
        ' hands back.
        GetShussoHyo = RetRaceInfo

        ' Holds 30 position slots for the line order. Each rider with a nonzero line position
        ' writes one character of its car number into its slot, and the slots that stay "-" act as
        ' separators between lines. For example, riders at positions 1, 2 and 4 give "12-3"
        ' followed by dashes.
        Dim prevLineNarabiStr As String = "------------------------------"

        Try

            Dim sbSql As New System.Text.StringBuilder("")

            Dim lineChar As String

            ' The connection is disposed when this block ends, so every database read happens
            ' inside it. The grouping and odds steps below run after the connection has closed.
            Using cnn As SQLiteConnection = DBManager.GetConnectDB()
                sbSql.Clear()
                ' The three values are bound as parameters rather than concatenated. ORDER BY
                ' shaban makes row i correspond to ascending car numbers, which the later steps
                ' rely on when they treat array index j as car j.
                sbSql.Append("SELECT * from RacerInfo WHERE kaisaibi=@kaisaibi")
                sbSql.Append(" AND kaijyoNo=@kaijyoNo")
                sbSql.Append(" AND raceNo=@raceNo")
                sbSql.Append(" ORDER BY shaban ASC")
                'レース情報を取得する
                Using cmdSelect As New SQLite.SQLiteDataAdapter(sbSql.ToString, cnn)
                    cmdSelect.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                    cmdSelect.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                    cmdSelect.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                    Using dt As New DataTable

                        ' Fill loads all matching rows at once. An empty result leaves Rows.Count
                        ' at 0, the ReDim below gives a one-slot array again, and every later loop
                        ' over 1 To UBound does nothing.
                        cmdSelect.Fill(dt)

                        ' ReDim with Count as the upper bound gives Count+1 slots, so rows can be
                        ' stored at 1..Count and index 0 stays empty. With 7 rows, UBound is 7.
                        ReDim RetRaceInfo(dt.Rows.Count)

                        Dim i As Integer
                        For i = 0 To dt.Rows.Count - 1

                            ' Row i (0-based) goes into slot i+1, which keeps the array 1-based.
                            With RetRaceInfo(i + 1)

                                ' Every column is read through the TypeChangeCom helpers, named by
                                ' type (Int, Str, Dec), and the result is stored in the matching
                                ' struct field.
                                .shaban = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("shaban"))

                                .ketsujyoFlg = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("ketsujyoFlg"))

                                .hojyuFlg = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("hojyuFlg"))

                                .wakuban = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("wakuban"))

                                .torokubango = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("torokubango"))

                                .shiMei = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("shiMei"))

                                .nenrei = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("nenrei"))

                                .todofuken = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("todofuken"))

                                .chikuCd = mKeirinInvestorPE.KeirinInfo.GetChikuCD(.todofuken)
                                .chikuName = mKeirinInvestorPE.KeirinInfo.GetChikuName(.todofuken)

                                .homeBank = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("homeBank"))

                                .kibetsu = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("kibetsu"))

                                .kyuBefore = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("kyuBefore"))

                                ' Maps the class code to a single-digit string sort key, from "1"
                                ' for SS down to "6" for A3. Any other value, including an empty
                                ' string, gets "7". Because each key is one digit, sorting them as
                                ' strings gives the same order as sorting them as numbers.
                                Select Case .kyuBefore
                                    Case "SS"
                                        .kyuBeforeSortJun = "1"
                                    Case "S1"
                                        .kyuBeforeSortJun = "2"
                                    Case "S2"
                                        .kyuBeforeSortJun = "3"
                                    Case "A1"
                                        .kyuBeforeSortJun = "4"
                                    Case "A2"
                                        .kyuBeforeSortJun = "5"
                                    Case "A3"
                                        .kyuBeforeSortJun = "6"
                                    Case Else
                                        .kyuBeforeSortJun = "7"
                                End Select

                                .kyuNow = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("kyuNow"))

                                ' Uses the same mapping as the earlier class, applied here to the
                                ' current class, so the two sort keys can be compared directly.
                                Select Case .kyuNow
                                    Case "SS"
                                        .kyuNowSortJun = "1"
                                    Case "S1"
                                        .kyuNowSortJun = "2"
                                    Case "S2"
                                        .kyuNowSortJun = "3"
                                    Case "A1"
                                        .kyuNowSortJun = "4"
                                    Case "A2"
                                        .kyuNowSortJun = "5"
                                    Case "A3"
                                        .kyuNowSortJun = "6"
                                    Case Else
                                        .kyuNowSortJun = "7"
                                End Select

                                .kyakushitsu = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("kyakushitsu"))

                                ' Running style becomes "1", "2" or "3"; anything else becomes
                                ' "9", so unknown styles sort after the three known ones.
                                Select Case .kyakushitsu
                                    Case "逃"
                                        .kyakushitsuKbn = "1"
                                    Case "両"
                                        .kyakushitsuKbn = "2"
                                    Case "追"
                                        .kyakushitsuKbn = "3"
                                    Case Else
                                        .kyakushitsuKbn = "9"
                                End Select

                                .gearbaisokuB = mKeirinInvestorPE.TypeChangeCom.DBNull2Dec(dt.Rows(i)("gearbaisokuB"))

                                .gearbaisokuA = mKeirinInvestorPE.TypeChangeCom.DBNull2Dec(dt.Rows(i)("gearbaisokuA"))

                                .shikkakuten = mKeirinInvestorPE.TypeChangeCom.DBNull2Dec(dt.Rows(i)("shikkakuten"))

                                .senshuComment = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("senshuComment"))

                                .yosoMark = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("yosoMark"))

                                ' Prediction marks become integer ranks 1 to 6 in this fixed
                                ' order. A blank or unrecognised mark gets 9, which places it
                                ' after all known marks.
                                If .yosoMark = "◎" Then
                                    .yosoMarkJyun = 1
                                ElseIf .yosoMark = "○" Then
                                    .yosoMarkJyun = 2
                                ElseIf .yosoMark = "▲" Then
                                    .yosoMarkJyun = 3
                                ElseIf .yosoMark = "△" Then
                                    .yosoMarkJyun = 4
                                ElseIf .yosoMark = "×" Then
                                    .yosoMarkJyun = 5
                                ElseIf .yosoMark = "注" Then
                                    .yosoMarkJyun = 6
                                Else
                                    .yosoMarkJyun = 9
                                End If

                                .kekkaChakujyun = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("kekkaChakujyun"))

                                .kekkaChakusa = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("kekkaChakusa"))

                                .kekkaKimarite = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("kekkaKimarite"))

                                .kekkaAgari = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("kekkaAgari"))

                                .kekkaHB = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("kekkaHB"))

                                .kekkaSenshuJyokyo = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("kekkaSenshuJyokyo"))

                                .tyo4mKyosoTokuten = mKeirinInvestorPE.TypeChangeCom.DBNull2Dec(dt.Rows(i)("tyo4mKyosoTokuten"))

                                .tyo4mChaku1 = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo4mChaku1"))
                                .tyo4mChaku2 = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo4mChaku2"))
                                .tyo4mChaku3 = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo4mChaku3"))
                                .tyo4mChakugai = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo4mChakugai"))

                                .tyo4mShoritsu = mKeirinInvestorPE.TypeChangeCom.DBNull2Dec(dt.Rows(i)("tyo4mShoritsu"))

                                .tyo4mRenritsu2 = mKeirinInvestorPE.TypeChangeCom.DBNull2Dec(dt.Rows(i)("tyo4mRenritsu2"))

                                .tyo4mRenritsu3 = mKeirinInvestorPE.TypeChangeCom.DBNull2Dec(dt.Rows(i)("tyo4mRenritsu3"))
                                .tyo4mNigeCnt = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo4mNigeCnt"))
                                .tyo4mMakuriCnt = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo4mMakuriCnt"))
                                .tyo4mSasiCnt = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo4mSasiCnt"))
                                .tyo4mMarkCnt = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo4mMarkCnt"))

                                .tyo4mKaisuS = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo4mKaisuS"))
                                .tyo4mKaisuH = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo4mKaisuH"))
                                .tyo4mKaisuB = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo4mKaisuB"))

                                .tyo1yChaku1 = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo1yChaku1"))
                                .tyo1yChaku2 = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo1yChaku2"))
                                .tyo1yChaku3 = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo1yChaku3"))
                                .tyo1yChakugai = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo1yChakugai"))

                                .tyo1yShoritsu = mKeirinInvestorPE.TypeChangeCom.DBNull2Dec(dt.Rows(i)("tyo1yShoritsu"))

                                .tyo1yRenritsu2 = mKeirinInvestorPE.TypeChangeCom.DBNull2Dec(dt.Rows(i)("tyo1yRenritsu2"))

                                .tyo1yRenritsu3 = mKeirinInvestorPE.TypeChangeCom.DBNull2Dec(dt.Rows(i)("tyo1yRenritsu3"))

                                .tyo1yNigeCnt = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo1yNigeCnt"))
                                .tyo1yMakuriCnt = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo1yMakuriCnt"))
                                .tyo1ySasiCnt = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo1ySasiCnt"))
                                .tyo1yMarkCnt = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo1yMarkCnt"))

                                .tyo1yKaisuS = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo1yKaisuS"))
                                .tyo1yKaisuH = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo1yKaisuH"))
                                .tyo1yKaisuB = mKeirinInvestorPE.TypeChangeCom.DBNull2Int(dt.Rows(i)("tyo1yKaisuB"))

                                .taisenSeisekiSogo = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("taisenSeisekiSogo"))

                                .taisenSeiseki1 = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("taisenSeiseki1"))
                                .taisenSeiseki2 = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("taisenSeiseki2"))
                                .taisenSeiseki3 = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("taisenSeiseki3"))
                                .taisenSeiseki4 = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("taisenSeiseki4"))
                                .taisenSeiseki5 = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("taisenSeiseki5"))
                                .taisenSeiseki6 = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("taisenSeiseki6"))
                                .taisenSeiseki7 = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("taisenSeiseki7"))
                                .taisenSeiseki8 = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("taisenSeiseki8"))
                                .taisenSeiseki9 = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("taisenSeiseki9"))

                                .konsetsu1Kekka = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("konsetsu1Kekka"))
                                .konsetsu1BackTori = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("konsetsu1BackTori"))
                                .konsetsu2Kekka = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("konsetsu2Kekka"))
                                .konsetsu2BackTori = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("konsetsu2BackTori"))
                                .konsetsu3Kekka = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("konsetsu3Kekka"))
                                .konsetsu3BackTori = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("konsetsu3BackTori"))
                                .konsetsu4Kekka = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("konsetsu4Kekka"))
                                .konsetsu4BackTori = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("konsetsu4BackTori"))

                                .zensetsukaisaiKbn = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("zensetsukaisaiKbn"))

                                .zensetsuKaijyoNo = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("zensetsuKaijyoNo"))

                                .zensetsuKaisaibiShonichi = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("zensetsuKaisaibiShonichi"))

                                .zensetsuGrade = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("zensetsuGrade"))

                                .zensetsu1Kekka = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("zensetsu1Kekka"))
                                .zensetsu1BackTori = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("zensetsu1BackTori"))
                                .zensetsu2Kekka = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("zensetsu2Kekka"))
                                .zensetsu2BackTori = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("zensetsu2BackTori"))
                                .zensetsu3Kekka = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("zensetsu3Kekka"))
                                .zensetsu3BackTori = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("zensetsu3BackTori"))
                                .zensetsu4Kekka = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("zensetsu4Kekka"))
                                .zensetsu4BackTori = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("zensetsu4BackTori"))

                                .lineNarabiIchi = mKeirinInvestorPE.TypeChangeCom.DBNull2Str(dt.Rows(i)("lineNarabiIchi"))
                                ' The text position is converted to an integer. A value of 0 means
                                ' the rider has no line position, and the steps below then skip
                                ' that rider.
                                .lineNarabiIchiNum = CInt(mKeirinInvestorPE.TypeChangeCom.str2Int(.lineNarabiIchi))

                                If RetRaceInfo(i + 1).lineNarabiIchiNum <> 0 Then
                                    ' The Mid statement overwrites exactly one character at the
                                    ' given position, so a car number such as 10 writes only "1".
                                    ' That is enough, because the grouping below counts only
                                    ' dashes and never reads the digits.
                                    Mid(prevLineNarabiStr, RetRaceInfo(i + 1).lineNarabiIchiNum, 1) = RetRaceInfo(i + 1).shaban.ToString
                                End If

                            End With


                        Next

                    End Using

                End Using


            End Using

            Dim j As Integer

            ' This pass must run after every row has written its slot, because each rider's group
            ' depends on the slots before it, and those may belong to riders with higher car
            ' numbers.
            For j = 1 To UBound(RetRaceInfo, 1)
                If RetRaceInfo(j).lineNarabiIchiNum <> 0 Then
                    ' Takes the slots to the left of this rider's position.
                    lineChar = Mid$(prevLineNarabiStr, 1, RetRaceInfo(j).lineNarabiIchiNum - 1)
                    ' The group number is the count of dashes to the left plus one. In "12-3", the
                    ' rider at position 4 sees "12-", which has one dash, so the group is 2; the
                    ' rider at position 2 sees "1", which has none, so the group is 1. Unfilled
                    ' slots before a position also count as dashes.
                    RetRaceInfo(j).lineGroupNum = lineChar.Length - lineChar.Replace("-", "").ToString().Length + 1

                    'ラインのグループ記号
                    If RetRaceInfo(j).lineGroupNum = 1 Then
                        RetRaceInfo(j).lineGroupName = "A"
                    ElseIf RetRaceInfo(j).lineGroupNum = 2 Then
                        RetRaceInfo(j).lineGroupName = "B"
                    ElseIf RetRaceInfo(j).lineGroupNum = 3 Then
                        RetRaceInfo(j).lineGroupName = "C"
                    ElseIf RetRaceInfo(j).lineGroupNum = 4 Then
                        RetRaceInfo(j).lineGroupName = "D"
                    ElseIf RetRaceInfo(j).lineGroupNum = 5 Then
                        RetRaceInfo(j).lineGroupName = "E"
                    ElseIf RetRaceInfo(j).lineGroupNum = 6 Then
                        RetRaceInfo(j).lineGroupName = "F"
                    ElseIf RetRaceInfo(j).lineGroupNum = 7 Then
                        RetRaceInfo(j).lineGroupName = "G"
                    ElseIf RetRaceInfo(j).lineGroupNum = 8 Then
                        RetRaceInfo(j).lineGroupName = "H"
                    ElseIf RetRaceInfo(j).lineGroupNum = 9 Then
                        RetRaceInfo(j).lineGroupName = "I"
                    Else
                        ' A group above 9 gets an empty name instead of a letter.
                        RetRaceInfo(j).lineGroupName = ""
                    End If

                Else
                    ' Riders without a line position get group 0, and their lineGroupName is not
                    ' assigned here.
                    RetRaceInfo(j).lineGroupNum = 0
                End If

            Next

            '2連単基準枠、3連単基準枠の人気とオッズを作る

            Dim lngPos As Integer
            Dim lngStartPos As Integer
            Dim moji5 As String = ""
            Dim currentOdds As Decimal
            ' These arrays are indexed by car number 1 to 9, and index 0 is unused. GetMaxKyosoSu
            ' and the number of rows must therefore not exceed 9.
            Dim aryNinkiOdds3RT1(9) As Decimal
            Dim aryNinkiOdds3RT2(9) As Decimal
            Dim aryNinkiOdds3RT3(9) As Decimal
            Dim aryNinkiOdds2RT1(9) As Decimal
            Dim aryNinkiOdds2RT2(9) As Decimal

            ' Sets every car's totals to zero before the odds are accumulated into them.
            For j = 1 To 9
                aryNinkiOdds3RT1(j) = 0
                aryNinkiOdds3RT2(j) = 0
                aryNinkiOdds3RT3(j) = 0
                aryNinkiOdds2RT1(j) = 0
                aryNinkiOdds2RT2(j) = 0
            Next

            ' Both odds strings are fetched by the same race keys, one with kind 2 and one with
            ' kind 6. Each combination in a string takes a fixed 5-character field.
            Dim niRenMoji As String = DBAccess.GetOddsMoji(pKaisaibi, pKaijyoNo, pRaceNo, 2)
            Dim sanRenMoji As String = DBAccess.GetOddsMoji(pKaisaibi, pKaijyoNo, pRaceNo, 6)


            ' Visits each ordered pair of different cars. The j=k case is excluded because a car
            ' cannot be paired with itself.
            For j = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                For k = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                    If Not j = k Then
                        lngPos = mKeirinInvestorPE.KeirinInfo.Get2RTPos(j, k)
                        ' Converts the 1-based combination index into the 1-based start of its
                        ' 5-character field; index 3, for example, gives start 11 and covers
                        ' characters 11 to 15.
                        lngStartPos = (lngPos - 1) * 5 + 1
                        moji5 = Mid$(niRenMoji, lngStartPos, 5)
                        ' A field that is blank or not numeric is skipped, so that combination
                        ' adds nothing to either car.
                        If IsNumeric(moji5) Then

                            ' The stored digits are ten times the odds, so "00123" becomes 12.3.
                            currentOdds = CDec(moji5) / 10

                            ' A zero value is skipped to avoid dividing by zero. Otherwise 75
                            ' divided by the odds is added to the first car's total and to the
                            ' second car's total, so shorter odds add more; odds of 12.3 add about
                            ' 6.10.
                            If Not currentOdds = 0 Then
                                aryNinkiOdds2RT1(j) = aryNinkiOdds2RT1(j) + 75 / currentOdds
                                aryNinkiOdds2RT2(k) = aryNinkiOdds2RT2(k) + 75 / currentOdds
                            End If

                        End If

                    End If
                Next
            Next

            ' Applies the same field scheme to ordered triples of three different cars. Each valid
            ' triple adds the same score to the first, second and third car's totals.
            For j = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                For k = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                    If Not j = k Then
                        For l = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu
                            ' The test excludes any triple that repeats a car. With n cars, that
                            ' leaves n×(n−1)×(n−2) combinations to visit.
                            If Not j = l And Not k = l Then
                                lngPos = mKeirinInvestorPE.KeirinInfo.Get3RTPos(j, k, l)
                                lngStartPos = (lngPos - 1) * 5 + 1
                                moji5 = Mid$(sanRenMoji, lngStartPos, 5)
                                If IsNumeric(moji5) Then

                                    currentOdds = CDec(moji5) / 10

                                    ' Zero odds are skipped for the same reason as in the two-car
                                    ' case, to avoid dividing by zero.
                                    If Not currentOdds = 0 Then
                                        aryNinkiOdds3RT1(j) = aryNinkiOdds3RT1(j) + 75 / currentOdds
                                        aryNinkiOdds3RT2(k) = aryNinkiOdds3RT2(k) + 75 / currentOdds
                                        aryNinkiOdds3RT3(l) = aryNinkiOdds3RT3(l) + 75 / currentOdds
                                    End If

                                End If

                            End If
                        Next

                    End If


                Next
            Next


            ' Slot j receives car j's totals, so this step assumes the rows run from car 1 to car
            ' n with no gaps.
            For j = 1 To UBound(RetRaceInfo, 1)

                ' Overwrites the car number read from the database with the slot index.
                RetRaceInfo(j).shaban = j

                RetRaceInfo(j).ninki1ValueOdds2RT = aryNinkiOdds2RT1(j)
                RetRaceInfo(j).ninki2ValueOdds2RT = aryNinkiOdds2RT2(j)
                ' The total is the sum of the car's first-place and second-place scores from the
                ' two-car odds.
                RetRaceInfo(j).ninkiTValueOdds2RT = RetRaceInfo(j).ninki1ValueOdds2RT + RetRaceInfo(j).ninki2ValueOdds2RT

                RetRaceInfo(j).ninki1ValueOdds3RT = aryNinkiOdds3RT1(j)
                RetRaceInfo(j).ninki2ValueOdds3RT = aryNinkiOdds3RT2(j)
                RetRaceInfo(j).ninki3ValueOdds3RT = aryNinkiOdds3RT3(j)
                ' The total is the sum of the car's first-, second- and third-place scores from
                ' the three-car odds.
                RetRaceInfo(j).ninkiTValueOdds3RT = RetRaceInfo(j).ninki1ValueOdds3RT + RetRaceInfo(j).ninki2ValueOdds3RT + RetRaceInfo(j).ninki3ValueOdds3RT


            Next

            Dim tempJyuni As Integer
            Dim I2 As Integer

            ' Each rank is 1 plus the number of other riders with a strictly higher count, so tied
            ' riders share a rank and the next rank is skipped. Counts 5, 3, 3 and 1 give ranks 1,
            ' 2, 2 and 4.
            For I As Integer = 1 To UBound(RetRaceInfo, 1)

                tempJyuni = 1
                For I2 = 1 To UBound(RetRaceInfo, 1)
                    If I = I2 Then
                        'OK
                    Else
                        ' Uses a strict less-than, so a rider with an equal count does not push
                        ' this rider's rank down.
                        If RetRaceInfo(I).tyo4mMakuriCnt < RetRaceInfo(I2).tyo4mMakuriCnt Then
                            tempJyuni = tempJyuni + 1
                        Else

                        End If
                    End If
                Next

                ' The rank is computed from the counts alone, so the same data always gives the
                ' same ranks regardless of row order.
                RetRaceInfo(I).tyo4mMakuriCntJyuni = tempJyuni

            Next

            ' Ranks the tyo4mKaisuB count with the same tie rule.
            For I As Integer = 1 To UBound(RetRaceInfo, 1)

                tempJyuni = 1
                For I2 = 1 To UBound(RetRaceInfo, 1)
                    If I = I2 Then
                        'OK
                    Else
                        If RetRaceInfo(I).tyo4mKaisuB < RetRaceInfo(I2).tyo4mKaisuB Then
                            tempJyuni = tempJyuni + 1
                        Else

                        End If
                    End If
                Next

                RetRaceInfo(I).tyo4mKaisuBJyuni = tempJyuni

            Next

            ' Ranks the tyo1yMakuriCnt count with the same rule as the tyo4m counter above.
            For I As Integer = 1 To UBound(RetRaceInfo, 1)

                tempJyuni = 1
                For I2 = 1 To UBound(RetRaceInfo, 1)
                    If I = I2 Then
                        'OK
                    Else
                        If RetRaceInfo(I).tyo1yMakuriCnt < RetRaceInfo(I2).tyo1yMakuriCnt Then
                            tempJyuni = tempJyuni + 1
                        Else

                        End If
                    End If
                Next

                RetRaceInfo(I).tyo1yMakuriCntJyuni = tempJyuni

            Next

            ' Ranks the tyo1yKaisuB count with the same tie rule, completing the four rankings.
            For I As Integer = 1 To UBound(RetRaceInfo, 1)

                tempJyuni = 1
                For I2 = 1 To UBound(RetRaceInfo, 1)
                    If I = I2 Then
                        'OK
                    Else
                        If RetRaceInfo(I).tyo1yKaisuB < RetRaceInfo(I2).tyo1yKaisuB Then
                            tempJyuni = tempJyuni + 1
                        Else

                        End If
                    End If
                Next

                RetRaceInfo(I).tyo1yKaisuBJyuni = tempJyuni

            Next

            ' Returns the resized array. Only a run that completes every step reaches this line.
            Return RetRaceInfo

        Catch ex As Exception
            ' After ExceptionProcess handles the error, execution falls out of the Try block, and
            ' the function returns the one-slot array assigned at the start instead of any partly
            ' filled data.
            Call ExceptionProcess(ex)

        End Try

    End Function

End Class
