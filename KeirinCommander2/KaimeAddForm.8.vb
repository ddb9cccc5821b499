' Prepares the form that adds betting combinations ("kaime"). It resets eight groups of nine
' car-number checkboxes to their unchecked look. It fills three formula combo boxes from
' KeirinInfo. It restores the combo selections and numeric limits from the current user's registry
' key REG_KAIME_ADD_SUBKEY, and FormClosing writes those same nine values back under the same
' value names, so a name changed on one side breaks the round trip. Four buttons each run one
' formation routine and close the dialog with OK only when that routine returns 1; failures go to
' ErrorModule.ExceptionProcess.
Option Explicit On

Partial Class KaimeAddForm
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Sets the screen layout: the checkbox groups first, then each combo box's items before its
	''' SelectedIndex is restored. The whole body is one Try block, so an exception at any step
	''' skips every step after it. For example, a stored NinkiKakeshiki value that CInt cannot
	''' convert leaves the popularity limits and all odds controls at their designer defaults.
	''' </summary>
	Private Sub SetGamen_layout_KaimeAdd()
		Try
			'** 車番選択(１着マン買い格上げ) **
			ChkF1Chaku1ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
			' Each checkbox gets the same pair of "off" colours, and its caption is the car number
			' in full-width digits. No checkbox's Checked state is changed here, only its look and
			' text.
			ChkF1Chaku1ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo1.Text = "１号車"
			ChkF1Chaku1ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo2.Text = "２号車"
			ChkF1Chaku1ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo3.Text = "３号車"
			ChkF1Chaku1ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo4.Text = "４号車"
			ChkF1Chaku1ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo5.Text = "５号車"
			ChkF1Chaku1ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo6.Text = "６号車"
			ChkF1Chaku1ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo7.Text = "７号車"
			ChkF1Chaku1ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo8.Text = "８号車"
			ChkF1Chaku1ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku1ShaNo9.Text = "９号車"

			'** 車番選択(２着マン買い格上げ) **
			ChkF1Chaku2ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
			' Same nine-box pattern for the second-place group; the layout of every group is
			' written out box by box, so a change to the caption or colours must be repeated in
			' each of the eight blocks.
			ChkF1Chaku2ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo1.Text = "１号車"
			ChkF1Chaku2ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo2.Text = "２号車"
			ChkF1Chaku2ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo3.Text = "３号車"
			ChkF1Chaku2ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo4.Text = "４号車"
			ChkF1Chaku2ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo5.Text = "５号車"
			ChkF1Chaku2ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo6.Text = "６号車"
			ChkF1Chaku2ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo7.Text = "７号車"
			ChkF1Chaku2ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo8.Text = "８号車"
			ChkF1Chaku2ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku2ShaNo9.Text = "９号車"

			'** 車番選択(３着マン買い格上げ) **
			ChkF1Chaku3ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
			' Third-place group of the first formation, identical in look to the two groups above.
			ChkF1Chaku3ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo1.Text = "１号車"
			ChkF1Chaku3ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo2.Text = "２号車"
			ChkF1Chaku3ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo3.Text = "３号車"
			ChkF1Chaku3ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo4.Text = "４号車"
			ChkF1Chaku3ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo5.Text = "５号車"
			ChkF1Chaku3ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo6.Text = "６号車"
			ChkF1Chaku3ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo7.Text = "７号車"
			ChkF1Chaku3ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo8.Text = "８号車"
			ChkF1Chaku3ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF1Chaku3ShaNo9.Text = "９号車"

			'** 車番選択(ワイド軸１着固定改) **
			ChkF2Chaku1ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
			' First group of the second formation, which uses the F2 prefix instead of F1.
			ChkF2Chaku1ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo1.Text = "１号車"
			ChkF2Chaku1ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo2.Text = "２号車"
			ChkF2Chaku1ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo3.Text = "３号車"
			ChkF2Chaku1ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo4.Text = "４号車"
			ChkF2Chaku1ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo5.Text = "５号車"
			ChkF2Chaku1ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo6.Text = "６号車"
			ChkF2Chaku1ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo7.Text = "７号車"
			ChkF2Chaku1ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo8.Text = "８号車"
			ChkF2Chaku1ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku1ShaNo9.Text = "９号車"

			'** 車番選択(ワイド軸１着固定改の相手2着) **
			ChkF2Chaku2ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
			' Partner group of the second formation; the same FRCOLOR/BGCOLOR constants keep it
			' visually consistent with the F1 groups.
			ChkF2Chaku2ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo1.Text = "１号車"
			ChkF2Chaku2ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo2.Text = "２号車"
			ChkF2Chaku2ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo3.Text = "３号車"
			ChkF2Chaku2ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo4.Text = "４号車"
			ChkF2Chaku2ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo5.Text = "５号車"
			ChkF2Chaku2ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo6.Text = "６号車"
			ChkF2Chaku2ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo7.Text = "７号車"
			ChkF2Chaku2ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo8.Text = "８号車"
			ChkF2Chaku2ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkF2Chaku2ShaNo9.Text = "９号車"

			'** 車番選択(共通) **
			ChkBoxShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
			' Common car-number group, named ChkBoxShaNo rather than following the F1/F2 pattern.
			ChkBoxShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo1.Text = "１号車"
			ChkBoxShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo2.Text = "２号車"
			ChkBoxShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo3.Text = "３号車"
			ChkBoxShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo4.Text = "４号車"
			ChkBoxShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo5.Text = "５号車"
			ChkBoxShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo6.Text = "６号車"
			ChkBoxShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo7.Text = "７号車"
			ChkBoxShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo8.Text = "８号車"
			ChkBoxShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkBoxShaNo9.Text = "９号車"

			'** ナガシ１（流し気味の）車番選択 **
			ChkNagashi1ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
			' First of the two "nagashi" groups, laid out the same way as the others.
			ChkNagashi1ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo1.Text = "１号車"
			ChkNagashi1ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo2.Text = "２号車"
			ChkNagashi1ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo3.Text = "３号車"
			ChkNagashi1ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo4.Text = "４号車"
			ChkNagashi1ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo5.Text = "５号車"
			ChkNagashi1ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo6.Text = "６号車"
			ChkNagashi1ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo7.Text = "７号車"
			ChkNagashi1ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo8.Text = "８号車"
			ChkNagashi1ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi1ShaNo9.Text = "９号車"

			'** ナガシ２（流し気味の）車番選択 **
			ChkNagashi2ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
			' Second "nagashi" group; this is the last checkbox block before the combo boxes.
			ChkNagashi2ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo1.Text = "１号車"
			ChkNagashi2ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo2.Text = "２号車"
			ChkNagashi2ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo3.Text = "３号車"
			ChkNagashi2ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo4.Text = "４号車"
			ChkNagashi2ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo5.Text = "５号車"
			ChkNagashi2ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo6.Text = "６号車"
			ChkNagashi2ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo7.Text = "７号車"
			ChkNagashi2ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo8.Text = "８号車"
			ChkNagashi2ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
			ChkNagashi2ShaNo9.Text = "９号車"

			'**人気指定　計算式
			With CboNinkiKakeshiki
				' Clearing first means a repeated call of this method does not append a second set
				' of seven entries. Items are added for arguments 1 to 7, so list index i shows
				' GetKachishikiMoji(i + 1).
				.Items.Clear()
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(1))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(2))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(3))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(4))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(5))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(6))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(7))
			End With

			'**人気指定のコントロール
			CboNinkiKakeshiki.SelectedIndex = CInt(mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "NinkiKakeshiki", "5"))
			' NumericUpDown.Value throws if the number lies outside the control's Minimum to
			' Maximum, so the defaults 1 and 50 and any saved value must fit the designer range.
			' The value is saved as Decimal.ToString, so a saved "12.5" would come back through
			' CInt as 12, because CInt rounds halves to even.
			NumericUpDownNinkiNinkiF.Value = CInt(mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "NinkiNinkiF", "1"))
			NumericUpDownNinkiNinkiT.Value = CInt(mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "NinkiNinkiT", "50"))

			'**オッズ幅指定　計算式
			With CboOddsHaniKakeshiki
				.Items.Clear()
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(1))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(2))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(3))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(4))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(5))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(6))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(7))
			End With

			'**オッズ幅指定
			CboOddsHaniKakeshiki.SelectedIndex = CInt(mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "OddsHaniKakeshiki", "5"))
			' Odds limits use CDec rather than CInt, so fractional odds such as "50.5" survive the
			' save-and-restore cycle unchanged; defaults span 50 to 200.
			NumericUpDownOddsHaniOddsF.Value = CDec(mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "OddsHaniOddsF", "50"))
			NumericUpDownOddsHaniOddsT.Value = CDec(mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "OddsHaniOddsT", "200"))

			'**オッズ境界地指定　計算式
			With CboOddsBorderKaimeKakeshiki
				.Items.Clear()
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(1))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(2))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(3))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(4))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(5))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(6))
				.Items.Add(mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(7))
			End With

			'**オッズ境界地指定
			CboOddsBorderKaimeKakeshiki.SelectedIndex = CInt(mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "OddsBorderKaimeKakeshiki", "5"))
			' The border odds keep fractions through CDec, while the point count (Tensu) goes
			' through CInt like the popularity limits. Both default to "50".
			NumericUpDownOddsBorderOdds.Value = CDec(mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "OddsBorderOdds", "50"))
			NumericUpDownOddsBorderTensu.Value = CInt(mKeirinInvestorPE.RegistryCom.GetCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "OddsBorderTensu", "50"))
		Catch ex As Exception
			' Any failure above, including a bad registry string, is reported here and the form
			' still opens with whatever was set so far.
			ErrorModule.ExceptionProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' Closes the dialog with OK only when Formation1Tenkai2T returns 1. Any other return value
	''' leaves the form open so the user can adjust the selection. The caller of ShowDialog then
	''' sees DialogResult.OK only after a formation routine has returned 1.
	''' </summary>
	Private Sub BtnF1Tenkai2RT_Click(sender As Object, e As EventArgs) Handles BtnF1Tenkai2RT.Click
		Try

			' Only the value 1 counts as success; 0, negative or any other number is treated the
			' same as failure.
			If Formation1Tenkai2T() = 1 Then

				' DialogResult is set before Close so the OK result is already in place when the
				' form closes.
				Me.DialogResult = Windows.Forms.DialogResult.OK
				Me.Close()

			End If

		Catch ex As Exception
			ErrorModule.ExceptionProcess(ex)
		End Try
	End Sub
	''' <summary>
	''' Same success check as the handler above, but for the Formation1Tenkai3T routine.
	''' </summary>
	Private Sub BtnF1Tenkai3RT_Click(sender As Object, e As EventArgs) Handles BtnF1Tenkai3RT.Click
		Try

			If Formation1Tenkai3T() = 1 Then

				Me.DialogResult = Windows.Forms.DialogResult.OK
				Me.Close()

			End If


		Catch ex As Exception
			ErrorModule.ExceptionProcess(ex)
		End Try
	End Sub
	''' <summary>
	''' Same pattern for Formation1Tenkai3F, the first-formation routine with the F suffix.
	''' </summary>
	Private Sub BtnF1Tenkai3RF_Click(sender As Object, e As EventArgs) Handles BtnF1Tenkai3RF.Click
		Try

			If Formation1Tenkai3F() = 1 Then

				Me.DialogResult = Windows.Forms.DialogResult.OK
				Me.Close()

			End If


		Catch ex As Exception
			ErrorModule.ExceptionProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' The only button here that runs a second-formation routine (Formation2Tenkai3F); the
	''' close-on-1 rule is unchanged.
	''' </summary>
	Private Sub BtnF2Tenkai3RF_Click(sender As Object, e As EventArgs) Handles BtnF2Tenkai3RF.Click
		Try

			If Formation2Tenkai3F() = 1 Then

				Me.DialogResult = Windows.Forms.DialogResult.OK
				Me.Close()

			End If

		Catch ex As Exception
			' An exception from the formation routine is reported here and the form stays open,
			' since Close is never reached.
			ErrorModule.ExceptionProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' Saves the nine filter settings on every close, whether the form closes with OK from a button
	''' or by any other means. The value names must match those read in SetGamen_layout_KaimeAdd, or
	''' the next opening falls back to defaults.
	''' </summary>
	Private Sub KaimeAddForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		Try
			' SelectedIndex is stored as text, so "-1" is written when no formula is selected, and
			' the layout method restores it as no selection.
			mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "NinkiKakeshiki", CboNinkiKakeshiki.SelectedIndex.ToString())
			' Numeric values are written with Decimal.ToString, which follows the current culture;
			' the layout method reads them back with CInt or CDec, which also parse with the
			' current culture.
			mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "NinkiNinkiF", NumericUpDownNinkiNinkiF.Value.ToString())
			mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "NinkiNinkiT", NumericUpDownNinkiNinkiT.Value.ToString())
			mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "OddsHaniKakeshiki", CboOddsHaniKakeshiki.SelectedIndex.ToString())
			' Odds limits may carry decimal places, which is why the layout method reads them back
			' with CDec instead of CInt.
			mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "OddsHaniOddsF", NumericUpDownOddsHaniOddsF.Value.ToString())
			mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "OddsHaniOddsT", NumericUpDownOddsHaniOddsT.Value.ToString())
			mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "OddsBorderKaimeKakeshiki", CboOddsBorderKaimeKakeshiki.SelectedIndex.ToString())
			mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "OddsBorderOdds", NumericUpDownOddsBorderOdds.Value.ToString())
			mKeirinInvestorPE.RegistryCom.SaveCurrentUserRegistry(mKeirinInvestorPE.REG_KAIME_ADD_SUBKEY, "OddsBorderTensu", NumericUpDownOddsBorderTensu.Value.ToString())

		Catch ex As Exception
			' A failed save is reported but does not set e.Cancel, so the form still closes and
			' only the settings saved before the failure persist.
			ErrorModule.ExceptionProcess(ex)
		End Try
	End Sub


End Class
