Option Explicit On

Module modWordCount

Public sgVocabularyAZ(,) As String 'only used in the process of creating the vocab
Public igVocabularyCount() As Integer
Public igVocabLessPointerAZ(,) As Integer 'not used in a standard dictionary
Public igVocabMorePointerAZ(,) As Integer 'not used in a standard dictionary
Public igDicWordCountAZ(,) As Integer
''' <summary>
''' Number of words stored for each letter, 0 for "a" to 25 for "z".
''' </summary>
Public igDicWordTotalAZ(25) As Integer

Public sgVocabulary() As String
Public igVocabLessPointer() As Integer
Public igVocabMorePointer(,) As Integer
Public igVocabularyTotal As Integer

''' <summary>
''' Stop words go in slots from 1, and slot 0 is not used. The array starts with 2000 slots and grows
''' when a longer list is loaded.
''' </summary>
Public Const MAX_STOP_WORDS As Short = 2000
Public sgStopWords(MAX_STOP_WORDS) As String
Public igTotalStopWords As Integer

'Word frequencies in the current page:
Public igPageWordCount() As Integer 'each item holds the count of word with id i.
Public igPageWordCountAZ(,) As Integer


Private igVocabularyWordFrequencyTotal As Integer
Private igPageWordFrequencyTotal As Integer


'These two make the integer list
Public igWordIDList(MAX_WORDS) As Integer
''' <summary>
''' Count of ids for the current page. Ids are stored from slot 1 of igWordIDList, which has room
''' for MAX_WORDS of them.
''' </summary>
Public igWordIDListTotal As Integer

Public bgUseStopWords As Boolean
Public bgBasicStemmingNoPlurals As Boolean
Public bgNoTripleLetters As Boolean

Public bgPorterWordStemming As Boolean


'words:
Public bgIgnoreEscapedWords As Boolean '(for HTML entities)
Public bgIgnoreWordsContainingNumbers As Boolean

'OUTDATED reporting switches:
Public bgReportWordFrequencyStatisticsForPages As Boolean

' Index a maximum of this number of terms, this keeps the data structures small enough
' to guarantee that they will not overflow the standard VB array size
' of 2147483648 bytes (otherwise we get the following out of memory error messge:
' "An attempt was made to reference an element of an array by an index that is outside the bounds of the array.)
'most common words together cover 20% of language. most dictionaries have between 10,000 and 200,000
Public Const MAX_WORDS_ALPHABET As Integer = 1000000
Public Const MAX_WORDS As Integer = 7000000



'dictionary constants
Public Const CREATE_DICTIONARY_AZ As Short = 1
Public Const COMPARE_TO_DICTIONARY As Short = 2
Public Const INDEX_PAGE_Std As Short = 3

Public Const MAIN_DICTIONARY As Short = 0
Public Const SPARE_DICTIONARY As Short = 1
''' <summary>
''' Longer raw tokens are dropped, not truncated.
''' </summary>
Public Const MAX_WORD_LENGTH As Short = 30

Public Sub InitialiseAlphabeticDictionaryArraysAZ()
       
    'preset dictionary array sizes
    ReDim igDicWordTotalAZ(25)
    ReDim igPageWordCountAZ(25, MAX_WORDS_ALPHABET)
    ReDim sgVocabularyAZ(25, MAX_WORDS_ALPHABET)
    ReDim igDicWordCountAZ(25, MAX_WORDS_ALPHABET)
    ReDim igVocabLessPointerAZ(25, MAX_WORDS_ALPHABET)
    ReDim igVocabMorePointerAZ(25, MAX_WORDS_ALPHABET)
End Sub

