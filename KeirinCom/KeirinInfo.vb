''' <summary>
''' 競輪の基本情報：競輪場・グレード・勝式・地区・脚質・車番色の表、上限値、オッズ文字列の位置。
''' </summary>
Public Class KeirinInfo

#Region "構造体"
    ''' <summary>
    ''' 背景色と文字色の組。
    ''' </summary>
    Public Structure ColorInfoStruct
        Dim bgColor As Color        '背景色
        Dim frColor As Color        '文字色
    End Structure
#End Region

#Region "定数"
    ''' <summary>
    ''' Nine cars set the counts used by the position functions: ２車単 72, ２車複 and ワイド 36, ３連単 504,
    ''' ３連複 84.
    ''' </summary>
    Private Const MAX_KYOSO_SU As Integer = 9       '最大出走車数
    ''' <summary>
    ''' Six frames give 21 positions for ２枠複 and 36 for ２枠単.
    ''' </summary>
    Private Const MAX_WAKU_SU As Integer = 6        '最大枠数
    Private Const MAX_RACE_SU As Integer = 12       '１開催日の最大レース数
    ''' <summary>
    ''' Width of one odds entry; with fixed widths, a ３連単 string of 504 entries is 2520 characters
    ''' long.
    ''' </summary>
    Private Const MAX_ODDS_KETA As Integer = 5      'オッズ１件の桁数（オッズ×10）

    ' 競輪場：コード, 場名, 短縮名, 周長(m), みなし直線(m)
    Private Shared ReadOnly KAIJYO_TABLE As String(,) = {
        {"11", "函館", "函館", "400", "51.3"},
        {"12", "青森", "青森", "400", "58.9"},
        {"13", "いわき平", "いわき平", "400", "62.7"},
        {"21", "弥彦", "弥彦", "400", "63.1"},
        {"22", "前橋", "前橋", "335", "46.7"},
        {"23", "取手", "取手", "400", "54.8"},
        {"24", "宇都宮", "宇都宮", "500", "63.3"},
        {"25", "大宮", "大宮", "500", "66.7"},
        {"26", "西武園", "西武園", "400", "47.6"},
        {"27", "京王閣", "京王閣", "400", "51.5"},
        {"28", "立川", "立川", "400", "58.0"},
        {"31", "松戸", "松戸", "333", "38.2"},
        {"32", "千葉", "千葉", "250", ""},
        {"34", "川崎", "川崎", "400", "58.0"},
        {"35", "平塚", "平塚", "400", "54.2"},
        {"36", "小田原", "小田原", "333", "36.1"},
        {"37", "伊東温泉", "伊東", "333", "46.6"},
        {"38", "静岡", "静岡", "400", "56.4"},
        {"42", "名古屋", "名古屋", "400", "58.8"},
        {"43", "岐阜", "岐阜", "400", "59.3"},
        {"44", "大垣", "大垣", "400", "56.0"},
        {"45", "豊橋", "豊橋", "400", "60.3"},
        {"46", "富山", "富山", "333", "43.0"},
        {"47", "松阪", "松阪", "400", "61.5"},
        {"48", "四日市", "四日市", "400", "62.4"},
        {"51", "福井", "福井", "400", "52.8"},
        {"53", "奈良", "奈良", "333", "38.0"},
        {"54", "向日町", "向日町", "400", "47.3"},
        {"55", "和歌山", "和歌山", "400", "59.9"},
        {"56", "岸和田", "岸和田", "400", "56.7"},
        {"61", "玉野", "玉野", "400", "47.9"},
        {"62", "広島", "広島", "400", "57.9"},
        {"63", "防府", "防府", "333", "42.5"},
        {"71", "高松", "高松", "400", "54.8"},
        {"73", "小松島", "小松島", "400", "55.5"},
        {"74", "高知", "高知", "500", "52.0"},
        {"75", "松山", "松山", "400", "58.6"},
        {"81", "小倉", "小倉", "400", "56.9"},
        {"83", "久留米", "久留米", "400", "50.7"},
        {"84", "武雄", "武雄", "400", "64.4"},
        {"85", "佐世保", "佐世保", "400", "40.2"},
        {"86", "別府", "別府", "400", "59.9"},
        {"87", "熊本", "熊本", "400", "60.3"}}

    ' 地区：地区コード(1〜8、その他は9), 地区名, 都道府県（都・府・県を除いた頭の文字）
    Private Shared ReadOnly CHIKU_TABLE As String()() = {
        New String() {"1", "北日本", "北海道", "青森", "岩手", "宮城", "秋田", "山形", "福島"},
        New String() {"2", "関東", "茨城", "栃木", "群馬", "埼玉", "東京", "新潟", "長野"},
        New String() {"3", "南関東", "千葉", "神奈川", "山梨", "静岡"},
        New String() {"4", "中部", "富山", "石川", "岐阜", "愛知", "三重"},
        New String() {"5", "近畿", "福井", "滋賀", "京都", "奈良", "大阪", "兵庫", "和歌山"},
        New String() {"6", "中国", "鳥取", "島根", "岡山", "広島", "山口"},
        New String() {"7", "四国", "徳島", "香川", "愛媛", "高知"},
        New String() {"8", "九州", "福岡", "佐賀", "長崎", "熊本", "大分", "宮崎", "鹿児島", "沖縄"}}
    ''' <summary>
    ''' Returned by GetChikuCD when no prefecture matches, including for Nothing or blank input.
    ''' </summary>
    Private Const CHIKU_CD_SONOTA As String = "9"
    Private Const CHIKU_NAME_SONOTA As String = "その他"
