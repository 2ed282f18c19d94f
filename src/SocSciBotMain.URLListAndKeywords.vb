Option Compare Text
Imports System.IO
Partial Class SocSciBotMain
    Inherits System.Windows.Forms.Form

    Private Sub LoadURLList(ByRef sURLListFileName As String, ByVal iLevelForWebSite As Integer, ByVal bChopURLsAtHash As Boolean)
        ' load a list of URLs from a file
        ' at moment this is just one URL per line with optional bits of metadata
        Dim sURLArrayFromTabDelimitedLine() As String, _
         sTempURL As String

        Dim i As Integer
        Dim NewStreamReaderObject As StreamReader

        Try
            NewStreamReaderObject = New StreamReader(ofdOpenFile.FileName)
        Catch ex_existing As Exception
            MsgBox("Cannot open file to read in URL list!" & vbNewLine & ofdOpenFile.FileName & vbNewLine & vbNewLine & ex_existing.Message)
            Return
        End Try

        Dim sLine As String

        sLine = NewStreamReaderObject.ReadLine()
        Do Until sLine Is Nothing
            If sLine <> "" Then
                ' Once any line mentions researchgate, in any case, UTF-8 and a delay of at least
                ' 1000 ms are set for the whole list. Later lines do not reset them.
                If sLine.ToLower.IndexOf("researchgate") >= 0 Then
                    optUTF8.Checked = True
                    If Val(txtMillisecsDelay.Text) < 1000 Then
                        txtMillisecsDelay.Text = "1000"
                    End If
                    If False Then
                        txtMillisecsDelay.Enabled = False
                    End If
                End If

                ' On tab-separated lines the first field is the URL, and the other fields become
                ' site columns unchanged.
                If sLine.IndexOf(vbTab) >= 0 Then
                    ' it has more items in a file - just read them in
                    ' divide up
                    sURLArrayFromTabDelimitedLine = sLine.Split(New Char() {vbTab})
                    ' "//" must come after at least one character, so a scheme has to come before
                    ' it.
                    If sURLArrayFromTabDelimitedLine(0).IndexOf("//") > 0 Then
                        ' it has a http:// in it so it's probably an URL with extra fields
                        If sURLArrayFromTabDelimitedLine(0).IndexOf("#") >= 0 AndAlso bChopURLsAtHash Then
                            MsgBox("Sorry, URL cannot contain a hash and has been truncated at the hash." & vbNewLine & sURLArrayFromTabDelimitedLine(0))
                            sURLArrayFromTabDelimitedLine(0) = sURLArrayFromTabDelimitedLine(0).Substring(0, sURLArrayFromTabDelimitedLine(0).IndexOf("#"))
                        End If
                        lviURLsAndDomains.Items.Add(sURLArrayFromTabDelimitedLine(0))
                    Else
                        ' it has no http:// in it so it's a very odd URL with a tab in it!!!!
                        lviURLsAndDomains.Items.Add(sURLArrayFromTabDelimitedLine(0) & sLine)
                    End If

                    For i = 1 To UBound(sURLArrayFromTabDelimitedLine)
                        ' the first part is the URL
                        lviURLsAndDomains.Items(lviURLsAndDomains.Items.Count - 1).SubItems.Add(sURLArrayFromTabDelimitedLine(i))
                    Next i

                    ' Padding makes sure there are at least three subitems after the URL, because
                    ' edit and save read SubItems(1) to (3). A line "url<TAB>site" has UBound 1,
                    ' so this adds one empty column and the next check adds a second.
                    If UBound(sURLArrayFromTabDelimitedLine) < 3 Then
                        ' add an empty column
                        lviURLsAndDomains.Items(lviURLsAndDomains.Items.Count - 1).SubItems.Add("")
                    End If

                    If UBound(sURLArrayFromTabDelimitedLine) < 2 Then
                        ' add another empty column
                        lviURLsAndDomains.Items(lviURLsAndDomains.Items.Count - 1).SubItems.Add("")
                    End If

                Else
                    ' it only has the URL
                    If sLine.IndexOf("//") > 0 Then
                        ' it has a http:// in it so it's probably an URL
                        sTempURL = sLine
                    Else
                        ' it has no http:// in it so it's a domain name - so add the http:// bit at the start of the URL
                        sTempURL = "http://" & sLine
                    End If
                    If sTempURL.IndexOf("#") >= 0 AndAlso bChopURLsAtHash Then
                        MsgBox("Sorry, URL cannot contain a hash and has been truncated at the hash." & vbNewLine & sTempURL)
                        sTempURL = sTempURL.Substring(0, sTempURL.IndexOf("#"))
                    End If
                    lviURLsAndDomains.Items.Add(sTempURL)

                    ' site definition for the URL
                    Select Case iLevelForWebSite
                        ' Scope values outside 0 to 3 add an empty site column, so the item still
                        ' has three subitems.
                        Case 0
                            lviURLsAndDomains.Items(lviURLsAndDomains.Items.Count - 1).SubItems.Add(s_GetDomainNameFromURL(sLine))
                        Case 1
                            ' domain and path at site-level
                            lviURLsAndDomains.Items(lviURLsAndDomains.Items.Count - 1).SubItems.Add(s_GetDomainNameAndPathFromURL(sLine))
                        Case 2
                            ' website unit - domain name + path but nothing after # or ?
                            If sTempURL.IndexOf("?") > 0 Then
                                sTempURL = sTempURL.Substring(0, sTempURL.IndexOf("?"))
                            End If
                            If bChopURLsAtHash AndAlso sTempURL.IndexOf("#") > 0 Then
                                sTempURL = sTempURL.Substring(0, sTempURL.IndexOf("#"))
                            End If

                            ' The text after "//" is used, which drops the scheme.
                            lviURLsAndDomains.Items(lviURLsAndDomains.Items.Count - 1).SubItems.Add(sTempURL.Substring(sTempURL.IndexOf("//") + 2))
                        ' Unlike scope 2, the query and hash are kept here. The sTempURL value
                        ' always contains "//" because a scheme was added earlier if it was
                        ' missing.
                        Case 3
                            ' URLs starting with...
                            lviURLsAndDomains.Items(lviURLsAndDomains.Items.Count - 1).SubItems.Add(sTempURL.Substring(sTempURL.IndexOf("//") + 2))
                        Case Else
                            lviURLsAndDomains.Items(lviURLsAndDomains.Items.Count - 1).SubItems.Add("")
                    End Select

                    ' empty extra columns
                    lviURLsAndDomains.Items(lviURLsAndDomains.Items.Count - 1).SubItems.Add("")
                    lviURLsAndDomains.Items(lviURLsAndDomains.Items.Count - 1).SubItems.Add("")

                End If    ' does it have extra items with it?
            End If        ' is sline empty
            sLine = NewStreamReaderObject.ReadLine()
        Loop

        NewStreamReaderObject.Close()
    End Sub

    Private Sub txtAddURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddURL.Click
        If txtAddURL.Text = "[Enter the first URL here]" Then
            txtAddURL.Text = ""
        End If
    End Sub

    Private Sub txtAddURL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddURL.TextChanged
        ' Any change to the URL recomputes site 1 and clears sites 2 and 3. This also happens when
        ' the hash truncation below changes the text.
        txtSite1.Text = s_GetDomainNameAndPathFromURL(txtAddURL.Text).ToLower
        txtSite2.Text = ""
        txtSite3.Text = ""

        ' A text starting with "[" counts as the placeholder, so it cannot be added.
        If txtAddURL.Text <> "" AndAlso txtAddURL.Text.Substring(0, 1) <> "[" Then
            cmdAddURLtoList.Enabled = True
        Else
            cmdAddURLtoList.Enabled = False
        End If
    End Sub

    Private Sub txtAddURLtoList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddURLtoList.Click
        ' The handler returns after truncating so the user sees the shortened URL and clicks
        ' again.
        If txtAddURL.Text.IndexOf("#") >= 0 AndAlso modLfpDomainNames.bgChopURLsAtHash Then
            MsgBox("Sorry, URL cannot contain a hash and has been truncated at the hash. Please click this button again.")
            txtAddURL.Text = txtAddURL.Text.Substring(0, txtAddURL.Text.IndexOf("#"))
            Return
        End If

        txtAddURL.Text = txtAddURL.Text.Trim
        ' Trimmed text of five characters or fewer is rejected.
        If txtAddURL.Text.Length > 5 Then
            lviURLsAndDomains.Items.Add(txtAddURL.Text)
            ' All three site columns are always added, even when empty, so edit and save can index
            ' 1 to 3.
            lviURLsAndDomains.Items(lviURLsAndDomains.Items.Count - 1).SubItems.Add(txtSite1.Text)
            lviURLsAndDomains.Items(lviURLsAndDomains.Items.Count - 1).SubItems.Add(txtSite2.Text)
            lviURLsAndDomains.Items(lviURLsAndDomains.Items.Count - 1).SubItems.Add(txtSite3.Text)

            ' disable available options
            cmdCrawlMultipleSitesOrURLs.Enabled = True
            cmdQuickCrawl.Enabled = True
            ' Once the list has a URL, the no-multiple-crawls option can no longer be chosen.
            optNoMultipleCrawls.Enabled = False
        Else
            MsgBox("Please enter URL in the box in section 2)")
        End If
    End Sub

    Private Sub lviURLsAndDomains_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lviURLsAndDomains.Click
        Dim iItemNumber As Integer

        ' With several items selected, the text boxes end up showing the last one.
        For Each iItemNumber In lviURLsAndDomains.SelectedIndices
            txtAddURL.Text = lviURLsAndDomains.Items(iItemNumber).Text
            If lviURLsAndDomains.Items(iItemNumber).SubItems.Count > 1 Then
                txtSite1.Text = lviURLsAndDomains.Items(iItemNumber).SubItems(1).Text
            Else
                txtSite1.Text = ""
            End If
            If lviURLsAndDomains.Items(iItemNumber).SubItems.Count > 2 Then
                txtSite2.Text = lviURLsAndDomains.Items(iItemNumber).SubItems(2).Text
            Else
                txtSite2.Text = ""
            End If
            If lviURLsAndDomains.Items(iItemNumber).SubItems.Count > 3 Then
                txtSite3.Text = lviURLsAndDomains.Items(iItemNumber).SubItems(3).Text
            Else
                txtSite3.Text = ""
            End If
        Next
    End Sub

    Private Sub cmdEditURLinList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditURLinList.Click
        Dim iItemNumber As Integer

        ' The same values are written to every selected item, and each item must already have
        ' SubItems 1 to 3.
        For Each iItemNumber In lviURLsAndDomains.SelectedIndices
            lviURLsAndDomains.Items(iItemNumber).Text = txtAddURL.Text
            lviURLsAndDomains.Items(iItemNumber).SubItems(1).Text = txtSite1.Text
            lviURLsAndDomains.Items(iItemNumber).SubItems(2).Text = txtSite2.Text
            lviURLsAndDomains.Items(iItemNumber).SubItems(3).Text = txtSite3.Text
        Next
    End Sub

    Private Sub cmdSaveControlToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveControlToFile.Click
        SaveControlToFile(txtSaveDirectory.Text & "urllist.txt")
    End Sub

    Private Sub SaveControlToFile(ByRef sFileName As String)
        ' save a list of URLs to file
        Dim NewStreamWriterObject As New StreamWriter(sFileName, False)
        Dim lviListViewItem As ListViewItem
        Dim iSubItemCounter As Integer

        For Each lviListViewItem In lviURLsAndDomains.Items
            ' Rows with an empty URL are not saved.
            If lviListViewItem.Text <> "" Then
                NewStreamWriterObject.Write(lviListViewItem.Text)
                For iSubItemCounter = 1 To 3
                    ' Empty columns are left out rather than written as empty tab fields.
                    If lviListViewItem.SubItems(iSubItemCounter).Text <> "" Then
                        NewStreamWriterObject.Write(vbTab & lviListViewItem.SubItems(iSubItemCounter).Text)
                    End If
                Next
                NewStreamWriterObject.WriteLine()
            End If
        Next
        NewStreamWriterObject.Close()
    End Sub

    Private Sub txtMaxCrawlDepth_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxCrawlDepth.Validating
        If False AndAlso Val(txtMaxCrawlDepth.Text) > 3 Then
            MsgBox("Sorry, the maximum crawling depth is 3 for safety reasons.")
            e.Cancel = True
        End If
    End Sub

    Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
        ' Only Yes deletes; No and Cancel leave the list unchanged.
        If MsgBox("Are you sure you want to delete the selected URL(s)???", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
            Dim iItemNumber As Integer
            ' With nothing selected this array has no elements, so the loop below does not run.
            Dim iSelectedIndices(lviURLsAndDomains.SelectedIndices.Count - 1) As Integer

            lviURLsAndDomains.SelectedIndices.CopyTo(iSelectedIndices, 0)
            Array.Sort(iSelectedIndices)
            ' Removing from the highest index down keeps the indices still to be removed valid.
            ' For example, with 2 and 5 selected, item 5 goes first and item 2 has not moved.
            For iItemNumber = UBound(iSelectedIndices) To 0 Step -1
                lviURLsAndDomains.Items.Item(iSelectedIndices(iItemNumber)).Remove()
            Next
        End If
    End Sub

    Private Sub mnuOnlineTutorialsAndHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOnlineTutorialsAndHelp.Click
        Try
            ' The address opens in the default browser, and any failure only shows a message.
            Process.Start("http://help.example/calvolorhelp/tutorial1.htm")
        Catch ex As Exception
            MessageBox.Show("Unable to open help link http://help.example/calvolorhelp/tutorial1.htm")
        End Try
    End Sub

    Private Sub lnkEthicsLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEthicsLink.LinkClicked
        Try
            Process.Start("http://papers.example/papers/Web_Crawling_Ethics_preprint.doc")
        Catch ex As Exception
            MessageBox.Show("Unable to open help link http://papers.example/papers/Web_Crawling_Ethics_preprint.doc")
        End Try
    End Sub

    Private Sub cmdLoadURLList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadURLList.Click
        Dim NewOpenFileDialogResult As DialogResult, iLevelForWebSite As Integer, iTempNumberOfLines As Integer
        Dim NewFileInfo As System.IO.FileInfo
        ofdOpenFile.Title = "Select a file with a list of URLs to load"
        NewOpenFileDialogResult = ofdOpenFile.ShowDialog()
        If NewOpenFileDialogResult = Windows.Forms.DialogResult.OK Then
            iTempNumberOfLines = i_CountLinesInFile(ofdOpenFile.FileName)
            ' The size limit is checked before anything is added to the list.
            If iTempNumberOfLines > MAX_CRAWLS Then
                MsgBox("Sorry, the maximum number of crawls is " & MAX_CRAWLS & " but your file contains " & iTempNumberOfLines & " lines.")
                Return
            End If
            If optIndividualURLs.Checked Then
                ' The individual-URLs option always uses scope 1, domain and path.
                iLevelForWebSite = 1
            Else
                ' Val gives 0 for non-numeric input, so such input means scope 0. There is no
                ' range check here.
                iLevelForWebSite = CInt(Val(InputBox("Define the web site scope for each seed URL:" & vbNewLine & "====================================" & _
                             vbNewLine & vbNewLine & "0=URLs with the same domain name" & vbNewLine & vbNewLine & "1=URLs with the same domain name and path" & _
                          vbNewLine & vbNewLine & "2=URLs the same up to any ? or # symbol" & vbNewLine & vbNewLine & "3=URLs starting with the URL of the seed URL", _
                              "Which URLs are in the same site as the seed URLs?", "1")))
            End If
            ' False means hashes are never cut from URLs loaded from a file, whatever the setting
            ' used when URLs are added by hand.
            LoadURLList(ofdOpenFile.FileName, iLevelForWebSite, False)

            ' disable available options
            cmdCrawlMultipleSitesOrURLs.Enabled = True
            cmdQuickCrawl.Enabled = True
            optNoMultipleCrawls.Enabled = False

        End If
    End Sub

    Private Sub cmdGetKeywordsFromPages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetKeywordsFromPages.Click

        Dim sURLsFile As String, sKeywordsFile As String, sResultsTable As String
        Dim NewOpenFileDialogResult As DialogResult, NewSaveFileDialogResult As DialogResult
        ofdOpenFile.Title = "Select a file with a list of URLs to to download"
        NewOpenFileDialogResult = ofdOpenFile.ShowDialog()
        If NewOpenFileDialogResult = Windows.Forms.DialogResult.OK Then
            sURLsFile = ofdOpenFile.FileName
        Else
            Return
        End If

        ofdOpenFile.Title = "Select a file with a list of KEYWORDS to to extract"
        NewOpenFileDialogResult = ofdOpenFile.ShowDialog()
        If NewOpenFileDialogResult = Windows.Forms.DialogResult.OK Then
            sKeywordsFile = ofdOpenFile.FileName
        Else
            Return
        End If

        sfdSaveFile.Title = "Enter a name for the results table file"
        ' The default results name comes from the URL file name with its extension cut off.
        sfdSaveFile.FileName = s_ChopFileNameExtension(sURLsFile) & ".keywords.txt"
        NewSaveFileDialogResult = sfdSaveFile.ShowDialog()
        If NewSaveFileDialogResult = Windows.Forms.DialogResult.OK Then
            sResultsTable = sfdSaveFile.FileName
        Else
            Return
        End If
        ' The work runs on the UI thread, so the wait cursor stays until it returns.
        Me.Cursor = Cursors.WaitCursor
        GetKeywordsFromPages(sURLsFile, sKeywordsFile, sResultsTable)
        Me.Cursor = Cursors.Default
        MsgBox("Finished!")
    End Sub

    Private Sub GetKeywordsFromPages(ByRef sURLsFile As String, ByRef sKeywordsFile As String, ByRef sResultsTable As String)

        ' try to open the source text files reading
        ' now open some output files
        ' write header line
        ' read each file and search text for keywords
        Dim iMaxNewKeywords As Integer = 100000, _
         iNewKeywordsCount As Integer, _
         iNumberOfLines As Integer, _
         iKeywordsListCount As Integer, _
         iResultCount As Integer

        ' These arrays are used from index 1, and slot 0 is left empty.
        Dim sNewKeywords(iMaxNewKeywords) As String, _
              sNewKeywordsTrie(iMaxNewKeywords) As String, _
              sKeywordsText() As String

        Dim iNewKeywordsFreq(iMaxNewKeywords) As Integer, _
            iNewKeywordsLessPtr(iMaxNewKeywords) As Integer, _
            iNewKeywordsMorePtr(iMaxNewKeywords) As Integer

        Dim NewFileInfo As System.IO.FileInfo, _
             NewStreamReader As StreamReader, _
             sLine As String, _
             NewStreamWriterResults As StreamWriter, _
             NewStreamWriterNewKeywords As StreamWriter

        Dim i As Integer, _
            j As Integer


        iNumberOfLines = i_CountLinesInFile(sURLsFile)
        ' happy so now read the keywords file into an array
        ReadKeywords(sKeywordsFile, sKeywordsText, iKeywordsListCount)

        ' now read them in without spaces
        For i = 1 To iKeywordsListCount
            ' The space-free forms are used only to match against the URL. For example, "social
            ' science" becomes "socialscience".
            sNewKeywordsTrie(i) = sKeywordsText(i).Replace(" ", "")
        Next

        WebDownload.LocalSave = False

        ' open files for checking
        NewStreamReader = New StreamReader(sURLsFile)
        ' open results table output file
        NewStreamWriterResults = New StreamWriter(sResultsTable)

        ' write header line with keyword headings
        NewStreamWriterResults.Write("URL")
        For i = 1 To iKeywordsListCount
            NewStreamWriterResults.Write(vbTab & sKeywordsText(i))
        Next
        NewStreamWriterResults.WriteLine()

        ' now read the file with list of URLs to download and check
        sLine = NewStreamReader.ReadLine
        Do Until sLine Is Nothing
            ' Every line is counted, including headings and blank lines, so progress matches the
            ' total from i_CountLinesInFile. For example, 3 of 40 shows "7.5%".
            iResultCount = iResultCount + 1
            ' Lines without "://" are copied straight into the results, so each table row still
            ' lines up with its line in the input.
            If sLine.IndexOf("://") > 0 Then
                sLine = sLine.Trim()
                ' it's a full URL with http in it
                Me.Text = iResultCount & "/" & iNumberOfLines & ": " & Format(iResultCount / iNumberOfLines, "0.0%") & " " & sLine

                ' DoEvents lets the title repaint during this long loop. It also lets other clicks
                ' on the form run before the loop ends.
                Application.DoEvents()
                ' read in url and count keywords
                If sLine <> "" Then
                    DownloadURLAndRecordKeywords(sLine, sKeywordsText, sNewKeywordsTrie, iKeywordsListCount, _
                       NewStreamWriterResults, sNewKeywords, iNewKeywordsFreq, iNewKeywordsLessPtr, _
                       iNewKeywordsMorePtr, iNewKeywordsCount, iMaxNewKeywords)
                Else
                    NewStreamWriterResults.WriteLine()
                End If

            Else
                ' it's probably section heading in the file - ignore it
                NewStreamWriterResults.WriteLine(sLine)
            End If
            sLine = NewStreamReader.ReadLine
        Loop
        NewStreamReader.Close()
        ' The table is closed before the new-keyword list is built, so it is complete even if that
        ' later step fails.
        NewStreamWriterResults.Close()

        ' sort list of new words
        Dim iNewKeywordsPointerArray(iNewKeywordsCount) As Integer
        For i = 1 To iNewKeywordsCount
            iNewKeywordsPointerArray(i) = i
        Next
        Sort.QuickSortNumbersViaIndex(iNewKeywordsFreq, iNewKeywordsPointerArray, 1, iNewKeywordsCount)

        ' and finally write out list of new keywords found
        NewStreamWriterNewKeywords = New StreamWriter(sResultsTable & " NewKeywords.txt")
        NewStreamWriterNewKeywords.WriteLine("New Keywords" & vbTab & "Frequency")

        ' The list is written from the last sorted position back to the first.
        For i = iNewKeywordsCount To 1 Step -1
            NewStreamWriterNewKeywords.WriteLine(sNewKeywords(iNewKeywordsPointerArray(i)) & vbTab & iNewKeywordsFreq(iNewKeywordsPointerArray(i)))
        Next
        NewStreamWriterNewKeywords.Close()
    End Sub

    Sub DownloadURLAndRecordKeywords(ByRef sURL As String, ByRef sKeywordsList() As String, _
     ByRef sKeywordsListNoSpaces() As String, ByRef iKeywordsListCount As Integer, _
     ByRef swTable As StreamWriter, ByRef sNewKeywords() As String, _
     ByRef iNewKeywordsFreq() As Integer, ByRef iNewKeywordsLessPtr() As Integer, _
     ByRef iNewKeywordsMorePtr() As Integer, ByRef iNewKeywordsCount As Integer, _
     ByRef iMaxNewKeywords As Integer)

        ' download web page in UNICODE
        ' get URL, keywords and descriptions from web page
        ' read in file, chop out HTML tags 
        ' count occurredences of keywords 
        ' check for other keywords in text if found

        ' This code, like nearly all the code for this repeat run of our project, is terrible spaghetti code 
        '  because I've just cut and pasted it form before without thinking about how to refactor it. 
        ' I've cut and pasted the same section of code many, many time within this project, and not refactored it.
        ' Shame - but let's learn from this, and make sure we plan things better in future!

        Dim sURLsplit() As String, sKeywordsFromPage() As String, sLine As String, sHTML As String, _
                    sTitle As String, sKeywords As String, sDescription As String, sText As String

        Dim i As Integer, iTemp As Integer, _
         iPassNumber As Integer, _
                     j As Integer, _
                     iPreviousIndexNumber As Integer

        Dim NewStreamWriterDownloadedPage As StreamWriter

        ' Index 0 is unused so that positions match the 1-based keyword lists.
        Dim iKeywordCountsFromPage(iKeywordsListCount) As Integer

        ' the URL may hold several alternative addresses separated by |
        sURLsplit = sURL.Split(New Char() {"|"c})

        ' At most two passes run. The second pass comes only after a 500 ms pause, and only if the
        ' last address tried in the first pass gave no page, since PageSize holds the latest
        ' download.
        Do
            If iPassNumber = 1 Then Threading.Thread.Sleep(500)

            For Each sLine In sURLsplit
                ' go back round the loop if the web page failed to download in the first time
                ' does it work to try it again?
                WebDownload.Download(sLine.Trim)

                ' BGS600+ because a 303 means the URL is REALLY somewhere else
                If httpClass.igHttpResponseType = httpClass.HttpChangedURL Then WebDownload.Download(httpClass.sgChangedURL)

                If WebDownload.PageSize > 0 Then
                    ' page has been downloaded so don't go back round the loop
                    ' process page
                    ' get text and put in lower case
                    sText = WebDownload.s_HTMLWithoutTags(httpClass.sgHTML).ToLower
                    ' count the keywords in this text
                    CountKeywordsInText(sText, sKeywordsList, iKeywordsListCount, iKeywordCountsFromPage)

                    ' get metadata - keywords and descriptions - and make sure they are in lower case
                    sKeywords = WebDownload.s_META("keywords", httpClass.sgHTML).ToLower
                    CountKeywordsInText(sKeywords, sKeywordsList, iKeywordsListCount, iKeywordCountsFromPage)

                    sDescription = WebDownload.s_META("description", httpClass.sgHTML).ToLower
                    CountKeywordsInText(sDescription, sKeywordsList, iKeywordsListCount, iKeywordCountsFromPage)


                    ' add keywords (but not description) to array of new keywords here...
                    sKeywordsFromPage = sKeywords.Split(New Char() {","c})

                    For i = 0 To UBound(sKeywordsFromPage)
                        sKeywordsFromPage(i) = sKeywordsFromPage(i).Trim
                    Next

                    ' de-duplicate array of new keywords
                    For i = 0 To UBound(sKeywordsFromPage) - 1
                        For j = i + 1 To UBound(sKeywordsFromPage)
                            If sKeywordsFromPage(i) = sKeywordsFromPage(j) Then
                                sKeywordsFromPage(j) = ""
                            End If
                        Next
                    Next

                    ' insert keyword into array if need be using Trie 
                    For i = 0 To UBound(sKeywordsFromPage)
                        ' When the arrays are full, all four grow together to keep their indices
                        ' parallel. For example, 100000 becomes 200000.
                        If iMaxNewKeywords = iNewKeywordsCount Then
                            ' increase size of the arrays sNewKeywords, iNewKeywordsFreq, iNewKeywordsLessPtr, iNewKeywordsMorePtr
                            iMaxNewKeywords = iMaxNewKeywords * 2
                            ReDim Preserve sNewKeywords(iMaxNewKeywords)
                            ReDim Preserve iNewKeywordsFreq(iMaxNewKeywords)
                            ReDim Preserve iNewKeywordsLessPtr(iMaxNewKeywords)
                            ReDim Preserve iNewKeywordsMorePtr(iMaxNewKeywords)

                        End If
                        If sKeywordsFromPage(i) <> "" Then
                            Trie.i_GetTriePositionForStringAndRecordCount( _
                                sKeywordsFromPage(i), 1, sNewKeywords, iNewKeywordsFreq, _
                             iNewKeywordsLessPtr, iNewKeywordsMorePtr, iNewKeywordsCount)
                        End If
                    Next

                End If
            Next
            iPassNumber += 1
        Loop Until iPassNumber > 1 Or WebDownload.PageSize > 0

        ' write result to output file
        ' so what are the keywords then?
        swTable.Write(sURL)
        For i = 1 To iKeywordsListCount
            ' count how many times keywords are in the URL
            If sURL.IndexOf(sKeywordsListNoSpaces(i)) > 0 Then
                iKeywordCountsFromPage(i) += 1
            End If
            ' Column order follows the header written from the same keyword list.
            swTable.Write(vbTab & iKeywordCountsFromPage(i))
        Next

        swTable.WriteLine()
    End Sub
End Class