' *********************************************
' F U L L   W O R D   F O R C E   C O U N T I N G
' *********************************************
Public Sub CountWordsAZorStd(ByRef sHTML As String, ByRef iType As Integer)
    'search html string of single page to find words
    '   if any matching words are found, then increment the word count for that word
    'This is now tries to be word based, so if the main was a 100 word page, then it would actually index 100 words
    'This should be useful:
    '   dictionary comparsion and
    '   speed (only needs to compare whole word to words in dictionary)?)
    '   is simpler and gives other monitor of resource
    Dim i As Integer
    Dim iHTMLLength As Integer
    Dim sTag As String
    Dim sLCaseTag As String
    Dim bWithinAnchor As Boolean
    Dim bWithinTitle As Boolean
    Dim bWithinBody As Boolean
    Dim bWithinStyle As Boolean
    Dim bWithinScript As Boolean
    Dim iPosEndTag As Integer
    Dim bTag As Boolean
    Dim bClosingTag As Boolean
    Dim sWord As String
    Dim iPosStartWord As Integer
    
    iHTMLLength = Len(sHTML)
    ' Scans one character at a time. A word is passed on only when a space, a CR or LF, or "<"
    ' follows it. Tabs do not end a word, and text running to the very end of sHTML is not
    ' counted.
    While i < iHTMLLength
        i = i + 1
        Select Case Mid(sHTML, i, 1)
        Case "<" 'i've found a new opening tag
            '... so check the last bit of text if necessary
            If iPosStartWord > 0 And bTag = False And bWithinStyle = False And bWithinScript = False And (bWithinBody = True Or bWithinTitle = True) Then
                sWord = Mid(sHTML, iPosStartWord, i - iPosStartWord)
                AddToVocabularyAZorStd(sWord, iType)
            End If
            iPosStartWord = 0
            ' Tag text starts just after "<", and bTag stays set until the next ">".
            iPosEndTag = i + 1
            bTag = True
            
        Case ">" 'i've found a new closing tag
            If iPosEndTag > 0 And bTag = True And bWithinAnchor = False Then
                ' True for closing tags such as "</title>".
                bClosingTag = Mid(sHTML, iPosEndTag, 1) = "/" 'true if tag is </something>

                'get tag name
                sLCaseTag = LCase(Mid(sHTML, iPosEndTag, i - iPosEndTag))
                sTag = s_TagName(sLCaseTag)
                
                Select Case sTag
                Case "title"
                    If bClosingTag = True Then
                        bWithinTitle = False
                    Else
                        bWithinTitle = True
                    End If
                ' Both "<body>" and "</body>" set this, so once either is seen the rest of the
                ' page counts as body text.
                Case "body"
                    bWithinBody = True
                Case "style"
                    If bClosingTag = True Then
                        bWithinStyle = False
                    Else
                        bWithinStyle = True
                    End If
                Case "script"
                    If bClosingTag = True Then
                        bWithinScript = False
                    Else
                        bWithinScript = True
                    End If
                End Select
                
               
            End If

            ' A word in progress when ">" is reached is discarded, not counted.
            iPosStartWord = 0
            iPosEndTag = 0
            bWithinAnchor = False
            bTag = False
            
        Case " ", vbCrLf, vbCr, vbLf 'such characters indicate end of word
            'i've found a space or carriage return or other type of line ending
            ' && a word has started && I'm not within HTML tags, styles or scripts && I'm within the HTML body or title
            If iPosStartWord > 0 And bTag = False And bWithinStyle = False And bWithinScript = False And (bWithinBody = True Or bWithinTitle = True) Then
                sWord = Mid(sHTML, iPosStartWord, i - iPosStartWord)
                AddToVocabularyAZorStd(sWord, iType)
            End If
            iPosStartWord = 0
            
        Case Else
            'I've found a non-whitespace character
            'new word
            ' && I'm not within a word already
            If iPosStartWord = 0 Then
                iPosStartWord = i
            End If
        End Select
    End While
