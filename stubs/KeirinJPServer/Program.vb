' Stand-in for the racing site's JSON interface (https://keirin.jp/pc/json): the command that runs
' KeirinJPServer until it is stopped.
'   KeirinJPServer.exe [--url <base address>] [--data <data folder>]
' --url defaults to http://127.0.0.1:8811/pc/json, the KeirinJPJsonUrl value in the program's
' App.config; --data defaults to the data folder beside this program (the day 2024-05-29).
Module Program

    Sub Main(ByVal pArgs As String())
        Dim wUrl As String = "http://127.0.0.1:8811/pc/json"
        Dim wData As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
        For i As Integer = 0 To pArgs.Length - 2
            If pArgs(i) = "--url" Then wUrl = pArgs(i + 1)
            If pArgs(i) = "--data" Then wData = IO.Path.GetFullPath(pArgs(i + 1))
        Next

        Using wServer As New KeirinJPServer(wUrl, wData)
            wServer.Start()
            Console.WriteLine("KeirinJPServer: answering {0} from {1}", wUrl, wData)
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Using
    End Sub

End Module
