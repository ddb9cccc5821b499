''' <summary>
''' 買い目の並べ替えと資金配分。配列は 1 から使い、0 番はそのまま写す（UBound 0 は買い目なし）。
''' </summary>
Public Class KaimeCom

    ''' <summary>
    ''' 最低の賭け単位（円）。購入金額はこの倍数にする。
    ''' </summary>
    Private Const BET_TANI As Integer = 100
    ''' <summary>
    ''' オッズが無い(0)ものを昇順の最後にするための値。
    ''' </summary>
    Private Const SORT_MAX_ODDS As Decimal = 9999.9D

    ''' <summary>
    ''' One bet line. Because it is a structure, arrays copied by Clone hold their own field values,
    ''' so edits to a returned array do not reach the caller's array.
    ''' </summary>
    Public Structure KaimeStruct
        Dim noId As Integer                 '買い目データID
        Dim kachishiki As Integer           '勝式(1〜7)
        Dim kachishikiMoji As String        '勝式名
        Dim kaime As String                 '買い目("1-2","1=2","1-2-3","1=2=3")
        Dim konyuKin As Integer             '購入金額(円)
        Dim tohyoFlg As Integer             '投票フラグ(1:投票済)
        Dim choseimaeKonyuOdds As Decimal   '調整前購入オッズ
        Dim choseiatoKonyuOdds As Decimal   '調整後購入オッズ
        Dim odds As Decimal                 '最新オッズ
        Dim oddsHendo As String             'オッズ変動
        Dim haraimodoshiUnit As Integer     '100円あたりの払戻金
        Dim haraimodoshiKin As Integer      '払戻金
        Dim henkan As String                '返還("0":なし,"1":返還・特払)
        Dim shushi As Integer               '収支
        Dim haraimodoshiYotei As Integer    '払戻予定
        Dim kaishuritsuYotei As Decimal     '回収率予定
        Dim zentaiShushiYotei As Integer    '全体収支予定
    End Structure

    ''' <summary>
    ''' 資金配分の条件
    ''' </summary>
    Public Structure ShikinHaibunConditionStruct
        ''' <summary>
        ''' Indexed by kachishiki. When the array is Nothing or the bet type falls outside its
        ''' bounds, ShikinHaibun uses 100 percent.
        ''' </summary>
        Dim oddsChoseiRitsu() As Integer    'オッズ調整率(％)。添字は勝式
        Dim maxBetKingaku As Integer        '１買い目の最大賭金
        Dim methodNo As Integer             '配分方法 1:均等買い 2:目標利益 3:総額配分
        Dim method1Kin As Integer           '方法1：１買い目の金額
        Dim method2Sonkin As Integer        '方法2：取り戻したい損金
        Dim method2Rieki As Integer         '方法2：目標利益
        Dim method3Sogaku As Integer        '方法3：総額
    End Structure

    ''' <summary>
    ''' 買い目を並べ替えた新しい配列を返す。
    ''' pSort 1:勝式・買い目順 2:調整前オッズ 3:調整後オッズ 4:最新オッズ（オッズは昇順、0 は最後）
    '''       5:購入金額の降順 10:払戻金の降順。同じ値は勝式・買い目順。その他はそのままの写し。
    ''' </summary>
    Public Function GetSortKaime(ByVal pSort As Integer, ByVal pKaime() As KaimeStruct) As KaimeStruct()
        Select Case pSort
            Case 1, 2, 3, 4, 5, 10
                ' 0 番はそのまま。OrderBy は安定ソートなので、同じキーの順は変えない。
                Dim wComparer As IComparer(Of KaimeStruct) = Comparer(Of KaimeStruct).Create(Function(pA, pB) KaimeCompare(pSort, pA, pB))
                ' Element 0 passes through Take(1) and is left out of the sort; an array of length
                ' 1 comes back as that element alone.
                Return pKaime.Take(1).Concat(pKaime.Skip(1).OrderBy(Function(k) k, wComparer)).ToArray()
        End Select
        Return CType(pKaime.Clone, KaimeStruct())
    End Function

    ''' <summary>
    ''' Sorting goes by the sort key first, then bet type, then kaime text by ordinal comparison.
    ''' pSort 1 has no key case here, so it falls straight to the two tie-breakers.
    ''' </summary>
    Private Function KaimeCompare(ByVal pSort As Integer, ByVal pA As KaimeStruct, ByVal pB As KaimeStruct) As Integer
        Dim rtn As Integer = 0
        Select Case pSort
            Case 2
                rtn = SortOdds(pA.choseimaeKonyuOdds).CompareTo(SortOdds(pB.choseimaeKonyuOdds))
            Case 3
                rtn = SortOdds(pA.choseiatoKonyuOdds).CompareTo(SortOdds(pB.choseiatoKonyuOdds))
            Case 4
                rtn = SortOdds(pA.odds).CompareTo(SortOdds(pB.odds))
            Case 5
                ' The arguments are swapped to sort descending.
                rtn = pB.konyuKin.CompareTo(pA.konyuKin)
            Case 10
                rtn = pB.haraimodoshiKin.CompareTo(pA.haraimodoshiKin)
        End Select
        If rtn = 0 Then rtn = pA.kachishiki.CompareTo(pB.kachishiki)
        If rtn = 0 Then rtn = String.CompareOrdinal(pA.kaime, pB.kaime)
        Return rtn
    End Function

    ''' <summary>
    ''' A missing odds value of 0 compares as 9999.9, so it lands after 12.5 in ascending order.
    ''' </summary>
    Private Function SortOdds(ByVal pOdds As Decimal) As Decimal
        If pOdds = 0 Then Return SORT_MAX_ODDS
        Return pOdds
    End Function

    ''' <summary>
    ''' 資金配分：条件の方法で各買い目の購入金額(konyuKin)を決めた新しい配列を返す。
    ''' 金額は 100 円単位、1 買い目あたり maxBetKingaku まで。オッズは 調整前購入オッズ×調整率(勝式)÷100。
    '''   1:均等買い … どの買い目も method1Kin。
    '''   2:目標利益 … どれが当たっても 払戻 ≧ 購入合計＋損金＋目標利益 となる最小の金額（100 円単位に切り上げ）。
    '''                 オッズの逆数の合計が 1 以上だと達成できないので、その時は 0 円。
    '''   3:総額配分 … 総額をオッズの逆数の比で分ける（どれが当たっても払戻がほぼ同じ）。100 円単位に丸め、最低 100 円。
    ''' オッズの無い(0)買い目は方法 2・3 では 0 円。pKbn は呼び出し区分（出走表からは "1"）。
    ''' </summary>
    Public Function ShikinHaibun(ByVal pCondition As ShikinHaibunConditionStruct, ByVal pKaime() As KaimeStruct, ByVal pKbn As String) As KaimeStruct()
        ' A working copy keeps the caller's array untouched; wOdds shares its indexes and leaves
        ' index 0 unused.
        Dim rtn() As KaimeStruct = CType(pKaime.Clone, KaimeStruct())
        Dim wOdds(UBound(rtn)) As Decimal
        Dim wGyakusu As Decimal = 0      'オッズの逆数の合計
        Dim i As Integer

        For i = 1 To UBound(rtn)
            Dim wRitsu As Integer = 100
            If pCondition.oddsChoseiRitsu IsNot Nothing AndAlso rtn(i).kachishiki >= 0 AndAlso rtn(i).kachishiki <= UBound(pCondition.oddsChoseiRitsu) Then
                wRitsu = pCondition.oddsChoseiRitsu(rtn(i).kachishiki)
            End If
            ' Adjusted odds, e.g. 5.0 at rate 80 gives 4.0.
            wOdds(i) = rtn(i).choseimaeKonyuOdds * wRitsu / 100
            If wOdds(i) > 0 Then
                ' Reciprocal sum, e.g. odds 4.0 and 5.0 give 0.25 + 0.2 = 0.45. Odds of 0 or less
                ' are left out.
                wGyakusu += 1 / wOdds(i)
            End If
        Next

        ' Any other methodNo leaves konyuKin as copied.
        Select Case pCondition.methodNo
            Case 1
                For i = 1 To UBound(rtn)
                    ' Every line gets method1Kin rounded to 100 yen and capped, e.g. 250 becomes
                    ' 300.
                    rtn(i).konyuKin = BetKingaku(pCondition.method1Kin, False, pCondition.maxBetKingaku)
                Next

            Case 2
                Dim wMokuhyo As Decimal = pCondition.method2Sonkin + pCondition.method2Rieki
                ' Zeroing the target is what makes every amount 0 below, because the loop sets 0
                ' whenever the target is not positive. A loss plus profit of 0 or less ends the
                ' same way, and the loop stops after one round because the total stays 0.
                If wGyakusu >= 1 Then
                    wMokuhyo = 0
                End If
                ' 合計 T の時に各買い目が T＋目標 を払い戻す金額を、合計が変わらなくなるまで繰り返す。
                ' 最初の合計は目標÷(1－逆数の合計)（切り上げ前の理論値）から始める。
                Dim wGokei As Decimal = 0
                If wMokuhyo > 0 Then
                    ' Each line bets (T + target) / odds, so the lines total (T + target) * S.
                    ' Setting that equal to T gives this start, e.g. a target of 1000 with S =
                    ' 0.45 starts at about 818.18.
                    wGokei = wMokuhyo * wGyakusu / (1 - wGyakusu)
                End If
                ' The loop runs at most 100 rounds; if the total never settles, the amounts from
                ' the last round stay.
                For wKai As Integer = 1 To 100
                    Dim wNewGokei As Decimal = 0
                    For i = 1 To UBound(rtn)
                        If wOdds(i) > 0 AndAlso wMokuhyo > 0 Then
                            ' Worked case: T 818.18, target 1000 and odds 4.0 and 5.0 give 454.5
                            ' and 363.6, raised to 500 and 400 for a total of 900. The next round
                            ' gives 475 and 380, again 500 and 400, so the loop stops, and either
                            ' hit pays 2000, at least 900 + 1000. Where maxBetKingaku clips an
                            ' amount, that line may pay less.
                            rtn(i).konyuKin = BetKingaku((wGokei + wMokuhyo) / wOdds(i), True, pCondition.maxBetKingaku)
                        Else
                            rtn(i).konyuKin = 0
                        End If
                        wNewGokei += rtn(i).konyuKin
                    Next
                    If wNewGokei = wGokei Then Exit For
                    wGokei = wNewGokei
                Next

            Case 3
                For i = 1 To UBound(rtn)
                    If wOdds(i) > 0 Then
                        ' Each line's share of the total is its 1/odds over S: a total of 1000
                        ' with odds 4.0 and 5.0 gives 555.6 and 444.4, rounded to 600 and 400. The
                        ' floor of 100 is applied after the cap, and rounding can move the sum
                        ' away from method3Sogaku.
                        rtn(i).konyuKin = Math.Max(BET_TANI, BetKingaku(pCondition.method3Sogaku * (1 / wOdds(i)) / wGyakusu, False, pCondition.maxBetKingaku))
                    Else
                        rtn(i).konyuKin = 0
                    End If
                Next
        End Select

        Return rtn
    End Function

    ''' <summary>
    ''' 金額を 100 円単位（切り上げ または 四捨五入）にし、0〜最大賭金に収める。
    ''' </summary>
    Private Function BetKingaku(ByVal pKingaku As Decimal, ByVal pKiriage As Boolean, ByVal pMaxBetKingaku As Integer) As Integer
        Dim wTani As Decimal
        If pKiriage Then
            ' Ceiling, e.g. 454.5 is 4.545 units, raised to 5, so 500.
            wTani = Math.Ceiling(pKingaku / BET_TANI)
        Else
            ' Halves round away from zero: 250 gives 3 units and 249 gives 2.
            wTani = Math.Round(pKingaku / BET_TANI, MidpointRounding.AwayFromZero)
        End If
        ' Integer division, so a cap of 1050 allows 1000 and a cap under 100 forces 0.
        Dim wMax As Decimal = pMaxBetKingaku \ BET_TANI
        If wTani > wMax Then wTani = wMax
        If wTani < 0 Then wTani = 0
        ' After the clamps the unit count lies between 0 and the cap's units.
        Return CInt(wTani) * BET_TANI
    End Function

End Class