#End Region

#Region "上限値"
    ''' <summary>
    ''' These getters expose the same private limits that the position functions below use.
    ''' </summary>
    Public Function GetMaxKyosoSu() As Integer
        Return MAX_KYOSO_SU
    End Function

    Public Function GetMaxWakuSu() As Integer
        Return MAX_WAKU_SU
    End Function

    Public Function GetMaxRaceSu() As Integer
        Return MAX_RACE_SU
    End Function

    Public Function GetMaxOddsKeta() As Integer
        Return MAX_ODDS_KETA
    End Function
#End Region

#Region "名称"
    ''' <summary>
    ''' 競輪場名。知らないコードは ""。
    ''' </summary>
    Public Function GetKaijyoName(ByVal pKaijyoNo As String) As String
        Return GetKaijyoItem(pKaijyoNo, 1)
    End Function

    ''' <summary>
    ''' 競輪場の短縮名（投票画面の場名と同じ）。知らないコードは ""。
    ''' </summary>
    Public Function GetKaijyoCompactName(ByVal pKaijyoNo As String) As String
        Return GetKaijyoItem(pKaijyoNo, 2)
    End Function

    ''' <summary>
    ''' バンクの周長(m)。知らないコードは ""。
    ''' </summary>
    Public Function GetKaijyoBankKyori(ByVal pKaijyoNo As String) As String
        Return GetKaijyoItem(pKaijyoNo, 3)
    End Function

    ''' <summary>
    ''' みなし直線(m)。知らないコードは ""。
    ''' </summary>
    Public Function GetKaijyoBankChokusen(ByVal pKaijyoNo As String) As String
        Return GetKaijyoItem(pKaijyoNo, 4)
    End Function

    ''' <summary>
    ''' Linear scan over the venue rows, comparing column 0 with pKaijyoNo as text, so the code must
    ''' be the two-digit string, e.g. "35", not "035". pItem picks the column: 1 name, 2 short name,
    ''' 3 lap length, 4 straight. One row holds a blank straight entry, which comes back the same as
    ''' an unknown code.
    ''' </summary>
    Private Function GetKaijyoItem(ByVal pKaijyoNo As String, ByVal pItem As Integer) As String
        For i As Integer = 0 To KAIJYO_TABLE.GetUpperBound(0)
            If KAIJYO_TABLE(i, 0) = pKaijyoNo Then
                Return KAIJYO_TABLE(i, pItem)
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' グレード名（1:GP,2:GⅠ,3:GⅡ,4:GⅢ,5:FⅠ,6:FⅡ）。その他は ""。
    ''' </summary>
    Public Function GetGradeName(ByVal pGrade As String) As String
        ' Exact text match, so " 1" or "01" gives no name.
        Select Case pGrade
            Case "1"
                Return "GP"
            Case "2"
                Return "GⅠ"
            Case "3"
                Return "GⅡ"
            Case "4"
                Return "GⅢ"
            Case "5"
                Return "FⅠ"
            Case "6"
                Return "FⅡ"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' 勝式名（サイトの kake の番号順）。その他は ""。
    ''' </summary>
    Public Function GetKachishikiMoji(ByVal pKachishiki As Integer) As String
        ' Numbers 1 to 7 are the kachishiki values carried by KaimeCom.KaimeStruct and used to
        ' index its odds adjustment rates.
        Select Case pKachishiki
            Case 1
                Return "２枠複"
            Case 2
                Return "２車単"
            Case 3
                Return "２枠単"
            Case 4
                Return "２車複"
            Case 5
                Return "ワイド"
            Case 6
                Return "３連単"
            Case 7
                Return "３連複"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' 都道府県から地区コード("1"〜"8"、わからないものは "9")。
    ''' </summary>
    Public Function GetChikuCD(ByVal pTodofuken As String) As String
        ' GetChiku gives Nothing when nothing matches, and that maps to "9".
        Dim wChiku As String() = GetChiku(pTodofuken)
        If wChiku Is Nothing Then
            Return CHIKU_CD_SONOTA
        End If
        ' Column 0 of a CHIKU_TABLE row is the code and column 1 the area name.
        Return wChiku(0)
    End Function

    ''' <summary>
    ''' 都道府県から地区名。
    ''' </summary>
    Public Function GetChikuName(ByVal pTodofuken As String) As String
        Dim wChiku As String() = GetChiku(pTodofuken)
        If wChiku Is Nothing Then
            Return CHIKU_NAME_SONOTA
        End If
        Return wChiku(1)
    End Function

    ''' <summary>
    ''' If turns Nothing into blank text, and both space widths are removed anywhere in the text, so
    ''' "東 京都" becomes "東京都".
    ''' </summary>
    Private Function GetChiku(ByVal pTodofuken As String) As String()
        ' 全角・半角の空白を除き、先頭が都道府県名と合うものを探す（"東京都"、"大阪" どちらも可）。
        Dim wTodofuken As String = If(pTodofuken, "").Replace("　", "").Replace(" ", "")
        If wTodofuken = "" Then
            Return Nothing
        End If
        ' Rows are tried in table order, and the first prefecture that starts the text wins: "東京都"
        ' matches "東京" in row "2", and "北海道" matches row "1".
        For Each wChiku As String() In CHIKU_TABLE
            For i As Integer = 2 To UBound(wChiku)
                If wTodofuken.StartsWith(wChiku(i)) Then
                    Return wChiku
                End If
            Next
        Next
        Return Nothing
    End Function
#End Region

#Region "色"
    ''' <summary>
    ''' 車番の色（1白 2黒 3赤 4青 5黄 6緑 7橙 8桃 9紫）。
    ''' </summary>
    Public Function GetShabanColor(ByVal pShaban As Integer) As ColorInfoStruct
        ' Numbers outside 1 to 9 get the same white background and black text as car 1.
        Select Case pShaban
            Case 1
                Return MakeColor(Color.White, Color.Black)
            Case 2
                Return MakeColor(Color.Black, Color.White)
            Case 3
                Return MakeColor(Color.Red, Color.White)
            Case 4
                Return MakeColor(Color.Blue, Color.White)
            Case 5
                Return MakeColor(Color.Yellow, Color.Black)
            Case 6
                Return MakeColor(Color.Green, Color.White)
            Case 7
                Return MakeColor(Color.Orange, Color.Black)
            Case 8
                Return MakeColor(Color.HotPink, Color.Black)
            Case 9
                Return MakeColor(Color.Purple, Color.White)
            Case Else
                Return MakeColor(Color.White, Color.Black)
        End Select
    End Function

    ''' <summary>
    ''' 地区コード("1"〜"9")の色。
    ''' </summary>
    Public Function GetChikuColor2(ByVal pChikuCd As String) As ColorInfoStruct
        ' Code "9" has no case of its own and falls through to white on black, like unknown codes.
        Select Case pChikuCd
            Case "1"
                Return MakeColor(Color.FromArgb(204, 229, 255), Color.Black)
            Case "2"
                Return MakeColor(Color.FromArgb(204, 255, 204), Color.Black)
            Case "3"
                Return MakeColor(Color.FromArgb(255, 255, 204), Color.Black)
            Case "4"
                Return MakeColor(Color.FromArgb(255, 229, 204), Color.Black)
            Case "5"
                Return MakeColor(Color.FromArgb(255, 204, 229), Color.Black)
            Case "6"
                Return MakeColor(Color.FromArgb(229, 204, 255), Color.Black)
            Case "7"
                Return MakeColor(Color.FromArgb(204, 255, 255), Color.Black)
            Case "8"
                Return MakeColor(Color.FromArgb(255, 204, 204), Color.Black)
            Case Else
                Return MakeColor(Color.White, Color.Black)
        End Select
    End Function

    ''' <summary>
    ''' 脚質区分の色（"1":逃 "2":両 "3":追）。
    ''' </summary>
    Public Function GetKyakushitsuColor(ByVal pKyakushitsuKbn As String) As ColorInfoStruct
        ' Any other code gets white on black.
        Select Case pKyakushitsuKbn
            Case "1"
                Return MakeColor(Color.FromArgb(255, 204, 204), Color.Black)
            Case "2"
                Return MakeColor(Color.FromArgb(255, 255, 204), Color.Black)
            Case "3"
                Return MakeColor(Color.FromArgb(204, 229, 255), Color.Black)
            Case Else
                Return MakeColor(Color.White, Color.Black)
        End Select
    End Function

    Private Function MakeColor(ByVal pBgColor As Color, ByVal pFrColor As Color) As ColorInfoStruct
        Dim wColor As ColorInfoStruct
        wColor.bgColor = pBgColor
        wColor.frColor = pFrColor
        Return wColor
    End Function
