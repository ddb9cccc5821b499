''' <summary>
''' Holds the program's shared settings and helper objects, and checks the license against a server.
''' The settings are table colours, screen size, registry key names, mail settings, message texts
''' and wait times. GetUserInfo reads the stored user ID and protected serial from the current
''' user's registry and passes them to AuthenticateCommander in check mode. AuthenticateCommander
''' accepts only an allowed license URL and gets a device token from GetLicenseDeviceToken, which
''' creates one only when activating. It then posts the values, parses the "$|"-separated reply,
''' saves the returned fields and sets UserKbn. LicenseFailureMessage is left holding the text for
''' the last failure, or is empty after success.
''' </summary>
Module mKeirinInvestorPE
    ''' <summary>
    ''' One row of per-race spending and payout data; all fields are plain values and nothing in
    ''' this module fills or computes them.
    ''' </summary>
    Public Structure ShushiStruct
        Dim kaisaibi As String          '開催日
        Dim kaijyoNo As String          '競輪場番号
        Dim raceNo As String            'レース番号
        Dim denwashimekiri As String    '電話/場内の締め切り
        Dim konyuKin As Integer         '購入金額
        Dim haraimodoshiKin As Integer  '払戻金額
        Dim shushiKin As Integer        '収支金額
    End Structure

    ''↓htmInvestorP.ocxで使っている定数。複数のOCXで使わないものはそれぞれのOCXに記述する。
    ''テーブルの基本色
    Public BGCOLOR_HYO_WAKU As Brush = Brushes.Silver

    Public BGCOLOR_HYO_TITLE As Color = Color.CornflowerBlue
    Public FRCOLOR_HYO_TITLE As Color = Color.White
    Public BGCOLOR_HYO_SORT As Color = Color.WhiteSmoke
    Public FRCOLOR_HYO_SORT As Color = Color.Black
    ''' <summary>
    ''' RGB builds a VB colour integer in OLE byte order, so ColorTranslator.FromOle is needed to
    ''' turn it into a Color with the same red, green and blue.
    ''' </summary>
    Public BGCOLOR_HYO_NAIYO As Color = ColorTranslator.FromOle(RGB(255, 255, 192))
    Public FRCOLOR_HYO_NAIYO As Color = Color.Black

    '' 画面解像度
    Public MONITOR_SIZE_W As Integer = 1920
    Public MONITOR_SIZE_H As Integer = 1080
    Public MONITOR_NAME As String = "フルＨＤ(FHD)"

    Public SOFT_NO As String = "3"
    Public URL_MSG_DATA As String = "http://www.sample-vendor.example/usermsg/usermsg.txt"
    Public SITE_PHP_PG_URL As String = "http://www.sample-vendor.example/admin/"

    ''PG一覧
    Public PHP_PG_GET_USERINFO As String = "pg_get_userinfo.php"
    Public PHP_PG_USERINFO_REGISTATION As String = "pg_userinfo_registation.php"
    ''メールアドレス
    Public MAIL_ADD_FROM As String = "information@support-desk.example"
    Public MAIL_ADD_TO As String = "admin@support-desk.example"
    Public MAIL_ADD_TO_OEM As String = ""
    ''サーバー
    Public MAIL_SMTP_SERVER As String = "smtp.support-desk.example"

    'アカウント
    Public MAIL_SMTP_SERVER_ACCOUNT_ID As String = "information@support-desk.example"
    Public MAIL_SMTP_SERVER_ACCOUNT_PWD As String = "YOUR_SMTP_PASSWORD"
    'ポート
    Public MAIL_SMTP_SERVER_PORT_NO As Integer = 587

    '' エラー送信用メールアドレス

    Public ERR_MAIL_ADD_FROM As String = "information@support-desk.example"
    Public ERR_MAIL_ADD_TO As String = "admin@support-desk.example"
    Public ERR_MAIL_ADD_TO_OEM As String = ""
    ' サーバー
    Public ERR_MAIL_SMTP_SERVER As String = "smtp.support-desk.example"
    ''SSL
    Public ERR_MAIL_SMTP_SERVER_SSL As Integer = 0

    'アカウント
    Public ERR_MAIL_SMTP_SERVER_ACCOUNT_ID As String = "information@support-desk.example"
    Public ERR_MAIL_SMTP_SERVER_ACCOUNT_PWD As String = "YOUR_SMTP_PASSWORD"
    'ポート
    Public ERR_MAIL_SMTP_SERVER_PORT_NO As Integer = 587

    Public MESS_BUSY As String = "一定時間を過ぎてもサーバーからの" & vbCr &
        "応答がビジー状態のため処理を中断します。"
    Public MESS_NO_PAGE As String = "ページに接続できませんでした"

    Public BUSY_WAIT_TIME As Integer = 30 'サーバープログラムからの応答までの待ち時間
    Public BUSY_WAIT_TIME_LONG As Integer = 60 'サーバープログラムからの応答までの待ち時間
    Public BUSY_WAIT_TIME2 As Integer = 10         'サーバーからの応答までの待ち時間

    Public APP_TITLE As String = "KeirinCommander2"
    ''' <summary>
    ''' Read from the assembly when the module first initializes, so renaming the assembly changes
    ''' this value.
    ''' </summary>
    Public APP_NAME As String = My.Application.Info.AssemblyName

    'レジストリのアプリケーションキー
    Public REG_COMPANY_KEY As String = "COMMANDER"
    ''' <summary>
    ''' Because the application key is the assembly name, renaming the assembly moves the settings
    ''' that RegistryCom reads and writes to a different registry location.
    ''' </summary>
    Public REG_APP_KEY As String = My.Application.Info.AssemblyName
    'レジストリのサブキー
    Public REG_SECURITY_SUBKEY As String = "UserInfo" 'サブキー
    Public REG_SET_SUBKEY As String = "Settings"
    Public REG_ENV_SUBKEY As String = "Env"
    Public REG_LOGIN_SUBKEY As String = "Login"

    Public REG_ZANDAKA_SUBKEY As String = "Zandaka"
    Public REG_NYUKIN_SUBKEY As String = "Nyukin"
    Public REG_SEISAN_SUBKEY As String = "Seisan"
    Public REG_SHIKINHAIBUN_SUBKEY As String = "ShikinHaibun"
    Public REG_ODDS_HYO_SUBKEY As String = "OddsHyo"
    Public REG_KAIME_HYO_SUBKEY As String = "KaimeHyo"
    Public REG_KAIME_ADD_SUBKEY As String = "KaimeAdd"
    Public REG_PERIOD_SUBKEY As String = "Period" '65L以降

    ''' <summary>
    ''' Defaults to "1" until a successful AuthenticateCommander call overwrites it with the digits
    ''' returned by the server.
    ''' </summary>
    Public UserKbn As String = "1"

    'オッズ更新自動補正100％（レジストリ）
    Public REG_INI_ODDS_ADJUSTMENT_PERCENTAGE As Integer = 100

    ''' <summary>
    ''' These helper objects are created once when the module initializes and are shared by every
    ''' caller in the program.
    ''' </summary>
    Public OddsCom As New KeirinCom.OddsCom
    Public KaimeCom As New KeirinCom.KaimeCom
    Public KeirinInfo As New KeirinCom.KeirinInfo
    Public KeirinWeb As New KeirinCom.KeirinWeb
    Public KeirinBet As New KeirinCom.KeirinBet("1")

    '一般ユーザーのレジストリアクセス用
    Public RegistryUserCom As New Kcommon.RegistryCom(REG_COMPANY_KEY, REG_COMPANY_KEY)

    'アプリケーションのレジストリアクセス用
    Public RegistryCom As New Kcommon.RegistryCom(REG_COMPANY_KEY, REG_APP_KEY)

    Public WebCom As New Kcommon.WebCom

    Public TypeChangeCom As New Kcommon.TypeChangeCom

    Public DateTimeCom As New Kcommon.DateTimeCom

    ''' <summary>
    ''' Set by AuthenticateCommander: empty after success or a RESET reply, otherwise a message for
    ''' the user describing the last failure.
    ''' </summary>
    Friend LicenseFailureMessage As String = ""

    ' 認証処理（スタンドアロン）
    Public Function GetUserInfo(ByRef pForm As System.Windows.Forms.Form) As Boolean
        '認証済みかcheck
        Dim userId As String
        Dim serialNo As String
        Dim serial As String
        Dim result As Boolean

        ' Both values are written only by a successful activation in AuthenticateCommander.
        userId = RegistryUserCom.GetCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseUserID", "")
        serialNo = RegistryUserCom.GetCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseSerial", "")
        ' With either value missing, False is returned without contacting the server, and
        ' LicenseFailureMessage is not changed.
        If userId = "" OrElse serialNo = "" Then
            Return False
        End If

        Try
            ' The serial is stored as Base64 text of DPAPI-protected UTF-8 bytes, so this reverses
            ' AuthenticateCommander's save step. Bad Base64 raises FormatException and data
            ' protected by another user raises CryptographicException; both end in False. save is
            ' False here, so a missing device token makes the check fail instead of creating a new
            ' token.
            serial = System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(System.Convert.FromBase64String(serialNo), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
            result = AuthenticateCommander(userId, serial, False)
        Catch ex As System.Security.Cryptography.CryptographicException
            Return False
        Catch ex As FormatException
            Return False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Maps a status word from the server's first reply field to a message for the user; any word
    ''' not listed gets the generic mismatch message.
    ''' </summary>
    Private Function DescribeLicenseFailure(ByVal status As String) As String
        Select Case status
            Case "DELETED"
                Return "このユーザーIDは削除されています。管理者にお問い合わせください。"
            Case "DISABLED"
                Return "このライセンスは無効になっています。管理者にお問い合わせください。"
            Case "SERIAL_CHANGED"
                Return "シリアルNo.が変更されました。管理者に新しい番号をご確認ください。"
            Case "EXPIRED"
                Return "ライセンスの有効期限が切れています。管理者にお問い合わせください。"
            Case "ALREADY_ACTIVE"
                Return "このライセンスは既に認証済みです。別のPCで使う場合は管理者に端末登録の解除をご依頼ください。"
            Case "RESET"
                Return "端末登録が解除されています。"
            Case Else
                Return "ユーザーID、シリアルNo.、または端末の登録情報が一致しません。"
        End Select
    End Function

    ''' <summary>
    ''' Returns the saved device token after decrypting it. When none is saved, it returns "" if
    ''' create is False, which AuthenticateCommander treats as failure. If create is True, it makes
    ''' 32 random bytes, turns them into 64 hex characters (BitConverter's dashes removed), protects
    ''' them for the current user, saves them and returns the plain token. Later checks therefore
    ''' send the same token.
    ''' </summary>
    Private Function GetLicenseDeviceToken(ByVal create As Boolean) As String
        Dim protectedToken As String = RegistryUserCom.GetCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseDeviceToken", "")
        If protectedToken <> "" Then
            Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(System.Convert.FromBase64String(protectedToken), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        End If
        If Not create Then
            Return ""
        End If

        Dim tokenBytes(31) As Byte
        Using generator As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
            generator.GetBytes(tokenBytes)
        End Using

        Dim deviceToken As String = BitConverter.ToString(tokenBytes).Replace("-", "")
        Dim protectedTokenBytes As Byte() = System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(deviceToken), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)
        RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseDeviceToken", System.Convert.ToBase64String(protectedTokenBytes))
        Return deviceToken
    End Function

    Friend Function AuthenticateCommander(ByVal userId As String, ByVal serial As String, ByVal save As Boolean) As Boolean
        ' Set first so that every early False return keeps this connection message. These include
        ' a rejected URL, an exception or a malformed reply. Only a status reply or success
        ' replaces it.
        LicenseFailureMessage = "ライセンス認証サーバーに接続できません。ネットワーク接続をご確認ください。"

        Dim licenseUri As System.Uri = Nothing
        Dim configuredLicenseUrl = System.Configuration.ConfigurationManager.AppSettings("CommanderLicenseUrl")
        Dim allowedConfiguredLicenseUrl = System.Uri.TryCreate(configuredLicenseUrl, System.UriKind.Absolute, licenseUri) AndAlso (licenseUri.Scheme = System.Uri.UriSchemeHttps OrElse (licenseUri.Scheme = System.Uri.UriSchemeHttp AndAlso licenseUri.Host = "127.0.0.1" AndAlso licenseUri.Port = 8812))
        ' A URL that carries user credentials is rejected as well.
        If Not allowedConfiguredLicenseUrl OrElse licenseUri.UserInfo <> "" Then
            Return False
        End If

        Try
            ' Activation (save True) may create a token; a check only reads an existing one.
            Dim deviceToken As String = GetLicenseDeviceToken(save)
            If deviceToken = "" Then
                Return False
            End If

            ' Each value is escaped so an & or = inside the user ID or serial cannot split a form
            ' field.
            Dim requestBody As Byte() = System.Text.Encoding.UTF8.GetBytes(
                "UserID=" & System.Uri.EscapeDataString(userId) &
                "&SerialNo=" & System.Uri.EscapeDataString(serial) &
                "&Action=" & If(save, "activate", "check") &
                "&DeviceToken=" & System.Uri.EscapeDataString(deviceToken) &
                "&Version=" & System.Uri.EscapeDataString(My.Application.Info.Version.ToString()))

            Dim request As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(licenseUri), System.Net.HttpWebRequest)
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = requestBody.Length
            ' Redirects are not followed, so the post goes only to the URL checked above. Both
            ' timeouts are 10000 ms, i.e. 10 seconds.
            request.AllowAutoRedirect = False
            request.Timeout = 10000
            request.ReadWriteTimeout = 10000

            Using requestStream As System.IO.Stream = request.GetRequestStream()
                requestStream.Write(requestBody, 0, requestBody.Length)
            End Using

            Dim responseText As String
            Using response As System.Net.WebResponse = request.GetResponse()
                Using reader As New System.IO.StreamReader(response.GetResponseStream())
                    ' Only the first line of the reply is used; an empty body becomes "" and fails
                    ' the YDATA test below.
                    responseText = reader.ReadLine()
                    If responseText Is Nothing Then responseText = ""
                End Using
            End Using

            ' Split always returns at least one element, so responseParts(0) exists. For example,
            ' "YDATA$|1$|12345678$|2$|87654321" gives five parts that pass the checks below.
            Dim responseParts As String() = responseText.Split(New String() {"$|"}, System.StringSplitOptions.None)
            If responseParts(0) <> "YDATA" Then
                LicenseFailureMessage = DescribeLicenseFailure(responseParts(0))
                ' A RESET reply still returns False, but with an empty message.
                If responseParts(0) = "RESET" Then
                    LicenseFailureMessage = ""
                End If
                Return False
            End If

            ' A success reply needs exactly five parts: a single digit, eight digits, one or more
            ' digits, and eight digits. Anything else returns False and keeps the connection
            ' message.
            If responseParts.Length <> 5 OrElse
                Not System.Text.RegularExpressions.Regex.IsMatch(responseParts(1), "^[0-9]$") OrElse
                Not System.Text.RegularExpressions.Regex.IsMatch(responseParts(2), "^[0-9]{8}$") OrElse
                Not System.Text.RegularExpressions.Regex.IsMatch(responseParts(3), "^[0-9]+$") OrElse
                Not System.Text.RegularExpressions.Regex.IsMatch(responseParts(4), "^[0-9]{8}$") Then
                Return False
            End If

            ' The user ID and serial are stored only on activation. The serial is protected in the
            ' same way GetUserInfo later reads it.
            If save Then
                Dim protectedSerial As Byte() = System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(serial), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)
                RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseUserID", userId)
                RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseSerial", System.Convert.ToBase64String(protectedSerial))
            End If
            ' The status fields are refreshed on every successful check as well as on activation.
            RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "RiyoStatus", responseParts(1))
            RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "YukoKigen", responseParts(2))
            RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "UserKbn", responseParts(3))
            RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseServerDay", responseParts(4))
            UserKbn = responseParts(3)
            LicenseFailureMessage = ""
            Return True
        Catch ex As System.FormatException
            Return False
        Catch ex As System.Net.WebException
            Return False
        Catch ex As System.IO.IOException
            Return False
        Catch ex As System.Security.Cryptography.CryptographicException
            Return False
        End Try
    End Function

End Module
