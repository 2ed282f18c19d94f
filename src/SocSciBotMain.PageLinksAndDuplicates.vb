' Handles each downloaded page for the crawl and sets up the crawler form. After a download, the
' link routine first asks the strong check and then, if enabled, the weak check whether the page
' repeats an earlier one. A duplicate is recorded and its size zeroed; any other page has its
' links queued and written to the link results stream. Both checks share httpClass.sgHTML,
' WebDownload.PageSize and the per-link arrays indexed by igCurrentLink, and they restore the
' current page after fetching an older one. Option Compare Text makes string "=" and InStr without
' a compare argument case-insensitive throughout.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class SocSciBotMain
	Inherits System.Windows.Forms.Form
	
	Private Sub PrintLinksInCurrentPageAndAddToDownloadList(ByVal sShortURLValue As String)
		
		Dim bFirstLinkChecked As Boolean
		Dim iCount As Integer
		Dim sLink As String
		Dim sSaveLink As String
		Dim sShortURL As String

        ' Mid takes the first two characters of the save directory, such as "C:", as the drive. A
        ' low reading only shows a warning; the routine carries on.
        If f_DriveFreeSpace(Mid(txtSaveDirectory.Text, 1, 2)) < 5000000000 Then
            MsgBox("Less than 5Gb drive space free!")
        End If

        bFirstLinkChecked = False

        sShortURL = sShortURLValue
        sSaveLink = sShortURLValue

        If Mid(sSaveLink, 1, 1) = "." Then
            sSaveLink = "www" & sSaveLink
        End If

        ' The strong check always runs when either box is ticked. The weak check runs only when
        ' its box is ticked and the strong check found no match.
        If (chkHTMLForFileDuplication.Checked Or chkWeakHTML.Checked) Then
            ' check for duplicate HTML files
            bgDuplicatePage = b_IsStrongDuplicate(sShortURL)
            If chkWeakHTML.Checked And (Not bgDuplicatePage) Then
                bgDuplicatePage = b_IsWeakDuplicate(sShortURL)
            End If
        End If

        ' Zeroing the size keeps this entry from matching later non-empty pages, because both
        ' checks compare only against entries of equal size.
        If bgDuplicatePage Then
            ' This page has the same content as an earlier one
            SaveIDToDuplicateList()
            igPreviousFileWasDuplicate = True
            igSize(igCurrentLink) = 0
        Else

            ' The ETag is stored per link before the page is scanned.
            sgETag(igCurrentLink) = WebDownload.ETag

            ' All pages need trawling for links
            WebDownload.ListLinks(httpClass.sgHTML, httpClass.sgURL)

            ' Links are numbered from 1 to LinkCount as filled by ListLinks just above.
            For iCount = 1 To WebDownload.LinkCount

                sLink = s_ShortenLink(WebDownload.sgLink(iCount))
                ' When this flag is set, only the first link is tested. If that link lacks the
                ' cache host, it is stored and the routine returns before any link is queued or
                ' written. bFirstLinkChecked becomes True only after that first test passes.
                If bgExitOnExternalLink Then
                    If Not bFirstLinkChecked Then
                        If InStr(sLink, "wwwcache.ja.net") = 0 Then
                            sgExternalLink = sLink
                            Exit Sub
                        End If
                        bFirstLinkChecked = True
                    End If
                End If

                ' Any link containing "_vti" is neither queued nor written.
                If InStr(sLink, "_vti") < 1 Then

                    ' The link is queued before ChopHTTPS runs, so the download list gets the
                    ' unchopped https form while the results file gets the chopped form.
                    If chkCrawlLinksInDownloadedPages.Checked Then
                        AddNewLinkToDownloadList(sLink, igLinkCrawl(igCurrentLink), igLinkLevel(igCurrentLink) + 1, False)
                    End If

                    ChopHTTPS(sLink)

                    ' A non-empty area text takes priority. Only when it is empty and the box is
                    ' ticked does the ".ac" or ".edu" test apply. With neither set, every
                    ' surviving link is written.
                    If chkArea.Checked Or txtArea.Text <> "" Then

                        If txtArea.Text <> "" Then

                            If InStr(sLink, txtArea.Text) > 0 Then
                                swgLinkData.WriteLine(vbTab & sLink)
                            End If
                        Else
                            If InStr(sLink, ".ac") > 0 Or InStr(sLink, ".edu") > 0 Then
                                swgLinkData.WriteLine(vbTab & sLink)
                            End If
                        End If
                    Else

                        swgLinkData.WriteLine(vbTab & sLink)

                    End If
                End If

            Next iCount

        End If

    End Sub
    ''' <summary>
    ''' Because the parameter is ByVal, the caller's string is left as it was and the chopped copy
    ''' is returned.
    ''' </summary>
    Private Function s_ChopHTTPS(ByVal sURL As String) As String
        ChopHTTPS(sURL)
        s_ChopHTTPS = sURL
    End Function
    Private Sub ChopHTTPS(ByRef sURL As String)
        If sURL.IndexOf("https://") = 0 Then
            If sURL.IndexOf("https://www") = 0 Then
                sURL = sURL.Substring(11)
            Else
                sURL = sURL.Substring(8)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends one line to a file named after the link results file plus ".issues.text". The file
    ''' is reopened and closed on every call, so each line is on disk straight away. Any exception
    ''' is swallowed so that logging never stops a crawl.
    ''' </summary>
    Private Sub LogIssue(ByRef sMsg As String)
        If bgLogErrorsAndIssues Then
            Try
                Dim swgIssueData As New System.IO.StreamWriter(txtLinkResultsFileName.Text + ".issues.text", True)
                swgIssueData.WriteLine(sMsg)
                swgIssueData.Close()
            Catch ex As Exception
                ' ignore 
            End Try
        End If
    End Sub

	''' <summary>
	''' The modal box holds this handler until OK is pressed. Crawl code that pumps events through
	''' DoEvents therefore waits here.
	''' </summary>
	Private Sub cmdPause_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPause.Click
		MsgBox("Crawl paused. Click OK to resume crawl.")
	End Sub
	
	Private Sub cmdPauseAndUpdateBannedList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPauseAndUpdateBannedList.Click
        ' Shell returns at once, so the message box that follows is what makes the handler wait
        ' for the user to finish editing.
        Shell("Notepad " & txtBannedList.Text, AppWinStyle.NormalFocus)
        MsgBox("Edit the attached file to add the URL that you wish to ban." & vbCrLf & vbCrLf & "    Any URL matching your URLs will not be crawled." & vbCrLf & "    Any URL longer than your URL but matching its start will not be crawled." & vbCrLf & "        e.g. adding mit.edu/frog/ will ban ALL URLs *starting with* mit.edu/frog/ " & _
         "enter a hash # before the URL to match instead anywhere in the URL rathe than just the start" & vbCrLf & vbCrLf & "    Initial http:// or http://www are optional, but safest to include (if the domain name starts with www. then ignore the www but not the dot)." & vbCrLf & "        e.g. for http://www.mit.edu add .mit.edu" & vbCrLf & vbCrLf & _
         "    URLs must be added one per line below a header line in square brackets containing the domain name end." & vbCrLf & "        e.g. for a crawl of www.mit.edu use [mit.edu] and for a crawl of www.univ.example use [univ.example]" & vbCrLf & vbCrLf & vbCrLf & "Click OK only when you have FINISHED updating, saving and closing the file.")

        Dim iPos As Integer
        Dim sUpdatedFile As String = txtBannedList.Text
        ' Scans backwards for the last backslash and swaps the file name for "banned list
        ' updated.txt" in the same folder. "C:\bot\banned.txt" becomes "C:\bot\banned list
        ' updated.txt". With no backslash the path stays as the banned list itself, which the next
        ' test then finds.
        For iPos = Len(sUpdatedFile) To 1 Step -1
            If Mid(sUpdatedFile, iPos, 1) = "\" Then
                sUpdatedFile = Mid(sUpdatedFile, 1, iPos) & "banned list updated.txt"
                Exit For
            End If
        Next iPos
        If Not System.IO.File.Exists(sUpdatedFile) Then
            ' File.Create returns an open stream, and it is closed at once so the empty file is
            ' not left locked.
            System.IO.File.Create(sUpdatedFile).Close()
        End If
        chkUpdateBannedList.CheckState = System.Windows.Forms.CheckState.Checked
	End Sub

    Private Sub cmdViewCurrentPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdViewCurrentPage.Click
        ' Any double quote in the URL is replaced by %22 so it cannot end the quoted argument
        ' passed to explorer.
        Shell("explorer " & """" & Replace(zPARSEURL.s_GetFullURL(s_UncompressShortURL(sgLinks(igCurrentLink))), """", "%22") & """", AppWinStyle.NormalFocus)
    End Sub
	
	Private Sub frmSocSciBot_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		cboRequest.Items.Add("GET")
		cboRequest.Items.Add("WILF Spider")
		cboRequest.Items.Add("Netscape 4.7")
		cboRequest.Items.Add("Internet Explorer 3.01")
		cboRequest.Items.Add("Internet Transfer Control")
		cboRequest.Items.Add("Netscape 4.61")
		cboRequest.Items.Add("IE5")
		' Index 1 selects the second entry added above.
		cboRequest.SelectedIndex = 1
		
		' Each figure is the number of seconds in a day divided by the gap: 86400 / 2 = 43200, / 5
		' = 17280, / 10 = 8640, / 120 = 720. Index 0 below selects the one-per-second rate.
		cboMaxURLsPerDay.Items.Add("86400 (One per second)")
        cboMaxURLsPerDay.Items.Add("43200 (One per 2 secs)")
		cboMaxURLsPerDay.Items.Add("17280 (One per 5 secs)")
		cboMaxURLsPerDay.Items.Add("8640 (One per 10 secs)")
		cboMaxURLsPerDay.Items.Add("720 (One per 120 secs)")
        cboMaxURLsPerDay.SelectedIndex = 0
		
		txtMaxURLs.Text = Format(MAX_LINKS_FOR_SINGLE_CRAWL, "")

		lblVersion.Text = Application.ProductName & " version " & Application.ProductVersion
		lblMaxLinks.Text = "Max links per crawl: " & Format(MAX_LINKS_FOR_SINGLE_CRAWL, "#,###,##0")
        ttToolTips.SetToolTip(chkLoadStartList, "Can load extra start URLs from file at: " & txtSaveDirectory.Text & "start.txt")

		' Encoding.Default is read on the machine running the program, so the tooltip reports that
		' system's own encoding.
		ttToolTips.SetToolTip(optDefault, "On this system the default encoding is " & System.Text.Encoding.Default.EncodingName)
		
		' Default list of URL patterns, one per line. Its last line is plain text rather than a
		' pattern.
		txtRegularExpressions.Text = "/cgi-bin/" & vbCrLf & _
			".cgi" & vbCrLf & _
			".dll" & vbCrLf & _
			"archive" & vbCrLf & _
			"/component/" & vbCrLf & _
			"/calendar/" & vbCrLf & _
			"/ftp/" & vbCrLf & _
			"ftp." & vbCrLf & _
			"/handbook/" & vbCrLf & _
			"hypermail" & vbCrLf & _
			"javadoc" & vbCrLf & _
			"java/doc" & vbCrLf & _
			"/JDK1." & vbCrLf & _
			"/JDK/" & vbCrLf & _
			"/JDK2." & vbCrLf & _
			"/manual/" & vbCrLf & _
			"/manuals/" & vbCrLf & _
			"mirror" & vbCrLf & _
			"/parser.pl/" & vbCrLf & _
			"pipermail" & vbCrLf & _
			"/record=" & vbCrLf & _
			"/roombooking/" & vbCrLf & _
			"sashtml" & vbCrLf & _
			"/search/" & vbCrLf & _
			"/simplecalendar/" & vbCrLf & _
			"sessionid" & vbCrLf & _
			"timetable" & vbCrLf & _
			"twiki" & vbCrLf & _
			"unixhelp" & vbCrLf & _
			"wwwstats" & vbCrLf & _
			"webstats" & vbCrLf & _
			"Start with ""lib"" and also includes a +"
		
		' The email address and message are copied into the text when the form loads. Later
		' changes to those fields are not shown.
		txtEthics.Text = "It follows the robots.txt protocol, the Crawl-delay: parameter and HTML robots metatags" & vbCrLf & " - stops it crawling sites and parts of sites that the owners don't want it to" & vbCrLf & " - stops it saving pages that the owners don't want it to" & vbCrLf & vbCrLf & "It includes your email address " & sgEmailAddress & " (" & sgEmailMessage & ") in every request for a page" & vbCrLf & " - allows the site owner to contact you if they are unhappy" & vbCrLf & " - stops them from having to complain about you to your boss or ISP." & vbCrLf & vbCrLf & "It sends a HTTP warning at the start of the crawl that the site is going to be crawled" & vbCrLf & " - allows the site owner to cancel the crawl or ask you not to do it again" & vbCrLf & vbCrLf & "It has a maximum crawling speed" & vbCrLf & " - prevents SocSciBot from overloading the web server of the site crawled."
		
	End Sub


	Private Sub frmSocSciBot_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		' With Option Strict Off, the Boolean True becomes a Short, and the value is converted
		' back when it is copied to eventArgs.Cancel at the end.
		Dim Cancel As Short = eventArgs.Cancel
		' Any answer other than Yes, including Cancel, keeps the form open. Yes runs End, which
		' stops the process at once, so the final assignment is never reached on that path.
		If MsgBox("Are you sure that you want to end?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
			Cancel = True
            DefInstance.Show()
            MsgBox("Be more careful next time then.")
        Else
			End
        End If
		eventArgs.Cancel = Cancel
	End Sub


	
	Private Sub txtMaxErrors_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMaxErrors.TextChanged
		' Val reads leading digits and ignores the rest: "12abc" gives 12 and an empty box gives
		' 0.
		MAX_ERRORS = Val(txtMaxErrors.Text)
	End Sub
	
	Private Sub txtMaxURLs_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtMaxURLs.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		
		' Setting Cancel keeps focus in the box until the value is accepted. Values over 1,000,000
		' are always refused. Values under 15,000, including an empty box that Val reads as 0,
		' need a Yes to confirm.
		If Val(txtMaxURLs.Text) > 1000000 Then
			MsgBox("You are not allowed to enter a number of pages to crawl larger than" & Str(1000000))
			Cancel = True
        Else
            If Val(txtMaxURLs.Text) < 15000 Then
                If MsgBox("Are you sure you want to change to such a low number of URLs to crawl? " & CStr(Val(txtMaxURLs.Text)), MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
                    Cancel = True
                End If
            End If
        End If
		
		eventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Both results folders follow the save directory. The tooltip joins "start.txt" with no
	''' separator, so the path is only right when the directory ends with a backslash.
	''' </summary>
	Private Sub txtSaveDirectory_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSaveDirectory.TextChanged
		txtLinkResultsFolder.Text = txtSaveDirectory.Text
		txtTextResultsFolder.Text = txtSaveDirectory.Text
        ttToolTips.SetToolTip(chkLoadStartList, "Put the start list file at: " & txtSaveDirectory.Text & "start.txt")

	End Sub
	
    Private Sub txtSite_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSiteIdentifierString.TextChanged
		If Mid(txtSiteIdentifierString.Text, 1, 4) = "www." Then
            txtSiteIdentifierString.Text = Mid(txtSiteIdentifierString.Text, 4)
		End If
	End Sub

	Public Sub txtURL_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtURL.TextChanged
		' Text shorter than 10 characters is ignored, so partly typed URLs do not trigger the
		' updates below.
		If txtURL.Text = "" OrElse txtURL.Text.Length < 10 Then
			Exit Sub
		End If
		' Static, so the message for the second named site is shown at most once while the program
		' runs.
		Static bAcademiaMessageShown As Boolean = False
		
		If txtURL.Text.IndexOf("#") >= 0 AndAlso bgChopURLsAtHash Then
			MsgBox("Sorry, URL cannot contain a hash and has been truncated at the hash.")
            ' Setting Text re-enters this handler with the truncated URL. That nested run does all
            ' the following work before this run continues.
            txtURL.Text = txtURL.Text.Substring(0, txtURL.Text.IndexOf("#"))
		End If

		If sgCrawlName <> "" Then
			txtLinkResultsFileName.Text = txtLinkResultsFolder.Text & sgCrawlName
			txtTextResultsFileName.Text = txtTextResultsFolder.Text & sgCrawlName
		Else
			If InStr(9, txtURL.Text, "/") < 1 Then
				txtLinkResultsFileName.Text = txtLinkResultsFolder.Text & Mid(txtURL.Text, 8)
				txtTextResultsFileName.Text = txtTextResultsFolder.Text & Mid(txtURL.Text, 8)
			Else
				txtLinkResultsFileName.Text = txtLinkResultsFolder.Text & Mid(txtURL.Text, 8, InStr(9, txtURL.Text, "/") - 8)
				txtTextResultsFileName.Text = txtTextResultsFolder.Text & Mid(txtURL.Text, 8, InStr(9, txtURL.Text, "/") - 8)
			End If
		End If
		
		
		' Lets the form repaint the new file names before the site identifier is worked out.
		System.Windows.Forms.Application.DoEvents()
		
		If Mid(txtURL.Text, 1, 7) = "http://" Then
            ' Assigning here raises txtSite_TextChanged, which strips a leading "www" before the
            ' trimming below reads the text.
            txtSiteIdentifierString.Text = Mid(zPARSEURL.s_URLRoot(txtURL.Text), 8)
        Else
            txtSiteIdentifierString.Text = txtURL.Text
        End If
        MakeFileName()

        ' trim a trailing / on the site
        Dim i1, i2 As Integer
        ' The trailing slash is removed only when it is the sole slash: ".x.org/" becomes
        ' ".x.org", but ".x.org/a/" is left alone because the first and last slash differ.
        i1 = InStr(txtSiteIdentifierString.Text, "/")
        i2 = InStrRev(txtSiteIdentifierString.Text, "/")
        If i2 = Len(txtSiteIdentifierString.Text) AndAlso i2 = i1 Then
            txtSiteIdentifierString.Text = Mid(txtSiteIdentifierString.Text, 1, Len(txtSiteIdentifierString.Text) - 1)
        End If

        ' define DomainID
        sgDomainID = txtSiteIdentifierString.Text
        ' For the two named sites, UTF-8 decoding is chosen and the delay is raised to at least
        ' 1000 milliseconds. A larger delay already entered is kept.
        If txtURL.Text.ToLower.IndexOf("researchgate") >= 0 Then
            Me.optUTF8.Checked = True
            If Val(txtMillisecsDelay.Text) < 1000 Then
                txtMillisecsDelay.Text = "1000"
            End If
        End If
        If (Not bAcademiaMessageShown) AndAlso (Me.txtURL.Text.ToLower.IndexOf("academia.edu") >= 0) Then
            MsgBox("Please email support@academia.edu for permission to crawl Academia.edu unless you are crawling a subject. There is also a compulsory crawl delay of 1 sec per page.")
            bAcademiaMessageShown = True
            If Val(txtMillisecsDelay.Text) < 1000 Then
                txtMillisecsDelay.Text = "1000"
            End If
            Me.optUTF8.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the current page has the same size as an earlier one, shares either of two
    ''' checksums with it, and passes a text match on its first or last part. The function's default
    ''' value of False is what the early Return statements give back.
    ''' </summary>
    Private Function b_IsWeakDuplicate(ByRef sShortURL As String) As Boolean
        Dim j As Integer
        Dim iLoadID As Integer
        Dim bLoaded As Boolean
        Dim bWeakSame As Boolean
        Dim iComparisonStart As Integer
        Dim iComparisonEnd As Integer

        Dim iFirstLowerDiff As Integer
        Dim iFirstHigherDiff As Integer
        Dim iStringLength As Integer
        Dim iCount As Integer
        Dim sSourcePage As String
        Dim sLowerPage As String
        Dim sOtherShortURL As String
        Dim sNewURL As String

        ' With On Error, a failing step is logged by LoadEH, and Resume Next continues with the
        ' line after it.
        On Error GoTo LoadEH

        If WebDownload.PageSize < 2 Then
            ' too small to reasonably check for duplication so return false
            Return b_IsWeakDuplicate
        Else
            Call CalculateWeakChecksum()
            ' don't bother checking for duplicates with frameset pages as no content and everything duplicated
            If InStr(httpClass.sgHTML, "/frameset", CompareMethod.Text) > 0 Then
                Return b_IsWeakDuplicate
            End If
        End If

        ' Downloading an older page overwrites httpClass.sgHTML, so the current page is kept here
        ' and written back before the function returns.
        sSourcePage = httpClass.sgHTML
        If Mid(sShortURL, 1, 1) = "." Then
            sNewURL = "www" & sShortURL
        Else
            sNewURL = sShortURL
        End If

        ' compare all files of same length with new file
        For iCount = 1 To igLinksCrawled - 1
            ' igLinkOrder gives the earlier entries in the order they were crawled.
            j = igLinkOrder(iCount)

            ' if size the same then compare more rigorously - for this need to save file
            If WebDownload.PageSize = igSize(j) Then
                If fgHTMLCheck1(igCurrentLink) = fgHTMLCheck1(j) Or fgHTMLCheck2(igCurrentLink) = fgHTMLCheck2(j) Then
                    ' download page (or restore from saved page)
                    bLoaded = True

                    ' download previous page that matches checksum  
                    sOtherShortURL = s_UncompressShortURL(sgLinks(j))
                    If Mid(sOtherShortURL, 1, 1) = "." Then
                        sOtherShortURL = "www" & sOtherShortURL
                    End If

                    If WebDownload.LocalSave Then
                        iLoadID = igLinkSaveID(j)
                        ' In this check only a positive result from i_LoadPage counts as a
                        ' successful reload.
                        If modSaveAndLoadNumerical.i_LoadPage(iLoadID, 1) > 0 Then
                            System.Windows.Forms.Application.DoEvents()
                            If Len(modSaveAndLoadNumerical.sgTempWebPage) <> WebDownload.PageSize Then
                                LogIssue(sOtherShortURL & " " & sgLinks(igCurrentLink) & " size error:" & Str(Len(modSaveAndLoadNumerical.sgTempWebPage)) & " <>" & Str(WebDownload.PageSize))
                            End If
                        Else
                            LogIssue("Could not reload from disk " & sOtherShortURL)
                        End If
                    Else
                        bLoaded = True
                        WebDownload.Download("http://" & sOtherShortURL)
                        modSaveAndLoadNumerical.sgTempWebPage = httpClass.sgHTML
                    End If

                    ' compare current page to previous page selection using text compare
                    bWeakSame = False
                    ' compare the first part of the page
                    iComparisonStart = Int(Val(txtMinPercentSame.Text) / 200 * Len(sSourcePage))
                    If InStr(modSaveAndLoadNumerical.sgTempWebPage, Mid(sSourcePage, 1, iComparisonStart), CompareMethod.Text) = 1 Then
                        bWeakSame = True
                    Else
                        ' compare the last part of the page
                        iComparisonEnd = Len(sSourcePage) - iComparisonStart
                        ' Mid with no length takes everything from iComparisonEnd to the end.
                        ' That is the last part of the page, and it must
                        ' be found somewhere after the first character.
                        If InStr(modSaveAndLoadNumerical.sgTempWebPage, Mid(sSourcePage, iComparisonEnd), CompareMethod.Text) > 1 Then
                            bWeakSame = True
                        End If
                    End If

                    If bWeakSame Then
                        ' find first difference in content
                        iStringLength = Len(sSourcePage)
                        If Len(modSaveAndLoadNumerical.sgTempWebPage) < iStringLength Then
                            iStringLength = Len(modSaveAndLoadNumerical.sgTempWebPage)
                        End If
                        ' Walks both pages one character at a time up to the shorter length. If
                        ' they never differ, the loop leaves iFirstLowerDiff at one past that
                        ' length.
                        For iFirstLowerDiff = 1 To iStringLength
                            If Mid(sSourcePage, iFirstLowerDiff, 1) <> Mid(modSaveAndLoadNumerical.sgTempWebPage, iFirstLowerDiff, 1) Then
                                Exit For
                            End If
                        Next iFirstLowerDiff

                        ' check 5% more text to see if also the same and locatable in other text
                        iFirstHigherDiff = iFirstLowerDiff + Int(Len(sSourcePage) / 20)
                        If iFirstHigherDiff < iStringLength Then
                            If InStr(iFirstLowerDiff, modSaveAndLoadNumerical.sgTempWebPage, Mid(sSourcePage, iFirstHigherDiff), CompareMethod.Text) < iFirstLowerDiff Then
                                bWeakSame = False
                            End If
                        End If

                        If bWeakSame Then
                            ' probable duplicate
                            b_IsWeakDuplicate = True
                            ' "~OK~" marks a match that b_ExpectedEqual expected, and a single "~"
                            ' marks one it did not.
                            If b_ExpectedEqual((sShortURL), sOtherShortURL) Then
                                LogIssue(sOtherShortURL & " ~OK~ " & sShortURL)
                            Else
                                LogIssue(sOtherShortURL & " ~ " & sShortURL)
                            End If
                            ' Puts the current page and its size back, since a download in the
                            ' loop may have replaced them.
                            httpClass.sgHTML = sSourcePage
                            WebDownload.PageSize = Len(sSourcePage)
                            Return b_IsWeakDuplicate
                        End If

                    End If

                End If
            End If
        Next iCount
        httpClass.sgHTML = sSourcePage
        WebDownload.PageSize = Len(sSourcePage)
        Exit Function
