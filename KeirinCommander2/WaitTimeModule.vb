''' <summary>
''' Pauses the caller, either by pumping Windows Forms messages between short sleeps so the UI stays
''' responsive, or by blocking outright.
''' </summary>
Module WaitTimeModule

    Public Sub WaitTime(ByVal pTime As Double)

        Dim waitUntil As System.DateTime
        waitUntil = Now.AddSeconds(pTime)
        ' The test comes after the body, so zero seconds still waits 50 ms.
        Do
            System.Threading.Thread.Sleep(50)
            System.Windows.Forms.Application.DoEvents()
        Loop While Now <= waitUntil

    End Sub

    Public Sub WaitTime2(pTime As Integer)

        ' Converts seconds to milliseconds, so 3 gives 3000.
        System.Threading.Thread.Sleep(pTime * 1000)

    End Sub

    Public Sub WaitTimeAfterWebNavigateDoevents()
        System.Threading.Thread.Sleep(250)
        System.Windows.Forms.Application.DoEvents()

    End Sub

End Module
