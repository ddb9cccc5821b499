Imports System.Globalization

''' <summary>
''' 型変換の共通処理。画面・DB・JSON・Web画面の文字から数値や文字列に寛容に変換する。
''' Nothing・DBNull・空文字・数値でない文字は 0 または "" になり、例外は出さない。
''' </summary>
Public Class TypeChangeCom

    ''' <summary>
    ''' 文字(または数値・JSONの値)を整数にする。"1,230" のような桁区切りも読む。小数は切り捨てる。
    ''' 数値でないもの、整数に収まらないものは 0。
    ''' </summary>
    Public Function str2Int(ByVal pValue As Object) As Integer
        ' Truncation goes toward zero: "-3.7" gives -3 and "1,230.9" gives 1230.
        Dim wDec As Decimal = Decimal.Truncate(str2Dec(pValue))
        ' This is checked before CInt, which would throw OverflowException; "3000000000" returns 0
        ' instead.
        If wDec > Integer.MaxValue OrElse wDec < Integer.MinValue Then
            Return 0
        End If
        Return CInt(wDec)
    End Function

    ''' <summary>
    ''' 文字(または数値・JSONの値)を Decimal にする。前後の空白と桁区切りを許す。数値でないものは 0。
    ''' </summary>
    Public Function str2Dec(ByVal pValue As Object) As Decimal
        Dim wDec As Decimal
        If pValue Is Nothing OrElse IsDBNull(pValue) Then
            Return 0D
        End If
        ' Under the invariant culture the comma is the group separator and the period the decimal
        ' point. NumberStyles.Number also allows surrounding spaces and a sign, and AllowExponent
        ' adds forms such as "1E3" (1000). Numbers passed as objects are turned into invariant
        ' text and parsed back.
        If Decimal.TryParse(Convert.ToString(pValue, CultureInfo.InvariantCulture).Trim(),
                            NumberStyles.Number Or NumberStyles.AllowExponent,
                            CultureInfo.InvariantCulture, wDec) Then
            Return wDec
        End If
        Return 0D
    End Function

    ''' <summary>
    ''' DBの値を文字にする。DBNull・Nothing は ""。
    ''' </summary>
    Public Function DBNull2Str(ByVal pValue As Object) As String
        If pValue Is Nothing OrElse IsDBNull(pValue) Then
            Return ""
        End If
        ' The invariant culture is used so the Decimal 1.5 becomes "1.5" on any machine locale.
        Return Convert.ToString(pValue, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' DBの値を整数にする。DBNull・Nothing・空文字・数値でない値は 0。
    ''' </summary>
    Public Function DBNull2Int(ByVal pValue As Object) As Integer
        ' Same path as str2Int, so a stored "12.9" gives 12.
        Return str2Int(pValue)
    End Function

    ''' <summary>
    ''' DBの値を Decimal にする。DBNull・Nothing・空文字・数値でない値は 0。
    ''' </summary>
    Public Function DBNull2Dec(ByVal pValue As Object) As Decimal
        Return str2Dec(pValue)
    End Function

End Class