#End Region

#Region "オッズ文字列の位置"
    ' オッズ文字列は組合せごとに GetMaxOddsKeta 桁を並べたもの。各関数は組合せを 1〜件数 の位置にする。
    ' 書く側(KeirinJPDataAccess.GetOddsData)と読む側はこの関数だけで位置を決めること。
    ' 位置は書く側のループ順(小さい番号から)。組合せにならない引数は 0（配列の使わない 0 番）。
    ' 複式（枠複・車複・ワイド・３連複）は並び順を問わない。

    ''' <summary>
    ''' ２枠複（1≦枠≦6、同枠あり）21件。(1,1)=1,(1,6)=6,(2,2)=7,(6,6)=21
    ''' </summary>
    Public Function Get2WFPos(ByVal pWaku1 As Integer, ByVal pWaku2 As Integer) As Integer
        ' Sorting the pair makes (5,3) and (3,5) the same position. With a ≤ b, checking a ≥ 1 and
        ' b ≤ 6 covers both frames.
        Dim a As Integer = Math.Min(pWaku1, pWaku2)
        Dim b As Integer = Math.Max(pWaku1, pWaku2)
        If a < 1 OrElse b > MAX_WAKU_SU Then
            Return 0
        End If
        ' The frames before a hold (a-1)*6 minus (a-1)(a-2)/2 entries. The product of two
        ' consecutive integers is even, so \ is exact. Example (3,5): 12 - 1 + 3 = 14, after
        ' (3,3)=12 and (3,4)=13.
        Return (a - 1) * MAX_WAKU_SU - (a - 1) * (a - 2) \ 2 + (b - a + 1)
    End Function

    ''' <summary>
    ''' ２車単（1着≠2着）72件。(1,2)=1,(1,9)=8,(2,1)=9,(9,8)=72
    ''' </summary>
    Public Function Get2RTPos(ByVal pShaban1 As Integer, ByVal pShaban2 As Integer) As Integer
        If Not IsShaban(pShaban1) OrElse Not IsShaban(pShaban2) OrElse pShaban1 = pShaban2 Then
            Return 0
        End If
        ' Each first car owns 8 slots, and the second car is renumbered without the first, so
        ' (3,5) gives 16 + 4 = 20 and (2,1) gives 8 + 1 = 9.
        Return (pShaban1 - 1) * (MAX_KYOSO_SU - 1) + If(pShaban2 < pShaban1, pShaban2, pShaban2 - 1)
    End Function

    ''' <summary>
    ''' ２枠単（同枠あり）36件。(1,1)=1,(1,6)=6,(2,1)=7,(6,6)=36
    ''' </summary>
    Public Function Get2WTPos(ByVal pWaku1 As Integer, ByVal pWaku2 As Integer) As Integer
        If pWaku1 < 1 OrElse pWaku1 > MAX_WAKU_SU OrElse pWaku2 < 1 OrElse pWaku2 > MAX_WAKU_SU Then
            Return 0
        End If
        ' Six slots per first frame: (2,1) gives 6 + 1 = 7.
        Return (pWaku1 - 1) * MAX_WAKU_SU + pWaku2
    End Function

    ''' <summary>
    ''' ２車複 36件。(1,2)=1,(1,9)=8,(2,3)=9,(8,9)=36
    ''' </summary>
    Public Function Get2RFPos(ByVal pShaban1 As Integer, ByVal pShaban2 As Integer) As Integer
        ' In the formula below, (a-1) and (18-a) add up to 17, so one of them is even and \ is
        ' exact. Example (2,3): 1*16\2 + 1 = 9; (8,9): 7*10\2 + 1 = 36.
        Dim a As Integer = Math.Min(pShaban1, pShaban2)
        Dim b As Integer = Math.Max(pShaban1, pShaban2)
        If Not IsShaban(a) OrElse Not IsShaban(b) OrElse a = b Then
            Return 0
        End If
        ' a より前の組合せの数 (a-1)*(2*9-a)/2 に、a の中での順番を足す。
        Return (a - 1) * (2 * MAX_KYOSO_SU - a) \ 2 + (b - a)
    End Function

    ''' <summary>
    ''' ワイド 36件（２車複と同じ並び、別の文字列）。
    ''' </summary>
    Public Function GetWidePos(ByVal pShaban1 As Integer, ByVal pShaban2 As Integer) As Integer
        ' Sharing the formula keeps the ワイド and ２車複 strings laid out alike.
        Return Get2RFPos(pShaban1, pShaban2)
    End Function

    ''' <summary>
    ''' ３連単（3車とも別）504件。(1,2,3)=1,(1,2,4)=2,(1,3,2)=8,(2,1,3)=57,(9,8,7)=504
    ''' </summary>
    Public Function Get3RTPos(ByVal pShaban1 As Integer, ByVal pShaban2 As Integer, ByVal pShaban3 As Integer) As Integer
        If Not IsShaban(pShaban1) OrElse Not IsShaban(pShaban2) OrElse Not IsShaban(pShaban3) _
            OrElse pShaban1 = pShaban2 OrElse pShaban1 = pShaban3 OrElse pShaban2 = pShaban3 Then
            Return 0
        End If
        ' 2着・3着は、それより前の着の車番を除いた中での番号にする。
        Dim w2 As Integer = If(pShaban2 < pShaban1, pShaban2, pShaban2 - 1)
        ' Example (1,3,2): w2 is 2 because car 1 is skipped, and w3 becomes 1 because only car 1
        ' is below car 2.
        Dim w3 As Integer = pShaban3
        If pShaban1 < pShaban3 Then w3 -= 1
        If pShaban2 < pShaban3 Then w3 -= 1
        ' Each first car covers 8*7 = 56 slots and each renumbered second car 7: (2,1,3) gives 56
        ' + 0 + 1 = 57, and (9,8,7) gives 448 + 49 + 7 = 504.
        Return (pShaban1 - 1) * (MAX_KYOSO_SU - 1) * (MAX_KYOSO_SU - 2) + (w2 - 1) * (MAX_KYOSO_SU - 2) + w3
    End Function

    ''' <summary>
    ''' ３連複 84件。(1,2,3)=1,(1,2,4)=2,(1,8,9)=28,(2,3,4)=29,(7,8,9)=84
    ''' </summary>
    Public Function Get3RFPos(ByVal pShaban1 As Integer, ByVal pShaban2 As Integer, ByVal pShaban3 As Integer) As Integer
        Dim w() As Integer = {pShaban1, pShaban2, pShaban3}
        ' Sorting makes the order of the three cars irrelevant. After it, bounds on the smallest
        ' and largest cover all three, and equal neighbours catch repeats.
        Array.Sort(w)
        If Not IsShaban(w(0)) OrElse Not IsShaban(w(2)) OrElse w(0) = w(1) OrElse w(1) = w(2) Then
            Return 0
        End If
        ' 小さい順の組合せを数えて位置にする。
        Dim wPos As Integer = 0
        ' Counts the ascending triples in the same nested order as the stored string, in at most
        ' 84 steps; the 28 triples starting with 1 put (2,3,4) at 29.
        For i As Integer = 1 To MAX_KYOSO_SU - 2
            For j As Integer = i + 1 To MAX_KYOSO_SU - 1
                For k As Integer = j + 1 To MAX_KYOSO_SU
                    wPos += 1
                    If i = w(0) AndAlso j = w(1) AndAlso k = w(2) Then
                        Return wPos
                    End If
                Next
            Next
        Next
        ' Not reached once the checks above pass, since every sorted valid triple is visited.
        Return 0
    End Function

    Private Function IsShaban(ByVal pShaban As Integer) As Boolean
        Return pShaban >= 1 AndAlso pShaban <= MAX_KYOSO_SU
    End Function
#End Region

End Class
