''' <summary>
''' 資金配分設定。配分方法と各方法の金額をレジストリ（ShikinHaibun）に保存する。
''' 配分そのものは呼び出し元の KaimeShikinHaibun が行う。
''' </summary>
Friend Class ShikinHaibunForm

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Try
            Me.Icon = My.Resources.softicon

            ' 1点あたりの金額は 100円単位（保存値はインデックス：0=100円）
            For i As Integer = 1 To 100
                ' Item index i - 1 shows i × 100 yen, so index 0 is 100円 and index 99 is 10,000円;
                ' SaveReg stores SelectedIndex, not the amount, so index 4 is saved for 500円.
                ComboBoxKin1.Items.Add((i * 100).ToString("#,0") & "円")
            Next
            ' The maximums are set before GetReg loads the saved amounts, because NumericUpDown
            ' throws when Value is set above Maximum.
            NumericUpDownKin2Sonkin.Maximum = KeirinBet.GetMaxBetKingaku
            NumericUpDownKin2.Maximum = KeirinBet.GetMaxBetKingaku
            NumericUpDownKin3.Maximum = KeirinBet.GetMaxBetKingaku

            '****************************************
            'レジストリ読込
            '****************************************
            GetReg()

            ' OKボタン以外で閉じた場合はNo
            Me.DialogResult = System.Windows.Forms.DialogResult.No
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub GetReg()
        Try
            ' Only "2" and "3" pick those methods; a missing key (read as "1") or any other text
            ' selects method 1.
            Select Case RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "ShikinHaibun", "1")
                Case "2" : RdoShikinHaibun2.Checked = True
                Case "3" : RdoShikinHaibun3.Checked = True
                Case Else : RdoShikinHaibun1.Checked = True
            End Select
            ' A non-numeric or out-of-range saved value throws here, and the Catch then skips the
            ' loads that follow, so those controls keep their designer values.
            ComboBoxKin1.SelectedIndex = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin1", "0"))
            NumericUpDownKin2Sonkin.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin2_Sonkin", "0"))
            NumericUpDownKin2.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin2", "1000"))
            NumericUpDownKin3.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin3", "5000"))
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
        ' Kept outside the Try so the inputs follow the radio buttons even when loading fails.
        SetEnabled()
    End Sub

    Private Sub SaveReg()
        ' Starts at "1" so that when neither 2 nor 3 is checked, method 1 is saved, as GetReg
        ' falls back to it.
        Dim methodNo As String = "1"
        If RdoShikinHaibun2.Checked Then methodNo = "2"
        If RdoShikinHaibun3.Checked Then methodNo = "3"
        RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "ShikinHaibun", methodNo)
        ' The amounts of every method are saved, not only the selected one, so the next GetReg
        ' restores all of them.
        RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin1", ComboBoxKin1.SelectedIndex.ToString)
        RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin2_Sonkin", CInt(NumericUpDownKin2Sonkin.Value).ToString)
        RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin2", CInt(NumericUpDownKin2.Value).ToString)
        RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin3", CInt(NumericUpDownKin3.Value).ToString)
    End Sub

    ''' <summary>
    ''' 選んだ配分方法の入力だけを有効にする。
    ''' </summary>
    Private Sub SetEnabled()
        ComboBoxKin1.Enabled = RdoShikinHaibun1.Checked
        NumericUpDownKin2Sonkin.Enabled = RdoShikinHaibun2.Checked
        NumericUpDownKin2.Enabled = RdoShikinHaibun2.Checked
        NumericUpDownKin3.Enabled = RdoShikinHaibun3.Checked
    End Sub

    Private Sub RdoShikinHaibun_CheckedChanged(sender As Object, e As EventArgs) Handles RdoShikinHaibun1.CheckedChanged, RdoShikinHaibun2.CheckedChanged, RdoShikinHaibun3.CheckedChanged
        Try
            SetEnabled()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Try
            SaveReg()
            ' OK is set only after SaveReg returns; if saving throws, the form stays open with
            ' DialogResult No.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Try
            ' Leaves the No set in the constructor, so the caller knows nothing was saved.
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

End Class
