' Keeps the colours of a set of number check boxes on this form in step with their check state.
' Each of the 29 handlers below is bound through Handles to one box's CheckedChanged event and
' reads that same box's CheckState. When the state is Checked, the handler asks
' mKeirinInvestorPE.KeirinInfo.GetShabanColor for the colour pair of the number at the end of the
' box's name and applies frColor and bgColor; in any other state it applies the shared
' FRCOLOR_SHABAN_CHKOFF and BGCOLOR_SHABAN_CHKOFF. The handlers share no state of their own and
' may run in any order, but mKeirinInvestorPE and its KeirinInfo must be reachable whenever a box
' becomes checked. Exceptions are handed to ExceptionProcess rather than leaving the handler.
Partial Friend Class KaimeAddForm
    Inherits System.Windows.Forms.Form

    '******************************
    '** 車番チェックボタンイベント
    '******************************

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku2ShaNo4_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku2ShaNo4.CheckedChanged
        ' Runs after the box's checked value has flipped, whether by a click or by code assigning
        ' Checked, so the colours follow the new state; the handler only paints this one box and
        ' never reads or changes any other box.
        Try
            ' Only CheckState.Checked takes the numbered colours, and both Unchecked and
            ' Indeterminate fall to the Else branch. For example, a box moving from Unchecked to
            ' Indeterminate raises CheckedChanged because Checked becomes True, yet it is painted
            ' with the off colours here.
            If ChkF1Chaku2ShaNo4.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(4)
                ' The colour pair is fetched into colorinfo before either property is set, so if
                ' GetShabanColor throws, the box keeps both of its previous colours instead of
                ' ending half updated.
                ChkF1Chaku2ShaNo4.ForeColor = colorinfo.frColor
                ChkF1Chaku2ShaNo4.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku2ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ' The off colours are the same two constants for every number, so an unchecked 4
                ' and an unchecked 9 look identical; only the checked look tells the numbers
                ' apart.
                ChkF1Chaku2ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ' Catching here stops the exception from travelling out of the CheckedChanged event
            ' into whatever changed the state; the check itself has already changed by then, so
            ' only the colouring is lost.
            ExceptionProcess(ex)
        End Try
    End Sub

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku2ShaNo5_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku2ShaNo5.CheckedChanged
        Try
            ' The 5 passed to GetShabanColor matches the ShaNo5 suffix of this box; when copying a
            ' handler for another box, the control names and this literal must change together or
            ' the box shows another number's colours.
            If ChkF1Chaku2ShaNo5.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(5)
                ChkF1Chaku2ShaNo5.ForeColor = colorinfo.frColor
                ChkF1Chaku2ShaNo5.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku2ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF1Chaku2ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ' If mKeirinInvestorPE or its KeirinInfo is Nothing when the box is checked, the
            ' resulting NullReferenceException ends up here and the box keeps its previous
            ' colours; unchecking needs neither object.
            ExceptionProcess(ex)
        End Try
    End Sub

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku2ShaNo6_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku2ShaNo6.CheckedChanged
        ' Because the handler tests the box's current CheckState rather than anything in e,
        ' repeated runs for the same state give the same colours, so painting twice is harmless.
        Try
            If ChkF1Chaku2ShaNo6.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(6)
                ChkF1Chaku2ShaNo6.ForeColor = colorinfo.frColor
                ChkF1Chaku2ShaNo6.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku2ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF1Chaku2ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku2ShaNo7_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku2ShaNo7.CheckedChanged
        Try
            ' Worked case: checking ChkF1Chaku2ShaNo7 calls GetShabanColor(7) and copies frColor
            ' to ForeColor and bgColor to BackColor; unchecking it afterwards replaces both with
            ' the off constants, leaving nothing of number 7's pair.
            If ChkF1Chaku2ShaNo7.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(7)
                ChkF1Chaku2ShaNo7.ForeColor = colorinfo.frColor
                ChkF1Chaku2ShaNo7.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku2ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF1Chaku2ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku2ShaNo8_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku2ShaNo8.CheckedChanged
        Try
            If ChkF1Chaku2ShaNo8.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(8)
                ' ForeColor and BackColor are independent properties, so the order of these two
                ' assignments does not change the result.
                ChkF1Chaku2ShaNo8.ForeColor = colorinfo.frColor
                ChkF1Chaku2ShaNo8.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku2ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF1Chaku2ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku2ShaNo9_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku2ShaNo9.CheckedChanged
        ' Across the ChkF1Chaku2 handlers the argument runs 4 through 9, each equal to its box's
        ' suffix; this one passes 9.
        Try
            If ChkF1Chaku2ShaNo9.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(9)
                ChkF1Chaku2ShaNo9.ForeColor = colorinfo.frColor
                ChkF1Chaku2ShaNo9.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku2ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF1Chaku2ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub


    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku3ShaNo1_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku3ShaNo1.CheckedChanged
        ' The ChkF1Chaku3 handlers repeat the pattern for boxes numbered 1 to 9. The argument
        ' depends only on the suffix, so ChkF1Chaku3ShaNo1 and ChkF2Chaku1ShaNo1 receive the same
        ' colour pair when checked.
        Try
            If ChkF1Chaku3ShaNo1.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(1)
                ' colorinfo's type is inferred from GetShabanColor's return, which must expose
                ' frColor and bgColor; renaming either member breaks all the handlers in this file
                ' at once.
                ChkF1Chaku3ShaNo1.ForeColor = colorinfo.frColor
                ChkF1Chaku3ShaNo1.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku3ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF1Chaku3ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku3ShaNo2_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku3ShaNo2.CheckedChanged
        ' Nothing here undoes the check on failure: if the colour lookup throws, CheckState stays
        ' Checked while the box keeps its off colours until its state next changes.
        Try
            If ChkF1Chaku3ShaNo2.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(2)
                ChkF1Chaku3ShaNo2.ForeColor = colorinfo.frColor
                ChkF1Chaku3ShaNo2.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku3ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF1Chaku3ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku3ShaNo3_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku3ShaNo3.CheckedChanged
        ' Assigning Checked from code to the value it already holds raises no CheckedChanged, so
        ' colours are refreshed only on a real change; colours set elsewhere on this box stay
        ' until its state next flips.
        Try
            If ChkF1Chaku3ShaNo3.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(3)
                ChkF1Chaku3ShaNo3.ForeColor = colorinfo.frColor
                ChkF1Chaku3ShaNo3.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku3ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF1Chaku3ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku3ShaNo4_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku3ShaNo4.CheckedChanged
        Try
            If ChkF1Chaku3ShaNo4.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(4)
                ' Worked case: a checked ChkF1Chaku3ShaNo4 gets its colours from
                ' GetShabanColor(4), the same call ChkF1Chaku2ShaNo4 makes, so both number 4 boxes
                ' look alike when both are checked.
                ChkF1Chaku3ShaNo4.ForeColor = colorinfo.frColor
                ChkF1Chaku3ShaNo4.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku3ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF1Chaku3ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku3ShaNo5_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku3ShaNo5.CheckedChanged
        Try
            ' The handler reads the named field rather than casting sender, which ties it to
            ' exactly one control; pointing another box's event here would recolour
            ' ChkF1Chaku3ShaNo5 instead of the sender.
            If ChkF1Chaku3ShaNo5.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(5)
                ChkF1Chaku3ShaNo5.ForeColor = colorinfo.frColor
                ChkF1Chaku3ShaNo5.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku3ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF1Chaku3ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku3ShaNo6_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku3ShaNo6.CheckedChanged
        Try
            If ChkF1Chaku3ShaNo6.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(6)
                ChkF1Chaku3ShaNo6.ForeColor = colorinfo.frColor
                ChkF1Chaku3ShaNo6.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku3ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ' The off branch performs no lookup, so KeirinInfo is not touched and number 6's
                ' pair plays no part when this box is unchecked.
                ChkF1Chaku3ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku3ShaNo7_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku3ShaNo7.CheckedChanged
        Try
            If ChkF1Chaku3ShaNo7.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(7)
                ChkF1Chaku3ShaNo7.ForeColor = colorinfo.frColor
                ChkF1Chaku3ShaNo7.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku3ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF1Chaku3ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ' ExceptionProcess receives only the exception object; nothing naming
            ' ChkF1Chaku3ShaNo7 is passed beyond what the stack trace of ex contains.
            ExceptionProcess(ex)
        End Try
    End Sub

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku3ShaNo8_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku3ShaNo8.CheckedChanged
        Try
            If ChkF1Chaku3ShaNo8.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(8)
                ChkF1Chaku3ShaNo8.ForeColor = colorinfo.frColor
                ChkF1Chaku3ShaNo8.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku3ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF1Chaku3ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '１着車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF1Chaku3ShaNo9_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF1Chaku3ShaNo9.CheckedChanged
        ' Worked case: checking and then unchecking ChkF1Chaku3ShaNo9 runs this handler twice,
        ' first with GetShabanColor(9)'s pair and then with the off constants; a failure in the
        ' first run leaves the off colours showing on a checked box.
        Try
            If ChkF1Chaku3ShaNo9.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(9)
                ChkF1Chaku3ShaNo9.ForeColor = colorinfo.frColor
                ChkF1Chaku3ShaNo9.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF1Chaku3ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF1Chaku3ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub


    '２着１車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku1ShaNo1_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku1ShaNo1.CheckedChanged
        ' The ChkF2Chaku1 row repeats the pattern for numbers 1 through 9 with the same colour
        ' source and off constants, so for each number it is coloured like the ChkF1Chaku3 row.
        Try
            If ChkF2Chaku1ShaNo1.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(1)
                ChkF2Chaku1ShaNo1.ForeColor = colorinfo.frColor
                ChkF2Chaku1ShaNo1.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku1ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku1ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '２着１車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku1ShaNo2_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku1ShaNo2.CheckedChanged
        Try
            If ChkF2Chaku1ShaNo2.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(2)
                ChkF2Chaku1ShaNo2.ForeColor = colorinfo.frColor
                ' Both colours come from the single colorinfo fetched above, so foreground and
                ' background are taken from the same number's pair.
                ChkF2Chaku1ShaNo2.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku1ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku1ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '２着１車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku1ShaNo3_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku1ShaNo3.CheckedChanged
        ' Handles attaches this method when ChkF2Chaku1ShaNo3 is assigned as a WithEvents field,
        ' so it can run from that moment on, including when the box is checked before
        ' mKeirinInvestorPE is set.
        Try
            If ChkF2Chaku1ShaNo3.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(3)
                ChkF2Chaku1ShaNo3.ForeColor = colorinfo.frColor
                ChkF2Chaku1ShaNo3.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku1ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku1ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '２着１車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku1ShaNo4_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku1ShaNo4.CheckedChanged
        Try
            If ChkF2Chaku1ShaNo4.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(4)
                ChkF2Chaku1ShaNo4.ForeColor = colorinfo.frColor
                ChkF2Chaku1ShaNo4.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku1ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ' This branch needs no data from mKeirinInvestorPE, so unchecking still recolours
                ' correctly when that object is not set; only the checked branch can fail on the
                ' lookup.
                ChkF2Chaku1ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '２着１車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku1ShaNo5_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku1ShaNo5.CheckedChanged
        ' Worked case: clicking an unchecked ChkF2Chaku1ShaNo5 makes CheckState Checked and the
        ' box takes GetShabanColor(5)'s pair; a second click returns it to FRCOLOR_SHABAN_CHKOFF
        ' and BGCOLOR_SHABAN_CHKOFF.
        Try
            If ChkF2Chaku1ShaNo5.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(5)
                ChkF2Chaku1ShaNo5.ForeColor = colorinfo.frColor
                ChkF2Chaku1ShaNo5.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku1ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku1ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '２着１車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku1ShaNo6_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku1ShaNo6.CheckedChanged
        Try
            If ChkF2Chaku1ShaNo6.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(6)
                ChkF2Chaku1ShaNo6.ForeColor = colorinfo.frColor
                ChkF2Chaku1ShaNo6.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku1ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku1ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ' Because the exception is caught and not rethrown, other handlers subscribed to this
            ' CheckedChanged event still run after a failure here.
            ExceptionProcess(ex)
        End Try
    End Sub

    '２着１車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku1ShaNo7_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku1ShaNo7.CheckedChanged
        ' The number 7 appears only as a literal argument and the handler checks no range, so any
        ' rule on which numbers are accepted lives in GetShabanColor.
        Try
            If ChkF2Chaku1ShaNo7.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(7)
                ChkF2Chaku1ShaNo7.ForeColor = colorinfo.frColor
                ChkF2Chaku1ShaNo7.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku1ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku1ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '２着１車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku1ShaNo8_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku1ShaNo8.CheckedChanged
        Try
            If ChkF2Chaku1ShaNo8.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(8)
                ChkF2Chaku1ShaNo8.ForeColor = colorinfo.frColor
                ' Setting BackColor on a CheckBox makes it repaint, so no Refresh or Invalidate
                ' call is needed after these assignments.
                ChkF2Chaku1ShaNo8.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku1ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku1ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '２着１車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku1ShaNo9_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku1ShaNo9.CheckedChanged
        ' Checking this box passes 9 to GetShabanColor, as ChkF1Chaku2ShaNo9 and ChkF1Chaku3ShaNo9
        ' do, so number 9 is coloured the same in each row that has it.
        Try
            If ChkF2Chaku1ShaNo9.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(9)
                ChkF2Chaku1ShaNo9.ForeColor = colorinfo.frColor
                ChkF2Chaku1ShaNo9.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku1ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku1ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub


    '２着２車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku2ShaNo1_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku2ShaNo1.CheckedChanged
        ' The ChkF2Chaku2 handlers that follow take numbers 1 to 5, each with the same Checked
        ' test and colour source as the rows above.
        Try
            If ChkF2Chaku2ShaNo1.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(1)
                ChkF2Chaku2ShaNo1.ForeColor = colorinfo.frColor
                ChkF2Chaku2ShaNo1.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku2ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku2ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '２着２車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku2ShaNo2_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku2ShaNo2.CheckedChanged
        Try
            If ChkF2Chaku2ShaNo2.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(2)
                ' Worked case: number 2's pair from GetShabanColor(2) is applied here, the same
                ' pair used when ChkF1Chaku3ShaNo2 or ChkF2Chaku1ShaNo2 is checked.
                ChkF2Chaku2ShaNo2.ForeColor = colorinfo.frColor
                ChkF2Chaku2ShaNo2.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku2ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku2ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '２着２車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku2ShaNo3_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku2ShaNo3.CheckedChanged
        Try
            If ChkF2Chaku2ShaNo3.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(3)
                ChkF2Chaku2ShaNo3.ForeColor = colorinfo.frColor
                ChkF2Chaku2ShaNo3.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku2ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku2ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '２着２車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku2ShaNo4_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku2ShaNo4.CheckedChanged
        Try
            If ChkF2Chaku2ShaNo4.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(4)
                ChkF2Chaku2ShaNo4.ForeColor = colorinfo.frColor
                ChkF2Chaku2ShaNo4.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku2ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ' Both off constants are applied together, so after unchecking the box does not
                ' keep a number's foreground over the off background.
                ChkF2Chaku2ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '２着２車番変更イベント用
    'チェックボックスの値が変更されると同時に背景色を変更する
    '変更時
    Private Sub ChkF2Chaku2ShaNo5_CheckedChanged(sender As Object, e As EventArgs) Handles ChkF2Chaku2ShaNo5.CheckedChanged
        ' ChkF2Chaku2ShaNo5 follows the same cycle: Checked gives GetShabanColor(5)'s pair, any
        ' other state gives the off pair, and failures go to ExceptionProcess.
        Try
            If ChkF2Chaku2ShaNo5.CheckState = CheckState.Checked Then
                'チェックを有効にする場合（車番毎に色が異なる対応）
                Dim colorinfo = mKeirinInvestorPE.KeirinInfo.GetShabanColor(5)
                ChkF2Chaku2ShaNo5.ForeColor = colorinfo.frColor
                ChkF2Chaku2ShaNo5.BackColor = colorinfo.bgColor
            Else
                'チェックを無効にする場合
                ChkF2Chaku2ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku2ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As System.Exception
            ' Nothing is rethrown, so whatever changed the state sees no error, and the box's
            ' state and colours may disagree until its next change.
            ExceptionProcess(ex)
        End Try
    End Sub

End Class
