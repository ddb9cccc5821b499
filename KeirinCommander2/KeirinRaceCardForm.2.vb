' Builds a race-card window for the race given by _Kaisaibi, _KaijyoNo and _RaceNo, and loads
' every grid on it when the form is constructed. The constructor runs in a fixed order: form and
' grid rendering settings, shared FlexGridCom handlers, grid styles and clearing, then data
' loading, and finally the two timers. Data loading covers race info, the entry list (merge-sorted
' by _SORT_COL), odds, odds adjustment and text, kaime and payouts. The seven RdoOddsKachishiki
' buttons share one handler. It saves the chosen value to the current-user registry and refills
' _Odds through the same DBAccess.GetOddsInfo and SetOdds path the constructor uses. That saved
' value is what the constructor reads back the next time a form opens.
Imports KeirinCommander2.DBAccess
Imports KeirinCom
Imports KeirinCom.KeirinJPDataAccess
Imports mKeirinInvestorPE
Imports C1.Win.C1FlexGrid

Partial Friend Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

#Region "define variable"
    Private _WidthKyosoTokuten As Integer = 50          '単項目列の幅（競争得点）
    Private _WidthChakuRitsu As Integer = 40            '単項目列の幅（着率）
    Private _WidthShijiRitsu As Integer = 40            '単項目列の幅（支持率）
    Private _WidthChakusu As Integer = 28               '単項目列の幅（着数）
    Private _WidthTaisenSeiseki As Integer = 47            '単項目列の幅（対戦成績）
    ''' <summary>
    ''' Fore colours for the odds-type radio buttons, applied by RdoOddsKachishiki_CheckedChanged to
    ''' show which button is checked.
    ''' </summary>
    Private FR_COLOR_CHK_ON As System.Drawing.Color = System.Drawing.SystemColors.Highlight
    Private FR_COLOR_CHK_OFF As System.Drawing.Color = System.Drawing.SystemColors.ControlText

    Private _ColIndex1 As Integer = 6
    Private _ColIndex2 As Integer = 7
    Private _ColIndex3 As Integer = 8
    Private _TimeAlertSound1 As Integer = 0
    Private _TimeAlertSound2 As Integer = 0
    Private _DrawaStatus As Integer = 0
    Private _TimeAlertSecond1 As Integer = 300 '5min
    Private _TimeAlertSecond2 As Integer = 120 '2min
    Private _TimeAlertSecond3 As Integer = 60 '1min
    Private _DenwaShimekiriAlertColor As String = "Off"
    Private _TimeAlartFlg As String = "0"
    Private _ChushiFlg As Integer = 1
    ''' <summary>
    ''' Declared with upper bound 7, so indexes 0 to 7 exist; the constructor fills only 1 to 7, one
    ''' slot per odds type, and leaves index 0 unset.
    ''' </summary>
    Private _OddsAdjustmentPercentage(7) As Decimal
    Private _KaimeSort As Integer = 1
    Private _OddsSort As Integer = 3
    Private _TokutenMax As Decimal = 0.0
    Private _TokutenMin As Decimal = 0.0
    Private _LineKeitai As String = ""
    Private _YosoKaime As String = ""

    ''' <summary>
    ''' Same 0 to 7 shape as _OddsAdjustmentPercentage; _OddsMoji is filled for indexes 1 to 7 in
    ''' the constructor, index 0 stays Nothing.
    ''' </summary>
    Private _OddsTime(7) As String
    Private _kekkaMoji(7) As String
    Private _OddsMoji(7) As String

    ''' <summary>
    ''' Grid column indexes numbered contiguously from 0 to 76, one per column; inserting a column
    ''' means renumbering every index after it.
    ''' </summary>
    Private _COL_SHABAN As Integer = 0
    Private _COL_WAKUBAN As Integer = 1
    Private _COL_SENSHU_SIMEI As Integer = 2
    Private _COL_TOROKUBANGO As Integer = 3
    Private _COL_AGE As Integer = 4
    Private _COL_SOTSUGYOKI As Integer = 5
    Private _COL_KYUHAN_ZENKI As Integer = 6
    Private _COL_KYUHAN_NOW As Integer = 7
    Private _COL_GEARBAISOKU_B As Integer = 8
    Private _COL_GEARBAISOKU_A As Integer = 9
    Private _COL_SHIKKAKUTEN As Integer = 10
    Private _COL_HOMEBANK As Integer = 11
    Private _COL_HUKEN As Integer = 12
    Private _COL_LINEGROUP As Integer = 13
    Private _COL_KYAKUSHITSU As Integer = 14
    Private _COL_MARKIN As Integer = 15
    Private _COL_SENSHU_COMMENT As Integer = 16
    Private _COL_TYO4M_KYOSOTOKUTEN As Integer = 17
    Private _COL_TYO4M_CHAKU1_CNT As Integer = 18
    Private _COL_TYO4M_CHAKU2_CNT As Integer = 19
    Private _COL_TYO4M_CHAKU3_CNT As Integer = 20
    Private _COL_TYO4M_CHAKU_GAI_CNT As Integer = 21
    Private _COL_TYO4M_NIGE_CNT As Integer = 22
    Private _COL_TYO4M_MAKURI_CNT As Integer = 23
    Private _COL_TYO4M_SASHI_CNT As Integer = 24
    Private _COL_TYO4M_MARK_CNT As Integer = 25
    Private _COL_TYO4M_POSITION_B_CNT As Integer = 26
    Private _COL_TYO4M_POSITION_H_CNT As Integer = 27
    Private _COL_TYO4M_POSITION_S_CNT As Integer = 28
    Private _COL_TYO4M_SHORITSU As Integer = 29
    Private _COL_TYO4M_RENRITSU2 As Integer = 30
    Private _COL_TYO4M_RENRITSU3 As Integer = 31
    Private _COL_TYO1Y_CHAKU1_CNT As Integer = 32
    Private _COL_TYO1Y_CHAKU2_CNT As Integer = 33
    Private _COL_TYO1Y_CHAKU3_CNT As Integer = 34
    Private _COL_TYO1Y_CHAKU_GAI_CNT As Integer = 35
    Private _COL_TYO1Y_NIGE_CNT As Integer = 36
    Private _COL_TYO1Y_MAKURI_CNT As Integer = 37
    Private _COL_TYO1Y_SASHI_CNT As Integer = 38
    Private _COL_TYO1Y_MARK_CNT As Integer = 39
    Private _COL_TYO1Y_POSITION_B_CNT As Integer = 40
    Private _COL_TYO1Y_POSITION_H_CNT As Integer = 41
    Private _COL_TYO1Y_POSITION_S_CNT As Integer = 42
    Private _COL_TYO1Y_SHORITSU As Integer = 43
    Private _COL_TYO1Y_RENRITSU2 As Integer = 44
    Private _COL_TYO1Y_RENRITSU3 As Integer = 45
    Private _COL_KONSETSU_SEISEKI1 As Integer = 46
    Private _COL_KONSETSU_SEISEKI2 As Integer = 47
    Private _COL_KONSETSU_SEISEKI3 As Integer = 48
    Private _COL_KONSETSU_SEISEKI4 As Integer = 49
    Private _COL_TAISENSEISEKI_SOGO As Integer = 50
    Private _COL_TAISENSEISEKI_FOR_SHABAN1 As Integer = 51
    Private _COL_TAISENSEISEKI_FOR_SHABAN2 As Integer = 52
    Private _COL_TAISENSEISEKI_FOR_SHABAN3 As Integer = 53
    Private _COL_TAISENSEISEKI_FOR_SHABAN4 As Integer = 54
    Private _COL_TAISENSEISEKI_FOR_SHABAN5 As Integer = 55
    Private _COL_TAISENSEISEKI_FOR_SHABAN6 As Integer = 56
    Private _COL_TAISENSEISEKI_FOR_SHABAN7 As Integer = 57
    Private _COL_TAISENSEISEKI_FOR_SHABAN8 As Integer = 58
    Private _COL_TAISENSEISEKI_FOR_SHABAN9 As Integer = 59
    Private _COL_2RT_1CHAKU_SHIJIRITSU As Integer = 60
    Private _COL_2RT_2CHAKU_SHIJIRITSU As Integer = 61
    Private _COL_2RT_GOSEI_SHIJIRITSU As Integer = 62
    Private _COL_3RT_1CHAKU_SHIJIRITSU As Integer = 63
    Private _COL_3RT_2CHAKU_SHIJIRITSU As Integer = 64
    Private _COL_3RT_3CHAKU_SHIJIRITSU As Integer = 65
    Private _COL_3RT_GOSEI_SHIJIRITSU As Integer = 66
    Private _COL_KEKKA_CHAKUJYUN As Integer = 67
    Private _COL_KEKKA_CHAKUSA As Integer = 68
    Private _COL_KEKKA_AGARI As Integer = 69
    Private _COL_KEKKA_KIMARITE As Integer = 70
    Private _COL_KEKKA_POSITION As Integer = 71
    Private _COL_KEKKA_KOJINJYOKYO As Integer = 72
    Private _COL_MARK_KYOSOTOKUTEN As Integer = 73
    Private _COL_MARK_2RT_GOSEI_SHIJIRITSU As Integer = 74
    Private _COL_MARK_3RT_GOSEI_SHIJIRITSU As Integer = 75
    Private _COL_MARK_BACKCOUNT As Integer = 76

    ''' <summary>
    ''' Field initializers run in declaration order within this file, so _COL_HUKEN already holds 12
    ''' here; moving this line above the column block would make the initial sort column 0.
    ''' </summary>
    Dim _SORT_COL As Integer = _COL_HUKEN
    Dim _OddsKachishiki As New ArrayList()

    ''' <summary>
    ''' These buttons are created here rather than by the designer and carry no Handles clause; the
    ''' constructor attaches RdoOddsKachishiki_CheckedChanged to each with AddHandler.
    ''' </summary>
    Friend WithEvents RdoOddsKachishiki1 As New RadioButton()
    Friend WithEvents RdoOddsKachishiki2 As New RadioButton()
    Friend WithEvents RdoOddsKachishiki3 As New RadioButton()
    Friend WithEvents RdoOddsKachishiki4 As New RadioButton()
    Friend WithEvents RdoOddsKachishiki5 As New RadioButton()
    Friend WithEvents RdoOddsKachishiki6 As New RadioButton()
    Friend WithEvents RdoOddsKachishiki7 As New RadioButton()