End Sub
''' <summary>
''' Returns the first run of a-z or 0-9 characters, so "/title" gives "title", "script type=x" gives
''' "script" and "h1 class" gives "h1". Empty when there is no such run. The caller passes lowercase
''' text.
''' </summary>
Private Function s_TagName(ByVal sTag As String) As String
    'return tag name
    Dim i As Integer
    Dim iPosStart As Integer
    Dim iHTMLLength As Integer
    Dim sLetter As String
    
    sTag = sTag
    iHTMLLength = Len(sTag)
    i = 1
    While i <= iHTMLLength
        sLetter = Mid(sTag, i, 1)
        Select Case sLetter
        Case "a" To "z", "0" To "9"
            'still reading whatever was before first space (i.e. the tag)
            If iPosStart = 0 Then
                iPosStart = i
            End If
        Case Else
            'have finished reading tag name
            If iPosStart > 0 Then
                s_TagName = Mid(sTag, iPosStart, i - iPosStart)
                Exit Function
            End If
        End Select
        i = i + 1
    End While
    If iPosStart > 0 Then
        s_TagName = Mid(sTag, iPosStart)
    Else
        s_TagName = ""
    End If
End Function
''' <summary>
''' Words of one or two characters are never changed. "cats" becomes "cat" and "dog's" becomes
''' "dog", while "gas", "axis", "bus" and "class" are left alone.
''' </summary>
Public Sub RemovePlurals(ByRef sWord As String)
    '1. remove final s (unless ends in "ss" (e.g. address), "as" (gas, spas) or "is" (analysis, axis) or us (antennae))
    '2. remove final 's (unless "'s" is the entire word. Such words should be removed as well (they are replaced by a space??).
    'this might be better done using a switch statement
    If Right$(sWord, 1) = "s" Then
        If Len(sWord) > 2 Then
            If Not Right$(sWord, 2) = "is" Then
                If Not Right$(sWord, 2) = "us" Then
                    If Not Right$(sWord, 2) = "ss" Then
                        If Not Right$(sWord, 2) = "as" Then
                            If Right$(sWord, 2) = "'s" Then
                                sWord = Left$(sWord, Len(sWord) - 2)
                            Else
                                sWord = Left$(sWord, Len(sWord) - 1)
                            End If
                           
                        End If
                    End If
                End If
            End If
        End If
    End If
End Sub

''' <summary>
''' Clears sWord when any character repeats three times in a row, so "feee" becomes empty and "aab"
''' is kept. Words shorter than three characters are left as they are.
''' </summary>
Private Sub BanTripleLetterWords(ByRef sWord As String)
    
    'All words containing three consecutive identical letters are removed, such as feee, aaaa.
    'these are too common? dont want to get a page of boos to v high word frequency score?
    
    Dim i As Integer
    Dim iLen As Integer
    Dim sLetter As String
    Dim iConsecutive As Integer
    
    iLen = Len(sWord)
    If iLen < 3 Then Exit Sub
        
    sLetter = Left$(sWord, 1)
    iConsecutive = 1
    For i = 2 To iLen
        If Mid(sWord, i, 1) = sLetter Then
            iConsecutive = iConsecutive + 1
            If iConsecutive > 2 Then
                sWord = ""
                Exit Sub
            End If
        Else
            iConsecutive = 1
            sLetter = Mid$(sWord, i, 1)
        End If
    Next
End Sub
Public Sub AddToVocabularyAZorStd(ByRef sWord As String, ByRef iType As Integer, Optional ByRef iFrequency As Integer = 0)
    'This filters a word before adding it to the dictionary or to the word id list of the page.
    
    Dim iSubString As Integer
    Dim sChar As String
    Dim h As Integer
    
    If Len(sWord) = 0 Then Exit Sub
    ' The limit applies to the raw token before surrounding punctuation is stripped. A 29-letter
    ' word in quotes followed by a comma is 32 characters, so it is dropped.
    If Len(sWord) > MAX_WORD_LENGTH Then Exit Sub
    If iFrequency = 0 Then iFrequency = 1
        
    'Remove punctuation at the end of words:
    sWord = LCase(sWord) 'just to be safe, should be unecessary!

    ' sWord is ByRef, so the caller's variable ends up lowercased and trimmed. Trailing marks go
    ' one at a time, so "end)." becomes "end", and a token made only of such marks is dropped.
    sChar = Right(sWord, 1)
    Do Until sChar = ""
        Select Case sChar
        Case ",", ".", ":", ";", """", "?", "!", ")", "'"
            sWord = Left$(sWord, Len(sWord) - 1)
            If Len(sWord) = 0 Then Exit Sub
            sChar = Right(sWord, 1)
        Case Else
            sChar = ""
        End Select
    Loop

    'Remove punctuation at the start of words:
    sChar = Left$(sWord, 1)
    ' Leading marks are stripped the same way, so "('word" becomes "word".
    Do Until sChar = ""
        Select Case sChar
        Case "'", """", "("
            sWord = Right(sWord, Len(sWord) - 1)
            If Len(sWord) = 0 Then Exit Sub
            sChar = Left$(sWord, 1)
        Case Else
            sChar = ""
        End Select
    Loop
    
    'is the word simple or should extra chars be kept:
    For iSubString = 1 To Len(sWord)
        sChar = Mid(sWord, iSubString, 1)
        Select Case sChar
            Case "a" To "z", "'", "&", ";", "#", "0" To "9" 'letters, apostrophes, entity characters and numbers are kept
            Case Else
                'if any other symbols appear then just dont save this word
                Exit Sub
        End Select
    Next iSubString

    ' Stemming runs before the entity, number and stop word checks, so stop words are matched
    ' against the stemmed form. For example, "apples" is looked up as "apple" when plural removal
    ' is on.
    If bgBasicStemmingNoPlurals Then Call RemovePlurals(sWord)
    If bgPorterWordStemming Then Call PorterAlgorithm(sWord)
    If sWord = "" Then Exit Sub

    If bgIgnoreEscapedWords = True Then
        'this is for HTML escaped words:
        If InStr(sWord, "&") > 0 Then Exit Sub 'not obvious
        If InStr(sWord, "#") > 0 Then Exit Sub 'needed to hide numerical entities
        If InStr(sWord, ";") > 0 Then Exit Sub
    Else
        If Left$(sWord, 1) = "&" Then Exit Sub 'not obvious
        If Left$(sWord, 1) = "#" Then Exit Sub 'needed to hide numerical entities
        If Left$(sWord, 1) = ";" Then Exit Sub
    End If
    
    If bgIgnoreWordsContainingNumbers Then
        If InStr(sWord, "0") > 0 Then Exit Sub
        If InStr(sWord, "1") > 0 Then Exit Sub
        If InStr(sWord, "2") > 0 Then Exit Sub
        If InStr(sWord, "3") > 0 Then Exit Sub
        If InStr(sWord, "4") > 0 Then Exit Sub
        If InStr(sWord, "5") > 0 Then Exit Sub
        If InStr(sWord, "6") > 0 Then Exit Sub
        If InStr(sWord, "7") > 0 Then Exit Sub
        If InStr(sWord, "8") > 0 Then Exit Sub
        If InStr(sWord, "9") > 0 Then Exit Sub
    Else
        If Left$(sWord, 1) = "0" Then Exit Sub
        If Left$(sWord, 1) = "1" Then Exit Sub
        If Left$(sWord, 1) = "2" Then Exit Sub
        If Left$(sWord, 1) = "3" Then Exit Sub
        If Left$(sWord, 1) = "4" Then Exit Sub
        If Left$(sWord, 1) = "5" Then Exit Sub
        If Left$(sWord, 1) = "6" Then Exit Sub
        If Left$(sWord, 1) = "7" Then Exit Sub
        If Left$(sWord, 1) = "8" Then Exit Sub
        If Left$(sWord, 1) = "9" Then Exit Sub
    End If

    'then check against banned words.
    If igTotalStopWords > 0 Then
        ' Stop words are looked up in slots 1..igTotalStopWords, which LoadStopWords sorts.
        If i_FindStringPositionInSortedArray(sWord, sgStopWords, 1, igTotalStopWords) > 0 Then
            Exit Sub
        End If
    End If
        
    ' BanTripleLetterWords signals rejection by emptying sWord.
    If bgNoTripleLetters Then
        Call BanTripleLetterWords(sWord)
        If sWord = "" Then Exit Sub
    End If
    
    
    
    ' In page-indexing mode only words found in the loaded vocabulary are kept. A positive result
    ' is stored as the word's id, its slot in sgVocabulary.
    If iType = INDEX_PAGE_Std Then
        h = i_FindStringPositionInSortedArray(sWord, sgVocabulary, 1, igVocabularyTotal)
        If h > 0 Then
            igWordIDListTotal = igWordIDListTotal + 1
            If igWordIDListTotal <= MAX_WORDS Then
                igWordIDList(igWordIDListTotal) = h
            End If
        End If
    Else
        'the first character is a lower case letter a to z
        h = Asc(Left(sWord, 1)) - Asc("a")
        'find word position and increment word count
        Select Case iType
        Case CREATE_DICTIONARY_AZ
            Call Trie.i_GetTriePositionForStringAndRecordCount_DoubleArray(sWord, 1, sgVocabularyAZ, igDicWordCountAZ, h, igVocabLessPointerAZ, igVocabMorePointerAZ, igDicWordTotalAZ(h))
        Case COMPARE_TO_DICTIONARY
            MsgBox("NOT DONE YET!")
            End
        End Select
    End If
    
End Sub
''' <summary>
''' Writes one "word&lt;TAB&gt;count" line per slot, letters a to z in turn and slots 1..total
''' within each, overwriting the file. The output is alphabetical only if
''' FullSortVocabularyByTextFast ran first.
''' </summary>
Public Sub SaveVocabulary(ByRef sFileName As String, Optional ByRef iMinimum As Integer = 0)
    'for each dictionary, save the words and their counts
    'The minimum specifies a cut off count that the word must reach before being saved
    'this is useful to compress the sized of the dictionary
    Dim iWordNum As Integer = 0
    Dim iWordLenNum As Integer
    Dim objWriter As New System.IO.StreamWriter(sFileName, False)


    ' With iMinimum 3, a word counted twice is left out. Zero or less writes every word.
    If iMinimum > 0 Then
        
        'for each letter:
        For iWordLenNum = 0 To 25
            
            'for each word
            For iWordNum = 1 To igDicWordTotalAZ(iWordLenNum)
                If igDicWordCountAZ(iWordLenNum, iWordNum) >= iMinimum Then
                    objWriter.WriteLine(sgVocabularyAZ(iWordLenNum, iWordNum) & vbTab & Format(igDicWordCountAZ(iWordLenNum, iWordNum)))
                End If
            Next
        Next
    Else
        'for each letter:
        For iWordLenNum = 0 To 25
            
            'for each word
            For iWordNum = 1 To igDicWordTotalAZ(iWordLenNum)
                objWriter.WriteLine(sgVocabularyAZ(iWordLenNum, iWordNum) & vbTab & Format(igDicWordCountAZ(iWordLenNum, iWordNum)))
            Next
        Next

    End If
    objWriter.Close()

