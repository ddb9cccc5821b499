''' <summary>
''' Lets the user edit seven odds adjustment percentages, one per NumericUpDown, stored under the
''' current user's registry subkey REG_SHIKINHAIBUN_SUBKEY. The constructor loads the saved values
''' through GetReg, and only the OK button writes them back through SaveReg, so Cancel leaves the
''' registry as it was. Each method passes any exception to ExceptionProcess instead of letting it
''' escape.
''' </summary>
Class OddsAdjustmentForm
#Region "初期処理"
    Public Sub New()
        Me.InitializeComponent()

        Try
            ' Failures here and in GetReg go to ExceptionProcess, so the form is still created
            ' even if loading fails.
            Me.Icon = My.Resources.softicon

            '****************************************
            'レジストリ読込
            '****************************************
            GetReg()

            ' The result starts at No, and only BtnOK_Click changes it to OK, so callers can tell
            ' whether the values were saved.
            Me.DialogResult = System.Windows.Forms.DialogResult.No
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
#End Region

#Region "レジストリ"

    ''' <summary>
    ''' Each value is read as a string, with REG_INI_ODDS_ADJUSTMENT_PERCENTAGE as the default when
    ''' the value is absent, then converted by CInt. A non-numeric string, or a number outside a
    ''' control's Minimum/Maximum, throws. The spinners that come after it then keep their designer
    ''' values.
    ''' </summary>
    Private Sub GetReg()
        Try
            '調整オッズ設定
            NumericUpDownOdds1AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds1AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString))
            NumericUpDownOdds2AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds2AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString))
            NumericUpDownOdds3AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds3AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString))
            NumericUpDownOdds4AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds4AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString))
            NumericUpDownOdds5AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds5AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString))
            NumericUpDownOdds6AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds6AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString))
            NumericUpDownOdds7AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds7AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString))

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The value names here must match the ones GetReg reads, or saved values will not load again.
    ''' Each control's Decimal Value is passed as it is.
    ''' </summary>
    Private Sub SaveReg()
        Try

            '調整オッズ設定レジストリ書き込み
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds1AdjustmentPercentage", NumericUpDownOdds1AdjustmentPercentage.Value)
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds2AdjustmentPercentage", NumericUpDownOdds2AdjustmentPercentage.Value)
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds3AdjustmentPercentage", NumericUpDownOdds3AdjustmentPercentage.Value)
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds4AdjustmentPercentage", NumericUpDownOdds4AdjustmentPercentage.Value)
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds5AdjustmentPercentage", NumericUpDownOdds5AdjustmentPercentage.Value)
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds6AdjustmentPercentage", NumericUpDownOdds6AdjustmentPercentage.Value)
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds7AdjustmentPercentage", NumericUpDownOdds7AdjustmentPercentage.Value)
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub


#End Region

#Region "キャンセルボタン押下処理"
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Try
            ' フォームを閉じる
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
#End Region

#Region "OKボタン押下処理"
    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Try
            ' SaveReg handles its own exceptions, so the result below is set to OK even if a write
            ' failed.
            SaveReg()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' フォームを閉じる
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
#End Region

End Class
