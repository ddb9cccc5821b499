' Turns the formation checkboxes on this form into single bet rows in the _Addkaime field, with
' one function per bet type: ordered pairs use type code 2, ordered triples use code 6, and
' unordered triples use code 7. Each function copies the nine checkboxes for each finishing
' position into local "1"/"0" flag arrays. It then counts every combination of distinct cars,
' sizes _Addkaime to that count, and makes a second pass that fills the rows and looks up each
' row's odds through DBAccess.GetOddsValue. Rows start at index 1 and slot 0 is left unused, so an
' upper bound of 0 means no valid combination. Each function returns 1 when rows were built, or 0
' after a warning or an exception.
Imports KeirinCom

Partial Friend Class KaimeAddForm
    Inherits System.Windows.Forms.Form

#Region "フォーメーション展開処理"

    ''' <summary>
    ''' フォーメーション展開処理
    ''' </summary>
    ''' <returns>実行結果</returns>
    Private Function Formation1Tenkai2T() As Integer

        ' The function's return value is set to 1 only on the last line of the Try, so when
        ' ExceptionProcess handles an error the function returns the Integer default of 0.
        Try

            ' Each slot is indexed by car number 1 to 9 and holds "1" when that car's box is
            ' checked and "0" otherwise; slot 0 is never written or read.
            Dim aryCHK1F1(9) As String           '第一着目の印格納用配列
            Dim aryCHK2F1(9) As String           '第二着目の印格納用配列

            '-----------------------------
            '一着目の印をセット
            '-----------------------------
            '１番車
            If Me.ChkF1Chaku1ShaNo1.CheckState = CheckState.Checked Then
                ' Only CheckState.Checked gives "1", so a box left in the Indeterminate state
                ' counts as unselected.
                aryCHK1F1(1) = "1"
            Else
                aryCHK1F1(1) = "0"
            End If

            '２番車
            If Me.ChkF1Chaku1ShaNo2.CheckState = CheckState.Checked Then
                aryCHK1F1(2) = "1"
            Else
                aryCHK1F1(2) = "0"
            End If

            '３番車
            If Me.ChkF1Chaku1ShaNo3.CheckState = CheckState.Checked Then
                aryCHK1F1(3) = "1"
            Else
                aryCHK1F1(3) = "0"
            End If

            '４番車
            If Me.ChkF1Chaku1ShaNo4.CheckState = CheckState.Checked Then
                aryCHK1F1(4) = "1"
            Else
                aryCHK1F1(4) = "0"
            End If

            '５番車
            If Me.ChkF1Chaku1ShaNo5.CheckState = CheckState.Checked Then
                aryCHK1F1(5) = "1"
            Else
                aryCHK1F1(5) = "0"
            End If

            '６番車
            If Me.ChkF1Chaku1ShaNo6.CheckState = CheckState.Checked Then
                aryCHK1F1(6) = "1"
            Else
                aryCHK1F1(6) = "0"
            End If

            '７番車
            If Me.ChkF1Chaku1ShaNo7.CheckState = CheckState.Checked Then
                aryCHK1F1(7) = "1"
            Else
                aryCHK1F1(7) = "0"
            End If

            '８番車
            If Me.ChkF1Chaku1ShaNo8.CheckState = CheckState.Checked Then
                aryCHK1F1(8) = "1"
            Else
                aryCHK1F1(8) = "0"
            End If

            '９番車
            If Me.ChkF1Chaku1ShaNo9.CheckState = CheckState.Checked Then
                aryCHK1F1(9) = "1"
            Else
                aryCHK1F1(9) = "0"
            End If

            '-----------------------------
            '二着目の印をセット
            '-----------------------------
            '１番車
            If Me.ChkF1Chaku2ShaNo1.CheckState = CheckState.Checked Then
                ' The second-place flags are independent of the first-place ones, so one car may
                ' be marked in both positions; the loops below drop the pairing of a car with
                ' itself.
                aryCHK2F1(1) = "1"
            Else
                aryCHK2F1(1) = "0"
            End If

            '２番車
            If Me.ChkF1Chaku2ShaNo2.CheckState = CheckState.Checked Then
                aryCHK2F1(2) = "1"
            Else
                aryCHK2F1(2) = "0"
            End If

            '３番車
            If Me.ChkF1Chaku2ShaNo3.CheckState = CheckState.Checked Then
                aryCHK2F1(3) = "1"
            Else
                aryCHK2F1(3) = "0"
            End If

            '４番車
            If Me.ChkF1Chaku2ShaNo4.CheckState = CheckState.Checked Then
                aryCHK2F1(4) = "1"
            Else
                aryCHK2F1(4) = "0"
            End If

            '５番車
            If Me.ChkF1Chaku2ShaNo5.CheckState = CheckState.Checked Then
                aryCHK2F1(5) = "1"
            Else
                aryCHK2F1(5) = "0"
            End If

            '６番車
            If Me.ChkF1Chaku2ShaNo6.CheckState = CheckState.Checked Then
                aryCHK2F1(6) = "1"
            Else
                aryCHK2F1(6) = "0"
            End If

            '７番車
            If Me.ChkF1Chaku2ShaNo7.CheckState = CheckState.Checked Then
                aryCHK2F1(7) = "1"
            Else
                aryCHK2F1(7) = "0"
            End If

            '８番車
            If Me.ChkF1Chaku2ShaNo8.CheckState = CheckState.Checked Then
                aryCHK2F1(8) = "1"
            Else
                aryCHK2F1(8) = "0"
            End If

            '９番車
            If Me.ChkF1Chaku2ShaNo9.CheckState = CheckState.Checked Then
                aryCHK2F1(9) = "1"
            Else
                aryCHK2F1(9) = "0"
            End If

            '-----------------------------
            '買い目の展開
            '-----------------------------
            Dim intI As Integer
            Dim intJ As Integer
            ' intK has two roles: it counts combinations in the first pass, and in the second pass
            ' it is the index of the row being written.
            Dim intK As Integer         '処理中の買い目の対象数

            '対象の買い目の数を数える
            intK = 0
            ' Clears any rows left from a previous call, so that if the counting pass throws, the
            ' field holds only the empty slot 0.
            ReDim _Addkaime(0)

            ' Only cars 1 to GetMaxKyosoSu() are examined, so a checked box above that number is
            ' ignored. The flag arrays stop at index 9, so a larger bound raises
            ' IndexOutOfRangeException, which the Catch below handles.
            For intI = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()                        '一着に指定された競走車毎の処理

                If aryCHK1F1(intI) = "1" Then
                    For intJ = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()                '二着に指定された競走車毎の処理

                        ' A car cannot finish both first and second, so pairs such as 2-2 are
                        ' never counted.
                        If intI <> intJ Then                            '一着と二着が同じでない場合
                            If aryCHK2F1(intJ) = "1" Then                 '指定された組合せを計算
                                ' The count equals the number of first-place cars times the number
                                ' of second-place cars, minus the cars checked in both. With first
                                ' {1,2} and second {2,3}, that is 2×2−1 = 3.
                                intK = intK + 1
                            End If
                        End If
                    Next intJ
                End If
            Next intI

            '対象の買い目の数分だけ配列を再定義する
            ReDim Me._Addkaime(intK)

            ' This pass repeats the counting loops exactly, so intK ends at the value used in the
            ' ReDim above, and rows 1 to intK are all filled.
            intK = 0
            ' Rows come out sorted by first-place car and then by second-place car: first {1,2}
            ' and second {2,3} give 1-2, 1-3, 2-3.
            For intI = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()                        '一着に指定された競走車毎の処理

                If aryCHK1F1(intI) = "1" Then
                    For intJ = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()                '二着に指定された競走車毎の処理

                        If intI <> intJ Then                            '一着と二着が同じでない場合
                            If aryCHK2F1(intJ) = "1" Then                 '指定された組合せを計算
                                intK = intK + 1

                                '買い目の設定
                                Me._Addkaime(intK).kachishiki = 2    '馬券式をセット
                                ' The type code is stored before the label and the odds are read,
                                ' because both of those read it back from the same row.
                                Me._Addkaime(intK).kachishikiMoji = _
                                mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(Me._Addkaime(intK).kachishiki)      '馬券式文字をセット
                                ' The label is ordered, with the first-place car before the
                                ' hyphen, so 1-3 and 3-1 are separate rows. Each row then makes
                                ' its own odds lookup, passing the type code, this label and the
                                ' _OddsMoji entry for type 2.
                                Me._Addkaime(intK).kaime = intI & "-" & intJ

                                '調整前オッズ取得
                                Me._Addkaime(intK).choseimaeKonyuOdds = _
                                DBAccess.GetOddsValue(Me._Addkaime(intK).kachishiki, _
                                                      Me._Addkaime(intK).kaime, _
                                                      _OddsMoji(Me._Addkaime(intK).kachishiki))

                            End If
                        End If
                    Next intJ
                End If
            Next intI

            ' An upper bound of 0 means only the unused slot exists, for example when the single
            ' first-place car is also the only second-place car, or when a column has no boxes
            ' checked.
            If UBound(Me._Addkaime) = 0 Then
                Formation1Tenkai2T = 0
                MessageBox.Show(Me, "正しい組合せを選択してください。", mKeirinInvestorPE.APP_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return 0
            End If

            ' A return of 1 tells the caller that _Addkaime now holds at least one row with its
            ' odds.
            Formation1Tenkai2T = 1

        Catch ex As Exception
            ' Nothing else is done after the error is handled; _Addkaime may be only partly
            ' filled, and the function returns 0.
            ExceptionProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' フォーメーション展開処理
    ''' </summary>
    ''' <returns>実行結果</returns>
    Private Function Formation1Tenkai3T() As Integer

        ' As in the pair version, an exception leaves the return value at 0 because 1 is assigned
        ' only at the end.
        Try

            Dim aryCHK1F1(9) As String          '第一着目の印格納用配列
            Dim aryCHK2F1(9) As String          '第二着目の印格納用配列
            ' This third flag array, indexed like the first two, holds the third-place choices.
            Dim aryCHK3F1(9) As String          '第三着目の印格納用配列

            '-----------------------------
            '一着目の印をセット
            '-----------------------------
            '１番車
            If Me.ChkF1Chaku1ShaNo1.CheckState = CheckState.Checked Then
                aryCHK1F1(1) = "1"
            Else
                aryCHK1F1(1) = "0"
            End If

            '２番車
            If Me.ChkF1Chaku1ShaNo2.CheckState = CheckState.Checked Then
                aryCHK1F1(2) = "1"
            Else
                aryCHK1F1(2) = "0"
            End If

            '３番車
            If Me.ChkF1Chaku1ShaNo3.CheckState = CheckState.Checked Then
                aryCHK1F1(3) = "1"
            Else
                aryCHK1F1(3) = "0"
            End If

            '４番車
            If Me.ChkF1Chaku1ShaNo4.CheckState = CheckState.Checked Then
                aryCHK1F1(4) = "1"
            Else
                aryCHK1F1(4) = "0"
            End If

            '５番車
            If Me.ChkF1Chaku1ShaNo5.CheckState = CheckState.Checked Then
                aryCHK1F1(5) = "1"
            Else
                aryCHK1F1(5) = "0"
            End If

            '６番車
            If Me.ChkF1Chaku1ShaNo6.CheckState = CheckState.Checked Then
                aryCHK1F1(6) = "1"
            Else
                aryCHK1F1(6) = "0"
            End If

            '７番車
            If Me.ChkF1Chaku1ShaNo7.CheckState = CheckState.Checked Then
                aryCHK1F1(7) = "1"
            Else
                aryCHK1F1(7) = "0"
            End If

            '８番車
            If Me.ChkF1Chaku1ShaNo8.CheckState = CheckState.Checked Then
                aryCHK1F1(8) = "1"
            Else
                aryCHK1F1(8) = "0"
            End If

            '９番車
            If Me.ChkF1Chaku1ShaNo9.CheckState = CheckState.Checked Then
                aryCHK1F1(9) = "1"
            Else
                aryCHK1F1(9) = "0"
            End If

            '-----------------------------
            '二着目の印をセット
            '-----------------------------
            '１番車
            If Me.ChkF1Chaku2ShaNo1.CheckState = CheckState.Checked Then
                aryCHK2F1(1) = "1"
            Else
                aryCHK2F1(1) = "0"
            End If

            '２番車
            If Me.ChkF1Chaku2ShaNo2.CheckState = CheckState.Checked Then
                aryCHK2F1(2) = "1"
            Else
                aryCHK2F1(2) = "0"
            End If

            '３番車
            If Me.ChkF1Chaku2ShaNo3.CheckState = CheckState.Checked Then
                aryCHK2F1(3) = "1"
            Else
                aryCHK2F1(3) = "0"
            End If

            '４番車
            If Me.ChkF1Chaku2ShaNo4.CheckState = CheckState.Checked Then
                aryCHK2F1(4) = "1"
            Else
                aryCHK2F1(4) = "0"
            End If

            '５番車
            If Me.ChkF1Chaku2ShaNo5.CheckState = CheckState.Checked Then
                aryCHK2F1(5) = "1"
            Else
                aryCHK2F1(5) = "0"
            End If

            '６番車
            If Me.ChkF1Chaku2ShaNo6.CheckState = CheckState.Checked Then
                aryCHK2F1(6) = "1"
            Else
                aryCHK2F1(6) = "0"
            End If

            '７番車
            If Me.ChkF1Chaku2ShaNo7.CheckState = CheckState.Checked Then
                aryCHK2F1(7) = "1"
            Else
                aryCHK2F1(7) = "0"
            End If

            '８番車
            If Me.ChkF1Chaku2ShaNo8.CheckState = CheckState.Checked Then
                aryCHK2F1(8) = "1"
            Else
                aryCHK2F1(8) = "0"
            End If

            '９番車
            If Me.ChkF1Chaku2ShaNo9.CheckState = CheckState.Checked Then
                aryCHK2F1(9) = "1"
            Else
                aryCHK2F1(9) = "0"
            End If

            '-----------------------------
            '三着目の印をセット
            '-----------------------------
            '１番車
            If Me.ChkF1Chaku3ShaNo1.CheckState = CheckState.Checked Then
                ' The third-place checkboxes are read on the same "1"/"0" rule: only a fully
                ' checked box gives "1".
                aryCHK3F1(1) = "1"
            Else
                aryCHK3F1(1) = "0"
            End If

            '２番車
            If Me.ChkF1Chaku3ShaNo2.CheckState = CheckState.Checked Then
                aryCHK3F1(2) = "1"
            Else
                aryCHK3F1(2) = "0"
            End If

            '３番車
            If Me.ChkF1Chaku3ShaNo3.CheckState = CheckState.Checked Then
                aryCHK3F1(3) = "1"
            Else
                aryCHK3F1(3) = "0"
            End If

            '４番車
            If Me.ChkF1Chaku3ShaNo4.CheckState = CheckState.Checked Then
                aryCHK3F1(4) = "1"
            Else
                aryCHK3F1(4) = "0"
            End If

            '５番車
            If Me.ChkF1Chaku3ShaNo5.CheckState = CheckState.Checked Then
                aryCHK3F1(5) = "1"
            Else
                aryCHK3F1(5) = "0"
            End If

            '６番車
            If Me.ChkF1Chaku3ShaNo6.CheckState = CheckState.Checked Then
                aryCHK3F1(6) = "1"
            Else
                aryCHK3F1(6) = "0"
            End If

            '７番車
            If Me.ChkF1Chaku3ShaNo7.CheckState = CheckState.Checked Then
                aryCHK3F1(7) = "1"
            Else
                aryCHK3F1(7) = "0"
            End If

            '８番車
            If Me.ChkF1Chaku3ShaNo8.CheckState = CheckState.Checked Then
                aryCHK3F1(8) = "1"
            Else
                aryCHK3F1(8) = "0"
            End If

            '９番車
            If Me.ChkF1Chaku3ShaNo9.CheckState = CheckState.Checked Then
                aryCHK3F1(9) = "1"
            Else
                aryCHK3F1(9) = "0"
            End If

            '-----------------------------
            '買い目の展開
            '-----------------------------
            Dim intI As Integer
            Dim intJ As Integer
            Dim intL As Integer

            ' intK counts triples in the first pass and is the row index in the second.
            Dim intK As Integer         '処理中の買い目の対象数

            '対象の買い目の数を数える
            intK = 0
            ' Resets the output before counting so that no rows from an earlier call remain if
            ' counting fails.
            ReDim _Addkaime(0)

            For intI = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()                        '一着に指定された競走車毎の処理

                If aryCHK1F1(intI) = "1" Then
                    For intJ = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()                '二着に指定された競走車毎の処理

                        If intI <> intJ Then                            '一着と二着が同じでない場合
                            If aryCHK2F1(intJ) = "1" Then                 '指定された組合せを計算

                                ' The innermost loop runs only for valid first/second pairs, so
                                ' each distinct ordered triple is reached exactly once.
                                For intL = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()            '三着に指定された競走車毎の処理

                                    ' The third car must differ from both the first and the
                                    ' second; the first two are already known to differ.
                                    If intL <> intI And intL <> intJ Then
                                        If aryCHK3F1(intL) = "1" Then
                                            ' For example, first {1}, second {2,3} and third
                                            ' {2,3,4} give 1-2-3, 1-2-4, 1-3-2 and 1-3-4, a count
                                            ' of 4.
                                            intK = intK + 1
                                        End If
                                    End If

                                Next intL
                            End If
                        End If
                    Next intJ
                End If
            Next intI

            '対象の買い目の数分だけ配列を再定義する
            ReDim Me._Addkaime(intK)

            ' The second pass uses the same conditions in the same order as the count, so it fills
            ' exactly rows 1 to intK of the resized array.
            intK = 0
            For intI = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()                        '一着に指定された競走車毎の処理
                If aryCHK1F1(intI) = "1" Then
                    For intJ = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()                '二着に指定された競走車毎の処理
                        If intI <> intJ Then                            '一着と二着が同じでない場合
                            If aryCHK2F1(intJ) = "1" Then                 '指定された組合せを計算

                                For intL = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()            '三着に指定された競走車毎の処理

                                    If intL <> intI And intL <> intJ Then
                                        If aryCHK3F1(intL) = "1" Then
                                            intK = intK + 1

                                            '買い目の設定
                                            Me._Addkaime(intK).kachishiki = 6      '馬券式をセット
                                            ' Type code 6 is written first because the label text
                                            ' and the odds lookup both read it from this row.
                                            Me._Addkaime(intK).kachishikiMoji = _
                                            mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(Me._Addkaime(intK).kachishiki)     '馬券式文字をセット
                                            ' The ordered label, such as 1-3-2, keeps finishing
                                            ' order, so each permutation of the same three cars is
                                            ' its own row with its own odds.
                                            Me._Addkaime(intK).kaime = intI & "-" & intJ & "-" & intL

                                            '調整前オッズ取得
                                            Me._Addkaime(intK).choseimaeKonyuOdds = _
                                            DBAccess.GetOddsValue(Me._Addkaime(intK).kachishiki, _
                                                                  Me._Addkaime(intK).kaime, _
                                                                  _OddsMoji(Me._Addkaime(intK).kachishiki))

                                        End If
                                    End If
                                Next intL
                            End If
                        End If
                    Next intJ
                End If
            Next intI
            ' A zero upper bound means no triple passed all three checks, for example when only
            ' two distinct cars are checked across the columns.
            If UBound(Me._Addkaime) = 0 Then
                Formation1Tenkai3T = 0
                MessageBox.Show(Me, "正しい組合せを選択してください。", mKeirinInvestorPE.APP_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return 0
            End If

            ' A return of 1 means every row from 1 to the upper bound has a label and odds.
            Formation1Tenkai3T = 1

        Catch ex As Exception
            ' The error is handled here and the function falls through to return 0.
            ExceptionProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' フォーメーション展開処理
    ''' </summary>
    ''' <returns>実行結果</returns>
    Private Function Formation1Tenkai3F() As Integer

        ' As in the other two functions, 0 is returned if an exception is handled, because 1 is
        ' set only after a successful build.
        Try

            Dim aryCHK1F1(9) As String          '第一着目の印格納用配列
            Dim aryCHK2F1(9) As String          '第二着目の印格納用配列
            Dim aryCHK3F1(9) As String          '第三着目の印格納用配列

            '-----------------------------
            '一着目の印をセット
            '-----------------------------
            '１番車
            If Me.ChkF1Chaku1ShaNo1.CheckState = CheckState.Checked Then
                aryCHK1F1(1) = "1"
            Else
                aryCHK1F1(1) = "0"
            End If

            '２番車
            If Me.ChkF1Chaku1ShaNo2.CheckState = CheckState.Checked Then
                aryCHK1F1(2) = "1"
            Else
                aryCHK1F1(2) = "0"
            End If

            '３番車
            If Me.ChkF1Chaku1ShaNo3.CheckState = CheckState.Checked Then
                aryCHK1F1(3) = "1"
            Else
                aryCHK1F1(3) = "0"
            End If

            '４番車
            If Me.ChkF1Chaku1ShaNo4.CheckState = CheckState.Checked Then
                aryCHK1F1(4) = "1"
            Else
                aryCHK1F1(4) = "0"
            End If

            '５番車
            If Me.ChkF1Chaku1ShaNo5.CheckState = CheckState.Checked Then
                aryCHK1F1(5) = "1"
            Else
                aryCHK1F1(5) = "0"
            End If

            '６番車
            If Me.ChkF1Chaku1ShaNo6.CheckState = CheckState.Checked Then
                aryCHK1F1(6) = "1"
            Else
                aryCHK1F1(6) = "0"
            End If

            '７番車
            If Me.ChkF1Chaku1ShaNo7.CheckState = CheckState.Checked Then
                aryCHK1F1(7) = "1"
            Else
                aryCHK1F1(7) = "0"
            End If

            '８番車
            If Me.ChkF1Chaku1ShaNo8.CheckState = CheckState.Checked Then
                aryCHK1F1(8) = "1"
            Else
                aryCHK1F1(8) = "0"
            End If

            '９番車
            If Me.ChkF1Chaku1ShaNo9.CheckState = CheckState.Checked Then
                aryCHK1F1(9) = "1"
            Else
                aryCHK1F1(9) = "0"
            End If

            '-----------------------------
            '二着目の印をセット
            '-----------------------------
            '１番車
            If Me.ChkF1Chaku2ShaNo1.CheckState = CheckState.Checked Then
                aryCHK2F1(1) = "1"
            Else
                aryCHK2F1(1) = "0"
            End If

            '２番車
            If Me.ChkF1Chaku2ShaNo2.CheckState = CheckState.Checked Then
                aryCHK2F1(2) = "1"
            Else
                aryCHK2F1(2) = "0"
            End If

            '３番車
            If Me.ChkF1Chaku2ShaNo3.CheckState = CheckState.Checked Then
                aryCHK2F1(3) = "1"
            Else
                aryCHK2F1(3) = "0"
            End If

            '４番車
            If Me.ChkF1Chaku2ShaNo4.CheckState = CheckState.Checked Then
                aryCHK2F1(4) = "1"
            Else
                aryCHK2F1(4) = "0"
            End If

            '５番車
            If Me.ChkF1Chaku2ShaNo5.CheckState = CheckState.Checked Then
                aryCHK2F1(5) = "1"
            Else
                aryCHK2F1(5) = "0"
            End If

            '６番車
            If Me.ChkF1Chaku2ShaNo6.CheckState = CheckState.Checked Then
                aryCHK2F1(6) = "1"
            Else
                aryCHK2F1(6) = "0"
            End If

            '７番車
            If Me.ChkF1Chaku2ShaNo7.CheckState = CheckState.Checked Then
                aryCHK2F1(7) = "1"
            Else
                aryCHK2F1(7) = "0"
            End If

            '８番車
            If Me.ChkF1Chaku2ShaNo8.CheckState = CheckState.Checked Then
                aryCHK2F1(8) = "1"
            Else
                aryCHK2F1(8) = "0"
            End If

            '９番車
            If Me.ChkF1Chaku2ShaNo9.CheckState = CheckState.Checked Then
                aryCHK2F1(9) = "1"
            Else
                aryCHK2F1(9) = "0"
            End If

            '-----------------------------
            '三着目の印をセット
            '-----------------------------
            '１番車
            If Me.ChkF1Chaku3ShaNo1.CheckState = CheckState.Checked Then
                aryCHK3F1(1) = "1"
            Else
                aryCHK3F1(1) = "0"
            End If

            '２番車
            If Me.ChkF1Chaku3ShaNo2.CheckState = CheckState.Checked Then
                aryCHK3F1(2) = "1"
            Else
                aryCHK3F1(2) = "0"
            End If

            '３番車
            If Me.ChkF1Chaku3ShaNo3.CheckState = CheckState.Checked Then
                aryCHK3F1(3) = "1"
            Else
                aryCHK3F1(3) = "0"
            End If

            '４番車
            If Me.ChkF1Chaku3ShaNo4.CheckState = CheckState.Checked Then
                aryCHK3F1(4) = "1"
            Else
                aryCHK3F1(4) = "0"
            End If

            '５番車
            If Me.ChkF1Chaku3ShaNo5.CheckState = CheckState.Checked Then
                aryCHK3F1(5) = "1"
            Else
                aryCHK3F1(5) = "0"
            End If

            '６番車
            If Me.ChkF1Chaku3ShaNo6.CheckState = CheckState.Checked Then
                aryCHK3F1(6) = "1"
            Else
                aryCHK3F1(6) = "0"
            End If

            '７番車
            If Me.ChkF1Chaku3ShaNo7.CheckState = CheckState.Checked Then
                aryCHK3F1(7) = "1"
            Else
                aryCHK3F1(7) = "0"
            End If

            '８番車
            If Me.ChkF1Chaku3ShaNo8.CheckState = CheckState.Checked Then
                aryCHK3F1(8) = "1"
            Else
                aryCHK3F1(8) = "0"
            End If

            '９番車
            If Me.ChkF1Chaku3ShaNo9.CheckState = CheckState.Checked Then
                aryCHK3F1(9) = "1"
            Else
                aryCHK3F1(9) = "0"
            End If

            '-----------------------------
            '買い目の展開
            '-----------------------------
            ReDim _Addkaime(0)

            ' These loop indices follow the same meaning as in the ordered versions: intI is first
            ' place, intJ second and intL third.
            Dim intI As Integer
            Dim intJ As Integer
            Dim intL As Integer

            Dim intK As Integer         '処理中の買い目の対象数
            ' strKaime holds the candidate label with the three car numbers in ascending order,
            ' which makes every arrangement of the same cars compare equal.
            Dim strKaime As String

            '対象の買い目の数を数える
            intK = 0

            ' This pass counts ordered triples just as the three-car ordered version does, so it
            ' can exceed the number of distinct unordered rows built later.
            For intI = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()                        '一着に指定された競走車毎の処理

                If aryCHK1F1(intI) = "1" Then
                    For intJ = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()                '二着に指定された競走車毎の処理

                        If intI <> intJ Then                            '一着と二着が同じでない場合
                            If aryCHK2F1(intJ) = "1" Then                 '指定された組合せを計算

                                For intL = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()            '三着に指定された競走車毎の処理

                                    If intL <> intI And intL <> intJ Then
                                        If aryCHK3F1(intL) = "1" Then
                                            ' With all three columns set to {1,2,3}, this reaches
                                            ' 6, although only the single row 1=2=3 is finally
                                            ' written.
                                            intK = intK + 1
                                        End If
                                    End If

                                Next intL
                            End If
                        End If
                    Next intJ
                End If
            Next intI

            '対象の買い目の数分だけ配列を再定義する
            ReDim Me._Addkaime(intK)

            ' This pass applies the same tests as the counting pass, so that count is an upper
            ' bound. Rows whose sorted label repeats an earlier one are skipped, and the array is
            ' trimmed to the rows written after this pass.
            intK = 0
            For intI = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()                        '一着に指定された競走車毎の処理
                If aryCHK1F1(intI) = "1" Then
                    For intJ = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()                '二着に指定された競走車毎の処理
                        If intI <> intJ Then                            '一着と二着が同じでない場合
                            If aryCHK2F1(intJ) = "1" Then                 '指定された組合せを計算

                                For intL = 1 To mKeirinInvestorPE.KeirinInfo.GetMaxKyosoSu()            '三着に指定された競走車毎の処理

                                    If intL <> intI And intL <> intJ Then
                                        If aryCHK3F1(intL) = "1" Then
                                            ' An ordered pick whose trio label repeats an earlier
                                            ' one writes no row. With first {1,2}, second {1,2}
                                            ' and third {3}, both 1-2-3 and 2-1-3 become "1=2=3",
                                            ' so only one row carries that label.

                                            If intI < intJ And intJ < intL Then
                                                ' Each branch matches one of the six orderings of
                                                ' the three distinct cars and writes them smallest
                                                ' first.
                                                strKaime = intI & "=" & intJ & "=" & intL
                                            ElseIf intI < intL And intL < intJ Then
                                                strKaime = intI & "=" & intL & "=" & intJ
                                            ElseIf intJ < intI And intI < intL Then
                                                strKaime = intJ & "=" & intI & "=" & intL
                                            ElseIf intJ < intL And intL < intI Then
                                                ' For example, first 3, second 1 and third 2 match
                                                ' this branch and give 1=2=3.
                                                strKaime = intJ & "=" & intL & "=" & intI
                                            ElseIf intL < intI And intI < intJ Then
                                                strKaime = intL & "=" & intI & "=" & intJ
                                            ElseIf intL < intJ And intJ < intI Then
                                                strKaime = intL & "=" & intJ & "=" & intI
                                            Else
                                                strKaime = ""
                                            End If

                                            ' The duplicate flag is reset for every candidate
                                            ' triple.
                                            Dim blnDup As Boolean = False
                                            ' Scans every row written so far; when intK is 0 the
                                            ' range 1 To 0 runs no iterations, so the first
                                            ' candidate is always kept.
                                            For intM As Integer = 1 To intK
                                                ' The scan does not stop at a match, so every
                                                ' earlier row is compared each time.
                                                If Me._Addkaime(intM).kaime = strKaime Then blnDup = True
                                            Next intM
                                            ' The inner intM loop has already ended, so Continue
                                            ' For moves to the next intL. This skips both the row
                                            ' and its odds lookup.
                                            If blnDup Then Continue For
                                            ' From here intK counts only unique labels, so it can
                                            ' end lower than the count used to size the array.
                                            intK = intK + 1

                                            '買い目の設定
                                            Me._Addkaime(intK).kachishiki = 7      '馬券式をセット
                                            ' Type code 7 is set before the label text and the
                                            ' odds lookup, which both read it back from this row.
                                            Me._Addkaime(intK).kachishikiMoji = _
                                            mKeirinInvestorPE.KeirinInfo.GetKachishikiMoji(Me._Addkaime(intK).kachishiki)     '馬券式文字をセット
                                            ' The sorted label stored here is what later
                                            ' candidates compare against in the duplicate scan,
                                            ' and what is sent to the odds lookup.
                                            Me._Addkaime(intK).kaime = strKaime

                                            '調整前オッズ取得
                                            Me._Addkaime(intK).choseimaeKonyuOdds = _
                                            DBAccess.GetOddsValue(Me._Addkaime(intK).kachishiki, _
                                                                  Me._Addkaime(intK).kaime, _
                                                                  _OddsMoji(Me._Addkaime(intK).kachishiki))

                                        End If
                                    End If
                                Next intL
                            End If
                        End If
                    Next intJ
                End If
            Next intI

            ' Preserve keeps the rows already written and drops the unused tail. With all columns
            ' set to {1,2,3}, the array sized for 6 shrinks to upper bound 1.
            ReDim Preserve Me._Addkaime(intK)

            ' After trimming, an upper bound of 0 means no triple of three distinct cars could be
            ' formed from the checked boxes.
            If UBound(Me._Addkaime) = 0 Then
                Formation1Tenkai3F = 0
                MessageBox.Show(Me, "正しい組合せを選択してください。", mKeirinInvestorPE.APP_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return 0
            End If

            ' A return of 1 means _Addkaime holds only unique sorted labels, each with its odds.
            Formation1Tenkai3F = 1

        Catch ex As Exception
            ' The error is handled here, and _Addkaime may still have its untrimmed size, because
            ' the ReDim Preserve above may not have run.
            ExceptionProcess(ex)
        End Try

    End Function

#End Region

End Class