End Sub

''' <summary>
''' Blank lines are skipped and anything after the first tab is ignored, so a saved vocabulary file
''' can be read as a stop word list. Entries go in slots from 1.
''' </summary>
Public Sub LoadStopWords(ByRef sFileName As String)
    Dim objReader As System.IO.StreamReader
    Dim sLine As String
    Dim lPos As Long
    
    igTotalStopWords = 0
    objReader = New System.IO.StreamReader(sFileName)
    
    sLine = objReader.ReadLine
    Do Until sLine Is Nothing
        If Not sLine = "" Then
            igTotalStopWords = igTotalStopWords + 1
            If igTotalStopWords > UBound(sgStopWords) Then ReDim Preserve sgStopWords(igTotalStopWords * 2)
            lPos = InStr(sLine, vbTab)
            If lPos > 0 Then
                sgStopWords(igTotalStopWords) = Mid(sLine, 1, lPos - 1)
            Else
                sgStopWords(igTotalStopWords) = sLine
            End If
        End If
        sLine = objReader.ReadLine
    Loop
    objReader.Close()
    Array.Sort(sgStopWords, 1, igTotalStopWords, StringComparer.Ordinal)
End Sub

Public Sub FullSortVocabularyByNumbersFast()
    'sort all dictionaries by word frequency
    '(quicker to use a recursive function than compare lines of text? maybe)
    
    Dim c As Integer
    
    For c = 0 To 25
        Call QuickSortVocabularyNumbers(c, 1, igDicWordTotalAZ(c))
    Next
