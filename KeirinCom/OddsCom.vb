''' <summary>
''' Sorts arrays of odds records for betting combinations by one of five keys, returning a sorted
''' copy and leaving the caller's array in its original order. GetSortOdds clones the input, fills
''' the sort helper fields for the two odds keys, then hands the copy to one of five recursive merge
''' sorts that differ only in their comparison. Every path treats the arrays as 1-based: element 0
''' is copied but never moved or compared. Each sort shares one scratch array with the data's
''' bounds, merges two adjacent halves into it and copies the merged range back.
''' </summary>
Public Class OddsCom
    ''' <summary>
    ''' Sort value GetSortOdds gives records whose odds are exactly 0, so they come after every
    ''' record with real odds below 9999.9.
    ''' </summary>
    Private SORT_MAX_ODDS As Decimal = 9999.9D
    ''' <summary>
    ''' Odds data for one combination; every sort uses kaime, compared with VB string operators, as
    ''' its final tie-breaker.
    ''' </summary>
    Public Structure OddsStruct
        Dim kaime As String        '買目コード
        Dim konyuOdds As Decimal       '購入倍率
        ''' <summary>
        ''' Overwritten by GetSortOdds case 2 from konyuOdds; only OddsMergeSort2 reads it. sortOdds
        ''' below is the same for case 3 and OddsMergeSort3.
        ''' </summary>
        Dim konyuSortOdds As Decimal       '購入倍率ソート用
        Dim konyuNinki As Integer     '購入人気
        Dim odds As Decimal        '倍率
        Dim sortOdds As Decimal        '倍率ソート用
        Dim ninki As Integer      '人気
        Dim haraimodoshiUnit As Integer      '払戻単位
        Dim henkan As String        '変換後
        Dim tokubarai As String        '特払
        Dim selectFlg As Integer         'curBox選択用
        Dim soteiOdds As Decimal       '仮想オッズ
        Dim soteiTekichuRitsu As Decimal        '仮想的中率
        Dim kitaichi As Decimal
        Dim hantei As Integer
        ''' <summary>
        ''' GetSortOdds の並び順。CHOSEIMAE_KONYU は倍率(odds)の昇順で、並びがそのまま人気順になる。
        ''' </summary>
        Public Enum ODDSKBN
            ''' <summary>
            ''' Same number as the pSort value 3 GetSortOdds takes; the other four pSort values have
            ''' no member here.
            ''' </summary>
            CHOSEIMAE_KONYU = 3
        End Enum
    End Structure

    ''' <summary>
    ''' pSort picks the key: 1 kaime ascending, 2 konyuOdds ascending, 3 odds ascending, 4
    ''' haraimodoshiUnit descending, 5 selectFlg descending, keys 2 to 5 breaking ties by kaime
    ''' ascending. Any other pSort returns the copy unsorted, and a Nothing array fails at Clone,
    ''' before the Try.
    ''' </summary>
    Function GetSortOdds(pSort As Integer, pOdds() As OddsStruct) As OddsStruct()
        Dim sortData() As OddsStruct
        Dim i As Integer

        ' Clone copies the structure values, so the field writes and reordering below leave pOdds
        ' unchanged.
        sortData = pOdds.Clone
        Try
            ' One scratch array serves every recursion level, since each merge writes only
            ' tmp(pStart..pEnd) and copies it back at once. For an empty array UBound is -1, so
            ' each sort gets pStart 1 > pEnd and does nothing.
            Dim tmp(UBound(sortData)) As OddsStruct
            Select Case pSort
                Case 1
                    OddsMergeSort1(sortData, tmp, 1, UBound(sortData))
                Case 2
                    '購入時倍率を取得している場合倍率をソート用に設定する。
                    '取得していない場合は、倍率が低いものが上位に来ないようにMax値にする。
                    For i = 1 To UBound(sortData)
                        ' Example: konyuOdds 3.5, 0 and 1.8 give konyuSortOdds 3.5, 9999.9 and
                        ' 1.8, so the order is 1.8, 3.5, then the record without odds.
                        If sortData(i).konyuOdds = 0.0 Then
                            sortData(i).konyuSortOdds = SORT_MAX_ODDS
                        Else
                            sortData(i).konyuSortOdds = sortData(i).konyuOdds
                        End If
                    Next i
                    OddsMergeSort2(sortData, tmp, 1, UBound(sortData))
                Case 3
                    '倍率を取得している場合倍率をソート用に設定する。
                    '取得していない場合は、倍率が低いものが上位に来ないようにMax値にする。
                    For i = 1 To UBound(sortData)
                        ' Same rule on odds; a 0 becomes 9999.9 in sortOdds.
                        If sortData(i).odds = 0.0 Then
                            sortData(i).sortOdds = SORT_MAX_ODDS
                        Else
                            sortData(i).sortOdds = sortData(i).odds
                        End If
                    Next i
                    OddsMergeSort3(sortData, tmp, 1, UBound(sortData))
                Case 4
                    OddsMergeSort4(sortData, tmp, 1, UBound(sortData))
                Case 5
                    OddsMergeSort5(sortData, tmp, 1, UBound(sortData))

            End Select
            Return sortData
        Catch ex As Exception
            Throw
        End Try
    End Function
    '-------------------------------------------------------------------------------------------------
    '   
    ' Name      : OddsMergeSort1
    '   
    ' Argument  : pStart - ソート開始Index
    '           : pEnd - ソート終了Index
    '   
    ' Detail    : マージソート処理（キーは買い目コード)
    '-------------------------------------------------------------------------------------------------
    Sub OddsMergeSort1(ByRef pData() As OddsStruct, ByRef pTmp() As OddsStruct, _
                       ByVal pStart As Integer, ByVal pEnd As Integer)

        ' Top-down merge sort of pData(pStart..pEnd); a range of one element returns at once.
        ' Example: pStart 1, pEnd 6 gives iCenter 3, halves 1..3 and 4..6, each sorted before the
        ' merge.
        Dim iCenter As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Try
            If pStart < pEnd Then
                iCenter = (pStart + pEnd) \ 2

                OddsMergeSort1(pData, pTmp, pStart, iCenter)
                OddsMergeSort1(pData, pTmp, iCenter + 1, pEnd)

                i = pStart
                j = iCenter + 1

                For k = pStart To pEnd
                    ' Once the right half is used up the left is copied; otherwise the right
                    ' element goes next when the left half is used up or its kaime is not smaller.
                    ' Example: left 13, 21 and right 12, 31 merge to 12, 13, 21, 31.
                    If j = pEnd + 1 Then
                        pTmp(k) = pData(i)
                        i = i + 1

                    ElseIf (i >= iCenter + 1) OrElse (pData(i).kaime >= pData(j).kaime) Then
                        pTmp(k) = pData(j)
                        j = j + 1
                    Else
                        pTmp(k) = pData(i)
                        i = i + 1
                    End If
                Next k
                ' The parent merge reads both halves from pData, so the merged range must be
                ' copied back.
                For i = pStart To pEnd
                    pData(i) = pTmp(i)
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    '-------------------------------------------------------------------------------------------------
    '   
    ' Name      : OddsMergeSort2
    '   
    ' Argument  : pStart - ソート開始Index
    '           : pEnd - ソート終了Index
    '   
    ' Detail    : マージソート処理（キーは購入倍率)
    '-------------------------------------------------------------------------------------------------
    Sub OddsMergeSort2(ByRef pData() As OddsStruct, ByRef pTmp() As OddsStruct, _
                       ByVal pStart As Integer, ByVal pEnd As Integer)

        ' Same merge as OddsMergeSort1 keyed on konyuSortOdds ascending; it reads only that field,
        ' so it needs GetSortOdds case 2 to have filled it.
        Dim iCenter As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Try
            If pStart < pEnd Then
                iCenter = (pStart + pEnd) \ 2

                OddsMergeSort2(pData, pTmp, pStart, iCenter)
                OddsMergeSort2(pData, pTmp, iCenter + 1, pEnd)

                i = pStart
                j = iCenter + 1

                For k = pStart To pEnd
                    ' AndAlso binds before OrElse, so the right element is taken when the left
                    ' half is used up, the left odds are higher, or the odds are equal and the
                    ' left kaime is not smaller. Example: (2.5, 13) against (2.5, 12) places 12
                    ' first.
                    If j = pEnd + 1 Then
                        pTmp(k) = pData(i)
                        i = i + 1

                    ElseIf (i >= iCenter + 1) OrElse _
                           (pData(i).konyuSortOdds > pData(j).konyuSortOdds) OrElse _
                           (pData(i).konyuSortOdds = pData(j).konyuSortOdds) AndAlso (pData(i).kaime >= pData(j).kaime) Then
                        pTmp(k) = pData(j)
                        j = j + 1
                    Else
                        pTmp(k) = pData(i)
                        i = i + 1
                    End If
                Next k
                For i = pStart To pEnd
                    pData(i) = pTmp(i)
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    '-------------------------------------------------------------------------------------------------
    '   
    ' Name      : OddsMergeSort3
    '   
    ' Argument  : pStart - ソート開始Index
    '           : pEnd - ソート終了Index
    '   
    ' Detail    : マージソート処理（キーは倍率)
    '-------------------------------------------------------------------------------------------------
    Sub OddsMergeSort3(ByRef pData() As OddsStruct, ByRef pTmp() As OddsStruct, _
                       ByVal pStart As Integer, ByVal pEnd As Integer)

        ' Same as OddsMergeSort2 but on sortOdds, which GetSortOdds case 3 fills from odds.
        Dim iCenter As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Try
            If pStart < pEnd Then
                iCenter = (pStart + pEnd) \ 2

                OddsMergeSort3(pData, pTmp, pStart, iCenter)
                OddsMergeSort3(pData, pTmp, iCenter + 1, pEnd)

                i = pStart
                j = iCenter + 1

                For k = pStart To pEnd
                    ' Example: a record without odds holds sortOdds 9999.9, greater than 12.0, so
                    ' the 12.0 record from the right half goes first.
                    If j = pEnd + 1 Then
                        pTmp(k) = pData(i)
                        i = i + 1

                    ElseIf (i >= iCenter + 1) OrElse _
                           (pData(i).sortOdds > pData(j).sortOdds) OrElse _
                           (pData(i).sortOdds = pData(j).sortOdds) AndAlso (pData(i).kaime >= pData(j).kaime) Then
                        pTmp(k) = pData(j)
                        j = j + 1
                    Else
                        pTmp(k) = pData(i)
                        i = i + 1
                    End If
                Next k
                For i = pStart To pEnd
                    pData(i) = pTmp(i)
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    '-------------------------------------------------------------------------------------------------
    '   
    ' Name      : OddsMergeSort4
    '   
    ' Argument  : pStart - ソート開始Index
    '           : pEnd - ソート終了Index
    '   
    ' Detail    : マージソート処理（キーは払戻単位額)
    '-------------------------------------------------------------------------------------------------
    Sub OddsMergeSort4(ByRef pData() As OddsStruct, ByRef pTmp() As OddsStruct, _
                       ByVal pStart As Integer, ByVal pEnd As Integer)

        ' Merge sort on haraimodoshiUnit descending, ties by kaime ascending; GetSortOdds prepares
        ' nothing for it.
        Dim iCenter As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Try
            If pStart < pEnd Then
                iCenter = (pStart + pEnd) \ 2

                OddsMergeSort4(pData, pTmp, pStart, iCenter)
                OddsMergeSort4(pData, pTmp, iCenter + 1, pEnd)

                i = pStart
                j = iCenter + 1

                For k = pStart To pEnd
                    ' The comparison is reversed: the right element goes first when the left unit
                    ' is smaller. Example: left 100 and right 1000 place 1000 first.
                    If j = pEnd + 1 Then
                        pTmp(k) = pData(i)
                        i = i + 1

                    ElseIf (i >= iCenter + 1) OrElse _
                           (pData(i).haraimodoshiUnit < pData(j).haraimodoshiUnit) OrElse _
                           (pData(i).haraimodoshiUnit = pData(j).haraimodoshiUnit) AndAlso (pData(i).kaime >= pData(j).kaime) Then
                        pTmp(k) = pData(j)
                        j = j + 1
                    Else
                        pTmp(k) = pData(i)
                        i = i + 1
                    End If
                Next k
                For i = pStart To pEnd
                    pData(i) = pTmp(i)
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    '-------------------------------------------------------------------------------------------------
    '   
    ' Name      : OddsMergeSort5
    '   
    ' Argument  : pStart - ソート開始Index
    '           : pEnd - ソート終了Index
    '   
    ' Detail    : マージソート処理（キーは選択フラグ)
    '-------------------------------------------------------------------------------------------------
    Sub OddsMergeSort5(ByRef pData() As OddsStruct, ByRef pTmp() As OddsStruct, _
                       ByVal pStart As Integer, ByVal pEnd As Integer)

        ' Merge sort on selectFlg descending, ties by kaime ascending.
        Dim iCenter As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Try
            If pStart < pEnd Then
                iCenter = (pStart + pEnd) \ 2

                OddsMergeSort5(pData, pTmp, pStart, iCenter)
                OddsMergeSort5(pData, pTmp, iCenter + 1, pEnd)

                i = pStart
                j = iCenter + 1

                For k = pStart To pEnd
                    ' Example: left selectFlg 0 and right 1 place the right record first; two
                    ' records both at 1 fall back to kaime.
                    If j = pEnd + 1 Then
                        pTmp(k) = pData(i)
                        i = i + 1

                    ElseIf (i >= iCenter + 1) OrElse _
                           (pData(i).selectFlg < pData(j).selectFlg) OrElse _
                           (pData(i).selectFlg = pData(j).selectFlg) AndAlso (pData(i).kaime >= pData(j).kaime) Then
                        pTmp(k) = pData(j)
                        j = j + 1
                    Else
                        pTmp(k) = pData(i)
                        i = i + 1
                    End If
                Next k
                For i = pStart To pEnd
                    pData(i) = pTmp(i)
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


End Class
