' Designer-generated half of a Windows Forms race-card form. Dispose frees the designer's
' component container and then the base form. The fields hold per-race state: the current time,
' the phone-closing and start times, odds and kaime arrays, race details and the racer list.
Option Explicit On
Option Strict On
Imports KeirinCom.ComFunction
Imports KeirinCom
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit dispose; the finalizer path skips
        ' straight to the base call.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths, after the components, so the form's own resources go last.
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ' C1FlexGridRaceCard1の1コマ当たりのDrawingSize

    ' 一覧のソート列を意味する。

    Dim _NowNow As DateTime
    Dim _NnowYyyyMMddHHmmss As String
    Dim _TimeAlertDiff As Long          ' 発走までの残時間（分）を保存する。

    ' -- 20111012 速報系と映像系画面の動作を分けるためのフラグ

    ' 以下、競争情報
    Dim _Denwashimekiri As String
    Dim _DenwaShimekiriDateTime As DateTime
    Dim _ShussoTime As String              'レースの出走時刻を保存する。
    Dim _ShussoDateTime As DateTime              'レースの出走時刻を保存する。

    ' 調整後オッズを保存する。
    Dim _Odds() As OddsCom.OddsStruct
    ''' <summary>
    ''' Like _Odds, this has no bounds, so it is Nothing until an array is assigned.
    ''' </summary>
    Dim _Kaime() As KaimeCom.KaimeStruct

    ' 速報オッズのソート順を意味する。
    ' 速報オッズのソート順を意味する。

    ' 以下、レース詳細情報
    Dim _Kaisaibi As String
    Dim _KaijyoNo As String
    Dim _RaceNo As String
    Dim _EncPrmR As String
    Dim _RaceName As String
    Dim _Nichime As Integer
    Dim _NichimeMoji As String
    Dim _Grade As String
    Dim _GradeMoji As String
    Dim _Title As String

    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until assigned; check before reading Length.
    ''' </summary>
    Dim _ShussoHyo() As KeirinCom.KeirinJPDataAccess.RacerInfoStruct

    'C1FlexGridRaceCard1の列Index をクラスモジュールの使用する列名に対応づける。

    ' -- START 売上画面のオッズ/オッズ前日変換割合入力対応
    ' オッズ調整

    ' -- END 売上画面のオッズ/オッズ前日変換割合入力対応

End Class
