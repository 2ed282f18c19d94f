Option Compare Text
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports System.Threading
Partial Class SocSciBotMain
	Inherits System.Windows.Forms.Form

#Region "crawling"


	Public Sub Crawl()
		' Any runtime error skips just that statement, so one failed page or write never stops the
		' crawl.
		On Error Resume Next

		igPreviousFileWasDuplicate = 0

		Dim bGood As Boolean
		Dim iRecursiveDepth As Integer
		Dim sOriginalURL As String
		Dim sNewURL As String
		Dim sNewDomain As String
		Dim sPreviousHTML As String
		Dim sSaveFile As String = ""


		' With one crawl, every link goes to this one file, opened for appending; setting
		' sSaveFile lets the close after the loop run.
		If igCrawls = 1 Then 'not yet incremented - i.e. first crawl
			swgLinkData = New StreamWriter(txtLinkResultsFileName.Text, True)
			sSaveFile = txtLinkResultsFileName.Text
		End If

		EmailWebmasterNoNotifyOfCrawl()

		' igTotalLinks grows during the loop as retries, redirects and found links are queued, so
		' this is not a fixed count.
		Do While igLinksCrawled < igTotalLinks

			SetNextLink()

			'unshorten sOriginalURL
			sOriginalURL = s_UncompressShortURL(sgLinks(igCurrentLink))
			sNewDomain = zPARSEURL.s_GetDomain(sOriginalURL)
			sNewURL = zPARSEURL.s_GetFullURL(sOriginalURL)

			'track URL being downloaded
			Me.Text = Format(igLinksCrawled, "#,##0") & "/" & Format(igTotalLinks, "#,##0") & ":" & sOriginalURL

			'file - write to links
			If igCrawls > 1 Then
				' With several crawls, each link writes to its own crawl's file. The writer is
				' swapped only when that file changes, and files are reopened for appending so
				' earlier lines are kept.
				If sgSaveFile(igLinkCrawl(igCurrentLink)) <> sSaveFile Then
					'close existing file
					If sSaveFile <> "" Then
						swgLinkData.Close()
					End If

					'open new file
					sSaveFile = sgSaveFile(igLinkCrawl(igCurrentLink))
					swgLinkData = New StreamWriter(Me.txtLinkResultsFolder.Text & sSaveFile, True)
				End If
			End If


			bGood = True
			iRecursiveDepth = 0

			'check if in a banned file type list
			If b_IgnoreURL(sOriginalURL) Then
				bGood = False
				igPageBanned += 1
				LogIssue(sOriginalURL & VB.vbTab & " in banned list.")
			Else
				If chkUsePatternChecking.Checked Then
					If b_FileNameAndFileExtensionPatternAreOK(sOriginalURL) Then
						'no problem
					Else
						igPageBadPattern += 1
						LogIssue(sOriginalURL + vbTab + "match banned patterns")
						bGood = False
					End If
				End If
			End If

			If bGood Then
				If bCheckDiskFirst Then
					MsgBox("CheckDiskFirst not available yet!")
				Else
					'pass by hyperlink? Or import from sourcefile? Yes, in case the downloading is
					' done in the background using a swapfile etc.
					WebDownload.Download(sNewURL)

					'save this page
					Application.DoEvents()
					If igPreviousFileWasDuplicate Then
						igLinkSaveID(igCurrentLink) = modSaveAndLoadNumerical.i_SaveCurrentPage(True)
						' The flag affects only the next save and is then cleared.
						igPreviousFileWasDuplicate = 0
					Else
						igLinkSaveID(igCurrentLink) = modSaveAndLoadNumerical.i_SaveCurrentPage(0)
					End If

					If chkSaveAllPageText.Checked Then
						WebDownload.PrintHTMLWithoutTags(httpClass.sgHTML, Me.txtTextResultsFileName.Text, Me.chkOneBigFile.Checked)
					End If
				End If
			End If 'bgood

			If httpClass.igHttpResponseType = httpClass.HttpOK And bGood = True Then
				'save file size - so Excel can work out the median size
				igSize(igCurrentLink) = WebDownload.PageSize

				' An empty 200 response is treated as a temporary failure, so it can be queued
				' again.
				If WebDownload.PageSize = 0 Then
					httpClass.igHttpResponseType = httpClass.HttpTempDownloadError
				Else

					'we may have downloaded an ad instead here
					If InStr(httpClass.sgHTML, "/body", CompareMethod.Text) < 2 And InStr(httpClass.sgHTML, "/html", CompareMethod.Text) < 2 And iRecursiveDepth < 10 Then
						iRecursiveDepth += 1
						sPreviousHTML = httpClass.sgHTML
						WebDownload.Download(sNewURL)
						igLinkSaveID(igCurrentLink) = modSaveAndLoadNumerical.i_SaveCurrentPage(modSaveAndLoadNumerical.igLastSavedFileID)

						'cope with possibility that even with forcing no-cache, the first request was from a cache
						If InStr(httpClass.sgHTML, "/body", CompareMethod.Text) < 2 And InStr(httpClass.sgHTML, "/html", CompareMethod.Text) < 2 And httpClass.sgHTML <> sPreviousHTML Then
							LogIssue("Warning: " & sOriginalURL & " no /body, no /html and 2 different copies but no download error flagged!")
							httpClass.igHttpResponseType = httpClass.HttpTempDownloadError
						End If
					End If
					If httpClass.igHttpResponseType = httpClass.HttpOK Then
						PrintLinksInCurrentPageAndAddToDownloadList(sOriginalURL)
					End If
				End If
			Else
				igSize(igCurrentLink) = 0
			End If 'was it? If so, proceed with probing + printing

			If bGood Then 'track different response types
				' Link file codes: 1 page saved, 2 gave up after temporary errors, 3 redirect
				' (preceded by a tab-indented line with the target), 5 permanent error or blocked.
				' Duplicates write nothing.
				Select Case httpClass.igHttpResponseType
					Case httpClass.HttpOK	 'Good
						If bgDuplicatePage Then
							igPageDuplicate += 1
						Else
							swgLinkData.WriteLine(s_ChopHTTPS(sOriginalURL) & VB.vbTab & "1")
							igPageOK += 1
						End If
					Case httpClass.HttpPermanentDownloadError 'Bad non-link
						LogIssue(sOriginalURL & vbTab & "fatal download error")
						swgLinkData.WriteLine(s_ChopHTTPS(sOriginalURL) & VB.vbTab & "5")
						igPagePermanentProblem += 1
					Case httpClass.HttpTempDownloadError 'bad (but momentary hopefully!) problem
						igPageTempProblem += 1
						'allow pages with lots of URLs to declare a lot of errors
						'in proportion to how big the site is
						If igTotalLinks > 10 And MAX_ERRORS < 10 Then
							MAX_ERRORS = 10
						End If
						If igTotalLinks > 100 And MAX_ERRORS < 20 Then
							MAX_ERRORS = 20
						End If
						If igTotalLinks > 1000 And MAX_ERRORS < 100 Then
							MAX_ERRORS = 100
						End If
						' Give up once the cap is hit or the queue already holds the maximum URLs.
						' Otherwise the page goes back on the end of the queue.
						If igPageTempProblem >= MAX_ERRORS Or igTotalLinks >= Val((Me.txtMaxURLs.Text)) Then
							swgLinkData.WriteLine(s_ChopHTTPS(sOriginalURL) & VB.vbTab & "2")
							LogIssue(sOriginalURL & vbTab & "non-fatal error downloading, but given up")
						Else
							'add again - to the end of the to do list: will re-check when it gets to it
							igTotalLinks += 1
							sgLinks(igTotalLinks) = sOriginalURL
							igLinkCrawl(igTotalLinks) = igLinkCrawl(igCurrentLink)
							igLinkLevel(igTotalLinks) = igLinkLevel(igCurrentLink)
						End If
					Case httpClass.HttpChangedURL
						'redirection - so note it
						'now add the real link to list to download
						igSize(igCurrentLink) = 0
						' A redirect is recorded and followed only when redirection is on and the
						' target is allowed off-site or matches this crawl's domain. Otherwise
						' nothing is written for the page.
						If chkRedirection.Checked Then
							If chkRedirectOffSite.Checked OrElse b_URLInCurrentSite(httpClass.sgChangedURL, igLinkCrawl(igCurrentLink)) Then
								AddNewLinkToDownloadList(httpClass.sgChangedURL, igLinkCrawl(igCurrentLink), igLinkLevel(igCurrentLink), Me.chkRedirectOffSite.Checked)
								igPageRedirect += 1
								swgLinkData.WriteLine(vbTab & s_ShortenLink(httpClass.sgChangedURL))
								swgLinkData.WriteLine(s_ChopHTTPS(sOriginalURL) & VB.vbTab & "3")
							End If
						End If
				End Select
			Else
				swgLinkData.WriteLine(s_ChopHTTPS(sOriginalURL) & VB.vbTab & "5")
			End If

			CheckCrawlSpeedAndFiles(bGood)
		Loop

		'close in-crawl file if endured that long
		If sSaveFile <> "" Then
			swgLinkData.Close()
		End If

		If Me.chkSaveCSV.Checked Then SaveLinkListCSV(True)
	End Sub
	Private Function b_URLInCurrentSite(sFullURL As String, iCrawl As Integer) As Boolean
		'see if link child of current one needs pasting into textResults
		Dim b_Href_In_Current_Domain As Boolean

		' Domain versions are 1-based. A match anywhere in the URL counts, not only in the host
		' part.
		For i As Integer = 1 To igDomainVersions(iCrawl)
			If (sFullURL.IndexOf(sgDomainVersion(iCrawl, i)) >= 0) Then
				b_Href_In_Current_Domain = True
				Exit For
			End If
		Next
		Return b_Href_In_Current_Domain

	End Function
	Private Sub CheckCrawlSpeedAndFiles(bPageDownloaded As Boolean)
		'sleeps if need be, and saves files if that number have been reached
		Static isecondsIDLastFileSaved As Integer
		Static iSecondsPer100URLs As Integer
		Static iTimeLastPageDownload As Integer = i_SecondsSinceMidnight()

		Dim iTimeSinceLastPageDownload As Integer
		Dim isecondsUntilNextFileSave As Integer

		Application.DoEvents()

		If bPageDownloaded AndAlso Me.txtMillisecsDelay.Text <> "" Then
			If Val(txtMillisecsDelay.Text) > 0 Then
				ResponsiveSleep(Val(txtMillisecsDelay.Text))
			End If
		End If

		' For an Integer, Nothing means 0, so this also fires when the stored time is exactly
		' midnight.
		If isecondsIDLastFileSaved = Nothing Then
			isecondsIDLastFileSaved = i_SecondsSinceMidnight()
		End If

		If chkUpdateBannedList.Checked Then
			b_IgnoreURL("")
			chkUpdateBannedList.CheckState = CheckState.Unchecked
		End If

		'check crawling speed and slow down if need be
		If igLinksCrawled Mod 100 = 0 Then
			If igLinksCrawled > 1000 Then
				If Val(Me.cboMaxURLsPerDay.Text) > 0 Then
					' 8640000 is 86400 seconds times 100. For example, a limit of 20000 a day
					' gives 432 secs per 100 URLs. If the last 100 took 300 s, the crawl pauses
					' for 132 s.
					iSecondsPer100URLs = CInt(8640000 / Val(cboMaxURLsPerDay.Text))
					iTimeSinceLastPageDownload = Math.Abs(i_SecondsSinceMidnight() - isecondsIDLastFileSaved)
					isecondsUntilNextFileSave = iSecondsPer100URLs - iTimeSinceLastPageDownload
					If isecondsUntilNextFileSave > 0 Then
						' No pause is made when the start URL refers to robots.txt.
						If InStr(txtURL.Text, "robots.txt", CompareMethod.Text) < 1 Then
							Me.Text = "Pausing " & isecondsUntilNextFileSave & " secs to slow crawl to " & iSecondsPer100URLs & " secs per 100 URLs. Natural speed: " & iTimeSinceLastPageDownload
							Application.DoEvents()
							ResponsiveSleep(isecondsUntilNextFileSave * 1000)
						End If
					End If
				End If
			End If
			' This resets the timer on every 100th link, so each pause is measured against the
			' latest block of 100.
			isecondsIDLastFileSaved = i_SecondsSinceMidnight()


			' The CSV is checkpointed every 1000 links as well as at the end.
			If igLinksCrawled Mod 1000 = 0 Then
				If chkSaveCSV.Checked Then
					SaveLinkListCSV(False)
				End If
			End If
		End If

		If bgQuickCrawl Then
			If igLinkLevel(igCurrentLink + 1) = 1 Then
				bgQuickCrawl = False
				If igCurrentLink + 1 < igTotalLinks Then ShuffleLinks(igCurrentLink + 1, igTotalLinks) 'so won't get stuck on infinite shortcut - otherwise quick mode will never stop because the shortcuts loop back to position 2 the queue, such that the crawl isn't complete and hasn't spead out from the home page
			End If
		End If

		If igQuickCrawlMaxSeconds > 0 Then
			' iTimeLastPageDownload is set only on the first call, so this limit counts from the
			' first page in the program run. Cutting igTotalLinks to the current link ends the
			' main loop.
			If i_SecondsSinceMidnight() - iTimeLastPageDownload > igQuickCrawlMaxSeconds Then
				MsgBox("Quitting crawl early - ran out of time! Please ignore next message")
				igTotalLinks = igCurrentLink
			End If
		End If
	End Sub
	Public Sub ResponsiveSleep(iMilliSeconds As Integer)
		'allows the app to sleep for useful periods, but still stays responsive
		Dim i As Integer
		' Long waits are split into 500 ms slices so the form keeps responding. For example, 12000
		' ms gives 24 slices.
		If iMilliSeconds < 5000 Then
			'little sleep, so just sleep
			Thread.Sleep(iMilliSeconds)
			Application.DoEvents()
		Else
			For i = 1 To CType((iMilliSeconds / 500), Integer)
				Thread.Sleep(500)
				Application.DoEvents()
			Next
		End If

	End Sub
	Public Sub MakeFileName()
		'advanced stuff: makes a very technical filename describing the run state
		Dim sFileName As String
		Dim sTimeSinceMidnight As String

		' The run ID is seconds since midnight, so the text and link file names share the same
		' number.
		sTimeSinceMidnight = Format(i_SecondsSinceMidnight(), "####")
		sFileName = txtTextResultsFileName.Text & "-text structure ID " & sTimeSinceMidnight & ".txt"
		txtTextResultsFileName.Text = (sFileName)
		sFileName = txtLinkResultsFileName.Text & "-link structure ID " & sTimeSinceMidnight
		' The suffixes record the settings in force for this run, so result files from different
		' settings don't share a name.
		If chkRedirection.Checked = False Then sFileName += "-nored"
		If chkHTMLForFileDuplication.Checked = False Then sFileName += "-nocHTML"
		If chkWeakHTML.Checked = True Then sFileName += "-wkHTML"

		'technical stuff in the filename
		Select Case cboRequest.SelectedIndex
			Case 0
				sFileName += "-get"
			' Index 1 adds no suffix.
			Case 1 'mozz depreccated
			Case 2
				sFileName += "-Net4.7"
			Case 3
				sFileName += "-IE3"
			Case 4
				sFileName += "-ITC"
			Case 5
				sFileName += "-IE5"
			Case 6
				sFileName += "-other"
		End Select

		' The link name gets ".txt" only here, after all suffixes; the text name got it above.
		Me.txtLinkResultsFileName.Text = sFileName & ".txt"
	End Sub

#End Region
End Class
