Option Compare Text
Imports System.IO
Partial Friend Class SocSciBotMain
	Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
	Public Shared Property DefInstance() As SocSciBotMain
		Get
			' A new form is created both on first use and after the previous one was disposed.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' The flag is true only while the default instance is being constructed.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New SocSciBotMain()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As SocSciBotMain)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

	'Public crawl status variables
	
	' Stats on crawl results - global so can be added to about file at end
	
	Private Sub SaveSeparateCrawlFilesToOneFile(ByRef sOutputFile As String)
		Dim sr As StreamReader
		
		Dim sNextLine As String
		Dim swOutput As StreamWriter
		Dim i As Integer
		
		If sOutputFile <> "" Then
			' Opened in append mode, so results from an earlier run into the same output file are
			' kept and added to.
			swOutput = New StreamWriter(sOutputFile, True)
			' Files are copied in crawl-number order 1..igCrawls.
			For i = 1 To igCrawls
				If File.Exists(txtLinkResultsFolder.Text & sgSaveFile(i)) Then 'the file will only exist if it contains at least one good link..
					sr = New StreamReader(txtLinkResultsFolder.Text & sgSaveFile(i))
					sNextLine = sr.ReadLine
					Do Until sNextLine Is Nothing
						swOutput.WriteLine(sNextLine)
						sNextLine = sr.ReadLine
					Loop 
					sr.Close()
				End If
			Next 
			swOutput.Close()
		End If
	End Sub
	
	Private Sub AddSitesToDomainNamesFile()
		
		Dim swOutput As StreamWriter
		Dim i As Integer
		
		swOutput = New StreamWriter(txtDomainNames.Text, True)
		
		For i = 1 To igCrawls
			' A leading dot is dropped so each written name starts with a letter; directory
			' versions keep their path.
			If sgDomainVersion(i, 1).IndexOf(".") = 0 Then
				swOutput.WriteLine(sgDomainVersion(i, 1).Substring(1))
			Else
				swOutput.WriteLine(sgDomainVersion(i, 1))
			End If
		Next 
		
		swOutput.Close()
	End Sub
	
	Private Sub LogCrawlEndInAboutFile(ByRef sMessage As String)
		
		' Appends to About.txt; the info folder under the project must already exist.
		Dim swOutput As New StreamWriter(sgCrawlerDataFolder & sgProjectName & "\info\About.txt", True)
		swOutput.WriteLine(sMessage)
		swOutput.WriteLine("Crawl(s) finished at " & Now.ToString)
		swOutput.WriteLine("-----------------------" & vbNewLine)
		swOutput.Close()
	End Sub
	
	Private Sub LogCrawlStartInAboutFile(Optional ByRef sURLListFileName As String = "")
		Dim swOutput As StreamWriter
		Dim sNextLine As String
		Dim sr As StreamReader
		Dim i As Integer
		
		'Save details to about file
		swOutput = New StreamWriter(sgCrawlerDataFolder & sgProjectName & "\info\About.txt", True)
		swOutput.WriteLine("New crawl(s) started " & Now.ToString)
		
		If sURLListFileName <> "" Then
			swOutput.WriteLine(vbNewLine & "List of URLs:")
			'Load details from file
			Try
				sr = New StreamReader(sURLListFileName)
				sNextLine = sr.ReadLine
				Do Until sNextLine Is Nothing
					i = sNextLine.IndexOf("#")
					' A # at position 0 is not cut, so a line starting with # is logged whole
					' rather than as an empty line.
					If i > 0 Then 'do not write a # symbol if at the start of the line (might create problems)
						sNextLine = sNextLine.Substring(0, i)
					End If
					swOutput.WriteLine(sNextLine)
					sNextLine = sr.ReadLine
				Loop 
				sr.Close()
				
			Catch excep As Exception
				MsgBox("Error! Can't find or open to read the file start.txt " & vbNewLine & vbNewLine & Me.txtSaveDirectory.Text & "start.txt" & vbNewLine & vbNewLine & excep.Message)
				End
			End Try
			
			If optIndividualURLs.Checked Then
				swOutput.WriteLine(vbNewLine & "Downloading the above list of URLs, but not following any links (not crawling)")
			ElseIf optMultipleCrawls.Checked Then 
				swOutput.WriteLine(vbNewLine & "Crawling the above web sites starting from the above list of URLs")
			ElseIf optMultipleSetDepthCrawls.Checked Then 
				swOutput.WriteLine(vbNewLine & "Crawling the above web sites starting from the above list of URLs to a depth of following " & txtMaxCrawlDepth.Text & " links from the home page")
			Else
				swOutput.WriteLine(vbNewLine & "Using the above list of URLs as additional pages to crawl")
			End If
		End If
		
		If optNoMultipleCrawls.Checked Then
			swOutput.WriteLine("URL crawled: " & txtURL.Text)
			swOutput.WriteLine("Crawling URLs matching string: " & txtSiteIdentifierString.Text)
		End If
		
		swOutput.WriteLine("URL crawling limit: " & txtMaxURLs.Text)
		
		If cboMaxURLsPerDay.Text <> "" Then
			swOutput.WriteLine("Speed limit: " & cboMaxURLsPerDay.Text)
		End If
		
		swOutput.Close()
	End Sub
	
	Private Sub StartMultipleCrawls(ByRef sURLListFileName As String)
		'runs a crawl in which each page in the file start.txt is crawled
		Dim sFileNames As String
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		cmdViewCurrentPage.Enabled = True
		cmdCrawl.Enabled = False
		mnuStartCrawl.Enabled = False
		txtDomainNames.Enabled = False
		
		InitialiseSaveModule(txtSaveDirectory.Text, 0, 0)
		
		InitialiseWebPage()
		
		LogCrawlStartInAboutFile(sURLListFileName)
		
		If chkIgnoreRobotsTxt.Checked Then
			bgIgnoreRobotsTxt = True
		Else
			bgIgnoreRobotsTxt = False
		End If
		' Val gives 0 for non-numeric text, so a blank or invalid timeout box yields 0 seconds.
		WebDownload.GetTimeoutSecs = Val(Me.txtTimeout.Text)
		WebDownload.igHeader = cboRequest.SelectedIndex
		
		igTotalLinks = 0 'reset the link counter
		
		If optIndividualURLs.Checked = True Then
			' Depth 0 means only the listed URLs are fetched; robots.txt checking is switched off
			' for this mode and for set-depth crawls.
			igMaxCrawlDepth = 0
			bgIgnoreRobotsTxt = True
		ElseIf optMultipleCrawls.Checked = True Then 
			' Plain multiple crawls use -1, which keeps them apart from any depth typed into the
			' set-depth box.
			igMaxCrawlDepth = -1
		ElseIf optMultipleSetDepthCrawls.Checked = True Then 
			' Copies the depth into the main box so it shows the value in use.
			txtMaxCrawlDepthMain.Text = txtMaxCrawlDepth.Text
			igMaxCrawlDepth = Val(Me.txtMaxCrawlDepth.Text)
			bgIgnoreRobotsTxt = True
		Else
			MsgBox("Error, no multple crawl/download selected!")
			Exit Sub
		End If
		
		'****** Add each link on the start list to the download queue and set up the final link structure files to save the results in:
		AddStartListToDownloadQueueAndSetupMultipleCrawls(sURLListFileName)
		
		' Only crawling modes add their domains to the domain names file; plain downloads of
		' individual URLs do not.
		If optMultipleCrawls.Checked Or optMultipleSetDepthCrawls.Checked Then
			AddSitesToDomainNamesFile()
		End If
		
		sFileNames = txtSaveDirectory.Text & "combinedlinks.txt"
		Crawl() 'works through the list crawling the sites to the specified depth
		' The per-crawl files must be closed before they are read back into combinedlinks.txt.
		CloseSaveModule() 'close the file names that were kept open during the crawl
		
		If sFileNames <> "" Then
			SaveSeparateCrawlFilesToOneFile(sFileNames)
		End If
		
		Me.Text = "Finished " & Format(igTotalLinks, "#,##0") & " pages"
		Me.Cursor = System.Windows.Forms.Cursors.Default
		cmdViewCurrentPage.Enabled = False
		Beep()
		
		' The application ends straight after this report, so a further crawl needs a restart, as
		' the final message tells the user.
		CheckAndReportAnyCrawlErrorsAndInfo()
		
		End
	End Sub
	
	Private Sub StartCrawl()
		Dim i As Integer
		Dim astrFiles() As String
		Dim sFileName As String
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		cmdViewCurrentPage.Enabled = True
		cmdCrawl.Enabled = False
		
		InitialiseSaveModule(txtSaveDirectory.Text, 0, 0)
		
		InitialiseWebPage()
		
		If chkLoadStartList.Checked = True Then
			sFileName = txtSaveDirectory.Text & "start.txt"
			If Not File.Exists(sFileName) Then
				sFileName = ""
				
				' Whichever non-index .txt file comes first in the listing is used as the start
				' list; GetFiles does not guarantee any order.
				astrFiles = Directory.GetFiles(txtSaveDirectory.Text, "*.txt")
				If UBound(astrFiles) >= 0 Then
					For i = 0 To UBound(astrFiles)
						If Replace(astrFiles(i), "/", "\").IndexOf("\index.txt") < 0 And Replace(astrFiles(i), "/", "\").IndexOf("\specialindex.txt") < 0 And Replace(astrFiles(i), "/", "\").IndexOf("\duplicates.txt") < 0 Then
							sFileName = astrFiles(i)
							Exit For
						End If
					Next 
				End If
				
				' If the dialog is cancelled, sFileName stays empty and the About file gets no URL
				' list.
				If sFileName = "" Then
					ofdOpenFile.Title = "Select start list (a plain text file with a list of URLs, one per line - none containing a hash symbol)"
					ofdOpenFile.ShowDialog()
					If ofdOpenFile.FileName <> "" Then
						sFileName = Me.ofdOpenFile.FileName
					End If
				End If
			End If
			LogCrawlStartInAboutFile(sFileName)
		Else
			LogCrawlStartInAboutFile()
		End If
		
		' CompareMethod.Text makes the match case-insensitive. A start URL that is itself a
		' robots.txt file turns robots checking off.
		If InStr(txtURL.Text, "robots.txt", CompareMethod.Text) > 0 Or chkIgnoreRobotsTxt.Checked Then
			bgIgnoreRobotsTxt = True
		Else
			bgIgnoreRobotsTxt = False
		End If
		WebDownload.GetTimeoutSecs = Val(Me.txtTimeout.Text)
		WebDownload.igHeader = cboRequest.SelectedIndex
		igTotalLinks = 0 'reset the link counter
		
		If chkCrawlStartPage.Checked Then
			Call AddNewLinkToDownloadList(s_ShortenLink(txtURL.Text), 1, 0, False)
		End If
		
		If chkLoadStartList.Checked = True Then
			Call AddStartListToDownloadQueue(sFileName)
		End If
		
		Crawl()
		
		CloseSaveModule()
		
		Me.Text = "Finished " & Format(igTotalLinks, "#,##0") & " pages"
		Me.Cursor = System.Windows.Forms.Cursors.Default
		cmdViewCurrentPage.Enabled = False
		Beep()
		
		CheckAndReportAnyCrawlErrorsAndInfo()
		
		End
	End Sub
	
	Private Sub AddStartListToDownloadQueueAndSetupMultipleCrawls(ByRef sFileName As String)
		Dim j As Integer 'for stepping through each link on each line
		Dim SEnteredURL As String
		Dim sDomainName As String
		Dim sNextLine As String 'one line in the start.txt text file
		Dim sr As StreamReader 'hold a text file
		Dim swOutput As StreamWriter 'link ID file name and domain name of page being crawled
		Dim sURLList() As String
		Dim sShortDomainName As String
		
		igCrawls = 0
		
		Try
			sr = New StreamReader(sFileName)
			swOutput = New StreamWriter(sgCrawlerDataFolder & sgProjectName & "\info\CrawlFileNames.txt", True)
			
			sNextLine = sr.ReadLine
			Do Until sNextLine Is Nothing
				If sNextLine <> "" Then
					igCrawls = igCrawls + 1
					
					If sNextLine.IndexOf(vbTab) < 0 Then 'simple list of URLs in start list
						
						' Each start URL is queued under its own crawl number, so its results go
						' to its own link structure file.
						Call AddToDownloadListWithoutChecking(s_ShortenLink(sNextLine), igCrawls) 'try to add it to the download list
						
						'Work out file name:
						sDomainName = s_GetDomainNameFromURL(sNextLine).ToLower
						' Remove www from start
						If InStr(sDomainName, "www.") = 1 Then
							sDomainName = Mid(sDomainName, 4)
						End If
						If InStr(sDomainName, ".") = 1 Then
							sDomainName = Mid(sDomainName, 2)
						End If
						
						igDomainVersions(igCrawls) = 1
						' Versions are stored from index 1; a plain URL line always has exactly
						' one version.
						sgDomainVersion(igCrawls, 1) = sDomainName 'keep domain name without www
						sShortDomainName = sDomainName
					Else
						sURLList = Split(sNextLine, vbTab)
						
						Call AddToDownloadListWithoutChecking(s_ShortenLink(sURLList(0)), igCrawls) 'try to add it to the download list
						
						'Work out file name for results:
						igDomainVersions(igCrawls) = sURLList.GetUpperBound(0)
						
						For j = 1 To igDomainVersions(igCrawls)
							SEnteredURL = sURLList(j)
							' Remove www from start
							If InStr(SEnteredURL, "www.") = 1 Then
								SEnteredURL = Mid(SEnteredURL, 4)
							End If
							
							If SEnteredURL.IndexOf("/") > 0 Then 'a drectory is specified, so keep this as domain name version
								sgDomainVersion(igCrawls, j) = SEnteredURL
							Else
								sDomainName = SEnteredURL.ToLower
								'remove dot from start if a URL is given to create the file name (otherwise sometimes the file name is hidden)
								If sDomainName.IndexOf(".") = 0 Then
									sDomainName = sDomainName.Substring(1)
								End If
								sgDomainVersion(igCrawls, j) = sDomainName
							End If
							
							' The project name uses the first version as entered, with www removed
							' but without lowercasing or dot stripping.
							If j = 1 Then 'base projects on the first domain name version
								sShortDomainName = SEnteredURL
							End If
						Next 
					End If
					
					'Work out the file name for final save of results (based on base domain name)
					sDomainName = sgDomainVersion(igCrawls, 1)
					If sDomainName.IndexOf(".") = 0 Then
						sDomainName = "www" & sDomainName
					End If
					
					If sDomainName.IndexOf("/") > 0 Then
						sDomainName = sDomainName.Substring(0, sDomainName.IndexOf("/"))
					End If
					
					
					' The crawl number keeps names distinct when two lines share a domain, e.g.
					' "abc.com-link structure ID3.txt".
					sgSaveFile(igCrawls) = sDomainName & "-link structure ID" & igCrawls & ".txt"
					
					' CrawlFileNames.txt is appended to, one "short name<TAB>file name" line per
					' crawl, so earlier runs' lines stay in the file.
					swOutput.WriteLine(sShortDomainName & vbTab & sgSaveFile(igCrawls))
				End If
				sNextLine = sr.ReadLine
			Loop 
			
			sr.Close()
			swOutput.Close()
			
		Catch excep As Exception
			MsgBox("Fatal error at page " & igCrawls & "! Can't read " & sFileName & vbNewLine & sNextLine & vbNewLine & excep.Message)
			End
		End Try
		
		' Checked only after the whole list is queued; going over the limit ends the application.
		If igTotalLinks > 1000000 Then
			MsgBox("Error! More links  than can be loaded!")
			End
		End If
	End Sub
	
	Private Sub AddStartListToDownloadQueue(ByRef sFileName As String)
		Dim i As Integer 'for counting the number of lines in start.txt
		Dim j As Integer 'for stepping through each link on each line
		Dim sr As StreamReader 'hold a text file
		Dim sNextLine As String 'one line in the start.txt text file
		Dim astrStartListURLs() As String
		Dim aiStartListLineOrder() As Integer
		Dim arnStartListLineOrderRandomSequence() As Double
		Dim bMendeleyURLSeen As Boolean = False
		Dim bAcademiaSettingsApplied As Boolean = False
		Dim iLinesInFile As Integer
		
		iLinesInFile = i_CountLinesInFile(sFileName)
		
		If iLinesInFile < 1 Then
			Exit Sub
		End If
		
		' Entries are 1-based and slot 0 is unused. Blank lines are skipped, so only the first i
		' slots are filled.
		ReDim astrStartListURLs(iLinesInFile)
		ReDim aiStartListLineOrder(iLinesInFile)
		ReDim arnStartListLineOrderRandomSequence(iLinesInFile)
		
		'****** Read in the list of URLs in the file start.txt
		Try
			sr = New StreamReader(sFileName)
			sNextLine = sr.ReadLine
			Do Until sNextLine Is Nothing
				sNextLine = sNextLine.Trim
				If sNextLine <> "" Then
					i = i + 1
					astrStartListURLs(i) = sNextLine
					aiStartListLineOrder(i) = i
					arnStartListLineOrderRandomSequence(i) = Rnd
				End If
				sNextLine = sr.ReadLine
			Loop 
		Catch excep As Exception
			MsgBox("Error! Can't find or open to read the file start.txt " & vbNewLine & Me.txtSaveDirectory.Text & "start.txt" & vbNewLine & excep.Message)
			End
		End Try
		sr.Close()
		
		'****** Shuffle the list of URLs so they are entered in the download queue in a random order
		Call Sort.QuickSortDoubleViaIndex(arnStartListLineOrderRandomSequence, aiStartListLineOrder, 1, i)
		For j = 1 To i
			' Once a mendeley.com catalogue URL has been seen, neither site check in this block
			' runs again, so the question is asked at most once per list.
			If Not bMendeleyURLSeen Then
				If chkHTMLForFileDuplication.Checked AndAlso astrStartListURLs(aiStartListLineOrder(j)).IndexOf(".academia.edu/users/") > 0 AndAlso astrStartListURLs(aiStartListLineOrder(j)).IndexOf("/stats") > 0 Then
					chkHTMLForFileDuplication.Checked = False
					' The delay is only raised to 1000 ms, never lowered, if the user already set
					' a longer one.
					If Val(txtMillisecsDelay.Text) < 1000 Then
						txtMillisecsDelay.Text = "1000"
					End If
					' Lets the form repaint the changed settings before queuing continues.
					System.Windows.Forms.Application.DoEvents()
				End If
				
				If chkHTMLForFileDuplication.Checked AndAlso astrStartListURLs(aiStartListLineOrder(j)).IndexOf(".mendeley.com/catalog/") > 0 Then
					If MsgBox("Disable duplicate checking for this crawl? [YES if dowloading the URLs rather than crawling the site]", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
						chkHTMLForFileDuplication.Checked = False
						System.Windows.Forms.Application.DoEvents()
					End If
					bMendeleyURLSeen = True
				End If
			End If
			
			If Not bAcademiaSettingsApplied AndAlso astrStartListURLs(aiStartListLineOrder(j)).IndexOf(".academia.edu") > 0 Then
				If Val(Me.txtMillisecsDelay.Text) < 1000 Then
					Me.txtMillisecsDelay.Text = "1000"
				End If
				' Makes this academia.edu adjustment run once, however many academia.edu URLs the
				' list holds.
				bAcademiaSettingsApplied = True
				optUTF8.Checked = True
				System.Windows.Forms.Application.DoEvents()
			End If
			
			If astrStartListURLs(aiStartListLineOrder(j)).IndexOf("researchgate") >= 0 Then
				optUTF8.Checked = True
				If Val(txtMillisecsDelay.Text) < 1000 Then
					txtMillisecsDelay.Text = "1000"
				End If
				Dim ResearchGateTurboMode As Boolean = False
				If ResearchGateTurboMode Then
					txtMillisecsDelay.Enabled = False
				End If
			End If
			
			' Every shuffled URL is queued under crawl number 1, unlike the multiple-crawl setup,
			' which queues each under its own number.
			Call AddToDownloadListWithoutChecking(s_ShortenLink(astrStartListURLs(aiStartListLineOrder(j))), 1) 'try to add it to the download list
		Next 
		
		If igTotalLinks > 1000000 Then
			MsgBox("Error! More links in start.txt than can be loaded!")
			End
		End If
	End Sub
	
	Private Sub CheckAndReportAnyCrawlErrorsAndInfo()
		Dim sData As String 'Holds the data which is saved in the "about.txt" text file
		
		' The check runs only when exactly ten links were crawled, matching the pattern of a
		' repeated first page.
		If igLinksCrawled = 10 Then
			If sgLinks(2) = sgLinks(3) And sgLinks(8) = sgLinks(9) Then 'there are no new links, the first page has been crawled twice = Requests are not reaching the internet
				Me.Text = "Finished, but possible error!"
				sData = "SocSciBot thinks that it cannot operate on your computer network because either:" & vbNewLine & vbNewLine & "             (a) you are not connected to the Internet" & vbNewLine & "             (b) you are connected to the Internet through a proxy server or non-standard port, or have protected internet access" & vbNewLine
				sData = sData & vbNewLine & "If (b) is true then you must either use another computer network or ask the person in charge of your network to give your computer direct access to port 80, bypassing the proxy cache. " & vbNewLine & vbNewLine & "SocSciBot is very sorry for this problem."
				MsgBox(sData, MsgBoxStyle.Critical, "SocSciBot unable to operate!")
			End If
		End If
		
		If igLinksCrawled = 1 Then
			MsgBox("SocSciBot only found one page in your site!" & vbNewLine & vbNewLine & "This may be because:" & vbNewLine & vbNewLine & " (a) There is only one page in the site" & vbNewLine & vbNewLine & " (b) You have mis-typed the home page URL" & vbNewLine & vbNewLine & " (c) There are no links in the site home page, or SocSciBot cannot find the links (e.g. if they are in Java or JavaScript or Flash)" & vbNewLine & vbNewLine & " (d) Your internet connection uses a proxy server (if this is true then no crawls will work). This can often be solved by asking the network administrators to ""unblock port 80"" or using a personal home computer to crawl from." & vbNewLine & vbNewLine & "Sorry about this problem.")
		End If
		
		' Format with an empty pattern writes each count as a plain number without separators.
		sData = "The downloads/crawls have now finished." & vbNewLine & vbNewLine & _
			Format(igPageOK, "") & " valid used HTML pages" & vbNewLine & _
			Format(igPageRedirect, "") & " HTTP or HTML redirects to other URLs" & vbNewLine & _
			Format(igPageBanned, "") & " pages not crawled due to robots.txt or the banned file" & vbNewLine & _
			Format(igPageBadPattern, "") & " pages not crawled due to matching unwanted file name extension or name patterns" & vbNewLine & _
			Format(igPageTempProblem, "") & " pages not found due to apparently temporary problems (e.g., server busy) (some of these may be counted multiple times)" & vbNewLine & _
			Format(igPagePermanentProblem, "") & " pages not found due to permanent problems (e.g., non-HTML or page missing)" & vbNewLine & _
			Format(igPageDuplicate, "") & " valid HTML pages not used because of duplication with a previous identical page with a different URL" & vbNewLine & _
			vbNewLine & "To crawl another site, first close down SocSciBot and then start it up again." & vbNewLine & vbNewLine & "If you have finished crawling all sites, please start up SocSciBot Tools from the same folder as SocSciBot and use it to analyse the data." & vbNewLine & vbNewLine & "SocSciBot will now shut down."
		
		LogCrawlEndInAboutFile(sData)
		MsgBox(sData)
	End Sub
	
	'click handlers:
	Private Sub cmdCrawl_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCrawl.Click
		' An empty main depth box leaves igMaxCrawlDepth at whatever value it already held.
		If Me.txtMaxCrawlDepthMain.Text <> "" Then
			igMaxCrawlDepth = Val(Me.txtMaxCrawlDepthMain.Text)
		End If
		
		StartCrawl()
	End Sub
	
	Private Sub cmdEnd_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdEnd.Click
		If MsgBox("Are you sure that you want to end?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal) = MsgBoxResult.Yes Then
			End
		End If
	End Sub
End Class
