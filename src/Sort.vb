Module Sort
      ''' <summary>
      ''' Sorts in place from l to r inclusive. Callers here start at 1, so element 0 is left alone.
      ''' l and r are not changed.
      ''' </summary>
      Public Sub QuickSortNumbers(ByRef iArray() As Integer, ByRef l As Integer, ByRef r As Integer)
        ' using here to sort numbers ascending
        ' call using QuickSortNumbers(iArray, 1, intLastElement)
        Dim i, j, x, y As Integer
        i = l
        j = r
        ' "/" gives a Double, and using it as an index rounds half to even. So l=1, r=4 gives 2.5
        ' and the pivot at index 2, while l=1, r=6 gives 3.5 and index 4.
        x = iArray(((r + l) / 2))
        While i <= j
            While iArray(i) < x And i < r
                i = i + 1
            End While
            While x < iArray(j) And j > l
                j = j - 1
            End While
            If i <= j Then
                y = iArray(i)
                iArray(i) = iArray(j)
                iArray(j) = y
                i = i + 1
                j = j - 1
            End If
        End While
        ' Both calls pass i and j ByRef. This works only because no routine here assigns l or r;
        ' if one did, the first call could change i before the second call reads it.
        If l < j Then QuickSortNumbers(iArray, l, j)
        If i < r Then QuickSortNumbers(iArray, i, r)
    End Sub


    ''' <summary>
    ''' Only the index array is reordered and fArray stays put. iIndexArray must hold valid
    ''' positions in fArray for slots l to r.
    ''' </summary>
    Public Sub QuickSortDoubleViaIndex(ByRef fArray() As Double, ByRef iIndexArray() As Integer, ByRef l As Integer, ByRef r As Integer)
        ' Quicksort via index
        ' using here to sort numbers ascending
        ' call using QuickSortDoubleViaIndex(fArray, iIndexArray, 1, intLastElement)
        Dim i, j, f As Integer 
        Dim x As Double 
        i = l
        j = r
        x = fArray(iIndexArray(((r + l) / 2)))
        While i <= j
            While fArray(iIndexArray(i)) < x And i < r
                i = i + 1
            End While
            While x < fArray(iIndexArray(j)) And j > l
                j = j - 1
            End While
            ' Swapping only when i < j skips a self-swap. i and j still step past each other when
            ' they meet, which ends the partition.
            If i < j Then
                f = iIndexArray(i)
                iIndexArray(i) = iIndexArray(j)
                iIndexArray(j) = f
            End If
            If i <= j Then
                i = i + 1
                j = j - 1
            End If
        End While
        If l < j Then QuickSortDoubleViaIndex(fArray, iIndexArray, l, j)
        If i < r Then QuickSortDoubleViaIndex(fArray, iIndexArray, i, r)
    End Sub

    ''' <summary>
    ''' ReDim drops any earlier contents of iIndexArray. Only slots l to r get positions and are
    ''' sorted; the rest stay 0. Afterwards iIndexArray(k) is the position in both arrays of the
    ''' k-th smallest pair.
    ''' </summary>
    Public Sub MakeIndexFor2NumbersSorted(ByRef iArray1() As Integer, ByRef iArray2() As Integer, ByRef iIndexArray() As Integer, ByRef l As Integer, ByRef r As Integer)
        ' sets up index array and sorts it
        ReDim iIndexArray(r + 1)
        Dim i As Integer
        For i = l To r
            iIndexArray(i) = i
        Next
        QuickSort2NumbersViaIndex(iArray1, iArray2, iIndexArray, l, r)
    End Sub

    ''' <summary>
    ''' iIndexArray must already hold positions for l to r, as MakeIndexFor2NumbersSorted sets up.
    ''' Only the index is reordered.
    ''' </summary>
    Public Sub QuickSort2NumbersViaIndex(ByRef iArray1() As Integer, ByRef iArray2() As Integer, ByRef iIndexArray() As Integer, ByRef l As Integer, ByRef r As Integer)
        ' using here to sort two arrays ascending
        ' call using QuickSort2NumbersViaIndex(iMainArray, iSecondArray, iIndex, 1, intLastElement)
        ' where "iIndex" is initialised as "Dim iIndex() As Integer" and reset with "ReDim iIndex(intLastElement) before calling this sub
        Dim i, j, f As Integer  
        Dim int1, int2 As Integer 
        i = l
        j = r
        int1 = iArray1(iIndexArray(((r + l) / 2)))
        int2 = iArray2(iIndexArray(((r + l) / 2)))
        While i <= j
            ' Pairs are ordered by iArray1, with iArray2 breaking ties, so (2,5) comes before
            ' (2,7) and both come before (3,1).
            While iArray1(iIndexArray(i)) < int1 Or (iArray1(iIndexArray(i)) = int1 And iArray2(iIndexArray(i)) < int2 And i < r)
                i = i + 1
            End While
            While iArray1(iIndexArray(j)) > int1 Or (iArray1(iIndexArray(j)) = int1 And iArray2(iIndexArray(j)) > int2 And j > l)
                j = j - 1
            End While
            If i < j Then
                f = iIndexArray(i)
                iIndexArray(i) = iIndexArray(j)
                iIndexArray(j) = f
            End If
            If i <= j Then
                i = i + 1
                j = j - 1
            End If
        End While
        If l < j Then QuickSort2NumbersViaIndex(iArray1, iArray2, iIndexArray, l, j)
        If i < r Then QuickSort2NumbersViaIndex(iArray1, iArray2, iIndexArray, i, r)
    End Sub

    ''' <summary>
    ''' Equal neighbours count as sorted, and a range of one element or less (r &lt;= l) returns
    ''' True.
    ''' </summary>
    Public Function b_ListIsSortedAscending(ByRef iArray() As Integer, ByRef l As Integer, ByRef r As Integer) As Boolean
        ' checks if an array is sorted in ascending order
        Dim i As Integer
        For i = l To r - 1
            If iArray(i) > iArray(i + 1) Then Return False
        Next
        Return True
    End Function

      ''' <summary>
      ''' vbCompareType goes straight to StrComp. CompareMethod.Binary orders by character code,
      ''' while CompareMethod.Text ignores case and follows the current culture.
      ''' </summary>
      Public Sub QuickSortStrings(ByRef sArray() As String, ByRef l As Integer, ByRef r As Integer, ByRef vbCompareType As Integer)
        ' added the vbComparetype as a variable (use CompareMethod.Text for example)
        ' using here to sort words or numbers ascending
        ' call using QuickSortStrings(sArray, 1, r, Microsoft.VisualBasic.CompareMethod.Text)
        Dim i, j  As Integer
        Dim x, y As String
        i = l
        j = r
        x = sArray(((r + l) / 2))
        While i <= j
            ' The scan stops on an element equal to the pivot as well as on a larger one, and i <
            ' r keeps it inside the range.
            While StrComp(sArray(i), x, vbCompareType) = -1 And i < r
                i = i + 1
            End While
            While StrComp(x, sArray(j), vbCompareType) = -1 And j > l
                j = j - 1
            End While
            If i <= j Then
                y = sArray(i)
                sArray(i) = sArray(j)
                sArray(j) = y
                i = i + 1
                j = j - 1
            End If
        End While
        If l < j Then QuickSortStrings(sArray, l, j, vbCompareType)
        If i < r Then QuickSortStrings(sArray, i, r, vbCompareType)
    End Sub

    ''' <summary>
    ''' Same ordering as QuickSortStrings with binary comparison. iArray(k) moves together with
    ''' sArray(k), so both arrays must cover l to r.
    ''' </summary>
    Public Sub QuickSortStringsWithNumbers(ByRef sArray() As String, ByRef iArray() As Integer, ByRef l As Integer, ByRef r As Integer)
        ' Exactly as QuickSortStrings except it also sorts the Integer array at the same time (as a metadatum)
        ' call using QuickSortStringsWithNumbers(sArray, iArray, 1, r)
        Dim i, j, intMetaSortData As Integer  
        Dim y As String
        i = l
        j = r
        ' Binary comparison orders by character code, so every capital letter sorts before any
        ' lowercase one: "Zebra" comes before "apple".
        Dim strSortElement As String = sArray(CType((((r + l) / 2)), Integer))
        While i <= j
            While StrComp(sArray(i), strSortElement, CompareMethod.Binary) = -1 And i < r
                i = i + 1
            End While
            While StrComp(strSortElement, sArray(j), CompareMethod.Binary) = -1 And j > l
                j = j - 1
            End While
            If i <= j Then
                y = sArray(i)
                intMetaSortData = iArray(i)
                sArray(i) = sArray(j)
                iArray(i) = iArray(j)
                sArray(j) = y
                iArray(j) = intMetaSortData
                i = i + 1
                j = j - 1
            End If
        End While
        If l < j Then QuickSortStringsWithNumbers(sArray, iArray, l, j)
        If i < r Then QuickSortStringsWithNumbers(sArray, iArray, i, r)
    End Sub

    ''' <summary>
    ''' Only iIndexArray is reordered and sArray is left as is. Fill iIndexArray with positions
    ''' first; afterwards sArray(iIndexArray(k)) gives the strings in ascending order.
    ''' </summary>
    Public Sub QuickSortStringsViaIndex(ByRef sArray() As String, ByRef iIndexArray() As Integer, ByRef l As Integer, ByRef r As Integer)
        ' using here to sort words or numbers ascending
        ' just like QuickSortStrings except sorts the supplied integer array index rather than the actual array
        ' call using QuickSortStringsViaIndex(sArray, iIndexArray, 1, r)
        Dim i, j, f  As Integer 
        Dim x As String
        i = l
        j = r
        x = sArray(iIndexArray((r + l) / 2))
        While i <= j
            While StrComp(sArray(iIndexArray(i)), x, CompareMethod.Binary) = -1 And i < r
                i = i + 1
            End While
            While StrComp(x, sArray(iIndexArray(j)), CompareMethod.Binary) = -1 And j > l
                j = j - 1
            End While
            If i <= j Then
                f = iIndexArray(i)
                iIndexArray(i) = iIndexArray(j)
                iIndexArray(j) = f
                i = i + 1
                j = j - 1
            End If
        End While
        If l < j Then QuickSortStringsViaIndex(sArray, iIndexArray, l, j)
        If i < r Then QuickSortStringsViaIndex(sArray, iIndexArray, i, r)
    End Sub

    ''' <summary>
    ''' Sorts descending by iArray, with sArray swapped in step. Equal counts are not kept in their
    ''' first order, so their strings come out in no fixed order.
    ''' </summary>
    Public Sub QuickSortNumbersWithStrings(ByRef sArray() As String, ByRef iArray() As Integer, ByRef l As Integer, ByRef r As Integer)
        ' using here to sort numbers descending, with the strings moved along with them
        ' call using QuickSortNumbersWithStrings(sArray, iArray, 1, r)
        Dim i, j, x, y As Integer
        i = l
        j = r
        x = iArray(CType((((r + l) / 2)), Integer))
        While i <= j
            While iArray(i) > x And i < r
                i = i + 1
            End While
            While x > iArray(j) And j > l
                j = j - 1
            End While
            If i <= j Then
                Dim str As String = sArray(i)
                y = iArray(i)
                sArray(i) = sArray(j)
                iArray(i) = iArray(j)
                sArray(j) = str
                iArray(j) = y
                i = i + 1
                j = j - 1
            End If
        End While
        If l < j Then QuickSortNumbersWithStrings(sArray, iArray, l, j)
        If i < r Then QuickSortNumbersWithStrings(sArray, iArray, i, r)
    End Sub

    ''' <summary>
    ''' Sorts descending by fMainArray, with iSecondArray moved in step. Equal values may change
    ''' their relative order.
    ''' </summary>
    Public Sub QuickSortNumbersWithNumbers(ByRef fMainArray() As Double, ByRef iSecondArray() As Integer, ByRef l As Integer, ByRef r As Integer)
        ' for sorting one array of numbers from largest to smallest (descending) based on
        ' a second array of numbers (which is sorted along wth the first, but as a pointer "datum")
        ' e.g. so QuickSortNumbersWithNumbers(fFrequencyList, iSecondData, 1, r)
        ' would sort the frequencies in the first array and the other would "march with" the ordering
        Dim i, j As Integer, iTempSecond As Integer
        Dim middle, fTempMain As Double
        i = l
        j = r
        middle = fMainArray(CType((((r + l) / 2)), Integer))
        While i <= j
            While fMainArray(i) > middle And i < r
                i = i + 1
            End While
            While middle > fMainArray(j) And j > l
                j = j - 1
            End While
            If i <= j Then
                iTempSecond = iSecondArray(i)
                fTempMain = fMainArray(i)
                iSecondArray(i) = iSecondArray(j)
                fMainArray(i) = fMainArray(j)
                iSecondArray(j) = iTempSecond
                fMainArray(j) = fTempMain
                i = i + 1
                j = j - 1
            End If
        End While
        If l < j Then QuickSortNumbersWithNumbers(fMainArray, iSecondArray, l, j)
        If i < r Then QuickSortNumbersWithNumbers(fMainArray, iSecondArray, i, r)
    End Sub

    ''' <summary>
    ''' Integer form of the overload above. The frequency printing routines rely on it sorting
    ''' descending.
    ''' </summary>
    Public Sub QuickSortNumbersWithNumbers(ByRef iMainArray() As Integer, ByRef iSecondArray() As Integer, ByRef l As Integer, ByRef r As Integer)
        ' for sorting one array of numbers from largest to smallest (descending) based on
        ' a second array of numbers (which is sorted along wth the first, but as a pointer "datum")
        ' e.g. so QuickSortNumbersWithNumbers(fFrequencyList, iSecondData, 1, r)
        ' would sort the frequencies in the first array and the other would "march with" the ordering
        Dim i, j, iTempSecond, iTempMain As Integer
        Dim middle As Integer
        i = l
        j = r
        middle = iMainArray(CType((((r + l) / 2)), Integer))
        While i <= j
            While iMainArray(i) > middle And i < r
                i = i + 1
            End While
            While middle > iMainArray(j) And j > l
                j = j - 1
            End While
            If i <= j Then
                iTempSecond = iSecondArray(i)
                iTempMain = iMainArray(i)
                iSecondArray(i) = iSecondArray(j)
                iMainArray(i) = iMainArray(j)
                iSecondArray(j) = iTempSecond
                iMainArray(j) = iTempMain
                i = i + 1
                j = j - 1
            End If
        End While
        If l < j Then QuickSortNumbersWithNumbers(iMainArray, iSecondArray, l, j)
        If i < r Then QuickSortNumbersWithNumbers(iMainArray, iSecondArray, i, r)
    End Sub


    ' Revised 11 April 2012 to also accept iMinFrequencyToPrint parameter to weed out low values quickly
    Public Sub PrintStringFrequencyArrayLargestFirst(ByRef iOutputFileNumber As Integer, ByRef sArray() As String, ByRef iFreq() As Integer, ByRef iLastElement As Integer, Optional ByRef iMinFrequencyToPrint As Integer = 0)
        ' Important both sArray() and iFreq() should be same length
        ' loop Through them and print the strings and frequency data in descending order of frequency
        Dim i, f  As Integer 
        ' First create pointer array and QuickSort numbers
        Dim iPointerArray(iLastElement) As Integer
        ' Slot 0 is never used, and sArray and iFreq are read from 1 to iLastElement. With
        ' iLastElement 0 the sort moves nothing and no line is written.
        For i = 1 To iLastElement
            iPointerArray(i) = i
        Next i
        ' This reorders the caller's iFreq in place but leaves sArray in its order. Afterwards
        ' iPointerArray(i) holds the original position of the i-th largest count, and sArray is
        ' reached through it.
        QuickSortNumbersWithNumbers(iFreq, iPointerArray, 1, iLastElement)
        For i = 1 To iLastElement
            f = iPointerArray(i)
            ' Stopping at the first count under the minimum is valid only because iFreq was just
            ' sorted descending, so no later count is larger.
            If iFreq(i) < iMinFrequencyToPrint Then Exit Sub
            ' iOutputFileNumber must be a file already opened for output. Each line is the count,
            ' a tab, then the string.
            PrintLine(iOutputFileNumber, Format(iFreq(i), "") & vbTab & sArray(f))
        Next i
    End Sub

    ''' <summary>
    ''' Same as PrintStringFrequencyArrayLargestFirst but writes to a StreamWriter. The writer is
    ''' neither flushed nor closed here, so the caller keeps it.
    ''' </summary>
    Public Sub PrintStringFrequencyArrayLargestFirstStreamWriter(ByRef srOutput As System.IO.StreamWriter, ByRef sArray() As String, ByRef iFreq() As Integer, ByRef iLastElement As Integer, Optional ByRef iMinFrequencyToPrint As Integer = 0)
        ' Important both sArray() and iFreq() should be same length
        ' loop Through them and print the strings and frequency data in descending order of frequency
        Dim i, f As Integer
        ' First create pointer array and QuickSort numbers
        Dim iPointerArray(iLastElement) As Integer
        For i = 1 To iLastElement
            iPointerArray(i) = i
        Next i
        QuickSortNumbersWithNumbers(iFreq, iPointerArray, 1, iLastElement)
        For i = 1 To iLastElement
            f = iPointerArray(i)
            If iFreq(i) < iMinFrequencyToPrint Then Exit Sub
            srOutput.WriteLine(Format(iFreq(i), "") & vbTab & sArray(f))
        Next i
    End Sub

    ''' <summary>
    ''' Integer counterpart of QuickSortDoubleViaIndex. Only iIndexArray is reordered.
    ''' </summary>
    Public Sub QuickSortNumbersViaIndex(ByRef iArray() As Integer, ByRef iIndexArray() As Integer, ByRef l As Integer, ByRef r As Integer)
        ' using here to sort numbers ascending
        ' call using QuickSortNumbersViaIndex(iArray, iIndexArray, 1, intLastElement)
        Dim i, j, f As Integer
        Dim x As Integer
        i = l
        j = r
        x = iArray(iIndexArray(((r + l) / 2)))
        While i <= j
            While iArray(iIndexArray(i)) < x And i < r
                i = i + 1
            End While
            While x < iArray(iIndexArray(j)) And j > l
                j = j - 1
            End While
            If i <= j Then
                f = iIndexArray(i)
                iIndexArray(i) = iIndexArray(j)
                iIndexArray(j) = f
                i = i + 1
                j = j - 1
            End If
        End While
        If l < j Then QuickSortNumbersViaIndex(iArray, iIndexArray, l, j)
        If i < r Then QuickSortNumbersViaIndex(iArray, iIndexArray, i, r)
    End Sub

    ''' <summary>
    ''' Sorts ascending by iMainArray, with iSecondArray and iThirdArray moved in step. Their order
    ''' among equal main values is not fixed.
    ''' </summary>
    Public Sub QuickSortNumbersWith2NumbersAscending(ByRef iMainArray() As Integer, ByRef iSecondArray() As Integer, ByRef iThirdArray() As Integer, ByRef l As Integer, ByRef r As Integer)
        ' for sorting one array of numbers from smallest to largest (ascending) based on
        ' a second (and third) array of numbers (which is sorted along with the first, but as a pointer "datum")
        ' here we sort iMainArray and iSecondData among them arrays ascending by iMainArray
        ' e.g. QuickSortNumbersWith2NumbersAscending(iMainArray, iSecondArray, iThirdArray, 1, r)
        Dim i, j, iTempSecond, iTempThird, iTempMain As Integer
        Dim middle As Integer
        i = l
        j = r
        middle = iMainArray(((r + l) / 2))
        While i <= j
            While iMainArray(i) < middle And i < r
                i = i + 1
            End While
            While middle < iMainArray(j) And j > l
                j = j - 1
            End While
            If i <= j Then
                iTempSecond = iSecondArray(i)
                iTempThird = iThirdArray(i)
                iTempMain = iMainArray(i)
                iSecondArray(i) = iSecondArray(j)
                iThirdArray(i) = iThirdArray(j)
                iMainArray(i) = iMainArray(j)
                iSecondArray(j) = iTempSecond
                iThirdArray(j) = iTempThird
                iMainArray(j) = iTempMain
                i = i + 1
                j = j - 1
            End If
        End While
        If l < j Then QuickSortNumbersWith2NumbersAscending(iMainArray, iSecondArray, iThirdArray, l, j)
        If i < r Then QuickSortNumbersWith2NumbersAscending(iMainArray, iSecondArray, iThirdArray, i, r)
    End Sub

    ''' <summary>
    ''' Same as the overload above but with a Single third array.
    ''' </summary>
    Public Sub QuickSortNumbersWith2NumbersAscending(ByRef iMainArray() As Integer, ByRef iSecondArray() As Integer, ByRef fThirdArray() As Single, ByRef l As Integer, ByRef r As Integer)
        ' for sorting one array of numbers from smallest to largest (ascending) based on
        ' a second (and third) array of numbers (which is sorted along with the first, but as a pointer "datum")
        ' here we sort iMainArray and iSecondData among them arrays ascending by iMainArray
        ' e.g. QuickSortNumbersWith2NumbersAscending(iMainArray, iSecondArray, fThirdArray, 1, r)
        Dim i, j, iTempSecond, iTempMain As Integer
        Dim middle As Integer
        Dim fTempThird As Single
        i = l
        j = r
        middle = iMainArray(((r + l) / 2))
        While i <= j
            While iMainArray(i) < middle And i < r
                i = i + 1
            End While
            While middle < iMainArray(j) And j > l
                j = j - 1
            End While
            If i <= j Then
                iTempSecond = iSecondArray(i)
                fTempThird = fThirdArray(i)
                iTempMain = iMainArray(i)
                iSecondArray(i) = iSecondArray(j)
                fThirdArray(i) = fThirdArray(j)
                iMainArray(i) = iMainArray(j)
                iSecondArray(j) = iTempSecond
                fThirdArray(j) = fTempThird
                iMainArray(j) = iTempMain
                i = i + 1
                j = j - 1
            End If
        End While
        If l < j Then QuickSortNumbersWith2NumbersAscending(iMainArray, iSecondArray, fThirdArray, l, j)
        If i < r Then QuickSortNumbersWith2NumbersAscending(iMainArray, iSecondArray, fThirdArray, i, r)
    End Sub


End Module
