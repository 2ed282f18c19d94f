Option Explicit On 'Force declaration of variables


Module modQueryDatabase

    ''' <summary>
    ''' URL index files and word index files each hold 100 pages, numbered by local page ID \ 100.
    ''' For example, local page 345 is in file number 3.
    ''' </summary>
    Public Const SAVE_PAGE_SIZE As Short = 100 'Pages per file
    Public Const SITE_PAGE_ID_OFFSET As Integer = 2000000

    Public igMatchingPageList() As Integer 'List of pages containing ... - starting index 1
    Public igMatchingPageListEnd As Integer
    Public igMatchingSecondPageList() As Integer
    Public igMatchingSecondPageListEnd As Integer
    ''' <summary>
    ''' Sites are numbered from 1, so at most 200 sites fit. Offsets must be ascending for
    ''' i_GetSiteIDOfPage.
    ''' </summary>
    Public igSiteOffset(200) As Integer
    Public igTotalSites As Integer

    Public sgRootSitesPath As String
    Private mv_sPreviousSearchFolder As String


    Public Function i_FindWordIDInVocabulary(ByRef sWord As String) As Integer

        ' With stop words on, a word in the stop list yields 0 without a vocabulary search. Both
        ' lists are searched from index 1 to their totals.
        If bgUseStopWords Then
            If i_FindStringPositionInSortedArray(sWord, sgStopWords, 1, igTotalStopWords) = 0 Then
                i_FindWordIDInVocabulary = i_FindStringPositionInSortedArray(sWord, sgVocabulary, 1, igVocabularyTotal)
            Else
                i_FindWordIDInVocabulary = 0
            End If
        Else
            i_FindWordIDInVocabulary = i_FindStringPositionInSortedArray(sWord, sgVocabulary, 1, igVocabularyTotal)
        End If

    End Function

    ''' <summary>
    ''' The folder path must end with a separator, since the file name is appended directly. Each
    ''' line is "name&lt;TAB&gt;offset". Lines without a tab are skipped, and sites get numbers 1,
    ''' 2, ... in file order. Val turns a non-numeric offset into 0.
    ''' </summary>
    Public Sub LoadSiteNamesCyclist(ByRef sSystemFolderName As String)

        'cyclist version: loads site names and page ID offsets
        Dim sReader As System.IO.StreamReader
        Dim sLine As String
        Dim ipos As Integer

        igTotalSites = 0
        sReader = New System.IO.StreamReader(sSystemFolderName & "site list.txt")


        sLine = sReader.ReadLine
        Do While Not sLine Is Nothing
            ipos = InStr(sLine, vbTab)
            If ipos > 0 Then
                igTotalSites = igTotalSites + 1
                sgSiteName(igTotalSites) = Left(sLine, ipos - 1) 'only do site names because data now largely stored in fixed sizedirs
                igSiteOffset(igTotalSites) = CInt(Val(Mid(sLine, ipos + 1)))
            End If
            sLine = sReader.ReadLine
        Loop
        sReader.Close()

    End Sub

    Public Sub InitialiseSearchEngine(ByRef sFolder As String)

        ' A repeat call with the same folder does nothing. The folder is recorded before the stop
        ' words and vocabulary load, so a later failure in this call is not retried for that
        ' folder.
        If sFolder = mv_sPreviousSearchFolder Then
            Exit Sub
        End If

        Dim sLine As String
        Dim sReader As System.IO.StreamReader
        Dim sFileName As String

        'CHECK FOR EXISTENCE OF SETTINGS FILE:
        If System.IO.File.Exists(sFolder & "System Files\indexing settings.txt") Then

            'if exists, read in line from file, and set system variables accordingly:
            sReader = New System.IO.StreamReader(sFolder & "System Files\indexing settings.txt")
            sLine = sReader.ReadLine

            If sLine Is Nothing Then
                sLine = ""
            End If
            sReader.Close()

            ' Only the first line of the settings file is read. Each keyword counts only when
            ' followed by a space.
            If InStr(sLine, "BasicStemming ") > 0 Then
                bgBasicStemmingNoPlurals = True
            Else : bgBasicStemmingNoPlurals = False
            End If

            If InStr(sLine, "PorterStemming ") > 0 Then
                bgPorterWordStemming = True
            Else : bgPorterWordStemming = False
            End If

            If InStr(sLine, "UseStopWords ") > 0 Then
                bgUseStopWords = True
            Else : bgUseStopWords = False
            End If

        Else

            'if settings file does not exist, report to user and use default settings:
            MsgBox("Settings for search not found! Using default settings (basic word stemming & Stopwords)")
            bgBasicStemmingNoPlurals = True
            bgPorterWordStemming = False
            bgUseStopWords = True

        End If

        'LOAD SITE NAMES AND FOLDER SIZES
        sgRootSitesPath = sFolder
        mv_sPreviousSearchFolder = sFolder

        'CHECK WHETHER STOPWORD FILE EXISTS:
        If System.IO.File.Exists(sFolder & "System Files\stopwords.txt") Then
            sFileName = sFolder & "System Files\stopwords.txt"
            LoadStopWords(sFileName)
        End If

        'CHECK VOCABULARY EXISTS
        If System.IO.File.Exists(sFolder & "System Files\vocabulary.txt") Then
            sFileName = sFolder & "System Files\vocabulary.txt"
            LoadVocabularyNotAZ(sFileName)
        Else
            MsgBox("Error: can't find the vocabulary in " & sFolder & "System Files\vocabulary.txt")
            End
        End If

        sFileName = sFolder & "System Files\"
        LoadSiteNamesCyclist(sFileName)


    End Sub


    Public Function s_GetURLOfPageOLDSLOW(ByVal iPageID As Integer) As String
        'This finds the URL of a given page ID

        Dim iSiteID, i As Integer
        Dim sReader As System.IO.StreamReader
        Dim sLine As String

        iSiteID = i_GetSiteIDOfPage(iPageID)
        iPageID = iPageID - igSiteOffset(iSiteID)

        'FIND URL:
        sReader = New System.IO.StreamReader(sgRootSitesPath & sgSiteName(iSiteID) & "\index.txt")

        sLine = sReader.ReadLine
        Do While Not sLine Is Nothing

            If i = iPageID Then
                sReader.Close()
                Return Mid(sLine, InStr(sLine, vbTab) + 1)

            Else
                i = i + 1
                sLine = sReader.ReadLine
            End If

        Loop
        sReader.Close()
        Return ""

    End Function

    Public Function s_GetURLOfPage(ByVal iURLID As Integer) As String
        'analagous to above but for new comprehensive index systems..
        'This finds the URL of a given page ID

        Dim iSiteID As Integer
        Dim sLine As String
        Dim sReader As System.IO.StreamReader
        Dim iPos As Integer

        'GET SITE OF URL:
        iSiteID = i_GetSiteIDOfPage(iURLID)
        iURLID = iURLID - igSiteOffset(iSiteID)

        'FIND URL:
        sReader = New System.IO.StreamReader(sgRootSitesPath & sgSiteName(iSiteID) & "\urls\index" & Format(iURLID \ SAVE_PAGE_SIZE, "") & ".txt")

        sLine = sReader.ReadLine
        Do While Not sLine Is Nothing

            'Get URL number of line:
            iPos = InStr(sLine, vbTab)
            If iPos > 0 Then
                ' Val reads the leading number and stops at the tab, so the line's page number is
                ' compared with the local ID.
                If Val(sLine) = iURLID Then 'If match then find its URL string


                    sReader.Close()
                    Return Mid(sLine, iPos + 1)


                End If
            End If
            sLine = sReader.ReadLine
        Loop
        sReader.Close()

        Return ""

    End Function

    ''' <summary>
    ''' The path is built whether or not the file exists.
    ''' </summary>
    Public Function s_GetFilePathOfPage(ByVal iPageID As Integer) As String
        'This finds the. HTM file of a given page ID
        'File look-up is based on fixed-size directories
        Dim iSiteID As Integer
        Dim iDir1, iDir2, iDir3, iFileName As Integer

        iSiteID = i_GetSiteIDOfPage(iPageID)
        iPageID = iPageID - igSiteOffset(iSiteID)

        'FIND HTM FILE IF IT EXISTS..

        'NEW SYSTEM USING DIRECTORIES OF SIZE '1000000", "10000", "100"
        iDir1 = CInt(Int(iPageID / 1000000))
        iDir2 = CInt(Int((iPageID Mod 1000000) / 10000))
        iDir3 = CInt(Int((iPageID Mod 10000) / 100))
        'DIRECTORIES ARE 0000 TO 0099
        iFileName = iPageID Mod 100

        Return sgRootSitesPath & sgSiteName(iSiteID) & "\" & Format(iDir1, "") & "\" & Format(iDir2, "") & "\" & Format(iDir3, "") & "\" & Format(iFileName, "") & ".htm"

    End Function

    ''' <summary>
    ''' Site i owns IDs from igSiteOffset(i) up to the next site's offset minus 1. IDs below
    ''' igSiteOffset(2) map to site 1. With no sites loaded the result is 0.
    ''' </summary>
    Public Function i_GetSiteIDOfPage(ByRef iPageID As Integer) As Integer
        'Find site of page
        Dim i As Integer
        For i = 2 To igTotalSites
            If iPageID < igSiteOffset(i) Then
                Return i - 1
            End If
        Next
        'if not matched, then is sgSiteName(igTotalSites)
        Return igTotalSites

    End Function

    ''' <summary>
    ''' Returns up to three words before the first occurrence of iWordID, the word itself, and at
    ''' most eight words after it. An iWordID of -1 matches the first word of the page. Each .bin
    ''' file holds records of page ID, word count, then that many word IDs, all 4-byte Integers.
    ''' </summary>
    Public Function s_GetPhraseFromPageContainingWord(ByVal iPageID As Integer, ByRef iWordID As Integer) As String
        'Extracts window of words from page containing given word

        Dim iFileNumber As Integer
        Dim iNextWord, iPrevWordPos, iPrevPrevWordPos As Integer
        Dim iPrevPrevPrevWordPos As Integer
        Dim iTempPageID As Integer
        Dim iPageWordCount, iTempWordID, i As Integer
        Dim sReturnString As String
        Dim iSiteID As Integer
        Dim sSiteName As String

        iFileNumber = FreeFile()
        iSiteID = i_GetSiteIDOfPage(iPageID)
        sSiteName = sgSiteName(iSiteID)
        iPageID = iPageID - igSiteOffset(iSiteID)

        FileOpen(iFileNumber, sgRootSitesPath & sSiteName & "\index\wordindex" & Format(iPageID \ SAVE_PAGE_SIZE, "") & ".bin", OpenMode.Binary, OpenAccess.Read)
        Do Until EOF(iFileNumber)

            'Read in page and check is current page to test for
            FileGet(iFileNumber, iTempPageID)
            FileGet(iFileNumber, iPageWordCount)

            'if within page then get words:
            If iTempPageID = iPageID Then
                For i = 1 To iPageWordCount

                    FileGet(iFileNumber, iTempWordID)
                    'if previous words have been recorded, and the search word is the current one (or has been superceded
                    'by an infegasm), then begin phrase building:
                    If iTempWordID = iWordID Or iWordID = -1 Then

                        If iPrevPrevPrevWordPos > 0 Then
                            sReturnString = sgVocabulary(iPrevPrevPrevWordPos) & " " & sgVocabulary(iPrevPrevWordPos) & " " & sgVocabulary(iPrevWordPos) & " " & sgVocabulary(iTempWordID)
                        ElseIf iPrevPrevWordPos > 0 Then
                            sReturnString = sgVocabulary(iPrevPrevWordPos) & " " & sgVocabulary(iPrevWordPos) & " " & sgVocabulary(iTempWordID)
                        ElseIf iPrevWordPos > 0 Then
                            sReturnString = sgVocabulary(iPrevWordPos) & " " & sgVocabulary(iTempWordID)
                        Else
                            sReturnString = sgVocabulary(iTempWordID)
                        End If

                        For iNextWord = 2 To 9
                            If EOF(iFileNumber) = False And i + iNextWord - 1 <= iPageWordCount Then
                                FileGet(iFileNumber, iTempWordID)
                                sReturnString = sReturnString & " " & sgVocabulary(iTempWordID)
                            End If
                        Next

                        'tidy up file
                        FileClose(iFileNumber)
                        s_GetPhraseFromPageContainingWord = sReturnString
                        FileClose(iFileNumber)
                        Exit Function

                        'Otherwise, increment word number through page:
                    Else
                        iPrevPrevPrevWordPos = iPrevPrevWordPos
                        iPrevPrevWordPos = iPrevWordPos
                        iPrevWordPos = iTempWordID
                    End If

                Next i

                'if page does not cvontain, inc...
            Else
                ' The word IDs of other pages must still be read to reach the next record header.
                For i = 1 To iPageWordCount
                    'Read in useless word id:
                    FileGet(iFileNumber, iTempWordID)
                Next
            End If
        Loop

        'tidy up file
        FileClose(iFileNumber)
        'if got here, then throw an "Indexing error"
        If iWordID = -1 Then
            Return "EMPTY PAGE(?) - NO INDEXED WORDS"
        Else
            Return "INDEXING ERROR! WORD NOT FOUND IN PAGE."
        End If

    End Function

    ''' <summary>
    ''' Returns the first iMaxWordCount words of the page, each followed by a space. Reading stops
    ''' once the page is found, so a truncated word list never disturbs the file position.
    ''' </summary>
    Public Function s_GetWordsFromPage(ByVal iPageID As Integer, ByRef iMaxWordCount As Integer) As String
        'Function, opposites of a above - just extracts a page of words at page index
        'Used for OLD VERSION of forwards indexing compatibility only (otherwise use .fwd files)

        Dim iFileNumber As Integer
        Dim iTempPageID As Integer
        Dim iPageWordCount As Integer
        Dim iTempWordID As Integer
        Dim i As Integer
        Dim sReturnString As String
        Dim iSiteID As Integer
        Dim sSiteName As String

        'NOTE: 4 ARG VERSION TAKING OPTIONAL 'MAX NUM WORDS' DEPRECIATED
        '(not used as assumes reference to currently loaded index.. i.e., one site only)

        'GET SITE OF PAGE AND RELEVANT FILENAMES, ETC
        iFileNumber = FreeFile()
        iSiteID = i_GetSiteIDOfPage(iPageID)
        sSiteName = sgSiteName(iSiteID)
        iPageID = iPageID - igSiteOffset(iSiteID)


        FileOpen(iFileNumber, sgRootSitesPath & sSiteName & "\index\wordindex" & Format(iPageID \ SAVE_PAGE_SIZE, "") & ".bin", OpenMode.Binary, OpenAccess.Read)
        Do Until EOF(iFileNumber)

            'Read in page and check is current page to test for
            FileGet(iFileNumber, iTempPageID)
            FileGet(iFileNumber, iPageWordCount)

            'if within page then get words:
            If iTempPageID = iPageID Then

                If iPageWordCount > iMaxWordCount Then
                    iPageWordCount = iMaxWordCount
                End If

                For i = 1 To iPageWordCount
                    FileGet(iFileNumber, iTempWordID)
                    sReturnString = sReturnString & sgVocabulary(iTempWordID) & " "
                Next
                s_GetWordsFromPage = sReturnString
                'tidy up file
                FileClose(iFileNumber)
                Exit Function
            Else
                For i = 1 To iPageWordCount
                    'Read in useless word id:
                    FileGet(iFileNumber, iTempWordID)
                Next
            End If
        Loop

        'tidy up file
        FileClose(iFileNumber)

        'if got here, then throw an "Indexing error"
        s_GetWordsFromPage = "FORWARDS INDEXING ERROR! PAGE WORD LIST NOT FOUND!"


    End Function

    ''' <summary>
    ''' Uses elements 0 to the End index inclusive. The second array is sorted in place, so the
    ''' caller sees it reordered. Duplicates in the first array are kept. Example: first {5,3,9},
    ''' second {9,5} -&gt; {5,MaxValue,9} -&gt; sorted {5,9,MaxValue}, End becomes 1.
    ''' </summary>
    Public Sub SetIntersection(ByRef iFirstArray() As Integer, ByRef iFirstArrayEnd As Integer, _
                                ByRef iSecondArray() As Integer, ByRef iSecondArrayEnd As Integer)
        'Removes from first array any elements not in second.. i.e., forms the intersection of the 2 arrays in the First array
        'Note: deletion of elements results in filling blank with an "interfagasm"
        'Difference between this and CommonElementsOfTwoSortedArrays - this does not copy interfagasms between arrays - i.e., the result is returned in the first array

        Dim iTempNumber, i As Integer

        'b) SORT SECOND ARRAY
        Sort.QuickSortNumbers(iSecondArray, 0, iSecondArrayEnd)

        'c) SEARCH FOR _NON-MATCHES_ IN SECOND ARRAY
        For i = 0 To iFirstArrayEnd

            iTempNumber = iFirstArray(i)
            'if there is no match
            If i_FindNumberPositionInSortedArray(iTempNumber, iSecondArray, 0, iSecondArrayEnd) = -1 Then
                'then turf number
                iFirstArray(i) = Integer.MaxValue
            End If
        Next

        'remove interfagasms
        Sort.QuickSortNumbers(iFirstArray, 0, iFirstArrayEnd)
        ' After the ascending sort, all marked Integer.MaxValue entries sit at the end. The last
        ' unmarked entry becomes the new End.
        For i = iFirstArrayEnd To 0 Step -1
            If iFirstArray(i) <> Integer.MaxValue Then
                iFirstArrayEnd = i
                Exit Sub
            End If
        Next

    End Sub

End Module
