' Computes numeric fingerprints of downloaded pages and links, resolves a site's alternative
' domain names from the project's domain-names file, picks the next link to crawl, and handles the
' main form's menus and multiple-crawl options. The page checksum routines read the current page
' from httpClass.sgHTML and write into arrays indexed by igCurrentLink, so the link that
' SetNextLink last chose decides which slot they fill. s_InitialiseMultipleDomains fills
' igDomainVersions and sgDomainVersion for one crawl number and may append a new site to the
' domain-names file. The menu and option handlers set controls and shared settings before
' StartCrawl or StartMultipleCrawls does the crawling.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Friend Class SocSciBotMain
    Inherits System.Windows.Forms.Form

    Private be() As String

    ''' <summary>
    ''' Fingerprints the current page into fgHTMLCheck(igCurrentLink) from its length plus five
    ''' sampled characters. Each sample is uppercased and has 64 taken off, so "A" counts as 1. For
    ''' a 100-character page the offset is 20, and characters 21, 41, 61, 81 and 95 get weights 50,
    ''' 2000, 50000, 400000 and 500000.
    ''' </summary>
    Public Sub CalculateStrongChecksum()
        On Error GoTo ErrorHandler

        Dim dSum As Double
        Dim dCheckSum As Double
        Dim iLen As Integer
        Dim iOffset As Integer
        Dim iCurrent As Integer
        ' Mid without a length returns the rest of the string, and Asc then reads only its first
        ' character, so each Mid/Asc pair below samples one character.
        iLen = Len(httpClass.sgHTML)
        iOffset = Int(iLen / 5)
        If iLen > 5 Then
            dSum = iLen + (Asc(UCase(Mid(httpClass.sgHTML, iOffset + 1))) - 64) * 50
            dCheckSum = Asc(UCase(Mid(httpClass.sgHTML, (2 * iOffset) + 1))) - 64
            dSum = dSum + (dCheckSum * 40 * 50)
            dCheckSum = Asc(UCase(Mid(httpClass.sgHTML, (3 * iOffset) + 1))) - 64
            dSum = dSum + (dCheckSum * 25 * 2000)
            dCheckSum = Asc(UCase(Mid(httpClass.sgHTML, (4 * iOffset) + 1))) - 64
            dSum = dSum + (dCheckSum * 20 * 20000)
            dCheckSum = Asc(UCase(Mid(httpClass.sgHTML, iLen - 5))) - 64
            fgHTMLCheck(igCurrentLink) = dSum + (dCheckSum * 500000)
        Else
            ' Short pages skip sampling: the length goes into fgHTMLCheck1 and fgHTMLCheck is
            ' built from that value and the uppercased character codes.
            fgHTMLCheck1(igCurrentLink) = iLen
            For iCurrent = 1 To iLen
                fgHTMLCheck(igCurrentLink) = (fgHTMLCheck1(igCurrentLink) * 100) + Asc(UCase(Mid(httpClass.sgHTML, iCurrent, 1)))
            Next iCurrent
        End If
        Exit Sub

