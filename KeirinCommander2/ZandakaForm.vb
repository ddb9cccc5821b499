' A small window shows two balance figures in a two-row grid: the purchase limit in yen and the
' number of bets still allowed. Both figures are stored under a current-user registry subkey, and
' the grid is only ever filled from there by ReadZandaka. Refresh fetches new figures through
' KeirinBet.ZandakaShori, using the credentials of the selected login slot, and writes them with
' RecordZandaka before rereading. Clear writes zeros the same way, so the registry is the single
' shared state between the buttons.
Imports KeirinCom
Friend Class ZandakaForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: ReadZandaka writes to column 1 of rows 0 and 1, and those cells exist
    ''' only after ClearFlexGridZandaka has resized the grid to two rows and two columns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        Icon = My.Resources.softicon

        Call FlexGridCom.SetFlexGridCellStyle(FlexGridZandaka)

        Call ClearFlexGridZandaka()
        Call ReadZandaka()

    End Sub

    ''' <summary>
    ''' Rebuilds the grid as a read-only 2x2 table with no fixed rows or columns. Labels go in
    ''' column 0 and blank value cells in column 1, and the control is sized to fit its cells
    ''' exactly so no scrolling is needed.
    ''' </summary>
    Private Sub ClearFlexGridZandaka()
        Try
            Call FlexGridZandaka.Clear()
            With FlexGridZandaka
                .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always

                .Styles.Normal.WordWrap = True
                .Rows.Count = 2 : .Rows.Fixed = 0
                .Cols.Count = 2 : .Cols.Fixed = 0 : .Cols.Frozen = 0
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Custom
                .Styles.Fixed.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .AllowEditing = False

                .Styles.Fixed.Border.Color = Color.Silver
                .Styles.Frozen.Border.Color = Color.Silver
                .Styles.Normal.Border.Color = Color.Silver

                .ScrollBars = ScrollBars.None
                .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
            End With

            For i As Integer = 0 To 1
                FlexGridZandaka.Rows.Item(i).Height = 25
            Next

            '列幅サイズを決める
            FlexGridZandaka.Cols.Item(0).Width = 140
            FlexGridZandaka.Cols.Item(1).Width = 170

            FlexGridZandaka.Left = 10
            FlexGridZandaka.Top = 10

            ' Adding up the cell sizes gives 140+170=310 wide and 25+25=50 high, so the control
            ' becomes 312 by 52 with a 2-pixel margin.
            Dim kWidth As Integer = 0
            For i As Integer = 0 To FlexGridZandaka.Cols.Count - 1
                kWidth += FlexGridZandaka.Cols.Item(i).Width
            Next
            Dim kHeight As Integer = 0
            For i As Integer = 0 To FlexGridZandaka.Rows.Count - 1
                kHeight += FlexGridZandaka.Rows.Item(i).Height
            Next

            FlexGridZandaka.Width = kWidth + 2
            FlexGridZandaka.Height = kHeight + 2

            With FlexGridZandaka
                .Item(0, 0) = "購入限度額"
                .SetCellStyle(0, 0, "Title")
                .Item(1, 0) = "残りベット数"
                .SetCellStyle(1, 0, "Title")

                For i As Integer = 0 To 1
                    .Item(i, 1) = ""
                    .SetCellStyle(i, 1, "Output.Right.White.Black")
                Next
            End With
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The buttons are disabled while a refresh runs so that a second click cannot start a second
    ''' fetch or a clear partway through.
    ''' </summary>
    Private Sub ButtonState(ByVal pEnable As Boolean)
        BtnRefresh.Enabled = pEnable
        BtnClear.Enabled = pEnable
        BtnClose.Enabled = pEnable
    End Sub

    ''' <summary>
    ''' Each figure is saved as a plain integer string with no unit suffix.
    ''' </summary>
    Private Sub RecordZandaka(
                                ByVal zandakaInfo As KeirinBet.ZandakaInfoStruct
                            )
        Try
            Call RegistryCom.SaveCurrentUserRegistry(REG_ZANDAKA_SUBKEY, "KonyuGendoKin", zandakaInfo.konyuGendoKin.ToString)
            Call RegistryCom.SaveCurrentUserRegistry(REG_ZANDAKA_SUBKEY, "KonyuKanoBetSu", zandakaInfo.konyuKanoBetSu.ToString)
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Missing values default to "0". The 円 and 点 suffixes are stripped so values saved with units
    ''' still parse, and any text that is not numeric displays as 0. For example, "12000円" becomes
    ''' 12000 and shows as "12,000 円". There is no Try here, so exceptions reach the caller.
    ''' </summary>
    Private Sub ReadZandaka()
        Dim pKonyuGendoKin As String
        Dim pKonyuKanoBetSu As String
        Dim konyu_gendokin As Integer = 0
        Dim konyu_kanobetsu As Integer = 0

        pKonyuGendoKin = Replace(RegistryCom.GetCurrentUserRegistry(REG_ZANDAKA_SUBKEY, "KonyuGendoKin", "0"), "円", String.Empty)
        pKonyuKanoBetSu = Replace(RegistryCom.GetCurrentUserRegistry(REG_ZANDAKA_SUBKEY, "KonyuKanoBetSu", "0"), "点", String.Empty)

        If IsNumeric(pKonyuGendoKin) Then
            konyu_gendokin = CInt(pKonyuGendoKin)
        End If
        If IsNumeric(pKonyuKanoBetSu) Then
            konyu_kanobetsu = CInt(pKonyuKanoBetSu)
        End If

        ' The "#,0" format adds thousands separators and shows zero as "0".
        FlexGridZandaka.Item(0, 1) = konyu_gendokin.ToString("#,0") & " 円"
        FlexGridZandaka.Item(1, 1) = konyu_kanobetsu.ToString("#,0") & " 点"

        FlexGridZandaka.SetCellStyle(0, 1, "Output.Right.White.Black")
        FlexGridZandaka.SetCellStyle(1, 1, "Output.Right.White.Black")

    End Sub

    Private Sub BtnRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnRefresh.Click
        Try
            Call ButtonState(False)
            Dim iResult As KeirinBet.ZandakaInfoStruct

            ' Slot "1" is used unless the stored LoginInfo is exactly "2" or "3". Any other value
            ' falls back to slot 1.
            Dim loginNo As String = "1"
            If RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "1" Then
                loginNo = "1"
            ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "2" Then
                loginNo = "2"
            ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "3" Then
                loginNo = "3"
            End If

            Dim login_info As New KeirinBet.LoginInfoStruct
            ' Credential entry names carry the slot number, so slot 2 reads LoginId2, Password2
            ' and AnsyoNo2, with empty strings when an entry is missing.
            login_info.id = RegistryCom.GetCurrentUserProtectedRegistry(REG_LOGIN_SUBKEY, "LoginId" & loginNo, String.Empty)
            login_info.pwd = RegistryCom.GetCurrentUserProtectedRegistry(REG_LOGIN_SUBKEY, "Password" & loginNo, String.Empty)
            login_info.an = RegistryCom.GetCurrentUserProtectedRegistry(REG_LOGIN_SUBKEY, "AnsyoNo" & loginNo, String.Empty)


            ' The fetched struct is not shown directly. It is saved and then read back, so the
            ' grid always matches what was persisted.
            iResult = KeirinBet.ZandakaShori(APP_TITLE, APP_NAME, login_info, Me, 0)
            Call RecordZandaka(iResult)
            Call ReadZandaka()

        Catch ex As Exception
            Call ExceptionProcess(ex)
        Finally
            ' Buttons are re-enabled even when the fetch or the save throws.
            Call ButtonState(True)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing stores zeros without contacting the service, so the grid then shows "0 円" and "0
    ''' 点".
    ''' </summary>
    Private Sub BtnClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnClear.Click
        Dim iResult As KeirinBet.ZandakaInfoStruct
        iResult.konyuGendoKin = 0
        iResult.konyuKanoBetSu = 0
        Call RecordZandaka(iResult)
        Call ReadZandaka()
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
End Class
