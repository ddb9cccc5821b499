Imports KeirinCom.KeirinJPDataAccess
Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Merge-sorts pData over the inclusive index range pStart..pEnd, using the ordering picked by
    ''' pColIndex, with pTmp as scratch space. Both arrays must have every index from pStart to
    ''' pEnd, and pTmp's slots in that range are overwritten. To sort a whole array, pass its first
    ''' and last index. A range with pStart &gt;= pEnd, including an empty array passed with pEnd =
    ''' -1, is returned unchanged.
    ''' </summary>
    Public Sub ShussohyoMergeSort1(ByVal pColIndex As Integer, ByRef pData() As RacerInfoStruct, ByRef pTmp() As RacerInfoStruct, ByVal pStart As Integer, ByVal pEnd As Integer)
        ' Each recursive call has its own Try, so an exception raised while merging a small range
        ' passes out through the Catch of every enclosing call in turn before it reaches the code
        ' that made the outermost call. No level changes, logs or swallows it on the way out.
        Try
            ' vMid is the last index of the left run, and the right run starts at vMid + 1. It is
            ' only assigned when the range holds at least two rows, so a one-row or empty range
            ' never reads it.
            Dim vMid As Integer
            ' vAPos is the next unread row of the left run. During a merge it climbs from pStart
            ' to vMid + 1, and the value vMid + 1 is what marks the left run as used up in the
            ' AndAlso test.
            Dim vAPos As Integer
            ' vBPos is the next unread row of the right run. It climbs from vMid + 1 to pEnd + 1,
            ' and reaching pEnd + 1 is the exhaustion signal tested first in every merge condition
            ' below.
            Dim vBPos As Integer
            ' vPos is the slot in pTmp being filled, from pStart through pEnd. Each slot is
            ' written once per merge, and neither this call nor its recursive calls read or write
            ' any slot of pTmp outside pStart..pEnd.
            Dim vPos As Integer

            ' This is assigned on every recursive call, including single-row ranges, always with
            ' the same pColIndex. After the sort returns, _SORT_COL holds the column it was sorted
            ' by.
            _SORT_COL = pColIndex

            ' Ranges of length one or zero are already in order, and this test is what ends the
            ' recursion. _SORT_COL is still set for them above.
            If pStart < pEnd Then
                ' Integer division puts the extra row in the left half when the count is odd. For
                ' example, 0..6 gives vMid = 3, so the halves are 0..3 (four rows) and 4..6 (three
                ' rows).
                vMid = (pStart + pEnd) \ 2
                ' Both halves must be fully sorted in pData before the merge below. The merge
                ' assumes each run is already ordered and only compares the heads of the two runs.
                ShussohyoMergeSort1(pColIndex, pData, pTmp, pStart, vMid)       '　前半
                ' This call starts only after the left half has been fully sorted and the first
                ' call has returned. The two calls touch disjoint index ranges of both pData and
                ' pTmp, so neither can overwrite rows the other has already placed. For 0..6 the
                ' first call sorts 0..3, this call sorts 4..6, and only then does the merge below
                ' read either half.
                ShussohyoMergeSort1(pColIndex, pData, pTmp, vMid + 1, pEnd)     '　後半

                ' Neither run can be empty here. When pStart < pEnd, vMid is at least pStart and
                ' below pEnd, so the left run pStart..vMid and the right run vMid + 1..pEnd each
                ' hold at least one row. For 5..6, vMid is 5 and each run holds exactly one row.
                vAPos = pStart
                ' vBPos starts at vMid + 1, the first row the second recursive call sorted.
                ' Starting it at vMid would make the left run's last row a candidate from both
                ' runs, so it could be written twice while another row was never written.
                vBPos = vMid + 1

                ' The key is chosen once per merge rather than once per comparison, which is why
                ' each Case carries its own copy of the merge loop. A change to the merge logic
                ' has to be made in every branch.
                Select Case pColIndex
                    ' The shaban-only key puts the smaller shaban first. Every other Case in this
                    ' Select ends on shaban as its final tie-breaker, so this column gives the
                    ' order that the other columns fall back to when their own keys tie. For
                    ' example, heads with shaban 3 and 1 write the row with 1 first.
                    Case _COL_SHABAN
                        ' The loop runs pEnd - pStart + 1 times, once per output slot, which is
                        ' the combined length of both runs. When it ends, each run index sits
                        ' exactly one past its own run. The same is true in every Case below.
                        For vPos = pStart To pEnd
                            ' The B-exhausted test must stay first. OrElse short-circuits, so
                            ' pData(vBPos) is never read at pEnd + 1, which can be one past the
                            ' last array element. In the same way, AndAlso stops when vAPos
                            ' reaches vMid + 1, so an exhausted left run always yields to the
                            ' right one. For example, left run [2, 5] and right run [3, 4] merge
                            ' to 2, 3, 4, 5.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso pData(vAPos).shaban < pData(vBPos).shaban) Then
                                ' Taking the left head moves only vAPos, so in the next slot the
                                ' same right-run head is compared against the left run's next row.
                                ' One run can therefore fill several consecutive slots while the
                                ' other run's head waits.
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                ' The Else branch takes every case where the left row does not
                                ' strictly win: the left run is used up, the right head has the
                                ' better key, or both heads compare equal on all the keys in the
                                ' condition. In that last case, for example two rows that both
                                ' have shaban 5, the row from the right run is written ahead of
                                ' its equal from the left run.
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' wakuban decides before shaban is read. Left head (wakuban 1, shaban 9)
                    ' against right head (wakuban 2, shaban 1) writes the left row, since 1 < 2.
                    ' Left head (wakuban 2, shaban 4) against right head (wakuban 2, shaban 3)
                    ' ties on wakuban, and the shaban test then writes the right row first.
                    Case _COL_WAKUBAN
                        For vPos = pStart To pEnd
                            ' Key: wakuban ascending, then shaban ascending. The single-key
                            ' columns below follow this same two-level pattern unless noted.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).wakuban < pData(vBPos).wakuban OrElse _
                                                                                  (pData(vAPos).wakuban = pData(vBPos).wakuban AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Left head (yosoMarkJyun 3, shaban 1) against right head (yosoMarkJyun 2,
                    ' shaban 6) writes the right row, because 3 < 2 fails and the values differ,
                    ' so the shaban tie-break is never reached.
                    Case _COL_MARKIN
                        For vPos = pStart To pEnd
                            ' Ascending on yosoMarkJyun, so the smaller value comes first.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).yosoMarkJyun < pData(vBPos).yosoMarkJyun OrElse _
                                                                                  (pData(vAPos).yosoMarkJyun = pData(vBPos).yosoMarkJyun AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Here shaban only decides between rows whose shiMei values compare equal
                    ' under =. Rows whose shiMei values compare unequal are ordered by shiMei
                    ' alone, whatever their shaban.
                    Case _COL_SENSHU_SIMEI
                        For vPos = pStart To pEnd
                            ' If shiMei is a String, < follows the Option Compare setting in
                            ' effect for this file, Binary by default.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).shiMei < pData(vBPos).shiMei OrElse _
                                                                                  (pData(vAPos).shiMei = pData(vBPos).shiMei AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    Case _COL_TOROKUBANGO
                        For vPos = pStart To pEnd
                            ' Left head (torokubango 1234, shaban 2) against right head
                            ' (torokubango 1230, shaban 8) writes the right row: 1234 < 1230 fails
                            ' and the values are unequal, so the row with the smaller torokubango
                            ' leads regardless of shaban.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).torokubango < pData(vBPos).torokubango OrElse _
                                                                                  (pData(vAPos).torokubango = pData(vBPos).torokubango AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    Case _COL_AGE
                        For vPos = pStart To pEnd
                            ' Left head (nenrei 30, shaban 2) against right head (nenrei 25,
                            ' shaban 7) writes the right row first. With nenrei 25 on both sides,
                            ' the shaban test would instead write the left row, since 2 < 7.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).nenrei < pData(vBPos).nenrei OrElse _
                                                                                  (pData(vAPos).nenrei = pData(vBPos).nenrei AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' In this shared key, tyo4mKyosoTokuten runs descending, as in its own column
                    ' _COL_TYO4M_KYOSOTOKUTEN, and kyakushitsuKbn runs ascending, as in
                    ' _COL_KYAKUSHITSU. For example, with lineNarabiIchiNum 1 on both heads,
                    ' chikuCd 3 on the left and 2 on the right, the right row is written first,
                    ' and kyakushitsuKbn and the points are never compared.
                    Case _COL_HUKEN, _COL_LINEGROUP
                        For vPos = pStart To pEnd
                            ' Five-level key shared by _COL_HUKEN and _COL_LINEGROUP:
                            ' lineNarabiIchiNum ascending, then chikuCd ascending, then
                            ' kyakushitsuKbn ascending, then tyo4mKyosoTokuten descending, then
                            ' shaban ascending. Each OrElse branch repeats the equality tests on
                            ' all earlier keys, so a later key decides only when every earlier one
                            ' ties. For example, two rows with equal line, chikuCd and
                            ' kyakushitsuKbn but points 110 and 105 come out as 110 first. A new
                            ' level must repeat all the preceding equalities in the same way.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).lineNarabiIchiNum < pData(vBPos).lineNarabiIchiNum OrElse _
                                                                                  (pData(vAPos).lineNarabiIchiNum = pData(vBPos).lineNarabiIchiNum AndAlso pData(vAPos).chikuCd < pData(vBPos).chikuCd) OrElse _
                                                                                  (pData(vAPos).lineNarabiIchiNum = pData(vBPos).lineNarabiIchiNum AndAlso pData(vAPos).chikuCd = pData(vBPos).chikuCd AndAlso pData(vAPos).kyakushitsuKbn < pData(vBPos).kyakushitsuKbn) OrElse _
                                                                                  (pData(vAPos).lineNarabiIchiNum = pData(vBPos).lineNarabiIchiNum AndAlso pData(vAPos).chikuCd = pData(vBPos).chikuCd AndAlso pData(vAPos).kyakushitsuKbn = pData(vBPos).kyakushitsuKbn AndAlso pData(vAPos).tyo4mKyosoTokuten > pData(vBPos).tyo4mKyosoTokuten) OrElse _
                                                                                  (pData(vAPos).lineNarabiIchiNum = pData(vBPos).lineNarabiIchiNum AndAlso pData(vAPos).chikuCd = pData(vBPos).chikuCd AndAlso pData(vAPos).kyakushitsuKbn = pData(vBPos).kyakushitsuKbn AndAlso pData(vAPos).tyo4mKyosoTokuten = pData(vBPos).tyo4mKyosoTokuten AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Ascending on homeBank, then shaban. Left head (homeBank 4, shaban 1) against
                    ' right head (homeBank 4, shaban 3) ties on homeBank and writes the left row,
                    ' because 1 < 3.
                    Case _COL_HOMEBANK
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).homeBank < pData(vBPos).homeBank OrElse _
                                                                                  (pData(vAPos).homeBank = pData(vBPos).homeBank AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Ascending on kibetsu, so the smaller value leads. Left head (kibetsu 90,
                    ' shaban 5) against right head (kibetsu 88, shaban 2) writes the right row
                    ' first.
                    Case _COL_SOTSUGYOKI
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).kibetsu < pData(vBPos).kibetsu OrElse _
                                                                                  (pData(vAPos).kibetsu = pData(vBPos).kibetsu AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Ascending on kyuBeforeSortJun, then shaban. A left head with
                    ' kyuBeforeSortJun 1 against a right head with 4 writes the left row, whatever
                    ' shaban either row has.
                    Case _COL_KYUHAN_ZENKI
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).kyuBeforeSortJun < pData(vBPos).kyuBeforeSortJun OrElse _
                                                                                  (pData(vAPos).kyuBeforeSortJun = pData(vBPos).kyuBeforeSortJun AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' With kyuNowSortJun 2 on both heads, shaban 8 on the left and 4 on the right,
                    ' the tie goes to shaban and the right row is written first.
                    Case _COL_KYUHAN_NOW
                        For vPos = pStart To pEnd
                            ' Ascending on kyuNowSortJun, matching the kyuBeforeSortJun column
                            ' above.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).kyuNowSortJun < pData(vBPos).kyuNowSortJun OrElse _
                                                                                  (pData(vAPos).kyuNowSortJun = pData(vBPos).kyuNowSortJun AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' kyakushitsuKbn is the only key here before shaban, whereas _COL_HUKEN uses
                    ' it only as its third key. Left head (kyakushitsuKbn 2, lineNarabiIchiNum 1)
                    ' against right head (kyakushitsuKbn 1, lineNarabiIchiNum 3) writes the right
                    ' row under this column, but the left row under _COL_HUKEN.
                    Case _COL_KYAKUSHITSU
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).kyakushitsuKbn < pData(vBPos).kyakushitsuKbn OrElse _
                                                                                  (pData(vAPos).kyakushitsuKbn = pData(vBPos).kyakushitsuKbn AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Left head (gearbaisokuB 3, gearbaisokuA 4) against right head (gearbaisokuB
                    ' 3, gearbaisokuA 2) ties on gearbaisokuB, and the second key writes the right
                    ' row first. Only when both gear values tie does shaban decide.
                    Case _COL_GEARBAISOKU_B
                        For vPos = pStart To pEnd
                            ' Key: gearbaisokuB ascending, then gearbaisokuA ascending, then
                            ' shaban. The _COL_GEARBAISOKU_A case below swaps the first two keys,
                            ' so the two gear columns give different orders when rows tie on one
                            ' of the values.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).gearbaisokuB < pData(vBPos).gearbaisokuB OrElse _
                                                                                  (pData(vAPos).gearbaisokuB = pData(vBPos).gearbaisokuB AndAlso pData(vAPos).gearbaisokuA < pData(vBPos).gearbaisokuA) OrElse _
                                                                                  (pData(vAPos).gearbaisokuB = pData(vBPos).gearbaisokuB AndAlso pData(vAPos).gearbaisokuA = pData(vBPos).gearbaisokuA AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Left head (gearbaisokuA 2, gearbaisokuB 5) against right head (gearbaisokuA
                    ' 2, gearbaisokuB 3) ties on gearbaisokuA and writes the right row, because 5
                    ' < 3 fails on the second key. A left head with gearbaisokuA 1 would win at
                    ' once, whatever its gearbaisokuB.
                    Case _COL_GEARBAISOKU_A
                        For vPos = pStart To pEnd
                            ' Key: gearbaisokuA ascending, then gearbaisokuB ascending, then
                            ' shaban. This is the mirror of the _COL_GEARBAISOKU_B ordering.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).gearbaisokuA < pData(vBPos).gearbaisokuA OrElse _
                                                                                  (pData(vAPos).gearbaisokuA = pData(vBPos).gearbaisokuA AndAlso pData(vAPos).gearbaisokuB < pData(vBPos).gearbaisokuB) OrElse _
                                                                                  (pData(vAPos).gearbaisokuA = pData(vBPos).gearbaisokuA AndAlso pData(vAPos).gearbaisokuB = pData(vBPos).gearbaisokuB AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Ascending on shikkakuten. A left head with shikkakuten 0 against a right
                    ' head with 10 writes the left row, and two heads with shikkakuten 0 fall back
                    ' to shaban.
                    Case _COL_SHIKKAKUTEN
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).shikkakuten < pData(vBPos).shikkakuten OrElse _
                                                                                  (pData(vAPos).shikkakuten = pData(vBPos).shikkakuten AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Two rows with identical senshuComment values, shaban 6 on the left and 2 on
                    ' the right, tie on the comment, and the right row is written first, since 6 <
                    ' 2 fails.
                    Case _COL_SENSHU_COMMENT
                        For vPos = pStart To pEnd
                            ' If senshuComment is a String, the same Option Compare rule applies
                            ' here as for shiMei.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).senshuComment < pData(vBPos).senshuComment OrElse _
                                                                                  (pData(vAPos).senshuComment = pData(vBPos).senshuComment AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Unequal points decide without shaban. A left head of 99 against a right head
                    ' of 104 makes 99 > 104 false and the equality test false, so the right row,
                    ' with the larger value, is written first.
                    Case _COL_TYO4M_KYOSOTOKUTEN
                        For vPos = pStart To pEnd
                            ' Descending: the larger tyo4mKyosoTokuten is placed first. Ties go to
                            ' the smaller shaban. For example, left (100.5, shaban 3) against
                            ' right (100.5, shaban 1) places shaban 1 first. The count and rate
                            ' columns that follow use the same > pattern unless noted.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mKyosoTokuten > pData(vBPos).tyo4mKyosoTokuten OrElse _
                                                                                  (pData(vAPos).tyo4mKyosoTokuten = pData(vBPos).tyo4mKyosoTokuten AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on tyo4mChaku1. A left head of 3 against a right head of 1 writes
                    ' the left row first, so the row with the larger count leads.
                    Case _COL_TYO4M_CHAKU1_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mChaku1 > pData(vBPos).tyo4mChaku1 OrElse _
                                                                                  (pData(vAPos).tyo4mChaku1 = pData(vBPos).tyo4mChaku1 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Same descending pattern on tyo4mChaku2. A left head of 0 against a right
                    ' head of 2 writes the right row first, because 0 > 2 fails and the values
                    ' differ.
                    Case _COL_TYO4M_CHAKU2_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mChaku2 > pData(vBPos).tyo4mChaku2 OrElse _
                                                                                  (pData(vAPos).tyo4mChaku2 = pData(vBPos).tyo4mChaku2 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' For tyo4mChaku3, equal counts of 1 with shaban 4 on the left and 7 on the
                    ' right write the left row first.
                    Case _COL_TYO4M_CHAKU3_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mChaku3 > pData(vBPos).tyo4mChaku3 OrElse _
                                                                                  (pData(vAPos).tyo4mChaku3 = pData(vBPos).tyo4mChaku3 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' A left head with tyo4mChakugai 2 against a right head with 5 writes the left
                    ' row, the reverse of what the same two values would give in the tyo4mChaku1
                    ' to tyo4mChaku3 columns.
                    Case _COL_TYO4M_CHAKU_GAI_CNT
                        For vPos = pStart To pEnd
                            ' Ascending, unlike the neighbouring tyo4mChaku1 to tyo4mChaku3
                            ' counts, which sort descending. The smaller tyo4mChakugai value is
                            ' placed first.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mChakugai < pData(vBPos).tyo4mChakugai OrElse _
                                                                                  (pData(vAPos).tyo4mChakugai = pData(vBPos).tyo4mChakugai AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on tyo4mNigeCnt. A left head of 1 against a right head of 4
                    ' writes the right row first.
                    Case _COL_TYO4M_NIGE_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mNigeCnt > pData(vBPos).tyo4mNigeCnt OrElse _
                                                                                  (pData(vAPos).tyo4mNigeCnt = pData(vBPos).tyo4mNigeCnt AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on tyo4mMakuriCnt. A left head of 5 against a right head of 2
                    ' writes the left row first, and equal counts fall back to the smaller shaban.
                    Case _COL_TYO4M_MAKURI_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mMakuriCnt > pData(vBPos).tyo4mMakuriCnt OrElse _
                                                                                  (pData(vAPos).tyo4mMakuriCnt = pData(vBPos).tyo4mMakuriCnt AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on tyo4mSasiCnt, then shaban ascending. Left (tyo4mSasiCnt 0,
                    ' shaban 2) against right (tyo4mSasiCnt 0, shaban 9) writes the left row.
                    Case _COL_TYO4M_SASHI_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mSasiCnt > pData(vBPos).tyo4mSasiCnt OrElse _
                                                                                  (pData(vAPos).tyo4mSasiCnt = pData(vBPos).tyo4mSasiCnt AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on tyo4mMarkCnt, so the larger count is written first. A left
                    ' head of 2 against a right head of 3 writes the right row.
                    Case _COL_TYO4M_MARK_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mMarkCnt > pData(vBPos).tyo4mMarkCnt OrElse _
                                                                                  (pData(vAPos).tyo4mMarkCnt = pData(vBPos).tyo4mMarkCnt AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' The three position columns B, H and S each compare one field of their own,
                    ' tyo4mKaisuB, tyo4mKaisuH or tyo4mKaisuS, descending with shaban as the
                    ' tie-break. None of them reads the other two fields, so rows equal on the
                    ' chosen field are ordered by shaban alone.
                    Case _COL_TYO4M_POSITION_B_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mKaisuB > pData(vBPos).tyo4mKaisuB OrElse _
                                                                                  (pData(vAPos).tyo4mKaisuB = pData(vBPos).tyo4mKaisuB AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' With tyo4mKaisuH 6 on both heads, shaban 3 on the left and 1 on the right,
                    ' the right row is written first.
                    Case _COL_TYO4M_POSITION_H_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mKaisuH > pData(vBPos).tyo4mKaisuH OrElse _
                                                                                  (pData(vAPos).tyo4mKaisuH = pData(vBPos).tyo4mKaisuH AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' A left head with tyo4mKaisuS 0 against a right head with 1 writes the right
                    ' row first, since 0 > 1 fails.
                    Case _COL_TYO4M_POSITION_S_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mKaisuS > pData(vBPos).tyo4mKaisuS OrElse _
                                                                                  (pData(vAPos).tyo4mKaisuS = pData(vBPos).tyo4mKaisuS AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' A left head with tyo4mShoritsu 20 against a right head with 35 writes the
                    ' right row first, since 20 > 35 fails and the values differ.
                    Case _COL_TYO4M_SHORITSU
                        For vPos = pStart To pEnd
                            ' Descending. The higher tyo4mShoritsu value sorts first, as do the
                            ' two renritsu columns that follow.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mShoritsu > pData(vBPos).tyo4mShoritsu OrElse _
                                                                                  (pData(vAPos).tyo4mShoritsu = pData(vBPos).tyo4mShoritsu AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' With tyo4mRenritsu2 40 on both heads, shaban 5 on the left and 3 on the
                    ' right, the tie goes to shaban and the right row is written first.
                    Case _COL_TYO4M_RENRITSU2
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mRenritsu2 > pData(vBPos).tyo4mRenritsu2 OrElse _
                                                                                  (pData(vAPos).tyo4mRenritsu2 = pData(vBPos).tyo4mRenritsu2 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on tyo4mRenritsu3. A left head of 60 against a right head of 55
                    ' writes the left row first.
                    Case _COL_TYO4M_RENRITSU3
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo4mRenritsu3 > pData(vBPos).tyo4mRenritsu3 OrElse _
                                                                                  (pData(vAPos).tyo4mRenritsu3 = pData(vBPos).tyo4mRenritsu3 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' The tyo1y columns from here through _COL_TYO1Y_RENRITSU3 repeat the tyo4m
                    ' block above field for field, with the same direction on each: descending
                    ' everywhere except tyo1yChakugai. A left head with tyo1yChaku1 2 against a
                    ' right head with 0 writes the left row first.
                    Case _COL_TYO1Y_CHAKU1_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1yChaku1 > pData(vBPos).tyo1yChaku1 OrElse _
                                                                                  (pData(vAPos).tyo1yChaku1 = pData(vBPos).tyo1yChaku1 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' A left head with tyo1yChaku2 1 against a right head with 3 writes the right
                    ' row first.
                    Case _COL_TYO1Y_CHAKU2_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1yChaku2 > pData(vBPos).tyo1yChaku2 OrElse _
                                                                                  (pData(vAPos).tyo1yChaku2 = pData(vBPos).tyo1yChaku2 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' With tyo1yChaku3 2 on both heads, shaban 6 on the left and 5 on the right,
                    ' the right row is written first.
                    Case _COL_TYO1Y_CHAKU3_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1yChaku3 > pData(vBPos).tyo1yChaku3 OrElse _
                                                                                  (pData(vAPos).tyo1yChaku3 = pData(vBPos).tyo1yChaku3 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' A left head with tyo1yChakugai 7 against a right head with 3 writes the
                    ' right row first, since 7 < 3 fails.
                    Case _COL_TYO1Y_CHAKU_GAI_CNT
                        For vPos = pStart To pEnd
                            ' Ascending, like its tyo4m counterpart and unlike the tyo1yChaku1 to
                            ' tyo1yChaku3 columns above it.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1yChakugai < pData(vBPos).tyo1yChakugai OrElse _
                                                                                  (pData(vAPos).tyo1yChakugai = pData(vBPos).tyo1yChakugai AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on tyo1yNigeCnt. A left head of 4 against a right head of 1
                    ' writes the left row first.
                    Case _COL_TYO1Y_NIGE_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1yNigeCnt > pData(vBPos).tyo1yNigeCnt OrElse _
                                                                                  (pData(vAPos).tyo1yNigeCnt = pData(vBPos).tyo1yNigeCnt AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on tyo1yMakuriCnt. A left head of 0 against a right head of 2
                    ' writes the right row first.
                    Case _COL_TYO1Y_MAKURI_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1yMakuriCnt > pData(vBPos).tyo1yMakuriCnt OrElse _
                                                                                  (pData(vAPos).tyo1yMakuriCnt = pData(vBPos).tyo1yMakuriCnt AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on tyo1ySasiCnt, and equal counts fall back to the smaller
                    ' shaban, as in the tyo4mSasiCnt column.
                    Case _COL_TYO1Y_SASHI_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1ySasiCnt > pData(vBPos).tyo1ySasiCnt OrElse _
                                                                                  (pData(vAPos).tyo1ySasiCnt = pData(vBPos).tyo1ySasiCnt AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on tyo1yMarkCnt. A left head of 3 against a right head of 3, with
                    ' shaban 1 on the left and 2 on the right, writes the left row first.
                    Case _COL_TYO1Y_MARK_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1yMarkCnt > pData(vBPos).tyo1yMarkCnt OrElse _
                                                                                  (pData(vAPos).tyo1yMarkCnt = pData(vBPos).tyo1yMarkCnt AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Each tyo1y position column, like its tyo4m counterpart, reads only its own
                    ' field, tyo1yKaisuB, tyo1yKaisuH or tyo1yKaisuS, descending. A left head with
                    ' tyo1yKaisuB 5 against a right head with 2 writes the left row first.
                    Case _COL_TYO1Y_POSITION_B_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1yKaisuB > pData(vBPos).tyo1yKaisuB OrElse _
                                                                                  (pData(vAPos).tyo1yKaisuB = pData(vBPos).tyo1yKaisuB AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    Case _COL_TYO1Y_POSITION_H_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1yKaisuH > pData(vBPos).tyo1yKaisuH OrElse _
                                                                                  (pData(vAPos).tyo1yKaisuH = pData(vBPos).tyo1yKaisuH AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    Case _COL_TYO1Y_POSITION_S_CNT
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1yKaisuS > pData(vBPos).tyo1yKaisuS OrElse _
                                                                                  (pData(vAPos).tyo1yKaisuS = pData(vBPos).tyo1yKaisuS AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on tyo1yShoritsu. A left head of 10 against a right head of 25
                    ' writes the right row first.
                    Case _COL_TYO1Y_SHORITSU
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1yShoritsu > pData(vBPos).tyo1yShoritsu OrElse _
                                                                                  (pData(vAPos).tyo1yShoritsu = pData(vBPos).tyo1yShoritsu AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on tyo1yRenritsu2. Equal values on both heads fall back to
                    ' shaban, with the smaller shaban written first.
                    Case _COL_TYO1Y_RENRITSU2
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1yRenritsu2 > pData(vBPos).tyo1yRenritsu2 OrElse _
                                                                                  (pData(vAPos).tyo1yRenritsu2 = pData(vBPos).tyo1yRenritsu2 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on tyo1yRenritsu3. A left head of 50 against a right head of 45
                    ' writes the left row first.
                    Case _COL_TYO1Y_RENRITSU3
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).tyo1yRenritsu3 > pData(vBPos).tyo1yRenritsu3 OrElse _
                                                                                  (pData(vAPos).tyo1yRenritsu3 = pData(vBPos).tyo1yRenritsu3 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Kekka decides first, whatever BackTori holds. Left (konsetsu1Kekka 2,
                    ' konsetsu1BackTori 5) against right (konsetsu1Kekka 1, konsetsu1BackTori 0)
                    ' writes the right row, since 2 < 1 fails and the Kekka values differ.
                    Case _COL_KONSETSU_SEISEKI1
                        For vPos = pStart To pEnd
                            ' Key: konsetsu1Kekka ascending, then konsetsu1BackTori descending,
                            ' then shaban. For example, rows with Kekka 1/BackTori 2 and Kekka
                            ' 1/BackTori 0 sort with BackTori 2 first. The branches for columns 2
                            ' to 4 follow the same pattern with their own numbered fields.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).konsetsu1Kekka < pData(vBPos).konsetsu1Kekka OrElse _
                                                                                  (pData(vAPos).konsetsu1Kekka = pData(vBPos).konsetsu1Kekka AndAlso pData(vAPos).konsetsu1BackTori > pData(vBPos).konsetsu1BackTori) OrElse _
                                                                                  (pData(vAPos).konsetsu1Kekka = pData(vBPos).konsetsu1Kekka AndAlso pData(vAPos).konsetsu1BackTori = pData(vBPos).konsetsu1BackTori AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Columns 2 to 4 differ from column 1 only in the numbered fields they read,
                    ' so a key never reads another column's konsetsu fields. Left (konsetsu2Kekka
                    ' 3, konsetsu2BackTori 1, shaban 2) against right (3, 1, shaban 4) ties on
                    ' both and writes the left row.
                    Case _COL_KONSETSU_SEISEKI2
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).konsetsu2Kekka < pData(vBPos).konsetsu2Kekka OrElse _
                                                                                  (pData(vAPos).konsetsu2Kekka = pData(vBPos).konsetsu2Kekka AndAlso pData(vAPos).konsetsu2BackTori > pData(vBPos).konsetsu2BackTori) OrElse _
                                                                                  (pData(vAPos).konsetsu2Kekka = pData(vBPos).konsetsu2Kekka AndAlso pData(vAPos).konsetsu2BackTori = pData(vBPos).konsetsu2BackTori AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Left (konsetsu3Kekka 1, konsetsu3BackTori 0) against right (konsetsu3Kekka
                    ' 1, konsetsu3BackTori 3) writes the right row first, because the larger
                    ' BackTori wins once Kekka ties.
                    Case _COL_KONSETSU_SEISEKI3
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).konsetsu3Kekka < pData(vBPos).konsetsu3Kekka OrElse _
                                                                                  (pData(vAPos).konsetsu3Kekka = pData(vBPos).konsetsu3Kekka AndAlso pData(vAPos).konsetsu3BackTori > pData(vBPos).konsetsu3BackTori) OrElse _
                                                                                  (pData(vAPos).konsetsu3Kekka = pData(vBPos).konsetsu3Kekka AndAlso pData(vAPos).konsetsu3BackTori = pData(vBPos).konsetsu3BackTori AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Left (konsetsu4Kekka 2, konsetsu4BackTori 4) against right (konsetsu4Kekka
                    ' 2, konsetsu4BackTori 4) ties on both keys, so shaban alone picks the row
                    ' written first.
                    Case _COL_KONSETSU_SEISEKI4
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).konsetsu4Kekka < pData(vBPos).konsetsu4Kekka OrElse _
                                                                                  (pData(vAPos).konsetsu4Kekka = pData(vBPos).konsetsu4Kekka AndAlso pData(vAPos).konsetsu4BackTori > pData(vBPos).konsetsu4BackTori) OrElse _
                                                                                  (pData(vAPos).konsetsu4Kekka = pData(vBPos).konsetsu4Kekka AndAlso pData(vAPos).konsetsu4BackTori = pData(vBPos).konsetsu4BackTori AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' With taisenSeisekiSogo 12 on both heads, shaban 1 on the left and 2 on the
                    ' right, the left row is written first.
                    Case _COL_TAISENSEISEKI_SOGO
                        For vPos = pStart To pEnd
                            ' Descending on taisenSeisekiSogo. The per-shaban columns 1 to 9 below
                            ' use the same direction, each on its own numbered field.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).taisenSeisekiSogo > pData(vBPos).taisenSeisekiSogo OrElse _
                                                                                  (pData(vAPos).taisenSeisekiSogo = pData(vBPos).taisenSeisekiSogo AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on taisenSeiseki1. A left head of 0 against a right head of 3
                    ' writes the right row first.
                    Case _COL_TAISENSEISEKI_FOR_SHABAN1
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).taisenSeiseki1 > pData(vBPos).taisenSeiseki1 OrElse _
                                                                                  (pData(vAPos).taisenSeiseki1 = pData(vBPos).taisenSeiseki1 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on taisenSeiseki2. A left head of 4 against a right head of 1
                    ' writes the left row first.
                    Case _COL_TAISENSEISEKI_FOR_SHABAN2
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).taisenSeiseki2 > pData(vBPos).taisenSeiseki2 OrElse _
                                                                                  (pData(vAPos).taisenSeiseki2 = pData(vBPos).taisenSeiseki2 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    Case _COL_TAISENSEISEKI_FOR_SHABAN3
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).taisenSeiseki3 > pData(vBPos).taisenSeiseki3 OrElse _
                                                                                  (pData(vAPos).taisenSeiseki3 = pData(vBPos).taisenSeiseki3 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    Case _COL_TAISENSEISEKI_FOR_SHABAN4
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).taisenSeiseki4 > pData(vBPos).taisenSeiseki4 OrElse _
                                                                                  (pData(vAPos).taisenSeiseki4 = pData(vBPos).taisenSeiseki4 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    Case _COL_TAISENSEISEKI_FOR_SHABAN5
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).taisenSeiseki5 > pData(vBPos).taisenSeiseki5 OrElse _
                                                                                  (pData(vAPos).taisenSeiseki5 = pData(vBPos).taisenSeiseki5 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    Case _COL_TAISENSEISEKI_FOR_SHABAN6
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).taisenSeiseki6 > pData(vBPos).taisenSeiseki6 OrElse _
                                                                                  (pData(vAPos).taisenSeiseki6 = pData(vBPos).taisenSeiseki6 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    Case _COL_TAISENSEISEKI_FOR_SHABAN7
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).taisenSeiseki7 > pData(vBPos).taisenSeiseki7 OrElse _
                                                                                  (pData(vAPos).taisenSeiseki7 = pData(vBPos).taisenSeiseki7 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    Case _COL_TAISENSEISEKI_FOR_SHABAN8
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).taisenSeiseki8 > pData(vBPos).taisenSeiseki8 OrElse _
                                                                                  (pData(vAPos).taisenSeiseki8 = pData(vBPos).taisenSeiseki8 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Each of the nine per-shaban columns reads only its own numbered field,
                    ' taisenSeiseki1 through taisenSeiseki9, so the column picks the field and
                    ' nothing else in the comparison changes.
                    Case _COL_TAISENSEISEKI_FOR_SHABAN9
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).taisenSeiseki9 > pData(vBPos).taisenSeiseki9 OrElse _
                                                                                  (pData(vAPos).taisenSeiseki9 = pData(vBPos).taisenSeiseki9 AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' With ninki1ValueOdds2RT equal on both heads, shaban 7 on the left and 2 on
                    ' the right, the right row is written first.
                    Case _COL_2RT_1CHAKU_SHIJIRITSU
                        For vPos = pStart To pEnd
                            ' Descending. The higher ninki1ValueOdds2RT value sorts first, and the
                            ' other odds columns follow this pattern.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).ninki1ValueOdds2RT > pData(vBPos).ninki1ValueOdds2RT OrElse _
                                                                                  (pData(vAPos).ninki1ValueOdds2RT = pData(vBPos).ninki1ValueOdds2RT AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on ninki2ValueOdds2RT. A left head of 8 against a right head of
                    ' 12 writes the right row first.
                    Case _COL_2RT_2CHAKU_SHIJIRITSU
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).ninki2ValueOdds2RT > pData(vBPos).ninki2ValueOdds2RT OrElse _
                                                                                  (pData(vAPos).ninki2ValueOdds2RT = pData(vBPos).ninki2ValueOdds2RT AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Two column constants share this key, so both columns produce the same row
                    ' order.
                    Case _COL_2RT_GOSEI_SHIJIRITSU, _COL_MARK_2RT_GOSEI_SHIJIRITSU
                        ' Both _COL_2RT_GOSEI_SHIJIRITSU and _COL_MARK_2RT_GOSEI_SHIJIRITSU reach
                        ' this loop and read ninkiTValueOdds2RT descending. A left head of 15
                        ' against a right head of 30 writes the right row first.
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).ninkiTValueOdds2RT > pData(vBPos).ninkiTValueOdds2RT OrElse _
                                                                                  (pData(vAPos).ninkiTValueOdds2RT = pData(vBPos).ninkiTValueOdds2RT AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on ninki1ValueOdds3RT. A left head of 20 against a right head of
                    ' 5 writes the left row first.
                    Case _COL_3RT_1CHAKU_SHIJIRITSU
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).ninki1ValueOdds3RT > pData(vBPos).ninki1ValueOdds3RT OrElse _
                                                                                  (pData(vAPos).ninki1ValueOdds3RT = pData(vBPos).ninki1ValueOdds3RT AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on ninki2ValueOdds3RT, and equal values fall back to the smaller
                    ' shaban.
                    Case _COL_3RT_2CHAKU_SHIJIRITSU
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).ninki2ValueOdds3RT > pData(vBPos).ninki2ValueOdds3RT OrElse _
                                                                                  (pData(vAPos).ninki2ValueOdds3RT = pData(vBPos).ninki2ValueOdds3RT AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Descending on ninki3ValueOdds3RT. A left head of 3 against a right head of 9
                    ' writes the right row first.
                    Case _COL_3RT_3CHAKU_SHIJIRITSU
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).ninki3ValueOdds3RT > pData(vBPos).ninki3ValueOdds3RT OrElse _
                                                                                  (pData(vAPos).ninki3ValueOdds3RT = pData(vBPos).ninki3ValueOdds3RT AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Two column constants share this key, as in the 2RT composite case above.
                    Case _COL_3RT_GOSEI_SHIJIRITSU, _COL_MARK_3RT_GOSEI_SHIJIRITSU
                        ' Both 3RT composite constants reach this loop and read ninkiTValueOdds3RT
                        ' descending. With equal values, shaban 4 on the left and 6 on the right,
                        ' the left row is written first.
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).ninkiTValueOdds3RT > pData(vBPos).ninkiTValueOdds3RT OrElse _
                                                                                  (pData(vAPos).ninkiTValueOdds3RT = pData(vBPos).ninkiTValueOdds3RT AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    Case _COL_KEKKA_CHAKUJYUN
                        For vPos = pStart To pEnd
                            ' Ascending, so the smaller kekkaChakujyun value is placed first.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).kekkaChakujyun < pData(vBPos).kekkaChakujyun OrElse _
                                                                                  (pData(vAPos).kekkaChakujyun = pData(vBPos).kekkaChakujyun AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Ascending on kekkaChakusa. A left head of 3 against a right head of 1 writes
                    ' the right row first.
                    Case _COL_KEKKA_CHAKUSA
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).kekkaChakusa < pData(vBPos).kekkaChakusa OrElse _
                                                                                  (pData(vAPos).kekkaChakusa = pData(vBPos).kekkaChakusa AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Ascending on kekkaAgari. A left head of 11 against a right head of 12 writes
                    ' the left row first, since 11 < 12.
                    Case _COL_KEKKA_AGARI
                        For vPos = pStart To pEnd
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).kekkaAgari < pData(vBPos).kekkaAgari OrElse _
                                                                                  (pData(vAPos).kekkaAgari = pData(vBPos).kekkaAgari AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' A left head with kekkaKimarite 1 against a right head with 3 writes the
                    ' right row first, since 1 > 3 fails and the values differ.
                    Case _COL_KEKKA_KIMARITE
                        For vPos = pStart To pEnd
                            ' Descending on kekkaKimarite, which is unlike the other kekka columns
                            ' before it: kekkaChakujyun, kekkaChakusa and kekkaAgari all sort
                            ' ascending.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).kekkaKimarite > pData(vBPos).kekkaKimarite OrElse _
                                                                                  (pData(vAPos).kekkaKimarite = pData(vBPos).kekkaKimarite AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' A left head with kekkaHB 2 against a right head with 5 writes the right row
                    ' first. Equal kekkaHB values fall back to the smaller shaban.
                    Case _COL_KEKKA_POSITION
                        For vPos = pStart To pEnd
                            ' Descending on kekkaHB, then shaban ascending.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).kekkaHB > pData(vBPos).kekkaHB OrElse _
                                                                                  (pData(vAPos).kekkaHB = pData(vBPos).kekkaHB AndAlso pData(vAPos).shaban < pData(vBPos).shaban))) Then
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                    ' Any column index not listed above sorts by shaban alone. An unrecognised or
                    ' new column therefore gives a valid order instead of an error, until its own
                    ' Case is added.
                    Case Else
                        ' pColIndex reaches every recursive call unchanged, so an unlisted column
                        ' lands in this branch at every level, and the whole sort is done by
                        ' shaban rather than mixing keys between levels.
                        For vPos = pStart To pEnd
                            ' This merge is the same as the _COL_SHABAN case.
                            If vBPos = pEnd + 1 OrElse (vAPos < vMid + 1 AndAlso (pData(vAPos).shaban < pData(vBPos).shaban)) Then
                                ' For left run [1, 6] and right run [4] over 0..2: slot 0 takes 1
                                ' since 1 < 4, slot 1 takes 4 since 6 < 4 fails, and slot 2 takes
                                ' 6 because vBPos has reached pEnd + 1.
                                pTmp(vPos) = pData(vAPos)
                                vAPos = vAPos + 1
                            Else
                                pTmp(vPos) = pData(vBPos)
                                vBPos = vBPos + 1
                            End If
                        Next
                End Select
                ' Copying back is what makes this range sorted in pData. The caller's merge reads
                ' only from pData, so without this step it would merge the unsorted halves. vAPos
                ' is reused here only as a loop index. Its merge value is no longer needed.
                For vAPos = pStart To pEnd
                    ' The copy-back touches only pStart..pEnd, so each level of recursion copies
                    ' each row once. Sorting 8 rows has three merge levels, each copying 8 rows
                    ' back, 24 copies in all, on top of the 24 writes into pTmp.
                    pData(vAPos) = pTmp(vAPos)
                Next
            End If
        Catch ex As Exception
            ' Throw with no operand rethrows the caught exception with its original stack trace.
            ' The Try block adds no handling of its own, and pData may already have been partly
            ' rewritten when an exception leaves.
            Throw
        End Try
    End Sub
End Class