' Any runtime error, such as Asc on an empty sample, is logged with the current link's URL and the
' method returns without a new checksum.
ErrorHandler:
        LogIssue("Error calculatestrongchecksum with " & sgLinks(igCurrentLink))
    End Sub
    ''' <summary>
    ''' Runs the strong checksum first and then builds two looser fingerprints, fgHTMLCheckPart1 and
    ''' fgHTMLCheckPart2, from only the leading share of the page set by txtMinPercentSame. Pages
    ''' whose leading parts match can then be compared even if their endings differ. This method has
    ''' no error handler, so a failing Asc here reaches the caller.
    ''' </summary>
    Public Sub CalculateWeakChecksum()
        CalculateStrongChecksum()

        Dim dSum As Double
        Dim dCheckSum As Double
        Dim iLen As Integer
        Dim iOffset As Integer
        Dim iCurrent As Integer
        iLen = Int(Val(txtMinPercentSame.Text) * Len(httpClass.sgHTML) / 200)  '/200 because the length is divided by two to avoid overflows and again by 100
        ' Example: 90 percent on a 1000-character page gives iLen 450 and offset 90. Part 1
        ' samples positions 91, 180, 270, 360 and 450, and part 2 samples 540 through 900, so the
        ' two parts together cover the first 90 percent.
        iOffset = Int(iLen / 5)
        If iLen > 5 Then
            dSum = iLen + (Asc(UCase(Mid(httpClass.sgHTML, iOffset + 1))) - 64) * 50
            dCheckSum = Asc(UCase(Mid(httpClass.sgHTML, (2 * iOffset)))) - 64
            dSum = dSum + (dCheckSum * 40 * 50)
            dCheckSum = Asc(UCase(Mid(httpClass.sgHTML, (3 * iOffset)))) - 64
            dSum = dSum + (dCheckSum * 25 * 2000)
            dCheckSum = Asc(UCase(Mid(httpClass.sgHTML, (4 * iOffset)))) - 64
            dSum = dSum + (dCheckSum * 20 * 20000)
            dCheckSum = Asc(UCase(Mid(httpClass.sgHTML, (5 * iOffset)))) - 64
            fgHTMLCheckPart1(igCurrentLink) = dSum + (dCheckSum * 500000)

            dSum = iLen + (Asc(UCase(Mid(httpClass.sgHTML, (6 * iOffset)))) - 64) * 50
            dCheckSum = Asc(UCase(Mid(httpClass.sgHTML, (7 * iOffset)))) - 64
            dSum = dSum + (dCheckSum * 40 * 50)
            dCheckSum = Asc(UCase(Mid(httpClass.sgHTML, (8 * iOffset)))) - 64
            dSum = dSum + (dCheckSum * 25 * 2000)
            dCheckSum = Asc(UCase(Mid(httpClass.sgHTML, (9 * iOffset)))) - 64
            dSum = dSum + (dCheckSum * 20 * 20000)
            dCheckSum = Asc(UCase(Mid(httpClass.sgHTML, (10 * iOffset)))) - 64
            fgHTMLCheckPart2(igCurrentLink) = dSum + (dCheckSum * 500000)
        Else
            ' When iLen is 5 or less, including 0 from a blank or non-numeric percentage, part 1
            ' folds characters 1 to iLen and part 2 folds the next iLen characters, each code
            ' added after multiplying the running value by 100.
            fgHTMLCheckPart1(igCurrentLink) = iLen
            For iCurrent = 1 To iLen
                fgHTMLCheckPart1(igCurrentLink) = (fgHTMLCheckPart1(igCurrentLink) * 100) + Asc(UCase(Mid(httpClass.sgHTML, iCurrent, 1)))
            Next iCurrent

            fgHTMLCheckPart2(igCurrentLink) = iLen
            For iCurrent = iLen + 1 To iLen * 2
                fgHTMLCheckPart2(igCurrentLink) = (fgHTMLCheckPart2(igCurrentLink) * 100) + Asc(UCase(Mid(httpClass.sgHTML, iCurrent, 1)))
            Next iCurrent
        End If
    End Sub
    ''' <summary>
    ''' Looks up the site in the domain-names file, where a line is either a single domain or
    ''' tab-separated equivalent domains. Every equivalent longer than four characters becomes a
    ''' version in sgDomainVersion. An unknown site becomes its own single version and is appended
    ''' to the file. The return value is the version count, a colon, and the matched line or domain.
    ''' </summary>
    Public Function s_InitialiseMultipleDomains(ByRef sSiteIdentifier As String, Optional ByVal iCrawlNumber As Integer = 1) As String
        ' Returns the full domain name and version.
        ' Works out the initialisation parameters for a domain.
        ' Passed the domain name it returns the next available version for a filename, It takes the domain name
        ' and identifies the number of previous versions from the domain names text file
        '  iCrawlNumber - records the number of the crawl into the crawled file
        On Error GoTo ErrorHandler

        Dim iNum, iTab1, iTab2, iFilesInDomainList As Integer
        Dim sLine, sOneDomain, sTemp, sDomainToSearchFor As String
        Dim sStreamReader As StreamReader
        Dim sFilesInDomainList As String
        Dim sOurStreamWriter As StreamWriter


        'Need to remove www. for the checking procedure
        If Mid(sSiteIdentifier, 1, 4) = "www." And InStr(sSiteIdentifier, "/") < 1 Then
            sDomainToSearchFor = Mid(sSiteIdentifier, 5)
        Else
            sDomainToSearchFor = sSiteIdentifier
        End If

        'Read the existing domain name file into a massive variable
        If Len(txtDomainNames.Text) > 6 Then
            sStreamReader = New StreamReader(txtDomainNames.Text)
            sLine = sStreamReader.ReadLine()
            Do Until sLine Is Nothing
                If sLine <> "" Then sFilesInDomainList = sFilesInDomainList & sLine & vbLf
                sLine = sStreamReader.ReadLine()
            Loop
            sStreamReader.Close()

            ' The loop bound is taken by s_GetLine from index 0 of the collected text.
            iFilesInDomainList = Val(s_GetLine(sFilesInDomainList, 0))
        End If
        'Loop through the variable until the line is found or the number of found domains are exceeded
        For iNum = 1 To iFilesInDomainList
            sTemp = s_GetLine("", iNum)
            iTab1 = InStr(sTemp, vbTab)
            If iTab1 > 0 Then
                sOneDomain = Mid(sTemp, 1, iTab1 - 1)
                If sOneDomain = sDomainToSearchFor Then
                    iTab1 = 0
                    While iTab1 >= 0
                        iTab2 = InStr(iTab1 + 1, sTemp, vbTab)
                        If iTab2 > 0 Then
                            sOneDomain = Mid(sTemp, iTab1 + 1, iTab2 - iTab1 - 1)
                        Else
                            iTab2 = -1
                            sOneDomain = Mid(sTemp, iTab1 + 1)
                        End If
                        If Len(sOneDomain) > 4 Then
                            ' The count is added to rather than reset, so versions from earlier
                            ' calls for the same crawl number stay in place.
                            igDomainVersions(iCrawlNumber) = igDomainVersions(iCrawlNumber) + 1
                            sgDomainVersion(iCrawlNumber, igDomainVersions(iCrawlNumber)) = sOneDomain
                        Else
                            Debug.WriteLine("Initialise multiple domains: funny domain:" & sOneDomain)
                        End If
                        iTab1 = iTab2

                    End While
                    s_InitialiseMultipleDomains = Format(igDomainVersions(iCrawlNumber), "") & ": " & sTemp
                    Exit Function
                End If
            Else
                If sTemp = sDomainToSearchFor Then
                    igDomainVersions(iCrawlNumber) = 1
                    sgDomainVersion(iCrawlNumber, 1) = sDomainToSearchFor
                    s_InitialiseMultipleDomains = "1:" & sDomainToSearchFor
                    Exit Function
                End If
            End If
        Next iNum

        'Loop has ended and there is still no match
        sgDomainVersion(iCrawlNumber, 1) = sDomainToSearchFor
        ' Both the not-found path and the single-name match leave exactly one version for this
        ' crawl.
        igDomainVersions(iCrawlNumber) = 1 'make it so that its only collecting one version of a file
        If Mid(txtDomainNames.Text, 1, 7) <> "http://" Then
            sOurStreamWriter = New StreamWriter(txtDomainNames.Text, True) 'appended to the end of the file
            sOurStreamWriter.WriteLine(sSiteIdentifier)
            sOurStreamWriter.Close()
        End If
        s_InitialiseMultipleDomains = "1:" & sDomainToSearchFor
        Exit Function