End Sub
Public Sub FullSortVocabularyByTextFast()
    'sort all dictionaries in alphabetical order
    '(quicker to use a recursive function than compare lines of text? maybe)
    
    Dim c As Integer
    
    For c = 0 To 25
        Call QuickSortVocabularyText(c, 1, igDicWordTotalAZ(c))
    Next
End Sub
Public Function i_PageWordFrequencyTotal() As Integer
    Dim i As Integer
    Dim w As Integer

    'Get total of word counts from this page, i.e. total
    'word frequency on this page:
    igPageWordFrequencyTotal = 0
    For i = 0 To 25
        For w = 1 To igDicWordTotalAZ(i)
            igPageWordFrequencyTotal = igPageWordFrequencyTotal + igPageWordCountAZ(i, w)
        Next
    Next
    i_PageWordFrequencyTotal = igPageWordFrequencyTotal
   
End Function
Public Function i_VocabularyWordFrequencyTotal() As Integer
    Dim i As Integer
    Dim w As Integer

    'Get total of word counts from whole vocabulary, i.e. total
    'word frequency in the vocabulary
    igVocabularyWordFrequencyTotal = 0
    For i = 0 To 25
        For w = 1 To igDicWordTotalAZ(i)
            igVocabularyWordFrequencyTotal = igVocabularyWordFrequencyTotal + igDicWordCountAZ(i, w)
        Next
    Next
    i_VocabularyWordFrequencyTotal = igVocabularyWordFrequencyTotal
   
