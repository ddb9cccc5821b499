''' <summary>
''' 処理中の画面を出す。
''' </summary>
Friend Module ShoriChuKawari

    ''' <summary>
    ''' 用意された処理中フォームを、持ち主の上にモードレスで表示してすぐ戻る。
    ''' 呼び出し側はこの後フォームに部品を足して処理を続け、終われば Dispose する。
    ''' </summary>
    Public Sub Dasu(ByVal pForm As Form, ByVal pOwner As Form)
        If pOwner Is Nothing Then
            pForm.Show()
        Else
            pForm.Show(pOwner)
        End If
        pForm.BringToFront()
        ' 処理が画面スレッドで続くので、ここで描いておく。
        pForm.Refresh()
    End Sub

End Module
