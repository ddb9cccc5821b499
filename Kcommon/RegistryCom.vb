' Keeps per-user settings under one HKEY_CURRENT_USER path fixed by the constructor, stored as
' REG_SZ text. The protected pair builds on the plain pair: saving turns the text into UTF-8,
' protects it with DPAPI for the current user, Base64-encodes it and writes it as an ordinary
' value. Reading reverses those steps, and falls back to the raw text when the steps fail.
Imports Microsoft.Win32

''' <summary>
''' ユーザーごとの設定をレジストリに読み書きする。
''' 場所は HKEY_CURRENT_USER\Software\(会社キー)\(アプリキー)\(サブキー)、値はすべて文字(REG_SZ)。
''' </summary>
Public Class RegistryCom

    Private _AppKeyPath As String

    Public Sub New(ByVal pCompanyKey As String, ByVal pAppKey As String)
        ' For company "A" and app "B", values go under Software\A\B\(subkey).
        _AppKeyPath = "Software\" & pCompanyKey & "\" & pAppKey
    End Sub

    ''' <summary>
    ''' 値を読む。キーや値が無いときは pDefault を返す。
    ''' </summary>
    Public Function GetCurrentUserRegistry(ByVal pSubKey As String, ByVal pValueName As String, ByVal pDefault As String) As String
        ' OpenSubKey returns Nothing when the key is missing, so a missing key falls back to the
        ' default.
        Using wKey As RegistryKey = Registry.CurrentUser.OpenSubKey(_AppKeyPath & "\" & pSubKey)
            If wKey Is Nothing Then
                Return pDefault
            End If
            Dim wValue As Object = wKey.GetValue(pValueName)
            If wValue Is Nothing Then
                Return pDefault
            End If
            ' A value of another registry type comes back as its ToString text.
            Return wValue.ToString
        End Using
    End Function

    ''' <summary>
    ''' 値を書く(数値などは文字にして保存する)。キーが無ければ作る。
    ''' </summary>
    Public Sub SaveCurrentUserRegistry(ByVal pSubKey As String, ByVal pValueName As String, ByVal pValue As Object)
        Using wKey As RegistryKey = Registry.CurrentUser.CreateSubKey(_AppKeyPath & "\" & pSubKey)
            ' Values are always written as REG_SZ, so a saved number 5 is read back as "5".
            wKey.SetValue(pValueName, Convert.ToString(pValue), RegistryValueKind.String)
        End Using
    End Sub

    ''' <summary>
    ''' 値を読み、SaveCurrentUserProtectedRegistry で保護した値を元の文字に戻して返す。
    ''' 保護されていない以前の値はそのまま返す(次の保存で保護される)。
    ''' </summary>
    Public Function GetCurrentUserProtectedRegistry(ByVal pSubKey As String, ByVal pValueName As String, ByVal pDefault As String) As String
        ' The default also goes through the unprotect step below. Plain text fails that step and
        ' is returned as it is.
        Dim wValue As String = GetCurrentUserRegistry(pSubKey, pValueName, pDefault)
        Try
            Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(wValue), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As FormatException
            ' The text is not Base64, as with a value saved before protection was used.
            Return wValue
        Catch ex As System.Security.Cryptography.CryptographicException
            ' The current Windows user cannot unprotect the bytes.
            Return wValue
        End Try
    End Function

    ''' <summary>
    ''' 値を現在の Windows ユーザーだけが戻せる形に保護し、Base64 の文字にして書く。
    ''' </summary>
    Public Sub SaveCurrentUserProtectedRegistry(ByVal pSubKey As String, ByVal pValueName As String, ByVal pValue As String)
        ' UTF-8 bytes are protected, then Base64-encoded; GetCurrentUserProtectedRegistry undoes
        ' these steps in reverse order.
        SaveCurrentUserRegistry(pSubKey, pValueName, Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(pValue), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)))
    End Sub

End Class
