' Recolors the form's numbered check boxes whenever one of them is checked or cleared, in four
' sets: ChkF2Chaku2ShaNo6 to 9, ChkBoxShaNo1 to 9, ChkNagashi1ShaNo1 to 9 and ChkNagashi2ShaNo1 to
' 9. Each handler reads its own box's CheckState. When the box is checked, the handler asks
' mKeirinInvestorPE.KeirinInfo.GetShabanColor for the colors of the number in the box's name and
' applies that value's frColor and bgColor. Otherwise it applies the shared FRCOLOR_SHABAN_CHKOFF
' and BGCOLOR_SHABAN_CHKOFF. The handlers share only that color source and those two constants,
' and they need no order of calls. Any exception is passed to ExceptionProcess instead of leaving
' the handler.
Option Strict On
Option Explicit On

Imports KeirinCom.KeirinInfo.RaceDetail.KaimeInfo
Imports KeirinCom.KeirinUtil
Imports KeirinCom.RaceInfoDB
Imports KeirinCom.KeirinInfo
Imports C1.Win.C1FlexGrid
Imports KeirinCom
Imports KeirinCom.CommonConst
Imports VBProto.KeirinInfo.RaceDetail

Partial Friend Class KaimeAddForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every CheckedChanged of ChkF2Chaku2ShaNo6, whether the user clicks the box or code
    ''' changes Checked, so the box's colors follow its state however the change was made.
    ''' </summary>
    Private Sub ChkF2Chaku2ShaNo6_CheckedChanged(sender As Object, e As EventArgs) _
                                        Handles ChkF2Chaku2ShaNo6.CheckedChanged
        Try
            ' Tests CheckState, not Checked. An Indeterminate box has Checked True but fails this
            ' test, so it gets the unchecked colors.
            If ChkF2Chaku2ShaNo6.CheckState = CheckState.Checked Then
                ' The color lookup runs before either property is set, so if it throws, neither
                ' color of the box is touched and the box keeps its previous look.
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(6)
                ChkF2Chaku2ShaNo6.ForeColor = tempColorStruct.frColor
                ChkF2Chaku2ShaNo6.BackColor = tempColorStruct.bgColor
            Else
                ' The unchecked colors are the same two constants for every number, so all cleared
                ' boxes look alike whatever their number.
                ChkF2Chaku2ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku2ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ' The check state has already changed when this event is raised, so a failure passed
            ' to ExceptionProcess can leave only the colors out of step with the state.
            ExceptionProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The number passed to GetShabanColor is written into each handler and must match the digit in
    ''' the box's name. Copying a handler without changing it, for example leaving 6 here, would
    ''' give box 7 the colors of number 6.
    ''' </summary>
    Private Sub ChkF2Chaku2ShaNo7_CheckedChanged(sender As Object, e As EventArgs) _
                                        Handles ChkF2Chaku2ShaNo7.CheckedChanged
        Try
            If ChkF2Chaku2ShaNo7.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(7)
                ChkF2Chaku2ShaNo7.ForeColor = tempColorStruct.frColor
                ChkF2Chaku2ShaNo7.BackColor = tempColorStruct.bgColor
            Else
                ChkF2Chaku2ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku2ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Colors are read from KeirinInfo again on every check. If the color for 8 changes there, this
    ''' box shows the new color the next time it is checked, while a box that is already checked
    ''' keeps the old one until it is toggled.
    ''' </summary>
    Private Sub ChkF2Chaku2ShaNo8_CheckedChanged(sender As Object, e As EventArgs) _
                                        Handles ChkF2Chaku2ShaNo8.CheckedChanged
        Try
            If ChkF2Chaku2ShaNo8.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(8)
                ChkF2Chaku2ShaNo8.ForeColor = tempColorStruct.frColor
                ChkF2Chaku2ShaNo8.BackColor = tempColorStruct.bgColor
            Else
                ChkF2Chaku2ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku2ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Worked case: checking this box calls GetShabanColor(9) and copies frColor to ForeColor and
    ''' bgColor to BackColor. Clearing it restores FRCOLOR_SHABAN_CHKOFF and BGCOLOR_SHABAN_CHKOFF,
    ''' so a check followed by an uncheck returns the box to its cleared look.
    ''' </summary>
    Private Sub ChkF2Chaku2ShaNo9_CheckedChanged(sender As Object, e As EventArgs) _
                                        Handles ChkF2Chaku2ShaNo9.CheckedChanged
        Try
            If ChkF2Chaku2ShaNo9.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(9)
                ChkF2Chaku2ShaNo9.ForeColor = tempColorStruct.frColor
                ChkF2Chaku2ShaNo9.BackColor = tempColorStruct.bgColor
            Else
                ChkF2Chaku2ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkF2Chaku2ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Starts the ChkBoxShaNo set, which covers numbers 1 to 9 with the same test, lookup and
    ''' fallback as the set above. Only the box and the number 1 differ.
    ''' </summary>
    Private Sub ChkBoxShaNo1_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkBoxShaNo1.CheckedChanged
        Try
            ' The box is read by name instead of through sender, which ties this method to
            ' ChkBoxShaNo1. Adding another control to its Handles clause would still recolor this
            ' box only.
            If ChkBoxShaNo1.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(1)
                ChkBoxShaNo1.ForeColor = tempColorStruct.frColor
                ChkBoxShaNo1.BackColor = tempColorStruct.bgColor
            Else
                ChkBoxShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkBoxShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' If mKeirinInvestorPE or its KeirinInfo is Nothing when the box is checked, the member access
    ''' throws NullReferenceException, and the Catch passes it to ExceptionProcess. Unchecking still
    ''' works, because the Else branch reads neither.
    ''' </summary>
    Private Sub ChkBoxShaNo2_CheckedChanged(sender As Object, e As EventArgs) _
            Handles ChkBoxShaNo2.CheckedChanged
        Try
            If ChkBoxShaNo2.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(2)
                ChkBoxShaNo2.ForeColor = tempColorStruct.frColor
                ChkBoxShaNo2.BackColor = tempColorStruct.bgColor
            Else
                ChkBoxShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkBoxShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ForeColor and BackColor both come from the same returned ColorInfoStruct, so the text and
    ''' fill come from one lookup for number 3 and cannot mix the colors of two numbers.
    ''' </summary>
    Private Sub ChkBoxShaNo3_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkBoxShaNo3.CheckedChanged
        Try
            If ChkBoxShaNo3.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(3)
                ChkBoxShaNo3.ForeColor = tempColorStruct.frColor
                ChkBoxShaNo3.BackColor = tempColorStruct.bgColor
            Else
                ChkBoxShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkBoxShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged is not raised when a box moves between Checked and Indeterminate, because
    ''' Checked stays True. A box making that shift keeps the colors it last got here.
    ''' </summary>
    Private Sub ChkBoxShaNo4_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkBoxShaNo4.CheckedChanged
        Try
            If ChkBoxShaNo4.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(4)
                ChkBoxShaNo4.ForeColor = tempColorStruct.frColor
                ChkBoxShaNo4.BackColor = tempColorStruct.bgColor
            Else
                ChkBoxShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkBoxShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only a change of state runs this handler. A box that is already checked when the form is
    ''' shown keeps its existing colors until it is cleared or checked again.
    ''' </summary>
    Private Sub ChkBoxShaNo5_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkBoxShaNo5.CheckedChanged
        Try
            If ChkBoxShaNo5.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(5)
                ChkBoxShaNo5.ForeColor = tempColorStruct.frColor
                ChkBoxShaNo5.BackColor = tempColorStruct.bgColor
            Else
                ChkBoxShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkBoxShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Worked case: when ChkBoxShaNo6 goes from cleared to checked, CheckState is Checked and
    ''' GetShabanColor(6) is called once. Its frColor and bgColor then replace the two unchecked
    ''' constants on this box.
    ''' </summary>
    Private Sub ChkBoxShaNo6_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkBoxShaNo6.CheckedChanged
        Try
            If ChkBoxShaNo6.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(6)
                ChkBoxShaNo6.ForeColor = tempColorStruct.frColor
                ChkBoxShaNo6.BackColor = tempColorStruct.bgColor
            Else
                ChkBoxShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkBoxShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ChkF2Chaku2ShaNo7 and ChkNagashi1ShaNo7 also call GetShabanColor(7) through the same
    ''' mKeirinInvestorPE.KeirinInfo path, so all three boxes take their checked colors from one
    ''' source.
    ''' </summary>
    Private Sub ChkBoxShaNo7_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkBoxShaNo7.CheckedChanged
        Try
            If ChkBoxShaNo7.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(7)
                ChkBoxShaNo7.ForeColor = tempColorStruct.frColor
                ChkBoxShaNo7.BackColor = tempColorStruct.bgColor
            Else
                ChkBoxShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkBoxShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Setting ForeColor and BackColor does not change the check state, so this handler does not
    ''' raise CheckedChanged again and cannot loop.
    ''' </summary>
    Private Sub ChkBoxShaNo8_CheckedChanged(sender As Object, e As EventArgs) _
            Handles ChkBoxShaNo8.CheckedChanged
        Try
            If ChkBoxShaNo8.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(8)
                ChkBoxShaNo8.ForeColor = tempColorStruct.frColor
                ChkBoxShaNo8.BackColor = tempColorStruct.bgColor
            Else
                ChkBoxShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkBoxShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ends the ChkBoxShaNo set. The Handles clause and the body both name the box directly, so
    ''' renaming the box means renaming it in both places.
    ''' </summary>
    Private Sub ChkBoxShaNo9_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkBoxShaNo9.CheckedChanged
        Try
            If ChkBoxShaNo9.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(9)
                ChkBoxShaNo9.ForeColor = tempColorStruct.frColor
                ChkBoxShaNo9.BackColor = tempColorStruct.bgColor
            Else
                ChkBoxShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkBoxShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Begins the ChkNagashi1ShaNo set for numbers 1 to 9. Its handlers follow the ChkBoxShaNo
    ''' pattern step for step, so a change to the coloring rule has to be made in each of the four
    ''' sets.
    ''' </summary>
    Private Sub ChkNagashi1ShaNo1_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi1ShaNo1.CheckedChanged
        Try
            If ChkNagashi1ShaNo1.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(1)
                ChkNagashi1ShaNo1.ForeColor = tempColorStruct.frColor
                ChkNagashi1ShaNo1.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi1ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi1ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This handler changes only ChkNagashi1ShaNo2. Checking it does not clear or recolor any other
    ''' box in the set, so several numbers can be shown as checked at once.
    ''' </summary>
    Private Sub ChkNagashi1ShaNo2_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi1ShaNo2.CheckedChanged
        Try
            If ChkNagashi1ShaNo2.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(2)
                ChkNagashi1ShaNo2.ForeColor = tempColorStruct.frColor
                ChkNagashi1ShaNo2.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi1ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi1ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' GetShabanColor receives a plain Integer literal with no range check here. Across these
    ''' handlers, the values 1 to 9 are the only numbers it is asked for.
    ''' </summary>
    Private Sub ChkNagashi1ShaNo3_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi1ShaNo3.CheckedChanged
        Try
            If ChkNagashi1ShaNo3.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(3)
                ChkNagashi1ShaNo3.ForeColor = tempColorStruct.frColor
                ChkNagashi1ShaNo3.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi1ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi1ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The Catch takes every Exception type, so even an unexpected error in the lookup for 4 goes
    ''' to ExceptionProcess rather than back to the code that raised the event.
    ''' </summary>
    Private Sub ChkNagashi1ShaNo4_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi1ShaNo4.CheckedChanged
        Try
            If ChkNagashi1ShaNo4.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(4)
                ChkNagashi1ShaNo4.ForeColor = tempColorStruct.frColor
                ChkNagashi1ShaNo4.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi1ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi1ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unchecking never calls GetShabanColor, so clearing ChkNagashi1ShaNo5 works even when the
    ''' color lookup for 5 would fail.
    ''' </summary>
    Private Sub ChkNagashi1ShaNo5_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi1ShaNo5.CheckedChanged
        Try
            If ChkNagashi1ShaNo5.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(5)
                ChkNagashi1ShaNo5.ForeColor = tempColorStruct.frColor
                ChkNagashi1ShaNo5.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi1ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi1ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' KeirinInfo is read through mKeirinInvestorPE when the event fires, not when the form is
    ''' created. If that object is replaced, the next check picks up the new one.
    ''' </summary>
    Private Sub ChkNagashi1ShaNo6_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi1ShaNo6.CheckedChanged
        Try
            If ChkNagashi1ShaNo6.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(6)
                ChkNagashi1ShaNo6.ForeColor = tempColorStruct.frColor
                ChkNagashi1ShaNo6.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi1ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi1ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The event is raised only when Checked actually changes, so two calls in a row for the same
    ''' state do not occur, and each call switches between the two looks once.
    ''' </summary>
    Private Sub ChkNagashi1ShaNo7_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi1ShaNo7.CheckedChanged
        Try
            If ChkNagashi1ShaNo7.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(7)
                ChkNagashi1ShaNo7.ForeColor = tempColorStruct.frColor
                ChkNagashi1ShaNo7.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi1ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi1ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Worked case: clearing a checked ChkNagashi1ShaNo8 gives CheckState Unchecked and skips
    ''' GetShabanColor. ForeColor becomes FRCOLOR_SHABAN_CHKOFF and BackColor becomes
    ''' BGCOLOR_SHABAN_CHKOFF.
    ''' </summary>
    Private Sub ChkNagashi1ShaNo8_CheckedChanged(sender As Object, e As EventArgs) _
            Handles ChkNagashi1ShaNo8.CheckedChanged
        Try
            If ChkNagashi1ShaNo8.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(8)
                ChkNagashi1ShaNo8.ForeColor = tempColorStruct.frColor
                ChkNagashi1ShaNo8.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi1ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi1ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the ChkNagashi1ShaNo set. Its steps match the ChkNagashi2ShaNo9 handler apart from
    ''' the box named, so the two must be changed together if the colors for 9 are to stay the same
    ''' on both boxes.
    ''' </summary>
    Private Sub ChkNagashi1ShaNo9_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi1ShaNo9.CheckedChanged
        Try
            If ChkNagashi1ShaNo9.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(9)
                ChkNagashi1ShaNo9.ForeColor = tempColorStruct.frColor
                ChkNagashi1ShaNo9.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi1ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi1ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Begins the ChkNagashi2ShaNo set, the fourth set colored by this rule. Checking
    ''' ChkNagashi2ShaNo1 calls GetShabanColor(1), just as ChkBoxShaNo1 and ChkNagashi1ShaNo1 do.
    ''' </summary>
    Private Sub ChkNagashi2ShaNo1_CheckedChanged(sender As Object, e As EventArgs) _
            Handles ChkNagashi2ShaNo1.CheckedChanged
        Try
            If ChkNagashi2ShaNo1.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(1)
                ChkNagashi2ShaNo1.ForeColor = tempColorStruct.frColor
                ChkNagashi2ShaNo1.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi2ShaNo1.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi2ShaNo1.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' tempColorStruct exists only inside the Checked branch, so nothing from one check is kept for
    ''' the next, and every check repeats the lookup.
    ''' </summary>
    Private Sub ChkNagashi2ShaNo2_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi2ShaNo2.CheckedChanged
        Try
            If ChkNagashi2ShaNo2.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(2)
                ChkNagashi2ShaNo2.ForeColor = tempColorStruct.frColor
                ChkNagashi2ShaNo2.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi2ShaNo2.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi2ShaNo2.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' CheckState is read after the change, so the handler sees the new state. Going from Unchecked
    ''' to Checked takes the first branch, and the reverse takes the Else branch.
    ''' </summary>
    Private Sub ChkNagashi2ShaNo3_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi2ShaNo3.CheckedChanged
        Try
            If ChkNagashi2ShaNo3.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(3)
                ChkNagashi2ShaNo3.ForeColor = tempColorStruct.frColor
                ChkNagashi2ShaNo3.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi2ShaNo3.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi2ShaNo3.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ExceptionProcess is the only error path. The handler returns nothing and has no effect
    ''' beyond the two colors it sets on this box.
    ''' </summary>
    Private Sub ChkNagashi2ShaNo4_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi2ShaNo4.CheckedChanged
        Try
            If ChkNagashi2ShaNo4.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(4)
                ChkNagashi2ShaNo4.ForeColor = tempColorStruct.frColor
                ChkNagashi2ShaNo4.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi2ShaNo4.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi2ShaNo4.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The literal 5 and the control name are the only parts specific to this box. The test, lookup
    ''' and fallback match every other handler.
    ''' </summary>
    Private Sub ChkNagashi2ShaNo5_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi2ShaNo5.CheckedChanged
        Try
            If ChkNagashi2ShaNo5.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(5)
                ChkNagashi2ShaNo5.ForeColor = tempColorStruct.frColor
                ChkNagashi2ShaNo5.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi2ShaNo5.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi2ShaNo5.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checking this box does not change ChkNagashi1ShaNo6 or ChkBoxShaNo6, because each box is
    ''' recolored only by its own handler.
    ''' </summary>
    Private Sub ChkNagashi2ShaNo6_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi2ShaNo6.CheckedChanged
        Try
            If ChkNagashi2ShaNo6.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(6)
                ChkNagashi2ShaNo6.ForeColor = tempColorStruct.frColor
                ChkNagashi2ShaNo6.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi2ShaNo6.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi2ShaNo6.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Worked case: moving to Indeterminate from Unchecked raises CheckedChanged, because Checked
    ''' becomes True. The test here still fails, so the box keeps the unchecked constants.
    ''' </summary>
    Private Sub ChkNagashi2ShaNo7_CheckedChanged(sender As Object, e As EventArgs) _
                Handles ChkNagashi2ShaNo7.CheckedChanged
        Try
            If ChkNagashi2ShaNo7.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(7)
                ChkNagashi2ShaNo7.ForeColor = tempColorStruct.frColor
                ChkNagashi2ShaNo7.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi2ShaNo7.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi2ShaNo7.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The Handles clause names ChkNagashi2ShaNo8 directly, so if the box is moved to another
    ''' number, the event binding and the 8 in the body must change together.
    ''' </summary>
    Private Sub ChkNagashi2ShaNo8_CheckedChanged(sender As Object, e As EventArgs) _
            Handles ChkNagashi2ShaNo8.CheckedChanged
        Try
            If ChkNagashi2ShaNo8.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(8)
                ChkNagashi2ShaNo8.ForeColor = tempColorStruct.frColor
                ChkNagashi2ShaNo8.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi2ShaNo8.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi2ShaNo8.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checking ChkNagashi2ShaNo9 calls GetShabanColor(9). Together with ChkNagashi1ShaNo9,
    ''' ChkBoxShaNo9 and ChkF2Chaku2ShaNo9, four boxes take their checked colors from that same
    ''' argument.
    ''' </summary>
    Private Sub ChkNagashi2ShaNo9_CheckedChanged(sender As Object, e As EventArgs) _
            Handles ChkNagashi2ShaNo9.CheckedChanged
        Try
            If ChkNagashi2ShaNo9.CheckState = CheckState.Checked Then
                Dim tempColorStruct As ColorInfoStruct = mKeirinInvestorPE.KeirinInfo.GetShabanColor(9)
                ChkNagashi2ShaNo9.ForeColor = tempColorStruct.frColor
                ChkNagashi2ShaNo9.BackColor = tempColorStruct.bgColor
            Else
                ChkNagashi2ShaNo9.ForeColor = FRCOLOR_SHABAN_CHKOFF
                ChkNagashi2ShaNo9.BackColor = BGCOLOR_SHABAN_CHKOFF
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

End Class
