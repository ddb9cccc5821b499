' Builds three-rider box bets from the two-row formation selection on KaimeAddForm.
' Formation2Tenkai3F reads the first-place and second-place checkbox rows into flag arrays and
' counts the distinct unordered triples made of one first-row rider plus two other second-row
' riders. It then sizes the form's shared _Addkaime array to that count and runs the same loops
' again to fill each entry with bet type, display text, the ascending "a=b=c" combination and its
' odds from DBAccess. It returns 1 when at least one entry exists, and 0 after warning the user
' otherwise.
Imports KeirinCom.KaimeCom
Imports KeirinCom.KodenCom
Imports KeirinCom.JyoCom
Imports KeirinCom.CommonConst
Imports KeirinCom.LogicCommon

Imports System.Data.SQLite

Partial Friend Class KaimeAddForm
    Inherits System.Windows.Forms.Form



    '２車単　３連単　全展開買い目作成

    Private Function Formation2Tenkai3F() As Integer

        ' If any step throws, ExceptionProcess handles it and the function returns Integer's
        ' default of 0, the same result as an empty selection.
        Try

            ' Flags indexed by rider number 1 to 9, where "1" means the box was checked and "0"
            ' means it was not; index 0 is never set.
            Dim i1chaku(9) As String
            Dim i2chaku(9) As String

            If ChkF2Chaku1ShaNo1.CheckState = CheckState.Checked Then i1chaku(1) = "1" Else i1chaku(1) = "0"
            If ChkF2Chaku1ShaNo2.CheckState = CheckState.Checked Then i1chaku(2) = "1" Else i1chaku(2) = "0"
            If ChkF2Chaku1ShaNo3.CheckState = CheckState.Checked Then i1chaku(3) = "1" Else i1chaku(3) = "0"
            If ChkF2Chaku1ShaNo4.CheckState = CheckState.Checked Then i1chaku(4) = "1" Else i1chaku(4) = "0"
            If ChkF2Chaku1ShaNo5.CheckState = CheckState.Checked Then i1chaku(5) = "1" Else i1chaku(5) = "0"
            If ChkF2Chaku1ShaNo6.CheckState = CheckState.Checked Then i1chaku(6) = "1" Else i1chaku(6) = "0"
            If ChkF2Chaku1ShaNo7.CheckState = CheckState.Checked Then i1chaku(7) = "1" Else i1chaku(7) = "0"
            If ChkF2Chaku1ShaNo8.CheckState = CheckState.Checked Then i1chaku(8) = "1" Else i1chaku(8) = "0"
            If ChkF2Chaku1ShaNo9.CheckState = CheckState.Checked Then i1chaku(9) = "1" Else i1chaku(9) = "0"

            If ChkF2Chaku2ShaNo1.CheckState = CheckState.Checked Then i2chaku(1) = "1" Else i2chaku(1) = "0"
            If ChkF2Chaku2ShaNo2.CheckState = CheckState.Checked Then i2chaku(2) = "1" Else i2chaku(2) = "0"
            If ChkF2Chaku2ShaNo3.CheckState = CheckState.Checked Then i2chaku(3) = "1" Else i2chaku(3) = "0"
            If ChkF2Chaku2ShaNo4.CheckState = CheckState.Checked Then i2chaku(4) = "1" Else i2chaku(4) = "0"
            If ChkF2Chaku2ShaNo5.CheckState = CheckState.Checked Then i2chaku(5) = "1" Else i2chaku(5) = "0"
            If ChkF2Chaku2ShaNo6.CheckState = CheckState.Checked Then i2chaku(6) = "1" Else i2chaku(6) = "0"
            If ChkF2Chaku2ShaNo7.CheckState = CheckState.Checked Then i2chaku(7) = "1" Else i2chaku(7) = "0"
            If ChkF2Chaku2ShaNo8.CheckState = CheckState.Checked Then i2chaku(8) = "1" Else i2chaku(8) = "0"
            If ChkF2Chaku2ShaNo9.CheckState = CheckState.Checked Then i2chaku(9) = "1" Else i2chaku(9) = "0"

            ' ReDim without Preserve drops any entries left from an earlier build before counting
            ' starts.
            ReDim _Addkaime(0)

            Dim i As Integer
            Dim j As Integer
            Dim k As Integer
            ' Holds the triple count in the first pass and is then reset and reused as the write
            ' index in the second pass.
            Dim nichakuCnt As Integer = 0
            Dim sKaime As String

            'まず該当する3連複を求める

            For i = 1 To KeirinInfo.GetMaxKyosoSu
                If i1chaku(i) = "1" Then
                    For j = 1 To KeirinInfo.GetMaxKyosoSu
                        ' A rider cannot take both the first-place slot and a second-place slot,
                        ' so j skips i.
                        If i <> j Then
                            If i2chaku(j) = "1" Then
                                ' k starts after j so each pair of second-row riders is taken
                                ' once; e.g. first row {1,2} and second row {1,2,3} give {1,2,3}
                                ' from i=1, while i=2,j=1,k=3 is skipped because 1 is lower and
                                ' could also lead, so one entry results.
                                For k = j + 1 To KeirinInfo.GetMaxKyosoSu
                                    ' A combination is taken only for its lowest rider that can be first.
                                    If k <> i AndAlso Not ((j < i AndAlso i1chaku(j) = "1" AndAlso i2chaku(i) = "1") OrElse (k < i AndAlso i1chaku(k) = "1" AndAlso i2chaku(i) = "1")) Then
                                        If i2chaku(k) = "1" Then
                                            '該当する3連複の組
                                            nichakuCnt = nichakuCnt + 1
                                        End If
                                    End If
                                Next k
                            End If
                        End If
                    Next j
                End If
            Next i

            ' Slot 0 stays unused and entries fill 1 to nichakuCnt, so with no triples the array
            ' keeps only slot 0, which the UBound check below detects.
            ReDim _Addkaime(nichakuCnt)

            '心臓部--------------------------------------------------------------------------------------------

            nichakuCnt = 0

            ' This pass must repeat the counting pass's loops and filter exactly, or the write
            ' index would overrun the array or leave slots unfilled.
            For i = 1 To KeirinInfo.GetMaxKyosoSu
                If i1chaku(i) = "1" Then
                    For j = 1 To KeirinInfo.GetMaxKyosoSu
                        If i <> j Then
                            If i2chaku(j) = "1" Then
                                For k = j + 1 To KeirinInfo.GetMaxKyosoSu
                                    If k <> i AndAlso Not ((j < i AndAlso i1chaku(j) = "1" AndAlso i2chaku(i) = "1") OrElse (k < i AndAlso i1chaku(k) = "1" AndAlso i2chaku(i) = "1")) Then
                                        If i2chaku(k) = "1" Then
                                            '該当する3連複の組
                                            nichakuCnt = nichakuCnt + 1

                                            ' Puts the three distinct numbers in ascending order
                                            ' for the combination text; e.g. i=3, j=1, k=2 matches
                                            ' j<k<i and gives "1=2=3".
                                            If i < j AndAlso j < k Then
                                                sKaime = CStr(i) & "=" & CStr(j) & "=" & CStr(k)
                                            ElseIf i < k AndAlso k < j Then
                                                sKaime = CStr(i) & "=" & CStr(k) & "=" & CStr(j)
                                            ElseIf j < i AndAlso i < k Then
                                                sKaime = CStr(j) & "=" & CStr(i) & "=" & CStr(k)
                                            ElseIf j < k AndAlso k < i Then
                                                sKaime = CStr(j) & "=" & CStr(k) & "=" & CStr(i)
                                            ElseIf k < i AndAlso i < j Then
                                                sKaime = CStr(k) & "=" & CStr(i) & "=" & CStr(j)
                                            ElseIf k < j AndAlso j < i Then
                                                sKaime = CStr(k) & "=" & CStr(j) & "=" & CStr(i)
                                            Else
                                                sKaime = ""
                                            End If

                                            ' Bet type code 7 is used for every entry and also
                                            ' selects the matching element of _OddsMoji for the
                                            ' odds lookup.
                                            _Addkaime(nichakuCnt).kachishiki = 7

                                            ' The display text for the bet type comes from
                                            ' KeirinInfo, keyed by the code just stored.
                                            _Addkaime(nichakuCnt).kachishikiMoji = KeirinInfo.GetKachishikiMoji(_Addkaime(nichakuCnt).kachishiki)
                                            _Addkaime(nichakuCnt).kaime = sKaime

                                            ' Odds are fetched by bet type, the sorted combination
                                            ' string and that type's odds text, so the combination
                                            ' must already be stored.
                                            _Addkaime(nichakuCnt).choseimaeKonyuOdds = DBAccess.GetOddsValue(_Addkaime(nichakuCnt).kachishiki, _Addkaime(nichakuCnt).kaime, _OddsMoji(_Addkaime(nichakuCnt).kachishiki))

                                        End If
                                    End If
                                Next k
                            End If
                        End If
                    Next j
                End If
            Next i

            ' An upper bound of 0 means no triple passed the filters, so nothing usable was
            ' selected.
            If UBound(_Addkaime) = 0 Then
                Formation2Tenkai3F = 0
                MessageBox.Show(Me, "正しい組合せを選択してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' 1 signals that _Addkaime now holds at least one built combination.
            Formation2Tenkai3F = 1

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Function


End Class
