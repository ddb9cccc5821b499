Partial Class KaimeAddForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnKaimeClear As System.Windows.Forms.Button
    Public WithEvents FraBox As System.Windows.Forms.GroupBox
#Region "Button Control Tenkai"
    Friend WithEvents BtnBoxTenkai3RT As Button
    Friend WithEvents ChkBoxShaNo9 As CheckBox
    Friend WithEvents ChkBoxShaNo8 As CheckBox
    Friend WithEvents ChkBoxShaNo7 As CheckBox
    Friend WithEvents BtnBoxTenkai2RT As Button
    Friend WithEvents ChkBoxShaNo6 As CheckBox
    Friend WithEvents ChkBoxShaNo5 As CheckBox
    Friend WithEvents ChkBoxShaNo4 As CheckBox
    Friend WithEvents ChkBoxShaNo3 As CheckBox
    Friend WithEvents ChkBoxShaNo2 As CheckBox
    Friend WithEvents ChkBoxShaNo1 As CheckBox
    Public WithEvents FraChakuJyunShiteiBox As GroupBox
    Friend WithEvents BtnF1Tenkai3RT As Button
    Friend WithEvents ChkF1Chaku1ShaNo9 As CheckBox
    Friend WithEvents ChkF1Chaku1ShaNo8 As CheckBox
    Friend WithEvents ChkF1Chaku1ShaNo7 As CheckBox
    Friend WithEvents ChkF1Chaku1ShaNo6 As CheckBox
    Friend WithEvents ChkF1Chaku1ShaNo5 As CheckBox
    Friend WithEvents ChkF1Chaku1ShaNo4 As CheckBox
    Friend WithEvents ChkF1Chaku1ShaNo3 As CheckBox
    Friend WithEvents ChkF1Chaku1ShaNo2 As CheckBox
    Friend WithEvents ChkF1Chaku1ShaNo1 As CheckBox
    Friend WithEvents ChkF1Chaku3ShaNo9 As CheckBox
    Friend WithEvents ChkF1Chaku3ShaNo8 As CheckBox
    Friend WithEvents ChkF1Chaku3ShaNo7 As CheckBox
    Friend WithEvents ChkF1Chaku3ShaNo6 As CheckBox
    Friend WithEvents ChkF1Chaku3ShaNo5 As CheckBox
    Friend WithEvents ChkF1Chaku3ShaNo4 As CheckBox
    Friend WithEvents ChkF1Chaku3ShaNo3 As CheckBox
    Friend WithEvents ChkF1Chaku3ShaNo2 As CheckBox
    Friend WithEvents ChkF1Chaku3ShaNo1 As CheckBox
    Friend WithEvents ChkF1Chaku2ShaNo9 As CheckBox
    Friend WithEvents ChkF1Chaku2ShaNo8 As CheckBox
    Friend WithEvents ChkF1Chaku2ShaNo7 As CheckBox
    Friend WithEvents ChkF1Chaku2ShaNo6 As CheckBox
    Friend WithEvents ChkF1Chaku2ShaNo5 As CheckBox
    Friend WithEvents ChkF1Chaku2ShaNo4 As CheckBox
    Friend WithEvents ChkF1Chaku2ShaNo3 As CheckBox
#End Region
End Class