End Function
Public Function iTotalVocabularyWords() As Integer
    'gets the total number of words in the vocabulary (using alphabetic dictionaries)
    Dim c As Integer
    Dim iTotal As Integer
    
    For c = 0 To 25
        iTotal = iTotal + igDicWordTotalAZ(c)
    Next
    iTotalVocabularyWords = iTotal
End Function
Public Sub QuickSortVocabularyText(ByRef iInitialChar As Integer, ByRef l As Integer, ByRef r As Integer)
    'sort algorithm on word count array for a single minimal vocab letter size array
    'optimised version from "not another vb book"
    
    Dim i As Integer, j As Integer
    Dim vk As String
    Dim vt As String
    Dim k As Integer
    
    i = l
    j = r
    ' "/" gives a fraction here, and using it as an index rounds to the nearest even integer. So
    ' l=1, r=4 picks slot 2 and l=1, r=6 picks slot 4, and the pivot always lies inside l..r.
    vk = sgVocabularyAZ(iInitialChar, (l + r) / 2)
    
    Do While i <= j
        
        'find the next "lowest" item starting from left end
        Do While StrComp(sgVocabularyAZ(iInitialChar, i), vk) = -1 And i < r
            i = i + 1
        Loop
        'find the next "highest" item starting from the right end
        Do While StrComp(vk, sgVocabularyAZ(iInitialChar, j)) = -1 And j > l
            j = j - 1
        Loop
        If i <= j Then
            'swap the items
            vt = sgVocabularyAZ(iInitialChar, i)
            k = igDicWordCountAZ(iInitialChar, i)
            
            ' Each word is swapped together with its count, so counts stay with their words. The
            ' Less and More pointer arrays are not moved, so after a sort they no longer line up
            ' with these slots.
            sgVocabularyAZ(iInitialChar, i) = sgVocabularyAZ(iInitialChar, j)
            igDicWordCountAZ(iInitialChar, i) = igDicWordCountAZ(iInitialChar, j)
            sgVocabularyAZ(iInitialChar, j) = vt
            igDicWordCountAZ(iInitialChar, j) = k
            
            i = i + 1
            j = j - 1
        End If
    Loop
    If l < j Then QuickSortVocabularyText(iInitialChar, l, j)
    If i < r Then QuickSortVocabularyText(iInitialChar, i, r)
