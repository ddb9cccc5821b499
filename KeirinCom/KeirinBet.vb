' Automates the keirin internet voting site in a WebBrowser control to place bets, deposit,
' settle, read the purchase limit or open a logged-in window, and logs each run line by line with
' credentials masked. The bet, deposit, settlement and balance routines each build a temporary
' progress form, store a new ExWebBrowser in WebBrowser1 and call LoginCom. They then click
' through pages found by element id, name or text, waiting with WaitAfterWebNavigation after each
' page change. Problems become KeirinBetSkipException or KeirinBetRetryException, which are
' rethrown or shown depending on the routine and its mode. The Lg helpers share per-run state that
' LgKaishi opens and LgOwari clears.
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Microsoft.Win32

Public Class KeirinBet
    ''' <summary>
    ''' Every logging call in this class is gated on this being 1, and Lg checks it again, so any
    ''' other value stops all the logging done here, including LoginCom's direct writes.
    ''' </summary>
    Private _LogRecordFlg As Integer = 1
    ''' <summary>
    ''' Caption for the debug-mode window of every operation form and of WebLogin's window.
    ''' </summary>
    Private _DebugTitle As String = "インターネット投票システムへアクセス中です・・・"
    ''' <summary>
    ''' Converts scraped counter and amount text to integers for the vote prechecks and for
    ''' ZandakaShori.
    ''' </summary>
    Private TypeChangeCom As New Kcommon.TypeChangeCom

    ''' <summary>
    ''' Chooses the size and background image of the progress form: "1" and any unrecognised key get
    ''' the FORM1 size and the "…1" image, and "2" gets the shorter FORM2 size and the "…2" image.
    ''' </summary>
    Private _CompanyKey As String
    Private _Form As System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the browser of the operation now running; each routine and UpdateCom replace it with a
    ''' new instance. LoginCom searches this field, not its parameter, for the login inputs, so a
    ''' caller must assign the browser here before passing it to LoginCom, as every caller in this
    ''' class does.
    ''' </summary>
    Private WebBrowser1 As ExWebBrowser

    '// Form
    Private DEBUG_WIDTH_FORM As Integer = 1010
    ''' <summary>
    ''' Debug-mode size; TohyoShori and WebLogin also maximize the window, so for them these values
    ''' apply only when it is restored.
    ''' </summary>
    Private DEBUG_HEIGHT_FORM As Integer = 900

    ''' <summary>
    ''' Non-debug form size for company key "1" and for any unrecognised key.
    ''' </summary>
    Private HEIGHT_FORM1 As Integer = 250
    Private WIDTH_FORM1 As Integer = 400
    ''' <summary>
    ''' Height for company key "2"; the progress bar at top 80 with height 30 ends at 110, which
    ''' still fits inside this 125-pixel form.
    ''' </summary>
    Private HEIGHT_FORM2 As Integer = 125
    Private WIDTH_FORM2 As Integer = 400
    ''' <summary>
    ''' Progress bar geometry shared by all forms: a left edge of 20 plus a width of 360 gives 380,
    ''' leaving 20 pixels on the right of a 400-wide form.
    ''' </summary>
    Private HEIGHT_PROGRESSBAR As Integer = 30
    Private WIDTH_PROGRESSBAR As Integer = 360
    Private TOP_PROGRESSBAR As Integer = 80
    Private LEFT_PROGRESSBAR As Integer = 20

    ''' <summary>
    ''' １頭あたりの最大買目点数
    ''' </summary>
    Private _MaxBetMeisaiSu As Integer = 9999

    ''' <summary>
    ''' １頭あたりの最大購入金額
    ''' </summary>
    Private _MaxBetKingaku As Integer = 999900

    ''' <summary>
    ''' Rows 1 and 2 hold page phrases that mean a credential was rejected. Only column 1 is read,
    ''' by loops that run from 1 to UBound(TohyoError), which is 2 for this 3x3 array, so row 0 is
    ''' never checked. The login, deposit and settlement result pages are searched for these exact
    ''' phrases with InStr.
    ''' </summary>
    Private TohyoError(,) As String = {{"", "", ""}, {"", "IDまたはパスワードに誤りがあります。", "1"}, {"", "暗証番号に誤りがあります", "1"}}
    ''' <summary>
    ''' Message for every timeout raised as KeirinBetRetryException, and logged as a "見送り" result in
    ''' TohyoShori.
    ''' </summary>
    Private _MsgBusy As String = "一定時間を過ぎてもサーバーからの" & vbCr & "応答がビジー状態のため処理を中断します。"

    ' ─────────────────────────────────────
    ' 投票の受付が確認できなかった時のメッセージ。
    ' ─────────────────────────────────────
    Public Const UKETSUKE_FUMEI As String = "投票ボタンを押した後にサーバーから応答が無く、受付を確認できませんでした。" & vbCr & "二重購入を避けるため、もう一度は送りません。KEIRIN.JP の投票履歴で確認してください。"

    ' 受付不明を示す短いメッセージ。
    Public Const SHORT_UKETSUKE_FUMEI As String = "受付不明"

    ' ─────────────────────────────────────
    ' サーバーレスポンス待機の最大時間（秒）。
    ' ─────────────────────────────────────
    Private _TimeBusyWait As Integer = 30

    ' ─────────────────────────────────────
    ' ログ用。１行に収まる呼出元の識別記号を作るためのもの。
    ' ─────────────────────────────────────
    Private Shared _LgBango As Integer = 0               ' 呼出ごとに増える番号
    ''' <summary>
    ''' Lg writes nothing while this is empty, that is, before LgKaishi and after LgOwari.
    ''' </summary>
    Private _LgAppID As String = ""                      ' ログ出力先のアプリID
    ''' <summary>
    ''' Prefix of every log line, e.g. "[投票#3]", so lines from interleaved runs can be told apart.
    ''' </summary>
    Private _LgMei As String = ""                        ' 記号（例 "投票#1"）
    Private _LgShurui As String = ""                     ' 種類（例 "投票"）
    ''' <summary>
    ''' Start of the whole run; LgByo(_LgKaishi) gives the "計" total seconds on each step line and
    ''' on the end line.
    ''' </summary>
    Private _LgKaishi As DateTime = Now                  ' 処理開始時刻
    ''' <summary>
    ''' Reset by LgTejun each time a step finishes, so each step line shows only its own duration.
    ''' </summary>
    Private _LgTejunKaishi As DateTime = Now             ' 今の手順を始めた時刻
    ''' <summary>
    ''' Number of the last completed step; LgShippai reports the next number as the step that
    ''' failed.
    ''' </summary>
    Private _LgTejunNo As Integer = 0                    ' 今の手順番号
    ''' <summary>
    ''' Total number of LgSaishi calls in this run, printed on the end line.
    ''' </summary>
    Private _LgSaishiKai As Integer = 0                  ' 再試行ループを回った回数
    ''' <summary>
    ''' Latest result text. Later LgKekka calls overwrite it, and LgOwari prints "不明" when nothing
    ''' was ever set.
    ''' </summary>
    Private _LgKekka As String = ""                      ' 最終結果
    ''' <summary>
    ''' Count and sum of the nonzero-amount bets. LgTohyoNaiyo fills them at the start of a vote,
    ''' and LgShippai and LgTohyoSeiko use the count as the denominator of "買えた x/N点".
    ''' </summary>
    Private _LgKaimeSu As Integer = 0                    ' 投票明細点数（終了行で使う）
    Private _LgKaimeKin As Integer = 0                   ' 投票明細金額（終了行で使う）
    ''' <summary>
    ''' Secrets to replace with "****", kept longest first so a shorter secret inside a longer one
    ''' cannot break the longer one's match. With an ID "abcd1234" and a password "abcd", replacing
    ''' "abcd" first would leave "****1234", and the ID would no longer match.
    ''' </summary>
    Private _LgKakusuAtai As String() = New String() {}  ' 伏字化する値の一覧（長い順に持つ）
    ''' <summary>
    ''' Step names indexed by the progress bar value passed to LgTejun; index 0 is blank because the
    ''' bar starts at 1. The vote, deposit and settlement tables cover indexes 0 to 8 to match
    ''' Maximum 8, and the balance table covers 0 to 4 to match Maximum 4.
    ''' </summary>
    Private Shared ReadOnly LG_TEJUN_TOHYO As String() = {"", "画面の準備", "ログイン", "場の投票ボタン", "レースを選択", "投票できるかの確認", "買目の入力", "投票（プレ）ボタン", "投票の受付を確認"}
    Private Shared ReadOnly LG_TEJUN_NYUKIN As String() = {"", "画面の準備", "ログイン", "入金画面", "入金額・メール通知の入力", "次へ", "暗証番号の入力", "入金ボタン", "入金の受付を確認"}
    Private Shared ReadOnly LG_TEJUN_SEISAN As String() = {"", "画面の準備", "ログイン", "精算画面", "メール通知の選択", "次へ", "暗証番号の入力", "精算ボタン", "精算の受付を確認"}
    Private Shared ReadOnly LG_TEJUN_ZANDAKA As String() = {"", "画面の準備", "ログイン", "残高の表示", "残高の読み取り"}

    ''' <summary>
    ''' Stores the company key and switches the process-wide ServicePointManager protocol to TLS
    ''' 1.2, which affects every .NET connection in the process that uses that setting. It then
    ''' writes per-user FEATURE_BROWSER_EMULATION values named after this executable, so its
    ''' WebBrowser controls use the emulation mode given. CreateSubKey opens the key if it already
    ''' exists, so constructing several instances only rewrites the same values.
    ''' </summary>
    Public Sub New(ByVal pCompanyKey As String)
        _CompanyKey = pCompanyKey
        System.Net.ServicePointManager.SecurityProtocol = _
            System.Net.SecurityProtocolType.Tls12

        ' レジストリに「インターネット エクスプローラ11 のエミュレーターを使用する」指定値を設定する。
        Using keyBrowserEmulation As Microsoft.Win32.RegistryKey = _
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey( _
            "Software\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION", _
            RegistryKeyPermissionCheck.ReadWriteSubTree)
            ' 値に「バージョン番号」を指定しています。
            keyBrowserEmulation.SetValue(My.Application.Info.AssemblyName + ".exe", "11001", _
            RegistryValueKind.DWord)
            ' Second entry for the same assembly name with ".vshost.exe", the host process name
            ' used when running under the Visual Studio debugger.
            keyBrowserEmulation.SetValue(My.Application.Info.AssemblyName + ".vshost.exe", "11001", _
            RegistryValueKind.DWord)
        End Using
    End Sub

    ''' <summary>
    ''' Credentials for one account. LoginCom rejects a blank or whitespace-only value in any of the
    ''' three members. id and pwd go into the login form, and an is typed into the PIN field on the
    ''' vote, deposit and settlement pages.
    ''' </summary>
    Public Structure LoginInfoStruct
        Dim id As String
        Dim pwd As String
        Dim an As String
    End Structure

    ''' <summary>
    ''' Result of ZandakaShori; both members are 0 when the balance page could not be read or any
    ''' exception occurred.
    ''' </summary>
    Public Structure ZandakaInfoStruct
        Dim konyuGendoKin As Integer
        Dim konyuKanoBetSu As Integer
    End Structure


    ''' <summary>
    ''' Returns this assembly's version in full dotted form; LgKaishi appends it to each start line.
    ''' </summary>
    Public Function GetVersion() As String
        Dim asm As System.Reflection.Assembly = _
            System.Reflection.Assembly.GetExecutingAssembly()

        Dim ver As System.Version = asm.GetName().Version
        Return ver.ToString
    End Function

    ''' <summary>
    ''' Upper bound on the rows of pKaime that TohyoShori accepts; it compares UBound(pKaime),
    ''' zero-amount rows included, against this value.
    ''' </summary>
    Public Function GetMaxBetMeisaiSu() As Integer
        Return _MaxBetMeisaiSu
    End Function

    ''' <summary>
    ''' Returns the per-row amount limit for callers to check.
    ''' </summary>
    Public Function GetMaxBetKingaku() As Integer
        Return _MaxBetKingaku
    End Function

    ''' <summary>
    ''' Places one race's bets. pKaime is read from index 1, and its tohyoFlg values come back
    ''' ByRef: they are cleared first and set to 1 for positive-amount rows only when the acceptance
    ''' text appears. pAutoFlg 1 means unattended, where every problem is thrown to the caller. 0
    ''' means interactive, where prechecks and late failures show message boxes, while venue and
    ''' race failures and timeouts are thrown and then shown by the Catch. The steps follow
    ''' LG_TEJUN_TOHYO, and the progress value names the step just finished.
    ''' </summary>
    Public Sub TohyoShori(ByVal pAppTitle As String, ByVal pAppID As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByRef pKaime() As KaimeCom.KaimeStruct, ByVal pLoginInfo As KeirinBet.LoginInfoStruct, ByVal pAutoFlg As Integer, ByVal pDebug As Integer)
        ' A separate hidden login that opens the deposit page before the vote. UpdateCom swallows
        ' its own exceptions, so a failure there never stops the vote.
        UpdateCom(pAppTitle, pAppID, pLoginInfo)
        Dim LogCom As New Kcommon.LogCom(pAppID)
        Try
            ' LgTohyoNaiyo runs as an argument before anything else, so _LgKaimeSu is set before
            ' any LgShippai or LgTohyoSeiko reads it.
            If _LogRecordFlg = 1 Then LgKaishi(pAppID, "投票", pLoginInfo, 1, LgTohyoNaiyo(pKaijyoNo, pRaceNo, pKaime, pAutoFlg))

            Dim kaimeCnt As Integer
            ' Clearing every flag first means the Finally block counts only the bets bought in
            ' this call; index 0 is left as it is.
            For kaimeCnt = 1 To UBound(pKaime)
                pKaime(kaimeCnt).tohyoFlg = 0
            Next

            Dim wBuf As String
            Dim wError As String
            wBuf = ""
            wError = ""

            '---- 変数の初期チェック ----
            If pAutoFlg <> 1 AndAlso pAutoFlg <> 0 Then
                wError = "パラメータが不正です"
                If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                If pAutoFlg = 0 Then
                    MessageBox.Show(wError, pAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Throw (New KeirinBetSkipException("Ｅパラ", wError))
                End If
                Exit Sub
            End If

            ''---- 入力された買目の存在チェック ----
            If UBound(pKaime) = 0 Then
                wError = "購入する買目がありません。"
                If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                If pAutoFlg = 0 Then
                    MessageBox.Show(wError, pAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Throw (New KeirinBetSkipException("Ｅ買数", wError))
                End If
                Exit Sub
            End If

            ' Rows with konyuKin of 0 or less are ignored by the entry loop below, so at least one
            ' positive row is required. For example, amounts 0, 0 and 200 give KaimeSu 1, and the
            ' vote continues.
            Dim KaimeSu As Integer
            Dim cnt As Integer
            KaimeSu = 0
            For cnt = 1 To UBound(pKaime)
                If pKaime(cnt).konyuKin > 0 Then
                    KaimeSu = KaimeSu + 1
                End If
            Next
            If KaimeSu = 0 Then
                wError = "買目の購入金額が全て０円です。"
                If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                If pAutoFlg = 0 Then
                    MessageBox.Show(wError, pAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Throw (New KeirinBetSkipException("Ｅ購金", wError))
                End If
                Exit Sub
            End If

            ''---- 最大買目数のチェック ----
            If UBound(pKaime) > _MaxBetMeisaiSu Then
                wError = "購入する買目が多すぎます。"
                If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                If pAutoFlg = 0 Then
                    MessageBox.Show(wError, pAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Throw (New KeirinBetSkipException("Ｅ買数", wError))
                End If
                Exit Sub
            End If

            '---- 処理中の画面を表示 ----
            Using form As New System.Windows.Forms.Form()
                form.StartPosition = FormStartPosition.CenterScreen
                form.ShowIcon = False
                form.MinimizeBox = False
                If pDebug = 1 Then
                    form.FormBorderStyle = FormBorderStyle.Sizable
                Else
                    form.FormBorderStyle = FormBorderStyle.None
                End If
                form.ShowInTaskbar = False
                form.BackgroundImageLayout = ImageLayout.None
                If pDebug = 1 Then
                    form.ControlBox = True
                    form.MaximizeBox = True
                    form.WindowState = FormWindowState.Maximized
                    form.Text = _DebugTitle
                    form.Height = DEBUG_HEIGHT_FORM
                    form.Width = DEBUG_WIDTH_FORM
                    form.BackgroundImage = Nothing
                Else
                    form.ControlBox = False
                    form.MaximizeBox = False
                    ' Background image and size come from _CompanyKey; unknown keys fall back to
                    ' set 1.
                    Select Case _CompanyKey
                        Case "1"
                            form.Height = HEIGHT_FORM1
                            form.Width = WIDTH_FORM1
                            form.BackgroundImage = My.Resources.TohyoShori1
                        Case "2"
                            form.Height = HEIGHT_FORM2
                            form.Width = WIDTH_FORM2
                            form.BackgroundImage = My.Resources.TohyoShori2
                        Case Else
                            form.Height = HEIGHT_FORM1
                            form.Width = WIDTH_FORM1
                            form.BackgroundImage = My.Resources.TohyoShori1
                    End Select
                End If
                form.Show()

                Using MyProg As New System.Windows.Forms.ProgressBar()
                    form.Controls.Add(MyProg)
                    MyProg.Top = TOP_PROGRESSBAR
                    MyProg.Left = LEFT_PROGRESSBAR
                    MyProg.Width = WIDTH_PROGRESSBAR
                    MyProg.Height = HEIGHT_PROGRESSBAR


                    '---- WebBrowserの作成 ----
                    WebBrowser1 = New ExWebBrowser
                    WebBrowser1.Navigate("")
                    form.Controls.Add(WebBrowser1)
                    If pDebug = 1 Then
                        WebBrowser1.Top = 0
                        WebBrowser1.Left = 0
                        WebBrowser1.Dock = DockStyle.Fill
                        WebBrowser1.Visible = True
                    Else
                        ' Outside debug mode the browser stays Visible but sits beyond the form's
                        ' client area, e.g. at left 500 and top 350 for a 400x250 form, so only
                        ' the background and the progress bar show.
                        WebBrowser1.Top = form.Height + 100
                        WebBrowser1.Left = form.Width + 100
                        WebBrowser1.Dock = DockStyle.None
                        WebBrowser1.Visible = True
                    End If
                    ' Suppressing script errors keeps script error dialogs from appearing and
                    ' holding up the automated clicks.
                    WebBrowser1.ScriptErrorsSuppressed = True
                    WebBrowser1.RegisterAsBrowser = False

                    MyProg.Top = TOP_PROGRESSBAR
                    MyProg.Left = LEFT_PROGRESSBAR
                    MyProg.Width = WIDTH_PROGRESSBAR
                    MyProg.Height = HEIGHT_PROGRESSBAR
                    MyProg.Minimum = 0
                    ' The bar starts at 1 and is incremented seven times on the path that finishes
                    ' the Using block, ending at 8. One more increment would exceed Maximum and
                    ' throw. Each increment is followed by LgTejun with the new value, so the
                    ' logged step numbers follow the bar.
                    MyProg.Maximum = 8
                    MyProg.Value = 1
                    If pDebug = 1 Then
                        MyProg.Visible = False
                    Else
                        MyProg.Visible = True
                    End If

                    Dim KeirinInfoCom As New KeirinInfo
                    ' Login throws on any problem it detects, so the next line runs on a page
                    ' where no known rejection phrase was found.
                    LoginCom(pAppTitle, pAppID, pLoginInfo, WebBrowser1)
                    MyProg.Value += 1
                    LgTejun(MyProg.Value)

                    '---- 会場を選択する ----
                    Dim wHtml As String
                    Dim wpat As String
                    Dim wRegex As Regex
                    Dim wMatch As Match
                    Dim wKaijyoBtnID As String
                    Dim clickedKaijyoBtn As Integer

                    ' Line breaks and tabs are stripped because the patterns use ".*?" without
                    ' RegexOptions.Singleline, where "." does not match a newline; without this, a
                    ' match could not span the original source lines.
                    wHtml = WebBrowser1.Document.Body.OuterHtml
                    wHtml = WebBrowser1.Document.Body.OuterHtml
                    wHtml = wHtml.Replace(vbCr, "").Replace(vbLf, "").Replace(vbTab, "")

                    ' 場一覧から、会場名に対応する投票ボタンの ID を探す。
                    wpat = "<li.*?><div .*?><p .*?>" & KeirinInfoCom.GetKaijyoCompactName(pKaijyoNo) & "</p>.*?</div>.*?"
                    wpat &= "<button .*?>LIVE</button>.*?"
                    wpat &= "<button .*? id=\x22(?<btnID>.*?)\x22 .*?>投票</button></div></li>"
                    wRegex = New Regex(wpat, RegexOptions.IgnoreCase)
                    wMatch = wRegex.Match(wHtml)
                    wKaijyoBtnID = ""
                    If wMatch.Success Then
                        wKaijyoBtnID = wMatch.Groups("btnID").Value
                    End If
                    ' Only the first enabled button with the captured id is clicked. A missing id
                    ' or a disabled button leaves clickedKaijyoBtn at 0, and the vote is skipped.
                    clickedKaijyoBtn = 0
                    If wKaijyoBtnID <> "" Then
                        For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("button")
                            If inputElement.GetAttribute("id").Equals(wKaijyoBtnID) Then
                                If inputElement.Enabled = True Then
                                    inputElement.InvokeMember("click")
                                    clickedKaijyoBtn = 1
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    If clickedKaijyoBtn = 0 Then
                        wError = "会場（" & KeirinInfoCom.GetKaijyoCompactName(pKaijyoNo) & "）の投票ボタンを押せませんでした"
                        If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                        Throw (New KeirinBetSkipException("", wError))
                    End If
                    ' A timeout before anything is bought is thrown as KeirinBetRetryException, so
                    ' a caller may try again; after the final vote click, the code switches to
                    ' skip exceptions.
                    If WaitAfterWebNavigation(WebBrowser1) = False Then
                        wError = _MsgBusy
                        If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                        Throw (New KeirinBetRetryException("", wError))
                    Else
                        MyProg.Value += 1
                        LgTejun(MyProg.Value)
                    End If
                    ' Always 1 here, since a value of 0 threw above.
                    If clickedKaijyoBtn = 1 Then
                        '----  レースを選択する ----

                        Dim SelectRaceFlg As Integer = 0
                        If wKaijyoBtnID <> "" Then
                            For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("button")
                                ' Race buttons are found by id "hhRaceBtn" plus the race number as
                                ' an integer, so "07" becomes "hhRaceBtn7". A non-numeric race
                                ' number makes CInt throw, which ends in the Catch.
                                If inputElement.GetAttribute("id").Equals("hhRaceBtn" & CInt(pRaceNo).ToString) Then
                                    If inputElement.Enabled = True Then
                                        inputElement.InvokeMember("click")
                                        SelectRaceFlg = 1
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                        If SelectRaceFlg = 0 Then
                            wError = CInt(pRaceNo).ToString & "R のボタンを押せませんでした（締切・発売前の可能性）"
                            If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                            Throw (New KeirinBetSkipException("", wError))
                        End If
                        If WaitAfterWebNavigation(WebBrowser1) = False Then
                            wError = _MsgBusy
                            If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                            Throw (New KeirinBetRetryException("", wError))
                        Else
                            MyProg.Value += 1
                            LgTejun(MyProg.Value)
                        End If

                        '---- 事前に情報を収集 ----

                        WaitTime(2)

                        wHtml = WebBrowser1.Document.Body.OuterHtml
                        wHtml = wHtml.Replace(vbCr, "").Replace(vbLf, "").Replace(vbTab, "")

                        ' Remaining acceptance count; if the span is absent, it stays 0 and the
                        ' vote is skipped.
                        wpat = "<span class=\x22kimLblLestUketukeNoCnt\x22>(?<kimLblLestUketukeNoCnt>.*?)</span>"
                        wRegex = New Regex(wpat, RegexOptions.IgnoreCase)
                        wMatch = wRegex.Match(wHtml)
                        Dim kimLblLestUketukeNoCnt As Integer
                        kimLblLestUketukeNoCnt = 0
                        If wMatch.Success Then
                            kimLblLestUketukeNoCnt = TypeChangeCom.str2Int(wMatch.Groups("kimLblLestUketukeNoCnt").Value)
                        End If
                        If kimLblLestUketukeNoCnt = 0 Then
                            wError = "残り受付番号数がありません"
                            If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                            Throw (New KeirinBetSkipException("", wError))
                        End If
                        wpat = "<span class=\x22kimLblVoteKanouBetCnt\x22>(?<kimLblVoteKanouBetCnt>.*?)</span>"
                        wRegex = New Regex(wpat, RegexOptions.IgnoreCase)
                        wMatch = wRegex.Match(wHtml)
                        Dim kimLblVoteKanouBetCnt As Integer
                        kimLblVoteKanouBetCnt = 0
                        If wMatch.Success Then
                            kimLblVoteKanouBetCnt = TypeChangeCom.str2Int(wMatch.Groups("kimLblVoteKanouBetCnt").Value)
                        End If
                        ' Compares every row, zero-amount ones included, with the site's available
                        ' bet count, so 5 rows of which 2 are 0 yen still need 5. A missing span
                        ' leaves the count at 0, and any bet is skipped.
                        If UBound(pKaime) > kimLblVoteKanouBetCnt Then
                            wError = "投票可能ベット数が足りません"
                            If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                            Throw (New KeirinBetSkipException("", wError))
                        End If
                        wpat = "<span class=\x22kimLblKonyuGendogaku\x22>(?<kimLblKonyuGendogaku>.*?)</span>"
                        wRegex = New Regex(wpat, RegexOptions.IgnoreCase)
                        wMatch = wRegex.Match(wHtml)
                        Dim KonyuGendogaku As Integer
                        KonyuGendogaku = 0
                        If wMatch.Success Then
                            KonyuGendogaku = TypeChangeCom.str2Int(wMatch.Groups("kimLblKonyuGendogaku").Value)
                        End If

                        ' Sums every row, where zero rows add nothing. A missing limit span leaves
                        ' KonyuGendogaku at 0, so any positive total, e.g. 100 yen, is refused.
                        Dim goukei As Integer
                        goukei = 0
                        For cnt = 1 To UBound(pKaime)
                            goukei = goukei + pKaime(cnt).konyuKin
                        Next
                        If goukei > KonyuGendogaku Then
                            wError = "残高（購入限度額）が足りません"
                            If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                            Throw (New KeirinBetSkipException("", wError))
                        End If
                        MyProg.Value += 1
                        ' Logs step 5 with the three values read, e.g. "残り受付12 投票可能50ベット
                        ' 限度額10,000円".
                        LgTejun(MyProg.Value, "残り受付" & kimLblLestUketukeNoCnt.ToString & " 投票可能" & kimLblVoteKanouBetCnt.ToString & "ベット 限度額" & KonyuGendogaku.ToString("#,0") & "円")

                        ' Remember the bet type and amount currently set on the page, so they are
                        ' re-entered only when a row differs from the one before; starting at 0
                        ' forces both on the first positive row. For rows (type 3, 100 yen), (3,
                        ' 100) and (6, 200), the type select and the amount are set for rows 1 and
                        ' 3 only.
                        Dim nowKachiShiki As Integer = 0
                        Dim nowKonyuKin As Integer = 0
                        Dim i As Integer
                        If SelectRaceFlg = 1 Then
                            '---- 最終画面にデータを入力する（値を入れて登録を繰り返す） ----
                            For i = 1 To UBound(pKaime)
                                If pKaime(i).konyuKin > 0 Then
                                    If pKaime(i).kachishiki <> nowKachiShiki Then
                                        '---- 賭式を選択する ----
                                        nowKachiShiki = pKaime(i).kachishiki
                                        ' Clears the selected attribute on every option and sets
                                        ' it on the option whose value is the type number. It then
                                        ' fires onchange so the page reacts as if the user had
                                        ' picked it, and pauses about 1.5 seconds in total before
                                        ' numbers are clicked.
                                        For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("select")
                                            If inputElement.GetAttribute("name").Equals("cmbKakesiki") Then
                                                Dim wCnt As Integer
                                                For wCnt = 0 To inputElement.GetElementsByTagName("option").Count - 1
                                                    inputElement.GetElementsByTagName("option")(wCnt).SetAttribute("selected", "")
                                                Next
                                                For wCnt = 0 To inputElement.GetElementsByTagName("option").Count - 1
                                                    If inputElement.GetElementsByTagName("option")(wCnt).GetAttribute("value").Equals(pKaime(i).kachishiki.ToString) Then
                                                        inputElement.GetElementsByTagName("option")(wCnt).SetAttribute("selected", "selected")
                                                        inputElement.RaiseEvent("onchange")
                                                        WaitTime(0.5)
                                                        WaitTime(0.5)
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        Next

                                        WaitTime(0.5)

                                    End If

                                    If pKaime(i).konyuKin <> nowKonyuKin Then
                                        '---- （１頭あたりの金額）を入れる ----
                                        For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("button")
                                            If inputElement.GetAttribute("id").Equals("UNQ_orbutton_20") Then
                                                inputElement.InvokeMember("click")
                                            End If
                                        Next
                                        For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                                            If inputElement.GetAttribute("id").Equals("pssTxtBoxPc") Then
                                                inputElement.SetAttribute("value", (pKaime(i).konyuKin / 100).ToString)
                                            End If
                                        Next
                                        For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                                            If inputElement.GetAttribute("type").Equals("button") AndAlso _
                                               inputElement.GetAttribute("value").Equals("登　録") Then
                                                inputElement.InvokeMember("click")
                                            End If
                                        Next
                                    End If
                                    ' Numbers are taken from fixed positions 1, 3 and 5 of kaime,
                                    ' so "1-2-3" clicks syabanWakuban11, syabanWakuban22 and, only
                                    ' for bet types 6 and 7, syabanWakuban33. Disabled paragraphs
                                    ' are not clicked.
                                    For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("p")
                                        If inputElement.GetAttribute("id").Equals("syabanWakuban1" & Mid(pKaime(i).kaime, 1, 1)) Then
                                            If inputElement.Enabled Then
                                                inputElement.InvokeMember("click")
                                            End If
                                        End If
                                        If inputElement.GetAttribute("id").Equals("syabanWakuban2" & Mid(pKaime(i).kaime, 3, 1)) Then
                                            If inputElement.Enabled Then
                                                inputElement.InvokeMember("click")
                                            End If
                                        End If
                                        If pKaime(i).kachishiki = 6 OrElse pKaime(i).kachishiki = 7 Then
                                            If inputElement.GetAttribute("id").Equals("syabanWakuban3" & Mid(pKaime(i).kaime, 5, 1)) Then
                                                If inputElement.Enabled Then
                                                    inputElement.InvokeMember("click")
                                                End If
                                            End If
                                        End If
                                    Next
                                    ' Each row ends by clicking every UNQ_orbutton_12 button, with
                                    ' no navigation wait before the next row is entered.
                                    For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("button")
                                        If inputElement.GetAttribute("id").Equals("UNQ_orbutton_12") Then
                                            inputElement.InvokeMember("click")
                                        End If
                                    Next
                                End If
                            Next
                            MyProg.Value += 1
                            LgTejun(MyProg.Value, "合計" & goukei.ToString("#,0") & "円")

                            ' The over-limit warning is searched for in the raw HTML after all
                            ' rows are entered, and it stops the vote before any vote button is
                            ' pressed.
                            wHtml = WebBrowser1.Document.Body.OuterHtml
                            If InStr(wHtml, "成立予定金額が購入限度額を超えています", CompareMethod.Text) <> 0 Then
                                wError = "成立予定金額が購入限度額を超えています"
                                If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                                Throw (New KeirinBetSkipException("", wError))
                            End If

                            '----  プレボタンを押す ----
                            Dim PurevoteFlg As Integer = 0
                            For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("button")
                                If inputElement.GetAttribute("innerText").Equals("投　票") Then
                                    If inputElement.Enabled = True Then
                                        inputElement.InvokeMember("click")
                                        If Not WaitAfterWebNavigation(WebBrowser1) Then
                                            wError = _MsgBusy
                                            If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                                            Throw (New KeirinBetRetryException("", wError))
                                        End If
                                        WaitTime(1)
                                        PurevoteFlg = 1
                                        Exit For
                                    End If
                                End If
                            Next
                            MyProg.Value += 1
                            LgTejun(MyProg.Value, "プレ=" & LgAri(PurevoteFlg))

                            If PurevoteFlg = 1 Then
                                '---- 「暗証番号」に値を入れる ----
                                Dim ankeySetFlg As Integer = 0
                                ' The PIN goes into every input with id kimTxtPassWord; the flag
                                ' only records that at least one existed.
                                For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                                    If inputElement.GetAttribute("id").Equals("kimTxtPassWord") Then
                                        inputElement.SetAttribute("value", pLoginInfo.an)
                                        ankeySetFlg = 1
                                    End If
                                Next

                                If ankeySetFlg = 1 Then

                                    '---- 最終の「投票」ボタンを押す ----

                                    Dim tohyobtnClickFlg As Integer = 0
                                    ' The confirmation page shows a button with the same text, so
                                    ' the same search now finds the final vote button.
                                    For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("button")
                                        If inputElement.GetAttribute("innerText").Equals("投　票") Then
                                            If inputElement.Enabled = True Then
                                                inputElement.InvokeMember("click")
                                                tohyobtnClickFlg = 1
                                                Exit For
                                            End If
                                        End If
                                    Next

                                    ' Once the final button was clicked, a timeout becomes
                                    ' KeirinBetSkipException with UKETSUKE_FUMEI instead of a
                                    ' retry, so a caller that repeats retryable failures cannot
                                    ' send the same bets twice. Without a click, the failure stays
                                    ' retryable.
                                    If WaitAfterWebNavigation(WebBrowser1) = False Then
                                        wError = _MsgBusy
                                        If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                                        If tohyobtnClickFlg = 1 Then
                                            Throw (New KeirinBetSkipException("", UKETSUKE_FUMEI))
                                        Else
                                            Throw (New KeirinBetRetryException("", wError))
                                        End If
                                    End If

                                    If tohyobtnClickFlg = 1 Then

                                        ' ── 確認の「OK」ボタンを押す。
                                        Dim okBtnClickFlg As Integer = 0
                                        Dim kakuninCnt As Integer
                                        ' okBtnClickFlg decides whether later failures carry
                                        ' SHORT_UKETSUKE_FUMEI as their short message, marking the
                                        ' outcome as unknown rather than simply skipped.
                                        For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("button")
                                            If inputElement.GetAttribute("id").Equals("kim_confirm_ok_btn") Then
                                                inputElement.InvokeMember("click")
                                                okBtnClickFlg = 1
                                                Exit For
                                            End If
                                        Next

                                        ' ── 受付完了の表示が出るまで、一定回数まで本文を読み直す。
                                        kakuninCnt = 0
                                        ' Each pass waits for navigation, pauses 2 seconds and
                                        ' rereads the HTML, leaving on the acceptance text or once
                                        ' kakuninCnt is over 5. Counting from 0, that is at most
                                        ' seven reads with six retry log lines, about 14 seconds
                                        ' of pauses plus the waits. A timeout inside the loop is
                                        ' always a skip, never a retry.
                                        Do
                                            If Not WaitAfterWebNavigation(WebBrowser1) Then
                                                wError = _MsgBusy
                                                If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                                                If okBtnClickFlg = 1 Then
                                                    Throw (New KeirinBetSkipException(SHORT_UKETSUKE_FUMEI, UKETSUKE_FUMEI))
                                                Else
                                                    Throw (New KeirinBetSkipException("", UKETSUKE_FUMEI))
                                                End If
                                            End If
                                            WaitTime(2)
                                            wHtml = WebBrowser1.Document.Body.OuterHtml
                                            If InStr(wHtml, "受付を完了しました。ご投票ありがとうございました。", CompareMethod.Text) <> 0 Then
                                                Exit Do
                                            ElseIf kakuninCnt > 5 Then
                                                Exit Do
                                            Else
                                                kakuninCnt += 1
                                                LgSaishi("投票の受付確認", kakuninCnt, "受付完了の表示がまだ出ない")
                                            End If
                                        Loop

                                        ' One acceptance text covers the whole submission, so
                                        ' every positive-amount row is marked bought together,
                                        ' while zero rows stay at 0.
                                        If InStr(wHtml, "受付を完了しました。ご投票ありがとうございました。", CompareMethod.Text) <> 0 Then
                                            ' ── 受付完了の表示が確認できた場合
                                            For i = 1 To UBound(pKaime)
                                                If pKaime(i).konyuKin > 0 Then
                                                    pKaime(i).tohyoFlg = 1
                                                End If
                                            Next
                                        ElseIf InStr(wHtml, "暗証番号に誤りがあります", CompareMethod.Text) <> 0 Then
                                            wError = "暗証番号に誤りがあります"
                                            If pAutoFlg = 0 Then
                                                LgKekka("失敗 " & wError)
                                                MessageBox.Show(wError, "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Else
                                                If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                                                Throw (New KeirinBetSkipException("", wError))
                                            End If
                                        Else
                                            ' Neither text was found after the retries. When OK
                                            ' was clicked, the message warns that the bets may
                                            ' have gone through, and unattended mode throws with
                                            ' SHORT_UKETSUKE_FUMEI only in that case.
                                            wError = "受付を完了を確認できませんでした"
                                            If okBtnClickFlg = 1 Then
                                                wError = "［投票］［OK］を押した後、受付完了の表示を確認できませんでした。" & vbCr & "買えている可能性があります。二重購入を避けるため、もう一度は送りません。KEIRIN.JP の投票履歴で確認してください。"
                                            End If
                                            If pAutoFlg = 0 Then
                                                LgKekka("失敗 " & wError)
                                                MessageBox.Show(wError, "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Else
                                                If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                                                If okBtnClickFlg = 1 Then
                                                    Throw (New KeirinBetSkipException(SHORT_UKETSUKE_FUMEI, wError))
                                                Else
                                                    Throw (New KeirinBetSkipException("", wError))
                                                End If
                                            End If
                                        End If
                                    Else
                                        wError = "投票（最終）を押せませんでした"
                                        If pAutoFlg = 0 Then
                                            LgKekka("失敗 " & wError)
                                            MessageBox.Show(wError, "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Else
                                            If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                                            Throw (New KeirinBetSkipException("", wError))
                                        End If
                                    End If
                                Else
                                    wError = "暗証番号をセットできませんでした"
                                    If pAutoFlg = 0 Then
                                        LgKekka("失敗 " & wError)
                                        MessageBox.Show(wError, "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Else
                                        If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                                        Throw (New KeirinBetSkipException("", wError))
                                    End If
                                End If
                            Else
                                wError = "投票（プレ）を押せませんでした"
                                If pAutoFlg = 0 Then
                                    LgKekka("失敗 " & wError)
                                    MessageBox.Show(wError, "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    If _LogRecordFlg = 1 Then LgKekka("見送り " & wError)
                                    Throw (New KeirinBetSkipException("", wError))
                                End If
                            End If
                        End If
                    End If
                    ' Reached both on success and on the interactive failure paths; LgTohyoSeiko
                    ' keeps an earlier failure result when no row was bought.
                    MyProg.Value += 1
                    LgTejun(MyProg.Value)
                    ' 投票処理の結果を記録する。
                    LgTohyoSeiko(pKaime)
                End Using

            End Using

        Catch ex As Exception
            ' LgShippai overwrites any "見送り" result logged just before the throw with the step and
            ' the exception type. Unattended mode rethrows with a bare Throw, keeping the
            ' exception type a caller tests for; interactive mode shows the message.
            LgShippai(ex)
            If pAutoFlg = 1 Then
                Throw
            Else
                MessageBox.Show(ex.Message, "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Finally
            ' ── 買えた点数を数えて、結果を表示する。
            Dim TohyoSu As Integer = 0
            Dim KimeSu As Integer = 0
            Dim TohyoCnt As Integer
            For TohyoCnt = 1 To UBound(pKaime)
                If pKaime(TohyoCnt).tohyoFlg = 1 Then
                    TohyoSu = TohyoSu + 1
                End If
                If pKaime(TohyoCnt).konyuKin > 0 Then
                    KimeSu = KimeSu + 1
                End If
            Next
            If TohyoSu = 0 Then
                If pAutoFlg = 0 Then
                    MessageBox.Show("車券購入ができませんでした。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            ElseIf TohyoSu = KimeSu Then
                If pAutoFlg = 0 Then
                    MessageBox.Show("車券購入が完了しました。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                If pAutoFlg = 0 Then
                    MessageBox.Show(TohyoSu.ToString & "件/" & KimeSu & "件の車券は購入しました。" & vbCr & "それ以降の車券購入を中止しました", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
            ' LgOwari writes the end line and clears the mask list and the app ID.
            If _LogRecordFlg = 1 Then LgOwari()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the login page in pWebBrowser, fills in the ID and password, submits, and checks the
    ''' result for a known rejection phrase. Missing credentials or a rejection throw
    ''' KeirinBetSkipException; timeouts and a browser error page throw KeirinBetRetryException.
    ''' When no rejection phrase is found, the login is taken as successful without looking for any
    ''' positive sign.
    ''' </summary>
    Public Sub LoginCom(ByVal pAppTitle As String, ByVal pAppID As String, ByVal pLoginInfo As KeirinBet.LoginInfoStruct, ByRef pWebBrowser As ExWebBrowser)
        Dim LogCom As New Kcommon.LogCom(pAppID)
        Try
            Dim HtmlSource As String
            Dim wErrMsg As String = ""
            ' Whitespace-only values count as unset. These direct LogFileWrite lines bypass Lg,
            ' and their texts contain no credential values.
            If Trim(pLoginInfo.id) = "" Then
                wErrMsg = "ログイン情報（インターネット投票認証ID）が未設定です。" + vbCr + _
                "投票ログイン情報設定画面で、設定を行ってください。"
                If _LogRecordFlg = 1 Then LogCom.LogFileWrite("LoginCom:" & wErrMsg)
                Throw (New KeirinBetSkipException("Ｅパス", wErrMsg))
            End If
            If Trim(pLoginInfo.pwd) = "" Then
                wErrMsg = "ログイン情報（インターネット投票パスワード）が未設定です。" + vbCr + _
                "投票ログイン情報設定画面で、設定を行ってください。"
                If _LogRecordFlg = 1 Then LogCom.LogFileWrite("LoginCom:" & wErrMsg)
                Throw (New KeirinBetSkipException("Ｅパス", wErrMsg))
            End If
            If Trim(pLoginInfo.an) = "" Then
                wErrMsg = "ログイン情報（電話投票暗証番号）が未設定です。" + vbCr + _
                "投票ログイン情報設定画面で、設定を行ってください。"
                If _LogRecordFlg = 1 Then LogCom.LogFileWrite("LoginCom:" & wErrMsg)
                Throw (New KeirinBetSkipException("Ｅパス", wErrMsg))
            End If

            ' ログインページ URL。
            Dim url As String = "https://keirin.jp/pc/login"

            ' The request body is the empty string encoded with the given code page, sent with a
            ' form content-type header into the same frame.
            Dim PostData As Byte()
            Dim u8iso As System.Text.Encoding = System.Text.Encoding.GetEncoding(51932)
            PostData = u8iso.GetBytes("")
            pWebBrowser.Navigate(url, "_self", PostData, "Content-type: application/x-www-form-urlencoded" & Chr(10) & Chr(13))
            If Not WaitAfterWebNavigation(pWebBrowser) Then
                Throw (New KeirinBetRetryException("", _MsgBusy))
            End If


            ' OuterText gives only the visible text, which is what the browser's own error pages
            ' are matched against.
            HtmlSource = pWebBrowser.Document.Body.OuterText
            If InStr(1, HtmlSource, "ページを表示できません") <> 0 OrElse _
               InStr(1, HtmlSource, "取り消されたアクション") <> 0 Then
                wErrMsg = "サーバー接続エラー" + vbCr + _
                "インターネット接続をお確かめください。"
                If _LogRecordFlg = 1 Then LogCom.LogFileWrite("LoginCom:" & wErrMsg)
                Throw (New KeirinBetRetryException("", wErrMsg))
            End If

            Dim LoginIDSetFlg As Integer = 0
            Dim LoginPassSetFlg As Integer = 0
            Dim i As Integer
            ' Inputs are matched by name, and both must be found before the submit button is
            ' clicked.
            For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                Dim wName As String = inputElement.GetAttribute("name")
                Select Case wName
                    Case "txtnetVotingAutId"
                        inputElement.SetAttribute("value", pLoginInfo.id)
                        LoginIDSetFlg = 1
                    Case "txtnetVotingPass"
                        inputElement.SetAttribute("value", pLoginInfo.pwd)
                        LoginPassSetFlg = 1
                End Select
            Next
            ' Only whether each field was found is logged, never its value.
            Lg("ログイン ID欄=" & LgAri(LoginIDSetFlg) & " パスワード欄=" & LgAri(LoginPassSetFlg))
            If LoginIDSetFlg = 1 AndAlso LoginPassSetFlg = 1 Then
                For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                    If inputElement.GetAttribute("type").Equals("submit") AndAlso _
                        inputElement.GetAttribute("name").Equals("btnlogin") Then
                        If inputElement.Enabled = True Then
                            inputElement.InvokeMember("click")
                            Exit For
                        End If
                    End If
                Next

            End If
            ' The wait runs whether or not submit was clicked. Without a click, the page is
            ' already complete, so the wait returns after its initial half-second pause and the
            ' error scan runs on the login page.
            If Not WaitAfterWebNavigation(pWebBrowser) Then
                Throw (New KeirinBetRetryException("", _MsgBusy))
            End If

            HtmlSource = pWebBrowser.Document.Body.OuterText
            ' Checks rows 1 and 2 of TohyoError; the first phrase present becomes the exception
            ' message.
            For i = 1 To UBound(TohyoError)
                If InStr(1, HtmlSource, TohyoError(i, 1)) <> 0 Then
                    wErrMsg = TohyoError(i, 1)
                    If _LogRecordFlg = 1 Then LogCom.LogFileWrite("LoginCom:" & wErrMsg)
                    Throw (New KeirinBetSkipException("ログイン", wErrMsg))
                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Deposits pNyukinGaku yen through the page steps of LG_TEJUN_NYUKIN after login. Its Catch
    ''' never rethrows, so every failure ends as a message box and a log result. UpdateCom always
    ''' runs afterwards in Finally.
    ''' </summary>
    Public Sub NyukinShori(ByVal pAppTitle As String, ByVal pAppID As String, ByVal pLoginInfo As KeirinBet.LoginInfoStruct, ByVal pNyukinGaku As Integer, ByVal pNyukinMailFlg As String, ByVal pMsgFlg As String, ByRef pOrnerForm As Form, ByVal pDebug As Integer)
        Dim LogCom As New Kcommon.LogCom(pAppID)
        ' Logged before the Try, so the start line exists for every path that the Finally closes
        ' with LgOwari.
        If _LogRecordFlg = 1 Then LgKaishi(pAppID, "入金", pLoginInfo, 1, "入金額" & pNyukinGaku.ToString("#,0") & "円 メール通知=" & pNyukinMailFlg)
        Try
            '----　順を追って入金処理を行う ----
            Using form As New System.Windows.Forms.Form()
                form.StartPosition = FormStartPosition.CenterScreen
                form.ShowIcon = False
                form.ControlBox = False
                form.MinimizeBox = False
                form.MaximizeBox = False
                If pDebug = 1 Then
                    form.FormBorderStyle = FormBorderStyle.Sizable
                Else
                    form.FormBorderStyle = FormBorderStyle.None
                End If
                form.ShowInTaskbar = False
                form.BackgroundImageLayout = ImageLayout.None
                If pDebug = 1 Then
                    form.Text = _DebugTitle
                    form.Height = DEBUG_HEIGHT_FORM
                    form.Width = DEBUG_WIDTH_FORM
                    form.BackgroundImage = Nothing
                Else
                    Select Case _CompanyKey
                        Case "1"
                            form.Height = HEIGHT_FORM1
                            form.Width = WIDTH_FORM1
                            form.BackgroundImage = My.Resources.NyukinShori1
                        Case "2"
                            form.Height = HEIGHT_FORM2
                            form.Width = WIDTH_FORM2
                            form.BackgroundImage = My.Resources.NyukinShori2
                        Case Else
                            form.Height = HEIGHT_FORM1
                            form.Width = WIDTH_FORM1
                            form.BackgroundImage = My.Resources.NyukinShori1
                    End Select
                End If
                If pDebug = 1 Then
                    form.Show(pOrnerForm)
                Else
                    ShoriChuKawari.Dasu(form, pOrnerForm)
                End If

                Using MyProg As New System.Windows.Forms.ProgressBar()
                    form.Controls.Add(MyProg)
                    MyProg.Top = TOP_PROGRESSBAR
                    MyProg.Left = LEFT_PROGRESSBAR
                    MyProg.Width = WIDTH_PROGRESSBAR
                    MyProg.Height = HEIGHT_PROGRESSBAR
                    '---- WebBrowserの作成 ----
                    WebBrowser1 = New ExWebBrowser
                    WebBrowser1.Navigate("")
                    form.Controls.Add(WebBrowser1)
                    If pDebug = 1 Then
                        WebBrowser1.Top = 0
                        WebBrowser1.Left = 0
                        WebBrowser1.Dock = DockStyle.Fill
                        WebBrowser1.Visible = True
                    Else
                        WebBrowser1.Top = form.Height + 100
                        WebBrowser1.Left = form.Width + 100
                        WebBrowser1.Dock = DockStyle.None
                        WebBrowser1.Visible = True
                    End If
                    WebBrowser1.ScriptErrorsSuppressed = True
                    WebBrowser1.RegisterAsBrowser = False
                    If pDebug = 1 Then
                        MyProg.Visible = False
                    Else
                        MyProg.Visible = True
                    End If
                    ' Seven increments from 1 reach Maximum 8 on the path that finishes the Using
                    ' block, and the logged step numbers match LG_TEJUN_NYUKIN.
                    MyProg.Maximum = 8
                    MyProg.Value = 1
                    MyProg.Refresh()

                    LoginCom(pAppTitle, pAppID, pLoginInfo, WebBrowser1)
                    MyProg.Value += 1
                    LgTejun(MyProg.Value)
                    MyProg.Refresh()

                    '----１　入金ボタンを押下
                    For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("button")
                        If inputElement.GetAttribute("innerText").Equals("入　金") Then
                            If inputElement.Enabled = True Then
                                inputElement.InvokeMember("click")
                                Exit For
                            End If
                        End If
                    Next
                    If Not WaitAfterWebNavigation(WebBrowser1) Then
                        Throw (New KeirinBetRetryException("", _MsgBusy))
                    End If
                    MyProg.Value += 1
                    LgTejun(MyProg.Value)
                    MyProg.Refresh()

                    '----２　入金額のテキストボックスに書き込み
                    Dim NyukinGakuSetFlg As Integer = 0
                    For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                        Dim wName As String = inputElement.GetAttribute("name")
                        Select Case wName
                            Case "UNQ_orexpandText_12"
                                ' The amount is entered in units of 100 yen: 5000 becomes "50".
                                ' Because "/" is floating division, 1050 would become "10.5".
                                inputElement.SetAttribute("value", CStr(pNyukinGaku / 100))
                                NyukinGakuSetFlg = 1
                        End Select
                    Next
                    '----３　メール通知をクリック
                    Dim MailTsuchiSetFlg As Integer = 0
                    For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                        Dim wID As String = inputElement.GetAttribute("id")
                        Select Case wID
                            ' The radio id is "UNQ_radio_14:" followed by pNyukinMailFlg, so the
                            ' flag must be the suffix the page uses; for example, "1" would click
                            ' UNQ_radio_14:1.
                            Case "UNQ_radio_14:" & pNyukinMailFlg
                                inputElement.InvokeMember("click")
                                MailTsuchiSetFlg = 1
                        End Select
                    Next
                    MyProg.Value += 1
                    LgTejun(MyProg.Value, "入金額の欄=" & LgAri(NyukinGakuSetFlg) & " メール=" & LgAri(MailTsuchiSetFlg))
                    MyProg.Refresh()

                    '----４　次へボタン押下、画面待機
                    If NyukinGakuSetFlg = 1 AndAlso MailTsuchiSetFlg = 1 Then
                        For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                            If inputElement.GetAttribute("name").Equals("UNQ_orbutton_36") Then
                                If inputElement.Enabled = True Then
                                    inputElement.InvokeMember("click")
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    If Not WaitAfterWebNavigation(WebBrowser1) Then
                        Throw (New KeirinBetRetryException("", _MsgBusy))
                    End If
                    MyProg.Value += 1
                    LgTejun(MyProg.Value)
                    MyProg.Refresh()

                    '----５　暗証番号書き込み
                    Dim AnkeySetFlg As Integer = 0
                    For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                        Dim wName As String = inputElement.GetAttribute("name")
                        Select Case wName
                            Case "UNQ_pfInputText_14"
                                inputElement.SetAttribute("value", pLoginInfo.an)
                                AnkeySetFlg = 1
                        End Select
                    Next
                    MyProg.Value += 1
                    LgTejun(MyProg.Value, "暗証番号の欄=" & LgAri(AnkeySetFlg))
                    MyProg.Refresh()

                    '----６　確認表示へ
                    Dim KakuninHonbanSetFlg As Integer = 0
                    ' The confirm button is pressed only after the PIN field was filled, and
                    ' KakuninHonbanSetFlg then decides whether the result page is inspected.
                    If AnkeySetFlg = 1 Then
                        For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                            If inputElement.GetAttribute("name").Equals("UNQ_orbutton_18") Then
                                If inputElement.Enabled = True Then
                                    inputElement.InvokeMember("click")
                                    KakuninHonbanSetFlg = 1
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    If Not WaitAfterWebNavigation(WebBrowser1) Then
                        Throw (New KeirinBetRetryException("", _MsgBusy))
                    End If
                    MyProg.Value += 1
                    LgTejun(MyProg.Value, "入金ボタン=" & LgAri(KakuninHonbanSetFlg))
                    MyProg.Refresh()

                    '----７　入金確認本番
                    If KakuninHonbanSetFlg = 1 Then
                        ' The acceptance sentence means success. Otherwise, a known rejection
                        ' phrase is thrown as a skip, and if neither is found, "不明" is logged
                        ' without telling the user.
                        Dim NyukinString1 = WebBrowser1.Document.Body.OuterText
                        If InStr(NyukinString1, " 以下の内容で入金指示を受け付けました", CompareMethod.Text) <> 0 Then
                            LgKekka("成功 入金指示を受け付けました")
                        Else
                            Dim i As Integer
                            For i = 1 To UBound(TohyoError)
                                If InStr(1, NyukinString1, TohyoError(i, 1)) <> 0 Then
                                    Dim wErrMsg As String = TohyoError(i, 1)
                                    If _LogRecordFlg = 1 Then LgKekka("失敗 " & wErrMsg)
                                    Throw (New KeirinBetSkipException("入金", wErrMsg))
                                End If
                            Next
                            LgKekka("不明 受付の文言も誤りの文言も見つからない")
                        End If
                    End If
                    MyProg.Value += 1
                    LgTejun(MyProg.Value)
                    ' Records the failure result when the confirm button was never pressed, so the
                    ' end line does not say "不明".
                    If KakuninHonbanSetFlg <> 1 Then LgKekka("失敗 入金ボタンを押せなかった")
                    MyProg.Refresh()
                    ' Leaves the site page before the form and browser are disposed.
                    WebBrowser1.Navigate("")

                End Using

            End Using

        Catch ex As Exception
            ' Exceptions end here as a message box, so callers never see them.
            If _LogRecordFlg = 1 Then LgShippai(ex)
            MessageBox.Show(ex.Message, "例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' 入金後に購入限度額を更新する。
            Lg("後処理 購入限度額の更新")
            ' Runs even after a failure and logs in again with a fresh hidden browser. Its own
            ' failures are swallowed, so LgOwari below still runs.
            UpdateCom(pAppTitle, pAppID, pLoginInfo)
            If _LogRecordFlg = 1 Then LgOwari()
        End Try
    End Sub

    ''' <summary>
    ''' Requests settlement through the steps of LG_TEJUN_SEISAN. UpdateCom runs before the steps
    ''' rather than after them. Success and failure to press the confirm button are both reported in
    ''' message boxes, and exceptions are caught and shown, never rethrown.
    ''' </summary>
    Public Sub SeisanShori(ByVal pAppTitle As String, ByVal pAppID As String, ByVal pLoginInfo As KeirinBet.LoginInfoStruct, ByVal pMailFlg As String, ByRef pOrnerForm As Form, ByVal pDebug As Integer)
        UpdateCom(pAppTitle, pAppID, pLoginInfo)
        Dim LogCom As New Kcommon.LogCom(pAppID)
        If _LogRecordFlg = 1 Then LgKaishi(pAppID, "精算", pLoginInfo, 1, "精算 メール通知=" & pMailFlg)
        Try
            '----　順を追って精算処理を行う ----
            Using form As New System.Windows.Forms.Form()
                form.StartPosition = FormStartPosition.CenterScreen
                form.ShowIcon = False
                form.ControlBox = False
                form.MinimizeBox = False
                form.MaximizeBox = False
                If pDebug = 1 Then
                    form.FormBorderStyle = FormBorderStyle.Sizable
                Else
                    form.FormBorderStyle = FormBorderStyle.None
                End If
                form.ShowInTaskbar = False
                form.BackgroundImageLayout = ImageLayout.None
                If pDebug = 1 Then
                    form.Text = _DebugTitle
                    form.Height = DEBUG_HEIGHT_FORM
                    form.Width = DEBUG_WIDTH_FORM
                    form.BackgroundImage = Nothing

                Else
                    Select Case _CompanyKey
                        Case "1"
                            form.Height = HEIGHT_FORM1
                            form.Width = WIDTH_FORM1
                            form.BackgroundImage = My.Resources.SeisanShori1
                        Case "2"
                            form.Height = HEIGHT_FORM2
                            form.Width = WIDTH_FORM2
                            form.BackgroundImage = My.Resources.SeisanShori2
                        Case Else
                            form.Height = HEIGHT_FORM1
                            form.Width = WIDTH_FORM1
                            form.BackgroundImage = My.Resources.SeisanShori1
                    End Select
                End If
                If pDebug = 1 Then
                    form.Show(pOrnerForm)
                Else
                    ShoriChuKawari.Dasu(form, pOrnerForm)
                End If


                Using MyProg As New System.Windows.Forms.ProgressBar()
                    form.Controls.Add(MyProg)
                    MyProg.Top = TOP_PROGRESSBAR
                    MyProg.Left = LEFT_PROGRESSBAR
                    MyProg.Width = WIDTH_PROGRESSBAR
                    MyProg.Height = HEIGHT_PROGRESSBAR

                    '---- WebBrowserの作成 ----
                    WebBrowser1 = New ExWebBrowser
                    WebBrowser1.Navigate("")
                    form.Controls.Add(WebBrowser1)

                    If pDebug = 1 Then
                        WebBrowser1.Top = 0
                        WebBrowser1.Left = 0
                        WebBrowser1.Dock = DockStyle.Fill
                        WebBrowser1.Visible = True
                    Else
                        WebBrowser1.Top = form.Height + 100
                        WebBrowser1.Left = form.Width + 100
                        WebBrowser1.Dock = DockStyle.None
                        WebBrowser1.Visible = True
                    End If
                    WebBrowser1.ScriptErrorsSuppressed = True
                    WebBrowser1.RegisterAsBrowser = False

                    If pDebug = 1 Then
                        MyProg.Visible = False
                    Else
                        MyProg.Visible = True
                    End If

                    MyProg.Maximum = 8
                    MyProg.Value = 1
                    MyProg.Refresh()

                    LoginCom(pAppTitle, pAppID, pLoginInfo, WebBrowser1)
                    MyProg.Value += 1
                    LgTejun(MyProg.Value)
                    MyProg.Refresh()

                    '----１　精算ボタンを押下
                    For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("button")
                        If inputElement.GetAttribute("innerText").Equals("精　算") Then
                            If inputElement.Enabled = True Then
                                inputElement.InvokeMember("click")
                                Exit For
                            End If
                        End If
                    Next
                    If Not WaitAfterWebNavigation(WebBrowser1) Then
                        Throw (New KeirinBetRetryException("", _MsgBusy))
                    End If
                    MyProg.Value += 1
                    LgTejun(MyProg.Value)
                    MyProg.Refresh()

                    '----２　メール通知をクリック
                    Dim MailTsuchiSetFlg As Integer = 0
                    For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                        Dim wID As String = inputElement.GetAttribute("id")
                        Select Case wID
                            ' Same radio id scheme as the deposit page, with pMailFlg as the
                            ' suffix.
                            Case "UNQ_radio_14:" & pMailFlg
                                inputElement.InvokeMember("click")
                                MailTsuchiSetFlg = 1
                        End Select
                    Next
                    MyProg.Value += 1
                    LgTejun(MyProg.Value, "メール=" & LgAri(MailTsuchiSetFlg))
                    MyProg.Refresh()
                    '----４　次へボタン押下（画面待機）
                    If MailTsuchiSetFlg = 1 Then
                        For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                            If inputElement.GetAttribute("name").Equals("UNQ_orbutton_36") Then
                                If inputElement.Enabled = True Then
                                    inputElement.InvokeMember("click")
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    If Not WaitAfterWebNavigation(WebBrowser1) Then
                        Throw (New KeirinBetRetryException("", _MsgBusy))
                    End If
                    MyProg.Value += 1
                    LgTejun(MyProg.Value)
                    MyProg.Refresh()

                    '----５　暗証番号書き込み
                    Dim AnkeySetFlg As Integer = 0
                    For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                        Dim wName As String = inputElement.GetAttribute("name")
                        Select Case wName
                            ' The PIN field here is named UNQ_orexpandText_11, not the deposit
                            ' page's UNQ_pfInputText_14, so the two flows cannot share this step.
                            Case "UNQ_orexpandText_11"
                                inputElement.SetAttribute("value", pLoginInfo.an)
                                AnkeySetFlg = 1
                        End Select
                    Next
                    MyProg.Value += 1
                    LgTejun(MyProg.Value, "暗証番号の欄=" & LgAri(AnkeySetFlg))
                    MyProg.Refresh()

                    '----６　確認表示へ
                    Dim KakuninHonbanSetFlg As Integer = 0
                    If AnkeySetFlg = 1 Then
                        For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                            If inputElement.GetAttribute("name").Equals("UNQ_orbutton_18") Then
                                If inputElement.Enabled = True Then
                                    inputElement.InvokeMember("click")
                                    KakuninHonbanSetFlg = 1
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    If Not WaitAfterWebNavigation(WebBrowser1) Then
                        Throw (New KeirinBetRetryException("", _MsgBusy))
                    End If
                    MyProg.Value += 1
                    LgTejun(MyProg.Value, "精算ボタン=" & LgAri(KakuninHonbanSetFlg))
                    MyProg.Refresh()

                    '----７　精算確認本番
                    If KakuninHonbanSetFlg = 1 Then
                        Dim SeisanString = WebBrowser1.Document.Body.OuterText
                        ' Only the acceptance sentence produces the success box. A known rejection
                        ' phrase is thrown and shown by the Catch, and neither found logs "不明"
                        ' with no box.
                        If InStr(SeisanString, "以下の内容で精算指示を受け付けました", CompareMethod.Text) <> 0 Then
                            LgKekka("成功 精算指示を受け付けました")
                            MessageBox.Show("精算指示を受け付けました", pAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Else
                            Dim i As Integer
                            For i = 1 To UBound(TohyoError)
                                If InStr(1, SeisanString, TohyoError(i, 1)) <> 0 Then
                                    Dim wErrMsg As String = TohyoError(i, 1)
                                    If _LogRecordFlg = 1 Then LgKekka("失敗 " & wErrMsg)
                                    Throw (New KeirinBetSkipException("精算", wErrMsg))
                                End If
                            Next
                            LgKekka("不明 受付の文言も誤りの文言も見つからない")
                        End If
                    Else
                        LgKekka("失敗 精算ボタンを押せなかった")
                        MessageBox.Show("精算できませんでした。", pAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    MyProg.Value += 1
                    LgTejun(MyProg.Value)
                    MyProg.Refresh()
                    ' Leaves the site page before the form and browser are disposed.
                    WebBrowser1.Navigate("")

                End Using

            End Using

        Catch ex As Exception
            If _LogRecordFlg = 1 Then LgShippai(ex)
            MessageBox.Show(ex.Message, "例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If _LogRecordFlg = 1 Then LgOwari()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the purchase limit and the available bet count from the deposit page after login. The
    ''' result is assigned zeros first, so any exception or failed match returns 0 and 0; errors are
    ''' shown in message boxes and never rethrown.
    ''' </summary>
    Public Function ZandakaShori(ByVal pAppTitle As String, ByVal pAppID As String, ByVal pLoginInfo As KeirinBet.LoginInfoStruct, ByRef pOrnerForm As Form, ByVal pDebug As Integer) As KeirinBet.ZandakaInfoStruct
        UpdateCom(pAppTitle, pAppID, pLoginInfo)
        Dim LogCom As New Kcommon.LogCom(pAppID)
        If _LogRecordFlg = 1 Then LgKaishi(pAppID, "照会", pLoginInfo, 1, "残高照会")
        Dim wZanInfo As ZandakaInfoStruct
        wZanInfo.konyuGendoKin = 0
        wZanInfo.konyuKanoBetSu = 0
        ZandakaShori = wZanInfo

        Try
            '----　順を追って残高照会処理を行う ----
            Using form As New System.Windows.Forms.Form()
                form.StartPosition = FormStartPosition.CenterScreen
                form.ShowIcon = False
                form.ControlBox = False
                form.MinimizeBox = False
                form.MaximizeBox = False
                If pDebug = 1 Then
                    form.FormBorderStyle = FormBorderStyle.Sizable
                Else
                    form.FormBorderStyle = FormBorderStyle.None
                End If
                form.ShowInTaskbar = False
                form.BackgroundImageLayout = ImageLayout.None
                If pDebug = 1 Then
                    form.Text = _DebugTitle
                    form.Height = DEBUG_HEIGHT_FORM
                    form.Width = DEBUG_WIDTH_FORM
                    form.BackgroundImage = Nothing

                Else
                    Select Case _CompanyKey
                        Case "1"
                            form.Height = HEIGHT_FORM1
                            form.Width = WIDTH_FORM1
                            form.BackgroundImage = My.Resources.ZandakaShori1
                        Case "2"
                            form.Height = HEIGHT_FORM2
                            form.Width = WIDTH_FORM2
                            form.BackgroundImage = My.Resources.ZandakaShori2
                        Case Else
                            form.Height = HEIGHT_FORM1
                            form.Width = WIDTH_FORM1
                            form.BackgroundImage = My.Resources.ZandakaShori1
                    End Select
                End If

                If pDebug = 1 Then
                    form.Show(pOrnerForm)
                Else
                    ShoriChuKawari.Dasu(form, pOrnerForm)
                End If

                Using MyProg As New System.Windows.Forms.ProgressBar()
                    form.Controls.Add(MyProg)
                    MyProg.Top = TOP_PROGRESSBAR
                    MyProg.Left = LEFT_PROGRESSBAR
                    MyProg.Width = WIDTH_PROGRESSBAR
                    MyProg.Height = HEIGHT_PROGRESSBAR

                    '---- WebBrowserの作成 ----
                    WebBrowser1 = New ExWebBrowser
                    WebBrowser1.Navigate("")
                    form.Controls.Add(WebBrowser1)
                    If pDebug = 1 Then
                        WebBrowser1.Top = 0
                        WebBrowser1.Left = 0
                        WebBrowser1.Dock = DockStyle.Fill
                        WebBrowser1.Visible = True
                    Else
                        WebBrowser1.Top = form.Height + 100
                        WebBrowser1.Left = form.Width + 100
                        WebBrowser1.Dock = DockStyle.None
                        WebBrowser1.Visible = True
                    End If
                    WebBrowser1.ScriptErrorsSuppressed = True
                    WebBrowser1.RegisterAsBrowser = False

                    If pDebug = 1 Then
                        MyProg.Visible = False
                    Else
                        MyProg.Visible = True
                    End If
                    ' Three increments from 1 reach Maximum 4, matching the five entries of
                    ' LG_TEJUN_ZANDAKA.
                    MyProg.Maximum = 4
                    MyProg.Value = 1
                    MyProg.Refresh()

                    LoginCom(pAppTitle, pAppID, pLoginInfo, WebBrowser1)
                    MyProg.Value += 1
                    LgTejun(MyProg.Value)
                    MyProg.Refresh()

                    '---- 入金ボタンの押下 ----
                    For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("button")
                        If inputElement.GetAttribute("innerText").Equals("入　金") Then
                            If inputElement.Enabled = True Then
                                inputElement.InvokeMember("click")
                                Exit For
                            End If
                        End If
                    Next
                    If Not WaitAfterWebNavigation(WebBrowser1) Then
                        Throw (New KeirinBetRetryException("", _MsgBusy))
                    End If
                    MyProg.Value += 1
                    LgTejun(MyProg.Value)
                    MyProg.Refresh()

                    Dim wHtml As String
                    ' Flattened for the same reason as in TohyoShori: the pattern does not use
                    ' RegexOptions.Singleline.
                    wHtml = WebBrowser1.Document.Body.OuterHtml.Replace(vbCr, "").Replace(vbLf, "").Replace(vbTab, "")

                    Dim wpat As String
                    ' The bet count in UNQ_orlabel_4 must come before the amount in UNQ_orlabel_5.
                    ' The amount cell ends in "&nbsp;円", and the match fails if this order or
                    ' markup changes.
                    wpat = "<td.*?><span id=\x22UNQ_orlabel_4\x22>(?<konyuKanoBetSu>.*?)</span></td>"
                    wpat += ".*?<td.*?><span id=\x22UNQ_orlabel_5\x22>(?<konyuGendoKin>.*?)</span>&nbsp;円</td>"
                    Dim wRegex As New Regex(wpat, RegexOptions.IgnoreCase)
                    Dim wMatch As Match = wRegex.Match(wHtml)
                    ' Both values come from one match, so they are set together or not at all.
                    If wMatch.Success Then
                        wZanInfo.konyuGendoKin = TypeChangeCom.str2Int(wMatch.Groups("konyuGendoKin").Value)
                        wZanInfo.konyuKanoBetSu = TypeChangeCom.str2Int(wMatch.Groups("konyuKanoBetSu").Value)
                        LgZandaka(wZanInfo)
                    Else
                        LgKekka("失敗 残高を読み取れなかった（画面の形が違う）")
                        MessageBox.Show(pOrnerForm, "残高照会ができませんでした", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        wZanInfo.konyuGendoKin = 0
                        wZanInfo.konyuKanoBetSu = 0
                    End If
                    MyProg.Value += 1
                    LgTejun(MyProg.Value)
                    MyProg.Refresh()
                    WebBrowser1.Navigate("")

                    ' Reached only after the read; an exception skips it, and the function then
                    ' returns the zeros assigned at the start.
                    ZandakaShori = wZanInfo
                End Using

            End Using

        Catch ex As Exception
            If _LogRecordFlg = 1 Then LgShippai(ex)
            MessageBox.Show(ex.Message, "例外発生", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If _LogRecordFlg = 1 Then LgOwari()
        End Try
    End Function

    ''' <summary>
    ''' Opens a maximized, sizable window with a visible browser and logs in, leaving the window
    ''' open for the user. The form is not in a Using block and is not disposed here, so it remains
    ''' after return. No run log is written, and errors only show a message box.
    ''' </summary>
    Public Sub WebLogin(ByVal pAppTitle As String, ByVal pAppID As String, ByVal pLoginInfo As KeirinBet.LoginInfoStruct)
        Try
            '---- 全画面の表示 ----
            Dim form As New System.Windows.Forms.Form()
            form.StartPosition = FormStartPosition.CenterScreen
            form.ShowIcon = False
            form.MinimizeBox = False
            form.FormBorderStyle = FormBorderStyle.Sizable
            form.ControlBox = True
            form.MaximizeBox = True
            form.WindowState = FormWindowState.Maximized
            form.Text = _DebugTitle
            form.Height = DEBUG_HEIGHT_FORM
            form.Width = DEBUG_WIDTH_FORM
            form.BackgroundImage = Nothing
            form.Show()

            '---- WebBrowserの作成 ----
            WebBrowser1 = New ExWebBrowser
            WebBrowser1.Navigate("")
            form.Controls.Add(WebBrowser1)
            WebBrowser1.Top = 0
            WebBrowser1.Left = 0
            WebBrowser1.Dock = DockStyle.Fill
            WebBrowser1.Visible = True
            WebBrowser1.ScriptErrorsSuppressed = True
            WebBrowser1.RegisterAsBrowser = False

            Dim KeirinInfoCom As New KeirinInfo
            LoginCom(pAppTitle, pAppID, pLoginInfo, WebBrowser1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Pumps messages for half a second so a navigation started by the last click can begin before
    ''' ReadyState is tested. It then polls every 50 ms until the browser is neither busy nor short
    ''' of Complete. It returns False once DateDiff reports more than _TimeBusyWait whole seconds,
    ''' and True otherwise, including when no navigation happened.
    ''' </summary>
    Private Function WaitAfterWebNavigation(ByRef pWebBrowser As ExWebBrowser) As Boolean
        Dim result As Boolean

        result = True
        Try
            WaitTime(0.5)
            Dim startButtonClickTime As DateTime = Now
            Do While pWebBrowser.IsBusy = True Or Not (pWebBrowser.ReadyState = WebBrowserReadyState.Complete)
                If DateDiff(DateInterval.Second, startButtonClickTime, Now) > _TimeBusyWait Then
                    result = False
                    Exit Do
                End If
                WaitTimeAfterWebNavigateDoevents()
            Loop
        Catch ex As Exception
            Throw
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Waits on the calling thread for pTime seconds, pumping messages every 100 ms so the forms
    ''' stay painted and page scripts run. The end check follows each sleep, so 0.5 seconds takes
    ''' about five or six cycles. Other queued UI events, including user clicks, can run inside the
    ''' wait.
    ''' </summary>
    Private Sub WaitTime(ByVal pTime As Double)
        Dim EndTime As DateTime = Now.AddSeconds(pTime)
        Do While True
            Application.DoEvents()
            Thread.Sleep(100)
            If EndTime < Now Then
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>
    ''' One message pump plus 50 ms, the polling step of WaitAfterWebNavigation.
    ''' </summary>
    Private Sub WaitTimeAfterWebNavigateDoevents()
        Application.DoEvents()
        Thread.Sleep(50)
    End Sub

#Region "情報更新"

    ''' <summary>
    ''' Logs into a new browser on a zero-sized, borderless, black form, opens the deposit page,
    ''' presses UNQ_orbutton_2 and then navigates to a blank page. The empty Catch discards every
    ''' exception, including login and timeout failures, so callers continue whatever happens. It
    ''' replaces WebBrowser1, so it must not run while another routine is still using that field.
    ''' </summary>
    Public Sub UpdateCom(ByVal pAppTitle As String, ByVal pAppID As String, ByVal pLoginInfo As KeirinBet.LoginInfoStruct)
        '---- 購入限度額の更新用に、見えないフォームを開く ----
        Try
            Using form As New System.Windows.Forms.Form()
                form.StartPosition = FormStartPosition.CenterScreen
                form.ShowIcon = False
                form.ControlBox = False
                form.MinimizeBox = False
                form.MaximizeBox = False
                form.FormBorderStyle = FormBorderStyle.None
                form.ShowInTaskbar = False
                form.BackgroundImageLayout = ImageLayout.None
                form.BackColor = Color.Black

                form.Height = 0
                form.Width = 0
                form.Show()


                '---- WebBrowserの作成 ----
                WebBrowser1 = New ExWebBrowser
                WebBrowser1.Navigate("")
                form.Controls.Add(WebBrowser1)

                ' Placed at 1000,1000 on a 0x0 form, so nothing of the page is seen.
                WebBrowser1.Top = 1000
                WebBrowser1.Left = 1000
                WebBrowser1.Dock = DockStyle.None
                WebBrowser1.Visible = True

                WebBrowser1.ScriptErrorsSuppressed = True
                WebBrowser1.RegisterAsBrowser = False

                '---- ログイン ----
                LoginCom(pAppTitle, pAppID, pLoginInfo, WebBrowser1)

                '----　入金画面を開く ----
                For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("button")
                    If inputElement.GetAttribute("innerText").Equals("入　金") Then
                        If inputElement.Enabled = True Then
                            inputElement.InvokeMember("click")
                            Exit For
                        End If
                    End If
                Next
                If Not WaitAfterWebNavigation(WebBrowser1) Then
                    Throw (New KeirinBetRetryException("", _MsgBusy))
                End If

                '---- 入金画面のボタンを押す ----
                For Each inputElement As HtmlElement In WebBrowser1.Document.Body.GetElementsByTagName("input")
                    If inputElement.GetAttribute("name").Equals("UNQ_orbutton_2") Then
                        If inputElement.Enabled = True Then
                            inputElement.InvokeMember("click")
                            Exit For
                        End If
                    End If
                Next
                WebBrowser1.Navigate("")
            End Using
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "ログ記録"
    ' ============================================================
    '   ログ記録
    ' ------------------------------------------------------------
    '   処理の流れを Kcommon.LogCom に１行ずつ書く。
    '     - １行 1文を守る（改行は出さない）
    '     - ID・パスワード・暗証番号は LgKakusu() を通して **** に伏せる
    '     - 記録の失敗では例外を出さない
    ' ------------------------------------------------------------


    ''' <summary>
    '''     処理の開始を記録する。
    ''' </summary>
    Private Sub LgKaishi(ByVal pAppID As String, ByVal pShurui As String, ByVal pLoginInfo As KeirinBet.LoginInfoStruct, ByVal pTejunHajime As Integer, ByVal pNaiyo As String)
        ' Takes the next shared number atomically, so runs on different instances or threads get
        ' distinct labels, and resets every per-run field. It builds the mask list from the three
        ' credentials: values under four characters after trimming are left out, and the rest are
        ' sorted longest first. Any error is swallowed, which can leave the run unlogged.
        Try
            Dim wBango As Integer = Interlocked.Increment(_LgBango)
            _LgAppID = If(pAppID, "")
            _LgShurui = pShurui
            _LgMei = pShurui & "#" & wBango.ToString
            _LgKaishi = Now
            _LgTejunKaishi = Now
            _LgTejunNo = pTejunHajime
            _LgSaishiKai = 0
            _LgKekka = ""
            ' 伏字化する値を決めるためのもの（ID・パスワード・暗証番号）。長いものから置き換える。
            Dim atai As New List(Of String)
            For Each v As String In {pLoginInfo.id, pLoginInfo.pwd, pLoginInfo.an}
                If v IsNot Nothing AndAlso v.Trim.Length >= 4 Then
                    atai.Add(v.Trim)
                End If
            Next
            atai.Sort(Function(a As String, b As String) b.Length.CompareTo(a.Length))
            _LgKakusuAtai = atai.ToArray
            Lg("開始 " & pNaiyo & " (DLL " & GetVersion() & ")")
        Catch
            ' ログ記録で都合が悪くならないよう、握りつぶす。
        End Try
    End Sub

    ''' <summary>
    '''     記録を１行書く。
    ''' </summary>
    Private Sub Lg(ByVal pMsg As String)
        ' Skips when logging is off or no run is open. Otherwise it collapses the text and cuts it
        ' to 200 characters with LgMijikaku, masks it with LgKakusu and prefixes the run label. A
        ' new LogCom is made for each line from the stored app ID.
        Try
            If _LogRecordFlg <> 1 OrElse _LgAppID = "" Then Exit Sub
            Dim msg As String = LgKakusu(LgMijikaku(pMsg, 200))
            Dim wLog As New Kcommon.LogCom(_LgAppID)
            wLog.LogFileWrite("[" & _LgMei & "] " & msg)
        Catch
            ' 記録で都合が揺れないよう、握りつぶす。
        End Try
    End Sub

    ''' <summary>
    '''     今の手順の完了を書く。次の手順に移る時点で呼ぶ。
    ''' </summary>
    Private Sub LgTejun(ByVal pNo As Integer, Optional ByVal pHosoku As String = "")
        ' Writes a line such as "手順3 場の投票ボタン OK 1.2秒 (計6.5秒)". The given number then becomes the
        ' current step and its timer restarts, so callers pass the step just finished.
        Try
            Lg("手順" & pNo.ToString & " " & LgTejunMei(pNo) & " OK " & LgByo(_LgTejunKaishi) & If(pHosoku <> "", " " & pHosoku, "") & " (計" & LgByo(_LgKaishi) & ")")
            _LgTejunNo = pNo
            _LgTejunKaishi = Now
        Catch
            ' 記録で都合が揺れないよう、握りつぶす。
        End Try
    End Sub

    ''' <summary>
    '''     次の再試行に移る時に書く。
    ''' </summary>
    Private Sub LgSaishi(ByVal pBasho As String, ByVal pKai As Integer, ByVal pRiyu As String)
        Try
            ' The counter grows by one per call whatever pKai says, so it totals the retries from
            ' every retry site in the run.
            _LgSaishiKai += 1
            Lg("再試行 " & pBasho & " " & pKai.ToString & "回目 理由=" & pRiyu)
        Catch
            ' 記録で都合が揺れないよう、握りつぶす。
        End Try
    End Sub

    ''' <summary>
    '''     結果を書く。
    ''' </summary>
    Private Sub LgKekka(ByVal pKekka As String)
        Try
            ' Keeps only the latest result; LgOwari prints whichever result was set last.
            _LgKekka = pKekka
            Lg(pKekka)
        Catch
            ' 記録で都合が揺れないよう、握りつぶす。
        End Try
    End Sub

    ''' <summary>
    '''     例外の時点で、どの手順で何の種類の失敗となったかを書く。
    ''' </summary>
    Private Sub LgShippai(ByVal pEx As Exception)
        Try
            ' The failing step is taken as one past the last completed one: after LgTejun(4) in a
            ' vote, an exception reads "手順5 投票できるかの確認の途中". Vote runs add "買えた0/N点", using the
            ' count from LgTohyoNaiyo.
            Dim wTejun As Integer = _LgTejunNo + 1
            Dim wKekka As String = "失敗(" & LgShubetsu(pEx) & ") 手順" & wTejun.ToString & " " & LgTejunMei(wTejun) & "の途中 理由=" & LgRiyu(pEx)
            If _LgShurui = "投票" Then
                wKekka = wKekka & " 買えた0/" & _LgKaimeSu.ToString & "点"
            End If
            LgKekka(wKekka)
        Catch
            ' 記録で都合が揺れないよう、握りつぶす。
        End Try
    End Sub

    ''' <summary>
    '''     処理の終了を書く。
    ''' </summary>
    Private Sub LgOwari()
        Try
            ' Writes the end line with the result cut to 60 characters, the retry count and the
            ' total seconds. The Finally clears the state even if writing failed, so any Lg call
            ' after this writes nothing until the next LgKaishi.
            Dim wKekka As String = _LgKekka
            If wKekka = "" Then wKekka = "不明（途中で終わった）"
            Lg("終了 結果=" & LgMijikaku(wKekka, 60) & " 再試行" & _LgSaishiKai.ToString & "回 計" & LgByo(_LgKaishi))
        Catch
            ' 記録で都合が揺れないよう、握りつぶす。
        Finally
            ' ログ記録後に、記録用の状態をクリアして次の呼び出しに残さないようにする。
            _LgKakusuAtai = New String() {}
            _LgAppID = ""
            _LgKaimeSu = 0
            _LgKaimeKin = 0
        End Try
    End Sub

    ''' <summary>
    '''     場名(コード)・R・買目の点数・合計金額・先頭10点の中身を詰めて書く。
    ''' </summary>
    Private Function LgTohyoNaiyo(ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByVal pKaime() As KaimeCom.KaimeStruct, ByVal pAutoFlg As Integer) As String
        ' Builds the start-line text and, as a side effect, stores the positive-row count and
        ' total for the later result lines. For example, 12 rows with one at 0 yen and eleven at
        ' 100 yen give "買目11点 合計1,100円（0円の1点は除く）", the first ten rows spelled out, and "…ほか1点". On
        ' any error, only the venue and race are returned, and the stored counts are not updated.
        Try
            Dim sb As New System.Text.StringBuilder
            ' Val("07") gives 7, so the race prints as "7R".
            sb.Append(LgBaMei(pKaijyoNo)).Append(" ").Append(Val(pRaceNo).ToString).Append("R ")
            sb.Append(If(pAutoFlg = 1, "自動", "手動"))
            Dim kaimeSu As Integer = 0
            Dim goukei As Integer = 0
            Dim total As Integer = 0
            Dim memo As New System.Text.StringBuilder
            If pKaime IsNot Nothing Then
                kaimeSu = UBound(pKaime)
                For i As Integer = 1 To UBound(pKaime)
                    If pKaime(i).konyuKin > 0 Then
                        total += 1
                        goukei += pKaime(i).konyuKin
                        If total <= 10 Then
                            memo.Append(" ").Append(LgShikiMei(pKaime(i).kachishiki)).Append(" ").Append(If(pKaime(i).kaime, "")).Append("/").Append(pKaime(i).konyuKin.ToString("#,0")).Append("円")
                        End If
                    End If
                Next
            End If
            _LgKaimeSu = total
            _LgKaimeKin = goukei
            sb.Append(" 買目").Append(total).Append("点 合計").Append(goukei.ToString("#,0")).Append("円")
            If kaimeSu - total > 0 Then
                sb.Append("（0円の").Append(kaimeSu - total).Append("点は除く）")
            End If
            sb.Append(" ").Append(memo.ToString.Trim)
            If total > 10 Then
                sb.Append(" …ほか").Append(total - 10).Append("点")
            End If
            LgTohyoNaiyo = sb.ToString()
        Catch ex As Exception
            LgTohyoNaiyo = pKaijyoNo & " " & pRaceNo & "R"
        End Try
    End Function

    ''' <summary>
    '''     買えた買目の点数と金額を結果として書く。
    ''' </summary>
    Private Sub LgTohyoSeiko(ByVal pKaime() As KaimeCom.KaimeStruct)
        ' Counts the rows marked bought. With none, it writes "失敗 買えた0/N点" only if no result was
        ' logged yet, so an earlier skip reason survives. Otherwise it logs "成功" when all positive
        ' rows were bought and "一部成功" when only some were, e.g. "一部成功 買えた2/3点 300円".
        Try
            Dim seiko As Integer = 0
            Dim goukei As Integer = 0
            For i As Integer = 1 To UBound(pKaime)
                If pKaime(i).tohyoFlg = 1 Then
                    seiko += 1
                    goukei += pKaime(i).konyuKin
                End If
            Next
            If seiko = 0 Then
                If _LgKekka = "" Then
                    LgKekka("失敗 買えた0/" & _LgKaimeSu.ToString & "点")
                End If
                Exit Sub
            End If
            Dim wKekka As String = If(seiko = _LgKaimeSu, "成功", "一部成功") & " 買えた" & seiko.ToString & "/" & _LgKaimeSu.ToString & "点 " & goukei.ToString("#,0") & "円"
            LgKekka(wKekka)
        Catch
            ' 記録で都合が揺れないよう、握りつぶす。
        End Try
    End Sub

    ''' <summary>
    '''     残高を書き込む。
    ''' </summary>
    Private Sub LgZandaka(ByVal pZ As KeirinBet.ZandakaInfoStruct)
        Try
            LgKekka("成功 購入限度額" & pZ.konyuGendoKin.ToString("#,0") & "円 投票可能" & pZ.konyuKanoBetSu.ToString & "ベット")
        Catch
            ' 記録で都合が揺れないよう、握りつぶす。
        End Try
    End Sub

    Private Function LgAri(ByVal pFlg As Integer) As String
        ' Maps a found or clicked flag to "あり" for 1 and to "なし" for any other value.
        Return If(pFlg = 1, "あり", "なし")
    End Function

    Private Function LgTejunMei(ByVal pNo As Integer) As String
        ' Picks the table matching the current run type. Unknown types and out-of-range numbers
        ' give an empty string; for example, LgShippai after step 8 asks for step 9 and gets
        ' nothing.
        Try
            Dim kuwashii() As String
            Select Case _LgShurui
                Case "投票"
                    kuwashii = LG_TEJUN_TOHYO
                Case "入金"
                    kuwashii = LG_TEJUN_NYUKIN
                Case "精算"
                    kuwashii = LG_TEJUN_SEISAN
                Case "照会"
                    kuwashii = LG_TEJUN_ZANDAKA
                Case Else
                    Return ""
            End Select
            If pNo >= 0 AndAlso pNo < kuwashii.Length Then
                Return kuwashii(pNo)
            End If
        Catch
            ' 記録で都合が揺れないよう、握りつぶす。
        End Try
        Return ""
    End Function

    Private Function LgBaMei(ByVal pKaijyoNo As String) As String
        ' Returns the venue's compact name with its code in brackets, or "場" plus the code when
        ' the lookup fails or comes back blank.
        Try
            Dim wBaMei As String = New KeirinInfo().GetKaijyoCompactName(pKaijyoNo)
            If wBaMei IsNot Nothing AndAlso wBaMei.Trim <> "" Then
                Return wBaMei.Trim & "(" & pKaijyoNo & ")"
            End If
        Catch
            ' 記録で都合が揺れないよう、握りつぶす。
        End Try
        Return "場" & pKaijyoNo
    End Function

    Private Function LgShikiMei(ByVal pShiki As Integer) As String
        ' Returns the bet type's name, or "式" plus the number as a fallback.
        Try
            Dim wMei As String = New KeirinInfo().GetKachishikiMoji(pShiki)
            If wMei IsNot Nothing AndAlso wMei.Trim <> "" Then
                Return wMei.Trim
            End If
        Catch
            ' 記録で都合が揺れないよう、握りつぶす。
        End Try
        Return "式" & pShiki.ToString
    End Function

    Private Function LgByo(ByVal pKara As DateTime) As String
        Try
            ' Elapsed seconds since pKara with one decimal place, e.g. "2.3秒".
            Return (Now - pKara).TotalSeconds.ToString("0.0") & "秒"
        Catch
            Return ""
        End Try
    End Function

    Private Function LgShubetsu(ByVal pEx As Exception) As String
        ' Tests the four exception types in a fixed order and returns the first match with its
        ' short message. Other exceptions give their type name, and Nothing or an error gives "?".
        Try
            If TypeOf pEx Is KeirinBetSkipException Then
                Return "SKIP:" & CType(pEx, KeirinBetSkipException).shortMessage()
            End If
            If TypeOf pEx Is KeirinBetStopException Then
                Return "STOP:" & CType(pEx, KeirinBetStopException).shortMessage()
            End If
            If TypeOf pEx Is KeirinBetRetryException Then
                Return "RETRY:" & CType(pEx, KeirinBetRetryException).shortMessage()
            End If
            If TypeOf pEx Is KeirinBetNonSkipException Then
                Return "NONSKIP:" & CType(pEx, KeirinBetNonSkipException).shortMessage()
            End If
            If pEx IsNot Nothing Then Return pEx.GetType.Name
        Catch
            ' 記録で都合が揺れないよう、握りつぶす。
        End Try
        Return "?"
    End Function

    Private Function LgRiyu(ByVal pEx As Exception) As String
        ' Keeps only the first line of the message, cut to 100 characters. A message starting with
        ' a line break is kept whole, because the cut needs an index above 0. Exceptions that are
        ' not one of the four KeirinBet types are prefixed with their type name, e.g.
        ' "NullReferenceException:…".
        Try
            If pEx Is Nothing Then Return ""
            Dim msg As String = If(pEx.Message, "")
            Dim bun As Integer = msg.IndexOfAny(New Char() {ControlChars.Cr, ControlChars.Lf})
            If bun > 0 Then msg = msg.Substring(0, bun)
            If TypeOf pEx Is KeirinBetSkipException OrElse TypeOf pEx Is KeirinBetStopException OrElse TypeOf pEx Is KeirinBetRetryException OrElse TypeOf pEx Is KeirinBetNonSkipException Then
                Return LgMijikaku(msg, 100)
            Else
                Return pEx.GetType.Name & ":" & LgMijikaku(msg, 100)
            End If
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    '''     改行・タブ等を空白に平準化し、一定の長さで切る。
    ''' </summary>
    Private Function LgMijikaku(ByVal s As String, ByVal pMax As Integer) As String
        ' Turns runs of CR, LF and tab into one space, squeezes repeated spaces and trims, then
        ' cuts the text to pMax characters and appends "…". For example, "a\r\n  b" becomes "a b".
        Try
            If s Is Nothing Then Return ""
            Dim t As String = System.Text.RegularExpressions.Regex.Replace(s, "[\r\n\t]+", " ")
            t = System.Text.RegularExpressions.Regex.Replace(t, " {2,}", " ").Trim()
            If t.Length > pMax Then
                t = t.Substring(0, pMax) & "…"
            End If
            Return t
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    '''     記録の中の機密（ID・パスワード・各種暗証番号）を伏せて返す。
    ''' </summary>
    Private Function LgKakusu(ByVal s As String) As String
        ' Masks in three passes, in order: first the stored secrets, then any run of eight or more
        ' digits, so "12345678" becomes "****". Last comes any value after a keyword such as 暗証番号,
        ' パスワード, pass or pin followed by ":", "=" or their full-width forms, up to whitespace, a
        ' comma, 、, 。, ";" or "&". For example, "pin=4321 x" becomes "pin=**** x".
        Try
            If s Is Nothing Then Return ""
            Dim t As String = s
            For Each kakusu As String In _LgKakusuAtai
                If kakusu <> "" Then
                    t = t.Replace(kakusu, "****")
                End If
            Next
            t = System.Text.RegularExpressions.Regex.Replace(t, "\d{8,}", "****")
            t = System.Text.RegularExpressions.Regex.Replace(t, "(加入者番号|暗証番号|パスワード|P-?ARS|password|passwd|pass|pin)(\s*[:：=＝]\s*)[^\s,、。;&]+", "$1$2****", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Return t
        Catch
            ' ログの文を伏せられなかったので出しません。
            Return "（ログの文を伏せられなかったので出しません）"
        End Try
    End Function

#End Region
End Class
