' Shared Windows Forms helpers for controls. Two handlers color a check box or radio button's text
' with the system highlight color while it is checked, and with normal control text otherwise. Any
' failure goes to ExceptionProcess. A third routine turns on double buffering for any control. The
' handlers have no Handles clause, so they act only once a form attaches them to a control's
' event.
Imports System.Windows.Forms
Module ControlCom

    ''' <summary>
    ''' チェックボックスが選択された時の色
    ''' </summary>
    Private FR_COLOR_CHK_ON As Color = SystemColors.Highlight

    ''' <summary>
    ''' チェックボックスが非選択の時の色
    ''' </summary>
    Private FR_COLOR_CHK_OFF As Color = SystemColors.ControlText

    Public Sub ChkBox_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' sender is converted implicitly, so a non-CheckBox sender throws here and the error
            ' is passed to ExceptionProcess.
            Dim cntl As CheckBox = sender
            ' An Indeterminate state counts as not checked and gets the off color.
            If cntl.CheckState = CheckState.Checked Then
                cntl.ForeColor = FR_COLOR_CHK_ON
            Else
                cntl.ForeColor = FR_COLOR_CHK_OFF
            End If
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try

    End Sub

    Public Sub RdoButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim cntl As RadioButton = sender
            If cntl.Checked = True Then
                cntl.ForeColor = FR_COLOR_CHK_ON
            Else
                cntl.ForeColor = FR_COLOR_CHK_OFF
            End If
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try

    End Sub


    ''' <summary>
    ''' ダブルバッファリングを有効にする
    ''' </summary>
    Public Sub EnableDoubleBuffering(ByVal control As Control)
        ' DoubleBuffered is protected, so it is set through reflection with NonPublic binding,
        ' which works on any Control without subclassing it.
        control.GetType().InvokeMember("DoubleBuffered",
            Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or
            Reflection.BindingFlags.SetProperty, Nothing, control, New Object() {True})
    End Sub

End Module
