''' <summary>
''' Web関係の共通処理。ブラウザでURLを開く処理は KeirinCom.KeirinWeb.WebNavigate にある。
''' </summary>
Public Class WebCom

End Class
