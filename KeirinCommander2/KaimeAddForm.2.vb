' Gives the caller the entry array this form has collected, closes the dialog with a No result
' when the close button is clicked, and recolors a set of checkboxes whenever their checked state
' changes. When a box is checked, it takes the foreground and background pair that
' mKeirinInvestorPE.KeirinInfo.GetShabanColor returns for the number at the end of the box's name.
' When it is unchecked, it goes back to the shared FRCOLOR_SHABAN_CHKOFF and BGCOLOR_SHABAN_CHKOFF
' constants. The ChkF1Chaku1 row has handlers for numbers 1 through 9, and the ChkF1Chaku2 row has
' handlers for 1 through 3. Every event handler sends exceptions to ExceptionProcess instead of
' letting them leave the event.
Option Strict Off
Option Explicit On

Imports KeirinCom.CommonConst
Imports KeirinCom
Imports Keirin.ModConstants
Partial Friend Class KaimeAddForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that a method can attach to this group box's events with a Handles
    ''' clause.
    ''' </summary>
    Public WithEvents FraNagashi2 As System.Windows.Forms.GroupBox

    '当画面で登録された買目のワーク配列を返します。
    'KaimeFormのKaizonKaimeプロシージャで使用されます。
    Public Function GetAddkaime() As KaimeCom.KaimeStruct()


        ' Returns the field itself, not a copy, because arrays are reference types, so any change
        ' the caller makes to the elements is also seen by this form through _Addkaime.
        Return _Addkaime


    End Function

    '**********************************************************************************
    '**********************************************************************************
    'フォームイベントプロシージャ
    '*********************************************************************************

    '☆バーションアップ注意

    '注意
    '2004/03/30 VB2002にアップグレード以後未検証

    '**********************************************************************************
    '名称      ：BtnClose_Click
    '機能      ：キャンセルボタンクリック時の処理
    '返り値    ：なし
    '機能説明  ：WMクローズイベントが発生するため、自下QueryUnlodaは実行されない。
    '呼び出し先：なし
    '備考      ：QueryUnloadでも基本的な処理は行えるが着KaimeFormから起動された場合は、
    '*********************************************************************************
    Private Sub BtnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnClose.Click

        ' The Try block keeps an error during closing from escaping the click event and reaching
        ' the form's message loop.
        Try


            'ダイアログリザルト設定
            Me.DialogResult = Windows.Forms.DialogResult.No
            ' DialogResult is set before Close so that a caller who opened the form with
            ' ShowDialog receives No, not the Cancel that closing a modal form without a result
            ' would report. Close then raises the usual FormClosing and FormClosed events.
            Me.Close()

        Catch ex As Exception

            ' ExceptionProcess takes the error here, so a failure leaves the form open and the
            ' click returns normally.
            ExceptionProcess(ex)

        End Try

    End Sub


    '**********************************************************************************
    '名称      ：ChkChaku1ShaNo1_CheckedChanged　...他
    '機能      ：着１車番チェックボックスのチェック変更時ハンドル処理
    '返り値    ：なし
    '機能説明  ：チェック変更をハンドルし、見た目のデザインを切り替える
    '呼び出し先：ColorInfoクラス
    '備考      ：
    '*********************************************************************************

    Private Sub ChkF1Chaku1ShaNo1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkF1Chaku1ShaNo1.CheckedChanged


        ' CheckedChanged also fires when code sets Checked, so a routine that checks or clears
        ' boxes also recolors them. The test compares CheckState with Checked, so a box in the
        ' Indeterminate state gets the unchecked colors.
        Try

            ' With Me only shortens the dotted member accesses below and holds no state of its
            ' own. The If condition reaches the same control through Me explicitly.
            With Me

                ' The argument passed to GetShabanColor is hard-wired to match the name's last
                ' digit. For example, checking ChkF1Chaku1ShaNo3 calls GetShabanColor(3), so
                ' renaming or copying a handler means updating this literal as well.
                If Me.ChkF1Chaku1ShaNo1.CheckState = CheckState.Checked Then
                    'チェックオンの時
                    Dim shaColor As KeirinCom.KeirinInfo.ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(1)
                    ' Both colors come from the same struct, which keeps the text and background
                    ' pair that GetShabanColor returns for this number together.
                    .ChkF1Chaku1ShaNo1.ForeColor = shaColor.frColor
                    .ChkF1Chaku1ShaNo1.BackColor = shaColor.bgColor
                Else
                    'チェックオフの時
                    .ChkF1Chaku1ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
                    ' The unchecked colors are the same constants in every handler, so all cleared
                    ' boxes look alike whatever their number.
                    .ChkF1Chaku1ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
                End If

            End With

        Catch ex As Exception

            ' If the color lookup or an assignment throws, whatever colors were already applied
            ' stay in place, and ExceptionProcess receives the error.
            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same steps as the ChkF1Chaku1ShaNo1 handler, with number 2 passed to GetShabanColor.
    ''' </summary>
    Private Sub ChkF1Chaku1ShaNo2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkF1Chaku1ShaNo2.CheckedChanged


        Try

            With Me

                If Me.ChkF1Chaku1ShaNo2.CheckState = CheckState.Checked Then
                    'チェックオンの時
                    Dim shaColor As KeirinCom.KeirinInfo.ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(2)
                    .ChkF1Chaku1ShaNo2.ForeColor = shaColor.frColor
                    .ChkF1Chaku1ShaNo2.BackColor = shaColor.bgColor
                Else
                    'チェックオフの時
                    .ChkF1Chaku1ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
                    .ChkF1Chaku1ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
                End If

            End With

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same steps with number 3. Only the literal and the control name differ between these
    ''' handlers.
    ''' </summary>
    Private Sub ChkF1Chaku1ShaNo3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkF1Chaku1ShaNo3.CheckedChanged


        Try

            With Me

                If Me.ChkF1Chaku1ShaNo3.CheckState = CheckState.Checked Then
                    'チェックオンの時
                    Dim shaColor As KeirinCom.KeirinInfo.ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(3)
                    .ChkF1Chaku1ShaNo3.ForeColor = shaColor.frColor
                    .ChkF1Chaku1ShaNo3.BackColor = shaColor.bgColor
                Else
                    'チェックオフの時
                    .ChkF1Chaku1ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
                    .ChkF1Chaku1ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
                End If

            End With

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same steps with number 4 for ChkF1Chaku1ShaNo4.
    ''' </summary>
    Private Sub ChkF1Chaku1ShaNo4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkF1Chaku1ShaNo4.CheckedChanged


        Try

            With Me

                If Me.ChkF1Chaku1ShaNo4.CheckState = CheckState.Checked Then
                    'チェックオンの時
                    Dim shaColor As KeirinCom.KeirinInfo.ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(4)
                    .ChkF1Chaku1ShaNo4.ForeColor = shaColor.frColor
                    .ChkF1Chaku1ShaNo4.BackColor = shaColor.bgColor
                Else
                    'チェックオフの時
                    .ChkF1Chaku1ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
                    .ChkF1Chaku1ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
                End If

            End With

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same steps with number 5 for ChkF1Chaku1ShaNo5.
    ''' </summary>
    Private Sub ChkF1Chaku1ShaNo5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkF1Chaku1ShaNo5.CheckedChanged


        Try

            With Me

                If Me.ChkF1Chaku1ShaNo5.CheckState = CheckState.Checked Then
                    'チェックオンの時
                    Dim shaColor As KeirinCom.KeirinInfo.ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(5)
                    .ChkF1Chaku1ShaNo5.ForeColor = shaColor.frColor
                    .ChkF1Chaku1ShaNo5.BackColor = shaColor.bgColor
                Else
                    'チェックオフの時
                    .ChkF1Chaku1ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
                    .ChkF1Chaku1ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
                End If

            End With

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same steps with number 6 for ChkF1Chaku1ShaNo6.
    ''' </summary>
    Private Sub ChkF1Chaku1ShaNo6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkF1Chaku1ShaNo6.CheckedChanged


        Try

            With Me

                If Me.ChkF1Chaku1ShaNo6.CheckState = CheckState.Checked Then
                    'チェックオンの時
                    Dim shaColor As KeirinCom.KeirinInfo.ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(6)
                    .ChkF1Chaku1ShaNo6.ForeColor = shaColor.frColor
                    .ChkF1Chaku1ShaNo6.BackColor = shaColor.bgColor
                Else
                    'チェックオフの時
                    .ChkF1Chaku1ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
                    .ChkF1Chaku1ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
                End If

            End With

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same steps with number 7 for ChkF1Chaku1ShaNo7.
    ''' </summary>
    Private Sub ChkF1Chaku1ShaNo7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkF1Chaku1ShaNo7.CheckedChanged


        Try

            With Me

                If Me.ChkF1Chaku1ShaNo7.CheckState = CheckState.Checked Then
                    'チェックオンの時
                    Dim shaColor As KeirinCom.KeirinInfo.ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(7)
                    .ChkF1Chaku1ShaNo7.ForeColor = shaColor.frColor
                    .ChkF1Chaku1ShaNo7.BackColor = shaColor.bgColor
                Else
                    'チェックオフの時
                    .ChkF1Chaku1ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
                    .ChkF1Chaku1ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
                End If

            End With

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same steps with number 8 for ChkF1Chaku1ShaNo8.
    ''' </summary>
    Private Sub ChkF1Chaku1ShaNo8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkF1Chaku1ShaNo8.CheckedChanged


        Try

            With Me

                If Me.ChkF1Chaku1ShaNo8.CheckState = CheckState.Checked Then
                    'チェックオンの時
                    Dim shaColor As KeirinCom.KeirinInfo.ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(8)
                    .ChkF1Chaku1ShaNo8.ForeColor = shaColor.frColor
                    .ChkF1Chaku1ShaNo8.BackColor = shaColor.bgColor
                Else
                    'チェックオフの時
                    .ChkF1Chaku1ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
                    .ChkF1Chaku1ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
                End If

            End With

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Last handler of the ChkF1Chaku1 row, passing number 9. It is the highest number
    ''' GetShabanColor is asked for in this file.
    ''' </summary>
    Private Sub ChkF1Chaku1ShaNo9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkF1Chaku1ShaNo9.CheckedChanged


        Try

            With Me

                If Me.ChkF1Chaku1ShaNo9.CheckState = CheckState.Checked Then
                    'チェックオンの時
                    Dim shaColor As KeirinCom.KeirinInfo.ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(9)
                    .ChkF1Chaku1ShaNo9.ForeColor = shaColor.frColor
                    .ChkF1Chaku1ShaNo9.BackColor = shaColor.bgColor
                Else
                    'チェックオフの時
                    .ChkF1Chaku1ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
                    .ChkF1Chaku1ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
                End If

            End With

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' The ChkF1Chaku2 row starts numbering again at 1, so this box asks GetShabanColor(1), just
    ''' like ChkF1Chaku1ShaNo1. The same number therefore shows the same colors in both rows.
    ''' </summary>
    Private Sub ChkF1Chaku2ShaNo1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkF1Chaku2ShaNo1.CheckedChanged


        Try

            With Me

                If Me.ChkF1Chaku2ShaNo1.CheckState = CheckState.Checked Then
                    'チェックオンの時
                    Dim shaColor As KeirinCom.KeirinInfo.ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(1)
                    .ChkF1Chaku2ShaNo1.ForeColor = shaColor.frColor
                    .ChkF1Chaku2ShaNo1.BackColor = shaColor.bgColor
                Else
                    'チェックオフの時
                    .ChkF1Chaku2ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
                    .ChkF1Chaku2ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
                End If

            End With

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same steps with number 2, matching ChkF1Chaku1ShaNo2's colors when checked.
    ''' </summary>
    Private Sub ChkF1Chaku2ShaNo2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkF1Chaku2ShaNo2.CheckedChanged


        Try

            With Me

                If Me.ChkF1Chaku2ShaNo2.CheckState = CheckState.Checked Then
                    'チェックオンの時
                    Dim shaColor As KeirinCom.KeirinInfo.ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(2)
                    .ChkF1Chaku2ShaNo2.ForeColor = shaColor.frColor
                    .ChkF1Chaku2ShaNo2.BackColor = shaColor.bgColor
                Else
                    'チェックオフの時
                    .ChkF1Chaku2ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
                    .ChkF1Chaku2ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
                End If

            End With

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same steps with number 3. In this file the ChkF1Chaku2 row has handlers only for numbers 1
    ''' through 3, so any other box in that row keeps its colors when toggled.
    ''' </summary>
    Private Sub ChkF1Chaku2ShaNo3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkF1Chaku2ShaNo3.CheckedChanged


        ' As in every handler here, the Try covers both branches, so a failing color constant or
        ' lookup is reported instead of stopping the check change.
        Try

            With Me

                If Me.ChkF1Chaku2ShaNo3.CheckState = CheckState.Checked Then
                    'チェックオンの時
                    Dim shaColor As KeirinCom.KeirinInfo.ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(3)
                    .ChkF1Chaku2ShaNo3.ForeColor = shaColor.frColor
                    .ChkF1Chaku2ShaNo3.BackColor = shaColor.bgColor
                Else
                    'チェックオフの時
                    .ChkF1Chaku2ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
                    .ChkF1Chaku2ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
                End If

            End With

        Catch ex As Exception

            ' The error goes to ExceptionProcess, and the box's new checked state is kept even if
            ' the recoloring failed.
            ExceptionProcess(ex)

        End Try

    End Sub


End Class
