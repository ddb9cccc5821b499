''' <summary>
''' Dialog for changing a purchase amount. The starting value is capped at the maximum bet from
''' KeirinBet, OK accepts only multiples of 100, and GetKonyuKin returns the entered amount.
''' </summary>
Friend Class KonyuKinChangeForm

    Public Sub New(pChangeKin As Integer)

        MyBase.New()

        Try

            'この呼び出しは、Windows フォーム デザイナで必要です。
            InitializeComponent()
            Me.Icon = My.Resources.Resources.softicon

            ' Maximum is set before Value because NumericUpDown rejects a Value above its Maximum.
            ' Example: with a maximum of 10000, a passed 15000 starts at 10000.
            NumericUpDownKonyuKin.Maximum = mKeirinInvestorPE.KeirinBet.GetMaxBetKingaku()

            If pChangeKin < mKeirinInvestorPE.KeirinBet.GetMaxBetKingaku() Then

                NumericUpDownKonyuKin.Value = pChangeKin

            Else

                NumericUpDownKonyuKin.Value = mKeirinInvestorPE.KeirinBet.GetMaxBetKingaku()

            End If

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub


    Public Function GetKonyuKin() As Integer

        ' The Decimal control value is narrowed to Integer.
        GetKonyuKin = NumericUpDownKonyuKin.Value

    End Function

    Private Sub cBtnCancel_Click(sender As System.Object, e As System.EventArgs) Handles BtnCancel.Click

        Try

            ' Cancel reports DialogResult.No rather than Cancel.
            Me.DialogResult = System.Windows.Forms.DialogResult.No

            Me.Close()

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    Private Sub BtnOK_Click(sender As System.Object, e As System.EventArgs) Handles BtnOK.Click

        Try

            ' Example: 1250 shows the warning and leaves the dialog open, while 1200 closes it
            ' with OK.
            If NumericUpDownKonyuKin.Value Mod 100 <> 0 Then

                MessageBox.Show(Me, "１００円単位で金額を入力してください。", mKeirinInvestorPE.APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Exit Sub

            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

End Class
