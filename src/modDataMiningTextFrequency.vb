Imports System.IO

Module modDataMiningTextFrequency
    Public Const CHECK_ALL_PAGES As Short = 0
    Public Const CHECK_PAGE_ID_RANGE As Short = 1
    Public Const CHECK_PAGE_URL_LIST As Short = 2


    Private sgURLInSiteByID() As String
    Private igURLInSiteLastID As Int32 ' id of last item in sgURLInSiteByID array

    Private Sub LoadURLsInSiteIntoArrays(ByRef iSite As Int32)
        Dim iThisLine As Int32
        Dim sThisLine As String
        Dim iChunkSize As Int32

        iChunkSize = 50000
        ' dimension starting array of certain size, increase size of array (in chunk size depending on how arbitraily I guess the size was)
        ' when get to it
        ReDim sgURLInSiteByID(iChunkSize)
        igURLInSiteLastID = -1
        FileOpen(1, sgProjectDirectory & sgSiteName(iSite) & "\index1.txt", OpenMode.Input)
        While Not EOF(1)
            sThisLine = LineInput(1)
            If sThisLine <> "" Then
                iThisLine = InStr(sThisLine, vbTab)
                 If iThisLine > 0 Then
                    ' ReDim(n) gives n+1 slots, so the array grows when a page ID is past its end.
                    ' It doubles each time, so page ID 50001 takes the upper bound to 100000.
                    If Val(sThisLine) > iChunkSize Then
                        iChunkSize = iChunkSize * 2
                        ReDim Preserve sgURLInSiteByID(iChunkSize)
                    End If
                    ' Lines with no tab get no ID; the URL is stored under the page ID that starts
                    ' the line, so pages left out of index1.txt leave gaps.
                    igURLInSiteLastID = Val(sThisLine)
                    sgURLInSiteByID(igURLInSiteLastID) = Mid$(sThisLine, iThisLine + 1)
                 End If
            End If
        End While
        FileClose(1)
    End Sub

    Public Sub MakeWordFrequencyList(ByRef iOnlyCheckForWordsInSegment As Int32, ByRef sSegmentStart As String, ByRef sSegmentEnd As String, ByRef iCheckPageRange As Int32, ByRef iStartID As Int32, ByRef iEndID As Int32, ByRef iWordIDList() As Int32, ByRef iWordListLastID As Int32, ByRef sURLorIDListFile As String, ByRef iUseExistingIndex As Int32, ByRef bPorterStemming As Boolean, ByRef bBasicStemming As Boolean, ByRef sResultsFile As String)

        ' everything treated as numeric ID rather than urls

        'Open output file.
        Dim iOutputResultsFileID As Int32
        Dim bSetTempVocabularyPorterStemming As Boolean
        Dim bSetTempVocabularyBasicStemming As Boolean
        Dim iSite As Int32
        ' This file number must differ from 1, which the per-site reads open and close while this
        ' file stays open.
        iOutputResultsFileID = 123
        FileOpen(iOutputResultsFileID, sResultsFile, OpenMode.Output)
        Try
        'output headings
        Print(iOutputResultsFileID, "ID" & vbTab & "URL" & vbTab & "Words")
        'there should always be at least one word in the lits.
        For iSite = 1 To iWordListLastID
            Print(iOutputResultsFileID, vbTab & sgVocabulary(iWordIDList(iSite)))
        Next

        PrintLine(iOutputResultsFileID)

        If iUseExistingIndex Then
            'Use the index of words created for each site, rather than HTML pages directly
            For iSite = 1 To igTotalSites
                MakeWordFrequencyListForSiteUsingExistingIndex(iCheckPageRange, iStartID, iEndID, iWordIDList, iWordListLastID, sURLorIDListFile, iSite, iOutputResultsFileID)
                'repeat for every site before closing output file
            Next
        Else
            ' parse all of them from scratch
            bSetTempVocabularyBasicStemming = bgBasicStemmingNoPlurals
            ' The stemming globals are saved and set for this run, then restored after every site
            ' is done.
            bSetTempVocabularyPorterStemming = bgPorterWordStemming
            bgBasicStemmingNoPlurals = bBasicStemming
            bgPorterWordStemming = bPorterStemming

            Try
            For iSite = 1 To igTotalSites
                LoadURLsInSiteIntoArrays(iSite)
                MakeWordFrequencyListForSiteParsingHTML(iOnlyCheckForWordsInSegment, sSegmentStart, sSegmentEnd, iCheckPageRange, iStartID, iEndID, iWordIDList, iWordListLastID, sURLorIDListFile, iSite, iOutputResultsFileID)
            Next
            Finally
            bgBasicStemmingNoPlurals = bSetTempVocabularyBasicStemming
            bgPorterWordStemming = bSetTempVocabularyPorterStemming
            End Try

        End If
        Finally
        FileClose(iOutputResultsFileID)
        End Try

    End Sub

    ''' <summary>
    ''' Start and end are ByVal, so setting them for all pages does not carry over to the next site.
    ''' </summary>
    Private Sub MakeWordFrequencyListForSiteUsingExistingIndex(ByRef iCheckPageRange As Int32, ByVal iStartID As Int32, ByVal iEndID As Int32, ByRef iWordIDList() As Int32, ByRef iWordListLastID As Int32, ByRef sURLorIDListFile As String, ByRef iSite As Int32, ByRef iResultsFileID As Int32)
        Dim iLastPageIDinSite As Int32
        Dim sThisLine As String
        Dim sProjectPath As String

        If iCheckPageRange = CHECK_PAGE_URL_LIST Then
            MsgBox("Sorry, CHECK_PAGE_URL_LIST not programmed yet")
        Else
            ' get last page ID
            sProjectPath = sgProjectDirectory & sgSiteName(iSite) & "\"
            FileOpen(1, sProjectPath & "index\last page ID.txt", OpenMode.Input)
            sThisLine = LineInput(1)
            FileClose(1)
            ' Val gives 0 for text that is not a number.
            iLastPageIDinSite = Val(sThisLine)
            If iCheckPageRange = CHECK_ALL_PAGES Then
                iStartID = 0
                iEndID = iLastPageIDinSite
            Else
                ' Only the start is checked, because the scan stops at the last page anyway.
                If iStartID > iLastPageIDinSite Then
                    MsgBox("Can't do anything because start page ID > last page ID in site for " & sgSiteName(iSite))
                    Exit Sub
                End If
            End If
            IdentifyWordsInOneSite(sProjectPath, iStartID, iEndID, iLastPageIDinSite, iWordIDList, iWordListLastID, iSite, iResultsFileID)
        End If

    End Sub

    Private Sub IdentifyWordsInOneSite(ByRef sSiteFolder As String, ByRef iStartID As Int32, ByRef iEndID As Int32, ByRef iLastPageIDinSite As Int32, ByRef iWordIDList() As Int32, ByRef iWordListLastID As Int32, ByRef iSite As Int32, ByRef iResultsFileID As Int32)
        Dim iCurPageID As Int32
        Dim iURLID As Int32
        Dim iWordCountForThisURL As Int32
        Dim iThisWordID As Int32
        Dim iWord As Int32
        Dim iCountForWord() As Int32
        Dim iLoadIndexFileWithPages As Int32
        Dim iIndexFile As Int32

        ReDim iCountForWord(iWordListLastID)

        ' This must come before file 1 is opened below, as it also uses file number 1 and closes
        ' it.
        Call LoadURLsInSiteIntoArrays(iSite)

        iLoadIndexFileWithPages = 0
        ' The loop runs while this flag is 0 and stops once it is set to -1, because Not 0 is -1
        ' (true) and Not -1 is 0.
        Do While Not iLoadIndexFileWithPages
            'look at all the subsequent pages until  reached last page ID or index file does not exist (ie missed last).
            If Not File.Exists(sSiteFolder & "index\wordindex" & Format(iCurPageID \ 100) & ".bin") Then
                ' A missing file ends the scan only once the last page ID is reached. Before that
                ' it is skipped, so with a last ID of 250, a missing wordindex1.bin is passed over
                ' and the scan stops at 300.
                If iCurPageID >= iLastPageIDinSite Then
                    iLoadIndexFileWithPages = -1
                Else
                    iCurPageID = iCurPageID + 100
                End If
            Else
                FileOpen(1, sSiteFolder & "index\wordindex" & Format(iCurPageID \ 100) & ".bin", OpenMode.Binary, OpenAccess.Read)
                While Not EOF(1)
                    'Get the first page ID and the count of the number of words in the URL
                    FileGet(1, iURLID)
                    FileGet(1, iWordCountForThisURL)
                    If iURLID >= iStartID And iURLID <= iEndID Then
                        'If the URLID is required, increase counts for all words found.
                        For iWord = 1 To iWordCountForThisURL
                            FileGet(1, iThisWordID)
                            ' Only the first matching list entry is counted, so a word listed
                            ' twice counts only in its first column.
                            For iIndexFile = 1 To iWordListLastID
                                If iThisWordID = iWordIDList(iIndexFile) Then
                                    iCountForWord(iIndexFile) += 1
                                    Exit For
                                End If
                            Next
                        Next

                        ' A record with page ID 0 and no words gives no row.
                        If iURLID > 0 Or iWordCountForThisURL > 0 Then
                            ' The URL is looked up by the page ID that starts its index1.txt line.
                            Print(iResultsFileID, Format(iURLID) & vbTab & sgURLInSiteByID(iURLID) & vbTab & Format(iWordCountForThisURL))
                            'If there are any words for the page, output them.
                            For iIndexFile = 1 To iWordListLastID
                                Print(iResultsFileID, vbTab & Format(iCountForWord(iIndexFile)))
                                ' reset count for word back to 0.
                                iCountForWord(iIndexFile) = 0
                            Next
                            PrintLine(iResultsFileID)
                        End If
                    Else
                        'page not required, so skip past without checking.
                        For iWord = 1 To iWordCountForThisURL
                            FileGet(1, iThisWordID)
                        Next
                    End If

                End While
                FileClose(1)
                iCurPageID = iCurPageID + 100
            End If
        Loop

    End Sub

  

    Private Sub MakeWordFrequencyListForSiteParsingHTML(ByRef iOnlyCheckForWordsInSegment As Int32, ByRef sSegmentStart As String, ByRef sSegmentEnd As String, ByRef iCheckPageRange As Int32, ByVal iStartID As Int32, ByVal iEndID As Int32, ByRef iWordIDList() As Int32, ByRef iWordListLastID As Int32, ByRef sURLorIDListFile As String, ByRef iSite As Int32, ByRef iResultsFileID As Int32)
        MsgBox("Sorry, [MakeWordFrequencyListForSiteParsingHTML] not programmed yet")
    End Sub
End Module