End Sub
Public Sub QuickSortVocabularyNumbers(ByRef iInitialChar As Integer, ByRef l As Integer, ByRef r As Integer)
    'sort algorithm
    'optimised version from "not another vb book"
    
    Dim i As Integer, j As Integer
    Dim vk As Integer
    Dim vt As String
    Dim k As Integer
    
    i = l
    j = r
    ' Same pivot rounding as the text sort. Counts end in ascending order, least frequent first.
    vk = igDicWordCountAZ(iInitialChar, (l + r) / 2)
    
    Do While i <= j
        'find the next "lowest" item starting from left end
        '   this says stop searching when find item more than or equal to vk
        '   (so alphabetically first dominates)
        Do While igDicWordCountAZ(iInitialChar, i) < vk And i < r
            i = i + 1
        Loop
        'find the next "highest" item starting from the right end
        '   this says stop searching when find item less than or equal to vk
        '   (so alphabetically first dominates)
        Do While vk < igDicWordCountAZ(iInitialChar, j) And j > l
            j = j - 1
        Loop
        If i <= j Then
            'swap more common word with the smaller word and continue swapping
            '   until done swapping all words
            vt = sgVocabularyAZ(iInitialChar, i)
            k = igDicWordCountAZ(iInitialChar, i)
            
            sgVocabularyAZ(iInitialChar, i) = sgVocabularyAZ(iInitialChar, j)
            igDicWordCountAZ(iInitialChar, i) = igDicWordCountAZ(iInitialChar, j)
            sgVocabularyAZ(iInitialChar, j) = vt
            igDicWordCountAZ(iInitialChar, j) = k
            
            i = i + 1
            j = j - 1
        End If
    Loop
    'i think the case you have two numbers the same, it uses the alphabetic sort arbitorially
    '   (e.g. I used a less than sign, NOT AS YOU MIGHT HAVE EXPECTED A LESS THAN OR EQUAL TO SIGN.
    '       However, this may be just here to make sure the numbers result that are the same are
    '       sorted alhpabetically?)
    If l < j Then QuickSortVocabularyNumbers(iInitialChar, l, j)
    If i < r Then QuickSortVocabularyNumbers(iInitialChar, i, r)
End Sub

Public Sub LoadVocabularyNotAZ(ByRef sFileName As String)
    'load words and their frequencies to two fairly consecutive (in memory) arrays
    Dim sLine As String
    Dim lPos As Integer
    Dim objReader As System.IO.StreamReader
    
    ' Dropping these large arrays lets their memory be reclaimed before the vocabulary is loaded.
    igPageWordCount = Nothing
    igDicWordCountAZ = Nothing
    igVocabLessPointer = Nothing
    igVocabMorePointer = Nothing
    igVocabularyTotal = 0
    
    'first get total number of lines
    objReader = New System.IO.StreamReader(sFileName)
    sLine = objReader.ReadLine
    Do Until sLine Is Nothing
        igVocabularyTotal = igVocabularyTotal + 1
        sLine = objReader.ReadLine
    Loop
    objReader.Close()
    
    ' Slot 0 stays unused, and a word's slot number is the id used when indexing pages.
    ReDim sgVocabulary(igVocabularyTotal)
    ReDim igVocabularyCount(igVocabularyTotal)

    'then load word frequencies themselves
    igVocabularyTotal = 0
    objReader = New System.IO.StreamReader(sFileName)
    sLine = objReader.ReadLine
    Do Until sLine Is Nothing
        igVocabularyTotal = igVocabularyTotal + 1
        ' Every line needs a tab. With none, lPos is 0 and Left is given -1, which throws, so a
        ' blank line fails too. The text after the tab must convert with CInt.
        lPos = InStr(sLine, vbTab)
        sgVocabulary(igVocabularyTotal) = Left(sLine, lPos - 1)
        igVocabularyCount(igVocabularyTotal) = CInt(Mid(sLine, lPos + 1))
        sLine = objReader.ReadLine
    Loop
    objReader.Close()
    
