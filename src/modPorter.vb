Option Explicit On

Module modPorter

    'THE PORTER STEMMING ALGORITHM. Used to transform words into their stem
    'e.g., computers, computation, compute -> compute

    Private bgGlobalArraysInitialised As Boolean = False

    'Declare global arrays
    Private step1a(3, 1) As String
    ''' <summary>
    ''' In the two-column tables, column 0 is the ending to match and column 1 is its replacement.
    ''' step4 endings are removed outright. The upper bounds must match the hard-coded loop limits,
    ''' e.g. 0 To 18 in step 4.
    ''' </summary>
    Private step2(20, 1) As String
    Private step3(6, 1) As String
    Private step4(18) As String

    Public Sub PorterInitialiseGlobalArrays()

        'THE GLOBAL ARRAYS
        step1a(0, 0) = "sses"
        step1a(0, 1) = "ss"

        step1a(1, 0) = "ies"
        step1a(1, 1) = "i"

        step1a(2, 0) = "ss"
        step1a(2, 1) = "ss"

        step1a(3, 0) = "s"
        step1a(3, 1) = ""

        step2(0, 0) = "ational"
        step2(0, 1) = "ate"

        step2(1, 0) = "tional"
        step2(1, 1) = "tion"

        step2(2, 0) = "enci"
        step2(2, 1) = "ence"

        step2(3, 0) = "anci"
        step2(3, 1) = "ance"

        step2(4, 0) = "izer"
        step2(4, 1) = "ize"

        step2(5, 0) = "bli"
        step2(5, 1) = "ble"

        step2(6, 0) = "alli"
        step2(6, 1) = "al"

        step2(7, 0) = "entli"
        step2(7, 1) = "ent"

        step2(8, 0) = "eli"
        step2(8, 1) = "e"

        step2(9, 0) = "ousli"
        step2(9, 1) = "ous"

        step2(10, 0) = "ization"
        step2(10, 1) = "ize"

        step2(11, 0) = "ation"
        step2(11, 1) = "ate"

        step2(12, 0) = "ator"
        step2(12, 1) = "ate"

        step2(13, 0) = "alism"
        step2(13, 1) = "al"

        step2(14, 0) = "iveness"
        step2(14, 1) = "ive"

        step2(15, 0) = "fulness"
        step2(15, 1) = "ful"

        step2(16, 0) = "ousness"
        step2(16, 1) = "ous"

        step2(17, 0) = "aliti"
        step2(17, 1) = "al"

        step2(18, 0) = "iviti"
        step2(18, 1) = "ive"

        step2(19, 0) = "biliti"
        step2(19, 1) = "ble"

        step2(20, 0) = "logi"
        step2(20, 1) = "log"

        step3(0, 0) = "icate"
        step3(0, 1) = "ic"

        step3(1, 0) = "ative"
        step3(1, 1) = ""

        step3(2, 0) = "alize"
        step3(2, 1) = "al"

        step3(3, 0) = "iciti"
        step3(3, 1) = "ic"

        step3(4, 0) = "ical"
        step3(4, 1) = "ic"

        step3(5, 0) = "ful"
        step3(5, 1) = ""

        step3(6, 0) = "ness"
        step3(6, 1) = ""

        step4(0) = "al"
        step4(1) = "ance"
        step4(2) = "ence"
        step4(3) = "er"
        step4(4) = "ic"
        step4(5) = "able"
        step4(6) = "ible"
        step4(7) = "ant"
        step4(8) = "ement"
        step4(9) = "ment"
        step4(10) = "ent"
        step4(11) = "ion"
        step4(12) = "ou"
        step4(13) = "ism"
        step4(14) = "ate"
        step4(15) = "iti"
        step4(16) = "ous"
        step4(17) = "ive"
        step4(18) = "ize"

    End Sub


    ''' <summary>
    ''' Changes the caller's variable in place. Words whose trimmed length is 2 or less come back
    ''' unchanged. On Error Resume Next means a statement that fails inside a step is skipped and
    ''' the remaining steps still run.
    ''' </summary>
    Public Sub PorterAlgorithm(ByRef sWord As String)
        On Error Resume Next

        'Run process for each word (if size of word > 2)

        If Not bgGlobalArraysInitialised Then
            PorterInitialiseGlobalArrays()
            bgGlobalArraysInitialised = True
        End If
        If Len(Trim(sWord)) > 2 Then
            PorterAlgorithmStep1(sWord)
            PorterAlgorithmStep2(sWord)
            PorterAlgorithmStep3(sWord)
            PorterAlgorithmStep4(sWord)
            PorterAlgorithmStep5(sWord)
        End If

    End Sub

    ''' <summary>
    ''' Because sWord is ByVal here, the caller's string is left as it was and only the stem is
    ''' returned.
    ''' </summary>
    Public Function s_PorterAlgorithm(ByVal sWord As String) As String
        'Version that resends out the word (as opposed to that taking the address):
        'PorterAlgorithm(ByRef sWord As String)

        Call PorterAlgorithm(sWord)
        s_PorterAlgorithm = sWord
    End Function


    Private Sub PorterAlgorithmStep1(ByRef sWord As String)
        On Error Resume Next

        Dim i As Integer
        Dim s As String
        Dim bEndingRemoved As Boolean

        'Step 1(a): plurals. The first ending of the table found is replaced, so "sses" and "ies"
        'come before "ss" and "s".
        For i = 0 To 3
            If b_WordEndsWith(sWord, step1a(i, 0)) Then
                sWord = s_TrimWordEnd(sWord, Len(step1a(i, 0))) & step1a(i, 1)
                Exit For
            End If
        Next i

        'Step 1(b): -eed, -ed and -ing. When -eed is found, -ed is not tried.
        If b_WordEndsWith(sWord, "eed") Then
            s = s_TrimWordEnd(sWord, 3)
            If i_VowelConsontantSwapCountMeasure(s) > 0 Then
                sWord = s & "ee"
            End If
        ElseIf b_WordEndsWith(sWord, "ed") Then
            s = s_TrimWordEnd(sWord, 2)
            If b_WordContainsVowel(s) Then
                sWord = s
                bEndingRemoved = True
            End If
        ElseIf b_WordEndsWith(sWord, "ing") Then
            s = s_TrimWordEnd(sWord, 3)
            If b_WordContainsVowel(s) Then
                sWord = s
                bEndingRemoved = True
            End If
        End If

        'After -ed or -ing is removed: at -> ate, bl -> ble, iz -> ize, a double consonant other
        'than l, s or z is made single, and a short word ending consonant-vowel-consonant gets an e
        If bEndingRemoved Then
            If b_WordEndsWith(sWord, "at") Or b_WordEndsWith(sWord, "bl") Or b_WordEndsWith(sWord, "iz") Then
                sWord = sWord & "e"
            ElseIf b_WordEndsInDoubleConsonant(sWord) Then
                If Not (b_WordEndsWith(sWord, "l") Or b_WordEndsWith(sWord, "s") Or b_WordEndsWith(sWord, "z")) Then
                    sWord = s_TrimWordEnd(sWord, 1)
                End If
            ElseIf i_VowelConsontantSwapCountMeasure(sWord) = 1 Then
                If b_WordEndsCVCSpecial(sWord) Then
                    sWord = sWord & "e"
                End If
            End If
        End If

        'Step 1(c): a final y becomes i when the rest of the word contains a vowel
        If b_WordEndsWith(sWord, "y") Then
            s = s_TrimWordEnd(sWord, 1)
            If b_WordContainsVowel(s) Then
                sWord = s & "i"
            End If
        End If

    End Sub

    Private Sub PorterAlgorithmStep2(ByRef sWord As String)
        ReplaceEndingIfMeasureAboveZero(sWord, step2)
    End Sub

    Private Sub PorterAlgorithmStep3(ByRef sWord As String)
        ReplaceEndingIfMeasureAboveZero(sWord, step3)
    End Sub

    ''' <summary>
    ''' Steps 2 and 3: the first ending of the table that the word has is replaced when the rest
    ''' of the word has measure above 0. As in step 4, the first ending found stops the loop even
    ''' when the measure test fails.
    ''' </summary>
    Private Sub ReplaceEndingIfMeasureAboveZero(ByRef sWord As String, ByRef sTable(,) As String)
        On Error Resume Next

        Dim i As Integer
        Dim s As String

        For i = 0 To UBound(sTable, 1)
            If b_WordEndsWith(sWord, sTable(i, 0)) Then
                s = s_TrimWordEnd(sWord, Len(sTable(i, 0)))
                If i_VowelConsontantSwapCountMeasure(s) > 0 Then
                    sWord = s & sTable(i, 1)
                End If
                Exit For
            End If
        Next i

    End Sub

    Private Sub PorterAlgorithmStep4(ByRef sWord As String)
        On Error Resume Next

        Dim i As Integer
        Dim s As String

        ' List order decides which ending is tried. The first ending found stops the loop even
        ' when the measure test fails and nothing is removed, so "ement" must come before "ment"
        ' and "ent".
        For i = 0 To 18

            If b_WordEndsWith(sWord, step4(i)) Then
                s = s_TrimWordEnd(sWord, Len(step4(i)))
                If i_VowelConsontantSwapCountMeasure(s) > 1 Then

                    'Handle special condition for -ion -e.g., revision
                    '- only delete if preceded by s or t.. e.g., completion
                    '(but revision stays as is)
                    If b_WordEndsWith(sWord, "ion") Then
                        ' s is the word with "ion" already removed, so this tests the letter
                        ' before the ending. For "completion" that letter is "t", and the ending
                        ' is dropped.
                        If b_WordEndsWith(s, "s") Or b_WordEndsWith(s, "t") Then
                            sWord = s_TrimWordEnd(sWord, Len(step4(i)))
                        End If
                    Else : sWord = s_TrimWordEnd(sWord, Len(step4(i)))
                    End If
                End If
                Exit For
            End If
        Next i

    End Sub

    Private Sub PorterAlgorithmStep5(ByRef sWord As String)
        On Error Resume Next

        Dim s As String

        'Step 5(a):
        If b_WordEndsWith(sWord, "e") Then
            ' Step 5(a) keeps the final "e" when the rest has measure 1 and ends
            ' consonant-vowel-consonant, e.g. "cease" keeps it but "rate" loses it only if m>1.
            s = s_TrimWordEnd(sWord, 1)
            If i_VowelConsontantSwapCountMeasure(s) > 1 Then
                sWord = s_TrimWordEnd(sWord, 1)
            ElseIf i_VowelConsontantSwapCountMeasure(s) = 1 Then
                If Not b_WordEndsCVCSpecial(s) Then
                    sWord = s_TrimWordEnd(sWord, 1)
                End If
            End If

        End If

        'Step 5(b):
        If i_VowelConsontantSwapCountMeasure(sWord) > 1 Then
            If b_WordEndsInDoubleConsonant(sWord) Then
                If b_WordEndsWith(sWord, "l") Then
                    sWord = s_TrimWordEnd(sWord, 1)
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' The ending must be strictly shorter than the word, so a word that equals the ending (e.g.
    ''' "s") never matches.
    ''' </summary>
    Private Function b_WordEndsWith(ByRef sWord As String, ByRef sEnd As String) As Boolean
        On Error Resume Next

        Dim iWordLength As Integer
        Dim iEndLength As Integer
        Dim sTrimmedEnding As String

        iWordLength = Len(sWord)
        iEndLength = Len(sEnd)
        If iEndLength < iWordLength Then
            sTrimmedEnding = Right(sWord, iEndLength)
            If StrComp(sTrimmedEnding, sEnd) = 0 Then
                b_WordEndsWith = True
                Exit Function
            End If
        End If

        b_WordEndsWith = False

    End Function

    Private Function b_WordContainsVowel(ByRef sWord As String) As Boolean

        Dim sCVCpattern As String

        If Len(sWord) >= 0 Then

            'Find CVC pattern of wordpart
            sCVCpattern = s_ReturnCVCpattern(sWord)

            'if no vowels found, then return FALSE, otherwise return TRUE:
            If InStr(sCVCpattern, "v") = 0 Then
                b_WordContainsVowel = False
                Exit Function
            Else
                b_WordContainsVowel = True
                Exit Function
            End If

        End If

        b_WordContainsVowel = False

    End Function

    Private Function b_WordEndsInDoubleConsonant(ByRef sWord As String) As Boolean
        On Error Resume Next

        Dim s As String

        If Len(sWord) >= 2 Then


            'find final 2 letters - if not = the same then return false
            s = Right(sWord, 2)
            ' The last two letters must be identical. Doubled vowels are then excluded below.
            If s.Substring(0, 1) <> s.Substring(1, 1) Then
                b_WordEndsInDoubleConsonant = False
                Exit Function
            End If

            'Exclude letter combinations that have double letters,
            'but which arent doubled consonants:
            Select Case s
                Case "aa", "ee", "ii", "oo", "uu"
                    b_WordEndsInDoubleConsonant = False
                    Exit Function
                Case "yy"
                    If Len(sWord) > 2 Then
                        s = Right(sWord, 3)
                        s = Left(s, 1)
                        If Not (s = "a" Or _
                           s = "e" Or _
                           s = "i" Or _
                           s = "o" Or _
                           s = "u") Then
                            b_WordEndsInDoubleConsonant = False
                            Exit Function

                        End If

                    Else
                        b_WordEndsInDoubleConsonant = True
                        Exit Function
                    End If
            End Select

            b_WordEndsInDoubleConsonant = True
            Exit Function
        End If

        b_WordEndsInDoubleConsonant = False

    End Function


    Private Function b_WordEndsCVCSpecial(ByRef sWord As String) As Boolean
        On Error Resume Next

        Dim sCVCpattern As String
        Dim sSign As String


        ' Three letters are needed to form consonant-vowel-consonant.
        If Len(sWord) < 3 Then
            b_WordEndsCVCSpecial = False
            Exit Function
        End If

        'Check CVC pattern at end of word
        sCVCpattern = s_ReturnCVCpattern(sWord)
        ' Only the last three pattern letters count. A final w, x or y never qualifies.
        If Right(sCVCpattern, 3) = "cvc" Then
            'if char not wxy:
            sSign = sWord.Substring(sWord.Length - 1, 1)


            If sSign = "w" Or _
                sSign = "x" Or _
                sSign = "y" Then
                b_WordEndsCVCSpecial = False
                Exit Function
            End If
            b_WordEndsCVCSpecial = True
            Exit Function
        End If
        b_WordEndsCVCSpecial = False

    End Function

    Private Function s_TrimWordEnd(ByRef sWord As String, ByRef iLength As Integer) As String
        On Error Resume Next

        ' Callers only trim an ending that b_WordEndsWith has already confirmed, so the length
        ' passed is always less than the word length.
        s_TrimWordEnd = Left(sWord, Len(sWord) - iLength)

    End Function

    ''' <summary>
    ''' Returns m, the number of vowel-to-consonant changes in the pattern. Leading consonants and a
    ''' trailing vowel run add nothing. Examples: "tree" (ccvv) -&gt; 0, "trouble" (ccvvccv) -&gt;
    ''' 1, "private" (ccvcvcv) -&gt; 2. An empty word gives 0.
    ''' </summary>
    Private Function i_VowelConsontantSwapCountMeasure(ByRef sWord As String) As Integer
        'Count m (the number of times consonants swap to vowels)
        On Error Resume Next

        Dim sCVCpattern As String
        Dim vowelswap As Boolean = False
        Dim i, iPatternLen, iSwapCount As Integer
        Dim s As String

        If Len(sWord) = 0 Then
            Exit Function
        End If

        sCVCpattern = s_ReturnCVCpattern(sWord)
        iPatternLen = sCVCpattern.Length()

        For i = 0 To iPatternLen - 1
            s = sCVCpattern.Substring(i, 1)
            ' vowelswap stays True through a run of vowels, so each vowel run followed by a
            ' consonant is counted once.
            If s = "v" Or vowelswap = True Then

                vowelswap = True
                If s = "c" Then
                    iSwapCount = iSwapCount + 1
                    vowelswap = False
                End If

            End If
        Next i

        i_VowelConsontantSwapCountMeasure = iSwapCount

    End Function

    ''' <summary>
    ''' Builds one "v" or "c" per character. For example, "syzygy" gives "cvcvcv", because each y
    ''' follows a consonant.
    ''' </summary>
    Private Function s_ReturnCVCpattern(ByRef sWord As String) As String

        Dim i As Integer
        Dim s As String
        Dim iWordLength As Integer

        iWordLength = sWord.Length

        For i = 0 To iWordLength - 1
            s = sWord.Substring(i, 1)

            If s = "a" Or _
                s = "e" Or _
                s = "i" Or _
                s = "o" Or _
                s = "u" Then

                s_ReturnCVCpattern = s_ReturnCVCpattern & "v"

            ElseIf s = "y" Then

                'If 'y' preceded by a consonant, treat as a VOWEL, otherwise, treat as a CONSONANT
                'E.g., at start of word = consonant, in "yyy" = vowel, vowel = consonant, consonant = vowel
                If i > 0 Then
                    s = sWord.Substring(i - 1, 1)
                    If Not (s = "a" Or _
                        s = "e" Or _
                        s = "i" Or _
                        s = "o" Or _
                        s = "u") Then
                        s_ReturnCVCpattern = s_ReturnCVCpattern & "v"
                    Else : s_ReturnCVCpattern = s_ReturnCVCpattern & "c"
                    End If
                Else
                    s_ReturnCVCpattern = s_ReturnCVCpattern & "c"
                End If

            Else
                s_ReturnCVCpattern = s_ReturnCVCpattern & "c"

            End If

        Next

    End Function


End Module
