' Fetches keirin race-day data from a JSON interface over HTTP POST and turns it into fixed-slot
' structures: venue lists, race keys, race details, odds strings and results. Every fetch goes
' through GetResponseWithRetry, which repeats transient network failures, and then ParseJson,
' which rejects non-JSON bodies before Newtonsoft.Json turns them into late-bound objects read by
' key. Keys chain from call to call: a date gives per-venue encPrm values (JSJ057), a venue key
' gives per-race encParaR values (JSJ001), and a race key drives the per-race feeds for sale
' flags, forecasts, records, line-ups, odds and payouts. GetBangumiData walks the whole chain for
' one day behind a progress dialog, while GetRaceInfoData, GetOddsData and GetResultData each
' refresh one race from its key. Arrays are used from index 1, and racers sit in the slot of their
' car number.
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Drawing
Imports System.Windows.Forms
Imports Newtonsoft.Json

Public Class KeirinJPDataAccess

#Region "共通定数"

    Private _AppTitle As String 'このアセンブリのタイトル

#End Region

#Region "プライベートフィールド"

    ''' <summary>
    ''' Lookup helper shared by all methods: it supplies venue names by code, the digit width of one
    ''' odds value, and the slot index of every bet combination used when GetOddsData lays out its
    ''' fixed-width odds strings.
    ''' </summary>
    Private KeirinInfo As New KeirinInfo
    ''' <summary>
    ''' Converts loosely typed JSON values to Integer and Decimal with str2Int and str2Dec; those
    ''' integers become array indexes for race and car numbers, so their result decides which slot a
    ''' record lands in.
    ''' </summary>
    Private TypeChangeCom As New Kcommon.TypeChangeCom

#End Region

#Region "構造体"
    ''' <summary>
    ''' One venue of the day. GetBangumiData fills the venue fields from JSJ057 and then the
    ''' raceInfo slots from JSJ001 and JSJ002; element 0 of the array it returns is left as an empty
    ''' placeholder, and venues start at index 1.
    ''' </summary>
    Public Structure BangumiStruct
        Dim encPrmK As String           '開催用URLパラメタ
        Dim kaijyoNo As String          '開催場コード
        Dim bKaijyoNo As String         '元の開催場コード
        Dim kaijyoName As String        '開催場名
        Dim grade As String             'グレード（1:GP,2:G1,3:G2,4:G3,5:F1,6:F2）
        Dim gradeMoji As String         'グレード元文字
        Dim nichime As String           '日目（1,2,3,4,5,6,7,8,9）
        Dim nichimeMoji As String       '日目文字（元文字）
        Dim title As String             'タイトル
        Dim autoSelect As Integer       '登録終了した時にオート選択するレースNo
        ''' <summary>
        ''' raceInfo is Nothing in a new structure until Initialize runs; after that it has slots 0
        ''' to 12, and race data is written from slot 1, by list position in the JSJ001 pass and by
        ''' race number in the JSJ002 pass.
        ''' </summary>
        <VBFixedArray(12)>
        Dim raceInfo() As RaceInfoStruct     'レース情報
        ''' <summary>
        ''' Must run before raceInfo is indexed. Calling it again replaces the array, so every race
        ''' already stored for the venue is lost; GetBangumiData calls it once per venue, right
        ''' after the venue is appended.
        ''' </summary>
        Sub Initialize()
            ReDim raceInfo(12)
        End Sub
    End Structure

    ''' <summary>
    ''' One race. The text fields keep the feed's values as received; denwashimekiri and shussoTime
    ''' hold the same clock texts with the colons removed, and the Moji fields keep the original
    ''' form next to them.
    ''' </summary>
    Public Structure RaceInfoStruct
        Dim encPrmR As String                   'レース別URLパラメタ
        Dim raceNo As String                    'レースNo
        Dim raceName As String                  'レース名
        Dim denwashimekiri As String            '電話締切
        Dim denwashimekiriMoji As String        '電話締切（元文字）
        Dim shussoTime As String                '出走時刻
        Dim shussoTimeMoji As String            '出走時刻（元文字）
        Dim kyori As String                     '距離
        Dim shukai As String                    '周回
        Dim kyosoShurui As String               '競走種類
        Dim yudoSensyuName As String            '誘導選手
        Dim yosoinTeikyo As String              '予想員名
        Dim senComTeikyo As String              '選手コメント提供元名
        Dim raceResult1Syaban As String         '1着車番
        Dim raceResult2Syaban As String         '2着車番
        Dim backCnt1Syaban As String            'バック回数1位車番
        Dim backCnt2Syaban As String            'バック回数2位車番
        ''' <summary>
        ''' Set by GetBangumiData only after all racers of the race are read, as the count of
        ''' RacerInfo slots whose shaban is non-zero; GetRaceInfoData leaves it at 0.
        ''' </summary>
        Dim ninzu As Integer                    '人数

        ''' <summary>
        ''' Only slots 1 to 7 are written, one per bet type in the order of the comment below, each
        ''' from its JST015 sale flag; a flag the feed omits leaves its slot Nothing.
        ''' </summary>
        <VBFixedArray(7)>
        Dim hatubaiFlg() As String          '発売中フラグ(1:二枠複,2:二車単,3:二枠単,4:二車複,5:ワイド,6:三連単,7:三連複)

        ''' <summary>
        ''' Indexed by car number, so slot n holds car n. The loaders write the slot named by each
        ''' entry's syaban, and a slot whose shaban stays 0 counts as empty in the head count.
        ''' </summary>
        <VBFixedArray(9)>
        Dim RacerInfo() As RacerInfoStruct    '選手情報
        Dim autoSelect As Integer               '登録終了した時にオート選択する車番
        Dim yoyakuKaimeCount As Integer         '買目総数（サーバー登録分）
        Dim lineKeitai As String                '並び予想（表記）
        Dim lineTeikyo As String                '並び予想提供元
        Dim yosoKaimeTeikyo As String           '予想買目提供元
        ''' <summary>
        ''' Built from the kaime yoso list of JSJ005 by joining the non-empty entries with a slash,
        ''' so it stays empty when the list has no usable entry.
        ''' </summary>
        Dim yosoKaime As String                 '予想買目（表記）

        '**** 初期化
        Sub Initialize()
            ReDim hatubaiFlg(9)
            ReDim RacerInfo(9)
        End Sub
    End Structure

    ''' <summary>
    ''' Result of one race from JSJ012. result1 to result7 each hold one bet type's payouts as
    ''' slash-separated entries, and GetResultData derives kakuteiFlg and chushiFlg from the same
    ''' reply.
    ''' </summary>
    Public Structure ResultDataStruct
        Dim kakuteiFlg As String                        '確定フラグ(1:確定)
        Dim chushiFlg As String                         '中止フラグ(1:中止)
        Dim result1 As String                           '二枠複結果
        Dim result2 As String                           '二車単結果
        Dim result3 As String                           '二枠単結果
        Dim result4 As String                           '二車複結果
        Dim result5 As String                           'ワイド結果
        Dim result6 As String                           '三連単結果
        Dim result7 As String                           '三連複結果
        <VBFixedArray(9)>
        Dim RacerInfo() As RacerInfoStruct               '選手情報
        '**** 初期化
        Sub Initialize()
            ' Sizes RacerInfo to slots 0..9 so car numbers 1 to 9 index it directly; GetResultData
            ' calls this before any finish data is written.
            ReDim RacerInfo(9)
        End Sub
    End Structure

    ''' <summary>
    ''' Odds snapshot of one race from JST011. Each oddsN string is a fixed-width concatenation of
    ''' all combination slots of one bet type, every slot GetMaxOddsKeta characters wide, with
    ''' dashes in slots the reply gave no odds for; voteN and oddsNUpdTime come from the same reply
    ''' block.
    ''' </summary>
    Public Structure OddsDataStruct
        Dim odds1UpdTime As String      '二枠複オッズ変更時刻
        Dim odds2UpdTime As String      '二車単オッズ変更時刻
        Dim odds3UpdTime As String      '二枠単オッズ変更時刻
        Dim odds4UpdTime As String      '二車複オッズ変更時刻
        Dim odds5UpdTime As String      'ワイドオッズ変更時刻
        Dim odds6UpdTime As String      '三連単オッズ変更時刻
        Dim odds7UpdTime As String      '三連複オッズ変更時刻
        Dim vote1 As Integer            '二枠複投票数
        Dim vote2 As Integer            '二車単投票数
        Dim vote3 As Integer            '二枠単投票数
        Dim vote4 As Integer            '二車複投票数
        Dim vote5 As Integer            'ワイド投票数
        Dim vote6 As Integer            '三連単投票数
        Dim vote7 As Integer            '三連複投票数
        Dim odds1 As String             '二枠複のオッズ文字列
        Dim odds2 As String             '二車単のオッズ文字列
        Dim odds3 As String             '二枠単のオッズ文字列
        Dim odds4 As String             '二車複のオッズ文字列
        Dim odds5 As String             'ワイドのオッズ文字列
        Dim odds6 As String             '三連単のオッズ文字列
        Dim odds7 As String             '三連複のオッズ文字列
    End Structure

    ''' <summary>
    ''' Everything held for one racer. The tyo4m fields are filled from the race card (JSJ002) and
    ''' the forecast feed (JSJ011), the tyo1y fields from the per-type records feed (JSJ009), the
    ''' taisen fields from JSJ008 and the kekka fields from JSJ012.
    ''' </summary>
    Public Structure RacerInfoStruct
        ''' <summary>
        ''' Zero marks an empty slot; the head count in GetBangumiData counts only slots where this
        ''' is non-zero.
        ''' </summary>
        Dim shaban As Integer               '車番
        ''' <summary>
        ''' Set to 1 when the JSJ011 text ketujyouTuikaHojyu contains 欠場, otherwise to 0; hojyuFlg
        ''' below works the same way with 補充, and both can be 1 at once because the tests are
        ''' separate substring searches.
        ''' </summary>
        Dim ketsujyoFlg As String           '欠場フラグ（0:普通／1:欠場）
        Dim hojyuFlg As String              '補充フラグ（0:普通／1:補充）
        Dim wakuban As Integer              '枠番
        Dim torokubango As String           '登録番号
        Dim shiMei As String                '選手名
        Dim nenrei As Integer               '年齢
        Dim nenreiJyun As Integer           '年齢順位
        Dim todofuken As String             '都道府県
        Dim chikuCd As String               '地区コード
        Dim chikuName As String             '地区名称
        Dim homeBank As String              'ホームバンク
        Dim kibetsu As String               '期別
        Dim kyuBefore As String             '級班（前期）
        Dim kyuNow As String                '級班（今期）
        Dim kyuBeforeSortJun As String      '級班順位（前期）
        Dim kyuNowSortJun As String         '級班順位（今期）
        Dim kyakushitsu As String           '脚質
        Dim kyakushitsuKbn As String        '脚質区分
        Dim gearbaisokuB As Decimal         'ギア倍数（変更前）
        Dim gearbaisokuA As Decimal         'ギア倍数（変更後）
        Dim shikkakuten As Decimal          '失格点
        Dim senshuComment As String         '選手コメント
        Dim yosoMark As String              '予想印
        Dim yosoMarkJyun As Integer         '予想印順位
        Dim kekkaChakujyun As String        '結果着順
        Dim kekkaChakusa As String          '着差
        Dim kekkaKimarite As String         '決まり手
        Dim kekkaAgari As String            '上がりタイム
        Dim kekkaHB As String               'HB
        Dim kekkaSenshuJyokyo As String     '選手状況
        Dim tyo4mKyosoTokuten As Decimal                '競走得点
        Dim tyo4mKyosoTokutenJyun As Integer            '競走得点順位
        Dim tyo4mChaku1 As Integer                      '1着回数
        Dim tyo4mChaku2 As Integer                      '2着回数
        Dim tyo4mChaku3 As Integer                      '3着回数
        Dim tyo4mChakugai As Integer                    '着外数
        Dim tyo4mShoritsu As Decimal                    '勝率
        Dim tyo4mShoritsuJyun As Integer                '勝率順位
        Dim tyo4mRenritsu2 As Decimal                   '2連対率
        Dim tyo4mRenritsu2Jyun As Integer               '2連対率順位
        Dim tyo4mRenritsu3 As Decimal                   '3連対率
        Dim tyo4mRenritsu3Jyun As Integer               '3連対率順位
        Dim tyo4mNigeCnt As Integer                     '逃げ回数
        Dim tyo4mMakuriCnt As Integer                   '捲り回数
        Dim tyo4mMakuriCntJyuni As Integer              '捲り順位
        Dim tyo4mSasiCnt As Integer                     '差し回数
        Dim tyo4mMarkCnt As Integer                     'マーク回数
        Dim tyo4mKaisuS As Integer                      'S回数
        Dim tyo4mKaisuH As Integer                      'H回数
        Dim tyo4mKaisuB As Integer                      'B回数
        Dim tyo4mKaisuBJyuni As Integer                 'B回数順位
        Dim tyo1yChaku1 As Integer                      '1着回数
        Dim tyo1yChaku2 As Integer                      '2着回数
        Dim tyo1yChaku3 As Integer                      '3着回数
        Dim tyo1yChakugai As Integer                    '着外数
        Dim tyo1yShoritsu As Decimal                    '勝率
        Dim tyo1yShoritsuJyun As Integer                '勝率順位
        Dim tyo1yRenritsu2 As Decimal                   '2連対率
        Dim tyo1yRenritsu2Jyun As Integer               '2連対率順位
        Dim tyo1yRenritsu3 As Decimal                   '3連対率
        Dim tyo1yRenritsu3Jyun As Integer               '3連対率順位
        Dim tyo1yNigeCnt As Integer                     '逃げ回数
        Dim tyo1yMakuriCnt As Integer                   '捲り回数
        Dim tyo1yMakuriCntJyuni As Integer              '捲り順位
        Dim tyo1ySasiCnt As Integer                     '差し回数
        Dim tyo1yMarkCnt As Integer                     'マーク回数
        Dim tyo1yKaisuS As Integer                      'S回数
        Dim tyo1yKaisuH As Integer                      'H回数
        Dim tyo1yKaisuB As Integer                      'B回数
        Dim tyo1yKaisuBJyuni As Integer                 'B回数順位
        ''' <summary>
        ''' taisenSeiseki1 to 9 are copied from the feed keys taisen1Syaban to taisen9Syaban, so the
        ''' digit in the field name follows the digit in the key, and taisenSeisekiSogo comes from
        ''' taisenTotal.
        ''' </summary>
        Dim taisenSeisekiSogo As String                 '対戦成績総合
        Dim taisenSeiseki1 As String                    '対戦成績1
        Dim taisenSeiseki2 As String                    '対戦成績2
        Dim taisenSeiseki3 As String                    '対戦成績3
        Dim taisenSeiseki4 As String                    '対戦成績4
        Dim taisenSeiseki5 As String                    '対戦成績5
        Dim taisenSeiseki6 As String                    '対戦成績6
        Dim taisenSeiseki7 As String                    '対戦成績7
        Dim taisenSeiseki8 As String                    '対戦成績8
        Dim taisenSeiseki9 As String                    '対戦成績9
        ''' <summary>
        ''' The konsetsu and zensetsu day fields take the first four entries of the feed's
        ''' resultInfoSubData list in list order; a fifth or later entry is read but not stored, and
        ''' an entry key that is missing leaves its field untouched.
        ''' </summary>
        Dim konsetsu1Kekka As String                    '今節1日目の結果
        Dim konsetsu1BackTori As String                 '今節1日目のバック取り
        Dim konsetsu2Kekka As String                    '今節2日目の結果
        Dim konsetsu2BackTori As String                 '今節2日目のバック取り
        Dim konsetsu3Kekka As String                    '今節3日目の結果
        Dim konsetsu3BackTori As String                 '今節3日目のバック取り
        Dim konsetsu4Kekka As String                    '今節4日目の結果
        Dim konsetsu4BackTori As String                 '今節4日目のバック取り
        Dim zensetsukaisaiKbn As String                 '前節開催区分
        Dim zensetsuKaijyoNo As String                  '前節開催場
        Dim zensetsuKaisaibiShonichi As String          '前節初日
        Dim zensetsuGrade As String                     '前節グレード
        Dim zensetsu1Kekka As String                    '前節1日目の結果
        Dim zensetsu1BackTori As String                 '前節1日目のバック取り
        Dim zensetsu2Kekka As String                    '前節2日目の結果
        Dim zensetsu2BackTori As String                 '前節2日目のバック取り
        Dim zensetsu3Kekka As String                    '前節3日目の結果
        Dim zensetsu3BackTori As String                 '前節3日目のバック取り
        Dim zensetsu4Kekka As String                    '前節4日目の結果
        Dim zensetsu4BackTori As String                 '前節4日目のバック取り
        ''' <summary>
        ''' Filled from the ichi value of the JSJ005 line-up for this car's slot; a car the line-up
        ''' omits keeps its earlier value.
        ''' </summary>
        Dim lineNarabiIchi As String                    '並び予想位置
        Dim lineNarabiIchiNum As Integer                '並び予想位置（数字)
        Dim lineGroupNum As Integer                     '想定ライン内順位
        Dim lineGroupName As String                     'ライン名
        Dim ninki1ValueOdds3RT As Decimal
        Dim ninki2ValueOdds3RT As Decimal
        Dim ninki3ValueOdds3RT As Decimal
        Dim ninkiTValueOdds3RT As Decimal
        Dim ninki1ValueOdds2RT As Decimal
        Dim ninki2ValueOdds2RT As Decimal
        Dim ninkiTValueOdds2RT As Decimal
        Dim ninkiValue As Decimal                       '人気値
        Dim ninkiJyun As Integer                        '人気順位
        Dim mulConFitFlg As Integer
        Dim n2Rank As Integer
    End Structure


#End Region

#Region "定数"
    ''' <summary>
    ''' The short settings serve the single-race and key calls (GetEncPrmK, GetEncPrmR,
    ''' GetRaceInfoData, GetOddsData, GetResultData); the long ones serve the bulk GetBangumiData,
    ''' which makes many requests in a row.
    ''' </summary>
    Const HTTP_TIMEOUT_SHORT As Integer = 5000  ' 短い接続タイムアウト(ms)
    ''' <summary>
    ''' Retry counts are extra attempts after the first, so the short setting allows two tries in
    ''' all and the long setting three.
    ''' </summary>
    Const HTTP_RETRY_SHORT As Integer = 1       ' 短い設定のリトライ回数
    Const HTTP_TIMEOUT_LONG As Integer = 10000  ' 長いタイムアウト(ms)
    Const HTTP_RETRY_LONG As Integer = 2        ' 長い設定のリトライ回数
    ''' <summary>
    ''' Multiplied by the retry number in GetResponseWithRetry, so successive waits are 500 ms, then
    ''' 1000 ms.
    ''' </summary>
    Const HTTP_RETRY_WAIT As Integer = 500      ' 再試行までの待機時間(ms)
    ''' <summary>
    ''' Base address of the JSON interface, read once from the appSettings value KeirinJPJsonUrl;
    ''' the racing site's own address when that value is absent.
    ''' </summary>
    Private Shared ReadOnly JSON_URL As String = If(System.Configuration.ConfigurationManager.AppSettings("KeirinJPJsonUrl"), "https://keirin.jp/pc/json")
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' These settings are process-wide statics on WebRequest and ServicePointManager, so creating
    ''' any instance changes them for every HTTP request of the application, not only for this
    ''' class's requests.
    ''' </summary>
    Sub New(ByVal pAppTitle As String)
        ' アセンブリのタイトルを設定
        _AppTitle = pAppTitle

        '* .NETのデフォルトプロキシをnullにしてOS設定による自動検出遅延を削減
        System.Net.WebRequest.DefaultWebProxy = Nothing

        '* 同時接続数を増やす（デフォルトは2）
        System.Net.ServicePointManager.DefaultConnectionLimit = 32

        '* Expect100Continue無効化（不要なリクエスト送信を防止）
        System.Net.ServicePointManager.Expect100Continue = False
    End Sub
#End Region

#Region "プライベートメソッド - ユーティリティ"

    ''' <summary>
    ''' Newtonsoft.Json用にINT変換
    ''' </summary>
    ''' <param name="pValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Json2Int(ByVal pValue As Object) As Integer
        ' Anything missing, non-numeric or out of Integer range yields 0, so callers cannot tell a
        ' real 0 from absent data. A JSON null turns into an empty string through ToString and
        ' fails IsNumeric, which also gives 0.
        Dim wValue As Integer = 0
        Try
            If pValue IsNot Nothing Then
                Dim wTmp As String = pValue.ToString.Trim
                ' CInt rounds halves to the even number: 2.5 gives 2 and 3.5 gives 4. A value
                ' beyond Integer range throws OverflowException, which the Catch below turns into
                ' 0.
                If IsNumeric(wTmp) Then
                    wValue = CInt(wTmp)
                End If
            End If
        Catch ex As Exception
            wValue = 0
        End Try
        Return wValue
    End Function

    ''' <summary>
    ''' JSON解析（JSON以外の応答はKeirinJPResponseExceptionとする）
    ''' </summary>
    Private Function ParseJson(ByVal pUrl As String, ByVal pJsonText As String) As Object
        ' ChrW(65279) is the byte order mark; it is stripped before the whitespace trim so a body
        ' that begins with it still starts with a brace when tested below.
        Dim wJsonText As String = ""
        If pJsonText IsNot Nothing Then
            wJsonText = pJsonText.TrimStart(ChrW(65279)).Trim
        End If
        ' Only a body starting with { or [ goes to the parser; an empty reply or an HTML page
        ' raises KeirinJPResponseException carrying the URL and at most the first 100 characters
        ' of the text.
        If wJsonText = "" OrElse (Not wJsonText.StartsWith("{") AndAlso Not wJsonText.StartsWith("[")) Then
            Throw New KeirinJPResponseException(pUrl, Left(wJsonText, 100))
        End If
        ' Deserializing to Object gives a Newtonsoft JObject or JArray that callers read
        ' late-bound by key. Indexing a JObject with a key it lacks returns Nothing, which the
        ' IsNot Nothing checks throughout this class rely on; a key holding JSON null returns a
        ' value object instead.
        Return JsonConvert.DeserializeObject(Of Object)(wJsonText)
    End Function

    ''' <summary>
    ''' Newtonsoft.Json用にDEC変換
    ''' </summary>
    ''' <param name="pValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Json2Dec(ByVal pValue As Object) As Decimal
        ' Same rules as Json2Int but converted with CDec, so a text such as 12.34 keeps its
        ' fraction; missing, non-numeric or overflowing input gives 0.
        Dim wValue As Decimal = 0
        Try
            If pValue IsNot Nothing Then
                Dim wTmp As String = pValue.ToString.Trim
                If IsNumeric(wTmp) Then
                    wValue = CDec(wTmp)
                End If
            End If
        Catch ex As Exception
            wValue = 0
        End Try
        Return wValue
    End Function

