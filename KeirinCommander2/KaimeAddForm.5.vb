' Turns ticked numbers from three rows of nine checkboxes into lists of two- or three-number bet
' combinations, with one builder per button and pattern. Each click handler calls its builder. The
' builder copies its checkbox row into a flag array, counts the qualifying combinations in one
' pass, sizes the shared _Addkaime array to that count, then fills it in a second pass with
' identical loops. Each entry gets a kachishiki code (2 for pairs, 6 for triples), that code's
' display text, a hyphen-joined kaime string and an odds value from DBAccess. A builder returns 1
' only when at least one entry was produced, and only then does the handler set DialogResult.OK
' and close the form, leaving the entries in _Addkaime.
Partial Class KaimeAddForm
    Inherits System.Windows.Forms.Form

#Region "変数定義"
#End Region

#Region "ボックス手動展開２ボタン押下"
    ''' <summary>
    ''' Runs BoxTenkai2T, which fills _Addkaime with ordered pairs of ticked box numbers.
    ''' </summary>
    Private Sub BtnBoxTenkai2RT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBoxTenkai2RT.Click
        Try
            ' A result of 1 means at least one entry exists. A result of 0, from an empty result
            ' or a caught exception, keeps the form open so the user can change the ticks.
            If BoxTenkai2T() = 1 Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            ' The builder catches its own exceptions, so this only handles failures from the
            ' builder call itself, from setting DialogResult, or from closing the form.
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
#End Region


#Region "ながし１手動展開２ボタン押下"
    ''' <summary>
    ''' Runs Nagashi1Tenkai2T, which pairs each ticked first-row number with every other number in
    ''' second place.
    ''' </summary>
    Private Sub BtnNagashi1Tenkai2RT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNagashi1Tenkai2RT.Click
        Try
            ' Closes with OK only when the builder reports at least one pair. Otherwise the dialog
            ' stays up.
            If Nagashi1Tenkai2T() = 1 Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
#End Region


#Region "ながし１手動展開３ボタン押下"
    ''' <summary>
    ''' Runs Nagashi1Tenkai3T, which builds triples with a ticked first-row number in first place.
    ''' </summary>
    Private Sub BtnNagashi1Tenkai3RT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNagashi1Tenkai3RT.Click
        Try
            ' A result of 0 leaves the form open, whether the selection was empty or the builder
            ' hit an exception.
            If Nagashi1Tenkai3T() = 1 Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
#End Region


#Region "ながし２手動展開２ボタン押下"
    ''' <summary>
    ''' Runs Nagashi2Tenkai2T, which builds pairs with a ticked second-row number in second place.
    ''' </summary>
    Private Sub BtnNagashi2Tenkai2RT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNagashi2Tenkai2RT.Click
        Try
            ' Only a result of 1 closes the dialog and passes _Addkaime on as the accepted list.
            If Nagashi2Tenkai2T() = 1 Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
#End Region


#Region "ながし２手動展開３ボタン押下"
    ''' <summary>
    ''' Runs Nagashi2Tenkai3T, which builds triples with a ticked second-row number in second place.
    ''' </summary>
    Private Sub BtnNagashi2Tenkai3RT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNagashi2Tenkai3RT.Click
        Try
            If Nagashi2Tenkai3T() = 1 Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
#End Region


#Region "ボックス手動展開３ボタン押下"
    ''' <summary>
    ''' Runs BoxTenkai3T, which fills _Addkaime with ordered triples drawn only from ticked box
    ''' numbers.
    ''' </summary>
    Private Sub BtnBoxTenkai3RT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBoxTenkai3RT.Click
        Try
            If BoxTenkai3T() = 1 Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
#End Region


