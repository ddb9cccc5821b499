' Dialog that builds a list of bet combinations for one race, taken from stored pre-adjustment
' purchase odds and identified by the meeting date, venue code and race number given to the
' constructor. Each of three buttons fetches the odds for the chosen bet type through
' DBAccess.GetOddsInfo. It then selects entries by an odds threshold with a count cap, by an odds
' range, or by a position range. Each handler makes two passes: the first counts matches to size
' _Addkaime, and the second fills it from index 1, leaving index 0 unused, before the form closes
' with OK.
Partial Friend Class KaimeAddForm
    Inherits System.Windows.Forms.Form

    Private BGCOLOR_SHABAN_CHKOFF As System.Drawing.Color = System.Drawing.Color.Transparent

    Private FRCOLOR_SHABAN_CHKOFF As System.Drawing.Color = System.Drawing.Color.Black

    ''' <summary>
    ''' Odds label strings for bet types 1 to 7, filled in the constructor; index 0 is never set.
    ''' </summary>
    Private _OddsMoji(7) As String

    '**************************************************************************************************
    '内容　：　指定オッズの手動入力、テンキー展開
    '引数　：　sender - イベント発生元
    '         　e - イベント データ
    '戻り値：　無し
    Private Sub BtnOddsBorderTenkai_Click(sender As System.Object, e As System.EventArgs) Handles BtnOddsBorderTenkai.Click

        Try

            ' Clearing to a single empty slot first means an exception before the final ReDim
            ' leaves no rows from an earlier run.
            ReDim _Addkaime(0)

            Dim wOdds As Decimal = NumericUpDownOddsBorderOdds.Value

            Dim wTensu As Integer = NumericUpDownOddsBorderTensu.Value

            ' Combo position 0 maps to bet type 1; with nothing selected SelectedIndex is -1, so
            ' the type becomes 0.
            Dim wKachishiki As Integer = CboOddsBorderKaimeKakeshiki.SelectedIndex + 1

            Dim wOddsInfo() As KeirinCom.OddsCom.OddsStruct = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, wKachishiki, KeirinCom.OddsCom.OddsStruct.ODDSKBN.CHOSEIMAE_KONYU)

            Dim wCount As Integer = 0

            ' The first pass only counts matches, stopping once wTensu have been found, so the
            ' array can be sized exactly. A count of zero never equals wCount after its first
            ' increment, so no cap then applies. Example: odds 1.5, 3.0, 4.2 and 8.0 with a border
            ' of 3.0 and a count of 2 stop at 4.2 with wCount 2.
            For i = 1 To UBound(wOddsInfo)

                If wOddsInfo(i).odds >= wOdds Then

                    wCount = wCount + 1

                    If wCount = wTensu Then
                        Exit For
                    End If

                End If

            Next

            ReDim _Addkaime(wCount)

            wCount = 0

            ' The second pass repeats the same test and stop rule, so it writes exactly the slots
            ' counted above, starting at index 1.
            For i = 1 To UBound(wOddsInfo)

                If wOddsInfo(i).odds >= wOdds Then

                    wCount = wCount + 1

                    _Addkaime(wCount).kachishiki = wKachishiki
                    _Addkaime(wCount).kachishikiMoji = mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(wKachishiki)
                    _Addkaime(wCount).kaime = wOddsInfo(i).kaime
                    _Addkaime(wCount).choseimaeKonyuOdds = wOddsInfo(i).odds

                    If wCount = wTensu Then
                        Exit For
                    End If

                End If

            Next

            ' OK marks success, and the selection stays in _Addkaime after the form closes.
            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()


        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    '**************************************************************************************************
    '内容　：　オッズ範囲の手動入力、テンキー展開
    '引数　：　sender - イベント発生元
    '         　e - イベント データ
    '戻り値：　無し
    Private Sub BtnOddsHaniTenkai_Click(sender As System.Object, e As System.EventArgs) Handles BtnOddsHaniTenkai.Click

        Try

            ReDim _Addkaime(0)

            Dim wOddsF As Decimal = NumericUpDownOddsHaniOddsF.Value

            Dim wOddsT As Decimal = NumericUpDownOddsHaniOddsT.Value

            Dim wKachishiki As Integer = CboOddsHaniKakeshiki.SelectedIndex + 1

            Dim wOddsInfo() As KeirinCom.OddsCom.OddsStruct = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, wKachishiki, KeirinCom.OddsCom.OddsStruct.ODDSKBN.CHOSEIMAE_KONYU)

            Dim wCount As Integer = 0

            For i = 1 To UBound(wOddsInfo)

                ' Both bounds are inclusive; if the lower bound exceeds the upper, nothing matches
                ' and only slot 0 remains.
                If wOddsInfo(i).odds >= wOddsF And wOddsInfo(i).odds <= wOddsT Then
                    wCount = wCount + 1
                End If

            Next

            ReDim _Addkaime(wCount)

            wCount = 0

            For i = 1 To UBound(wOddsInfo)

                If wOddsInfo(i).odds >= wOddsF And wOddsInfo(i).odds <= wOddsT Then

                    wCount = wCount + 1

                    _Addkaime(wCount).kachishiki = wKachishiki
                    _Addkaime(wCount).kachishikiMoji = mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(wKachishiki)
                    _Addkaime(wCount).kaime = wOddsInfo(i).kaime
                    _Addkaime(wCount).choseimaeKonyuOdds = wOddsInfo(i).odds

                End If

            Next

            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()


        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    '**************************************************************************************************
    '内容　：　人気順でテンキー展開
    '引数　：　sender - イベント発生元
    '         　e - イベント データ
    '戻り値：　無し
    Private Sub BtnNinkiTenkai_Click(sender As System.Object, e As System.EventArgs) Handles BtnNinkiTenkai.Click

        Try

            Dim wInvestorNinkiF As Decimal = NumericUpDownNinkiNinkiF.Value

            Dim wInvestorNinkiT As Decimal = NumericUpDownNinkiNinkiT.Value

            Dim wKachishiki As Integer = CboNinkiKakeshiki.SelectedIndex + 1

            Dim wOddsInfo() As KeirinCom.OddsCom.OddsStruct = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, wKachishiki, KeirinCom.OddsCom.OddsStruct.ODDSKBN.CHOSEIMAE_KONYU)

            Dim wCount As Integer = 0

            Dim wNinki As Integer = 0

            ' Rank is the entry's position in the returned array, counted from 1, and the odds
            ' values are not examined. Example: a range of 2 to 4 over six entries copies entries
            ' 2, 3 and 4 into slots 1 to 3.
            For i = 1 To UBound(wOddsInfo)

                wNinki = wNinki + 1

                If wNinki >= wInvestorNinkiF And wNinki <= wInvestorNinkiT Then
                    wCount = wCount + 1
                End If

            Next

            ReDim _Addkaime(wCount)

            wCount = 0

            wNinki = 0

            For i = 1 To UBound(wOddsInfo)

                wNinki = wNinki + 1

                If wNinki >= wInvestorNinkiF And wNinki <= wInvestorNinkiT Then

                    wCount = wCount + 1

                    _Addkaime(wCount).kachishiki = wKachishiki
                    _Addkaime(wCount).kachishikiMoji = mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(wKachishiki)
                    _Addkaime(wCount).kaime = wOddsInfo(i).kaime
                    _Addkaime(wCount).choseimaeKonyuOdds = wOddsInfo(i).odds

                End If

            Next

            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

    Private Sub KaimeAddForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The race identifiers are stored before the label loop because GetOddsMoji is called with
    ''' them.
    ''' </summary>
    Public Sub New(pKaisaibi As String, pKaijyoNo As String, pRaceNo As String)

        MyBase.New()

        InitializeComponent()

        Me.Icon = My.Resources.Resources.softicon

        '開催日
        _Kaisaibi = pKaisaibi

        '会場コード
        _KaijyoNo = pKaijyoNo

        'レースNo
        _RaceNo = pRaceNo

        SetGamen_layout_KaimeAdd()

        '投資オッズ文字列
        For i = 1 To 7

            ' One query per bet type, 1 through 7, matching the array's upper bound.
            _OddsMoji(i) = DBAccess.GetOddsMoji(_Kaisaibi, _KaijyoNo, _RaceNo, i)

        Next

    End Sub

End Class