#End Region

#Region "プライベートメソッド - リトライ付きHTTP"

    ''' <summary>
    ''' リトライ付きHTTPレスポンス取得（POSTメソッド）
    ''' 一時的なエラーの場合は自動リトライを行う
    ''' </summary>
    ''' <param name="pUrl">接続URL</param>
    ''' <param name="pTimeout">タイムアウト（ミリ秒）</param>
    ''' <param name="pRetryMax">最大リトライ回数</param>
    ''' <returns>HttpWebResponse</returns>
    Private Function GetResponseWithRetry(pUrl As String, pTimeout As Integer, pRetryMax As Integer) As HttpWebResponse
        ' wResponse is only assigned on success; each pass of the loop builds a fresh request
        ' because an HttpWebRequest can be sent only once.
        Dim wResponse As HttpWebResponse = Nothing
        Dim wRetryCount As Integer = 0

        ' The loop ends only through the Return on success or the Throw once retries are used up
        ' or the error is not retryable; exceptions other than WebException leave at once without
        ' any retry.
        Do
            Try
                Dim wreq As HttpWebRequest = WebRequest.Create(pUrl)
                ' Every feed is fetched with POST and an empty body; all parameters travel in the
                ' query string built by the caller.
                wreq.Method = "POST"
                ' The per-request proxy is cleared too, in line with the default proxy cleared in
                ' the constructor, so no proxy detection runs for this request.
                wreq.Proxy = Nothing
                ' The no-cache headers ask any cache on the way for fresh content, so repeated
                ' calls for odds or sale flags get the current state rather than a stored copy.
                wreq.Headers.Add("Cache-Control", "no-cache,no-store")
                wreq.Headers.Add("Pragma", "no-cache")
                ' Timeout bounds GetResponse only; reading the body afterwards falls under the
                ' request's ReadWriteTimeout, which is left at its default.
                wreq.Timeout = pTimeout
                wreq.ContentType = "application/json"
                ' With no body, ContentLength is set to 0 so the POST goes out with an explicit
                ' zero Content-Length header.
                wreq.ContentLength = 0 'ContentLengthを指定する
                wreq.Headers.Add("Cookie", "analysis-cookie=")
                ' GetResponse throws WebException for 4xx and 5xx replies, so such replies reach
                ' the Catch with Status ProtocolError instead of being returned.
                wResponse = wreq.GetResponse()

                ' 成功
                Return wResponse

            Catch ex As System.Net.WebException
                ' 解放前にリトライ可否を判定（解放後はステータスを読めない）
                Dim wRetryable As Boolean = IsRetryableError(ex)
                ' レスポンスリソースを解放
                If ex.Response IsNot Nothing Then
                    ' The error response holds a connection; closing it frees that connection
                    ' before the retry or the rethrow. The retry decision is taken first because
                    ' it may read the status code from this response.
                    ex.Response.Close()
                End If

                ' リトライ可能かチェック
                If wRetryCount >= pRetryMax OrElse Not wRetryable Then
                    ' Throw without an argument rethrows the caught WebException with its original
                    ' stack trace, so the caller sees the last failure.
                    Throw
                End If

                ' Example with pRetryMax = 2: the first failure sets the count to 1 and sleeps 500
                ' ms, the second sets 2 and sleeps 1000 ms, and a third failure finds the count at
                ' 2 and is rethrown.
                wRetryCount += 1
                System.Threading.Thread.Sleep(HTTP_RETRY_WAIT * wRetryCount)
            End Try
        Loop

    End Function

    ''' <summary>
    ''' リトライ可能なエラーかどうかを判定する
    ''' </summary>
    Private Function IsRetryableError(pEx As System.Net.WebException) As Boolean
        ' Connection, send, receive, pipeline, keep-alive and timeout failures are treated as
        ' transient; every other status, such as a name resolution failure or a trust failure, is
        ' not retried.
        Dim wResult As Boolean = False

        Select Case pEx.Status
            Case WebExceptionStatus.ConnectFailure,
                 WebExceptionStatus.ReceiveFailure,
                 WebExceptionStatus.SendFailure,
                 WebExceptionStatus.PipelineFailure,
                 WebExceptionStatus.ConnectionClosed,
                 WebExceptionStatus.KeepAliveFailure,
                 WebExceptionStatus.Timeout
                wResult = True

            ' A protocol error is retried only for status 502, 503 or 504; any other HTTP error,
            ' including 4xx and 500, fails at once.
            Case WebExceptionStatus.ProtocolError
                ' The response on the exception can be Nothing or not an HttpWebResponse, hence
                ' the TryCast and the Nothing check before the status is read.
                Dim wHttpResponse = TryCast(pEx.Response, HttpWebResponse)
                If wHttpResponse IsNot Nothing Then
                    Select Case CType(wHttpResponse.StatusCode, Integer)
                        Case 502, 503, 504
                            wResult = True
                    End Select
                End If
        End Select

        Return wResult
    End Function

#End Region

#Region "パブリックメソッド - データ取得"

    ''' <summary>
    ''' 開催キーを取得する
    ''' </summary>
    ''' <param name="pKaisaibi">開催日（yyyyMMdd)</param>
    ''' <param name="pKaijyoNo">開催場コード</param>
    ''' <returns>開催キー</returns>
    ''' <remarks></remarks>
    Public Function GetEncPrmK(ByVal pKaisaibi As String, ByVal pKaijyoNo As String) As String

        ' Stays empty when the venue is not in the list, when the list is missing, or when the
        ' status is not 200 OK; callers receive an empty key rather than an exception in those
        ' cases.
        Dim wEncPrmK As String = ""

        Try
            Dim wUrl As String
            ' JSJ057 lists the venues running on the given day, each entry with its KeirinCd code
            ' and its encPrm key; pKaisaibi is passed as given, expected as yyyyMMdd.
            wUrl = JSON_URL & "?kday=" & pKaisaibi & "&type=JSJ057"

            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                Select Case wStatusCode
                    Case HttpStatusCode.OK
                        Using wStream As Stream = wResponse.GetResponseStream()
                            ' The body is decoded as UTF-8 whatever charset the server declares,
                            ' unless a byte order mark at the start of the stream tells
                            ' StreamReader otherwise.
                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                            Dim wResData As String
                            ' Stream and reader sit in nested Using blocks, so both close when
                            ' parsing ends, even on an exception, before the response itself is
                            ' disposed.
                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                wResData = wReader.ReadToEnd()

                                Dim jsonData = ParseJson(wUrl, wResData)

                                If jsonData IsNot Nothing Then
                                    If jsonData("kInfo") IsNot Nothing Then
                                        ' The first entry whose KeirinCd equals pKaijyoNo wins and
                                        ' the loop stops there; the comparison is late-bound
                                        ' between the JSON value and the string.
                                        For Each k In jsonData("kInfo")
                                            If k("KeirinCd") = pKaijyoNo Then
                                                wEncPrmK = k("encPrm")
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            End Using
                        End Using
                    ' Reached only for success codes other than 200, since error statuses raise
                    ' WebException inside GetResponseWithRetry and never get here.
                    Case Else
                        wEncPrmK = ""
                End Select
            End Using

        Catch ex As Exception
            ' Exceptions, including KeirinJPResponseException from ParseJson and WebException from
            ' the HTTP layer, reach the caller unchanged.
            Throw
        End Try

        Return wEncPrmK

    End Function
    ''' <summary>
    ''' レースキーを取得する
    ''' </summary>
    ''' <param name="pEncPrmK">開催キー</param>
    ''' <param name="pRaceNo">レースNo</param>
    ''' <returns>レースキー</returns>
    ''' <remarks></remarks>
    Public Function GetEncPrmR(ByVal pEncPrmK As String, ByVal pRaceNo As String) As String

        ' Stays empty when the status is not 200 OK or when the reply has no race list.
        Dim wEncPrmR As String = ""

        Try
            Dim wIdx As Integer
            ' The race list is zero-based while race numbers start at 1, so race 3 reads entry 2;
            ' this takes the order of C0201race to follow race number.
            wIdx = TypeChangeCom.str2Int(pRaceNo) - 1

            Dim wUrl As String
            ' JSJ001 with the venue key returns the venue's race list, where each race carries its
            ' encParaR key.
            wUrl = JSON_URL & "?encp=" & pEncPrmK & "&type=JSJ001"
            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                Select Case wStatusCode
                    Case HttpStatusCode.OK
                        Using wStream As Stream = wResponse.GetResponseStream()
                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                            Dim wResData As String
                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                wResData = wReader.ReadToEnd()

                                Dim jsonData = ParseJson(wUrl, wResData)

                                If jsonData IsNot Nothing Then
                                    If jsonData("C0201data")("C0201race") IsNot Nothing Then
                                        ' An index beyond the end of the list raises from the JSON
                                        ' array indexer and propagates to the caller like any
                                        ' other failure.
                                        wEncPrmR = jsonData("C0201data")("C0201race")(wIdx)("encParaR")
                                    End If
                                End If
                            End Using
                        End Using
                    Case Else
                        wEncPrmR = ""
                End Select
            End Using

        Catch ex As Exception
            Throw
        End Try

        Return wEncPrmR

    End Function

    ''' <summary>
    ''' 開催場・レースのURLとパラメタの格納されている番組表データを取得する
    ''' </summary>
    ''' <param name="pKaisaibi">開催日（yyyyMMdd)</param>
    ''' <returns>番組表格納用データ</returns>
    ''' <remarks></remarks>
    Public Function GetBangumiData(ByVal pKaisaibi As String, ByRef pOrnerForm As Form) As BangumiStruct()
        ' Element 0 is a placeholder; venues are appended from index 1, so a day with no venues
        ' returns a one-element array and every later loop runs zero times.
        Dim wBangumiData(0) As BangumiStruct
        Try
            ' The dialog lives only for this call and is disposed at End Using; each phase writes
            ' its progress into the label created below.
            Using wAngouKawari As Form = New Form
                wAngouKawari.StartPosition = FormStartPosition.CenterScreen
                wAngouKawari.Height = 120
                wAngouKawari.Width = 600
                wAngouKawari.ShowIcon = False
                wAngouKawari.ControlBox = False
                wAngouKawari.ShowInTaskbar = False
                wAngouKawari.MaximizeBox = False
                wAngouKawari.MinimizeBox = False
                ' The caption shows the date as yyyy年MM月dd日, taken from characters 1-4, 5-6 and
                ' 7-8 of pKaisaibi.
                wAngouKawari.Text = Mid(pKaisaibi, 1, 4) & "年" & Mid(pKaisaibi, 5, 2) & "月" & Mid(pKaisaibi, 7, 2) & "日"
                wAngouKawari.FormBorderStyle = FormBorderStyle.FixedDialog
                Dim wlblMsg As Label = New Label
                wlblMsg.Name = "lblMsg"
                wlblMsg.Text = ""
                wlblMsg.BackColor = Color.Transparent
                wlblMsg.TextAlign = ContentAlignment.MiddleCenter
                wlblMsg.Location = New Point(20, 30) ' 位置
                wlblMsg.AutoSize = True  ' 自動伸張
                wlblMsg.TextAlign = ContentAlignment.MiddleLeft
                wlblMsg.Font = New System.Drawing.Font("ＭＳ ゴシック", 11, FontStyle.Regular)
                wlblMsg.ForeColor = Color.Black
                wAngouKawari.Controls.Add(wlblMsg)
                ' ShoriChuKawari.Dasu receives the dialog and the owner form passed in. All later
                ' work runs on this thread, so the Refresh and DoEvents calls that follow each
                ' label change are what keep the dialog painted.
                ShoriChuKawari.Dasu(wAngouKawari, pOrnerForm)

                Dim wUrl As String = ""
                wlblMsg.Text = "開催中の競輪場の一覧を取得中です・・・"
                wlblMsg.Refresh()
                ' DoEvents pumps the message loop, so other UI events, including input to the
                ' owner form, can run between the steps of this method.
                Application.DoEvents()

                '開催場一覧を取得
                wUrl = JSON_URL & "?kday=" & pKaisaibi & "&type=JSJ057"
                ' Reused for every request of this method; each phase overwrites it before
                ' parsing.
                Dim wResData As String
                Dim wCnt As Integer = 0
                ' Phase 1: the day's venue list. Each kInfo entry grows the array by one with
                ' ReDim Preserve, so venues keep the order of the reply.
                Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_LONG, HTTP_RETRY_LONG)
                    Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                    Select Case wStatusCode
                        Case HttpStatusCode.OK
                            Using wStream As Stream = wResponse.GetResponseStream()
                                Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                                Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                    wResData = wReader.ReadToEnd()

                                    Dim jsonData = ParseJson(wUrl, wResData)

                                    If jsonData IsNot Nothing Then
                                        If jsonData("kInfo") IsNot Nothing Then
                                            For Each k In jsonData("kInfo")
                                                wCnt += 1
                                                ReDim Preserve wBangumiData(wCnt)
                                                With wBangumiData(wCnt)
                                                    ' Initialize must run here, before the later phases
                                                    ' index raceInfo for this venue.
                                                    .Initialize()
                                                    .encPrmK = k("encPrm").ToString
                                                    .kaijyoNo = k("KeirinCd").ToString
                                                    .bKaijyoNo = k("bKeirinCd").ToString
                                                    ' The name comes from KeirinInfo by code and falls
                                                    ' back to the feed's jyoName when that lookup gives
                                                    ' an empty string.
                                                    .kaijyoName = KeirinInfo.GetKaijyoName(.kaijyoNo)
                                                    If .kaijyoName = "" Then
                                                        .kaijyoName = k("jyoName").ToString
                                                    End If
                                                    .gradeMoji = k("gradeIconChar").ToString
                                                    ' Arabic and Roman spellings map to the same code,
                                                    ' so G2 and GII both give 3; a mark not listed here
                                                    ' gives 0.
                                                    If .gradeMoji = "GP" Then
                                                        .grade = "1"
                                                    ElseIf .gradeMoji = "G1" OrElse .gradeMoji = "GI" Then
                                                        .grade = "2"
                                                    ElseIf .gradeMoji = "G2" OrElse .gradeMoji = "GII" Then
                                                        .grade = "3"
                                                    ElseIf .gradeMoji = "G3" OrElse .gradeMoji = "GIII" Then
                                                        .grade = "4"
                                                    ElseIf .gradeMoji = "F1" OrElse .gradeMoji = "FI" Then
                                                        .grade = "5"
                                                    ElseIf .gradeMoji = "F2" OrElse .gradeMoji = "FII" Then
                                                        .grade = "6"
                                                    Else
                                                        .grade = "0"
                                                    End If
                                                    .nichimeMoji = k("nitijiIconChar").ToString
                                                    ' 初日 gives 1 and 最終日 gives 9; other texts use a
                                                    ' leading digit, so 3日目 gives 3, and a text with no
                                                    ' leading digit gives 0.
                                                    Select Case .nichimeMoji
                                                        Case "初日"
                                                            .nichime = "1"
                                                        Case "最終日"
                                                            .nichime = "9"
                                                        Case Else
                                                            If IsNumeric(Mid(.nichimeMoji, 1, 1)) Then
                                                                .nichime = (CInt(Mid(.nichimeMoji, 1, 1))).ToString
                                                            Else
                                                                .nichime = "0"
                                                            End If
                                                    End Select
                                                    wlblMsg.Text = wBangumiData(wCnt).kaijyoName & " " & wBangumiData(wCnt).gradeMoji & " " & wBangumiData(wCnt).nichimeMoji
                                                    wlblMsg.Refresh()
                                                    Application.DoEvents()
                                                End With
                                            Next
                                        End If
                                    End If
                                End Using
                            End Using
                        Case Else
                    End Select
                End Using

                wlblMsg.Text = "レース一覧を取得中です・・・"
                wlblMsg.Refresh()
                Application.DoEvents()

                'レース一覧URLを取得
                Dim wRaceCnt As Integer = 0
                ' Phase 2: for each venue, JSJ001 gives the event title and the race keys. Races
                ' are stored by their position in C0201race starting at slot 1, so the order of
                ' that list decides which slot receives which key; raceNo itself is set later from
                ' JSJ002.
                For i As Integer = 1 To UBound(wBangumiData)
                    ' The counter restarts for every venue so its races fill slots from 1.
                    wRaceCnt = 0
                    wUrl = JSON_URL & "?encp=" & wBangumiData(i).encPrmK & "&type=JSJ001"

                    Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_LONG, HTTP_RETRY_LONG)
                        Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                        Select Case wStatusCode
                            Case HttpStatusCode.OK
                                Using wStream As Stream = wResponse.GetResponseStream()
                                    Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                                    Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                        wResData = wReader.ReadToEnd()

                                        Dim jsonData = ParseJson(wUrl, wResData)

                                        If jsonData IsNot Nothing Then
                                            If jsonData("C0201data") IsNot Nothing Then
                                                If jsonData("C0201data")("raceName") IsNot Nothing Then
                                                    ' title keeps the event name of the venue when the
                                                    ' reply carries raceName.
                                                    wBangumiData(i).title = jsonData("C0201data")("raceName").ToString
                                                End If
                                                If jsonData("C0201data")("C0201race") IsNot Nothing Then
                                                    For Each k In jsonData("C0201data")("C0201race")
                                                        wRaceCnt += 1
                                                        With wBangumiData(i).raceInfo(wRaceCnt)
                                                            ' Resets this slot's arrays before its key is
                                                            ' stored.
                                                            .Initialize()
                                                            .encPrmR = k("encParaR").ToString

                                                            wlblMsg.Text = wBangumiData(i).kaijyoName & " " & wBangumiData(i).raceInfo(wRaceCnt).raceNo & "R　・・・"
                                                            wlblMsg.Refresh()
                                                            Application.DoEvents()
                                                        End With
                                                    Next
                                                End If
                                            End If
                                        End If
                                    End Using
                                End Using
                            Case Else
                        End Select
                    End Using

                Next

                wlblMsg.Text = "レース一覧の内容を取得中です・・・"
                wlblMsg.Refresh()
                Application.DoEvents()

                'レース一覧の内容
                Dim wSyaban As Integer = 0
                Dim wNinzu As Integer = 0
                Dim wRaceResultIdx As Integer = 0
                Dim wCnt2 As Integer = 0
                ' Phase 3: JSJ002 per venue gives the race card with racers. Unlike phase 2, this
                ' pass places each race by its own raceNo value rather than by position in the
                ' list.
                For i As Integer = 1 To UBound(wBangumiData)

                    wUrl = JSON_URL & "?encp=" & wBangumiData(i).encPrmK & "&type=JSJ002"
                    Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_LONG, HTTP_RETRY_LONG)
                        Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                        Select Case wStatusCode
                            Case HttpStatusCode.OK
                                Using wStream As Stream = wResponse.GetResponseStream()
                                    Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                                    Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                        wResData = wReader.ReadToEnd()

                                        Dim jsonData = ParseJson(wUrl, wResData)

                                        If jsonData IsNot Nothing Then
                                            If jsonData("raceInfo") IsNot Nothing Then
                                                For Each k In jsonData("raceInfo")
                                                    ' The feed's raceNo, converted with str2Int, is the
                                                    ' slot index for everything written below.
                                                    wCnt2 = TypeChangeCom.str2Int(k("raceNo"))
                                                    With wBangumiData(i).raceInfo(wCnt2)
                                                        ' Initialize recreates RacerInfo and hatubaiFlg but
                                                        ' leaves the scalar encPrmR from phase 2 in place,
                                                        ' so the race keys survive this pass.
                                                        .Initialize()
                                                        ' Stored as two digits with a leading zero, so race
                                                        ' 7 becomes 07.
                                                        .raceNo = wCnt2.ToString.PadLeft(2, "0"c)
                                                        .raceName = k("shumokuName").ToString
                                                        .denwashimekiriMoji = k("dentoShimekiri").ToString
                                                        ' The colon is removed for a compact form, so 10:05
                                                        ' becomes 1005; the original text stays in the Moji
                                                        ' field above.
                                                        .denwashimekiri = Replace(.denwashimekiriMoji, ":", "")
                                                        .shussoTimeMoji = k("hassouYotei").ToString
                                                        .shussoTime = Replace(.shussoTimeMoji, ":", "")
                                                        .kyori = k("kyori").ToString
                                                        .shukai = k("shukai").ToString
                                                        .kyosoShurui = k("kyosoShurui").ToString
                                                        .yudoSensyuName = k("yudoSensyuName").ToString
                                                        .raceResult1Syaban = k("raceResult1Syaban").ToString
                                                        .raceResult2Syaban = k("raceResult2Syaban").ToString
                                                        .backCnt1Syaban = k("backCnt1Syaban").ToString
                                                        .backCnt2Syaban = k("backCnt2Syaban").ToString
                                                        ' Reset here and recounted after the racer loop
                                                        ' below.
                                                        .ninzu = 0

                                                        wlblMsg.Text = wBangumiData(i).kaijyoName & " " & wBangumiData(i).raceInfo(wCnt2).raceNo & "R " & wBangumiData(i).raceInfo(wCnt2).raceName
                                                        wlblMsg.Refresh()
                                                        Application.DoEvents()

                                                        ' Each racer goes into the slot of its syaban;
                                                        ' wakuban falls back to 0 when the key is missing.
                                                        For Each k2 In k("sensyuTypeInfo")
                                                            wSyaban = TypeChangeCom.str2Int(k2("syaban"))
                                                            With .RacerInfo(wSyaban)
                                                                .shaban = wSyaban
                                                                If k2("wakuban") IsNot Nothing Then
                                                                    .wakuban = TypeChangeCom.str2Int(k2("wakuban").ToString)
                                                                Else
                                                                    .wakuban = 0
                                                                End If
                                                                .shiMei = k2("sensyuName").ToString
                                                                .torokubango = k2("sensyuRegistNo").ToString
                                                                .todofuken = k2("huKen").ToString
                                                                ' Numeric fields go through Json2Int and Json2Dec,
                                                                ' so missing or non-numeric values become 0 instead
                                                                ' of raising.
                                                                .nenrei = Json2Int(k2("age"))
                                                                .kyuBefore = k2("prevKyuhan").ToString
                                                                .kyuNow = k2("kyuhan").ToString
                                                                .kyakushitsu = k2("kyakusitu").ToString
                                                                .kibetsu = k2("sotugyouki").ToString
                                                                .tyo4mKyosoTokuten = Json2Dec(k2("heikinTokuten"))
                                                                .tyo4mNigeCnt = Json2Int(k2("nigeCnt"))
                                                                .tyo4mMakuriCnt = Json2Int(k2("makuriCnt"))
                                                                .tyo4mSasiCnt = Json2Int(k2("sasiCnt"))
                                                                .tyo4mMarkCnt = Json2Int(k2("markCnt"))
                                                                .tyo4mShoritsu = Json2Dec(k2("syouritu"))
                                                                .tyo4mRenritsu2 = Json2Dec(k2("rentairitu2"))
                                                                .tyo4mRenritsu3 = Json2Dec(k2("rentairitu3"))
                                                                .tyo4mKaisuB = Json2Int(k2("backCnt"))
                                                                .tyo4mKaisuH = Json2Int(k2("homeTori"))
                                                                .tyo4mKaisuS = Json2Int(k2("stTori"))

                                                                ' Results of the current meet: up to four entries,
                                                                ' in list order, fill konsetsu1 to konsetsu4, each
                                                                ' field only when its key is present.
                                                                If k2("konResultInfoSubData") IsNot Nothing Then
                                                                    If k2("konResultInfoSubData")("resultInfoSubData") IsNot Nothing Then
                                                                        ' The counter restarts for each racer so the first
                                                                        ' entry maps to day 1.
                                                                        wRaceResultIdx = 0
                                                                        For Each k3 In k2("konResultInfoSubData")("resultInfoSubData")
                                                                            wRaceResultIdx += 1
                                                                            If wRaceResultIdx = 1 Then
                                                                                If k3("imgTyakuiName") IsNot Nothing Then
                                                                                    .konsetsu1Kekka = k3("imgTyakuiName").ToString
                                                                                End If
                                                                                If k3("backTori") IsNot Nothing Then
                                                                                    .konsetsu1BackTori = k3("backTori").ToString
                                                                                End If
                                                                            ElseIf wRaceResultIdx = 2 Then
                                                                                If k3("imgTyakuiName") IsNot Nothing Then
                                                                                    .konsetsu2Kekka = k3("imgTyakuiName").ToString
                                                                                End If
                                                                                If k3("backTori") IsNot Nothing Then
                                                                                    .konsetsu2BackTori = k3("backTori").ToString
                                                                                End If
                                                                            ElseIf wRaceResultIdx = 3 Then
                                                                                If k3("imgTyakuiName") IsNot Nothing Then
                                                                                    .konsetsu3Kekka = k3("imgTyakuiName").ToString
                                                                                End If
                                                                                If k3("backTori") IsNot Nothing Then
                                                                                    .konsetsu3BackTori = k3("backTori").ToString
                                                                                End If
                                                                            ElseIf wRaceResultIdx = 4 Then
                                                                                If k3("imgTyakuiName") IsNot Nothing Then
                                                                                    .konsetsu4Kekka = k3("imgTyakuiName").ToString
                                                                                End If
                                                                                If k3("backTori") IsNot Nothing Then
                                                                                    .konsetsu4BackTori = k3("backTori").ToString
                                                                                End If
                                                                            End If
                                                                        Next

                                                                    End If
                                                                End If

                                                                ' Previous-meet block: kind, venue, first day, grade
                                                                ' and up to four day results, each copied only when
                                                                ' present.
                                                                If k2("tyo4InfoSubData") IsNot Nothing Then
                                                                    '直近開催情報(前節の情報)
                                                                    If k2("tyo4InfoSubData")("kaisaiKbn") IsNot Nothing Then
                                                                        .zensetsukaisaiKbn = k2("tyo4InfoSubData")("kaisaiKbn").ToString
                                                                    End If
                                                                    If k2("tyo4InfoSubData")("bKeirinjyoCd") IsNot Nothing Then
                                                                        .zensetsuKaijyoNo = k2("tyo4InfoSubData")("bKeirinjyoCd").ToString
                                                                    End If
                                                                    If k2("tyo4InfoSubData")("kaisaiFirst") IsNot Nothing Then
                                                                        .zensetsuKaisaibiShonichi = k2("tyo4InfoSubData")("kaisaiFirst").ToString
                                                                    End If
                                                                    If k2("tyo4InfoSubData")("gaiTeiGrade") IsNot Nothing Then
                                                                        .zensetsuGrade = k2("tyo4InfoSubData")("gaiTeiGrade").ToString
                                                                    End If
                                                                    If k2("tyo4InfoSubData")("resultInfoSubData") IsNot Nothing Then
                                                                        ' Reset separately from the current-meet counter so
                                                                        ' these entries also count from 1.
                                                                        wRaceResultIdx = 0
                                                                        For Each k3 In k2("tyo4InfoSubData")("resultInfoSubData")
                                                                            wRaceResultIdx += 1
                                                                            If wRaceResultIdx = 1 Then
                                                                                If k3("imgTyakuiName") IsNot Nothing Then
                                                                                    .zensetsu1Kekka = k3("imgTyakuiName").ToString
                                                                                End If
                                                                                If k3("backTori") IsNot Nothing Then
                                                                                    .zensetsu1BackTori = k3("backTori").ToString
                                                                                End If
                                                                            ElseIf wRaceResultIdx = 2 Then
                                                                                If k3("imgTyakuiName") IsNot Nothing Then
                                                                                    .zensetsu2Kekka = k3("imgTyakuiName").ToString
                                                                                End If
                                                                                If k3("backTori") IsNot Nothing Then
                                                                                    .zensetsu2BackTori = k3("backTori").ToString
                                                                                End If
                                                                            ElseIf wRaceResultIdx = 3 Then
                                                                                If k3("imgTyakuiName") IsNot Nothing Then
                                                                                    .zensetsu3Kekka = k3("imgTyakuiName").ToString
                                                                                End If
                                                                                If k3("backTori") IsNot Nothing Then
                                                                                    .zensetsu3BackTori = k3("backTori").ToString
                                                                                End If
                                                                            ElseIf wRaceResultIdx = 4 Then
                                                                                If k3("imgTyakuiName") IsNot Nothing Then
                                                                                    .zensetsu4Kekka = k3("imgTyakuiName").ToString
                                                                                End If
                                                                                If k3("backTori") IsNot Nothing Then
                                                                                    .zensetsu4BackTori = k3("backTori").ToString
                                                                                End If
                                                                            End If
                                                                        Next
                                                                    End If
                                                                End If

                                                            End With
                                                            ' The progress label reads back the slot just filled
                                                            ' and shows its car number and name.
                                                            wlblMsg.Text = wBangumiData(i).kaijyoName & " " & wBangumiData(i).raceInfo(wCnt2).raceNo & "R " & wBangumiData(i).raceInfo(wCnt2).RacerInfo(wSyaban).shaban & wBangumiData(i).raceInfo(wCnt2).RacerInfo(wSyaban).shiMei
                                                            wlblMsg.Refresh()
                                                            Application.DoEvents()
                                                        Next

                                                        '人数計算
                                                        wNinzu = 0
                                                        ' Counts filled slots from 1 to the upper bound of
                                                        ' RacerInfo; a slot whose shaban stayed 0 is not
                                                        ' counted. Example: cars 1 to 7 present gives ninzu
                                                        ' 7.
                                                        For wSyaban = 1 To UBound(wBangumiData(i).raceInfo(wCnt2).RacerInfo)
                                                            If wBangumiData(i).raceInfo(wCnt2).RacerInfo(wSyaban).shaban <> 0 Then
                                                                wNinzu = wNinzu + 1
                                                            End If
                                                        Next
                                                        wBangumiData(i).raceInfo(wCnt2).ninzu = wNinzu

                                                    End With
                                                Next
                                            End If
                                        End If
                                    End Using
                                End Using
                            Case Else
                        End Select
                    End Using
                Next

                wlblMsg.Text = "レース内容を取得中です・・・"
                wlblMsg.Refresh()
                Application.DoEvents()

                'レース内容
                Dim wKaimeRacerInfo As New StringBuilder("")
                ' Phase 4: five per-race feeds for every slot that got a race key, in the order
                ' sale flags, forecasts, per-type records, head-to-head and line-up with bets.
                For i As Integer = 1 To UBound(wBangumiData)
                    For j As Integer = 1 To UBound(wBangumiData(i).raceInfo)
                        ' VB compares a Nothing string as equal to "", so slots never given a key
                        ' are skipped along with slots whose key is empty.
                        If wBangumiData(i).raceInfo(j).encPrmR <> "" Then

                            '発売状況(JST015)
                            wUrl = JSON_URL & "?encp=" & wBangumiData(i).raceInfo(j).encPrmR & "&type=JST015"

                            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_LONG, HTTP_RETRY_LONG)
                                Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                                Select Case wStatusCode
                                    Case HttpStatusCode.OK
                                        Using wStream As Stream = wResponse.GetResponseStream()
                                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                                wResData = wReader.ReadToEnd()

                                                Dim jsonData = ParseJson(wUrl, wResData)

                                                If jsonData IsNot Nothing Then
                                                    If jsonData("data") IsNot Nothing Then
                                                        With wBangumiData(i).raceInfo(j)
                                                            If jsonData("data")("hatubai2Wakuhuku") IsNot Nothing Then
                                                                .hatubaiFlg(1) = jsonData("data")("hatubai2Wakuhuku").ToString
                                                            End If
                                                            If jsonData("data")("hatubai2Syatan") IsNot Nothing Then
                                                                .hatubaiFlg(2) = jsonData("data")("hatubai2Syatan").ToString
                                                            End If
                                                            If jsonData("data")("hatubai2Wakutan") IsNot Nothing Then
                                                                .hatubaiFlg(3) = jsonData("data")("hatubai2Wakutan").ToString
                                                            End If
                                                            If jsonData("data")("hatubai2Syahuku") IsNot Nothing Then
                                                                .hatubaiFlg(4) = jsonData("data")("hatubai2Syahuku").ToString
                                                            End If
                                                            If jsonData("data")("hatubaiWide") IsNot Nothing Then
                                                                .hatubaiFlg(5) = jsonData("data")("hatubaiWide").ToString
                                                            End If
                                                            If jsonData("data")("hatubai3Rentan") IsNot Nothing Then
                                                                .hatubaiFlg(6) = jsonData("data")("hatubai3Rentan").ToString
                                                            End If
                                                            If jsonData("data")("hatubai3Renhuku") IsNot Nothing Then
                                                                .hatubaiFlg(7) = jsonData("data")("hatubai3Renhuku").ToString
                                                            End If
                                                        End With
                                                    End If
                                                End If
                                            End Using
                                        End Using
                                    Case Else
                                End Select
                            End Using

                            '予想提供(JSJ011)
                            wUrl = JSON_URL & "?encp=" & wBangumiData(i).raceInfo(j).encPrmR & "&type=JSJ011"

                            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_LONG, HTTP_RETRY_LONG)
                                Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                                Select Case wStatusCode
                                    Case HttpStatusCode.OK
                                        Using wStream As Stream = wResponse.GetResponseStream()
                                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                                wResData = wReader.ReadToEnd()

                                                Dim jsonData = ParseJson(wUrl, wResData)

                                                If jsonData IsNot Nothing Then
                                                    With wBangumiData(i).raceInfo(j)
                                                        If jsonData("yosoinMei") IsNot Nothing Then .yosoinTeikyo = jsonData("yosoinMei").ToString
                                                        If jsonData("senComMei") IsNot Nothing Then .senComTeikyo = jsonData("senComMei").ToString
                                                        If jsonData("sensyuTypeInfo") IsNot Nothing Then
                                                            For Each k In jsonData("sensyuTypeInfo")
                                                                ' Both flags are reset to 0 before the text test, so
                                                                ' a racer listed without ketujyouTuikaHojyu ends
                                                                ' with both at 0.
                                                                wSyaban = TypeChangeCom.str2Int(k("syaban"))
                                                                wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).ketsujyoFlg = "0"
                                                                wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).hojyuFlg = "0"
                                                                If k("ketujyouTuikaHojyu") IsNot Nothing Then
                                                                    ' The test is a substring search, so a text naming
                                                                    ' both 欠場 and 補充 sets both flags.
                                                                    If InStr(k("ketujyouTuikaHojyu"), "欠場") > 0 Then
                                                                        wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).ketsujyoFlg = "1"
                                                                    End If
                                                                    If InStr(k("ketujyouTuikaHojyu"), "補充") > 0 Then
                                                                        wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).hojyuFlg = "1"
                                                                    End If
                                                                End If
                                                                If k("yosoin") IsNot Nothing Then
                                                                    wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).yosoMark = k("yosoin").ToString
                                                                Else
                                                                    wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).yosoMark = ""
                                                                End If
                                                                ' Each sub-field falls back to an empty string or 0
                                                                ' when its key is missing, overwriting whatever the
                                                                ' slot held before.
                                                                If k("commentOrderCntSubData") IsNot Nothing Then
                                                                    With wBangumiData(i).raceInfo(j).RacerInfo(wSyaban)
                                                                        If k("commentOrderCntSubData")("homeBank") IsNot Nothing Then
                                                                            .homeBank = k("commentOrderCntSubData")("homeBank").ToString
                                                                        Else
                                                                            .homeBank = ""
                                                                        End If
                                                                        If k("commentOrderCntSubData")("sensyuComment") IsNot Nothing Then
                                                                            .senshuComment = k("commentOrderCntSubData")("sensyuComment").ToString
                                                                        Else
                                                                            .senshuComment = ""
                                                                        End If
                                                                        If k("commentOrderCntSubData")("gearBefore") IsNot Nothing Then
                                                                            ' The gear values go through str2Dec on their text,
                                                                            ' while shikkakuten below uses Json2Dec; both end as
                                                                            ' Decimal.
                                                                            .gearbaisokuB = TypeChangeCom.str2Dec(k("commentOrderCntSubData")("gearBefore").ToString)
                                                                        Else
                                                                            .gearbaisokuB = 0
                                                                        End If
                                                                        If k("commentOrderCntSubData")("gearAfter") IsNot Nothing Then
                                                                            .gearbaisokuA = TypeChangeCom.str2Dec(k("commentOrderCntSubData")("gearAfter").ToString)
                                                                        Else
                                                                            .gearbaisokuA = 0
                                                                        End If
                                                                        If k("commentOrderCntSubData")("shikkakuPoint") IsNot Nothing Then
                                                                            .shikkakuten = Json2Dec(k("commentOrderCntSubData")("shikkakuPoint"))
                                                                        Else
                                                                            .shikkakuten = 0
                                                                        End If
                                                                        If k("commentOrderCntSubData")("tyo4Tyaku1st") IsNot Nothing Then
                                                                            .tyo4mChaku1 = Json2Int(k("commentOrderCntSubData")("tyo4Tyaku1st"))
                                                                        Else
                                                                            .tyo4mChaku1 = 0
                                                                        End If
                                                                        If k("commentOrderCntSubData")("tyo4Tyaku2nd") IsNot Nothing Then
                                                                            .tyo4mChaku2 = Json2Int(k("commentOrderCntSubData")("tyo4Tyaku2nd"))
                                                                        Else
                                                                            .tyo4mChaku2 = 0
                                                                        End If
                                                                        If k("commentOrderCntSubData")("tyo4Tyaku3rd") IsNot Nothing Then
                                                                            .tyo4mChaku3 = Json2Int(k("commentOrderCntSubData")("tyo4Tyaku3rd"))
                                                                        Else
                                                                            .tyo4mChaku3 = 0
                                                                        End If
                                                                        If k("commentOrderCntSubData")("tyo4TyakuOut") IsNot Nothing Then
                                                                            .tyo4mChakugai = Json2Int(k("commentOrderCntSubData")("tyo4TyakuOut"))
                                                                        Else
                                                                            .tyo4mChakugai = 0
                                                                        End If
                                                                    End With
                                                                End If

                                                                wlblMsg.Text = wBangumiData(i).kaijyoName & " " & wBangumiData(i).raceInfo(j).raceNo & "R " & wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).shaban & wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).shiMei
                                                                wlblMsg.Refresh()
                                                                Application.DoEvents()
                                                            Next
                                                        End If
                                                    End With
                                                End If
                                            End Using
                                        End Using
                                    Case Else
                                End Select
                            End Using

                            '種目別成績(JSJ009)
                            wUrl = JSON_URL & "?encp=" & wBangumiData(i).raceInfo(j).encPrmR & "&type=JSJ009"

                            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_LONG, HTTP_RETRY_LONG)
                                Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                                Select Case wStatusCode
                                    Case HttpStatusCode.OK
                                        Using wStream As Stream = wResponse.GetResponseStream()
                                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                                wResData = wReader.ReadToEnd()

                                                Dim jsonData = ParseJson(wUrl, wResData)

                                                If jsonData IsNot Nothing Then
                                                    If jsonData("syumokuTypeInfo") IsNot Nothing Then
                                                        For Each k In jsonData("syumokuTypeInfo")
                                                            wSyaban = TypeChangeCom.str2Int(k("syaban"))
                                                            With wBangumiData(i).raceInfo(j).RacerInfo(wSyaban)
                                                                .tyo1yNigeCnt = Json2Int(k("nigeCnt"))
                                                                .tyo1yMakuriCnt = Json2Int(k("makuriCnt"))
                                                                .tyo1ySasiCnt = Json2Int(k("sasiCnt"))
                                                                .tyo1yMarkCnt = Json2Int(k("markCnt"))
                                                                .tyo1yShoritsu = Json2Dec(k("syouritu"))
                                                                .tyo1yRenritsu2 = Json2Dec(k("rentairitu2"))
                                                                .tyo1yRenritsu3 = Json2Dec(k("rentairitu3"))
                                                                .tyo1yKaisuB = Json2Int(k("backCnt"))
                                                                .tyo1yKaisuH = Json2Int(k("homeTori"))
                                                                .tyo1yKaisuS = Json2Int(k("stTori"))
                                                                .tyo1yChaku1 = Json2Int(k("cnt1st"))
                                                                .tyo1yChaku2 = Json2Int(k("cnt2nd"))
                                                                .tyo1yChaku3 = Json2Int(k("cnt3rd"))
                                                                .tyo1yChakugai = Json2Int(k("cntOut"))
                                                                wlblMsg.Text = "種目別成績 " & wBangumiData(i).kaijyoName & " " & wBangumiData(i).raceInfo(j).raceNo & "R " & wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).shaban & wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).shiMei
                                                                wlblMsg.Refresh()
                                                                Application.DoEvents()
                                                            End With
                                                        Next
                                                    End If
                                                End If
                                            End Using
                                        End Using
                                    Case Else
                                End Select
                            End Using

                            '対戦成績(JSJ008)
                            wUrl = JSON_URL & "?encp=" & wBangumiData(i).raceInfo(j).encPrmR & "&type=JSJ008"

                            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_LONG, HTTP_RETRY_LONG)
                                Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                                Select Case wStatusCode
                                    Case HttpStatusCode.OK
                                        Using wStream As Stream = wResponse.GetResponseStream()
                                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                                wResData = wReader.ReadToEnd()

                                                Dim jsonData = ParseJson(wUrl, wResData)

                                                If jsonData IsNot Nothing Then
                                                    If jsonData("sensyuTypeInfo") IsNot Nothing Then
                                                        For Each k In jsonData("sensyuTypeInfo")
                                                            wSyaban = TypeChangeCom.str2Int(k("syaban"))
                                                            If k("taisenSubData") IsNot Nothing Then
                                                                With wBangumiData(i).raceInfo(j).RacerInfo(wSyaban)
                                                                    .taisenSeisekiSogo = k("taisenSubData")("taisenTotal").ToString
                                                                    .taisenSeiseki1 = k("taisenSubData")("taisen1Syaban").ToString
                                                                    .taisenSeiseki2 = k("taisenSubData")("taisen2Syaban").ToString
                                                                    .taisenSeiseki3 = k("taisenSubData")("taisen3Syaban").ToString
                                                                    .taisenSeiseki4 = k("taisenSubData")("taisen4Syaban").ToString
                                                                    .taisenSeiseki5 = k("taisenSubData")("taisen5Syaban").ToString
                                                                    .taisenSeiseki6 = k("taisenSubData")("taisen6Syaban").ToString
                                                                    .taisenSeiseki7 = k("taisenSubData")("taisen7Syaban").ToString
                                                                    .taisenSeiseki8 = k("taisenSubData")("taisen8Syaban").ToString
                                                                    .taisenSeiseki9 = k("taisenSubData")("taisen9Syaban").ToString
                                                                    wlblMsg.Text = "対戦成績 " & wBangumiData(i).kaijyoName & " " & wBangumiData(i).raceInfo(j).raceNo & "R " & wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).shaban & wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).shiMei
                                                                    wlblMsg.Refresh()
                                                                    Application.DoEvents()
                                                                End With
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                            End Using
                                        End Using
                                    Case Else
                                End Select
                            End Using

                            '並び予想(JSJ005)
                            wUrl = JSON_URL & "?encp=" & wBangumiData(i).raceInfo(j).encPrmR & "&type=JSJ005"

                            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_LONG, HTTP_RETRY_LONG)
                                Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                                Select Case wStatusCode
                                    Case HttpStatusCode.OK
                                        Using wStream As Stream = wResponse.GetResponseStream()
                                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                                wResData = wReader.ReadToEnd()

                                                Dim jsonData = ParseJson(wUrl, wResData)

                                                If jsonData IsNot Nothing Then
                                                    If jsonData("narabiyoso") IsNot Nothing Then
                                                        If jsonData("narabiyoso")("lineKeitai") IsNot Nothing Then
                                                            ' lineKeitai and lineTeikyo are set to an empty
                                                            ' string when absent, so after a successful read
                                                            ' they never stay Nothing; the assignment converts
                                                            ' the JSON value late-bound to String.
                                                            wBangumiData(i).raceInfo(j).lineKeitai = jsonData("narabiyoso")("lineKeitai")
                                                        Else
                                                            wBangumiData(i).raceInfo(j).lineKeitai = ""
                                                        End If
                                                        If jsonData("narabiyoso")("teikyo") IsNot Nothing Then
                                                            wBangumiData(i).raceInfo(j).lineTeikyo = jsonData("narabiyoso")("teikyo")
                                                        Else
                                                            wBangumiData(i).raceInfo(j).lineTeikyo = ""
                                                        End If

                                                        If jsonData("narabiyoso")("shaban") IsNot Nothing Then
                                                            For Each k In jsonData("narabiyoso")("shaban")
                                                                wSyaban = TypeChangeCom.str2Int(k("shaban"))
                                                                If k("ichi") IsNot Nothing Then
                                                                    ' Only racers with an ichi value get a position; the
                                                                    ' others keep whatever lineNarabiIchi they already
                                                                    ' had.
                                                                    wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).lineNarabiIchi = k("ichi").ToString
                                                                    wlblMsg.Text = "並び予想 " & wBangumiData(i).kaijyoName & " " & wBangumiData(i).raceInfo(j).raceNo & "R " & wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).shaban & wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).shiMei
                                                                    wlblMsg.Refresh()
                                                                    Application.DoEvents()
                                                                End If
                                                            Next
                                                        End If

                                                    End If

                                                    '予想買目
                                                    If jsonData("kaime") IsNot Nothing Then
                                                        If jsonData("kaime")("teikyo") IsNot Nothing Then
                                                            wBangumiData(i).raceInfo(j).yosoKaimeTeikyo = jsonData("kaime")("teikyo")
                                                        Else
                                                            wBangumiData(i).raceInfo(j).yosoKaimeTeikyo = ""
                                                        End If
                                                        If jsonData("kaime")("yoso") IsNot Nothing Then
                                                            ' The builder is shared by all races of the day, so
                                                            ' it is cleared here to keep one race's bets out of
                                                            ' the next.
                                                            wKaimeRacerInfo.Clear()
                                                            ' Entries are joined with a slash and empty or
                                                            ' Nothing ones dropped: entries 1-2, an empty one
                                                            ' and 1-3 give 1-2/1-3.
                                                            For Each k In jsonData("kaime")("yoso")
                                                                If k IsNot Nothing Then
                                                                    If k.ToString <> "" Then
                                                                        If wKaimeRacerInfo.ToString <> "" Then
                                                                            wKaimeRacerInfo.Append("/")
                                                                        End If
                                                                        wKaimeRacerInfo.Append(k.ToString)
                                                                    End If
                                                                End If
                                                            Next
                                                            wBangumiData(i).raceInfo(j).yosoKaime = wKaimeRacerInfo.ToString
                                                            wlblMsg.Text = "予想買目 " & wBangumiData(i).kaijyoName & " " & wBangumiData(i).raceInfo(j).raceNo & "R " & wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).shaban & wBangumiData(i).raceInfo(j).RacerInfo(wSyaban).shiMei
                                                            wlblMsg.Refresh()
                                                            Application.DoEvents()
                                                        End If
                                                    End If

                                                End If
                                            End Using
                                        End Using
                                    Case Else
                                End Select
                            End Using


                        End If
                    Next
                Next


            End Using
        Catch ex As Exception
            ' A failure in any request ends the whole day load; the exception reaches the caller
            ' and the partly built array is not returned.
            Throw
        Finally
            ' Assigning the function name in Finally sets the return value on the normal path.
            GetBangumiData = wBangumiData
        End Try

    End Function

    ''' <summary>
    ''' レース情報を取得する
    ''' </summary>
    ''' <param name="pEncPrmR">レース別URLパラメタ</param>
    ''' <returns>レース情報構造体</returns>
    ''' <remarks></remarks>
    Public Function GetRaceInfoData(ByVal pEncPrmR As String) As RaceInfoStruct

        ' Builds one race from its key with the same five feeds as phase 4 of GetBangumiData but
        ' without JSJ002, so raceNo, raceName, times and ninzu stay unset and shaban is taken from
        ' the JSJ011, JSJ009 and JSJ008 entries instead.
        Dim wRaceInfoData As New RaceInfoStruct
        ' Arrays are sized before any flag or racer slot is written.
        wRaceInfoData.Initialize()

        Try

            Dim wUrl As String = ""
            Dim wResData As String
            Dim wSyaban As Integer
            Dim wKaimeRacerInfo As New StringBuilder("")

            ' An empty key skips every request and returns the initialized, otherwise empty
            ' structure.
            If pEncPrmR <> "" Then
                '発売状況(JST015)
                wUrl = JSON_URL & "?encp=" & pEncPrmR & "&type=JST015"

                ' Short timeout and a single retry per request, as for the other single-race
                ' calls.
                Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                    Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                    Select Case wStatusCode
                        Case HttpStatusCode.OK
                            Using wStream As Stream = wResponse.GetResponseStream()
                                Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                                Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                    wResData = wReader.ReadToEnd()

                                    Dim jsonData = ParseJson(wUrl, wResData)

                                    If jsonData IsNot Nothing Then
                                        If jsonData("data") IsNot Nothing Then
                                            With wRaceInfoData
                                                If jsonData("data")("hatubai2Wakuhuku") IsNot Nothing Then
                                                    .hatubaiFlg(1) = jsonData("data")("hatubai2Wakuhuku").ToString
                                                End If
                                                If jsonData("data")("hatubai2Syatan") IsNot Nothing Then
                                                    .hatubaiFlg(2) = jsonData("data")("hatubai2Syatan").ToString
                                                End If
                                                If jsonData("data")("hatubai2Wakutan") IsNot Nothing Then
                                                    .hatubaiFlg(3) = jsonData("data")("hatubai2Wakutan").ToString
                                                End If
                                                If jsonData("data")("hatubai2Syahuku") IsNot Nothing Then
                                                    .hatubaiFlg(4) = jsonData("data")("hatubai2Syahuku").ToString
                                                End If
                                                If jsonData("data")("hatubaiWide") IsNot Nothing Then
                                                    .hatubaiFlg(5) = jsonData("data")("hatubaiWide").ToString
                                                End If
                                                If jsonData("data")("hatubai3Rentan") IsNot Nothing Then
                                                    .hatubaiFlg(6) = jsonData("data")("hatubai3Rentan").ToString
                                                End If
                                                If jsonData("data")("hatubai3Renhuku") IsNot Nothing Then
                                                    .hatubaiFlg(7) = jsonData("data")("hatubai3Renhuku").ToString
                                                End If
                                            End With
                                        End If
                                    End If
                                End Using
                            End Using
                        Case Else
                    End Select
                End Using

                '予想提供(JSJ011)
                wUrl = JSON_URL & "?encp=" & pEncPrmR & "&type=JSJ011"

                Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                    Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                    Select Case wStatusCode
                        Case HttpStatusCode.OK
                            Using wStream As Stream = wResponse.GetResponseStream()
                                Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                                Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                    wResData = wReader.ReadToEnd()

                                    Dim jsonData = ParseJson(wUrl, wResData)

                                    If jsonData IsNot Nothing Then
                                        With wRaceInfoData
                                            If jsonData("yosoinMei") IsNot Nothing Then .yosoinTeikyo = jsonData("yosoinMei").ToString
                                            If jsonData("senComMei") IsNot Nothing Then .senComTeikyo = jsonData("senComMei").ToString
                                            If jsonData("sensyuTypeInfo") IsNot Nothing Then
                                                For Each k In jsonData("sensyuTypeInfo")
                                                    wSyaban = TypeChangeCom.str2Int(k("syaban"))
                                                    ' shaban is set from the same syaban text with CInt,
                                                    ' which marks the slot as occupied even though the
                                                    ' race card is not read here.
                                                    .RacerInfo(wSyaban).shaban = CInt(k("syaban").ToString)
                                                    .RacerInfo(wSyaban).ketsujyoFlg = "0"
                                                    .RacerInfo(wSyaban).hojyuFlg = "0"
                                                    If k("ketujyouTuikaHojyu") IsNot Nothing Then
                                                        If InStr(k("ketujyouTuikaHojyu"), "欠場") > 0 Then
                                                            .RacerInfo(wSyaban).ketsujyoFlg = "1"
                                                        End If
                                                        If InStr(k("ketujyouTuikaHojyu"), "補充") > 0 Then
                                                            .RacerInfo(wSyaban).hojyuFlg = "1"
                                                        End If
                                                    End If
                                                    If k("yosoin") IsNot Nothing Then
                                                        .RacerInfo(wSyaban).yosoMark = k("yosoin").ToString
                                                    Else
                                                        .RacerInfo(wSyaban).yosoMark = ""
                                                    End If
                                                    If k("commentOrderCntSubData") IsNot Nothing Then
                                                        With .RacerInfo(wSyaban)
                                                            If k("commentOrderCntSubData")("homeBank") IsNot Nothing Then
                                                                .homeBank = k("commentOrderCntSubData")("homeBank").ToString
                                                            Else
                                                                .homeBank = ""
                                                            End If
                                                            If k("commentOrderCntSubData")("sensyuComment") IsNot Nothing Then
                                                                .senshuComment = k("commentOrderCntSubData")("sensyuComment").ToString
                                                            Else
                                                                .senshuComment = ""
                                                            End If
                                                            If k("commentOrderCntSubData")("gearBefore") IsNot Nothing Then
                                                                .gearbaisokuB = TypeChangeCom.str2Dec(k("commentOrderCntSubData")("gearBefore").ToString)
                                                            Else
                                                                .gearbaisokuB = 0
                                                            End If
                                                            If k("commentOrderCntSubData")("gearAfter") IsNot Nothing Then
                                                                .gearbaisokuA = TypeChangeCom.str2Dec(k("commentOrderCntSubData")("gearAfter").ToString)
                                                            Else
                                                                .gearbaisokuA = 0
                                                            End If
                                                            If k("commentOrderCntSubData")("shikkakuPoint") IsNot Nothing Then
                                                                .shikkakuten = Json2Dec(k("commentOrderCntSubData")("shikkakuPoint"))
                                                            Else
                                                                .shikkakuten = 0
                                                            End If
                                                            If k("commentOrderCntSubData")("tyo4Tyaku1st") IsNot Nothing Then
                                                                .tyo4mChaku1 = Json2Int(k("commentOrderCntSubData")("tyo4Tyaku1st"))
                                                            Else
                                                                .tyo4mChaku1 = 0
                                                            End If
                                                            If k("commentOrderCntSubData")("tyo4Tyaku2nd") IsNot Nothing Then
                                                                .tyo4mChaku2 = Json2Int(k("commentOrderCntSubData")("tyo4Tyaku2nd"))
                                                            Else
                                                                .tyo4mChaku2 = 0
                                                            End If
                                                            If k("commentOrderCntSubData")("tyo4Tyaku3rd") IsNot Nothing Then
                                                                .tyo4mChaku3 = Json2Int(k("commentOrderCntSubData")("tyo4Tyaku3rd"))
                                                            Else
                                                                .tyo4mChaku3 = 0
                                                            End If
                                                            If k("commentOrderCntSubData")("tyo4TyakuOut") IsNot Nothing Then
                                                                .tyo4mChakugai = Json2Int(k("commentOrderCntSubData")("tyo4TyakuOut"))
                                                            Else
                                                                .tyo4mChakugai = 0
                                                            End If
                                                        End With
                                                    End If
                                                Next
                                            End If
                                        End With
                                    End If
                                End Using
                            End Using
                        Case Else
                    End Select
                End Using

                '種目別成績(JSJ009)
                wUrl = JSON_URL & "?encp=" & pEncPrmR & "&type=JSJ009"

                Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                    Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                    Select Case wStatusCode
                        Case HttpStatusCode.OK
                            Using wStream As Stream = wResponse.GetResponseStream()
                                Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                                Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                    wResData = wReader.ReadToEnd()

                                    Dim jsonData = ParseJson(wUrl, wResData)

                                    If jsonData IsNot Nothing Then
                                        If jsonData("syumokuTypeInfo") IsNot Nothing Then
                                            For Each k In jsonData("syumokuTypeInfo")
                                                wSyaban = TypeChangeCom.str2Int(k("syaban"))
                                                With wRaceInfoData.RacerInfo(wSyaban)
                                                    ' Json2Int here, so a syaban that cannot be read
                                                    ' gives shaban 0 instead of an exception.
                                                    .shaban = Json2Int(k("syaban"))
                                                    .tyo1yNigeCnt = Json2Int(k("nigeCnt"))
                                                    .tyo1yMakuriCnt = Json2Int(k("makuriCnt"))
                                                    .tyo1ySasiCnt = Json2Int(k("sasiCnt"))
                                                    .tyo1yMarkCnt = Json2Int(k("markCnt"))
                                                    .tyo1yShoritsu = Json2Dec(k("syouritu"))
                                                    .tyo1yRenritsu2 = Json2Dec(k("rentairitu2"))
                                                    .tyo1yRenritsu3 = Json2Dec(k("rentairitu3"))
                                                    .tyo1yKaisuB = Json2Int(k("backCnt"))
                                                    .tyo1yKaisuH = Json2Int(k("homeTori"))
                                                    .tyo1yKaisuS = Json2Int(k("stTori"))
                                                    .tyo1yChaku1 = Json2Int(k("cnt1st"))
                                                    .tyo1yChaku2 = Json2Int(k("cnt2nd"))
                                                    .tyo1yChaku3 = Json2Int(k("cnt3rd"))
                                                    .tyo1yChakugai = Json2Int(k("cntOut"))
                                                End With
                                            Next
                                        End If
                                    End If
                                End Using
                            End Using
                        Case Else
                    End Select
                End Using

                '対戦成績(JSJ008)
                wUrl = JSON_URL & "?encp=" & pEncPrmR & "&type=JSJ008"

                Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                    Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                    Select Case wStatusCode
                        Case HttpStatusCode.OK
                            Using wStream As Stream = wResponse.GetResponseStream()
                                Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                                Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                    wResData = wReader.ReadToEnd()

                                    Dim jsonData = ParseJson(wUrl, wResData)

                                    If jsonData IsNot Nothing Then
                                        If jsonData("sensyuTypeInfo") IsNot Nothing Then
                                            For Each k In jsonData("sensyuTypeInfo")
                                                wSyaban = TypeChangeCom.str2Int(k("syaban"))
                                                ' Set before the taisenSubData check, so a racer
                                                ' with no head-to-head data still marks its slot.
                                                wRaceInfoData.RacerInfo(wSyaban).shaban = CInt(k("syaban").ToString)
                                                If k("taisenSubData") IsNot Nothing Then
                                                    With wRaceInfoData.RacerInfo(wSyaban)
                                                        .taisenSeisekiSogo = k("taisenSubData")("taisenTotal").ToString
                                                        .taisenSeiseki1 = k("taisenSubData")("taisen1Syaban").ToString
                                                        .taisenSeiseki2 = k("taisenSubData")("taisen2Syaban").ToString
                                                        .taisenSeiseki3 = k("taisenSubData")("taisen3Syaban").ToString
                                                        .taisenSeiseki4 = k("taisenSubData")("taisen4Syaban").ToString
                                                        .taisenSeiseki5 = k("taisenSubData")("taisen5Syaban").ToString
                                                        .taisenSeiseki6 = k("taisenSubData")("taisen6Syaban").ToString
                                                        .taisenSeiseki7 = k("taisenSubData")("taisen7Syaban").ToString
                                                        .taisenSeiseki8 = k("taisenSubData")("taisen8Syaban").ToString
                                                        .taisenSeiseki9 = k("taisenSubData")("taisen9Syaban").ToString
                                                    End With
                                                End If
                                            Next
                                        End If
                                    End If
                                End Using
                            End Using
                        Case Else
                    End Select
                End Using

                '並び予想(JSJ005)
                wUrl = JSON_URL & "?encp=" & pEncPrmR & "&type=JSJ005"

                Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                    Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                    Select Case wStatusCode
                        Case HttpStatusCode.OK
                            Using wStream As Stream = wResponse.GetResponseStream()
                                Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                                Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                    wResData = wReader.ReadToEnd()

                                    Dim jsonData = ParseJson(wUrl, wResData)

                                    If jsonData IsNot Nothing Then
                                        If jsonData("narabiyoso") IsNot Nothing Then
                                            If jsonData("narabiyoso")("lineKeitai") IsNot Nothing Then
                                                ' Empty strings replace missing values, as in the
                                                ' bulk loader.
                                                wRaceInfoData.lineKeitai = jsonData("narabiyoso")("lineKeitai")
                                            Else
                                                wRaceInfoData.lineKeitai = ""
                                            End If
                                            If jsonData("narabiyoso")("teikyo") IsNot Nothing Then
                                                wRaceInfoData.lineTeikyo = jsonData("narabiyoso")("teikyo")
                                            Else
                                                wRaceInfoData.lineTeikyo = ""
                                            End If

                                            If jsonData("narabiyoso")("shaban") IsNot Nothing Then
                                                For Each k In jsonData("narabiyoso")("shaban")
                                                    wSyaban = TypeChangeCom.str2Int(k("shaban"))
                                                    If k("ichi") IsNot Nothing Then
                                                        wRaceInfoData.RacerInfo(wSyaban).lineNarabiIchi = k("ichi").ToString
                                                    End If
                                                Next
                                            End If

                                        End If

                                        '予想買目
                                        If jsonData("kaime") IsNot Nothing Then
                                            If jsonData("kaime")("teikyo") IsNot Nothing Then
                                                wRaceInfoData.yosoKaimeTeikyo = jsonData("kaime")("teikyo")
                                            Else
                                                wRaceInfoData.yosoKaimeTeikyo = ""
                                            End If
                                            If jsonData("kaime")("yoso") IsNot Nothing Then
                                                wKaimeRacerInfo.Clear()
                                                For Each k In jsonData("kaime")("yoso")
                                                    If k IsNot Nothing Then
                                                        If k.ToString <> "" Then
                                                            If wKaimeRacerInfo.ToString <> "" Then
                                                                wKaimeRacerInfo.Append("/")
                                                            End If
                                                            wKaimeRacerInfo.Append(k.ToString)
                                                        End If
                                                    End If
                                                Next
                                                ' The result is left unchanged when kaime yoso is
                                                ' missing, keeping the empty default.
                                                wRaceInfoData.yosoKaime = wKaimeRacerInfo.ToString
                                            End If
                                        End If

                                    End If

                                End Using
                            End Using
                        Case Else
                    End Select
                End Using

            End If
        Catch ex As Exception
            Throw
        Finally
            GetRaceInfoData = wRaceInfoData
        End Try

    End Function
    ''' <summary>
    ''' レース別オッズを取得する
    ''' </summary>
    ''' <param name="pEncPrmR">レース別URLパラメタ</param>
    ''' <returns>オッズデータ構造体</returns>
    ''' <remarks></remarks>
    Public Function GetOddsData(ByVal pEncPrmR As String) As OddsDataStruct

        ' Strings start empty and vote counts at 0, so a bet type whose block is missing still
        ' returns defined values; on a normal return each oddsN is rebuilt below from its
        ' placeholder slots.
        Dim wOddsData As New OddsDataStruct With
            {.odds1UpdTime = "",
             .odds2UpdTime = "",
             .odds3UpdTime = "",
             .odds4UpdTime = "",
             .odds5UpdTime = "",
             .odds6UpdTime = "",
             .odds7UpdTime = "",
             .odds1 = "",
             .odds2 = "",
             .odds3 = "",
             .odds4 = "",
             .odds5 = "",
             .odds6 = "",
             .odds7 = "",
             .vote1 = 0,
             .vote2 = 0,
             .vote3 = 0,
             .vote4 = 0,
             .vote5 = 0,
             .vote6 = 0,
             .vote7 = 0}

        Try

            Dim wOdds As String = ""
            Dim wPos As Integer = 0
            ' Placeholder for a slot with no odds: as many dashes as the odds width, so every slot
            ' has the same width whether data came or not.
            Dim wNotOddsMoji = New String("-"c, KeirinInfo.GetMaxOddsKeta())
            Dim wUrl As String = ""
            Dim wResData As String
            Dim i As Integer
            Dim sb As New StringBuilder("")

            Dim wStatusCode As HttpStatusCode
            ' Index 0 is unused; slots 1 to 21 cover the frame pairs w1 <= w2 among frames 1 to 6,
            ' which is 6 x 7 / 2 = 21.
            Dim wOddsArray1(21) As String

            For i = 1 To 21
                wOddsArray1(i) = wNotOddsMoji
            Next

            '二枠複のオッズ
            wUrl = JSON_URL & "?kake=1&mode=0&encp=" & pEncPrmR & "&type=JST011"
            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                wStatusCode = wResponse.StatusCode
                Select Case wStatusCode
                    Case HttpStatusCode.OK
                        Using wStream As Stream = wResponse.GetResponseStream()
                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                wResData = wReader.ReadToEnd()

                                Dim jsonData = ParseJson(wUrl, wResData)

                                If jsonData IsNot Nothing Then
                                    If jsonData("data") IsNot Nothing Then
                                        If jsonData("data")("ozz2WakuhukuData") IsNot Nothing Then
                                            If jsonData("data")("ozz2WakuhukuData")("HYOSUM_CNT") IsNot Nothing Then
                                                ' CInt converts the JSON value directly, without the
                                                ' 0 fallback of Json2Int.
                                                wOddsData.vote1 = CInt(jsonData("data")("ozz2WakuhukuData")("HYOSUM_CNT"))
                                            End If
                                            If jsonData("data")("ozz2WakuhukuData")("UP_DATE") IsNot Nothing Then
                                                ' Keeps the four characters starting at the ninth of
                                                ' UP_DATE; a shorter text gives what remains,
                                                ' possibly an empty string.
                                                wOddsData.odds1UpdTime = Mid(jsonData("data")("ozz2WakuhukuData")("UP_DATE"), 9, 4)
                                            End If
                                            For w1 As Integer = 1 To 6
                                                For w2 As Integer = 1 To 6
                                                    If w1 <= w2 Then
                                                        ' The key is OZZ plus the two frames, so frames 2
                                                        ' and 5 read OZZ25; its slot comes from
                                                        ' KeirinInfo.Get2WFPos.
                                                        If jsonData("data")("ozz2WakuhukuData")("OZZ" & w1.ToString() & w2.ToString) IsNot Nothing Then
                                                            wPos = KeirinInfo.Get2WFPos(w1, w2)
                                                            wOdds = jsonData("data")("ozz2WakuhukuData")("OZZ" & w1.ToString() & w2.ToString)
                                                            ' OddsKetaMoji turns the odds text into a
                                                            ' fixed-width digit string, so the slot keeps the
                                                            ' same width as the dash placeholder.
                                                            wOddsArray1(wPos) = OddsKetaMoji(wOdds)
                                                        End If
                                                    End If
                                                Next
                                            Next
                                        End If
                                    End If
                                End If
                            End Using
                        End Using
                    Case Else
                End Select
            End Using

            ' Concatenating slots 1 to 21 in index order gives a string 21 times the odds width,
            ' where each combination sits at the place fixed by its slot index.
            sb.Clear()
            For i = 1 To 21
                sb.Append(wOddsArray1(i))
            Next
            wOddsData.odds1 = sb.ToString

            ' 72 slots: ordered pairs of different cars 1 to 9, 9 x 8. The loop below tries all 81
            ' pairs and places only keys present in the reply.
            Dim wOddsArray2(72) As String

            For i = 1 To 72
                wOddsArray2(i) = wNotOddsMoji
            Next

            '二車単のオッズ
            wUrl = JSON_URL & "?kake=2&mode=0&encp=" & pEncPrmR & "&type=JST011"
            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                wStatusCode = wResponse.StatusCode
                Select Case wStatusCode
                    Case HttpStatusCode.OK
                        Using wStream As Stream = wResponse.GetResponseStream()
                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                wResData = wReader.ReadToEnd()

                                Dim jsonData = ParseJson(wUrl, wResData)

                                If jsonData IsNot Nothing Then
                                    If jsonData("data") IsNot Nothing Then
                                        If jsonData("data")("ozz2SyatanData") IsNot Nothing Then
                                            If jsonData("data")("ozz2SyatanData")("HYOSUM_CNT") IsNot Nothing Then
                                                wOddsData.vote2 = CInt(jsonData("data")("ozz2SyatanData")("HYOSUM_CNT"))
                                            End If
                                            If jsonData("data")("ozz2SyatanData")("UP_DATE") IsNot Nothing Then
                                                wOddsData.odds2UpdTime = Mid(jsonData("data")("ozz2SyatanData")("UP_DATE"), 9, 4)
                                            End If
                                            For w1 As Integer = 1 To 9
                                                For w2 As Integer = 1 To 9
                                                    If jsonData("data")("ozz2SyatanData")("OZZ" & w1.ToString() & w2.ToString()) IsNot Nothing Then
                                                        wPos = KeirinInfo.Get2RTPos(w1, w2)
                                                        wOdds = jsonData("data")("ozz2SyatanData")("OZZ" & w1.ToString() & w2.ToString())
                                                        wOddsArray2(wPos) = OddsKetaMoji(wOdds)
                                                    End If
                                                Next
                                            Next
                                        End If
                                    End If
                                End If

                            End Using
                        End Using
                    Case Else
                End Select
            End Using

            sb.Clear()
            For i = 1 To 72
                sb.Append(wOddsArray2(i))
            Next
            wOddsData.odds2 = sb.ToString

            ' 36 slots: ordered frame pairs 1 to 6 with repeats, 6 x 6, matching the loop below,
            ' which has no order test.
            Dim wOddsArray3(36) As String

            For i = 1 To 36
                wOddsArray3(i) = wNotOddsMoji
            Next

            '二枠単のオッズ
            wUrl = JSON_URL & "?kake=3&mode=0&encp=" & pEncPrmR & "&type=JST011"
            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                wStatusCode = wResponse.StatusCode
                Select Case wStatusCode
                    Case HttpStatusCode.OK
                        Using wStream As Stream = wResponse.GetResponseStream()
                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                wResData = wReader.ReadToEnd()

                                Dim jsonData = ParseJson(wUrl, wResData)

                                If jsonData IsNot Nothing Then
                                    If jsonData("data") IsNot Nothing Then
                                        If jsonData("data")("ozz2WakutanData") IsNot Nothing Then
                                            If jsonData("data")("ozz2WakutanData")("HYOSUM_CNT") IsNot Nothing Then
                                                wOddsData.vote3 = CInt(jsonData("data")("ozz2WakutanData")("HYOSUM_CNT"))
                                            End If
                                            If jsonData("data")("ozz2WakutanData")("UP_DATE") IsNot Nothing Then
                                                wOddsData.odds3UpdTime = Mid(jsonData("data")("ozz2WakutanData")("UP_DATE"), 9, 4)
                                            End If
                                            For w1 As Integer = 1 To 6
                                                For w2 As Integer = 1 To 6
                                                    If jsonData("data")("ozz2WakutanData")("OZZ" & w1.ToString() & w2.ToString()) IsNot Nothing Then
                                                        wPos = KeirinInfo.Get2WTPos(w1, w2)
                                                        wOdds = jsonData("data")("ozz2WakutanData")("OZZ" & w1.ToString() & w2.ToString())
                                                        wOddsArray3(wPos) = OddsKetaMoji(wOdds)
                                                    End If
                                                Next
                                            Next
                                        End If
                                    End If
                                End If

                            End Using
                        End Using
                    Case Else
                End Select
            End Using

            sb.Clear()
            For i = 1 To 36
                sb.Append(wOddsArray3(i))
            Next
            wOddsData.odds3 = sb.ToString

            ' 36 slots: unordered pairs of different cars, 9 x 8 / 2; the loop keeps only w1 < w2.
            Dim wOddsArray4(36) As String

            For i = 1 To 36
                wOddsArray4(i) = wNotOddsMoji
            Next

            '二車複のオッズ
            wUrl = JSON_URL & "?kake=4&mode=0&encp=" & pEncPrmR & "&type=JST011"
            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                wStatusCode = wResponse.StatusCode
                Select Case wStatusCode
                    Case HttpStatusCode.OK
                        Using wStream As Stream = wResponse.GetResponseStream()
                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                wResData = wReader.ReadToEnd()

                                Dim jsonData = ParseJson(wUrl, wResData)

                                If jsonData IsNot Nothing Then
                                    If jsonData("data") IsNot Nothing Then
                                        If jsonData("data")("ozz2SyahukuData") IsNot Nothing Then
                                            If jsonData("data")("ozz2SyahukuData")("HYOSUM_CNT") IsNot Nothing Then
                                                wOddsData.vote4 = CInt(jsonData("data")("ozz2SyahukuData")("HYOSUM_CNT"))
                                            End If
                                            If jsonData("data")("ozz2SyahukuData")("UP_DATE") IsNot Nothing Then
                                                wOddsData.odds4UpdTime = Mid(jsonData("data")("ozz2SyahukuData")("UP_DATE"), 9, 4)
                                            End If
                                            For w1 As Integer = 1 To 9
                                                For w2 As Integer = 1 To 9
                                                    If w1 < w2 Then
                                                        If jsonData("data")("ozz2SyahukuData")("OZZ" & w1.ToString() & w2.ToString()) IsNot Nothing Then
                                                            wPos = KeirinInfo.Get2RFPos(w1, w2)
                                                            wOdds = jsonData("data")("ozz2SyahukuData")("OZZ" & w1.ToString() & w2.ToString())
                                                            wOddsArray4(wPos) = OddsKetaMoji(wOdds)
                                                        End If
                                                    End If
                                                Next
                                            Next
                                        End If
                                    End If
                                End If

                            End Using
                        End Using
                    Case Else
                End Select
            End Using

            sb.Clear()
            For i = 1 To 36
                sb.Append(wOddsArray4(i))
            Next
            wOddsData.odds4 = sb.ToString

            ' Wide uses the same 36 unordered pairs as the car-pair block above, with its own slot
            ' function.
            Dim wOddsArray5(36) As String

            For i = 1 To 36
                wOddsArray5(i) = wNotOddsMoji
            Next

            'ワイドのオッズ
            wUrl = JSON_URL & "?kake=5&mode=0&encp=" & pEncPrmR & "&type=JST011"
            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                wStatusCode = wResponse.StatusCode
                Select Case wStatusCode
                    Case HttpStatusCode.OK
                        Using wStream As Stream = wResponse.GetResponseStream()
                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                wResData = wReader.ReadToEnd()

                                Dim jsonData = ParseJson(wUrl, wResData)

                                If jsonData IsNot Nothing Then
                                    If jsonData("data") IsNot Nothing Then
                                        If jsonData("data")("ozzWideData") IsNot Nothing Then
                                            If jsonData("data")("ozzWideData")("HYOSUM_CNT") IsNot Nothing Then
                                                wOddsData.vote5 = CInt(jsonData("data")("ozzWideData")("HYOSUM_CNT"))
                                            End If
                                            If jsonData("data")("ozzWideData")("UP_DATE") IsNot Nothing Then
                                                wOddsData.odds5UpdTime = Mid(jsonData("data")("ozzWideData")("UP_DATE"), 9, 4)
                                            End If
                                            For w1 As Integer = 1 To 9
                                                For w2 As Integer = 1 To 9
                                                    If w1 < w2 Then
                                                        ' Wide keys carry the DN_OZZ prefix instead of OZZ,
                                                        ' so cars 1 and 4 read DN_OZZ14.
                                                        If jsonData("data")("ozzWideData")("DN_OZZ" & w1.ToString() & w2.ToString()) IsNot Nothing Then
                                                            wPos = KeirinInfo.GetWidePos(w1, w2)
                                                            wOdds = jsonData("data")("ozzWideData")("DN_OZZ" & w1.ToString() & w2.ToString())
                                                            wOddsArray5(wPos) = OddsKetaMoji(wOdds)
                                                        End If
                                                    End If
                                                Next
                                            Next
                                        End If
                                    End If
                                End If

                            End Using
                        End Using
                    Case Else
                End Select
            End Using

            sb.Clear()
            For i = 1 To 36
                sb.Append(wOddsArray5(i))
            Next
            wOddsData.odds5 = sb.ToString

            ' 504 slots: ordered triples of different cars, 9 x 8 x 7. All 729 keys from OZZ111 to
            ' OZZ999 are tried and only those present in the reply are placed.
            Dim wOddsArray6(504) As String

            For i = 1 To 504
                wOddsArray6(i) = wNotOddsMoji
            Next

            '三連単のオッズ
            wUrl = JSON_URL & "?kake=6&mode=0&encp=" & pEncPrmR & "&type=JST011"
            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                wStatusCode = wResponse.StatusCode
                Select Case wStatusCode
                    Case HttpStatusCode.OK
                        Using wStream As Stream = wResponse.GetResponseStream()
                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                wResData = wReader.ReadToEnd()

                                Dim jsonData = ParseJson(wUrl, wResData)

                                If jsonData IsNot Nothing Then
                                    If jsonData("data") IsNot Nothing Then
                                        If jsonData("data")("ozz3RentanData") IsNot Nothing Then
                                            If jsonData("data")("ozz3RentanData")("HYOSUM_CNT") IsNot Nothing Then
                                                wOddsData.vote6 = CInt(jsonData("data")("ozz3RentanData")("HYOSUM_CNT"))
                                            End If
                                            If jsonData("data")("ozz3RentanData")("UP_DATE") IsNot Nothing Then
                                                wOddsData.odds6UpdTime = Mid(jsonData("data")("ozz3RentanData")("UP_DATE"), 9, 4)
                                            End If

                                            '三連単（存在するキーのみ取得するので大小比較は不要）
                                            For w1 As Integer = 1 To 9
                                                For w2 As Integer = 1 To 9
                                                    For w3 As Integer = 1 To 9
                                                        If jsonData("data")("ozz3RentanData")("OZZ" & w1.ToString() & w2.ToString() & w3.ToString()) IsNot Nothing Then
                                                            wPos = KeirinInfo.Get3RTPos(w1, w2, w3)
                                                            wOdds = jsonData("data")("ozz3RentanData")("OZZ" & w1.ToString() & w2.ToString() & w3.ToString())
                                                            wOddsArray6(wPos) = OddsKetaMoji(wOdds)
                                                        End If
                                                    Next
                                                Next
                                            Next

                                        End If
                                    End If
                                End If

                            End Using
                        End Using
                    Case Else
                End Select
            End Using

            sb.Clear()
            For i = 1 To 504
                sb.Append(wOddsArray6(i))
            Next
            wOddsData.odds6 = sb.ToString

            ' 84 slots: unordered triples, 9 x 8 x 7 / 6, tried in ascending order only, so OZZ135
            ' is read but never OZZ315.
            Dim wOddsArray7(84) As String


            For i = 1 To 84
                wOddsArray7(i) = wNotOddsMoji
            Next

            '三連複のオッズ
            wUrl = JSON_URL & "?kake=7&mode=0&encp=" & pEncPrmR & "&type=JST011"
            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                wStatusCode = wResponse.StatusCode
                Select Case wStatusCode
                    Case HttpStatusCode.OK
                        Using wStream As Stream = wResponse.GetResponseStream()
                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                wResData = wReader.ReadToEnd()

                                Dim jsonData = ParseJson(wUrl, wResData)

                                If jsonData IsNot Nothing Then
                                    If jsonData("data") IsNot Nothing Then
                                        If jsonData("data")("ozz3RenhukuData") IsNot Nothing Then
                                            If jsonData("data")("ozz3RenhukuData")("HYOSUM_CNT") IsNot Nothing Then
                                                wOddsData.vote7 = CInt(jsonData("data")("ozz3RenhukuData")("HYOSUM_CNT"))
                                            End If
                                            If jsonData("data")("ozz3RenhukuData")("UP_DATE") IsNot Nothing Then
                                                wOddsData.odds7UpdTime = Mid(jsonData("data")("ozz3RenhukuData")("UP_DATE"), 9, 4)
                                            End If

                                            '三連複（昇順の組合せのみ対象）
                                            For w1 As Integer = 1 To 9
                                                For w2 As Integer = 1 To 9
                                                    If w1 < w2 Then
                                                        For w3 As Integer = 1 To 9
                                                            If w2 < w3 Then
                                                                If jsonData("data")("ozz3RenhukuData")("OZZ" & w1.ToString() & w2.ToString() & w3.ToString()) IsNot Nothing Then
                                                                    wPos = KeirinInfo.Get3RFPos(w1, w2, w3)
                                                                    wOdds = jsonData("data")("ozz3RenhukuData")("OZZ" & w1.ToString() & w2.ToString() & w3.ToString())
                                                                    wOddsArray7(wPos) = OddsKetaMoji(wOdds)
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                Next
                                            Next

                                        End If
                                    End If
                                End If
                            End Using
                        End Using
                    Case Else
                End Select
            End Using

            sb.Clear()
            For i = 1 To 84
                sb.Append(wOddsArray7(i))
            Next
            wOddsData.odds7 = sb.ToString

        Catch ex As Exception
            ' A failing request ends the call with its exception; the odds strings of the later
            ' bet types are then not built.
            Throw
        Finally
            GetOddsData = wOddsData
        End Try

    End Function

    ''' <summary>
    ''' Odds are scaled by 10 and formatted without decimals, keeping one decimal place without a
    ''' point: 12.3 becomes 123, then is left-padded with zeros to GetMaxOddsKeta digits, giving
    ''' 00123 for a width of 5.
    ''' </summary>
    Private Function OddsKetaMoji(pOdds As String) As String
        Dim wMaxKeta As Integer = KeirinInfo.GetMaxOddsKeta()
        Dim wOddsStr As String = (TypeChangeCom.str2Dec(pOdds) * 10).ToString("0")
        ' A value wider than the field is shown as all nines: with width 4, odds 1234.5 give
        ' 12345, five digits, so the slot reads 9999.
        If wOddsStr.Length > wMaxKeta Then
            Return New String("9"c, wMaxKeta)
        End If
        Return wOddsStr.PadLeft(wMaxKeta, "0"c)
    End Function

    ''' <summary>
    ''' Reads JSJ012 for one race: finishing data per car and, once payouts are marked for display,
    ''' one payout string per bet type plus the cancelled-race flag.
    ''' </summary>
    Public Function GetResultData(ByVal pEncPrmR As String) As ResultDataStruct

        ' Flags start at 0 and strings empty, so a race whose payouts are not yet shown returns
        ' kakuteiFlg 0 and empty results.
        Dim wResultData As New ResultDataStruct With
            {.kakuteiFlg = "0",
             .chushiFlg = "0",
             .result1 = "",
             .result2 = "",
             .result3 = "",
             .result4 = "",
             .result5 = "",
             .result6 = "",
             .result7 = ""}

        ' Sizes RacerInfo to 0..9 before cars are written by number.
        wResultData.Initialize()

        Try
            Dim wUrl As String = ""
            Dim wResData As String
            Dim wSyaban As Integer
            Dim wKey As String

            wUrl = JSON_URL & "?encp=" & pEncPrmR & "&type=JSJ012"
            wKey = ""

            Dim sb As New StringBuilder()

            Using wResponse As HttpWebResponse = GetResponseWithRetry(wUrl, HTTP_TIMEOUT_SHORT, HTTP_RETRY_SHORT)
                Dim wStatusCode As HttpStatusCode = wResponse.StatusCode
                Select Case wStatusCode
                    Case HttpStatusCode.OK
                        Using wStream As Stream = wResponse.GetResponseStream()
                            Dim wEncoding As Encoding = Encoding.GetEncoding("UTF-8")
                            Using wReader As StreamReader = New StreamReader(wStream, wEncoding)
                                wResData = wReader.ReadToEnd()

                                Dim jsonData = ParseJson(wUrl, wResData)

                                If jsonData IsNot Nothing Then
                                    If jsonData("tyakujyunItemSubData") IsNot Nothing Then
                                        For Each k In jsonData("tyakujyunItemSubData")
                                            ' The car number from Json2Int is the slot; a missing
                                            ' syaban gives 0 and the entry goes into slot 0.
                                            wSyaban = Json2Int(k("syaban"))
                                            With wResultData.RacerInfo(wSyaban)
                                                .shaban = Json2Int(k("syaban"))
                                                ' tyaku, tyakusa, agari, kimarite and BH must all be
                                                ' present in each entry, since ToString is called on
                                                ' each.
                                                .kekkaChakujyun = k("tyaku").ToString()
                                                .kekkaChakusa = k("tyakusa").ToString()
                                                .kekkaAgari = k("agari").ToString()
                                                .kekkaKimarite = k("kimarite").ToString()
                                                .kekkaHB = k("BH").ToString()
                                            End With
                                        Next
                                    End If

                                    ' Payouts are read only when haraiGakuDispFlg reads true,
                                    ' compared as lower-case text; that same condition sets
                                    ' kakuteiFlg to 1.
                                    If jsonData("haraiGakuDispFlg") IsNot Nothing Then
                                        If jsonData("haraiGakuDispFlg").ToString.ToLower = "true" Then
                                            wResultData.kakuteiFlg = "1"
                                            If jsonData("haraiGakuSubData") IsNot Nothing Then
                                                ' idx 1 to 7 pairs each payout key with result1 to
                                                ' result7, in the bet-type order of the struct.
                                                For idx As Integer = 1 To 7
                                                    If idx = 1 Then
                                                        wKey = "WH2HaraiGakuDispItemSubData"
                                                    ElseIf idx = 2 Then
                                                        wKey = "ST2HaraiGakuDispItemSubData"
                                                    ElseIf idx = 3 Then
                                                        wKey = "WT2HaraiGakuDispItemSubData"
                                                    ElseIf idx = 4 Then
                                                        wKey = "SH2HaraiGakuDispItemSubData"
                                                    ElseIf idx = 5 Then
                                                        wKey = "WHaraiGakuDispItemSubData"
                                                    ElseIf idx = 6 Then
                                                        wKey = "RT3HaraiGakuDispItemSubData"
                                                    ElseIf idx = 7 Then
                                                        wKey = "RH3HaraiGakuDispItemSubData"
                                                    End If
                                                    ' The builder is reused per bet type; clearing it
                                                    ' keeps each result string to its own entries.
                                                    sb.Clear()

                                                    If jsonData("haraiGakuSubData")(wKey) IsNot Nothing Then
                                                        For Each m In jsonData("haraiGakuSubData")(wKey)
                                                            If m("haraiGaku") IsNot Nothing Then
                                                                ' Status words are tested in this order and the
                                                                ' first match replaces the entry with a marker, so a
                                                                ' text holding both 中止 and 返還 yields :中止:.
                                                                If InStr(m("haraiGaku").ToString, "未発売") > 0 Then
                                                                    If sb.ToString <> "" Then
                                                                        sb.Append("/")
                                                                    End If
                                                                    sb.Append(":未発売:")
                                                                ElseIf InStr(m("haraiGaku").ToString, "未実施") > 0 Then
                                                                    If sb.ToString <> "" Then
                                                                        sb.Append("/")
                                                                    End If
                                                                    sb.Append(":未実施:")
                                                                ElseIf InStr(m("haraiGaku").ToString, "中止") > 0 Then
                                                                    If sb.ToString <> "" Then
                                                                        sb.Append("/")
                                                                    End If
                                                                    sb.Append(":中止:")
                                                                ElseIf InStr(m("haraiGaku").ToString, "不成立") > 0 Then
                                                                    If sb.ToString <> "" Then
                                                                        sb.Append("/")
                                                                    End If
                                                                    sb.Append(":不成立:")
                                                                ElseIf InStr(m("haraiGaku").ToString, "返還") > 0 Then
                                                                    If sb.ToString <> "" Then
                                                                        sb.Append("/")
                                                                    End If
                                                                    sb.Append(":返還:")
                                                                ElseIf InStr(m("haraiGaku").ToString, "特払") > 0 Then
                                                                    If sb.ToString <> "" Then
                                                                        sb.Append("/")
                                                                    End If
                                                                    ' A 特払 entry is stored as the fixed marker :特払70円:
                                                                    ' whatever amount the feed shows.
                                                                    sb.Append(":特払70円:")
                                                                Else
                                                                    ' A normal entry becomes kumiBan:haraiGaku:ninki
                                                                    ' with the brackets stripped from ninki, so 1-3, 560
                                                                    ' and (2) give 1-3:560:2; several winning entries of
                                                                    ' one bet type are joined with slashes.
                                                                    If sb.ToString <> "" Then
                                                                        sb.Append("/")
                                                                    End If
                                                                    If m("kumiBan") IsNot Nothing Then
                                                                        sb.Append(m("kumiBan").ToString)
                                                                    End If
                                                                    sb.Append(":")
                                                                    If m("haraiGaku") IsNot Nothing Then
                                                                        sb.Append(m("haraiGaku").ToString)
                                                                    End If
                                                                    sb.Append(":")
                                                                    If m("ninki") IsNot Nothing Then
                                                                        sb.Append(m("ninki").ToString.Replace("(", "").Replace(")", ""))
                                                                    End If
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                    If idx = 1 Then
                                                        wResultData.result1 = sb.ToString
                                                    ElseIf idx = 2 Then
                                                        wResultData.result2 = sb.ToString
                                                    ElseIf idx = 3 Then
                                                        wResultData.result3 = sb.ToString
                                                    ElseIf idx = 4 Then
                                                        wResultData.result4 = sb.ToString
                                                    ElseIf idx = 5 Then
                                                        wResultData.result5 = sb.ToString
                                                    ElseIf idx = 6 Then
                                                        wResultData.result6 = sb.ToString
                                                    ElseIf idx = 7 Then
                                                        wResultData.result7 = sb.ToString
                                                    End If
                                                Next


                                                ' chushiFlg を判定
                                                Dim allCanceled As Boolean = True
                                                ' The race counts as cancelled only when some bet
                                                ' type carries :返還:, :中止: or :不成立: and no entry
                                                ' anywhere is a normal payout.
                                                Dim hasCancelType As Boolean = False     ' キャンセル種別（返還/中止/不成立）があるか
                                                Dim hasResult As Boolean = False          ' 結果データがあるか
                                                Dim results() As String = {
                                                    wResultData.result1, wResultData.result2,
                                                    wResultData.result3, wResultData.result4,
                                                    wResultData.result5, wResultData.result6, wResultData.result7}
                                                For Each resultStr In results
                                                    ' スラッシュ区切りを分解して個別の結果をチェック
                                                    For Each part In Split(resultStr, "/")
                                                        ' :未発売: and :未実施: tip neither way, while :特払70円:
                                                        ' falls to the Else and counts as a result.
                                                        If part = "" OrElse part = ":未発売:" OrElse part = ":未実施:" Then
                                                            ' 結果なし
                                                        ElseIf part = ":返還:" OrElse part = ":中止:" OrElse part = ":不成立:" Then
                                                            hasCancelType = True
                                                        Else
                                                            hasResult = True
                                                        End If
                                                    Next
                                                Next
                                                ' Example: result2 = :返還: and the rest empty gives
                                                ' chushiFlg 1; if result6 also holds 1-2-3:12340:15,
                                                ' hasResult is set and chushiFlg stays 0.
                                                If hasCancelType AndAlso Not hasResult Then
                                                    wResultData.chushiFlg = "1"
                                                End If

                                            End If
                                        End If
                                    End If

                                End If
                            End Using
                        End Using
                    Case Else
                End Select
            End Using

        Catch ex As Exception
            Throw
        Finally
            GetResultData = wResultData
        End Try

    End Function

#End Region

End Class
