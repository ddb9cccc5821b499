' Shows a message box forced above other windows by giving it an invisible topmost owner form,
' with the program's name added to the caption.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Reflection
Imports System.Diagnostics

Public Module TopMostBox
    Public Function Show(ByVal text As String, _
                         ByVal caption As String, _
                         ByVal buttons As MessageBoxButtons, _
                         ByVal icon As MessageBoxIcon) _
                         As DialogResult


        'キャプションにプログラム名を追加する場合
        caption = AddProgramName(caption)

        'オーナーになるフォームを作成する
        'デスクトップの左上の見えない位置にポイントする
        '１×１のサイズにする
        '最前面に表示し、タスクバーには表示しない
        Using f As New Form()
            ' The owner is 1×1, off-screen and has no taskbar button, so it is never seen. Its
            ' TopMost setting lifts the owned dialog above other applications.
            f.StartPosition = FormStartPosition.Manual
            f.Location = New Point(-10000, -10000)
            f.Size = New Size(1, 1)
            f.TopMost = True
            f.ShowInTaskbar = False
            ' Showing the form creates the window that acts as owner. Using disposes it once the
            ' dialog returns.
            f.Show()

            'オーナーを指定してMessageBoxを表示する
            Return MessageBox.Show(f, _
                                   text, caption, _
                                   buttons, icon _
                                   )
        End Using
    End Function

    ''' <summary>
    ''' For example, a program name "App" with caption "Error" gives "App - Error", while "App
    ''' Error" stays unchanged and an empty caption gives "App".
    ''' </summary>
    Private Function AddProgramName(ByVal caption As String) As String
        Dim programName As String = ""
        Dim asm As Assembly = Assembly.GetEntryAssembly()
        If asm IsNot Nothing Then
            programName = asm.GetName().Name
        Else
            programName = Process.GetCurrentProcess().ProcessName
        End If
        If String.IsNullOrEmpty(caption) Then
            'captionが空の時
            Return programName
        End If
        If String.IsNullOrEmpty(programName) OrElse caption.Contains(programName) Then
            'programNameが空の時
            '既にcaptionにprogramNameが含まれている時
            Return caption
        End If
        Return programName & " - " & caption
    End Function
End Module
