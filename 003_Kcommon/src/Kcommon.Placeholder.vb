
Imports System.Drawing
Namespace Global.Kcommon
Public Class TypeChangeCom
 Public Function str2Int(a As Object) As Integer
 End Function
 Public Function str2Dec(a As Object) As Decimal
 End Function
 Public Function DBNull2Str(a As Object) As String
 End Function
 Public Function DBNull2Int(a As Object) As Integer
 End Function
 Public Function DBNull2Dec(a As Object) As Decimal
 End Function
End Class
Public Module Mcommon
 Public Function str2Int(a As Object) As Integer
 End Function
 Public Function DBNull2Str(a As Object) As String
 End Function
 Public Function DBNull2Int(a As Object) As Integer
 End Function
 Public Function DBNull2Dec(a As Object) As Decimal
 End Function
 Public Function GetCurrentUserRegistry(a As String, b As String, c As String) As String
 End Function
End Module
Public Class RegistryCom
 Public Sub New(a As String, b As String)
 End Sub
 Public Function GetCurrentUserRegistry(a As String, b As String, c As String) As String
 End Function
 Public Sub SaveCurrentUserRegistry(a As String, b As String, c As String)
 End Sub
End Class
Public Class WebCom
 Public Sub WebNavigate1(a As String)
 End Sub
End Class
Public Class DateTimeCom
 Public Function GetDateAddFormat(a As DateInterval, b As Double, c As DateTime, d As String) As String
 End Function
 Public Function GetYYYYMMDDToDate(a As String) As DateTime
 End Function
End Class
Public Class LogCom
 Public Sub New(a As String)
 End Sub
 Public Sub LogFileWrite(a As String)
 End Sub
End Class
End Namespace
