Module Trie

    ''' <summary>
    ''' Nodes live in slots 1..iLastElement of the parallel arrays, and slot 1 is always the root. A
    ''' pointer of 0 means no child, so slot 0 is never part of the tree. The index returned stays
    ''' valid, because nodes are never moved or removed. The arrays must already be larger than the
    ''' next iLastElement; there is no bounds check, so going past the end raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Function i_GetTriePositionForString(ByRef sText As String, ByRef sArray() As String, ByRef iLessPointer() As Integer, ByRef iMorePointer() As Integer, ByRef iLastElement As Integer, Optional ByVal bAddNew As Boolean = True) As Integer
        ' go down the trie structure and find the position of this string. 
        ' the insert it if necessary (if bAddNew is true)
        ' if bAddNew is false, and no item is found, return -1

        Dim iCurrent As Integer
        Dim iLast As Integer

        ' An empty tree is marked by iLastElement = 0. The first key becomes the root in slot 1
        ' without any comparison.
        If iLastElement = 0 Then
            If Not bAddNew Then
                ' nothing to find in an empty trie
                Return -1
            End If
            ' trie is brand new
            iLastElement = 1
            sArray(iLastElement) = sText
            iLessPointer(iLastElement) = 0
            iMorePointer(iLastElement) = 0
            Return 1
        End If



        ' Tree depth depends on insertion order. Keys that arrive already sorted form a single
        ' chain, and each lookup then walks every node.
        iCurrent = 1
        Do While True

            ' iLast keeps the parent before iCurrent steps down, so a new node can be hooked onto
            ' the side that held the 0.
            iLast = iCurrent

            ' String < and > follow this file's Option Compare setting, so changing that setting
            ' changes the order and which keys count as equal. A Nothing string compares as "", so
            ' both land on the same node.
            If sText < sArray(iCurrent) Then
                ' text is less than this item, go left
                iCurrent = iLessPointer(iCurrent)
                If iCurrent = 0 Then
                    ' In search mode the tree and iLastElement are left untouched when the key is
                    ' absent.
                    If Not bAddNew Then
                        ' we would need to add a new string
                        ' but we are doing a search. 
                        Return -1
                    End If


                    ' The new node always takes the next free slot. iLastElement is ByRef, so the
                    ' caller's count grows with every insert.
                    iLastElement = iLastElement + 1
                    sArray(iLastElement) = sText
                    ' Both child links are cleared explicitly because the slot may still hold
                    ' links from earlier use of the arrays.
                    iLessPointer(iLastElement) = 0
                    iMorePointer(iLastElement) = 0
                    ' The parent is linked only after the new node is fully written, so the tree
                    ' never points at a half-filled slot.
                    iLessPointer(iLast) = iLastElement


                    Return iLastElement
                End If

            ElseIf sText > sArray(iCurrent) Then
                ' go right
                iCurrent = iMorePointer(iCurrent)
                If iCurrent = 0 Then
                    If Not bAddNew Then
                        ' we would need to add a new string
                        ' but we are doing a search. 
                        Return -1
                    End If

                    iLastElement = iLastElement + 1
                    sArray(iLastElement) = sText
                    iLessPointer(iLastElement) = 0
                    iMorePointer(iLastElement) = 0
                    iMorePointer(iLast) = iLastElement
                    Return iLastElement
                End If
            Else
                ' match
                Return iCurrent
            End If

        Loop
    End Function

    ''' <summary>
    ''' This works like i_GetTriePositionForString, always inserting, but it also keeps iCountArray.
    ''' A new key starts its count at iFrequency, and a repeat adds iFrequency. With frequencies 2,
    ''' then 3, the count ends at 5.
    ''' </summary>
    Function i_GetTriePositionForStringAndRecordCount(ByRef sText As String, ByRef iFrequency As Integer, ByRef sArray() As String, ByRef iCountArray() As Integer, ByRef iLessPointer() As Integer, ByRef iMorePointer() As Integer, ByRef iLastElement As Integer) As Integer
        ' go down the trie structure and find the position of this string. 
        ' insert it if necessary
        ' and increase the value of whatever counter
        Dim iCurrent As Integer
        Dim iLast As Integer

        If iLastElement = 0 Then
            ' trie is brand new
            iLastElement = 1
            sArray(iLastElement) = sText
            ' The count is set rather than added, so stale values in an unused slot do not leak
            ' into the total.
            iCountArray(iLastElement) = iFrequency
            iLessPointer(iLastElement) = 0
            iMorePointer(iLastElement) = 0
            Return 1
        End If

        iCurrent = 1
        Do While True

            iLast = iCurrent

            If sText < sArray(iCurrent) Then
                ' text is less than this item, go left
                iCurrent = iLessPointer(iCurrent)
                If iCurrent = 0 Then
                    ' add new item
                    iLastElement = iLastElement + 1
                    sArray(iLastElement) = sText
                    iLessPointer(iLastElement) = 0
                    iMorePointer(iLastElement) = 0
                    iCountArray(iLastElement) = iFrequency
                    iLessPointer(iLast) = iLastElement
                    Return iLastElement
                End If

            ElseIf sText > sArray(iCurrent) Then
                ' go right
                iCurrent = iMorePointer(iCurrent)
                If iCurrent = 0 Then
                    ' add new item
                    iLastElement = iLastElement + 1
                    sArray(iLastElement) = sText
                    iLessPointer(iLastElement) = 0
                    iMorePointer(iLastElement) = 0
                    iCountArray(iLastElement) = iFrequency
                    iMorePointer(iLast) = iLastElement
                    Return iLastElement
                End If
            Else
                ' Integer addition raises OverflowException here once a total passes
                ' Integer.MaxValue, unless overflow checks are turned off for the project.
                iCountArray(iCurrent) = iCountArray(iCurrent) + iFrequency
                Return iCurrent
            End If

        Loop
    End Function

    ''' <summary>
    ''' This is the integer version of the counting lookup. Keys are ordered numerically, and a
    ''' negative iFrequency lowers the stored total.
    ''' </summary>
    Function i_GetTriePositionForIntegerAndRecordCount(ByRef iNumber As Integer, ByRef iFrequency As Integer, ByRef iArray() As Integer, ByRef iCountArray() As Integer, ByRef iLessPointer() As Integer, ByRef iMorePointer() As Integer, ByRef iLastElement As Integer) As Integer
        ' go down the trie structure and find the position of this integer. 
        ' insert it if necessary
        ' and increase the value of whatever counter
        Dim iCurrent As Integer
        Dim iLast As Integer

        If iLastElement = 0 Then
            ' trie is brand new
            iLastElement = 1
            iArray(iLastElement) = iNumber
            iCountArray(iLastElement) = iFrequency
            iLessPointer(iLastElement) = 0
            iMorePointer(iLastElement) = 0
            Return 1
        End If

        iCurrent = 1
        Do While True

            iLast = iCurrent

            If iNumber < iArray(iCurrent) Then
                ' integer is less than this item, go left
                iCurrent = iLessPointer(iCurrent)
                If iCurrent = 0 Then
                    ' add new item
                    iLastElement = iLastElement + 1
                    iArray(iLastElement) = iNumber
                    iLessPointer(iLastElement) = 0
                    iMorePointer(iLastElement) = 0
                    iCountArray(iLastElement) = iFrequency
                    iLessPointer(iLast) = iLastElement
                    Return iLastElement
                End If

            ElseIf iNumber > iArray(iCurrent) Then
                ' go right
                iCurrent = iMorePointer(iCurrent)
                If iCurrent = 0 Then
                    ' add new item
                    iLastElement = iLastElement + 1
                    iArray(iLastElement) = iNumber
                    iLessPointer(iLastElement) = 0
                    iMorePointer(iLastElement) = 0
                    iCountArray(iLastElement) = iFrequency
                    iMorePointer(iLast) = iLastElement
                    Return iLastElement
                End If
            Else
                iCountArray(iCurrent) = iCountArray(iCurrent) + iFrequency
                Return iCurrent
            End If

        Loop
    End Function

    ''' <summary>
    ''' This is the integer version of i_GetTriePositionForString. It returns -1 when bAddNew is
    ''' False and the number is missing.
    ''' </summary>
    Function i_GetTriePositionForInteger(ByRef iNumber As Integer, ByRef iArray() As Integer, ByRef iLessPointer() As Integer, ByRef iMorePointer() As Integer, ByRef iLastElement As Integer, Optional ByVal bAddNew As Boolean = True) As Integer
        ' go down the trie structure and find the position of this number. 
        ' the insert it if necessary (if bAddNew is true)
        ' if bAddNew is false, and no item is found, return -1

        Dim iCurrent As Integer
        Dim iLast As Integer

        If iLastElement = 0 Then
            If Not bAddNew Then
                ' nothing to find in an empty trie
                Return -1
            End If
            ' trie is brand new
            iLastElement = 1
            iArray(iLastElement) = iNumber
            iLessPointer(iLastElement) = 0
            iMorePointer(iLastElement) = 0
            Return 1
        End If



        iCurrent = 1
        Do While True

            iLast = iCurrent

            If iNumber < iArray(iCurrent) Then
                ' Number is less than this item, go left
                iCurrent = iLessPointer(iCurrent)
                If iCurrent = 0 Then
                    If Not bAddNew Then
                        ' we would need to add a new number
                        ' but we are doing a search. 
                        Return -1
                    End If


                    iLastElement = iLastElement + 1
                    iArray(iLastElement) = iNumber
                    iLessPointer(iLastElement) = 0
                    iMorePointer(iLastElement) = 0
                    iLessPointer(iLast) = iLastElement


                    Return iLastElement
                End If

            ElseIf iNumber > iArray(iCurrent) Then
                ' go right
                iCurrent = iMorePointer(iCurrent)
                If iCurrent = 0 Then
                    If Not bAddNew Then
                        ' we would need to add a new number
                        ' but we are doing a search. 
                        Return -1
                    End If

                    iLastElement = iLastElement + 1
                    iArray(iLastElement) = iNumber
                    iLessPointer(iLastElement) = 0
                    iMorePointer(iLastElement) = 0
                    iMorePointer(iLast) = iLastElement
                    Return iLastElement
                End If
            Else
                ' match
                Return iCurrent
            End If

        Loop
    End Function

    ''' <summary>
    ''' Each value of iArrayFirstIndex selects an independent tree stored in one row of the 2-D
    ''' arrays, with its own root at column 1. The iLastElement passed in must be the counter for
    ''' that same row. Otherwise new nodes overwrite another tree's slots or leave gaps.
    ''' </summary>
    Function i_GetTriePositionForStringAndRecordCount_DoubleArray(ByRef sText As String, ByRef iFrequency As Integer, ByRef sArray(,) As String, ByRef iCountArray(,) As Integer, ByRef iArrayFirstIndex As Integer, ByRef iLessPointer(,) As Integer, ByRef iMorePointer(,) As Integer, ByRef iLastElement As Integer) As Integer
        ' just like the normal string trie, but 
        ' go down the trie structure and find the position of this string. 
        ' insert it if necessary
        ' and increase the value of whatever counter
        Dim iCurrent As Integer
        Dim iLast As Integer

        If iLastElement = 0 Then
            ' trie is brand new
            iLastElement = 1
            sArray(iArrayFirstIndex, iLastElement) = sText
            iCountArray(iArrayFirstIndex, iLastElement) = iFrequency
            iLessPointer(iArrayFirstIndex, iLastElement) = 0
            iMorePointer(iArrayFirstIndex, iLastElement) = 0
            Return 1
        End If

        iCurrent = 1
        Do While True

            iLast = iCurrent

            If sText < sArray(iArrayFirstIndex, iCurrent) Then
                ' text is less than this item, go left
                iCurrent = iLessPointer(iArrayFirstIndex, iCurrent)
                If iCurrent = 0 Then
                    ' add new item
                    iLastElement = iLastElement + 1
                    sArray(iArrayFirstIndex, iLastElement) = sText
                    iLessPointer(iArrayFirstIndex, iLastElement) = 0
                    iMorePointer(iArrayFirstIndex, iLastElement) = 0
                    iCountArray(iArrayFirstIndex, iLastElement) = iFrequency
                    iLessPointer(iArrayFirstIndex, iLast) = iLastElement
                    Return iLastElement
                End If

            ElseIf sText > sArray(iArrayFirstIndex, iCurrent) Then
                ' go right
                iCurrent = iMorePointer(iArrayFirstIndex, iCurrent)
                If iCurrent = 0 Then
                    ' add new item
                    iLastElement = iLastElement + 1
                    sArray(iArrayFirstIndex, iLastElement) = sText
                    iLessPointer(iArrayFirstIndex, iLastElement) = 0
                    iMorePointer(iArrayFirstIndex, iLastElement) = 0
                    iCountArray(iArrayFirstIndex, iLastElement) = iFrequency
                    iMorePointer(iArrayFirstIndex, iLast) = iLastElement
                    Return iLastElement
                End If
            Else
                iCountArray(iArrayFirstIndex, iCurrent) = iCountArray(iArrayFirstIndex, iCurrent) + iFrequency
                Return iCurrent
            End If

        Loop
    End Function

    ''' <summary>
    ''' The key here is the pair (iNumber1, iNumber2), stored in iArray1 and iArray2 at the same
    ''' slot. A repeated pair adds iFrequency to its count, and a new pair starts at iFrequency.
    ''' </summary>
    Function i_GetTriePositionForTwoLongArraysAndRecordCount(ByRef iNumber1 As Integer, ByRef iNumber2 As Integer, ByRef iFrequency As Integer, ByRef iArray1() As Integer, ByRef iArray2() As Integer, ByRef iCountArray() As Integer, ByRef iLessPointer() As Integer, ByRef iMorePointer() As Integer, ByRef iLastElement As Integer) As Integer
        ' go down the trie structure and find the position of these two numbers. 
        ' insert it if necessary
        ' and increase the value of whatever counter
        Dim iCurrent As Integer
        Dim iLast As Integer
        Dim iLess As Integer
        Dim iMore As Integer

        If iLastElement = 0 Then
            ' trie is brand new
            iLastElement = 1
            iArray1(1) = iNumber1
            iArray2(1) = iNumber2
            iCountArray(1) = iFrequency
            iLessPointer(1) = 0
            iMorePointer(1) = 0
            Return 1
        End If

        iCurrent = 1
        Do While True

            iLast = iCurrent


            ' VB True is -1 and If treats any nonzero as true. When iLess and iMore are both still
            ' 0 after the comparisons, both numbers match and the node is found.
            iLess = 0
            iMore = 0
            ' Pairs are ordered by iNumber1 first and by iNumber2 only on a tie. For example,
            ' (3,9) sorts before (4,1), and (4,1) sorts before (4,2).
            If iNumber1 < iArray1(iCurrent) Then
                iLess = -1
            ElseIf iNumber1 > iArray1(iCurrent) Then
                iMore = -1
            ElseIf iNumber2 < iArray2(iCurrent) Then
                iLess = -1
            ElseIf iNumber2 > iArray2(iCurrent) Then
                iMore = -1
            End If


            ' The branches below follow the same insert rules as the single-key trees. A pair
            ' equal in both numbers falls through to the Else branch.
            If iLess Then
                ' integer is less than this item, go left
                iCurrent = iLessPointer(iCurrent)
                If iCurrent = 0 Then
                    ' add new item
                    iLastElement = iLastElement + 1
                    iArray1(iLastElement) = iNumber1
                    iArray2(iLastElement) = iNumber2
                    iLessPointer(iLastElement) = 0
                    iMorePointer(iLastElement) = 0
                    iCountArray(iLastElement) = iFrequency
                    iLessPointer(iLast) = iLastElement
                    Return iLastElement
                End If

            ElseIf iMore Then
                ' go right
                iCurrent = iMorePointer(iCurrent)
                If iCurrent = 0 Then
                    ' add new item
                    iLastElement = iLastElement + 1
                    iArray1(iLastElement) = iNumber1
                    iArray2(iLastElement) = iNumber2
                    iLessPointer(iLastElement) = 0
                    iMorePointer(iLastElement) = 0
                    iCountArray(iLastElement) = iFrequency
                    iMorePointer(iLast) = iLastElement
                    Return iLastElement
                End If
            Else
                iCountArray(iCurrent) = iCountArray(iCurrent) + iFrequency
                Return iCurrent
            End If

        Loop
    End Function

    ''' <summary>
    ''' This matches the counting pair version without iCountArray. A repeated pair just returns its
    ''' slot, and a new pair is always inserted.
    ''' </summary>
    Function i_GetTriePositionForTwoLongArrays(ByRef iNumber1 As Integer, ByRef iNumber2 As Integer, ByRef iArray1() As Integer, ByRef iArray2() As Integer, ByRef iLessPointer() As Integer, ByRef iMorePointer() As Integer, ByRef iLastElement As Integer) As Integer
        ' go down the trie structure and find the position of these two numbers. 
        ' insert it if necessary
        ' doesn't increase the value of whatever counter
        Dim iCurrent As Integer
        Dim iLast As Integer
        Dim iLess As Integer
        Dim iMore As Integer

        If iLastElement = 0 Then
            ' trie is brand new
            iLastElement = 1
            iArray1(1) = iNumber1
            iArray2(1) = iNumber2
            iLessPointer(1) = 0
            iMorePointer(1) = 0
            Return 1
        End If

        iCurrent = 1
        Do While True

            iLast = iCurrent


            iLess = 0
            iMore = 0
            If iNumber1 < iArray1(iCurrent) Then
                iLess = -1
            ElseIf iNumber1 > iArray1(iCurrent) Then
                iMore = -1
            ElseIf iNumber2 < iArray2(iCurrent) Then
                iLess = -1
            ElseIf iNumber2 > iArray2(iCurrent) Then
                iMore = -1
            End If


            If iLess Then
                ' integer is less than this item, go left
                iCurrent = iLessPointer(iCurrent)
                If iCurrent = 0 Then
                    ' add new item
                    iLastElement = iLastElement + 1
                    iArray1(iLastElement) = iNumber1
                    iArray2(iLastElement) = iNumber2
                    iLessPointer(iLastElement) = 0
                    iMorePointer(iLastElement) = 0
                    iLessPointer(iLast) = iLastElement
                    Return iLastElement
                End If

            ElseIf iMore Then
                ' go right
                iCurrent = iMorePointer(iCurrent)
                If iCurrent = 0 Then
                    ' add new item
                    iLastElement = iLastElement + 1
                    iArray1(iLastElement) = iNumber1
                    iArray2(iLastElement) = iNumber2
                    iLessPointer(iLastElement) = 0
                    iMorePointer(iLastElement) = 0
                    iMorePointer(iLast) = iLastElement
                    Return iLastElement
                End If
            Else
                ' match
                Return iCurrent
            End If

        Loop
    End Function
End Module
