Option Explicit On
Module modFind
   ''' <summary>
   ''' sArray must be sorted ascending in the order that "&lt;" uses here. Returns 0 when not found,
   ''' so index 0 can never be reported as a match.
   ''' </summary>
   Public Function i_FindStringPositionInSortedArray(ByRef sText As String, ByRef sArray() As String, ByVal iLower As Integer, ByVal iUpper As Integer) As Integer
   Dim i As Integer
   Do While iUpper - iLower > 2
      ' "/" gives a fractional result that is rounded on assignment, so (1 + 10) / 2 = 5.5 becomes
      ' 6.
      i = (iLower + iUpper) / 2
      If sText < sArray(i) Then
         ' Bounds move to i, not past it, so a match stays inside the range. The loop stops at a
         ' span of at most three entries, which the scan below checks.
         iUpper = i
      Else
         iLower = i
      End If
   Loop
   For i = iLower To iUpper
      'this slow but small as linear
      If sArray(i) = sText Then
         i_FindStringPositionInSortedArray = i
         Exit Function
      End If
   Next
   i_FindStringPositionInSortedArray = 0
End Function

   ''' <summary>
   ''' Same search over integers, but returns -1 when not found.
   ''' </summary>
   Public Function i_FindNumberPositionInSortedArray(ByRef iNumber As Integer, ByRef iArray() As Integer, ByVal iLower As Integer, ByVal iUpper As Integer) As Integer
   'find number in the sorted array of numbers, return -1 when not found
   Dim i As Integer
   Do While iUpper - iLower > 2
      i = (iLower + iUpper) / 2
      If iNumber < iArray(i) Then
         iUpper = i
      Else
         iLower = i
      End If
   Loop
   For i = iLower To iUpper
      'this slow but small as linear
      If iArray(i) = iNumber Then
         i_FindNumberPositionInSortedArray = i
         Exit Function
      End If
   Next
   i_FindNumberPositionInSortedArray = -1
End Function


   ''' <summary>
   ''' Returns -1 as soon as any entry from iLower to iUpper occurs in sText, and 0 otherwise.
   ''' </summary>
   Public Function i_FindIfAnyArrayStringsAreSubstringOfGivenString(ByRef sText As String, ByRef sArray() As String, ByVal iLower As Integer, ByVal iUpper As Integer) As Integer
      'for each string in the array, find if it is a substring of the given string, return -1 if any string in the array is a substring of the given string
      Dim i As Integer
      For i = iLower To iUpper
         'this slow but small as linear
         If InStr(sText, sArray(i)) > 0 Then
            i_FindIfAnyArrayStringsAreSubstringOfGivenString = -1
            Exit Function
         End If
      Next
      i_FindIfAnyArrayStringsAreSubstringOfGivenString = 0
   End Function
End Module
