Imports System.Globalization

''' <summary>
''' 日付の共通処理。
''' </summary>
Public Class DateTimeCom

    ''' <summary>
    ''' "yyyyMMdd" の文字を日付にする。
    ''' </summary>
    Public Function GetYYYYMMDDToDate(ByVal pYYYYMMDD As String) As Date
        ' ParseExact under the invariant culture accepts exactly eight digits in year, month, day
        ' order. It throws FormatException for text such as "2024-05-29" and ArgumentNullException
        ' for Nothing.
        Return Date.ParseExact(pYYYYMMDD, "yyyyMMdd", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' 日付に加算して、指定の書式の文字で返す。例: (Day, 1, 2024/01/31, "yyyyMMdd") → "20240201"
    ''' </summary>
    Public Function GetDateAddFormat(ByVal pInterval As DateInterval, ByVal pNumber As Double, ByVal pDate As Date, ByVal pFormat As String) As String
        ' The invariant culture keeps "/" and ":" in pFormat as those literal characters on any
        ' machine locale. Month steps clamp to the month end, so Month, 1 from 2024/01/31 gives
        ' 2024/02/29.
        Return DateAdd(pInterval, pNumber, pDate).ToString(pFormat, CultureInfo.InvariantCulture)
    End Function

End Class