' Domain-name problems are fatal: after the message, End stops the whole program.
ErrorHandler:
        MsgBox("Fatal error! There is a problem with domain names, probably reading or writing to the file " & txtDomainNames.Text & vbCrLf & vbCrLf & Err.Description)
        End
    End Function
	
	
	
	
    ''' <summary>
    ''' Same sampling and weights as CalculateStrongChecksum, applied to a link string and returned
    ''' instead of stored. Links of five characters or fewer are folded into the result one
    ''' character at a time, so "ab" gives 2, then 265, then 26566. An empty link returns 0.
    ''' </summary>
    Private Function f_linkCheckSum(ByRef sCompressedLink As String) As Double

        Dim dSum As Double
        Dim dCheckSum As Double
        Dim iLen As Integer
        Dim iOffset As Integer
        Dim iCurrent As Integer
        iLen = Len(sCompressedLink)
        iOffset = Int(iLen / 5)
        If iLen > 5 Then
            dSum = iLen + (Asc(UCase(Mid(sCompressedLink, iOffset + 1))) - 64) * 50
            dCheckSum = Asc(UCase(Mid(sCompressedLink, (2 * iOffset) + 1))) - 64
            dSum = dSum + (dCheckSum * 40 * 50)
            dCheckSum = Asc(UCase(Mid(sCompressedLink, (3 * iOffset) + 1))) - 64
            dSum = dSum + (dCheckSum * 25 * 2000)
            dCheckSum = Asc(UCase(Mid(sCompressedLink, (4 * iOffset) + 1))) - 64
            dSum = dSum + (dCheckSum * 20 * 20000)
            dCheckSum = Asc(UCase(Mid(sCompressedLink, iLen - 5))) - 64
            f_linkCheckSum = dSum + (dCheckSum * 500000)
        Else
            f_linkCheckSum = iLen
            For iCurrent = 1 To iLen
                f_linkCheckSum = (f_linkCheckSum * 100) + Asc(UCase(Mid(sCompressedLink, iCurrent, 1)))
            Next iCurrent
        End If
    End Function
	
	
	'Function to return free space in drive.
	
    Public Function f_DriveFreeSpace(ByRef sDriveLetter As String) As Single
        ' A bare letter such as "C" becomes "C:" so GetDriveName can resolve it. Anything longer
        ' is passed on as a path whose drive is then looked up.
        If Len(sDriveLetter) = 1 Then sDriveLetter = sDriveLetter & ":"
        ' Late-bound calls to the Scripting.FileSystemObject COM object rely on Option Strict Off.
        Dim oFSO As Object = CreateObject("Scripting.FileSystemObject")
        Dim oDisk As Object = oFSO.GetDrive(oFSO.GetDriveName(sDriveLetter))
        f_DriveFreeSpace = oDisk.FreeSpace

    End Function
    ''' <summary>
    ''' Advances igCurrentLink according to LINK_CRAWLING_ALGORITHM and records each visited link in
    ''' igLinkOrder so that the random mode can avoid repeats.
    ''' </summary>
    Public Sub SetNextLink()
        Dim igLoop As Integer
        Select Case LINK_CRAWLING_ALGORITHM
            Case ALGORITHM_BREADTH_FIRST
                'Crawl the links in the order that they arrive
                igCurrentLink = igCurrentLink + 1
                igLinksCrawled = igLinksCrawled + 1
                igLinkOrder(igCurrentLink) = igCurrentLink
            Case ALGORITHM_RANDOM
                'Finds links in a random order
                igCurrentLink = 0
                Randomize()
                ' Random picks in the range 1 to igTotalLinks are redrawn until one is not already
                ' in igLinkOrder. At least one link must still be uncrawled, otherwise this loop
                ' never ends.
                Do Until igCurrentLink <> 0
                    igCurrentLink = Int(Rnd() * igTotalLinks) + 1
                    For igLoop = 1 To igLinksCrawled
                        If igLinkOrder(igLoop) = igCurrentLink Then
                            igCurrentLink = 0
                            Exit For
                        End If
                    Next igLoop
                Loop
                igLinksCrawled = igLinksCrawled + 1
                igLinkOrder(igLinksCrawled) = igCurrentLink
            Case Else
				MsgBox("Error in SetNextLink, LINK_CRAWLING_ALGORITHM not found!")
            End Select
        End Sub
		
		
    ''' <summary>
    ''' Example: ".x.org/dept" is cut at the first slash to ".x.org", and its single leading dot is
    ''' removed before "webmaster@" is added. The result always keeps the site's own host.
    ''' </summary>
    Private Function s_WebMasterEmail(ByRef sSiteDescription As String) As String
        'takes a site description and returns the likely email address of the webmaster, but 
        'does not go outside this domain.
        Dim iCount As Integer
        iCount = InStr(sSiteDescription, "/")
        If iCount > 0 Then
            s_WebMasterEmail = Mid(sSiteDescription, 1, iCount - 1)
        Else
            s_WebMasterEmail = sSiteDescription
        End If
        If Len(s_WebMasterEmail) > 0 AndAlso Mid(s_WebMasterEmail, 1, 1) = "." Then
            s_WebMasterEmail = Mid(s_WebMasterEmail, 2)
        End If
        s_WebMasterEmail = "webmaster@" & s_WebMasterEmail
    End Function
	

    ''' <summary>
    ''' The modal message box blocks the form's message loop, which is what holds the crawl until OK
    ''' is pressed.
    ''' </summary>
    Private Sub mnuPauseCrawl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPauseCrawl.Click
        MsgBox("Paused. Click OK to resume.")
    End Sub

    Private Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
        ' End terminates the program immediately, without any further shutdown steps.
        If MsgBox("Are you sure that you want to end?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then End

    End Sub
	
    Private Sub mnuEndCrawl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEndCrawl.Click
        If MsgBox("Are you sure that you want to end?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then End
    End Sub

    Private Sub mnuStartCrawl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuStartCrawl.Click
        ' An empty depth box leaves igMaxCrawlDepth at its previous value.
        If txtMaxCrawlDepthMain.Text <> "" Then igMaxCrawlDepth = Val(txtMaxCrawlDepthMain.Text)
        StartCrawl()
    End Sub

    Private Sub mnuAnalyseHTML_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAnalyseHTML.Click
        Dim frmAnalyseHTMLInstance As New frmAnalyseHTML
        frmAnalyseHTMLInstance.Show()
    End Sub
	
    Private Sub cboRequest_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboRequest.SelectedIndexChanged
        If cboRequest.SelectedIndex = 0 Then
            ' Index 0 of the request type turns off the redirection option; the selected index is
            ' also passed on as the download header mode.
            chkRedirection.Enabled = False
        Else
            chkRedirection.Enabled = True
        End If
        WebDownload.igHeader = cboRequest.SelectedIndex
    End Sub
	
    Private Sub mnuInputDomainNamesList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuInputDomainNamesList.Click
        If MsgBox("Do you wish to import a list of domain names for sites? Click yes if you have a list of domain names for some of the sites that you intend to crawl in this project, and no crawls have already been done", MsgBoxStyle.YesNo) = vbYes Then
            ofdOpenFile.FileName = ""
            ofdOpenFile.Title = "Select the existing domain names list"
            If ofdOpenFile.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso ofdOpenFile.FileName <> "" Then
                ' After two confirmations, the project's domain-names file is replaced by deleting
                ' it and then copying the chosen file into its place.
                If MsgBox("Are you sure you want to delete the existing domain names? This may destroy all your crawl data in the project if you have already crawled sites?", MsgBoxStyle.YesNo) = vbYes Then
                    File.Delete(sgCrawlerDataFolder & sgProjectName & "\info\domain_names.txt")
                    File.Copy(ofdOpenFile.FileName, sgCrawlerDataFolder & sgProjectName & "\info\domain_names.txt")
                End If
            End If
        End If
    End Sub

    Private Sub mnuInputBannedList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuInputBannedList.Click
        ' Only Yes continues; No and Cancel leave the banned list untouched.
        If MsgBox("Do you wish to import a banned list? Click yes if you have a banned list already from previous crawls of a similar set of sites", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal) = vbYes Then
            ofdOpenFile.Title = "Select the existing banned list. It will OVERWRITE THE EXISING ONE AT " & sgCrawlerDataFolder & sgProjectName & "\info\banned.txt"
            If ofdOpenFile.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso ofdOpenFile.FileName <> "" Then
                If MsgBox("Are you sure you want to delete the existing banned list? This will destroy all banned lists from any previous crawls in this project?", MsgBoxStyle.YesNo) = vbYes Then
                    File.Delete(sgCrawlerDataFolder & sgProjectName & "\info\banned.txt")
                    File.Copy(ofdOpenFile.FileName, sgCrawlerDataFolder & sgProjectName & "\info\banned.txt")
                End If
            End If
        End If

    End Sub

    Private Sub mnuSocSciBotTools_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSocSciBotTools.Click

        Dim frmNewBasicToolsInterfaceInstance As New frmNewBasicToolsInterface
        frmNewBasicToolsInterfaceInstance.Show()
        ' The main form is hidden rather than closed, so its state stays in memory while the tools
        ' form is shown.
        Me.Hide()
    End Sub
	
	
    Private Function i_SecondsSinceMidnight() As Integer
        ' Example: 01:02:03 gives 3 + 120 + 3600 = 3723. Values run from 0 to 86399 and restart at
        ' midnight.
        Return Now.Second + Now.Minute * 60 + Now.Hour * 60 * 60
    End Function
	
    Private Sub mnuGoToMySpaceParsing_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGoToMySpaceParsing.Click
        Dim frmMySpaceProfileParsingInstance As New frmMySpaceProfileParsing
        frmMySpaceProfileParsingInstance.Show()
    End Sub
	
	
	
	
    Private Sub optMultipleSetDepthCrawls_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optMultipleSetDepthCrawls.CheckedChanged
        If optMultipleSetDepthCrawls.Checked Then
            cmdLoadURLList.Enabled = True
            txtMaxCrawlDepth.Enabled = True
        End If
    End Sub
	Private Sub optIndividualURLs_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optIndividualURLs.CheckedChanged
		If optIndividualURLs.Checked Then
			
			cmdLoadURLList.Enabled = True
			txtMaxCrawlDepth.Enabled = False
			' Individual URLs are crawled with depth 0, so the depth box is locked at zero.
			txtMaxCrawlDepth.Text = "0"
			
			
		End If
	End Sub
	Private Sub optMultipleCrawls_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optMultipleCrawls.CheckedChanged
        cmdLoadURLList.Enabled = True
        txtMaxCrawlDepth.Enabled = False
	End Sub
	Private Sub optNoMultipleCrawls_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optNoMultipleCrawls.CheckedChanged
		cmdLoadURLList.Enabled = False
		txtMaxCrawlDepth.Enabled = False
	End Sub

    Private Sub cmdCrawlMultipleSitesOrURLs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCrawlMultipleSitesOrURLs.Click
        CrawlMultipleSitesOrURLs()
    End Sub
    ''' <summary>
    ''' Checks that the list holds at least two entries and that a multiple-crawl type is chosen. It
    ''' then writes the list to urllist.txt in the save folder and starts the crawls from that file.
    ''' </summary>
    Private Sub CrawlMultipleSitesOrURLs()
        ' Method triggered when you click cmdCrawlMultipleSitesOrURLs
        ' ideal for loading up a large list of URLs or sites that you need to crawl quickly
        ' Build up a text file with one or possibly two columns. Each row in the file is a single URL, the optional second column
        ' is the depth. The format can be just URLs

        'http://www.live.com/

        'or can have the depth specified as well.

        'http://www.live.com/	2


        Dim sFileName As String = txtSaveDirectory.Text & "urllist.txt"
        If lviURLsAndDomains.Items.Count < 2 Then
            MsgBox("At least 2 sites must be crawled with this interface!")
        ElseIf optNoMultipleCrawls.Checked = True Then
            MsgBox("Please select a multiple crawl type first!")
        Else
            If optIndividualURLs.Checked Then
                ' Individual URLs come from different sites, so hash-chopping is turned off along
                ' with whole-file duplicate detection.
                bgChopURLsAtHash = False
                chkHTMLForFileDuplication.Checked = False ' switch off 100% HTML file duplication for individual URLs as they come from different domains
                ' DoEvents lets the checkbox change be processed before the file is saved and the
                ' crawls start.
                Application.DoEvents()
            End If
            SaveControlToFile(sFileName)
            ' The crawls start only if SaveControlToFile has left a file at the expected path.
            If File.Exists(sFileName) Then
                StartMultipleCrawls(sFileName)
            Else
                MsgBox("Error! No URLs entered to crawl or unable to create file " & sFileName)
            End If
        End If
    End Sub
End Class
