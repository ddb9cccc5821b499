Imports System.Drawing

Public Class ExWebBrowser
Inherits System.Windows.Forms.WebBrowser
Public Property RegisterAsBrowser As Boolean
End Class
Public Class WebBrowserNewWindow2EventArgs
End Class
Public Class KaimeCom
Public Structure KaimeStruct
Dim noId As Integer
Dim konyuKin As Integer
Dim kachishiki As Integer
Dim kachishikiMoji As String
Dim tohyoFlg As Integer
Dim kaime As String
Dim choseimaeKonyuOdds As Decimal
Dim choseiatoKonyuOdds As Decimal
Dim odds As Decimal
Dim oddsHendo As String
Dim haraimodoshiUnit As Integer
Dim haraimodoshiKin As Integer
Dim henkan As String
Dim shushi As Integer
Dim haraimodoshiYotei As Integer
Dim kaishuritsuYotei As Decimal
Dim zentaiShushiYotei As Integer
End Structure
Public Structure ShikinHaibunConditionStruct
Dim oddsChoseiRitsu() As Integer
Dim maxBetKingaku As Integer
Dim methodNo As Integer
Dim method1Kin As Integer
Dim method2Sonkin As Integer
Dim method2Rieki As Integer
Dim method3Sogaku As Integer
End Structure
Public Function GetSortKaime(a As Integer, b As KaimeStruct()) As KaimeStruct()
End Function
Public Function ShikinHaibun(a As ShikinHaibunConditionStruct, b As KaimeStruct(), c As String) As KaimeStruct()
End Function
End Class
Public Class KeirinInfo
Public Structure ColorInfoStruct
Dim bgColor As Color
Dim frColor As Color
End Structure
Public Function GetShabanColor(a As Integer) As ColorInfoStruct
End Function
Public Function GetChikuColor2(a As String) As ColorInfoStruct
End Function
Public Function GetKyakushitsuColor(a As String) As ColorInfoStruct
End Function
Public Function GetChikuCD(a As String) As String
End Function
Public Function GetChikuName(a As String) As String
End Function
Public Function GetGradeName(a As String) As String
End Function
Public Function GetKaijyoBankKyori(a As String) As String
End Function
Public Function GetKaijyoBankChokusen(a As String) As String
End Function
Public Function GetMaxKyosoSu() As Integer
End Function
Public Function GetMaxWakuSu() As Integer
End Function
Public Function GetMaxRaceSu() As Integer
End Function
Public Function GetKaijyoCompactName(a As String) As String
End Function
Public Function GetKaijyoName(a As String) As String
End Function
Public Function GetKachishikiMoji(a As Integer) As String
End Function
Public Function GetMaxOddsKeta() As Integer
End Function
Public Function GetWidePos(a As Integer, b As Integer) As Integer
End Function
Public Function Get2WTPos(a As Integer, b As Integer) As Integer
End Function
Public Function Get2WFPos(a As Integer, b As Integer) As Integer
End Function
Public Function Get2RTPos(a As Integer, b As Integer) As Integer
End Function
Public Function Get2RFPos(a As Integer, b As Integer) As Integer
End Function
Public Function Get3RTPos(a As Integer, b As Integer, c As Integer) As Integer
End Function
Public Function Get3RFPos(a As Integer, b As Integer, c As Integer) As Integer
End Function
End Class
Module ShoriChuKawari
Sub Dasu(a As System.Windows.Forms.Form, b As System.Windows.Forms.Form)
End Sub
End Module
Namespace My.Resources
Module Resources
Public ReadOnly Property TohyoShori1 As System.Drawing.Image
Public ReadOnly Property TohyoShori2 As System.Drawing.Image
Public ReadOnly Property NyukinShori1 As System.Drawing.Image
Public ReadOnly Property NyukinShori2 As System.Drawing.Image
Public ReadOnly Property SeisanShori1 As System.Drawing.Image
Public ReadOnly Property SeisanShori2 As System.Drawing.Image
Public ReadOnly Property ZandakaShori1 As System.Drawing.Image
Public ReadOnly Property ZandakaShori2 As System.Drawing.Image
End Module
End Namespace
Partial Public Class OddsCom
Partial Public Structure OddsStruct
Public Enum ODDSKBN
CHOSEIMAE_KONYU = 3
End Enum
End Structure
End Class