LoadEH:
        LogIssue("b_IsWeakDuplicate Error loading " & sOtherShortURL)
        Debug.WriteLine("b_IsWeakDuplicate Error loading " & sOtherShortURL)
        Resume Next

    End Function

    ''' <summary>
    ''' Returns True when an earlier page has the same size, the same strong checksum and equal
    ''' text. A page of size 0 always counts as a duplicate.
    ''' </summary>
    Private Function b_IsStrongDuplicate(ByRef sShortURL As String) As Boolean
        ' Static, so once the user answers Yes the size-error box is not shown again while the
        ' program runs.
        Static bSaveErrorMessageSent As Short
        Dim i As Integer
        Dim iLoadID As Integer
        Dim bLoaded As Boolean
        Dim sSourcePage As String
        Dim sOtherShortURL As String
        Dim sNewURL As String

        On Error GoTo EH
        If WebDownload.PageSize = 0 Then
            Return True
        Else
            Call CalculateStrongChecksum()
            ' don't bother checking for duplicates with frameset pages as no content and everything duplicated
            If InStr(httpClass.sgHTML, "/frameset", CompareMethod.Text) > 0 Then
                Return b_IsStrongDuplicate
            End If
        End If

        If Mid(sShortURL, 1, 1) = "." Then
            sNewURL = "www" & sShortURL
        Else
            sNewURL = sShortURL
        End If
        sSourcePage = httpClass.sgHTML

        ' compare all files of same length with new file
        For i = 1 To igLinksCrawled - 1
            Dim j As Integer
            j = igLinkOrder(i)
            ' The absolute difference equals 0 only when the sizes are equal.
            If Math.Abs(WebDownload.PageSize - igSize(j)) = 0 Then
                If fgHTMLCheck(igCurrentLink) = fgHTMLCheck(j) Then
                    ' download page (or restore from saved page)
                    ' download previous page
                    sOtherShortURL = s_UncompressShortURL(sgLinks(j))
                    If Mid(sOtherShortURL, 1, 1) = "." Then
                        sOtherShortURL = "www" & sOtherShortURL
                    End If

                    If WebDownload.LocalSave Then
                        iLoadID = igLinkSaveID(j)
                        ' Unlike the weak check, a result of 0 from i_LoadPage is treated as a
                        ' successful reload here.
                        If modSaveAndLoadNumerical.i_LoadPage(iLoadID, 1) >= 0 Then
                            System.Windows.Forms.Application.DoEvents()
                            If Len(modSaveAndLoadNumerical.sgTempWebPage) <> WebDownload.PageSize Then
                                LogIssue(sOtherShortURL & " " & sgLinks(igCurrentLink) & " size error:" & Str(Len(modSaveAndLoadNumerical.sgTempWebPage)) & " <>" & Str(WebDownload.PageSize))
                                Debug.WriteLine(sOtherShortURL & " " & sgLinks(igCurrentLink) & " size error:" & Str(Len(modSaveAndLoadNumerical.sgTempWebPage)) & " <>" & Str(WebDownload.PageSize))
                                If Not bSaveErrorMessageSent Then
                                    ' The box shows about the last 11 characters of the reloaded
                                    ' page between "$$" and "$" so its end can be seen.
                                    If MsgBox("Saved page size error! Saved page " & sOtherShortURL & " " & Str(igLinkSaveID(j)) & " has size " & Str(Len(modSaveAndLoadNumerical.sgTempWebPage)) & " but should have size" & Str(igSize(j)) & " The page is:" & vbCrLf & "$$" & Mid(modSaveAndLoadNumerical.sgTempWebPage, Math.Max(1, Len(modSaveAndLoadNumerical.sgTempWebPage) - 10)) & "$", MsgBoxStyle.YesNo, "Click Yes to avoid sending this message again.") = MsgBoxResult.Yes Then
                                        bSaveErrorMessageSent = True
                                    End If

                                End If
                            End If
                        Else
                            LogIssue("Could not reload from disk " & sOtherShortURL)
                        End If
                    Else
                        ' Only this branch replaces httpClass.sgHTML, so bLoaded records that the
                        ' current page must be put back.
                        bLoaded = True
                        WebDownload.Download("http://" & sOtherShortURL)
                        modSaveAndLoadNumerical.sgTempWebPage = httpClass.sgHTML
                    End If

                    ' compare current page to previous page selection
                    If sSourcePage = modSaveAndLoadNumerical.sgTempWebPage Then
                        ' Only unexpected matches are logged. Pairs that b_ExpectedEqual accepts
                        ' pass without a log line.
                        If Not b_ExpectedEqual((sShortURL), sOtherShortURL) Then
                            LogIssue(sOtherShortURL & " = " & sShortURL)
                        End If
                        ' it is the same so return true
                        If bLoaded = True Then
                            httpClass.sgHTML = sSourcePage
                            WebDownload.PageSize = Len(sSourcePage)
                        End If
                        Return True
                    End If
                End If
            End If
        Next i
        If bLoaded = True Then
            httpClass.sgHTML = sSourcePage
            WebDownload.PageSize = Len(sSourcePage)
        End If
        Exit Function
EH:
        ' There is no Resume, so after logging the function returns its current value, which is
        ' False unless it was already set.
        LogIssue("Error in b_IsStrongDuplicate when checking " & sgLinks(igCurrentLink))
    End Function
End Class
