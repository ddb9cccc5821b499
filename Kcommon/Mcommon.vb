''' <summary>
''' 型変換を名前だけで呼ぶための共通モジュール(Imports Kcommon.Mcommon / Imports Kcommon)。
''' 中身は TypeChangeCom に渡す。
''' </summary>
Public Module Mcommon

    ''' <summary>
    ''' One shared TypeChangeCom serves all four wrappers; it has no fields, so sharing it carries
    ''' no state between callers.
    ''' </summary>
    Private ReadOnly _TypeChangeCom As New TypeChangeCom

    ''' <summary>
    ''' Non-numeric, DBNull or out-of-range input gives 0, as in TypeChangeCom.
    ''' </summary>
    Public Function str2Int(ByVal pValue As Object) As Integer
        Return _TypeChangeCom.str2Int(pValue)
    End Function

    Public Function DBNull2Str(ByVal pValue As Object) As String
        Return _TypeChangeCom.DBNull2Str(pValue)
    End Function

    Public Function DBNull2Int(ByVal pValue As Object) As Integer
        Return _TypeChangeCom.DBNull2Int(pValue)
    End Function

    Public Function DBNull2Dec(ByVal pValue As Object) As Decimal
        Return _TypeChangeCom.DBNull2Dec(pValue)
    End Function

End Module