#Region "ボックス手動展開２ボタンＴ"
    ''' <summary>
    ''' Builds every ordered pair of two different ticked box numbers as a kachishiki 2 entry. Ticks
    ''' on 2, 5 and 7 give 3 × 2 = 6 entries: 2-5, 2-7, 5-2, 5-7, 7-2, 7-5, in that order. Returns 1
    ''' when any pair was built. Returns 0 when fewer than two numbers are ticked or an exception
    ''' occurs.
    ''' </summary>
    Private Function BoxTenkai2T() As Integer

        ' Flags are held at indices 1 to 9, one per checkbox, as "1" or "0". Index 0 is never set
        ' or read.
        Dim BoxSha(9) As String

        Try
            ' Starts as failure, so the early exit on an empty result and the exception path both
            ' return 0.
            BoxTenkai2T = 0

            ' Each checkbox maps to the flag with the same number. Only the Checked state counts,
            ' so an Indeterminate box is treated as unticked.
            If Me.ChkBoxShaNo1.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(1) = "1"
            Else
                BoxSha(1) = "0"
            End If
            If Me.ChkBoxShaNo2.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(2) = "1"
            Else
                BoxSha(2) = "0"
            End If
            If Me.ChkBoxShaNo3.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(3) = "1"
            Else
                BoxSha(3) = "0"
            End If
            If Me.ChkBoxShaNo4.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(4) = "1"
            Else
                BoxSha(4) = "0"
            End If
            If Me.ChkBoxShaNo5.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(5) = "1"
            Else
                BoxSha(5) = "0"
            End If
            If Me.ChkBoxShaNo6.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(6) = "1"
            Else
                BoxSha(6) = "0"
            End If
            If Me.ChkBoxShaNo7.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(7) = "1"
            Else
                BoxSha(7) = "0"
            End If
            If Me.ChkBoxShaNo8.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(8) = "1"
            Else
                BoxSha(8) = "0"
            End If
            If Me.ChkBoxShaNo9.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(9) = "1"
            Else
                BoxSha(9) = "0"
            End If

            Dim i As Integer
            Dim ii As Integer
            Dim n1 As Integer = 0

            ' Discards any entries from an earlier click before counting, because ReDim without
            ' Preserve drops the old contents.
            ReDim _Addkaime(0)
            ' The first pass only counts. Its conditions must match the fill loop exactly, or the
            ' fill would write past the array end or leave empty slots.
            For i = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                If BoxSha(i) = "1" Then
                    For ii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                        If i <> ii Then
                            If BoxSha(ii) = "1" Then
                                n1 = n1 + 1
                            End If
                        End If
                    Next
                End If
            Next

            ' Sized so the entries occupy indices 1 to n1, with index 0 left unused. With one
            ' tick, n1 is 0 and the array has only the unused slot.
            ReDim _Addkaime(n1)
            ' Resets the counter so the second pass reuses it as the write index, starting at 1.
            n1 = 0
            For i = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                If BoxSha(i) = "1" Then
                    For ii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                        If i <> ii Then
                            If BoxSha(ii) = "1" Then
                                n1 = n1 + 1
                                ' Code 2 marks a two-number entry. Its display text and odds
                                ' column are both looked up from this code.
                                _Addkaime(n1).kachishiki = 2
                                _Addkaime(n1).kachishikiMoji = mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(_Addkaime(n1).kachishiki)
                                ' Concatenation of the two numbers, for example i = 5 and ii = 2
                                ' give "5-2". The order matters because 5-2 and 2-5 are separate
                                ' entries.
                                _Addkaime(n1).kaime = i & "-" & ii
                                ' The odds lookup receives the code, the combination string and
                                ' the _OddsMoji element indexed by that same code.
                                _Addkaime(n1).choseimaeKonyuOdds = DBAccess.GetOddsValue(_Addkaime(n1).kachishiki, _Addkaime(n1).kaime, _OddsMoji(_Addkaime(n1).kachishiki))  '調整前購入オッズ
                            End If
                        End If
                    Next
                End If
            Next
            ' An upper bound of 0 means nothing was built, for example when no box or only one box
            ' is ticked. The warning is shown and the function leaves with 0.
            If UBound(_Addkaime) = 0 Then
                Call MessageBox.Show(Me, "正しい組合せを選択してください。", mKeirinInvestorPE.APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' Reached only when the array holds at least one pair.
            BoxTenkai2T = 1

        Catch ex As Exception
            ' Reports the error and returns the initial 0, so the click handler does not close the
            ' form.
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Function
#End Region

#Region "ボックス手動展開３ボタンＴ"
    ''' <summary>
    ''' Builds every ordered triple of three different ticked box numbers as a kachishiki 6 entry.
    ''' Ticks on 1, 2, 3 and 4 give 4 × 3 × 2 = 24 entries, starting 1-2-3, 1-2-4, 1-3-2. Fewer than
    ''' three ticks yield nothing, so the warning is shown and 0 is returned.
    ''' </summary>
    Private Function BoxTenkai3T() As Integer
        Dim BoxSha(9) As String

        Try
            ' Defaults to failure for the empty-result exit and the exception path.
            BoxTenkai3T = 0

            If Me.ChkBoxShaNo1.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(1) = "1"
            Else
                BoxSha(1) = "0"
            End If
            If Me.ChkBoxShaNo2.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(2) = "1"
            Else
                BoxSha(2) = "0"
            End If
            If Me.ChkBoxShaNo3.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(3) = "1"
            Else
                BoxSha(3) = "0"
            End If
            If Me.ChkBoxShaNo4.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(4) = "1"
            Else
                BoxSha(4) = "0"
            End If
            If Me.ChkBoxShaNo5.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(5) = "1"
            Else
                BoxSha(5) = "0"
            End If
            If Me.ChkBoxShaNo6.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(6) = "1"
            Else
                BoxSha(6) = "0"
            End If
            If Me.ChkBoxShaNo7.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(7) = "1"
            Else
                BoxSha(7) = "0"
            End If
            If Me.ChkBoxShaNo8.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(8) = "1"
            Else
                BoxSha(8) = "0"
            End If
            If Me.ChkBoxShaNo9.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(9) = "1"
            Else
                BoxSha(9) = "0"
            End If

            Dim i As Integer
            Dim ii As Integer
            Dim iii As Integer
            Dim n1 As Integer = 0


            ' Clears the previous contents of _Addkaime before the new count is taken.
            ReDim _Addkaime(0)

            ' Counting pass: every position must be a ticked number and all three positions must
            ' differ. The fill loop below repeats these exact conditions.
            For i = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                If BoxSha(i) = "1" Then
                    For ii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                        If i <> ii Then
                            If BoxSha(ii) = "1" Then
                                For iii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                                    If i <> iii Then
                                        If ii <> iii Then
                                            If BoxSha(iii) = "1" Then
                                                n1 = n1 + 1
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next

            ' One slot per counted triple plus the unused index 0.
            ReDim _Addkaime(n1)

            ' The counter becomes the 1-based write index for the fill pass.
            n1 = 0
            For i = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                If BoxSha(i) = "1" Then
                    For ii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                        If i <> ii Then
                            If BoxSha(ii) = "1" Then
                                For iii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                                    If i <> iii Then
                                        If ii <> iii Then
                                            If BoxSha(iii) = "1" Then
                                                n1 = n1 + 1
                                                ' Code 6 marks a three-number entry and selects its
                                                ' display text and odds column.
                                                _Addkaime(n1).kachishiki = 6
                                                _Addkaime(n1).kachishikiMoji = mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(_Addkaime(n1).kachishiki)
                                                ' Joins the three numbers in order, for example
                                                ' "1-3-2". Each permutation is a separate entry.
                                                _Addkaime(n1).kaime = i & "-" & ii & "-" & iii
                                                _Addkaime(n1).choseimaeKonyuOdds = DBAccess.GetOddsValue(_Addkaime(n1).kachishiki, _Addkaime(n1).kaime, _OddsMoji(_Addkaime(n1).kachishiki))
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next
            ' Zero entries, for example with only two boxes ticked, shows the warning and returns
            ' 0.
            If UBound(_Addkaime) = 0 Then
                Call MessageBox.Show(Me, "正しい組合せを選択してください。", mKeirinInvestorPE.APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' Success is reported only after at least one triple was stored.
            BoxTenkai3T = 1

        Catch ex As Exception
            ' The error is reported and 0 is returned, so the form stays open.
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Function
#End Region

#Region "ながし１手動展開２ボタンＴ"
    ''' <summary>
    ''' Puts each ticked first-row number in first place and pairs it with every other number from 1
    ''' to GetMaxKyosoSu. Unlike the box pair builder, the second number need not be ticked. A tick
    ''' on 4 with a maximum of 7 gives 6 entries: 4-1, 4-2, 4-3, 4-5, 4-6, 4-7. Two ticks give 12.
    ''' </summary>
    Private Function Nagashi1Tenkai2T() As Integer
        Dim BoxSha(9) As String

        Try
            ' Failure by default, so an empty selection or an exception returns 0.
            Nagashi1Tenkai2T = 0

            ' The flags come from the first nagashi checkbox row, not the box row.
            If Me.ChkNagashi1ShaNo1.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(1) = "1"
            Else
                BoxSha(1) = "0"
            End If
            If Me.ChkNagashi1ShaNo2.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(2) = "1"
            Else
                BoxSha(2) = "0"
            End If
            If Me.ChkNagashi1ShaNo3.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(3) = "1"
            Else
                BoxSha(3) = "0"
            End If
            If Me.ChkNagashi1ShaNo4.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(4) = "1"
            Else
                BoxSha(4) = "0"
            End If
            If Me.ChkNagashi1ShaNo5.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(5) = "1"
            Else
                BoxSha(5) = "0"
            End If
            If Me.ChkNagashi1ShaNo6.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(6) = "1"
            Else
                BoxSha(6) = "0"
            End If
            If Me.ChkNagashi1ShaNo7.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(7) = "1"
            Else
                BoxSha(7) = "0"
            End If
            If Me.ChkNagashi1ShaNo8.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(8) = "1"
            Else
                BoxSha(8) = "0"
            End If
            If Me.ChkNagashi1ShaNo9.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(9) = "1"
            Else
                BoxSha(9) = "0"
            End If

            Dim i As Integer
            Dim ii As Integer
            Dim n1 As Integer = 0

            ' Drops entries left from any earlier build.
            ReDim _Addkaime(0)

            ' Counting pass: only the first position checks the flags. The second covers every
            ' other number up to the maximum, so each tick adds GetMaxKyosoSu - 1 entries.
            For i = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                If BoxSha(i) = "1" Then
                    For ii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                        If i <> ii Then
                            n1 = n1 + 1
                        End If
                    Next
                End If
            Next

            ' Entries use indices 1 to n1, with index 0 left unused.
            ReDim _Addkaime(n1)

            ' Restarts the counter as the write index, mirroring the counting loops exactly.
            n1 = 0
            For i = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                If BoxSha(i) = "1" Then
                    For ii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                        If i <> ii Then
                            n1 = n1 + 1
                            ' Code 2 selects the two-number display text and odds column.
                            _Addkaime(n1).kachishiki = 2
                            _Addkaime(n1).kachishikiMoji = mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(_Addkaime(n1).kachishiki)
                            ' The ticked number always comes first, for example "4-1".
                            _Addkaime(n1).kaime = i & "-" & ii
                            _Addkaime(n1).choseimaeKonyuOdds = DBAccess.GetOddsValue(_Addkaime(n1).kachishiki, _Addkaime(n1).kaime, _OddsMoji(_Addkaime(n1).kachishiki))
                        End If
                    Next
                End If
            Next
            ' An upper bound of 0 here means no first-row box was ticked.
            If UBound(_Addkaime) = 0 Then
                Call MessageBox.Show(Me, "正しい組合せを選択してください。", mKeirinInvestorPE.APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' At least one pair was stored.
            Nagashi1Tenkai2T = 1

        Catch ex As Exception
            ' The exception is reported and 0 is returned, so the form stays open.
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Function
#End Region

#Region "ながし１手動展開３ボタンＴ"
    ''' <summary>
    ''' Puts each ticked first-row number in first place, followed by any two other distinct numbers
    ''' up to GetMaxKyosoSu, ticked or not. With one tick on 1 and a maximum of 9, this gives 8 × 7
    ''' = 56 entries, starting 1-2-3, 1-2-4.
    ''' </summary>
    Private Function Nagashi1Tenkai3T() As Integer
        Dim BoxSha(9) As String

        Try
            ' Failure by default for the empty case and the exception path.
            Nagashi1Tenkai3T = 0

            If Me.ChkNagashi1ShaNo1.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(1) = "1"
            Else
                BoxSha(1) = "0"
            End If
            If Me.ChkNagashi1ShaNo2.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(2) = "1"
            Else
                BoxSha(2) = "0"
            End If
            If Me.ChkNagashi1ShaNo3.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(3) = "1"
            Else
                BoxSha(3) = "0"
            End If
            If Me.ChkNagashi1ShaNo4.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(4) = "1"
            Else
                BoxSha(4) = "0"
            End If
            If Me.ChkNagashi1ShaNo5.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(5) = "1"
            Else
                BoxSha(5) = "0"
            End If
            If Me.ChkNagashi1ShaNo6.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(6) = "1"
            Else
                BoxSha(6) = "0"
            End If
            If Me.ChkNagashi1ShaNo7.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(7) = "1"
            Else
                BoxSha(7) = "0"
            End If
            If Me.ChkNagashi1ShaNo8.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(8) = "1"
            Else
                BoxSha(8) = "0"
            End If
            If Me.ChkNagashi1ShaNo9.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(9) = "1"
            Else
                BoxSha(9) = "0"
            End If

            Dim i As Integer
            Dim ii As Integer
            Dim iii As Integer
            Dim n1 As Integer = 0

            ' Resets the shared array before counting.
            ReDim _Addkaime(0)

            ' Counting pass: only the first position must be ticked, and all three numbers must
            ' differ. The fill loop repeats these conditions so the count and the writes agree.
            For i = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                If BoxSha(i) = "1" Then
                    For ii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                        If i <> ii Then
                            For iii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                                If i <> iii Then
                                    If ii <> iii Then
                                        n1 = n1 + 1
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' One slot per counted triple, with index 0 left unused.
            ReDim _Addkaime(n1)

            ' Becomes the 1-based write index for the fill.
            n1 = 0
            For i = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                If BoxSha(i) = "1" Then
                    For ii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                        If i <> ii Then
                            For iii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                                If i <> iii Then
                                    If ii <> iii Then
                                        n1 = n1 + 1
                                        ' Code 6 selects the three-number display text and odds
                                        ' column.
                                        _Addkaime(n1).kachishiki = 6
                                        _Addkaime(n1).kachishikiMoji = mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(_Addkaime(n1).kachishiki)
                                        ' For example i = 1, ii = 9, iii = 2 gives "1-9-2".
                                        _Addkaime(n1).kaime = i & "-" & ii & "-" & iii
                                        _Addkaime(n1).choseimaeKonyuOdds = DBAccess.GetOddsValue(_Addkaime(n1).kachishiki, _Addkaime(n1).kaime, _OddsMoji(_Addkaime(n1).kachishiki))
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            Next
            ' Nothing built means no first-row box was ticked, so the warning is shown.
            If UBound(_Addkaime) = 0 Then
                Call MessageBox.Show(Me, "正しい組合せを選択してください。", mKeirinInvestorPE.APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' Reached only with at least one triple stored.
            Nagashi1Tenkai3T = 1

        Catch ex As Exception
            ' Reports the error and leaves the result at 0.
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Function
#End Region

#Region "ながし２手動展開２ボタンＴ"
    ''' <summary>
    ''' Puts each ticked second-row number in second place and pairs it with every other number in
    ''' first place. A tick on 3 with a maximum of 9 gives 8 entries: 1-3, 2-3, 4-3 through 9-3.
    ''' Ticks on 3 and 5 give 16, including both 3-5 and 5-3.
    ''' </summary>
    Private Function Nagashi2Tenkai2T() As Integer
        Dim BoxSha(9) As String

        Try
            ' Failure by default, so an empty selection or an exception returns 0.
            Nagashi2Tenkai2T = 0

            ' The flags come from the second nagashi checkbox row.
            If Me.ChkNagashi2ShaNo1.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(1) = "1"
            Else
                BoxSha(1) = "0"
            End If
            If Me.ChkNagashi2ShaNo2.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(2) = "1"
            Else
                BoxSha(2) = "0"
            End If
            If Me.ChkNagashi2ShaNo3.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(3) = "1"
            Else
                BoxSha(3) = "0"
            End If
            If Me.ChkNagashi2ShaNo4.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(4) = "1"
            Else
                BoxSha(4) = "0"
            End If
            If Me.ChkNagashi2ShaNo5.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(5) = "1"
            Else
                BoxSha(5) = "0"
            End If
            If Me.ChkNagashi2ShaNo6.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(6) = "1"
            Else
                BoxSha(6) = "0"
            End If
            If Me.ChkNagashi2ShaNo7.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(7) = "1"
            Else
                BoxSha(7) = "0"
            End If
            If Me.ChkNagashi2ShaNo8.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(8) = "1"
            Else
                BoxSha(8) = "0"
            End If
            If Me.ChkNagashi2ShaNo9.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(9) = "1"
            Else
                BoxSha(9) = "0"
            End If

            Dim i As Integer
            Dim ii As Integer
            Dim n1 As Integer = 0

            ' Drops any earlier entries.
            ReDim _Addkaime(0)

            ' Counting pass: the outer number runs over every value, and only the inner
            ' second-place number must be ticked and differ from it. Each tick adds GetMaxKyosoSu
            ' - 1 entries.
            For i = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                For ii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                    If i <> ii And BoxSha(ii) = "1" Then
                        n1 = n1 + 1
                    End If
                Next
            Next

            ' Entries fill indices 1 to n1, with index 0 left unused.
            ReDim _Addkaime(n1)

            ' Restarts as the write index. The fill condition must stay identical to the counting
            ' condition above.
            n1 = 0
            For i = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                For ii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                    If i <> ii And BoxSha(ii) = "1" Then
                        n1 = n1 + 1
                        ' Code 2 selects the two-number display text and odds column.
                        _Addkaime(n1).kachishiki = 2
                        _Addkaime(n1).kachishikiMoji = mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(_Addkaime(n1).kachishiki)
                        ' The ticked number is ii, so it always lands after the hyphen, for
                        ' example "1-3".
                        _Addkaime(n1).kaime = i & "-" & ii
                        _Addkaime(n1).choseimaeKonyuOdds = DBAccess.GetOddsValue(_Addkaime(n1).kachishiki, _Addkaime(n1).kaime, _OddsMoji(_Addkaime(n1).kachishiki))
                    End If
                Next
            Next
            ' Zero entries means no second-row box was ticked.
            If UBound(_Addkaime) = 0 Then
                Call MessageBox.Show(Me, "正しい組合せを選択してください。", mKeirinInvestorPE.APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' At least one pair was stored.
            Nagashi2Tenkai2T = 1

        Catch ex As Exception
            ' The error is reported and 0 is returned, so the handler does not close the form.
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Function
#End Region

#Region "ながし２手動展開３ボタンＴ"
    ''' <summary>
    ''' Puts each ticked second-row number in second place, with any different number first and any
    ''' third number distinct from both. A tick on 3 with a maximum of 9 gives 8 × 7 = 56 entries,
    ''' starting 1-3-2, 1-3-4.
    ''' </summary>
    Private Function Nagashi2Tenkai3T() As Integer
        Dim BoxSha(9) As String

        Try
            ' Defaults to failure for the empty case and the exception path.
            Nagashi2Tenkai3T = 0

            If Me.ChkNagashi2ShaNo1.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(1) = "1"
            Else
                BoxSha(1) = "0"
            End If
            If Me.ChkNagashi2ShaNo2.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(2) = "1"
            Else
                BoxSha(2) = "0"
            End If
            If Me.ChkNagashi2ShaNo3.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(3) = "1"
            Else
                BoxSha(3) = "0"
            End If
            If Me.ChkNagashi2ShaNo4.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(4) = "1"
            Else
                BoxSha(4) = "0"
            End If
            If Me.ChkNagashi2ShaNo5.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(5) = "1"
            Else
                BoxSha(5) = "0"
            End If
            If Me.ChkNagashi2ShaNo6.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(6) = "1"
            Else
                BoxSha(6) = "0"
            End If
            If Me.ChkNagashi2ShaNo7.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(7) = "1"
            Else
                BoxSha(7) = "0"
            End If
            If Me.ChkNagashi2ShaNo8.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(8) = "1"
            Else
                BoxSha(8) = "0"
            End If
            If Me.ChkNagashi2ShaNo9.CheckState = System.Windows.Forms.CheckState.Checked Then
                BoxSha(9) = "1"
            Else
                BoxSha(9) = "0"
            End If

            Dim i As Integer
            Dim ii As Integer
            Dim iii As Integer
            Dim n1 As Integer = 0

            ' Clears previous entries before the count.
            ReDim _Addkaime(0)
            ' Counting pass: ii must be ticked and differ from i, and iii must differ from both.
            ' The fill loop below repeats this structure exactly so every counted slot is written
            ' once.
            For i = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                For ii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                    If i <> ii And BoxSha(ii) = "1" Then
                        For iii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                            If i <> iii Then
                                If ii <> iii Then
                                    n1 = n1 + 1
                                End If
                            End If
                        Next
                    End If
                Next
            Next

            ' One slot per triple, with index 0 left unused.
            ReDim _Addkaime(n1)

            ' The counter becomes the write index for the fill pass.
            n1 = 0
            For i = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                For ii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                    If i <> ii And BoxSha(ii) = "1" Then
                        For iii = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()
                            If i <> iii Then
                                If ii <> iii Then
                                    n1 = n1 + 1
                                    ' Code 6 selects the three-number display text and odds
                                    ' column.
                                    _Addkaime(n1).kachishiki = 6
                                    _Addkaime(n1).kachishikiMoji = mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(_Addkaime(n1).kachishiki)
                                    ' The ticked number sits in the middle, for example "2-3-1".
                                    _Addkaime(n1).kaime = i & "-" & ii & "-" & iii
                                    _Addkaime(n1).choseimaeKonyuOdds = DBAccess.GetOddsValue(_Addkaime(n1).kachishiki, _Addkaime(n1).kaime, _OddsMoji(_Addkaime(n1).kachishiki))
                                End If
                            End If
                        Next
                    End If
                Next
            Next
            ' An upper bound of 0 means no second-row box was ticked.
            If UBound(_Addkaime) = 0 Then
                Call MessageBox.Show(Me, "正しい組合せを選択してください。", mKeirinInvestorPE.APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' Reached only when at least one triple was stored.
            Nagashi2Tenkai3T = 1

        Catch ex As Exception
            ' Reports the error and keeps the result at 0, so the dialog stays open.
            Call ErrorModule.ExceptionProcess(ex)
        End Try
    End Function
#End Region

End Class
