Option Strict Off
Option Explicit On
''' <summary>
''' Holds the comment-processing utilities: spam splitting, vocabulary and text statistics,
''' commenter lists, comment–profile matching, random selection per key and sentiment annotation.
''' Each button asks for a file and writes its results beside it.
''' </summary>
Friend Class frmMySpaceProfileParsing
    Inherits System.Windows.Forms.Form

    Private Sub cmdTestMyspace_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTestMyspace.Click
        Dim strSourceHTMLFile As String
        Dim objFile As System.IO.StreamReader

        Try
            objFile = New System.IO.StreamReader(Me.txtFileNameAndPath.Text)
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Me.Text = "Working..."

            strSourceHTMLFile = objFile.ReadToEnd
            objFile.Close()
            sgRootSavePath = Me.txtRootSaveFolder.Text

            ExtractKeyInfoFromMySpaceProfilePage(strSourceHTMLFile, "http://www.myspace.com/", Me.chkExtractComments.Checked)
            CloseFriendFiles()
            Me.Text = "Finished! Results saved to friend text file in " & Me.txtRootSaveFolder.Text
            Me.Cursor = Windows.Forms.Cursors.Default
        Catch ex As Exception
            MsgBox("Sorry, could not open file!" & vbCrLf & ex.Message)
        End Try

    End Sub


    Private Sub cmdProcessAllMySpaceFilesInSubdirectories_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdProcessAllMySpaceFilesInSubdirectories.Click

        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        Me.Text = "Working..."

        sgRootSavePath = Me.txtRootSaveFolder.Text
        ProcessAllMySpaceFilesInSubdirectories(Me.txtRoot.Text, Me.chkExtractComments.Checked)
        CloseFriendFiles()
        MsgBox("Finished! Results saved to friend text file in " & Me.txtRootSaveFolder.Text)
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Depth-first: a folder's files are processed before its subfolders. A three-letter extension
    ''' pattern also matches longer extensions that begin with it, such as .html.
    ''' </summary>
    Private Sub ProcessAllMySpaceFilesInSubdirectories(ByRef sFolder As String, ByVal bExtractComments As Boolean)
        ' iterate through files in folder and parse MySpace file extracting all relevant info for each MySpace user
        ' the first http:// path on each page is taken as the page's origin URL

        Dim sFile As String
        Dim objFile As System.IO.StreamReader
        Dim sHTML As String
        Dim sFolderName As String
        Dim iStart As Integer
        Dim iEnd As Integer
        Dim sOriginURL As String

        For Each sFile In System.IO.Directory.GetFiles(sFolder, "*.htm")
            objFile = New System.IO.StreamReader(sFile)
            sHTML = objFile.ReadToEnd
            objFile.Close()
            ' do extraction
            iStart = InStr(sHTML, "http://")
            iEnd = InStr(iStart + 7, sHTML, vbCrLf)
            If iStart > 0 And iEnd > 0 Then
                sOriginURL = Mid(sHTML, iStart, iEnd - iStart)
            Else
                ' With no URL, or no line break after it, the site root is used, as in the
                ' single-file test.
                sOriginURL = "http://www.myspace.com/"
            End If
            ExtractKeyInfoFromMySpaceProfilePage(sHTML, sOriginURL, bExtractComments)
        Next


        ' process each subfolder in turn
        For Each sFolderName In System.IO.Directory.GetDirectories(sFolder, "*.*")
            Me.Text = sFolderName & "\"
            ' Lets the title update repaint during a long recursive run.
            System.Windows.Forms.Application.DoEvents()
            ' GetDirectories returns paths without a trailing backslash, so one is added to match
            ' the form of txtRoot.
            ProcessAllMySpaceFilesInSubdirectories(sFolderName & "\", bExtractComments)
        Next


    End Sub

    Private Sub frmMySpaceProfileParsing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtSpam.Text = "I got this Sexy Comment from" & vbCrLf _
            & "MyHotComments" & vbCrLf _
            & "asking me how I made" & vbCrLf _
            & "Check this out btw" & vbCrLf _
            & "www." & vbCrLf _
            & ".com" & vbCrLf _
            & ".net" & vbCrLf _
            & "SOMETHING BAD WILL HAPPEN" & vbCrLf _
            & "SEND THIS TO " & vbCrLf _
            & "pass this on to " & vbCrLf _
            & "FREE Gucci Bag" & vbCrLf _
            & "$500" & vbCrLf _
            & "500 dollar" & vbCrLf _
            & "$2,500" & vbCrLf _
            & "a href=" & vbCrLf _
            & "COOL MySpace Comments" & vbCrLf _
            & "Courtesy of " & vbCrLf _
            & "you know whats on most" & vbCrLf _
            & "they say that size" & vbCrLf _
            & "fake cunt fake" & vbCrLf _
            & "see who views your profile" & vbCrLf _
            & "profile tracking method" & vbCrLf _
            & "track everyone who looks" & vbCrLf _
            & "who looks at your profile" & vbCrLf _
            & "see who Spys on" & vbCrLf _
            & "View Who Views You" & vbCrLf _
            & "track the people who look" & vbCrLf _
            & "graphics from www" & vbCrLf _
            & "Free Myspace Pictures" & vbCrLf _
            & "myspace graphic" & vbCrLf _
            & "myspace layouts" & vbCrLf _
            & "ring tone sites" & vbCrLf _
            & "ringtone sites" & vbCrLf _
            & "ringtones" & vbCrLf _
            & "macy's" & vbCrLf _
            & "you know that fee" & vbCrLf _
            & "CashGift"
    End Sub

    Private Sub cmdSplitCommentsBySpamMatching_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSplitCommentsBySpamMatching.Click
        Dim sComments As String
        Dim sSpamComments As String
        Dim sNonSpamComments As String
        Dim sJunk() As String

        ofdOpenFile.Title = "Select comments file to split - must be in standard form."
        ofdOpenFile.FileName = ""
        ofdOpenFile.ShowDialog()
        If ofdOpenFile.FileName <> "" Then
            sComments = ofdOpenFile.FileName
            sSpamComments = sComments & ".spam.txt"
            sNonSpamComments = sComments & ".nonspam.txt"

            ' Each line of the box is one term, matched as a substring. Both the terms and each
            ' comment are lowercased, so matching ignores case.
            sJunk = Split(LCase(Join(txtSpam.Lines, vbCrLf)), vbCrLf)

            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            SplitCommentFileBySpam(sComments, sSpamComments, sNonSpamComments, sJunk)
            Me.Cursor = Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub SplitCommentFileBySpam(ByRef sSourceCommentFile As String, ByRef sTargetSpamCommentFile As String, ByRef sTargetNonSpamCommentFile As String, ByRef sSpamText() As String)
        Dim objFileIn As System.IO.StreamReader
        Dim objSpamFileOut As System.IO.StreamWriter
        Dim objNonSpamFileOut As System.IO.StreamWriter
        Dim sLine As String
        Dim bSpamLine As Boolean
        Dim iCount As Integer
        Dim sCommentAndCommenters() As String
        ' Counts per spam term use indexes 0 to 1000, so the term list may hold at most 1001
        ' entries.
        Dim iSpamCount(1000) As Integer
        Dim sComment As String
        Dim iTotal As Integer
        Dim sSummary As String

        Try
            objFileIn = New System.IO.StreamReader(sSourceCommentFile)
            objSpamFileOut = New System.IO.StreamWriter(sTargetSpamCommentFile)
            objNonSpamFileOut = New System.IO.StreamWriter(sTargetNonSpamCommentFile)
        Catch ex As Exception
            MsgBox("Can't open file!" & vbCrLf & ex.Message)
            Exit Sub
        End Try


        ' tidy loop counter when there is a nasty crlf on end of sSpamText
        iTotal = UBound(sSpamText)
        ' Splitting text that ends with vbCrLf leaves a final empty term. InStr with an empty
        ' search string returns a positive position, so that term would match every comment and
        ' mark it spam. Only the last element is dropped this way.
        If sSpamText(iTotal) = "" Then
            iTotal = iTotal - 1
        End If

        ' do first line of both output files from input file
        sLine = objFileIn.ReadLine
        ' The first line is copied to both outputs as a heading without being tested for spam.
        objSpamFileOut.WriteLine(sLine)
        objNonSpamFileOut.WriteLine(sLine)
        sLine = objFileIn.ReadLine
        Do Until sLine Is Nothing
            sCommentAndCommenters = Split(sLine, vbTab)
            ' skip bad lines
            If UBound(sCommentAndCommenters) > 3 Then
                bSpamLine = False
                sComment = LCase(sCommentAndCommenters(4))
                ' identify spam lines by running through and performing a match against each of set of given terms
                For iCount = 0 To iTotal
                    If InStr(sComment, sSpamText(iCount)) > 0 Then
                        bSpamLine = True
                        iSpamCount(iCount) = iSpamCount(iCount) + 1
                        ' Only the first matching term is credited, so the summary counts add up
                        ' to the number of spam lines and depend on term order.
                        Exit For
                    End If
                Next
                If bSpamLine Then
                    objSpamFileOut.WriteLine(sLine)
                Else
                    objNonSpamFileOut.WriteLine(sLine)
                End If
            End If
            sLine = objFileIn.ReadLine
        Loop
        objFileIn.Close()
        objSpamFileOut.Close()
        objNonSpamFileOut.Close()
        For iCount = 0 To iTotal
            ' Each term is listed with the number of comments it matched first.
            sSummary = sSummary & Format(iSpamCount(iCount)) & " " & sSpamText(iCount) & vbCrLf
        Next
        MsgBox(sSummary)
    End Sub

    Private Sub cmdProcessTextListForVocabulary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcessTextListForVocabulary.Click
        ' read in a single column list of comments / lines and output a list of words and their count/freq in the list
        Dim sFile As String
        Dim sBase As String
        Dim sCommentVocabularyFile As String
        Dim sCommentVocabularyFileFreqs As String
        Dim sCommentLengthDistributionFileChars As String
        Dim sCommentLengthDistributionFileWords As String

        ofdOpenFile.Title = "Select a text file with one comment (or other single user text) per line. It will be parsed to create a vocabulary and word frequency analysis."
        ofdOpenFile.FileName = ""
        ofdOpenFile.ShowDialog()
        If ofdOpenFile.FileName <> "" Then
            sFile = ofdOpenFile.FileName
            ' Option tags are added to the base name so the output names record the processing
            ' applied, e.g. "list lcase Alphanum.vocab.txt".
            sBase = s_ChopFileNameExtension(sFile)
            ' add special strings to the base name to show whether lcase, altphanumeric etc conversios where done - later can scan name of file to see what was done
            If chkLowerCase.Checked Then sBase = sBase & " lcase"
            If chkAlphanumericOnly.Checked Then sBase = sBase & " Alphanum"
            If chkRemovePunctuation.Checked Then sBase = sBase & " RemPunc"
            If chkSeparateEscapedCharacters.Checked Then sBase = sBase & " SepEscChars"
            If chkDeleteEscapedCharacters.Checked Then sBase = sBase & " DelEscChars"
            sCommentVocabularyFile = sBase & ".vocab.txt"
            sCommentVocabularyFileFreqs = sBase & ".vocab_freqs.txt"
            sCommentLengthDistributionFileChars = sBase & ".chars.txt"
            sCommentLengthDistributionFileWords = sBase & ".words.txt"

            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            AnalyseCommentList(sFile, sCommentVocabularyFile, sCommentVocabularyFileFreqs, sCommentLengthDistributionFileWords, sCommentLengthDistributionFileChars)

            Me.Cursor = Windows.Forms.Cursors.Default
        End If
    End Sub

    Public Sub AnalyseCommentList(ByVal sSourceCommentFile As String, ByVal sTargetCommentVocabularyFile As String, ByVal sTargetCommentVocabularyFileFreqs As String, ByVal sTargetCommentLengthDistributionFileWords As String, ByVal sTargetCommentLengthDistributionFileChars As String)
        Dim objFile As System.IO.StreamReader
        Dim objOutputFile As System.IO.StreamWriter
        Dim objDistributionFile As System.IO.StreamWriter
        Dim sTextLine As String
        Dim sWords() As String
        ' These arrays are sized once to an upper bound of 100000 and are not resized in this
        ' method.
        Dim iMAXWORDS As Integer = 100000
        Dim iMAXCHARS As Integer = 100000
        Dim iMAXWORDSINCOMMENT As Integer = 100000
        ' words found, with their counts
        Dim sWord(iMAXWORDS) As String
        Dim iSortedWordPtr(iMAXWORDS) As Integer
        Dim iWordCount(iMAXWORDS) As Integer
        Dim iWordCountUniqueAccumulator(iMAXWORDS) As Integer
        Dim iWordPtrLess(iMAXWORDS) As Integer
        Dim iWordPtrMore(iMAXWORDS) As Integer
        ' comment lengths in characters, with their counts
        Dim iCharLength(iMAXCHARS) As Integer
        Dim iCharCount(iMAXCHARS) As Integer
        Dim iCharPtrLess(iMAXCHARS) As Integer
        Dim iCharPtrMore(iMAXCHARS) As Integer
        ' word frequencies, with their counts
        Dim iWordFreq(iMAXWORDS) As Integer
        Dim iWordFreqCount(iMAXWORDS) As Integer
        Dim iWordFreqPtrLess(iMAXWORDS) As Integer
        Dim iWordFreqPtrMore(iMAXWORDS) As Integer
        ' comment lengths in words, with their counts
        Dim iCountNonUniqueWordsInComment(iMAXWORDSINCOMMENT) As Integer
        Dim iCountNonUniqueWordsInCommentWordCount(iMAXWORDSINCOMMENT) As Integer
        Dim iWordsInCommentPtrLess(iMAXWORDSINCOMMENT) As Integer
        Dim iWordsInCommentPtrMore(iMAXWORDSINCOMMENT) As Integer
        Dim iNumberOfWordsInComment As Integer
        Dim i As Integer
        Dim iPrevWord As Integer
        Dim iWordPtr As Integer
        Dim iTotalWords As Integer
        Dim iTotalCharLengths As Integer
        Dim iTotalWordsInCommentLengths As Integer
        Dim iTotalWordFreqs As Integer
        ' The trie-backed arrays are filled from index 1; slot 0 is never output.
        Const iFirstRecord As Integer = 1

        ' read in file line by line
        objFile = New System.IO.StreamReader(sSourceCommentFile)
        sTextLine = objFile.ReadLine

        Do Until sTextLine Is Nothing

            ' record the length of the comment in characters
            Call Trie.i_GetTriePositionForIntegerAndRecordCount(sTextLine.Length, iFirstRecord, iCharLength, iCharCount, iCharPtrLess, iCharPtrMore, iTotalCharLengths)

            ' count the number of words
            sTextLine = s_ProcessLineForInvalidChars(sTextLine)
            sWords = Split(sTextLine, " ")
            iNumberOfWordsInComment = 0

            For i = 0 To UBound(sWords)
                ' Splitting on single spaces gives empty tokens where spaces are doubled or at the
                ' ends. These are skipped and do not count as words.
                If (sWords(i) <> "") And (sWords(i) <> " ") Then
                    iNumberOfWordsInComment = iNumberOfWordsInComment + 1

                    iWordPtr = Trie.i_GetTriePositionForStringAndRecordCount(sWords(i), iFirstRecord, sWord, iWordCount, iWordPtrLess, iWordPtrMore, iTotalWords)

                    ' count unique words
                    For iPrevWord = 0 To (i - 1)
                        If sWords(i) = sWords(iPrevWord) Then Exit For
                    Next
                    If iPrevWord = i Then iWordCountUniqueAccumulator(iWordPtr) = iWordCountUniqueAccumulator(iWordPtr) + 1
                End If
            Next i

            ' record the length of the comment in words
            Call Trie.i_GetTriePositionForIntegerAndRecordCount(iNumberOfWordsInComment, iFirstRecord, iCountNonUniqueWordsInComment, iCountNonUniqueWordsInCommentWordCount, iWordsInCommentPtrLess, iWordsInCommentPtrMore, iTotalWordsInCommentLengths)

            sTextLine = objFile.ReadLine
        Loop
        objFile.Close()


        ' sort data accumulators so can output in order

        ' copy word pointers into sort array
        For i = 1 To iTotalWords
            iSortedWordPtr(i) = i
        Next

        ' sort it
        Call Sort.QuickSortNumbersViaIndex(iWordCount, iSortedWordPtr, iFirstRecord, iTotalWords)
        ' output words with numbers on, most common first

        objOutputFile = New System.IO.StreamWriter(sTargetCommentVocabularyFile)
        objOutputFile.WriteLine("Word" & vbTab & "Word Count" & vbTab & "Word Comment Count")
        ' Read backwards because the index sort leaves counts ascending. iSortedWordPtr maps a
        ' sorted position to a slot in sWord and the count arrays.
        For i = iTotalWords To 1 Step -1
            objOutputFile.WriteLine(sWord(iSortedWordPtr(i)) & vbTab & Format(iWordCount(iSortedWordPtr(i))) & vbTab & Format(iWordCountUniqueAccumulator(iSortedWordPtr(i))))
        Next i
        objOutputFile.Close()


        ' word frequency distribution
        objOutputFile = New System.IO.StreamWriter(sTargetCommentVocabularyFileFreqs)
        For i = 1 To iTotalWords
            ' Builds the frequency of frequencies: each distinct word count becomes a key whose
            ' count is the number of words with that count. If three words each occur once, the
            ' output has the line "1", tab, "3".
            Call Trie.i_GetTriePositionForIntegerAndRecordCount(iWordCount(i), iFirstRecord, iWordFreq, iWordFreqCount, iWordFreqPtrLess, iWordFreqPtrMore, iTotalWordFreqs)
        Next
        Call Sort.QuickSortNumbersWithNumbers(iWordFreq, iWordFreqCount, iFirstRecord, iTotalWordFreqs)
        ' The sort is ascending, so reading from the top index down writes the highest word counts
        ' first.
        For i = iTotalWordFreqs To 1 Step -1
            objOutputFile.WriteLine(iWordFreq(i).ToString & vbTab & Format(iWordFreqCount(i)))
        Next
        objOutputFile.Close()


        ' distribution of the number of words per comment
        Call Sort.QuickSortNumbersWithNumbers(iCountNonUniqueWordsInComment, iCountNonUniqueWordsInCommentWordCount, iFirstRecord, iTotalWordsInCommentLengths)
        objDistributionFile = New System.IO.StreamWriter(sTargetCommentLengthDistributionFileWords)
        objDistributionFile.WriteLine("Comment Words" & vbTab & "Frequency")
        For i = 1 To iTotalWordsInCommentLengths
            objDistributionFile.WriteLine(iCountNonUniqueWordsInComment(i).ToString & vbTab & Format(iCountNonUniqueWordsInCommentWordCount(i)))
        Next
        objDistributionFile.Close()

        ' distribution of the number of chars per comment
        Call Sort.QuickSortNumbersWithNumbers(iCharLength, iCharCount, iFirstRecord, iTotalCharLengths)
        objDistributionFile = New System.IO.StreamWriter(sTargetCommentLengthDistributionFileChars)
        objDistributionFile.WriteLine("Comment chars" & vbTab & "Frequency")
        For i = 1 To iTotalCharLengths
            objDistributionFile.WriteLine(iCharLength(i).ToString & vbTab & iCharCount(i).ToString)
        Next
        objDistributionFile.Close()

    End Sub


    Public Function s_ProcessLineForInvalidChars(ByVal sTextLine As String) As String
        Dim i As Integer
        Dim sTemp As String
        Dim bFirstInvalidCharInSpan As Boolean

        ' process sTextLine for vocab stuff specified on form fields

        ' lower case all
        If Me.chkLowerCase.Checked Then sTextLine = sTextLine.ToLower()

        ' always convert &#39; (quotes) to '
        If sTextLine.IndexOf("&#39;") >= 0 Then sTextLine = sTextLine.Replace("&#39;", "'")

        ' and &#035; to #
        If sTextLine.IndexOf("&#035;") >= 0 Then sTextLine = sTextLine.Replace("&#035;", "#")

        ' always convert &lt to < and &gt to >
        If sTextLine.IndexOf("&lt;") >= 0 Then sTextLine = sTextLine.Replace("&lt;", "<")
        If sTextLine.IndexOf("&gt;") >= 0 Then sTextLine = sTextLine.Replace("&gt;", ">")

        ' delete escaped characters
        If Me.chkDeleteEscapedCharacters.Checked Then
            ' The fixed conversions above run first, so &lt; &gt; &#39; and &#035; survive as
            ' characters instead of being deleted here.
            If sTextLine.IndexOf("&") >= 0 And sTextLine.IndexOf(";") >= 0 Then sTextLine = Me.s_RemoveEscapedCharactersFrom(sTextLine)
        End If

        'replace exceptions with spaces
        If Me.chkAlphanumericOnly.Checked Then
            ' Starting as True stops leading invalid characters from producing a leading space. A
            ' trailing run still gives one trailing space, so "hi, there!" becomes "hi there ".
            ' This branch skips the punctuation, escape-separation and space-collapsing options,
            ' and builds the result in the return value.
            bFirstInvalidCharInSpan = True
            For i = 0 To sTextLine.Length - 1 'we count from 0
                sTemp = sTextLine.Substring(i, 1)
                If (sTemp >= "a" And sTemp <= "z") Or (sTemp >= "0" And sTemp <= "9") Or (sTemp >= "A" And sTemp <= "Z") Then
                    ' copy valid chars to the new string
                    s_ProcessLineForInvalidChars = s_ProcessLineForInvalidChars & sTextLine.Substring(i, 1)
                    bFirstInvalidCharInSpan = False
                Else
                    ' put a single space rather than a span of invalid chars
                    If bFirstInvalidCharInSpan = False Then
                        s_ProcessLineForInvalidChars = s_ProcessLineForInvalidChars & " "
                        bFirstInvalidCharInSpan = True
                    End If
                End If
            Next i
        Else
            'replace exceptions with spaces
            If Me.chkRemovePunctuation.Checked Then
                ' here we just remove particular characters, those listed in given string, leaving all other invalid characters
                If sTextLine.IndexOf("!") >= 0 Then sTextLine = sTextLine.Replace("!", " ")
                If sTextLine.IndexOf(".") >= 0 Then sTextLine = sTextLine.Replace(".", " ")
                If sTextLine.IndexOf(",") >= 0 Then sTextLine = sTextLine.Replace(",", " ")
                If sTextLine.IndexOf("?") >= 0 Then sTextLine = sTextLine.Replace("?", " ")
                If sTextLine.IndexOf("""") >= 0 Then sTextLine = sTextLine.Replace("""", " ")
            End If

            ' separate out escaped characters from regular text (e.g., where a carriage return is given directly after a word)
            ' this converts &lt; to  &lt; 
            If Me.chkSeparateEscapedCharacters.Checked Then
                ' "word&lt;b" becomes "word &lt; b", so the escape splits off as its own token.
                If sTextLine.IndexOf("&") >= 0 Then sTextLine = sTextLine.Replace("&", " &")
                If sTextLine.IndexOf(";") >= 0 Then sTextLine = sTextLine.Replace(";", "; ")
            End If

            'replace multiple spaces with single space
            ' replace "        " with " " and "    " with " " and "  " with " "
            If sTextLine.IndexOf("        ") >= 0 Then sTextLine = sTextLine.Replace("        ", " ")
            If sTextLine.IndexOf("    ") >= 0 Then sTextLine = sTextLine.Replace("    ", " ")
            If sTextLine.IndexOf("  ") >= 0 Then sTextLine = sTextLine.Replace("  ", " ")

            s_ProcessLineForInvalidChars = sTextLine
        End If
    End Function

    Public Function s_RemoveEscapedCharactersFrom(ByVal sText As String) As String
        ' tested and works 12/2/09 al valid escaped characters are stripped out with this code
        Dim i As Integer
        Dim iEscapeCharPos As Integer
        Dim sUnescapedText As String

        ' -1 means outside an escape sequence. Otherwise this is the index of the & that opened
        ' the current one.
        iEscapeCharPos = -1
        For i = 0 To sText.Length - 1
            Select Case sText.Substring(i, 1)
                Case "&"
                    ' start of escape chars found
                    If iEscapeCharPos >= 0 Then sUnescapedText = sUnescapedText & sText.Substring(iEscapeCharPos, i - iEscapeCharPos)
                    iEscapeCharPos = i
                Case ";"
                    If iEscapeCharPos >= 0 Then
                        ' way have broken out of escape chars
                        iEscapeCharPos = -1
                    Else
                        ' add char that seems to have no escape char
                        sUnescapedText = sUnescapedText & sText.Substring(i, 1)
                    End If
                ' Letters and digits inside an open sequence (the "lt" of "&lt;") are held back.
                ' If a ; closes the sequence they are lost. If it ends another way they are
                ' restored from iEscapeCharPos.
                Case "a" To "z", "A" To "Z", "0" To "9"
                    ' add valid chars so long as we are not inside an escape sequence
                    If iEscapeCharPos = -1 Then sUnescapedText = sUnescapedText & (sText.Substring(i, 1))
                ' A character other than a letter, digit, & or ; ends an open sequence. The text
                ' kept runs from the & up to, but not including, this character, so "a &lt; b"
                ' gives "a  b" and "AT&T rocks" gives "AT&Trocks". A sequence still open at the
                ' end of the text is dropped.
                Case Else
                    ' any other char ends an escape sequence
                    If iEscapeCharPos >= 0 Then
                        sUnescapedText = sUnescapedText & (sText.Substring(iEscapeCharPos, i - iEscapeCharPos))
                        iEscapeCharPos = -1
                    Else
                        sUnescapedText = sUnescapedText & (sText.Substring(i, 1))
                    End If
            End Select
        Next i
        ' When no character was kept the accumulator was never assigned and is Nothing. Returning
        ' "" lets callers use .Trim and .Length on the result.
        If sUnescapedText Is Nothing Then
            s_RemoveEscapedCharactersFrom = ""
        Else
            s_RemoveEscapedCharactersFrom = sUnescapedText
        End If
    End Function

    Private Sub cmdReportListTextStats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReportListTextStats.Click
        Dim sFile As String
        Dim sStatsFile As String

        ofdOpenFile.Title = "Select a text file with one comment (or other single user text) per line. It will be parsed for various stats."
        ofdOpenFile.FileName = ""
        ofdOpenFile.ShowDialog()
        If ofdOpenFile.FileName <> "" Then
            sFile = ofdOpenFile.FileName
            sStatsFile = s_ChopFileNameExtension(sFile) & "_stats.txt"
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            AnalyseCommentListForGeneralStats(sFile, sStatsFile)
            Me.Cursor = Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub AnalyseCommentListForGeneralStats(ByRef sSourceCommentFile As String, ByRef sTargetStatsFile As String)
        Dim objFile As System.IO.StreamReader
        Dim objStatsFile As System.IO.StreamWriter
        Dim sTextLine As String
        Dim sRawTextLine As String
        Dim iLineTotal As Integer
        Dim iNonNullTotal As Integer
        Dim iLCaseAlphaTotal As Integer
        Dim iUCaseAlphaTotal As Integer
        Dim iEndsWithPunctuationTotal As Integer
        Dim iStartsWithAlphaTotal As Integer
        Dim iStartsWithUCaseAlphaTotal As Integer
        Dim sFirstChar As String

        objFile = New System.IO.StreamReader(sSourceCommentFile)
        sTextLine = objFile.ReadLine

        Do Until sTextLine Is Nothing
            sRawTextLine = sTextLine
            iLineTotal = iLineTotal + 1

            ' remove escaped characters
            sTextLine = s_RemoveEscapedCharactersFrom(sTextLine)
            ' also trim (whitespace)
            sTextLine = sTextLine.Trim()

            If sTextLine.Length > 0 Then
                iNonNullTotal = iNonNullTotal + 1

                ' first char as alphabet char
                sFirstChar = sTextLine.Substring(0, 1)
                ' Only lines starting with a letter are tested for a capital; a digit equals its
                ' own upper case and would otherwise be counted.
                If (sFirstChar >= "a" And sFirstChar <= "z") Or (sFirstChar >= "A" And sFirstChar <= "Z") Then
                    iStartsWithAlphaTotal = iStartsWithAlphaTotal + 1

                    ' starts with a capital
                    If sTextLine.Substring(0, 1).ToUpper() = sTextLine.Substring(0, 1) Then iStartsWithUCaseAlphaTotal = iStartsWithUCaseAlphaTotal + 1
                End If

                ' A line with no letters equals both its upper and lower case, so it is counted in
                ' both totals.
                If sTextLine.ToUpper = sTextLine Then iUCaseAlphaTotal = iUCaseAlphaTotal + 1
                If sTextLine.ToLower = sTextLine Then iLCaseAlphaTotal = iLCaseAlphaTotal + 1
                ' ends with final stop, quotes, ! or ?
                Select Case sTextLine.Substring(sTextLine.Length - 1, 1)
                    Case ".", "!", "?", """", "'"
                        iEndsWithPunctuationTotal = iEndsWithPunctuationTotal + 1
                End Select

            End If
            ' end processing line

            sTextLine = objFile.ReadLine
        Loop
        objFile.Close()

        objStatsFile = New System.IO.StreamWriter(sTargetStatsFile)
        objStatsFile.WriteLine("Number of lines " & iLineTotal.ToString())
        objStatsFile.WriteLine("Number of non-null (non-whitespace, excluding escaped chars) " & vbTab & iNonNullTotal.ToString())
        objStatsFile.WriteLine("Number all upper case " & vbTab & iUCaseAlphaTotal.ToString() & vbTab & Format(100 * iUCaseAlphaTotal / iNonNullTotal, "0.00"))
        objStatsFile.WriteLine("Number all lower case " & vbTab & iLCaseAlphaTotal.ToString() & vbTab & Format(100 * iLCaseAlphaTotal / iNonNullTotal, "0.00"))
        objStatsFile.WriteLine("Number ending in full stop, quotes, ! or ? " & vbTab & iEndsWithPunctuationTotal.ToString() & vbTab & Format(100 * iEndsWithPunctuationTotal / iNonNullTotal, "0.00"))
        objStatsFile.WriteLine("Number starting with a letter of the alphabet " & vbTab & iStartsWithAlphaTotal.ToString() & vbTab & Format(100 * iStartsWithAlphaTotal / iNonNullTotal, "0.00"))
        ' This percentage uses lines starting with a letter as its base, not all non-empty lines.
        objStatsFile.WriteLine("Number starting with an upper case letter of the alphabet (% of those starting with a letter) " & vbTab & iStartsWithUCaseAlphaTotal.ToString() & vbTab & Format(100 * iStartsWithUCaseAlphaTotal / iStartsWithAlphaTotal, "0.00"))
        objStatsFile.Close()
    End Sub

    Private Sub cmdMakeSubLists_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMakeSubLists.Click
        ' make a vocab output file with sublists of the top X words up to given number of words
        Dim sFile As String
        Dim sSubListFile As String

        ofdOpenFile.Title = "Select a text file with one comment (or other single user text) per line. It will be parsed for various stats."
        ofdOpenFile.FileName = ""
        ofdOpenFile.ShowDialog()
        If ofdOpenFile.FileName <> "" Then
            sFile = ofdOpenFile.FileName
            sSubListFile = s_ChopFileNameExtension(sFile) & "_sublists.txt"
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            MakeSubLists(sFile, sSubListFile)
            Me.Cursor = Windows.Forms.Cursors.Default
        End If

    End Sub

    Private Sub MakeSubLists(ByVal sSourceVocabFile As String, ByVal sTargetVocabSublistFile As String)
        Dim iGroupSize As Integer
        Dim iTopListLength As Integer
        Dim iRunningTotal As Integer
        Dim sSourceList() As String
        Dim objInputFile As System.IO.StreamReader
        Dim objOutputFile As System.IO.StreamWriter
        Dim sThisItem As String

        ' read in group size, vocab list length
        iGroupSize = Val(txtGroupSize.Text)
        iTopListLength = Val(Me.txtTopListLength.Text)

        ' make file
        objInputFile = New System.IO.StreamReader(sSourceVocabFile)
        objOutputFile = New System.IO.StreamWriter(sTargetVocabSublistFile)

        ' drop the header line
        sThisItem = objInputFile.ReadLine
        ' Only the first column of each later line is used, so the input is read as a vocab list
        ' with the most common words first.
        sThisItem = objInputFile.ReadLine

        ' Stops after iTopListLength words or at end of file.
        Do While Not sThisItem Is Nothing And iRunningTotal < iTopListLength
            ' write each first column entry, in comma-separated groups, one group per line
            sSourceList = Split(sThisItem, vbTab)
            iRunningTotal = iRunningTotal + 1
            ' Every iGroupSize-th word ends its line and the rest are followed by ", ". With group
            ' size 10 each line holds 10 words, and a short last group ends with ", " and no line
            ' break. A group size of 0, or non-numeric text, makes Mod throw
            ' DivideByZeroException.
            If (iRunningTotal Mod iGroupSize) = 0 Then
                objOutputFile.WriteLine(sSourceList(0))
            Else
                objOutputFile.Write(sSourceList(0) & ", ")
            End If


            sThisItem = objInputFile.ReadLine
        Loop
        objInputFile.Close()
        objOutputFile.Close()
    End Sub

    Private Sub cmdListAllUniqueCommenterURLs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdListAllUniqueCommenterURLs.Click
        ' present open file dialogue
        ' make targetfile from source
        ' call to make list
        Dim sCommentsFile As String
        Dim sCommentersFile As String

        ofdOpenFile.Title = "Select a text file with MySpace comments produced by SocSciBot 4."
        ofdOpenFile.FileName = ""
        ofdOpenFile.ShowDialog()
        If ofdOpenFile.FileName <> "" Then
            sCommentsFile = ofdOpenFile.FileName
            sCommentersFile = s_ChopFileNameExtension(sCommentsFile) & "_commenters.txt"
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            MakeCommenterList(sCommentsFile, sCommentersFile)
            Me.Cursor = Windows.Forms.Cursors.Default
        End If
    End Sub


    Private Sub MakeCommenterList(ByRef sSourceCommentsFile As String, ByRef sTargetCommentersFile As String)
        ' parse the list of commenters and comments to produce a list of every unique commenter URL you've seen in comments only
        ' lines must have 5 entries separated by tabs, the commenter URL being the second
        Dim objFileIn As System.IO.StreamReader
        Dim objFileOut As System.IO.StreamWriter
        Dim iMAX_FRIENDS As Integer = 1000000
        Dim arrCommentersOnTrie(iMAX_FRIENDS) As String
        Dim arrFriendTriePosMore(iMAX_FRIENDS) As Integer
        Dim arrFriendTriePosLess(iMAX_FRIENDS) As Integer
        Dim i As Integer
        Dim iCommenters As Integer
        Dim arrComments() As String
        Dim sCommentLine As String

        objFileIn = New System.IO.StreamReader(sSourceCommentsFile)

        sCommentLine = objFileIn.ReadLine

        Do Until sCommentLine Is Nothing
            If sCommentLine <> "" Then
                arrComments = Split(sCommentLine, vbTab)
                ' Exactly 5 columns are required; lines with more or fewer are skipped.
                If arrComments.GetUpperBound(0) = 4 Then
                    ' check it is a friend ID
                    If arrComments(1).IndexOf("http://profile.myspace.com/index.cfm?fuseaction=user.viewprofile&friendid=") = 0 Then
                        ' expand arrays if necessary
                        If iCommenters = iMAX_FRIENDS Then
                            iMAX_FRIENDS = iMAX_FRIENDS * 2
                            ReDim Preserve arrCommentersOnTrie(iMAX_FRIENDS)
                            ReDim Preserve arrFriendTriePosMore(iMAX_FRIENDS)
                            ReDim Preserve arrFriendTriePosLess(iMAX_FRIENDS)
                        End If
                        Trie.i_GetTriePositionForString(arrComments(1), arrCommentersOnTrie, arrFriendTriePosMore, arrFriendTriePosLess, iCommenters, True)
                    End If
                End If
            End If
            sCommentLine = objFileIn.ReadLine
        Loop
        objFileIn.Close()

        objFileOut = New System.IO.StreamWriter(sTargetCommentersFile)
        ' Positions 1 to iCommenters are written; slot 0 is not output.
        For i = 1 To iCommenters
            objFileOut.WriteLine(arrCommentersOnTrie(i))
        Next i
        objFileOut.Close()
        MsgBox(iCommenters.ToString & " commenter URLs found")
    End Sub


    Private Sub cmdMatchCommentsAndCommenters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMatchCommentsAndCommenters.Click
        ' match comments file with the 2 profile text files to produce a new comments file with original and 2nd poster profile details beside each comment.
        ' the commentee and commenter profile lines are added as new columns at the start and the columns are separated by a tab character
        Dim sCommentsFile As String
        Dim sCommentBeingCommentedOnFile As String
        Dim sCommenterFile As String
        Dim sCombinedDataFile As String

        ' get 3 files to process from user
        ofdOpenFile.Title = "Select a text file with MySpace comments produced by SocSciBot 4."
        If ofdOpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            If ofdOpenFile.FileName <> "" Then
                sCommentsFile = ofdOpenFile.FileName
                ofdOpenFile.Title = "Select a text file with Profile information about the commentEES (i.e., original data) produced by SocSciBot 4."
                If ofdOpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If ofdOpenFile.FileName <> "" Then
                        sCommentBeingCommentedOnFile = ofdOpenFile.FileName
                        ofdOpenFile.Title = "Select a text file with Profile information about the commentERS (i.e., second data) produced by SocSciBot 4."
                        If ofdOpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then
                            If ofdOpenFile.FileName <> "" Then
                                sCommenterFile = ofdOpenFile.FileName
                                ' got all 3 files - do stuff
                                sCombinedDataFile = s_ChopFileNameExtension(sCommentsFile) & "_plus_commentees_commenters.txt"
                                Me.Cursor = Windows.Forms.Cursors.WaitCursor
                                CombineCommentsWithCommentersAndCommentees(sCommentsFile, sCommentBeingCommentedOnFile, sCommenterFile, sCombinedDataFile)
                                Me.Cursor = Windows.Forms.Cursors.Default
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub


    Private Sub CombineCommentsWithCommentersAndCommentees(ByRef sCommentsFile As String, ByRef sCommenteesFile As String, ByRef sCommentersFile As String, ByRef sCombinedDataFile As String)
        ' read in commentee file
        ' read in commenter file
        ' loop through comments, one per line
        ' write out combined data with commentee and commenter data on same line
        Dim MAX_COMMENTERS As Integer = 40000
        Dim MAX_COMMENTEES As Integer = 40000
        Dim iCommenteeLoopLimit As Integer
        Dim iCommentersLoopLimit As Integer
        Dim sCommenteeData() As String
        Dim arrCommenteeID() As Integer
        Dim arrCommenteeIDDataPtrLess() As Integer
        Dim arrCommenteeIDDataPtrMore() As Integer
        Dim sCommenterData() As String
        Dim arrCommenterID() As Integer
        Dim arrCommenterIDDataPtrLess() As Integer
        Dim arrCommenterIDDataPtrMore() As Integer
        ReDim sCommenteeData(MAX_COMMENTEES)
        ReDim arrCommenteeID(MAX_COMMENTEES)
        ReDim arrCommenteeIDDataPtrLess(MAX_COMMENTEES)
        ReDim arrCommenteeIDDataPtrMore(MAX_COMMENTEES)
        ReDim sCommenterData(MAX_COMMENTERS)
        ReDim arrCommenterID(MAX_COMMENTERS)
        ReDim arrCommenterIDDataPtrLess(MAX_COMMENTERS)
        ReDim arrCommenterIDDataPtrMore(MAX_COMMENTERS)

        ' Arrays and limits are passed ByRef so ReadProfileData can grow them with ReDim Preserve
        ' and the caller sees the larger arrays. 40000 is only the starting size.
        Call ReadProfileData(sCommenteesFile, arrCommenteeID, sCommenteeData, arrCommenteeIDDataPtrLess, arrCommenteeIDDataPtrMore, iCommenteeLoopLimit, MAX_COMMENTEES)
        Call ReadProfileData(sCommentersFile, arrCommenterID, sCommenterData, arrCommenterIDDataPtrLess, arrCommenterIDDataPtrMore, iCommentersLoopLimit, MAX_COMMENTERS)

        Dim objFileIn As System.IO.StreamReader
        Dim objFileOut As System.IO.StreamWriter
        Dim sThisComment As String ' the whole line out of the comments file
        Dim iCommentsTotal As Integer ' the total number of comments in the input file
        Dim sCommentDataElements() As String
        Dim iCommenteeID As Integer
        Dim iCommenterID As Integer
        Dim iCommenteePosInTrie As Integer
        Dim iCommenterPosInTrie As Integer
        Dim iCommentsUsed As Integer

        objFileIn = New System.IO.StreamReader(sCommentsFile)
        objFileOut = New System.IO.StreamWriter(sCombinedDataFile)

        ' drop the header line
        sThisComment = objFileIn.ReadLine()
        ' The first line is a heading and is not copied, so the combined file has no heading line.
        sThisComment = objFileIn.ReadLine()


        Do Until sThisComment Is Nothing
            ' for each comment line:
            iCommentsTotal = iCommentsTotal + 1

            sCommentDataElements = Split(sThisComment, vbTab)
            ' Column 0 holds the commentee URL and column 1 the commenter URL. Lines with fewer
            ' than 5 columns are skipped but still counted in the total.
            If sCommentDataElements.GetUpperBound(0) > 3 Then
                ' get commentee and commenter IDs from their URLs
                iCommenteeID = i_GetProfileIDFromURL(sCommentDataElements(0))
                iCommenterID = i_GetProfileIDFromURL(sCommentDataElements(1))
                ' -1 means the URL has no friendid= and 0 means a non-numeric ID. Both are
                ' skipped, as are comments on one's own profile.
                If (iCommenteeID = iCommenterID) OrElse (iCommenteeID <= 0) OrElse (iCommenterID <= 0) Then
                    ' can happen if commenter commented on own profile - ignore comment
                    ' or it was invalid (can happen accidentally)
                Else
                    ' look up both IDs in the appropriate file-derived Tries
                    iCommenteePosInTrie = Trie.i_GetTriePositionForInteger(iCommenteeID, arrCommenteeID, arrCommenteeIDDataPtrLess, arrCommenteeIDDataPtrMore, iCommenteeLoopLimit, False)
                    iCommenterPosInTrie = Trie.i_GetTriePositionForInteger(iCommenterID, arrCommenterID, arrCommenterIDDataPtrLess, arrCommenterIDDataPtrMore, iCommentersLoopLimit, False)
                    ' -1 is treated as not found. A comment is kept only when both its commentee
                    ' and its commenter appear in the profile files.
                    If (iCommenteePosInTrie <> -1) And (iCommenterPosInTrie <> -1) Then
                        iCommentsUsed = iCommentsUsed + 1
                        ' output joined record when both IDs match (i.e. are in the relevant Trie)
                        objFileOut.WriteLine(sCommenteeData(iCommenteePosInTrie) & vbTab & sCommenterData(iCommenterPosInTrie) & vbTab & sThisComment)
                    End If
                End If
            End If
            sThisComment = objFileIn.ReadLine()
        Loop

        objFileOut.Close()
        objFileIn.Close()

        MsgBox(iCommentsUsed.ToString & " comments used out of " & iCommentsTotal.ToString)
    End Sub

    ''' <summary>
    ''' Loads each profile line keyed by the ID taken from its last tab-separated column. No heading
    ''' is skipped; a heading with no usable ID is dropped by the ID check.
    ''' </summary>
    Private Sub ReadProfileData(ByRef sProfileDataFile As String, ByRef iID() As Integer, ByRef sIDData() As String, ByRef iURLDataLessPtr() As Integer, ByRef iURLDataMorePtr() As Integer, ByRef iTotal As Integer, ByRef iMax As Integer)
        ' read profile data in, for commentees or commenters
        Dim objFileProfileData As System.IO.StreamReader
        Dim iPtr As Integer
        Dim sProfileLine As String
        Dim sProfileData As String
        Dim iProfileID As Integer
        Dim iPosInTrie As Integer

        objFileProfileData = New System.IO.StreamReader(sProfileDataFile)
        sProfileLine = objFileProfileData.ReadLine
        Do Until sProfileLine Is Nothing
            ' get start of last column
            iPtr = sProfileLine.LastIndexOf(vbTab)
            ' A tab after position 0 is needed; lines without one are skipped.
            If iPtr > 0 Then
                ' expand arrays if necessary
                If iTotal = iMax Then
                    iMax = iMax * 2
                    ReDim Preserve iID(iMax)
                    ReDim Preserve sIDData(iMax)
                    ReDim Preserve iURLDataLessPtr(iMax)
                    ReDim Preserve iURLDataMorePtr(iMax)
                End If
                ' get last column, convert to profile ID number and add ID to trie and line in equivalent position in array
                sProfileData = sProfileLine.Substring(iPtr + 1)
                iProfileID = i_GetProfileIDFromURL(sProfileData)
                If iProfileID > 0 Then
                    iPosInTrie = Trie.i_GetTriePositionForInteger(iProfileID, iID, iURLDataLessPtr, iURLDataMorePtr, iTotal, True)
                    ' add profile data as a record to the array
                    If sIDData(iPosInTrie) <> sProfileLine Then sIDData(iPosInTrie) = sProfileLine
                End If
            End If
            sProfileLine = objFileProfileData.ReadLine
        Loop
        objFileProfileData.Close()
    End Sub

    ''' <summary>
    ''' Returns the number after the last "friendID=" or, failing that, "friendid="; other casings
    ''' give -1. A match at index 0 is ignored because of the &gt; 0 tests. Val reads leading digits
    ''' only, so "...friendid=123&amp;x=1" gives 123 and a non-numeric value gives 0. Values beyond
    ''' Integer range make the implicit conversion throw OverflowException.
    ''' </summary>
    Private Function i_GetProfileIDFromURL(ByRef sProfileURL As String) As Integer
        Dim i As Integer

        i = sProfileURL.LastIndexOf("friendID=")
        If i > 0 Then
            ' 9 is the length of both "friendID=" and "friendid=".
            i_GetProfileIDFromURL = Val(sProfileURL.Substring(i + 9))
        Else
            i = sProfileURL.LastIndexOf("friendid=")
            If i > 0 Then
                i_GetProfileIDFromURL = Val(sProfileURL.Substring(i + 9))
            Else
                i_GetProfileIDFromURL = -1
            End If
        End If
    End Function

    Private Sub cmdRandomSelectionFromColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRandomSelectionFromColumns.Click
        Dim iColumn As Integer

        ' get column number to use as key (using tabs)
        iColumn = Val(InputBox("Which column is the key one for random selection (starting at zero, use 18 for comment data)", "", "18"))

        ofdOpenFile.Title = "Select a text file with tab separated data (e.g., MySpace comments merged file)."

        If ofdOpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            If ofdOpenFile.FileName <> "" Then
                RandomSelectionFromColumns(ofdOpenFile.FileName, iColumn, ofdOpenFile.FileName & ".random selection" & iColumn.ToString & ".txt")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one line per run of equal key values, chosen at random within the run. Runs are found
    ''' only among adjacent lines, so the input must be sorted on the key column. An unsorted file
    ''' yields one output line per run, not per key.
    ''' </summary>
    Private Sub RandomSelectionFromColumns(ByRef sInputFile As String, ByVal iColumn As Integer, ByRef sOutputFile As String)
        Dim objFileIn As System.IO.StreamReader
        Dim objFileOut As System.IO.StreamWriter
        ' Slots 1 to 10000 are used, so a run may hold at most 10000 lines.
        Dim arrCommentDataSameProfileID(10000) As String
        Dim iArrPos As Integer
        Dim iRandomEntry As Integer
        Dim sKeyValue As String
        Dim arrDataLine() As String
        Dim sInputLine As String

        ' open file
        objFileIn = New System.IO.StreamReader(sInputFile)
        objFileOut = New System.IO.StreamWriter(sOutputFile)
        ' Seeds from the system timer so each run picks differently.
        Randomize()
        sInputLine = objFileIn.ReadLine
        Do Until sInputLine Is Nothing
            ' collect lines while the key value is repeated
            ' or when the key value has changed draw a random sample from the collected lines

            ' process a file line
            If sInputLine <> "" Then
                ' get key value and see if same as current one
                arrDataLine = Split(sInputLine, vbTab)
                ' Empty lines and lines too short to have the key column are skipped, and they do
                ' not break a run.
                If arrDataLine.GetUpperBound(0) >= iColumn Then
                    If iArrPos = 0 Then
                        ' first line seen at all for first set of comments
                        iArrPos = iArrPos + 1
                        arrCommentDataSameProfileID(iArrPos) = sInputLine
                        sKeyValue = arrDataLine(iColumn)
                    Else
                        If sKeyValue = arrDataLine(iColumn) Then
                            ' more data for this same key - add it to the array
                            iArrPos = iArrPos + 1
                            arrCommentDataSameProfileID(iArrPos) = sInputLine
                        Else
                            ' this line is for new data so change of keys occured - we have a set of elements to export
                            If iArrPos = 1 Then
                                ' only a single value at this position
                                objFileOut.WriteLine(arrCommentDataSameProfileID(1))
                            Else
                                ' Rnd is in [0, 1), so this gives 1 to iArrPos. With iArrPos = 3
                                ' and Rnd = 0.9, Int(2.7) = 2 and entry 3 is chosen.
                                iRandomEntry = 1 + Int(Rnd() * iArrPos)
                                objFileOut.WriteLine(arrCommentDataSameProfileID(iRandomEntry))
                            End If
                            iArrPos = 1
                            sKeyValue = arrDataLine(iColumn)
                            arrCommentDataSameProfileID(iArrPos) = sInputLine
                        End If
                    End If
                End If
            End If

            ' read next line of comments file - loop to process again
            sInputLine = objFileIn.ReadLine
        Loop

        objFileIn.Close()
        ' The loop writes a run only when the key changes, so the final run is written here.
        If iArrPos >= 0 Then
            If iArrPos = 1 Then
                objFileOut.WriteLine(arrCommentDataSameProfileID(1))
            Else
                iRandomEntry = 1 + Int(Rnd() * iArrPos)
                objFileOut.WriteLine(arrCommentDataSameProfileID(iRandomEntry))
            End If
        End If
        objFileOut.Close()
    End Sub

    Private Sub cmdSentimentAnnotateText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSentimentAnnotateText.Click
        Dim sComments As String
        Dim sNegativeText() As String
        Dim sPositiveText() As String

        ofdOpenFile.Title = "Select comments file to annotate for sentiment - must be in tab separated form."
        If ofdOpenFile.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            If ofdOpenFile.FileName <> "" Then
                sComments = ofdOpenFile.FileName
                sPositiveText = Split(LCase(Join(txtPositiveSentimentWords.Lines, vbCrLf)), vbCrLf)
                sNegativeText = Split(LCase(Join(txtNegativeSentimentWords.Lines, vbCrLf)), vbCrLf)

                Me.Cursor = Windows.Forms.Cursors.WaitCursor
                ' Form columns are 1-based and are converted to 0-based here: the defaults 6 and 7
                ' become indexes 5 and 6.
                SentimentAnnotateText(sComments, sNegativeText, sPositiveText, Val(txtTextCol.Text) - 1, Val(txtSentimentCol.Text) - 1, Me.chkIgnoreFirstLine.Checked, Me.chkOverrideExistingSentiment.Checked)
                Me.Cursor = Windows.Forms.Cursors.Default
            End If
        End If
    End Sub

    Private Sub SentimentAnnotateText(ByRef sSourceTabSeparatedFile As String, ByRef sNegativeText() As String, ByRef sPositiveText() As String, ByVal iTextCol As Integer, ByVal iSentimentCol As Integer, ByRef bIgnoreFirstLine As Boolean, ByRef bOverrideExistingSentiment As Boolean)
        Dim objSrcFile As System.IO.StreamReader
        Dim objTargFile As System.IO.StreamWriter
        Dim sCommentDataElements() As String
        Dim iNegTotal As Integer
        Dim iPosTotal As Integer
        Dim iNegFound As Integer
        Dim iPosFound As Integer
        Dim iTotal As Integer ' line total in file
        Dim i As Integer
        Dim iPtr As Integer
        Dim iSentiment As Integer
        Dim bFound As Boolean
        Dim sNewLine As String
        Dim sLine As String

        ' back up the source file
        If Not b_MoveFileToBackup(sSourceTabSeparatedFile, sSourceTabSeparatedFile & ".bak") Then
            ' problem with backing up so do not process
            Exit Sub
        End If

        ' open source (backup using same name with addition) file and target file
        Try
            ' The source now exists only as .bak, so the original name is written afresh while
            ' reading from the backup.
            objSrcFile = New System.IO.StreamReader(sSourceTabSeparatedFile & ".bak")
            objTargFile = New System.IO.StreamWriter(sSourceTabSeparatedFile)
        Catch ex As Exception
            MsgBox("Error opening files! Giving up." & vbCrLf & ex.Message)
            Exit Sub
        End Try


        ' With this option off, the first line is processed as data.
        If bIgnoreFirstLine Then
            ' drop the first line but output with "Sentiment" column heading
            sLine = objSrcFile.ReadLine
            If sLine IsNot Nothing Then
                ' if there is a first line
                sCommentDataElements = Split(sLine, vbTab)
                ' if the sentiment column is beyond the last column add a "Sentiment" entry, otherwise print unchanged
                If UBound(sCommentDataElements) < iSentimentCol Then
                    ' The heading gains a column only when the sentiment column does not yet
                    ' exist, matching the value appended on data lines.
                    objTargFile.WriteLine(sLine & vbTab & "Sentiment")
                Else
                    objTargFile.WriteLine(sLine)
                End If
            End If
        End If

        ' ignore empty entries at the end of the word lists
        iPosTotal = UBound(sPositiveText)
        iNegTotal = UBound(sNegativeText)
        ' After these loops each total is the index of the last non-empty term, or -1 when every
        ' entry is empty, in which case the match loops do not run. Trailing empty terms must not
        ' reach matching: IndexOf("") returns 0 and would match every line.
        For iPosTotal = UBound(sPositiveText) To 0 Step -1
            If sPositiveText(iPosTotal) <> "" Then Exit For
        Next
        If (iPosTotal = 0) AndAlso (sPositiveText(0) = "") Then iPosTotal = -1
        For iNegTotal = UBound(sNegativeText) To 0 Step -1
            If sNegativeText(iNegTotal) <> "" Then Exit For
        Next
        If (iNegTotal = 0) AndAlso (sNegativeText(0) = "") Then iNegTotal = -1

        sLine = objSrcFile.ReadLine
        Do Until sLine Is Nothing
            sCommentDataElements = Split(sLine, vbTab)
            iTotal = iTotal + 1
            ' Val turns a non-numeric value into 0, which counts as not yet annotated.
            If UBound(sCommentDataElements) >= iSentimentCol Then
                ' there is a sentiment annotation here
                iSentiment = Val(sCommentDataElements(iSentimentCol))
            Else
                ' there is not a sentiment annotation here as array not big enough to have this column
                iSentiment = 0
            End If
            ' Lines without the text column are not written to the rewritten file, so they remain
            ' only in the .bak copy. They are still counted in iTotal.
            If UBound(sCommentDataElements) >= iTextCol Then
                ' A non-zero existing value is kept when overriding is off. With overriding on, a
                ' line that matches no term keeps its existing value, since iSentiment is not
                ' reset to 0 first.
                If (bOverrideExistingSentiment = False) AndAlso iSentiment <> 0 Then
                    ' dont override existing sentiments, and this line has one already so do not process it
                Else
                    '    do not override existing sentiment but there is none, or
                    '    override sentiment regardless of existing sentiment
                    ' now ready to do sentiment processing on a line

                    ' do negative matches first
                    bFound = False
                    For iPtr = 0 To iNegTotal
                        ' This is a case-sensitive substring test. Only the word lists were
                        ' lowercased, so the text is searched as it stands, and "bad" also matches
                        ' inside "badge".
                        If sCommentDataElements(iTextCol).IndexOf(sNegativeText(iPtr)) >= 0 Then
                            iSentiment = -1
                            bFound = True
                            iNegFound = iNegFound + 1
                            Exit For
                        End If
                    Next iPtr
                    ' if no negative match do positive matching, so negative wins when both match
                    If bFound = False Then
                        For iPtr = 0 To iPosTotal
                            If sCommentDataElements(iTextCol).IndexOf(sPositiveText(iPtr)) >= 0 Then
                                iSentiment = 1
                                iPosFound = iPosFound + 1
                                Exit For
                            End If
                        Next iPtr
                    End If

                End If

                ' When the sentiment column lies past the last column, the value is appended as a
                ' new final column. Otherwise the line is rebuilt with the value replacing that
                ' column in place.
                If UBound(sCommentDataElements) < iSentimentCol Then
                    objTargFile.WriteLine(sLine & vbTab & iSentiment.ToString)
                Else
                    sNewLine = ""
                    For i = 0 To UBound(sCommentDataElements)
                        If i <> iSentimentCol Then
                            sNewLine = sNewLine & sCommentDataElements(i) & vbTab
                        Else
                            sNewLine = sNewLine & iSentiment.ToString & vbTab
                        End If
                    Next
                    ' Drops the tab added after the last column.
                    objTargFile.WriteLine(sNewLine.Substring(0, sNewLine.Length - 1))
                End If
            End If

            sLine = objSrcFile.ReadLine
        Loop

        objSrcFile.Close()
        objTargFile.Close()
        MsgBox("Finished: found " & iPosFound.ToString & " positive and " & iNegFound.ToString & " negative out of " & iTotal.ToString)
    End Sub

    ''' <summary>
    ''' Moves, not copies, the source to sTargetFile. Returns False after a message if an existing
    ''' backup cannot be deleted or the move fails. Answering No or Cancel keeps the old backup;
    ''' File.Move then fails because the destination exists, so processing stops.
    ''' </summary>
    Public Function b_MoveFileToBackup(ByRef sSourceFile As String, ByVal sTargetFile As String) As Boolean
        If IO.File.Exists(sTargetFile) Then
            If MsgBox("Backup file already exists! Delete existing backup file?" & vbCrLf & sTargetFile, MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                Try
                    IO.File.Delete(sTargetFile)
                Catch ex As Exception
                    MsgBox("Error deleting backup file! Giving up." & vbCrLf & ex.Message)
                    b_MoveFileToBackup = False
                    Exit Function
                End Try
            End If
        End If

        Try
            IO.File.Move(sSourceFile, sTargetFile)
        Catch ex As Exception
            MsgBox("Error making backup file! Giving up." & vbCrLf & ex.Message)
            b_MoveFileToBackup = False
            Exit Function
        End Try

        b_MoveFileToBackup = True
    End Function


End Class