End Sub

''' <summary>
''' Record layout is the page id, the number of ids, then each id, all written as Integer. iFileNum
''' must already be open. With the report switch on, file number 111 must be open too.
''' </summary>
Public Sub PrintIndexedPage(ByRef iID As Integer, ByRef iFileNum As Integer)
    'saves all word ids on the list to file igWordIDList
    Dim iWordCounter As Integer
    
    'page id, followed by list of words on that page
    FilePut(iFileNum, iID)
    FilePut(iFileNum, igWordIDListTotal)
    For iWordCounter = 1 To igWordIDListTotal
        If igWordIDList(iWordCounter) = 0 Then
            MsgBox("error, trying to save word with ID 0")
        End If
        FilePut(iFileNum, igWordIDList(iWordCounter))
    Next
    If bgReportWordFrequencyStatisticsForPages Then PrintLine(111, Format(igWordIDListTotal))
End Sub
Public Sub DeleteIfExists(ByRef sFileName As String)
    If System.IO.File.Exists(sFileName) Then
        Kill(sFileName)
    End If
End Sub
Public Sub ReportWordAndPageFrequenciesOfAllWords(ByRef sSaveFileName As String)
    'NOT NEEDED for most users.
    '
    'saves the frequencies of words in pages and across all pages
    '(from an inverted index file)
    'used to debug inverted index file and can be used to generate a list of stop words
    'caution: this is very slow
    
    Dim iWordID As Integer
    Dim iIndexedWordID As Integer
    Dim iPageCount As Integer
    Dim iPageID As Integer
    Dim iPageIDCount As Integer
    Dim sInvertedIndexFileName As String
    Dim sCurrentInvertedIndexFileName As String

    Dim c As Integer
    
    ' File numbers 1 and 2 are fixed, so they must not be in use elsewhere while this runs.
    FileOpen(2, sSaveFileName, OpenMode.Output)
    
    
    'for each word (in the vocabulary list)
    For iWordID = 1 To igVocabularyTotal
        
        'work out the name of the inverted index file
        c = iWordID \ 100
        ' Integer division puts ids 1-99 in file 0, 100-199 in file 1, and so on. sgProjectDirectory
        ' is joined directly, so it must end with a path separator.
        sInvertedIndexFileName = sgProjectDirectory & "System Files\invertedindex" & Format(c) & ".bin"

        If sInvertedIndexFileName <> sCurrentInvertedIndexFileName Then
            If sCurrentInvertedIndexFileName <> "" Then
                FileClose(1)
            End If
            'open the correct inverted index file
            FileOpen(1, sInvertedIndexFileName, OpenMode.Binary, OpenAccess.Read, OpenShare.Default)
            sCurrentInvertedIndexFileName = sInvertedIndexFileName
        End If
            
        'get word id and size of pageid list
        FileGet(1, iIndexedWordID)
        FileGet(1, iPageCount)
            
        'get page list for current word
        For iPageIDCount = 1 To iPageCount
            FileGet(1, iPageID)
        Next
                    
        PrintLine(2, sgVocabulary(iIndexedWordID) & vbTab & Format(igVocabularyCount(iIndexedWordID)) & vbTab & Format(iPageCount))
    Next
    FileClose(1)
    FileClose(2)
End Sub


''' <summary>
''' Returns -1 for true and 0 for false, the numeric values of True and False. "200 OK" may appear
''' anywhere in the header.
''' </summary>
Private Function i_LastPageLoadedIs200OK() As Integer
    If InStr(sgTempHeader, "200 OK") > 0 Then
        i_LastPageLoadedIs200OK = -1
    Else
        i_LastPageLoadedIs200OK = 0
    End If

End Function
End Module
