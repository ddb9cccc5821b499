Imports KeirinCom

''' <summary>
''' The sort rules of OddsCom.GetSortOdds, which orders every odds table and gives KaimeAddForm its
''' popularity ranks (ODDSKBN.CHOSEIMAE_KONYU).
''' </summary>
Public Class OddsComTests

    Private Shared Function Odds(ByVal pKaime As String, ByVal pOdds As Decimal, Optional ByVal pKonyuOdds As Decimal = 0,
                                 Optional ByVal pUnit As Integer = 0, Optional ByVal pSelect As Integer = 0) As OddsCom.OddsStruct
        Dim w As OddsCom.OddsStruct
        w.kaime = pKaime
        w.odds = pOdds
        w.konyuOdds = pKonyuOdds
        w.haraimodoshiUnit = pUnit
        w.selectFlg = pSelect
        Return w
    End Function

    Private Shared ReadOnly DATA() As OddsCom.OddsStruct = {
        Odds("0", 1D), Odds("3-1", 0D, 2D, 300, 1), Odds("1-3", 8D, 0D, 100, 0), Odds("2-1", 3.5D, 9D, 300, 1), Odds("1-2", 8D, 2D, 500, 0)}

    Private Shared Function Order(ByVal pSort As Integer) As String
        Return String.Join(" ", New OddsCom().GetSortOdds(pSort, DATA).Skip(1).Select(Function(o) o.kaime))
    End Function

    <Fact>
    Public Sub OddsKeysSortAscendingWithMissingOddsLastAndTiesByKaime()
        ' 3 = CHOSEIMAE_KONYU (odds): the array position is the popularity rank.
        Assert.Equal("2-1 1-2 1-3 3-1", Order(OddsCom.OddsStruct.ODDSKBN.CHOSEIMAE_KONYU))
        ' 2: purchase odds.
        Assert.Equal("1-2 3-1 2-1 1-3", Order(2))
    End Sub

    <Fact>
    Public Sub UnitAndSelectionKeysSortDescendingWithTiesByKaime()
        Assert.Equal("1-2 2-1 3-1 1-3", Order(4))
        Assert.Equal("2-1 3-1 1-2 1-3", Order(5))
    End Sub

    <Fact>
    Public Sub KaimeKeySortsAscendingAndOtherKeysKeepTheOrder()
        Assert.Equal("1-2 1-3 2-1 3-1", Order(1))
        Assert.Equal("3-1 1-3 2-1 1-2", Order(0))
        ' Element 0 is copied, never sorted, and the caller's array stays as it was.
        Dim wSorted = New OddsCom().GetSortOdds(1, DATA)
        Assert.Equal("0", wSorted(0).kaime)
        Assert.Equal("3-1", DATA(1).kaime)
    End Sub

End Class
