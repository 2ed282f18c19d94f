' Builds the on-disk search indexes for a project folder that holds one subfolder per crawled
' site. MakeIndex filters each site's index.txt into index1.txt against the banned list, then
' builds or reloads a shared vocabulary. It writes forward word indexes per site in 100-page files
' and inverts them per site into files grouped by word ID. It then merges every site into System
' Files\invertedindex*.bin, shifting page IDs by site position, and splits index1.txt into urls
' files. The domain model button reads the site list.txt that MakeIndex writes, groups each site's
' pages by host, and counts words per host. Data passes between steps through module-level arrays,
' fixed VB file numbers kept open across calls, and the files themselves, so MakeIndex must run
' before the domain model.
Imports System.IO

Friend Class frmMakeFullSiteIndex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Backing field for DefInstance; the getter builds a new form whenever this is Nothing or the
    ''' previous form has been disposed, so callers always get a usable instance.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmMakeFullSiteIndex
    ''' <summary>
    ''' True only while the getter is running the constructor.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmMakeFullSiteIndex
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmMakeFullSiteIndex()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmMakeFullSiteIndex)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' VB file number for System Files\Domain Names.txt. It stays open across every
    ''' MakeOneSiteDomainModelIndex call, so each site appends its hosts to the same listing.
    ''' </summary>
    Const DOMAIN_LISTING As Short = 232
    Dim igFolderCount As Integer
    Dim igPageCount As Integer
    ''' <summary>
    ''' Holds a MsgBox answer code. When it is 7 (No), IndexWebSiteAgainstVocabulary_Std asks before
    ''' reusing an existing index folder and then sets it to 6 (Yes), so later sites are not asked
    ''' again.
    ''' </summary>
    Dim igOverWriteAllDirectories As Integer
    ''' <summary>
    ''' Read from the text box at the start of MakeIndex; it sizes the per-site word-occurrence
    ''' arrays in InvertPageIndex, so it caps how many (page, word) pairs one site can contribute.
    ''' </summary>
    Dim igMaxTotalWordsInOneSite As Integer
    ' Banned URLs of the site being indexed, without http://, in entries 1 to igBannedArrayCount
    Dim sgBannedArray() As String
    ''' <summary>
    ''' Number of filled entries in sgBannedArray; reset by i_InitialiseBannedArray for each site.
    ''' </summary>
    Dim igBannedArrayCount As Integer

    ''' <summary>
    ''' Builds only the domain model from an already made index. It needs vocabulary.txt and site
    ''' list.txt from an earlier MakeIndex run, because word IDs and site page ranges come from
    ''' them.
    ''' </summary>
    Public Sub cmdMakeDomainModelOnly_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMakeDomainModelOnly.Click
        Dim sResultString As String

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim dtStartTime As Date
        Dim dtEndTime As Date
        dtStartTime = Now

        ' The Integer converts to Boolean, so 0 disables both buttons and -1 re-enables them; this
        ' stops a second run starting while DoEvents lets clicks through.
        EnableAllButtons(0)
        Me.Text = Format(dtStartTime) & ": Loading vocabulary"
        System.Windows.Forms.Application.DoEvents()
        ' Must come before MakeDomainModelIndex, which sizes igVocabularyDomainFrequency from
        ' igVocabularyTotal and indexes it by the word IDs found in the wordindex files.
        LoadVocabularyNotAZ(sgProjectDirectory & "System Files\vocabulary.txt")
        lstProgress.Items.Add("Vocabulary loaded of words: " & Str(igVocabularyTotal) & " (Max=" & Str(7000000) & ")")
        System.Windows.Forms.Application.DoEvents()

        Me.Text = "Starting to make domain model index for " & sgProjectDirectory
        MakeDomainModelIndex(sgProjectDirectory)
        dtEndTime = Now

        sResultString = "Domain model " & sgProjectDirectory & ". From " & Format(dtStartTime, "General Date") & " to " & Format(dtEndTime, "General Date")
        Me.Text = sResultString
        ' log result
        ' file might get deleted while running, so open each time
        FileOpen(1, sgProjectDirectory & "System Files\search engine indexing log.txt", OpenMode.Append)
        PrintLine(1, sResultString)
        FileClose(1)

        EnableAllButtons(-1)

        Beep()
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    Public Sub cmdMakeIndex_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMakeIndex.Click

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim dtStartTime As Date
        Me.Text = Format(Now) & ": Starting to make index for " & sgProjectDirectory

        dtStartTime = Now

        EnableAllButtons(0)

        ' max words in site
        igMaxTotalWordsInOneSite = Val(txtMaxTotalWordsInOneSite.Text)

        ' Everything, including every Yes/No/Cancel prompt and early exit, happens inside
        ' MakeIndex; the timing and log below run even when the user cancelled part way.
        MakeIndex(sgProjectDirectory)

        Dim dtEndTime As Date
        dtEndTime = Now

        Dim sResult As String
        sResult = "Indexed " & sgProjectDirectory & ". From " & Format(dtStartTime, "General Date") & " to " & Format(dtEndTime, "General Date")
        Me.Text = sResult

        ' log result
        ' file might get deleted while running, so open each time
        FileOpen(1, sgProjectDirectory & "System Files\search engine indexing log.txt", OpenMode.Append)
        PrintLine(1, sgProjectDirectory & " " & sResult)
        FileClose(1)

        EnableAllButtons(-1)

        Beep()
        Me.Cursor = System.Windows.Forms.Cursors.Default


    End Sub

    ''' <summary>
    ''' Processes every site named in site list.txt, in file order, with Domain Names.txt open
    ''' throughout, then writes how many domains across all sites contain each vocabulary word.
    ''' </summary>
    Private Sub MakeDomainModelIndex(ByRef sFolder As String)

        ' Zero makes the domain screens load the new Domain Names.txt before they use it.
        igTotalNumberOfDomains = 0

        ' ReDim without Preserve zeroes every count, so a rerun does not add to totals from an
        ' earlier run; entries 0 to igVocabularyTotal exist.
        ReDim igVocabularyDomainFrequency(igVocabularyTotal)
        FileOpen(DOMAIN_LISTING, sFolder & "System Files\Domain Names.txt", OpenMode.Output)

        FileOpen(10, sFolder & "System Files\site list.txt", OpenMode.Input)

        ' Each line is "site folder TAB first page ID", as written near the end of MakeIndex.
        Do While EOF(10) = False
            Dim sSiteFolder As String = LineInput(10)
            ' The text before the TAB is the folder name; for example "siteA<TAB>5000" gives
            ' "siteA" here and 5000 below.
            Dim sSiteFolderName As String = Mid(sSiteFolder, 1, InStr(sSiteFolder, vbTab) - 1)
            Dim iFirstPageID As Integer = Val(Mid(sSiteFolder, InStr(sSiteFolder, vbTab) + 1))
            Text = "Making Domain Model index for " & sSiteFolderName
            System.Windows.Forms.Application.DoEvents()
            MakeOneSiteDomainModelIndex(sFolder & sSiteFolderName & "\", sSiteFolderName, iFirstPageID)
        Loop

        FileClose(10)
        FileClose(DOMAIN_LISTING)
        Text = "Writing total domain counts (nearly finished)"
        System.Windows.Forms.Application.DoEvents()
        ' Binary mode does not shorten an existing file, so the old one is removed to keep no
        ' stale bytes after the new data.
        DeleteIfExists(sFolder & "System Files\Vocabulary Domain Count.bin")
        FileOpen(1, sFolder & "System Files\Vocabulary Domain Count.bin", OpenMode.Binary, OpenAccess.Write)
        Dim iIndex As Integer
        For iIndex = 1 To igVocabularyTotal
            ' Each Integer takes 4 bytes, so the count for word n sits at byte offset (n-1)*4;
            ' index 0 is not written.
            FilePut(1, igVocabularyDomainFrequency(iIndex))
        Next iIndex
        FileClose(1)

    End Sub

    ''' <summary>
    ''' Assigns each distinct host in the site's index1.txt a domain number from 1 up, in first-seen
    ''' order, and records which domain each page belongs to. It writes the host lists and a
    ''' page-to-domain lookup under sFolder\domains&lt;ID&gt;, then scans the site's wordindex files
    ''' once per domain to count its words.
    ''' </summary>
    Private Sub MakeOneSiteDomainModelIndex(ByRef sFolder As String, ByRef sSiteFolderName As String, ByRef iSiteFirstPageID As Integer)
        ' Static, so the overwrite answer survives between sites and between button clicks for the
        ' life of the form: 0 means not yet asked, 6 Yes, 7 No, 2 Cancel.
        Static iOverWriteAllDomains As Integer
        Dim iIndex As Integer
        ' index1.txt -  file listing of pages to index, one per row
        Dim sDomain As String
        Dim sIn As String
        Dim iPageID As Integer
        Dim iPos As Integer
        Dim sInDomain As String
        Dim iSpecifiedDomain As Integer
        ' array of domain names found so far
        Dim asDomainsDictionary(50000) As String

        Dim iDomain As Integer
        ' Indexed directly by page ID, so page IDs above 1000000 cannot be stored; IDs not listed
        ' in index1.txt keep domain 0.
        Dim aiDomainLookupList(1000000) As Integer

        FileOpen(1, sFolder & "index1.txt", OpenMode.Input)
        iDomain = 0
        Do While (EOF(1) = False)
            sIn = LineInput(1)
            ' index1.txt lines are "page ID TAB URL"; Val below reads the leading digits and stops
            ' at the TAB.
            sDomain = Mid(sIn, InStr(sIn, vbTab) + 1)
            iPageID = Val(sIn)
            iPos = InStr(sDomain, "//")
            If iPos > 0 Then
                sInDomain = Mid(sDomain, iPos + 2)
            Else
                MsgBox("URL without // " & sDomain)
            End If
            iPos = InStr(sInDomain, "/")
            If iPos > 0 Then
                sInDomain = Mid(sInDomain, 1, iPos - 1)
            End If
            iPos = InStr(sInDomain, "@")
            If iPos > 0 Then
                sInDomain = Mid(sInDomain, iPos + 1)
            End If
            iPos = InStr(sInDomain, ":")
            If iPos > 0 Then
                sInDomain = Mid(sInDomain, 1, iPos - 1)
            End If


            ' quick dictionary lookup
            'search to see if domain already there, if not add it
            Dim bNewDomain As Integer
            bNewDomain = 0
            ' Linear search of the hosts seen so far, so the cost grows with pages times distinct
            ' hosts.
            For iIndex = 1 To iDomain
                If sInDomain = asDomainsDictionary(iIndex) Then
                    bNewDomain = -1
                    aiDomainLookupList(iPageID) = iIndex
                    Exit For
                End If
            Next iIndex
            If bNewDomain = 0 Then
                iDomain = iDomain + 1
                ' The limit matches the dictionary array size; End stops the whole application at
                ' once.
                If iDomain > 50000 Then
                    MsgBox("System error! Sorry, only 50000 domains can be processed")
                    End ' don't you just love VB 6
                End If
                asDomainsDictionary(iDomain) = sInDomain
                aiDomainLookupList(iPageID) = iDomain
            End If
        Loop

        Dim iTotalPagesIndexed As Integer
        ' The last line's page ID is taken as the highest, which holds while index1.txt is in
        ' ascending page order; it bounds the urlindex output and the wordindex scan.
        iTotalPagesIndexed = iPageID
        FileClose(1)
        ' finished finding domains
        If iDomain = -1 Then
            MsgBox("Error, no domains! " & sFolder)
        End If

        ' The output folder name is "domains" plus the text box value, for example "domains3" when
        ' the box holds 3.
        If Directory.Exists(sFolder & "domains" & txtDomainID.Text) Then
            ' exists
            If iOverWriteAllDomains = 0 Then
                iOverWriteAllDomains = MsgBox("DIRECTORY for domain already exists: " & sFolder & "domains" & txtDomainID.Text & ". Do you wish to overwrite all domains when they exist?" & vbNewLine & "Click YES to overwrite all," & vbNewLine & "NO to ignore all existing domain directories, but process the rest" & vbNewLine & "CANCEL to stop all indexing immediately", MsgBoxStyle.YesNoCancel)
                If iOverWriteAllDomains = 2 Then
                    MsgBox("Exiting program, no more domains will be processed!")
                    End
                End If
            End If
            ' With No, this site is skipped entirely: its hosts are not added to Domain Names.txt
            ' and it adds nothing to igVocabularyDomainFrequency.
            If iOverWriteAllDomains = 7 Then
                ' do not overwrite
                Exit Sub
            Else
                ' do overwrite
            End If
        Else
            ' DOESN'T exist, so create it.
            MkDir(sFolder & "domains" & txtDomainID.Text)
        End If

        ' info.txt gets one TAB-separated line of the low-frequency page settings when that option
        ' is ticked; otherwise it is left empty.
        FileOpen(1, sFolder & "domains" & txtDomainID.Text & "\info.txt", OpenMode.Output)
        If chkIgnorePagesWithManyLowFrequencyWords.Checked = True Then
            PrintLine(1, "IgnorePagesWithManyLowFrequencyWords" & vbTab & chkIgnorePagesWithThisPercentageOfLowFrequencyWords.Text & "%" & vbTab & txtMaxNumberThatQualifiesAsLowFrequency.Text & " NOT ACTUALLY IMPLEMENTED YET!!!")
        End If
        FileClose(1)
        ' Host names go 100 to a file: index0.txt holds domains 1 to 99, index1.txt holds 100 to
        ' 199, and so on, so domain n is in index(n\100).txt at line n Mod 100 (plus one in file
        ' 0).
        FileOpen(1, sFolder & "domains" & txtDomainID.Text & "\index0.txt", OpenMode.Output)
        PrintLine(1, asDomainsDictionary(1))

        ' Domain Names.txt lines are "host TAB site TAB domain number". Numbering restarts at 1
        ' for each site, so only the site and number together identify a domain.
        PrintLine(DOMAIN_LISTING, asDomainsDictionary(1) & vbTab & sSiteFolderName & vbTab & "1")
        For iIndex = 2 To iDomain
            If iIndex Mod 100 = 0 Then
                FileClose(1)
                FileOpen(1, sFolder & "domains" & txtDomainID.Text & "\index" & Format(iIndex / 100, "") & ".txt", OpenMode.Output)
            End If
            PrintLine(1, asDomainsDictionary(iIndex))
            PrintLine(DOMAIN_LISTING, asDomainsDictionary(iIndex) & vbTab & sSiteFolderName & vbTab & Format(iIndex, ""))
        Next iIndex
        FileClose(1)

        On Error Resume Next
        ' Kill with a wildcard raises an error when nothing matches, which is why errors are
        ' ignored just for this call.
        Kill(sFolder & "domains" & txtDomainID.Text & "\urlindex*.bin")
        On Error GoTo 0 ' Reset error handling.

        ' The urlindex files hold one 4-byte domain number per page ID, 100 IDs per file, with
        ' page 0 first in file 0. Page p is at byte (p Mod 100)*4 of urlindex(p\100).bin; page
        ' 257, for example, is at byte 228 of urlindex2.bin.
        FileOpen(1, sFolder & "domains" & txtDomainID.Text & "\urlindex0.bin", OpenMode.Binary, OpenAccess.Write, OpenShare.Default)
        FilePut(1, aiDomainLookupList(0)) ' nothing indexed in index 0 - so has 0 value

        ' Every ID from 1 to the last is written, including IDs absent from index1.txt, which
        ' store 0.
        For iIndex = 1 To iTotalPagesIndexed
            If iIndex Mod 100 = 0 Then
                FileClose(1)
                FileOpen(1, sFolder & "domains" & txtDomainID.Text & "\urlindex" & Format(iIndex / 100, "") & ".bin", OpenMode.Binary, OpenAccess.Write, OpenShare.Default)
            End If
            FilePut(1, aiDomainLookupList(iIndex))
        Next
        FileClose(1)


        If iDomain = 0 Then
            MsgBox("Error, no domains! " & sFolder)
        End If

        ' delete any old domainindex.bin, need to add to file so open in append mode

        On Error Resume Next
        Kill(sFolder & "domains" & txtDomainID.Text & "\domainindex*.bin")
        On Error GoTo 0 ' Reset error handling.

        ' Each domain needs a full pass over all the site's wordindex files, so the cost is
        ' domains times word records.
        For iSpecifiedDomain = 1 To iDomain
            ' read through all, find each domain word
            Dim iPageIDa As Integer
            Dim iWordIndexFile As Integer
            Dim iAlreadyIncludedInDomainADomainWordFlag As Integer
            Dim iThisDomainsPageCount As Integer
            iAlreadyIncludedInDomainADomainWordFlag = 0
            iThisDomainsPageCount = 0
            iWordIndexFile = 0
            Dim iPageCountForDomain As Integer
            Dim iUniqueDomainWordsPerPage() As Integer
            ' Fresh zeroed counts for each domain, indexed by word ID.
            ReDim iUniqueDomainWordsPerPage(igVocabularyTotal)
            ' iWordIndexFile steps through page IDs 100 at a time, and the file used is number
            ' iWordIndexFile\100. Missing files are skipped until the step reaches the last page
            ' ID. For example, with a last ID of 250, files 0, 1 and 2 are checked, and the loop
            ' stops at 300 if wordindex3.bin is absent.
            Do While iAlreadyIncludedInDomainADomainWordFlag <> -1

                If File.Exists(sFolder & "index\wordindex" & Format(iWordIndexFile \ 100, "") & ".bin") = False Then
                    ' this file number doesn't exist in dictionary
                    If iWordIndexFile >= iTotalPagesIndexed Then
                        iAlreadyIncludedInDomainADomainWordFlag = -1
                    End If
                Else


                    FileOpen(1, sFolder & "index\wordindex" & Format(iWordIndexFile \ 100, "") & ".bin", OpenMode.Binary, OpenAccess.Read)
                    Do While EOF(1) = False
                        Dim iWordIDa, jj As Integer
                        Dim iFullListOfWordIDsForThisPageFoundFlag As Integer
                        ' Records are "page ID, count, then that many word IDs", all 4-byte
                        ' Integers; record number -1 reads from the current position.
                        FileGet(1, iPageIDa, -1)
                        FileGet(1, iPageCountForDomain, -1)
                        ' Only word IDs of pages mapped to this domain are counted, but every
                        ' record's words must still be read to stay aligned with the file.
                        If aiDomainLookupList(iPageIDa) = iSpecifiedDomain Then
                            iFullListOfWordIDsForThisPageFoundFlag = -1
                        Else
                            iFullListOfWordIDsForThisPageFoundFlag = 0
                        End If
                        For jj = 1 To iPageCountForDomain
                            FileGet(1, iWordIDa, -1)
                            If iFullListOfWordIDsForThisPageFoundFlag = -1 Then
                                ' This grows once per word entry read for the domain's pages, not
                                ' once per page.
                                iThisDomainsPageCount = iThisDomainsPageCount + 1
                                ' After the scan, entry w holds how many times word w appeared in
                                ' the lists of this domain's pages.
                                iUniqueDomainWordsPerPage(iWordIDa) = iUniqueDomainWordsPerPage(iWordIDa) + 1
                            End If
                        Next
                    Loop
                    FileClose(1)
                End If
                iWordIndexFile = iWordIndexFile + 100
            Loop
            Dim iNumberOfTotalUniquePageIDsWithDomainWord As Integer
            Dim iHighestWordFrequencyInAnyPageForThisDomain As Integer
            iNumberOfTotalUniquePageIDsWithDomainWord = 0
            iHighestWordFrequencyInAnyPageForThisDomain = 0
            Dim iii As Integer
            For iii = 0 To igVocabularyTotal
                If iUniqueDomainWordsPerPage(iii) > 0 Then
                    iNumberOfTotalUniquePageIDsWithDomainWord = iNumberOfTotalUniquePageIDsWithDomainWord + 1
                    ' Shared across all domains and all sites, so each word ends with the number
                    ' of domains whose pages contain it.
                    igVocabularyDomainFrequency(iii) = igVocabularyDomainFrequency(iii) + 1
                    If iUniqueDomainWordsPerPage(iii) > iHighestWordFrequencyInAnyPageForThisDomain Then
                        iHighestWordFrequencyInAnyPageForThisDomain = iUniqueDomainWordsPerPage(iii)
                    End If
                End If
            Next
            ' domainindex<n>.bin holds three Integers (distinct words, word entries, highest
            ' single word count), then (word ID, count) pairs in ascending word ID order; it was
            ' removed above, so Binary writing starts from an empty file.
            FileOpen(1, sFolder & "domains" & txtDomainID.Text & "\domainindex" & Format(iSpecifiedDomain, "") & ".bin", OpenMode.Binary, OpenAccess.Write)
            FilePut(1, iNumberOfTotalUniquePageIDsWithDomainWord)
            FilePut(1, iThisDomainsPageCount)
            FilePut(1, iHighestWordFrequencyInAnyPageForThisDomain)
            For iii = 0 To igVocabularyTotal
                If iUniqueDomainWordsPerPage(iii) > 0 Then
                    FilePut(1, iii)
                    FilePut(1, iUniqueDomainWordsPerPage(iii))
                End If
            Next iii
            FileClose(1)
        Next iSpecifiedDomain
        ' Records how many domains this site produced, which also tells readers how many
        ' domainindex files exist.
        FileOpen(1, sFolder & "domains" & txtDomainID.Text & "\last domain ID.txt", OpenMode.Output)
        PrintLine(1, Format(iDomain))
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Runs the steps in a fixed order, because each reads files written by the one before:
    ''' index1.txt per site, settings and stopwords, vocabulary, forward word indexes, per-site
    ''' inverted indexes, site list, the merged inverted index, and the urls split. Each Cancel
    ''' answer leaves the sub at once, keeping whatever earlier steps wrote.
    ''' </summary>
    Private Sub MakeIndex(ByRef sFolder As String)
        ' file pointers
        Dim i As Integer
        Dim j As Integer
        ' results from files
        Dim iPageID As Integer
        Dim iNumber As Integer
        Dim iCounter As Integer
        Dim iIndex As Integer
        Dim iSpecifiedSite As Integer

        Dim iLastWordID As Integer
        Dim iReadWordID As Integer

        Dim FileName As String

        Dim slstSystemDirectories() As String
        ' Up to 200 site folders; slot 0 of sSiteFolderName is unused.
        Const MakeIndex_MAX_SUBFOLDERS As Short = 200
        Dim sSiteFolderName(MakeIndex_MAX_SUBFOLDERS) As String

        ' clear left list
        lstProgress.Items.Clear()
        ' Each site's position in sSiteFolderName later sets its page ID offset, i *
        ' SITE_PAGE_ID_OFFSET, in site list.txt and the merged index.
        slstSystemDirectories = IO.Directory.GetDirectories(sFolder, "*.*")
        Dim sIn As String
        Dim FileName2 As String
        Dim iSubfolderCount As Integer
        For Each FileName2 In slstSystemDirectories
            ' FileName2 is now the full pathname
            sIn = Mid(FileName2, InStrRev(Replace(FileName2, "/", "\"), "\") + 1)
            ' These names are the project's own working folders, not sites.
            If (sIn = "System Files") = False And (sIn = "link results") = False And (sIn = "text results") = False And (sIn = "info") = False Then

                iSubfolderCount = iSubfolderCount + 1
                If iSubfolderCount > MakeIndex_MAX_SUBFOLDERS Then
                    MsgBox("ERROR too many subfolders, maxiumum is MakeIndex_MAX_SUBFOLDERS=" & Str(MakeIndex_MAX_SUBFOLDERS))
                    Exit Sub
                End If
                ' add the subfolder to the list to use
                sSiteFolderName(iSubfolderCount) = sIn
            End If
        Next
        lstProgress.Items.Add(Format(iSubfolderCount) & " main subfolders found")
        System.Windows.Forms.Application.DoEvents()

        ' check for system folder
        SafeMakeFolder((sFolder & "System Files"))

        ' index1.txt must exist before anything else, since every later step takes its page list
        ' from it rather than from index.txt.
        For i = 1 To iSubfolderCount
            MakeIndex1FromIndex(sFolder & sSiteFolderName(i) & "\", sSiteFolderName(i))
        Next


        ' The options are copied into module-level flags before any page is split into words, so
        ' they apply to both the vocabulary and the indexing pass.
        bgBasicStemmingNoPlurals = chkBasicStemmingNoPlurals.Checked
        bgNoTripleLetters = chkNoTripleLetters.Checked
        bgPorterWordStemming = chkPorterWordStemming.Checked
        bgIgnoreWordsContainingNumbers = chkIgnoreWordsContainingNumbers.Checked
        bgIgnoreEscapedWords = chkIgnoreEscapedWords.Checked
        bgReportWordFrequencyStatisticsForPages = chkReportWordFrequencyStatisticsForPages.Checked

        FileOpen(1, sFolder & "System Files\indexing settings.txt", OpenMode.Output)
        If chkBasicStemmingNoPlurals.Checked = True Then
            Print(1, "BasicStemming ")
        End If
        If chkPorterWordStemming.Checked = True Then
            Print(1, "PorterStemming ")
        End If
        If chkUseStopwords.Checked = True Then
            Print(1, "UseStopWords ")
        End If
        FileClose(1)

        ' read in the stopwords for this section
        If chkUseStopwords.Checked = True Then
            ' Starting at 6 means an existing stopwords file is loaded with no prompt.
            iNumber = 6
            If File.Exists(sFolder & "System Files\stopwords.txt") = False Then
                iNumber = MsgBox("No stopwords file found! Would you like to import one?" & vbNewLine & "Stopwords are common words that you want to be ignored." & vbNewLine & "" & vbNewLine & "    Click Yes to import a stopword list (a text file list of common words that you already have)" & vbNewLine & "    Click No to proceed without a stopword list" & vbNewLine & "    Click Cancel to cancel the making of the index.", MsgBoxStyle.YesNoCancel)
                If iNumber = 2 Then
                    Exit Sub
                ElseIf iNumber = 6 Then
                    ' yes - import a stopword list
                    ofdOpenFile.Title = "Choose a stopword list - a list of common words"
                    ofdOpenFile.Filter = "Text (*.txt)|*.txt"
                    ofdOpenFile.ShowDialog()
                    If ofdOpenFile.FileName <> "" Then
                        FileCopy(ofdOpenFile.FileName, sFolder & "System Files\stopwords.txt")
                    Else
                        iNumber = MsgBox("You did not select a stopwords file! Would you like to index without a stopwords file?", MsgBoxStyle.YesNoCancel)
                        If iNumber = 2 Or iNumber = 7 Then
                            Exit Sub
                        End If
                        ' Set to 7 so the load below is skipped and indexing proceeds without
                        ' stopwords.
                        iNumber = 7
                    End If
                End If
            End If
            If iNumber = 6 Then
                FileName = sFolder & "System Files\stopwords.txt"
                LoadStopWords(FileName)
                lstProgress.Items.Add(Format(igTotalStopWords) & " stopwords loaded")
                System.Windows.Forms.Application.DoEvents()
            End If
        Else
            lstProgress.Items.Add("Stopwords NOT loaded or used")
            System.Windows.Forms.Application.DoEvents()
        End If

        ' vocabulary

        If File.Exists(sFolder & "System Files\vocabulary.txt") Then
            ' 6 rebuilds vocabulary.txt, 7 keeps the existing one, and 2 stops.
            iNumber = MsgBox("A vocabulary.txt file already exists in the System Files folder! Do you want to overwrite it?", MsgBoxStyle.YesNoCancel)
            If iNumber = 2 Then
                Exit Sub
            End If
        Else
            iNumber = 6
        End If

        If iNumber = 6 Then
            Text = "Creating Vocabulary"
            System.Windows.Forms.Application.DoEvents()
            ' make vocabulary
            ' setup a quicker vocabulary for unsorted words
            InitialiseAlphabeticDictionaryArraysAZ()
            ' add each web sites words to the vocabulary
            For i = 1 To iSubfolderCount
                Text = "Extracting words from site: " & sSiteFolderName(i)
                System.Windows.Forms.Application.DoEvents()
                AddWebSiteWordsToVocabularyAZ(sFolder & sSiteFolderName(i) & "\")
            Next
            ' full sort
            FullSortVocabularyByTextFast()
            ' The vocabulary is saved sorted and then reloaded below whether it was rebuilt or
            ' kept, so word IDs always match vocabulary.txt on disk.
            SaveVocabulary(sFolder & "System Files\vocabulary.txt", 0)
            System.Windows.Forms.Application.DoEvents()
            lstProgress.Items.Add("Made vocabulary System Files\vocabulary.txt")
            System.Windows.Forms.Application.DoEvents()
        End If

        Text = "Loading Vocabulary"
        System.Windows.Forms.Application.DoEvents()
        LoadVocabularyNotAZ(sFolder & "System Files\vocabulary.txt")
        lstProgress.Items.Add("Vocabulary loaded of words: " & Str(igVocabularyTotal) & " (Max=" & Str(7000000) & ")")
        System.Windows.Forms.Application.DoEvents()

        If bgReportWordFrequencyStatisticsForPages = True Then
            ' File 111 stays open during the indexing pass and is closed on both paths that
            ' follow.
            FileOpen(111, sFolder & "System Files\TotalWordCountsForPages.txt", OpenMode.Output)
        End If

        ' write the site pagecounts
        If Directory.Exists(sFolder & sSiteFolderName(iSubfolderCount) & "\index") Then
            iNumber = MsgBox("Previous index detected - do you wish to OVERWRITE THE individual site forward index FILES?" & vbNewLine & "Click Yes if the index is only partially complete," & vbNewLine & "No if it is complete but you wish to use the forward indexes already there, and Cancel to abort the whole process.", MsgBoxStyle.YesNoCancel)
            If iNumber = 2 Then
                If bgReportWordFrequencyStatisticsForPages = True Then
                    FileClose(111)
                End If
                Exit Sub
            End If
        Else
            iNumber = 6
        End If
        ' 7 keeps the forward indexes already on disk; 6 rebuilds them for every site.
        If iNumber = 6 Then
            Text = "Indexing pages"
            System.Windows.Forms.Application.DoEvents()
            For i = 1 To iSubfolderCount
                Text = "Indexing: " & sSiteFolderName(i)
                System.Windows.Forms.Application.DoEvents()
                IndexWebSiteAgainstVocabulary_Std(sFolder & sSiteFolderName(i) & "\")
            Next
            lstProgress.Items.Add("Indexed all sites")
            System.Windows.Forms.Application.DoEvents()
        End If

        If bgReportWordFrequencyStatisticsForPages = True Then
            FileClose(111)
        End If

        ' Buffers for one batch of 100 word IDs across all sites; entry k pairs a word ID with a
        ' global page ID, and entries 1 to 4000000 are used.
        Dim iPageWordID(4000000) As Integer
        Dim iPageIDWordID(4000000) As Integer

        ' As above, only the last site's first inverted file is checked.
        If File.Exists(sFolder & sSiteFolderName(iSubfolderCount) & "\index\invertedindex0.bin") = True Then
            iNumber = MsgBox("All sites appear to have been individually reverse indexed - do you wish to OVERWRITE THE individual site REVERSE index files?" & vbNewLine & "Click Yes if the reverse index is only partially complete," & vbNewLine & "No if it is complete and you wish to use the reverse indexes already there, and Cancel to abort the whole process.", MsgBoxStyle.YesNoCancel)
            If iNumber = 2 Then
                Exit Sub
            End If
        Else
            iNumber = 6
        End If

        If iNumber = 6 Then
            For i = 1 To iSubfolderCount
                Text = "Reverse indexing site " & sSiteFolderName(i)
                System.Windows.Forms.Application.DoEvents()
                ' The 0 keeps InvertPageIndex's static arrays for the next site; the call with 1
                ' afterwards releases them.
                InvertPageIndex(sFolder & sSiteFolderName(i) & "\", 0)
            Next
            InvertPageIndex("", 1)
            lstProgress.Items.Add("Reverse indexed all sites")
            System.Windows.Forms.Application.DoEvents()
        End If

        ' Always rewritten, even when earlier steps were skipped; the domain model reads it to
        ' find sites and their first page IDs.
        FileOpen(1, sFolder & "System Files\site list.txt", OpenMode.Output)

        For i = 1 To iSubfolderCount
            PrintLine(1, sSiteFolderName(i) & vbTab & Format(i * SITE_PAGE_ID_OFFSET))
        Next
        FileClose(1)

        ' reverse index into one file
        Text = "Reverse indexing all sites for meta reverse index"
        System.Windows.Forms.Application.DoEvents()
        On Error Resume Next
        ' Old merged files are removed because a batch with no words writes no file, and a stale
        ' one would otherwise remain.
        Kill(sFolder & "System Files\invertedindex*.bin")
        On Error GoTo 0

        Dim iWordCounter As Integer
        Dim iTotalPageIDInBatch As Integer
        Dim iBatch As Integer


        ' Batch b covers word IDs b*100 to b*100+99, matching the per-site file numbering of word
        ' ID \ 100. With 12345 words, batches run from 0 to 123.
        For iBatch = 0 To igVocabularyTotal \ 100
            Text = "Reading inverted index files, sorting and saving to disk " & Str(iBatch) & " of" & Str(igVocabularyTotal \ 100)
            iCounter = 0
            System.Windows.Forms.Application.DoEvents()
            For i = 1 To iSubfolderCount
                ' Reused here to hold this site's page ID offset.
                iWordCounter = i * SITE_PAGE_ID_OFFSET
                FileName = sFolder & sSiteFolderName(i) & "\index\invertedindex" & Format(iBatch) & ".bin"
                If File.Exists(FileName) = True Then
                    FileOpen(1, sFolder & sSiteFolderName(i) & "\index\invertedindex" & Format(iBatch) & ".bin", OpenMode.Binary, OpenAccess.Read)
                    Do While EOF(1) = False
                        ' Each record is a word ID, a page count and then that many page IDs.
                        FileGet(1, iReadWordID, -1)

                        If iReadWordID = 0 Then
                            If EOF(1) = False Then
                                MsgBox("Word ID 0 Error not at end of file in " & sSiteFolderName(i) & "\index\invertedindex" & Format(iBatch) & ".bin")
                            End If
                        End If
                        FileGet(1, iTotalPageIDInBatch, -1)
                        For iIndex = 1 To iTotalPageIDInBatch
                            FileGet(1, iPageID, -1)
                            iCounter = iCounter + 1
                            ' Counting continues past capacity so the check after the loop can
                            ' report the full total.
                            If iCounter <= 4000000 Then ' otherwise ignore as don't have the space in the array
                                ' The site offset makes page IDs unique across sites, provided
                                ' each site's local page IDs stay below SITE_PAGE_ID_OFFSET.
                                iPageIDWordID(iCounter) = iPageID + iWordCounter
                                iPageWordID(iCounter) = iReadWordID
                            End If
                        Next

                    Loop
                    FileClose(1)
                End If

                System.Windows.Forms.Application.DoEvents()
            Next

            If iCounter > 4000000 Then
                MsgBox("ERROR: Too many words altogether: " & Format(iCounter, "#,###,##0") & " found but maximum (for file invertedindex" & Format(iBatch) & ".bin is " & Format(4000000, "#,###,##0"))
                Exit Sub
            End If

            If chkRunInDebugMode.Checked = True Then
                For iIndex = 1 To iCounter
                    If iPageWordID(iIndex) = 0 Then
                        MsgBox("BEFORE inverted index error zero word ID" & Str(iIndex) & " word out of " & Str(iCounter) & "at page ID" & Str(iPageIDWordID(iIndex)))
                    End If
                Next
            End If

            ' Sorting by word ID while moving each paired page ID groups all pages for one word
            ' together.
            QuickSortNumbersWithNumbers(iPageWordID, iPageIDWordID, 1, iCounter)

            If chkRunInDebugMode.Checked = True Then
                For iIndex = 1 To iCounter
                    If iPageWordID(iIndex) = 0 Then
                        MsgBox("AFTER inverted index error zero word ID" & Str(iIndex) & " word out of " & Str(iCounter) & "at page ID" & Str(iPageIDWordID(iIndex)))
                    End If
                Next
            End If

            ' An empty batch writes no file.
            If iCounter > 0 Then

                FileOpen(1, sFolder & "System Files\invertedindex" & Format(iBatch) & ".bin", OpenMode.Binary, OpenAccess.Write)

                ' Writes each run of equal word IDs as "word ID, count, page IDs". For example,
                ' word IDs 5,5,7 with pages a,b,c become 5,2,a,b then 7,1,c.
                i = 1
                Do While i <= iCounter
                    iLastWordID = iPageWordID(i)
                    j = i + 1
                    Do While iLastWordID = iPageWordID(j)
                        j = j + 1
                    Loop
                    j = j - 1
                    ' Keeps the run inside the filled part of the arrays.
                    If j > iCounter Then
                        j = iCounter
                    End If
                    FilePut(1, iLastWordID)
                    FilePut(1, j - i + 1)
                    For iWordCounter = i To j
                        FilePut(1, iPageIDWordID(iWordCounter))
                    Next
                    i = j + 1
                Loop
                FileClose(1)
            End If
            System.Windows.Forms.Application.DoEvents()
        Next

        Text = "Making split up copies of the site/index.txt in site/urls/ files"
        System.Windows.Forms.Application.DoEvents()

        ' have list, generate index per directory, with split up indexes
        For iSpecifiedSite = 1 To iSubfolderCount
            SafeMakeFolder(sFolder & sSiteFolderName(iSpecifiedSite) & "\urls")
            FileOpen(1, sFolder & sSiteFolderName(iSpecifiedSite) & "\index1.txt", OpenMode.Input)
            Dim iPageIDindex, iInputPageID As Integer
            iPageIDindex = 0
            FileOpen(2, sFolder & sSiteFolderName(iSpecifiedSite) & "\urls\index0.txt", OpenMode.Output)
            iInputPageID = 0
            Do While EOF(1) = False
                sIn = LineInput(1)
                iInputPageID = Val(sIn)
                ' Depends on ascending page IDs in index1.txt; reopening a number already passed
                ' would truncate that file in Output mode.
                If iPageIDindex <> iInputPageID \ 100 Then
                    FileClose(2)
                    iPageIDindex = iInputPageID \ 100
                    FileOpen(2, sFolder & sSiteFolderName(iSpecifiedSite) & "\urls\index" & Format(iPageIDindex, "") & ".txt", OpenMode.Output)
                End If
                PrintLine(2, sIn)
            Loop
            FileClose(2)
            FileClose(1)
        Next
    End Sub

    ''' <summary>
    ''' Adds every loadable page of one site to the alphabetic vocabulary being built; pages are
    ''' taken from index1.txt, so banned pages never add words.
    ''' </summary>
    Private Sub AddWebSiteWordsToVocabularyAZ(ByRef sRootDirectory As String)
        Dim sFullIndexName As String
        Dim sIn As String
        Dim iPageID As Integer
        If File.Exists(sRootDirectory & "index1.txt") = False Then
            MsgBox("Error! The directory " & sRootDirectory & " should be a standard WILF database, containing an index.txt file" & vbNewLine & "Not found: " & sRootDirectory & "index1.txt")
            Exit Sub
        End If
        sFullIndexName = sRootDirectory & "index\"
        ' i_LoadPage gets no folder, so this module-level path selects the site.
        sgRootSavePath = sRootDirectory
        FileOpen(1, sRootDirectory & "index1.txt", OpenMode.Input)
        Do While EOF(1) = False


            sIn = LineInput(1)
            iPageID = Val(sIn)
            ' A -1 result is treated as a failed load, and the blank text skips the page.
            If i_LoadPage(iPageID, SAVE_FILE) = -1 Then sgTempWebPage = ""
            ' The word list count is cleared before each page so words do not carry over.
            igWordIDListTotal = 0
            If sgTempWebPage <> "" Then
                CountWordsAZorStd(sgTempWebPage, CREATE_DICTIONARY_AZ)
            End If
        Loop
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Writes the site's forward index: for each page in index1.txt, a record of its word IDs
    ''' against the loaded vocabulary, in wordindex&lt;n&gt;.bin with n = page ID \ 100. It also
    ''' writes the last page ID, which InvertPageIndex uses to know when to stop scanning.
    ''' </summary>
    Private Sub IndexWebSiteAgainstVocabulary_Std(ByRef sRootDirectory As String)
        ' index each website
        ' creates a website index of word, used for wilf
        If File.Exists(sRootDirectory & "index1.txt") = False Then
            MsgBox("Error! The directory " & sRootDirectory & " should be a standard SocSciBot database, containing an index.txt file")
            Exit Sub
        End If
        If Directory.Exists(sRootDirectory & "index") Then
            If igOverWriteAllDirectories = 7 Then
                If MsgBox(sRootDirectory & "index exists and is about to be overwritten. Ok to continue? ", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then Exit Sub
                igOverWriteAllDirectories = 6
            End If
        Else
            MkDir(sRootDirectory & "index")
        End If

        Dim sIn As String
        Dim iPageID As Integer
        Dim sFullIndexName As String
        Dim iLastNum As Integer
        sFullIndexName = sRootDirectory & "index\"
        sgRootSavePath = sRootDirectory

        FileOpen(1, sRootDirectory & "index1.txt", OpenMode.Input)

        On Error Resume Next
        ' Binary mode does not truncate, and readers scan these files to EOF, so old files must go
        ' first.
        Kill(sFullIndexName & "wordindex*.bin")
        On Error GoTo 0 ' Reset error handling.
        ' iPageID is still 0 here, so wordindex0.bin is always created, even if empty.
        iLastNum = iPageID \ 100
        FileOpen(10, sFullIndexName & "wordindex" & Format(iLastNum, "") & ".bin", OpenMode.Binary, OpenAccess.Write)
        Do While EOF(1) = False
            sIn = LineInput(1)
            iPageID = Val(sIn)
            ' A new file starts whenever the page ID's hundred changes; ascending order keeps each
            ' file opened once.
            If iLastNum <> iPageID \ 100 Then
                FileClose(10)
                iLastNum = iPageID \ 100
                FileOpen(10, sFullIndexName & "wordindex" & Format(iLastNum, "") & ".bin", OpenMode.Binary, OpenAccess.Write)
            End If


            ' load the next page
            If i_LoadPage(iPageID, SAVE_FILE) = -1 Then sgTempWebPage = ""
            igWordIDListTotal = 0
            If sgTempWebPage <> "" Then
                ' index - this now can include keywords as well!
                CountWordsAZorStd(sgTempWebPage, INDEX_PAGE_Std)
            End If
            ' save the word index with the page id that it was made for
            PrintIndexedPage(iPageID, 10)
        Loop
        FileClose(1) ' index1.txt used for list of pages to index
        FileClose(10)
        FileOpen(1, sFullIndexName & "last page ID.txt", OpenMode.Output)
        ' Taken from the last line read, the highest ID when index1.txt is ascending.
        PrintLine(1, Format(iPageID))
        FileClose(1)

    End Sub


    ''' <summary>
    ''' Reads every (page, word) pair from the site's wordindex files, sorts them by word ID, and
    ''' writes each word's distinct page IDs to invertedindex&lt;word ID \ 100&gt;.bin. The Static
    ''' arrays are reused for each site of one MakeIndex run; a call with iKillArray = 1 releases
    ''' them.
    ''' </summary>
    Private Sub InvertPageIndex(ByRef sSiteFolder As String, Optional ByRef iKillArray As Integer = 0)
        ' creates page reverse index for a page collection
        ' structure in memory is:
        '
        'batch number (aka inverted file number)
        '    word ID
        '     PageIDCount
        '       PageID 1
        '       PageID 2
        '       PageID3
        '    word ID 2
        ' PageIDCount 2
        '       PageID 1
        '       PageID 2

        ' just to clear the array and free up the RAM - the last time as it is automatically done now the array has got big enough to fill them
        Static iGlobalWordCounter As Integer
        Static iGlobalWordPageID() As Integer
        Static iGlobalWordWordID() As Integer
        Static iTempPageID() As Integer
        Static iTempWordID() As Integer
        ' for each set of pages for each inverted file:
        ' for the current batch of pages, starting at iLastBatchNumber and including that number, add all page IDs and low and high values to
        ' the current word ID.
        ' If a new word ID then add the previous inverted file list, but check that this information is not already in this batch

        If iKillArray = 1 Then
            ' Setting the counter to 0 makes the next call allocate fresh arrays from the current
            ' limit.
            iGlobalWordPageID = Nothing
            iGlobalWordWordID = Nothing
            iGlobalWordCounter = 0


            Exit Sub
        End If
        Dim iPageID, iWordID As Integer

        ' Arrays are allocated only on the first call or after a release; otherwise the previous
        ' site's arrays are reused and only the counter is reset. Debug mode uses a tenth of the
        ' limit and extra copies for the sort check.
        If iGlobalWordCounter = 0 Then
            If chkRunInDebugMode.Checked = True Then
                ReDim iGlobalWordPageID(igMaxTotalWordsInOneSite / 10)
                ReDim iGlobalWordWordID(igMaxTotalWordsInOneSite / 10)
                ReDim iTempPageID(igMaxTotalWordsInOneSite / 10)
                ReDim iTempWordID(igMaxTotalWordsInOneSite / 10)
            Else
                ReDim iGlobalWordPageID(igMaxTotalWordsInOneSite)
                ReDim iGlobalWordWordID(igMaxTotalWordsInOneSite)
            End If
        Else
            iGlobalWordCounter = 0
        End If


        ' get last batch number by reading in the file, though bgOK to have empty files
        FileOpen(1, sSiteFolder & "index\last page ID.txt", OpenMode.Input)
        ' should just be last page ID
        Dim sIn As String
        sIn = LineInput(1)
        FileClose(1)

        Dim iLastPageID As Integer
        iLastPageID = Val(sIn)

        Dim jjj As Integer
        Dim iIndex As Integer
        iIndex = 0
        ' iIndex walks page IDs in steps of 100, picking file iIndex \ 100; -1 ends the loop once
        ' a missing file lies at or beyond the last page ID.
        Do While iIndex <> -1

            ' look for the index files which relate to the range of pages currently being scanned
            If File.Exists(sSiteFolder & "index\wordindex" & Format(iIndex \ 100, "") & ".bin") = False Then
                ' this file number doesn't exist in dictionary
                If iIndex >= iLastPageID Then
                    ' this is after what we expect the end to be
                    iIndex = -1
                Else
                    iIndex = iIndex + 100
                End If
            Else

                FileOpen(1, sSiteFolder & "index\wordindex" & Format(iIndex \ 100, "") & ".bin", OpenMode.Binary, OpenAccess.Read)
                Do While EOF(1) = False
                    Dim iPageIDCount As Integer
                    FileGet(1, iPageID, -1)
                    FileGet(1, iPageIDCount, -1)
                    ' now the list of words on the full page
                    For jjj = 1 To iPageIDCount
                        FileGet(1, iWordID, -1)
                        If iWordID = 0 Then
                            MsgBox("Error! Unexpected iWordID of 0 in InvertPageIndex")
                        End If
                        ' add once for word location
                        iGlobalWordCounter = iGlobalWordCounter + 1
                        ' Pairs beyond the capacity are counted but not stored, so the message
                        ' below can give the true total before the counter is clamped.
                        If iGlobalWordCounter > UBound(iGlobalWordPageID) Then
                        Else
                            iGlobalWordPageID(iGlobalWordCounter) = iPageID
                            iGlobalWordWordID(iGlobalWordCounter) = iWordID
                        End If
                    Next


                Loop
                FileClose(1)
                iIndex = iIndex + 100
            End If
        Loop

        If iGlobalWordCounter > UBound(iGlobalWordPageID) Then
            MsgBox("frmMakeFullSiteIndex.InvertPageIndex Error! Too many word in site " & sSiteFolder & ". Stopped at " & Format(UBound(iGlobalWordPageID), "#,###,##0") & " out of " & Format(iGlobalWordCounter, "#,###,##0") & ". Continuing with the words that can fit.")
            iGlobalWordCounter = UBound(iGlobalWordPageID)
        Else
            ' completed OK
            Text = Text & " of " & Format(iGlobalWordCounter, "#,###,##0") & " words"
        End If


        ' save them
        'work out which batch each one is for
        ' for this, call one of the quick sorts - quick sort words with page IDs
        Dim iLastBatchNumber, iPrevLastBatchNumber, iBatchCounter As Integer

        ' Keeps an unsorted copy so the check below can confirm the sort lost no pair; that check
        ' is quadratic, so it runs only for fewer than 1000 pairs.
        If chkRunInDebugMode.Checked = True Then
            For iIndex = 1 To iGlobalWordCounter
                iTempWordID(iIndex) = iGlobalWordWordID(iIndex)
                iTempPageID(iIndex) = iGlobalWordPageID(iIndex)
            Next
        End If
        ' Sorts by word ID, moving each page ID with its word.
        QuickSortNumbersWithNumbers(iGlobalWordWordID, iGlobalWordPageID, 1, iGlobalWordCounter)

        If chkRunInDebugMode.Checked = True And iGlobalWordCounter < 1000 Then
            Dim j As Integer
            For iIndex = 1 To iGlobalWordCounter
                j = 0
                For jjj = 1 To iGlobalWordCounter
                    If iTempWordID(iIndex) = iGlobalWordWordID(jjj) Then
                        If iTempPageID(iIndex) = iGlobalWordPageID(jjj) Then
                            j = -1
                            Exit For
                        End If
                    End If
                Next
                If j = 0 Then
                    MsgBox("Error! (word,page) pair not found in sorted array:" & Format(iTempWordID(iIndex)) & ", " & Format(iTempPageID(iIndex)))
                End If
            Next
        End If

        On Error Resume Next
        ' Output files are removed first, so each Binary write starts from an empty file.
        Kill(sSiteFolder & "index\invertedindex*.bin")
        On Error GoTo 0 ' Reset error handling.
        iLastBatchNumber = 0
        iBatchCounter = 0

        FileOpen(1, sSiteFolder & "index\invertedindex0.bin", OpenMode.Binary, OpenAccess.Write)
        ' Each pass handles one run of equal word IDs, from iBatchCounter to iPrevLastBatchNumber,
        ' then jumps to the run's end.
        Do While iBatchCounter < iGlobalWordCounter
            iBatchCounter = iBatchCounter + 1
            ' get word ID
            iWordID = iGlobalWordWordID(iBatchCounter)
            ' open the appropriate files if they don't exist
            If iLastBatchNumber <> iWordID \ 100 Then
                FileClose(1)
                iLastBatchNumber = iWordID \ 100
                FileOpen(1, sSiteFolder & "index\invertedindex" & Format(iLastBatchNumber, "") & ".bin", OpenMode.Binary, OpenAccess.Write)
            End If

            ' read each page ID until a new line, then reverse index
            iPrevLastBatchNumber = iGlobalWordCounter
            For iIndex = iBatchCounter + 1 To iGlobalWordCounter
                If iWordID <> iGlobalWordWordID(iIndex) Then
                    iPrevLastBatchNumber = iIndex - 1
                    Exit For
                End If
            Next iIndex
            ' Sorting the run's page IDs puts duplicates next to each other. Two passes follow:
            ' the first counts the distinct IDs, since the count must come before the list in the
            ' record, and the second writes them.
            QuickSortNumbers(iGlobalWordPageID, iBatchCounter, iPrevLastBatchNumber)
            Dim iLastIndexPageID, iTotalPageIDsCount As Integer
            iLastIndexPageID = -1
            iTotalPageIDsCount = 0
            For iIndex = iBatchCounter To iPrevLastBatchNumber
                If iLastIndexPageID <> iGlobalWordPageID(iIndex) Then
                    iLastIndexPageID = iGlobalWordPageID(iIndex)
                    iTotalPageIDsCount = iTotalPageIDsCount + 1
                End If
            Next

            If iWordID = 0 Then
                MsgBox("Error iWordID=0 in InvertPageIndex")
            End If

            ' should there ever be a zero word counter???
            If iTotalPageIDsCount = 0 Then
                MsgBox("Error iNonDuplicatePagesCount=0 in InvertPageIndex")
            End If
            FilePut(1, iWordID)
            FilePut(1, iTotalPageIDsCount)
            iLastIndexPageID = -1
            For iIndex = iBatchCounter To iPrevLastBatchNumber
                If iLastIndexPageID <> iGlobalWordPageID(iIndex) Then
                    iLastIndexPageID = iGlobalWordPageID(iIndex)

                    FilePut(1, iLastIndexPageID)
                End If
            Next
            iBatchCounter = iPrevLastBatchNumber
        Loop
        FileClose(1)


    End Sub

    ''' <summary>
    ''' The domain model button is enabled only when System Files exists, since it reads the
    ''' vocabulary and site list from there.
    ''' </summary>
    Private Sub frmMakeFullSiteIndex_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If System.IO.Directory.Exists(sgProjectDirectory & "System Files") = True Then
            cmdMakeDomainModelOnly.Enabled = True
        Else
            cmdMakeDomainModelOnly.Enabled = False
        End If

        txtBannedListFileName.Text = sgProjectDirectory & "info\banned.txt"
    End Sub

    ''' <summary>
    ''' Reads the banned list file: the URLs under each "[domain end]" header line that is part of
    ''' sSite go into sgBannedArray(1 To n), without http:// and any text after a TAB, and n
    ''' is returned. A leading "#" (pattern) is dropped, as the caller matches anywhere in the URL.
    ''' </summary>
    Private Function i_InitialiseBannedArray(ByVal sFile As String, ByVal sSite As String) As Integer
        Dim iFile As Integer
        Dim sLine As String
        Dim bSiteSection As Boolean

        igBannedArrayCount = 0
        ' Entry 0 is never used; entries start at 1.
        ReDim sgBannedArray(0)
        If Not File.Exists(sFile) Then Return 0
        ' FreeFile picks a number not in use, so this read cannot clash with files the caller
        ' holds open.
        iFile = FreeFile()
        FileOpen(iFile, sFile, OpenMode.Input)
        Do While EOF(iFile) = False
            sLine = Trim(LineInput(iFile))
            If Mid(sLine, 1, 1) = "[" And InStr(sLine, "]") > 0 Then
                bSiteSection = InStr(sSite, Mid(sLine, 2, InStr(sLine, "]") - 2), CompareMethod.Text) > 0
            ElseIf bSiteSection Then
                If InStr(sLine, vbTab) > 0 Then sLine = Mid(sLine, 1, InStr(sLine, vbTab) - 1)
                If Mid(sLine, 1, 1) = "#" Then sLine = Mid(sLine, 2)
                If LCase(Mid(sLine, 1, 7)) = "http://" Then sLine = Mid(sLine, 8)
                If sLine <> "" Then
                    igBannedArrayCount = igBannedArrayCount + 1
                    ReDim Preserve sgBannedArray(igBannedArrayCount)
                    sgBannedArray(igBannedArrayCount) = sLine
                End If
            End If
        Loop
        FileClose(iFile)
        Return igBannedArrayCount
    End Function

    ''' <summary>
    ''' Copies one site's index.txt to index1.txt, one line per page ID, and sends pages whose URL
    ''' contains any banned entry to index1banned.txt instead.
    ''' </summary>
    Private Sub MakeIndex1FromIndex(ByRef sFolder As String, ByRef sSiteName As String)
        ' Static, so the overwrite answer is asked once: 1 rebuilds every site, -1 skips each site
        ' that already has index1.txt, and sites without one are always built.
        Static iStoreInitialBanList As Integer
        Dim sLine, sLastLine As String

        Dim iPageID As Integer
        Dim iPreviousPageID As Integer
        Dim sInputString As String
        Dim iPosition As Integer
        ' make banned words list
        If File.Exists(sFolder & "index1.txt") Then
            If iStoreInitialBanList = 0 Then
                ' Any answer but Yes, including Cancel, keeps existing index1.txt files.
                If MsgBox("Index1.txt already created, do you wish to overwrite? Click yes if any banned list has changed.", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                    iStoreInitialBanList = 1
                Else
                    iStoreInitialBanList = -1
                    Exit Sub
                End If
            Else
                If iStoreInitialBanList = -1 Then
                    Exit Sub
                End If
            End If
        End If

        Me.Text = Str(i_InitialiseBannedArray(txtBannedListFileName.Text, sSiteName)) & " banned in " & sSiteName

        FileOpen(1, sFolder & "index.txt", OpenMode.Input)
        FileOpen(2, sFolder & "index1.txt", OpenMode.Output)
        FileOpen(3, sFolder & "index1banned.txt", OpenMode.Output)
        Do While EOF(1) = False
            sLine = LineInput(1)
            iPosition = InStr(sLine, vbTab)
            ' Each line must hold a TAB; the page ID is the text before it.
            iPageID = Val(Mid(sLine, 1, iPosition - 1))
            sInputString = Mid(sLastLine, InStr(sLastLine, vbTab) + 8)
            ' Index.txt can have several lines per page ID. When the ID changes, sLastLine still
            ' holds the last line of the previous page, so each page is written once, using its
            ' last line.
            If iPageID <> iPreviousPageID Then
                ' next entry detected
                ' if banned in BanArray (banned or not), if in banned file, then don't print
                If sLastLine IsNot Nothing Then
                    ' A banned entry anywhere in the URL, as a substring, sends the page to the
                    ' banned file.
                    If i_FindIfAnyArrayStringsAreSubstringOfGivenString(sInputString, sgBannedArray, 1, igBannedArrayCount) Then
                        PrintLine(3, sLastLine)
                    Else
                        PrintLine(2, sLastLine)
                    End If
                End If
                iPreviousPageID = iPageID
            End If
            sLastLine = sLine
        Loop
        ' The last page never meets a change of ID inside the loop, so its final line is written
        ' here.
        iPosition = InStr(sLine, vbTab)
        sInputString = Mid(sLine, iPosition + 8)
        If i_FindIfAnyArrayStringsAreSubstringOfGivenString(sInputString, sgBannedArray, 1, igBannedArrayCount) Then
            PrintLine(3, sLastLine)
        Else
            PrintLine(2, sLastLine)
        End If

        FileClose(3)
        FileClose(2)
        FileClose(1)
    End Sub

    ''' <summary>
    ''' 0 converts to False and any other value to True.
    ''' </summary>
    Private Sub EnableAllButtons(ByRef iEnable As Integer)
        cmdMakeIndex.Enabled = iEnable
        cmdMakeDomainModelOnly.Enabled = iEnable

    End Sub


End Class