#End Region

    ''' <summary>
    ''' Runs whenever any odds-type button changes state, both when a button gains and when it loses
    ''' its check, so a single switch can reload odds more than once.
    ''' </summary>
    Public Sub RdoOddsKachishiki_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ' Implicit conversion of sender; a sender that is not a RadioButton throws here, and
            ' the exception goes to ExceptionProcess.
            Dim rdo As RadioButton = sender
            If rdo.Checked Then
                rdo.ForeColor = FR_COLOR_CHK_ON
            Else
                rdo.ForeColor = FR_COLOR_CHK_OFF
            End If

            ' The odds type is read from the current selection, not from the sender, so the button
            ' that just lost its check still saves and loads the selected type.
            Dim oddsKachishiki As Integer = GetOddsKachishiki()
            ' Stored as a string under "Kachishiki"; the constructor reads this same key back with
            ' "6" as the default.
            RegistryCom.SaveCurrentUserRegistry(REG_ODDS_HYO_SUBKEY, "Kachishiki", oddsKachishiki.ToString())
            ' Reloads with the current _OddsSort order, replacing the previous _Odds before
            ' SetOdds redraws the odds grid.
            _Odds = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, oddsKachishiki, _OddsSort)
            SetOdds()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' pKaisaibi is split by fixed positions for the title, characters 1-4, 5-6 and 7-8 becoming
    ''' the 年, 月 and 日 parts; Mid returns a shorter or empty piece rather than throwing when the
    ''' string is short.
    ''' </summary>
    Public Sub New(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Try

            ' These styles double-buffer the form itself; the grids get their own double buffering
            ' further down through ControlCom.
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            Me.SetStyle(ControlStyles.UserPaint, True)
            ' The timers stay off while loading and are switched on only at the end of the Try
            ' block, so any exception during loading leaves both timers disabled.
            Timer1.Enabled = False
            Timer2.Enabled = False

            _Kaisaibi = pKaisaibi
            _KaijyoNo = pKaijyoNo
            _RaceNo = pRaceNo

            Me.Icon = My.Resources.softicon
            Me.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日 " & KeirinInfo.GetKaijyoCompactName(_KaijyoNo) & " " & _RaceNo & "R"

            Me.BackgroundImage = My.Resources.titleBack3
            Me.BackgroundImageLayout = ImageLayout.Tile
            C1DockingTab1.BackgroundImage = My.Resources.titleBack3
            C1DockingTab1.BackgroundImageLayout = ImageLayout.Tile

            'ダブルバッファリング
            ControlCom.EnableDoubleBuffering(C1FlexGridRaceInfo1)
            ControlCom.EnableDoubleBuffering(C1FlexGridRaceInfo2)
            ControlCom.EnableDoubleBuffering(C1FlexGridNarabiYoso)
            ControlCom.EnableDoubleBuffering(C1FlexGridRaceCard1)
            ControlCom.EnableDoubleBuffering(C1FlexGridRaceCard2)
            ControlCom.EnableDoubleBuffering(C1FlexGridHaraimodoshi)
            ControlCom.EnableDoubleBuffering(C1FlexGridSelectOddsKachishiki)
            ControlCom.EnableDoubleBuffering(C1FlexGridType1OddsHyo)
            ControlCom.EnableDoubleBuffering(C1FlexGridKaimeHyo)
            ControlCom.EnableDoubleBuffering(C1FlexGridKaimeHyoTotal)
            ControlCom.EnableDoubleBuffering(C1FlexGridKishuRitsuBubseki1)
            ControlCom.EnableDoubleBuffering(C1FlexGridKishuRitsuBubseki2)
            ControlCom.EnableDoubleBuffering(C1FlexGridKishuRitsuBubseki3)
            ControlCom.EnableDoubleBuffering(C1FlexGridYoso)

            'イベント
            AddHandler RdoOddsKachishiki1.CheckedChanged, AddressOf Me.RdoOddsKachishiki_CheckedChanged
            AddHandler RdoOddsKachishiki2.CheckedChanged, AddressOf Me.RdoOddsKachishiki_CheckedChanged
            AddHandler RdoOddsKachishiki3.CheckedChanged, AddressOf Me.RdoOddsKachishiki_CheckedChanged
            AddHandler RdoOddsKachishiki4.CheckedChanged, AddressOf Me.RdoOddsKachishiki_CheckedChanged
            AddHandler RdoOddsKachishiki5.CheckedChanged, AddressOf Me.RdoOddsKachishiki_CheckedChanged
            AddHandler RdoOddsKachishiki6.CheckedChanged, AddressOf Me.RdoOddsKachishiki_CheckedChanged
            AddHandler RdoOddsKachishiki7.CheckedChanged, AddressOf Me.RdoOddsKachishiki_CheckedChanged

            ' The same nine grids get mouse enter/leave handling, owner-draw mode and the shared
            ' OwnerDrawCell handler; the odds, kaime, payout and odds-type grids are left out of
            ' all three.
            AddHandler C1FlexGridRaceInfo1.MouseEnterCell, AddressOf FlexGridCom.C1FlexGrid_MouseEnterCell
            AddHandler C1FlexGridRaceInfo2.MouseEnterCell, AddressOf FlexGridCom.C1FlexGrid_MouseEnterCell
            AddHandler C1FlexGridNarabiYoso.MouseEnterCell, AddressOf FlexGridCom.C1FlexGrid_MouseEnterCell
            AddHandler C1FlexGridRaceCard1.MouseEnterCell, AddressOf FlexGridCom.C1FlexGrid_MouseEnterCell
            AddHandler C1FlexGridRaceCard2.MouseEnterCell, AddressOf FlexGridCom.C1FlexGrid_MouseEnterCell
            AddHandler C1FlexGridKishuRitsuBubseki1.MouseEnterCell, AddressOf FlexGridCom.C1FlexGrid_MouseEnterCell
            AddHandler C1FlexGridKishuRitsuBubseki2.MouseEnterCell, AddressOf FlexGridCom.C1FlexGrid_MouseEnterCell
            AddHandler C1FlexGridKishuRitsuBubseki3.MouseEnterCell, AddressOf FlexGridCom.C1FlexGrid_MouseEnterCell
            AddHandler C1FlexGridYoso.MouseEnterCell, AddressOf FlexGridCom.C1FlexGrid_MouseEnterCell

            AddHandler C1FlexGridRaceInfo1.MouseLeaveCell, AddressOf FlexGridCom.C1FlexGrid_MouseLeaveCell
            AddHandler C1FlexGridRaceInfo2.MouseLeaveCell, AddressOf FlexGridCom.C1FlexGrid_MouseLeaveCell
            AddHandler C1FlexGridNarabiYoso.MouseLeaveCell, AddressOf FlexGridCom.C1FlexGrid_MouseLeaveCell
            AddHandler C1FlexGridRaceCard1.MouseLeaveCell, AddressOf FlexGridCom.C1FlexGrid_MouseLeaveCell
            AddHandler C1FlexGridRaceCard2.MouseLeaveCell, AddressOf FlexGridCom.C1FlexGrid_MouseLeaveCell
            AddHandler C1FlexGridKishuRitsuBubseki1.MouseLeaveCell, AddressOf FlexGridCom.C1FlexGrid_MouseLeaveCell
            AddHandler C1FlexGridKishuRitsuBubseki2.MouseLeaveCell, AddressOf FlexGridCom.C1FlexGrid_MouseLeaveCell
            AddHandler C1FlexGridKishuRitsuBubseki3.MouseLeaveCell, AddressOf FlexGridCom.C1FlexGrid_MouseLeaveCell
            AddHandler C1FlexGridYoso.MouseLeaveCell, AddressOf FlexGridCom.C1FlexGrid_MouseLeaveCell

            ' OwnerDrawCell is raised only when DrawMode is OwnerDraw, so the handlers attached
            ' below do nothing for a grid left out of this list.
            C1FlexGridRaceInfo1.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
            C1FlexGridRaceInfo2.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
            C1FlexGridNarabiYoso.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
            C1FlexGridRaceCard1.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
            C1FlexGridRaceCard2.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
            C1FlexGridKishuRitsuBubseki1.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
            C1FlexGridKishuRitsuBubseki2.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
            C1FlexGridKishuRitsuBubseki3.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
            C1FlexGridYoso.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw

            AddHandler C1FlexGridRaceInfo1.OwnerDrawCell, AddressOf FlexGridCom.C1FlexGrid_OwnerDrawCell
            AddHandler C1FlexGridRaceInfo2.OwnerDrawCell, AddressOf FlexGridCom.C1FlexGrid_OwnerDrawCell
            AddHandler C1FlexGridNarabiYoso.OwnerDrawCell, AddressOf FlexGridCom.C1FlexGrid_OwnerDrawCell
            AddHandler C1FlexGridRaceCard1.OwnerDrawCell, AddressOf FlexGridCom.C1FlexGrid_OwnerDrawCell
            AddHandler C1FlexGridRaceCard2.OwnerDrawCell, AddressOf FlexGridCom.C1FlexGrid_OwnerDrawCell
            AddHandler C1FlexGridKishuRitsuBubseki1.OwnerDrawCell, AddressOf FlexGridCom.C1FlexGrid_OwnerDrawCell
            AddHandler C1FlexGridKishuRitsuBubseki2.OwnerDrawCell, AddressOf FlexGridCom.C1FlexGrid_OwnerDrawCell
            AddHandler C1FlexGridKishuRitsuBubseki3.OwnerDrawCell, AddressOf FlexGridCom.C1FlexGrid_OwnerDrawCell
            AddHandler C1FlexGridYoso.OwnerDrawCell, AddressOf FlexGridCom.C1FlexGrid_OwnerDrawCell

            '出走表初期セット
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridRaceInfo1)
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridRaceInfo2)
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridNarabiYoso)
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridRaceCard1)
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridRaceCard2)
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridSelectOddsKachishiki)
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridType1OddsHyo)
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridKaimeHyo)
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridKaimeHyoTotal)
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridHaraimodoshi)
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridKishuRitsuBubseki1)
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridKishuRitsuBubseki2)
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridKishuRitsuBubseki3)
            FlexGridCom.SetFlexGridCellStyle(C1FlexGridYoso)

            ClearC1FlexGridRaceInfo1()
            ClearC1FlexGridRaceInfo2()
            ClearC1FlexGridNarabiYoso()
            ClearC1FlexGridRaceCard(1)
            ClearC1FlexGridRaceCard(2)
            ClearC1FlexGridHaraimodoshi()
            ClearC1FlexGridSelectOddsKachishiki()
            ClearC1FlexGridOddsHyo()
            ClearC1FlexGridKaimeHyo()
            CalcC1FlexGridKaimeHyoSize()
            ClearC1FlexGridKaimeHyoTotal()

            ClearC1FlexGridKishuRitsuBubseki1()
            ClearC1FlexGridKishuRitsuBubseki2()
            ClearC1FlexGridKishuRitsuBubseki3()

            ClearC1FlexGridYoso()

            ' C1FlexGridKaimeHyo is the only grid here given a BeforeEdit handler.
            AddHandler C1FlexGridKaimeHyo.BeforeEdit, AddressOf FlexGridCom.FlexGrid_BeforeEdit

            'レースデータ読み込み
            ReadRaceInfo()

            'レースデータ取得
            _ShussoHyo = GetShussoHyo(_Kaisaibi, _KaijyoNo, _RaceNo)

            '競争得点の最大最小値を取得
            CalcKyosoTokutenMaxMin()

            'マージソートの比較用配列をDimする(マージソートは破壊的ソートです)
            Dim sharray(UBound(_ShussoHyo)) As RacerInfoStruct
            ' Sorts elements 1 to UBound(_ShussoHyo) by _SORT_COL, which starts as _COL_HUKEN
            ' (12), and element 0 is not part of the sort; sharray has the same upper bound, so
            ' with UBound 9 both arrays have 10 slots.
            ShussohyoMergeSort1(_SORT_COL, _ShussoHyo, sharray, 1, UBound(_ShussoHyo))
            '順位予想表 セット
            SetNarabiYoso()

            ' Fills both race-card layouts with the same ids 1 and 2 that were passed to
            ' ClearC1FlexGridRaceCard.
            For sortID = 1 To 2
                SetShussoHyo(sortID)
            Next

            ' Defaults to "6" when no value is saved; the string is converted implicitly to
            ' Integer, so a non-numeric stored value throws and ends construction in the Catch.
            Dim iOdds_Kachishiki As Integer = RegistryCom.GetCurrentUserRegistry(REG_ODDS_HYO_SUBKEY, "Kachishiki", "6")
            ' Setting Checked raises CheckedChanged, whose handler is already attached, so that
            ' handler saves the type and loads odds once before the explicit load below. A value
            ' outside 1 to 7 checks no button but is still passed to GetOddsInfo.
            If iOdds_Kachishiki = 1 Then
                RdoOddsKachishiki1.Checked = True
            ElseIf iOdds_Kachishiki = 2 Then
                RdoOddsKachishiki2.Checked = True
            ElseIf iOdds_Kachishiki = 3 Then
                RdoOddsKachishiki3.Checked = True
            ElseIf iOdds_Kachishiki = 4 Then
                RdoOddsKachishiki4.Checked = True
            ElseIf iOdds_Kachishiki = 5 Then
                RdoOddsKachishiki5.Checked = True
            ElseIf iOdds_Kachishiki = 6 Then
                RdoOddsKachishiki6.Checked = True
            ElseIf iOdds_Kachishiki = 7 Then
                RdoOddsKachishiki7.Checked = True
            End If
            'オッズ取得
            _Odds = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, iOdds_Kachishiki, _OddsSort)
            ' Loads odds again with the registry value, so _Odds ends up matching iOdds_Kachishiki
            ' even if no button was checked above.
            SetOdds()

            'オッズ調整
            For ix = 1 To 7
                ' Each of the seven odds types has its own registry value, with
                ' REG_INI_ODDS_ADJUSTMENT_PERCENTAGE as the default. CType converts it to Integer
                ' before it is stored in the Decimal array, so a fractional stored value is
                ' rounded.
                _OddsAdjustmentPercentage(ix) = CType(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds" & ix & "AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString), Integer)
            Next
            For ix = 1 To 7
                ' One GetOddsMoji query per odds type, seven in all, filling indexes 1 to 7.
                _OddsMoji(ix) = DBAccess.GetOddsMoji(_Kaisaibi, _KaijyoNo, _RaceNo, ix)
            Next

            ' Kaime is reordered by _KaimeSort (initially 1) before KaimeSet displays it, and
            ' KaimeTotalSet runs only after the list is in place.
            _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
            _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
            KaimeSet()

            KaimeTotalSet()


            '払い戻し
            HaraimodoshiSet(_Kaisaibi, _KaijyoNo, _RaceNo)

            '締め切り残り時間
            SetTimeColor()

            ' Intervals are in milliseconds: Timer1 every half second, Timer2 every second.
            Timer1.Interval = 500
            Timer2.Interval = 1000

            Timer1.Enabled = True
            Timer2.Enabled = True
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

End Class
