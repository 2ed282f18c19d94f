Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports CalvoLor
Imports Xunit

''' <summary>
''' The link tools (L1-L10) on a two-site project written by hand in the crawler's format (a page's
''' line follows its links): alpha's home links to beta's home (as /index.htm), to its own about
''' page and to other.example; alpha's about page links to beta's home and to beta's bob page;
''' beta's home links to alpha's home and bob; bob links to alpha's about page.
''' </summary>
Public Class LinkToolsTests
    ''' <summary>
    ''' YES_HOME is the answer that standardises home page file names: with it the processed data
    ''' and even the raw beta file lose "/index.htm". NO_HOME and closing the box leave the raw link
    ''' files byte for byte as written, as HomePageDialogNoAndCloseBoxLeaveTheLinkDataAsItIs checks.
    ''' </summary>
    Private Const YES_HOME As String = "YES, standardise home page file names"
    Private Const NO_HOME As String = "NO, leave the link list data as it is"
    Private Const ALPHA As String = "www.alpha.example-link structure ID 100-get"
    Private Const BETA As String = "www.beta.example-link structure ID 200-get"
    ''' <summary>
    ''' Tab-led lines are links, and the untabbed "page&lt;TAB&gt;1" line after them names the page
    ''' they come from. So the first three links are alpha's home's and the next two are its about
    ''' page's. It is a field so that tests can compare the untouched file with it, and L7 derives
    ''' its expected result from it.
    ''' </summary>
    Private Shared ReadOnly sAlphaLinks() As String = {vbTab & "beta.example/index.htm", vbTab & "alpha.example/about.html", vbTab & "other.example/x.html", "alpha.example/" & vbTab & "1",
        vbTab & "beta.example/people/bob.html", vbTab & "beta.example/", "alpha.example/about.html" & vbTab & "1"}

    ''' <summary>Writes the project as the wizard and two crawls leave it; returns the data folder.</summary>
    Private Shared Function s_MakeProject(ByVal sName As String) As String
        ' Paths below are joined by plain concatenation, so the folder name must end in a
        ' separator; L9 trims a trailing "/" when it compares the data folder with the ini file.
        Dim sData As String = s_NewFolder(sName)
        ' Besides the three fixed folders, each crawled domain gets a folder of its own, matching
        ' the two domains listed next.
        For Each sFolder In {"link results", "text results", "info", "alpha.example", "beta.example"}
            Directory.CreateDirectory(sData & "proj/" & sFolder)
        Next
        ' One site per line; SitesIdentifiedFromFileNamesAndAliasDomains adds alias domains after
        ' a tab on the same line.
        File.WriteAllText(sData & "proj/info/domain_names.txt", "alpha.example" & vbCrLf & "beta.example" & vbCrLf)
        ' A text line followed by one bracketed section per domain; L7 appends URL prefixes, which
        ' fall under the last section written.
        File.WriteAllText(sData & "proj/info/banned.txt", "Edit this file to register URLs that you do not wish to crawl." & vbCrLf & "[beta.example]" & vbCrLf)
        File.WriteAllLines(sData & "proj/link results/" & ALPHA & ".txt", sAlphaLinks)
        ' Beta's home (stored as /index.htm) links to alpha's home and to bob, and bob links to
        ' alpha's about page. The index.htm ending is what the YES_HOME answer later rewrites.
        File.WriteAllLines(sData & "proj/link results/" & BETA & ".txt", {vbTab & "alpha.example/", vbTab & "beta.example/people/bob.html", "beta.example/index.htm" & vbTab & "1",
            vbTab & "alpha.example/about.html", "beta.example/people/bob.html" & vbTab & "1"})
        Return sData
    End Function

    ''' <summary>Opens the project in the link tools with the wizard's Analyse LINKS button.</summary>
    Private Shared Function frm_OpenTools(ByVal sData As String) As frmNewBasicToolsInterface
        ' The wizard and tools read this global, so it is set before the wizard form is created.
        sgCrawlerDataFolder = sData
        Dim frmWizard As New frmCrawlWizard
        ' The project name is stored with a trailing backslash; the handler appends file names
        ' straight onto it.
        SetField(frmWizard, "sgActiveProjectName", "proj\")
        o_Call(frmWizard, "cmdSocSciBotTools_Click", Nothing, EventArgs.Empty)
        frmWizard.Dispose()
        ' Last is used because forms left open by another test in the same run would otherwise be
        ' picked first.
        Return Application.OpenForms.OfType(Of frmNewBasicToolsInterface)().Last()
    End Function

    ''' <summary>A fresh stand-in log; s_LogLines waits for the started stand-ins to write to it.</summary>
    Private Shared Function s_NewLog(ByVal sName As String) As String
        ' Each test gets its own folder so lines written by programs started in one test never
        ' reach another's log.
        Dim sLog As String = s_NewFolder(sName & "-log") & "stub.log"
        ' The programs in the stubs folder write their log lines to the file named by this
        ' variable.
        Environment.SetEnvironmentVariable("CALVOLOR_STUB_LOG", sLog)
        Return sLog
    End Function

    ''' <summary>
    ''' Polls up to 100 times at 100 ms, roughly ten seconds, rereading the whole file each time. It
    ''' returns as soon as at least iLines lines are there, else whatever was read last, so a slow
    ''' or missing program shows up as a failed assert rather than a hang.
    ''' </summary>
    Private Shared Function s_LogLines(ByVal sLog As String, ByVal iLines As Integer) As List(Of String)
        Dim lLines As New List(Of String)
        For i As Integer = 1 To 100
            If File.Exists(sLog) Then lLines = File.ReadAllLines(sLog).ToList
            If lLines.Count >= iLines Then Exit For
            Thread.Sleep(100)
        Next
        Return lLines
    End Function

    Private Shared Function s_Lines(ByVal sFile As String) As String()
        Return File.ReadAllLines(sFile)
    End Function

    ''' <summary>
    ''' Runs a named event handler with no sender and empty arguments, as a button or menu click
    ''' would.
    ''' </summary>
    Private Shared Sub Click(ByVal frmForm As Form, ByVal sHandler As String)
        o_Call(frmForm, sHandler, Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' ToList copies the collection first, because disposing a form removes it from OpenForms while
    ''' the loop runs. Only the form types these tests open are disposed.
    ''' </summary>
    Private Shared Sub CloseForms()
        For Each frmOpen In Application.OpenForms.Cast(Of Form).ToList
            If TypeOf frmOpen Is frmNewBasicToolsInterface OrElse TypeOf frmOpen Is Network OrElse TypeOf frmOpen Is frmMySpaceProfileParsing Then frmOpen.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub L1_ReportsComputedOnOpeningAndRecalculatedFromTheMenu()
        Dim sData As String = s_MakeProject("l1")
        Dim sKnown As String = sData & "proj/info/known/"
        ' The answers after the body line up with the messages asserted below: the first "Yes",
        ' the home page choice, and "Yes" to the recalculation question, which is the third
        ' message.
        Dim lShown As List(Of String) = Ui.Run(Sub()
                                                   Dim frmTools = frm_OpenTools(sData)
                                                   Assert.Contains("site interlinking", frmTools.lstMainReports.Items.Cast(Of String))
                                                   ' No report name may start with "Unknown", since
                                                   ' only known sites are listed in domain_names.txt.
                                                   Assert.DoesNotContain(frmTools.lstMainReports.Items.Cast(Of String), Function(s) s.StartsWith("Unknown"))
                                                   Click(frmTools, "mnuRecalculateLinkReports_Click")
                                                   ' A processed link file newer than the extra reports has them rebuilt
                                                   File.SetLastWriteTime(sData & "proj/link results/known/file/" & ALPHA & ".txt", Now.AddDays(-1))
                                                   File.SetLastWriteTime(sData & "proj/link results/known/file/" & BETA & ".txt", Now.AddHours(1))
                                                   File.WriteAllText(sKnown & "file/all links.txt", "")
                                                   o_Call(frmTools, "ShowAllInformationOnReportsWithCurrentOptionsTab")
                                                   Assert.NotEmpty(s_Lines(sKnown & "file/all links.txt"))
                                                   CloseForms()
                                               End Sub, "Yes", YES_HOME, "Yes")
        ' Three messages, so the recalculation asked exactly once and the extra-report rebuild
        ' asked nothing.
        Assert.Equal(3, lShown.Count)
        Assert.StartsWith("Are you sure you want to recalculate", lShown(2))
        ' Counts of one calculation, the second adding nothing: pages, directories, domains, sites
        Assert.Equal({"From" & vbTab & "To" & vbTab & "FileLinks", "alpha.example" & vbTab & "beta.example" & vbTab & "3", "beta.example" & vbTab & "alpha.example" & vbTab & "2"}, s_Lines(sKnown & "file interlinking.txt"))
        ' Directory pairs: alpha's root reaches beta's root and beta's people folder (2), and
        ' beta's root and people folder both reach alpha's root (2).
        Assert.Equal({"From" & vbTab & "To" & vbTab & "DirectoryLinks", "alpha.example" & vbTab & "beta.example" & vbTab & "2", "beta.example" & vbTab & "alpha.example" & vbTab & "2"}, s_Lines(sKnown & "directory interlinking.txt"))
        Assert.Equal({"From" & vbTab & "To" & vbTab & "DomainLinks", "alpha.example" & vbTab & "beta.example" & vbTab & "1", "beta.example" & vbTab & "alpha.example" & vbTab & "1"}, s_Lines(sKnown & "domain interlinking.txt"))
        Assert.Equal({"From" & vbTab & "To" & vbTab & "SiteLinks", "alpha.example" & vbTab & "beta.example" & vbTab & "1", "beta.example" & vbTab & "alpha.example" & vbTab & "1"}, s_Lines(sKnown & "site interlinking.txt"))
        ' Pages are the untabbed lines and outlinks the tabbed ones: alpha has 2 pages and 3+2
        ' links, beta 2 pages and 2+1, with other.example and same-site links included.
        Assert.Equal({"Site" & vbTab & "Pages" & vbTab & "Outlinks", "www.alpha.example" & vbTab & "2" & vbTab & "5", "www.beta.example" & vbTab & "2" & vbTab & "3"}, s_Lines(sData & "proj/info/page and link counts.txt"))
        ' Yes trimmed /index.htm, so alpha's two links to beta's home count together
        Assert.Equal({"alpha.example" & vbTab & "1", "2" & vbTab & "beta.example/", "1" & vbTab & "beta.example/people/bob.html"}, s_Lines(sKnown & "Selected external links with counts.txt").Take(3))
        ' The YES_HOME answer rewrote the raw beta file too, turning its "beta.example/index.htm"
        ' page line into "beta.example/".
        Assert.Contains("beta.example/" & vbTab & "1", s_Lines(sData & "proj/link results/" & BETA & ".txt"))
    End Sub

    <Fact>
    Public Sub HomePageDialogNoAndCloseBoxLeaveTheLinkDataAsItIs()
        ' Answer lengths differ, so each answer gets its own project folder.
        For Each sAnswer In {NO_HOME, "Close box"}
            Dim sData As String = s_MakeProject("home-" & sAnswer.Length)
            Ui.Run(Sub()
                       frm_OpenTools(sData)
                       CloseForms()
                   End Sub, "Yes", sAnswer)
            Assert.Equal(sAlphaLinks, s_Lines(sData & "proj/link results/" & ALPHA & ".txt"))
            ' Reports are still built when the names are left as they are.
            Assert.Contains("alpha.example" & vbTab & "beta.example" & vbTab & "1", s_Lines(sData & "proj/info/known/site interlinking.txt"))
        Next
    End Sub

    <Fact>
    Public Sub HomePageFileNamesTrimmedOnlyAtTheEndOfAURL()
        Ui.Run(Sub()
                   Dim frmHome = frmHTMLHomePageFileNames.DefInstance
                   ' One ending per line of the dialog's text box, so a changed default list
                   ' changes what is trimmed.
                   Dim sEndings() As String = Split(frmHome.txtHomePageFileNames.Text, vbCrLf)
                   ' Each case is "input>expected". A listed file name is removed only when it is
                   ' the whole last path segment, so "index.html5" and "myindex.htm" survive and a
                   ' bare domain gains a trailing slash.
                   For Each sCase In {"a.example/index.htm>a.example/", "a.example/x/home.htm>a.example/x/", "a.example/index.php>a.example/", "a.example/index.html>a.example/",
                                      "a.example/index.html5>a.example/index.html5", "a.example/myindex.htm>a.example/myindex.htm", "a.example>a.example/"}
                       Dim sURL As String = sCase.Split(">"c)(0)
                       ' sURL is updated in place; the assert reads it after the call.
                       frmHome.PruneURLEnding(sEndings, 7, sURL)
                       Assert.Equal(sCase.Split(">"c)(1), sURL)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub SitesIdentifiedFromFileNamesAndAliasDomains()
        Dim sData As String = s_MakeProject("sites")
        ' The tab adds beta.org as a second domain of the beta site.
        File.WriteAllText(sData & "proj/info/domain_names.txt", "alpha.example" & vbCrLf & "beta.example" & vbTab & "beta.org" & vbCrLf)
        ' This file name lacks the " 200-get" shape of the others, yet it is still matched to beta
        ' by its leading domain.
        File.WriteAllLines(sData & "proj/link results/beta.example-link structure ID2.txt", {vbTab & "alpha.example/", "beta.example/" & vbTab & "1"})
        ' With the original beta file gone, beta's links come only from the "ID2" file, giving
        ' beta to alpha a count of 1.
        File.Delete(sData & "proj/link results/" & BETA & ".txt")
        File.WriteAllLines(sData & "proj/link results/" & ALPHA & ".txt", {vbTab & "www.beta.org/x.html", vbTab & "beta.org/y.html", "alpha.example/" & vbTab & "1"})
        ' gamma.example is in no domain_names.txt line, so it produces the one message asserted
        ' below, whose spelling is kept as shown, and processing continues.
        File.WriteAllLines(sData & "proj/link results/gamma.example-link structure ID 3-get.txt", {vbTab & "alpha.example/", "gamma.example/" & vbTab & "1"})
        ' With no form open, the option globals the tools would set are set directly: known
        ' intersite links only, and home pages kept.
        sgDomainNamesFileNameAndPath = sData & "proj\info\domain_names.txt"
        bgIncludeKnownIntersiteLinks = True
        bgIncludeSiteSelfLinks = False
        bgIncludeUnknownIntersiteLinks = False
        bgIgnoreSiteHomePages = False
        Dim lShown As List(Of String) = Ui.Run(Sub() ProcessAllFilesForADMsAndSummaryStatistics(sData & "proj\link results\", sData & "proj\link results\known\", sData & "proj\info\known\", ""))
        Assert.Equal({"Problem, can't idenfity site for: gamma.example-link structure ID 3-get.txt will continue anyway."}, lShown)
        Assert.Equal({"From" & vbTab & "To" & vbTab & "FileLinks", "alpha.example" & vbTab & "beta.example" & vbTab & "2", "beta.example" & vbTab & "alpha.example" & vbTab & "1"}, s_Lines(sData & "proj/info/known/file interlinking.txt"))
        ' At site level alpha's two alias links collapse into a single beta.example link.
        Assert.Equal({vbTab & "beta.example", "alpha.example" & vbTab & "1"}, s_Lines(sData & "proj/link results/known/site/" & ALPHA & ".txt"))
    End Sub

    <Fact>
    Public Sub L2_ReportsAndLinkFilesReachNotepadExcelAndTheBrowser()
        Dim sData As String = s_MakeProject("l2")
        Dim sInfo As String = sData & "proj\info\"
        Dim sLog As String = s_NewLog("l2")
        ' The path stored in the ini file ends with a space (see L9). Both that form and the
        ' trimmed one set below must start the spreadsheet program, which the count of two log
        ' lines confirms.
        sgExcelLocation = Path.Combine(s_StubsFolder(), "excel") & " "
        Ui.Run(Sub()
                   Dim frmTools = frm_OpenTools(sData)
                   frmTools.lstMainReports.SelectedItem = "site interlinking"
                   Click(frmTools, "cmdViewMainReport_Click")
                   Click(frmTools, "cmdViewMainReportInExcel_Click")
                   ' A location typed in the options form has no trailing space
                   sgExcelLocation = sgExcelLocation.TrimEnd()
                   Click(frmTools, "cmdViewMainReportInExcel_Click")
                   frmTools.lstMainReports.SelectedItem = "Selected external links with counts"
                   Click(frmTools, "cmdViewAsHTML_Click")
                   frmTools.lstReportsWithCurrentOptions.SelectedItem = "random links 20 per site"
                   Click(frmTools, "cmdViewExtraReport_Click")
                   Click(frmTools, "cmdViewExtraReportInExcel_Click")
                   frmTools.lstReportsWithCurrentOptions.SelectedItem = "all links"
                   Click(frmTools, "cmdViewExtraAsHTML_Click")
                   ' Selecting a raw or processed link file opens it in the text editor; these two
                   ' give the last two expected log lines.
                   frmTools.lstRawLinkStructureFiles.SelectedItem = BETA
                   frmTools.lstProcessedLinkStructureFiles.SelectedItem = ALPHA
                   CloseForms()
               End Sub, "Yes", YES_HOME)
        ' Nine lines: the eight expected entries, plus the second spreadsheet run on the
        ' interlinking report.
        Dim lLog As List(Of String) = s_LogLines(sLog, 9)
        ' Notepad and Excel name the file that they found; Excel counts its lines
        Dim s_Found = Function(sGiven As String) sGiven & " -> " & sGiven.Replace("\", "/")
        Dim sInterlinking As String = sInfo & "known\site interlinking.txt"
        Dim sRandomLinks As String = sInfo & "known\file\random links 20 per site.txt"
        ' Spreadsheet lines end with the file's line count, checked against the file read here.
        For Each sExpected In {"Notepad " & s_Found(sInterlinking), "Excel " & s_Found(sInterlinking) & " " & s_Lines(sInterlinking).Length, "Explorer " & sInfo & "known\Selected external links with counts.htm",
                               "Notepad " & s_Found(sRandomLinks), "Excel " & s_Found(sRandomLinks) & " " & s_Lines(sRandomLinks).Length, "Explorer " & sInfo & "known\file\all links.htm",
                               "Notepad " & s_Found(sData & "proj\link results\" & BETA & ".txt"), "Notepad " & s_Found(sData & "proj\link results\known\file\" & ALPHA & ".txt")}
            Assert.Contains(sExpected, lLog)
        Next
        Assert.Equal(2, lLog.Where(Function(l) l.StartsWith("Excel " & s_Found(sInterlinking))).Count)
        Dim sHTML As String = File.ReadAllText(sData & "proj/info/known/Selected external links with counts.htm")
        Assert.Contains("Table 1 Links from alpha.example</h2>", sHTML)
        Assert.Contains("<tr><td>2</td><td><a href=""http://beta.example/"">", sHTML)
        ' Beta has 3 outlinks, but its bob link stays within beta, so only 2 known intersite links
        ' are listed.
        Assert.Contains("<h2>The above 2 links are from: www.beta.example</h2>", File.ReadAllText(sData & "proj/info/known/file/all links.htm"))
        ' Each random link is given with the page whose line follows it
        Dim lLinks As New List(Of String) From {"alpha.example/" & vbTab & "beta.example/", "alpha.example/about.html" & vbTab & "beta.example/", "alpha.example/about.html" & vbTab & "beta.example/people/bob.html",
            "beta.example/" & vbTab & "alpha.example/", "beta.example/people/bob.html" & vbTab & "alpha.example/about.html"}
        Dim sRandom() As String = s_Lines(sData & "proj/info/known/file/random links 20 per site.txt")
        ' 20 per site over two sites gives 40 lines. Alpha has 3 and beta 2 candidate links, so
        ' links must repeat.
        Assert.Equal(40, sRandom.Length)
        Assert.All(sRandom, Sub(s) Assert.Contains(s, lLinks))
    End Sub

    <Fact>
    Public Sub L3_PerSiteNetworksMadeAndShownInPajekNotepadAndTheNetworkWindow()
        Dim sData As String = s_MakeProject("l3")
        Dim sNets As String = sData & "proj\info\known\file\"
        Dim sLog As String = s_NewLog("l3")
        sgPajekLocation = Path.Combine(s_StubsFolder(), "pajek")
        Ui.Run(Sub()
                   Dim frmTools = frm_OpenTools(sData)
                   Click(frmTools, "cmdCalculatePajekMatrices_Click")
                   ' One network per processed site file, named like the file.
                   Assert.Equal({ALPHA, BETA}, frmTools.lstPajekMatrices.Items.Cast(Of String).OrderBy(Function(s) s))
                   Dim iAlpha As Integer = frmTools.lstPajekMatrices.Items.IndexOf(ALPHA)
                   frmTools.optNetworkSiteLoadPajek.Checked = True
                   ' The viewer option is set before each selection. Beta is selected between the
                   ' two alpha selections so that the index changes each time.
                   frmTools.lstPajekMatrices.SelectedIndex = iAlpha
                   frmTools.optNetworkSiteLoadNotepad.Checked = True
                   frmTools.lstPajekMatrices.SelectedIndex = 1 - iAlpha
                   frmTools.optNetworkSiteLoadSocSciBot.Checked = True
                   frmTools.lstPajekMatrices.SelectedIndex = iAlpha
                   ' The network window was given alpha's ".net" file to load.
                   Assert.Equal(sNets & ALPHA & ".net", Application.OpenForms.OfType(Of Network).Last().sgPajekFileToLoad)
                   CloseForms()
               End Sub, "Yes", YES_HOME)
        Dim lLog As List(Of String) = s_LogLines(sLog, 2)
        Assert.Contains(lLog, Function(s) s.StartsWith("Pajek " & sNets & ALPHA & ".net"))
        Assert.Contains("Notepad " & sNets & BETA & ".net -> " & sData & "proj/info/known/file/" & BETA & ".net", lLog)
        ' Alpha's known links: its two pages to beta's home and bob
        Assert.Equal({"*Vertices 4", " 1 ""beta.example/""", " 2 ""alpha.example/""", " 3 ""beta.example/people/bob.html""", " 4 ""alpha.example/about.html""", "*Arcs", " 2 1 1", " 4 3 1", " 4 1 1"},
                     s_Lines(sData & "proj/info/known/file/" & ALPHA & ".net"))
    End Sub
    <Fact>
    Public Sub L4_WholeProjectNetworkMadeAndShown()
        Dim sData As String = s_MakeProject("l4")
        Dim sLog As String = s_NewLog("l4")
        Dim lShown As List(Of String) = Ui.Run(Sub()
                                                   Dim frmTools = frm_OpenTools(sData)
                                                   Click(frmTools, "cmdCalculatePajekProjectMatrix_Click")
                                                   ' Clicking twice checks that a rebuild over the
                                                   ' existing file still works.
                                                   Click(frmTools, "cmdCalculatePajekProjectMatrix_Click")
                                                   frmTools.optNetworkWholeLoadNotepad.Checked = True
                                                   frmTools.lstPajekMatrix.SelectedItem = "single combined.full"
                                                   CloseForms()
                                               End Sub, "Yes", YES_HOME, "Yes")
        ' The third message warns before writing, and the third answer, "Yes", lets it go ahead.
        Assert.StartsWith("About to write to the directory", lShown(2))
        Assert.Equal({"Notepad " & sData & "proj\info\known\file\single combined.full.net -> " & sData & "proj/info/known/file/single combined.full.net"}, s_LogLines(sLog, 1))
        ' Both sites' pages and their known links
        Assert.Equal({"*Vertices 4", " 1 ""beta.example/""", " 2 ""alpha.example/""", " 3 ""beta.example/people/bob.html""", " 4 ""alpha.example/about.html""", "*Arcs", " 2 1 1", " 4 3 1", " 4 1 1", " 1 2 1", " 3 4 1"},
                     s_Lines(sData & "proj/info/known/file/single combined.full.net"))
    End Sub

    <Fact>
    Public Sub L5_SiteNetworkMadeAndShown()
        Dim sData As String = s_MakeProject("l5")
        Ui.Run(Sub()
                   Dim frmTools = frm_OpenTools(sData)
                   Click(frmTools, "cmdShowPajekSiteNetwork_Click")
                   ' The doubled backslash is how the path is built, and it is asserted as it
                   ' stands.
                   Assert.Equal(sData & "proj\info\\SiteInterlinking.net", Application.OpenForms.OfType(Of Network).Last().sgPajekFileToLoad)
                   CloseForms()
               End Sub, "Yes", YES_HOME)
        ' Each site has arcs both to the other site and to itself.
        Assert.Equal({"*Vertices 2", " 1 ""alpha.example""", " 2 ""beta.example""", "*Arcs", " 1 1 1", " 1 2 1", " 2 1 1", " 2 2 1"}, s_Lines(sData & "proj/info/SiteInterlinking.net"))
    End Sub

    <Fact>
    Public Sub L6_ReportsRecomputedForTheChosenLinkTypesAndLevel()
        Dim sData As String = s_MakeProject("l6")
        Ui.Run(Sub()
                   Dim frmTools = frm_OpenTools(sData)
                   ' The options as ticked in the dialog, which opens with the current ones
                   bgIncludeSiteSelfLinks = True
                   igADMSelected = 0
                   Click(frmTools, "mnuSelectTypeOfLinksToIncludeInReports_Click")
                   ' The processed file list is refilled after the recalculation.
                   Assert.Equal({ALPHA, BETA}, frmTools.lstProcessedLinkStructureFiles.Items.Cast(Of String).OrderBy(Function(s) s))
                   CloseForms()
               End Sub, "Yes", YES_HOME, "OK")
        ' The options choose the folder, "self known" plus the level name "site".
        Assert.Equal(sData & "proj\link results\self known\site\", sgSubProjectAndOptionsAndADMLinkFileFolderAndPath)
        ' At site level alpha's two pages merge into one "alpha.example" line. Its self link to
        ' the about page now shows as alpha.example, while other.example is still dropped.
        Assert.Equal({vbTab & "beta.example", vbTab & "alpha.example", "alpha.example" & vbTab & "1"}, s_Lines(sData & "proj/link results/self known/site/" & ALPHA & ".txt"))
        Assert.Equal({vbTab & "beta.example", vbTab & "alpha.example", "www.alpha.example" & vbTab & "1", vbTab & "alpha.example", vbTab & "beta.example", "www.beta.example" & vbTab & "1"},
                     s_Lines(sData & "proj/info/self known/site/all links.txt"))
    End Sub
    <Fact>
    Public Sub L7_BannedPagesRemovedAfterACrawlAndFromTheMenu()
        Dim sData As String = s_MakeProject("l7")
        Dim sLinks As String = sData & "proj/link results/"
        Dim sBanned As String = sData & "proj/info/banned.txt"
        Dim sLog As String = s_NewLog("l7")
        ' "Pause and Ban URLs" in the crawler added bob's folder and left its flag file
        File.AppendAllText(sBanned, "http://beta.example/people/" & vbCrLf)
        File.WriteAllText(sData & "proj/info/banned list updated.txt", "")
        Ui.Run(Sub()
                   Dim frmTools = frm_OpenTools(sData)
                   ' Opening the tools consumed the flag file, as the assert shows.
                   Assert.False(File.Exists(sData & "proj/info/banned list updated.txt"))
                   ' Bob's page block is gone, but beta's home still lists its link to bob.
                   Assert.Equal({vbTab & "alpha.example/", vbTab & "beta.example/people/bob.html", "beta.example/" & vbTab & "1"}, s_Lines(sLinks & BETA & ".txt"))
                   ' The user adds alpha's about page in Notepad and answers Yes
                   File.AppendAllText(sBanned, "[alpha.example]" & vbCrLf & "http://alpha.example/about" & vbCrLf)
                   Click(frmTools, "mnuAddBanned_Click")
                   CloseForms()
               End Sub, "OK", "Yes", YES_HOME, "Yes", "OK", "Yes")
        ' The menu opened banned.txt in the text editor before the removal was confirmed.
        Assert.Equal({"Notepad " & sData & "proj\info\banned.txt -> " & sBanned}, s_LogLines(sLog, 1))
        Assert.True(File.Exists(sBanned))
        ' Alpha keeps only its home block. The home page trimming applied at opening shows in the
        ' expected lines through the Replace.
        Assert.Equal(sAlphaLinks.Take(3).Concat({"alpha.example/" & vbTab & "1"}).Select(Function(s) s.Replace("/index.htm", "/")), s_Lines(sLinks & ALPHA & ".txt"))
        ' The removed about block is kept in "chucked banned" rather than deleted.
        Assert.Equal({vbTab & "beta.example/people/bob.html", vbTab & "beta.example/", "alpha.example/about.html" & vbTab & "1"}, s_Lines(sLinks & "chucked banned/" & ALPHA & ".txt"))
        ' With bob's page and alpha's about page removed, one home-to-home link is left each way.
        Assert.Equal({"From" & vbTab & "To" & vbTab & "FileLinks", "alpha.example" & vbTab & "beta.example" & vbTab & "1", "beta.example" & vbTab & "alpha.example" & vbTab & "1"}, s_Lines(sData & "proj/info/known/file interlinking.txt"))
    End Sub

    <Fact>
    Public Sub L8_ProjectSplitIntoTwoByLinkTargets()
        Dim sData As String = s_MakeProject("l8")
        Dim sList As String = s_NewFolder("l8-list") & "links.txt"
        ' Links whose target matches a listed entry go to the first new project, and all others to
        ' the second.
        File.WriteAllLines(sList, {"beta.example"})
        Dim lShown As List(Of String) = Ui.Run(Sub()
                                                   Dim frmTools = frm_OpenTools(sData)
                                                   Click(frmTools, "mnuSplitProjectIntoTwoByLinks_Click")
                                                   CloseForms()
                                               End Sub, "Yes", YES_HOME, "OK=beta links", "OK=other links", "Open=" & sList, "OK")
        Assert.StartsWith("Finished!", lShown.Last())
        ' A page line is written in each project that gets any of its links, so alpha's home
        ' appears in both.
        Assert.Equal({vbTab & "beta.example/", "alpha.example/" & vbTab & "1", vbTab & "beta.example/people/bob.html", vbTab & "beta.example/", "alpha.example/about.html" & vbTab & "1"},
                     s_Lines(sData & "beta links/link results/" & ALPHA & ".txt"))
        Assert.Equal({vbTab & "alpha.example/about.html", vbTab & "other.example/x.html", "alpha.example/" & vbTab & "1"}, s_Lines(sData & "other links/link results/" & ALPHA & ".txt"))
        Assert.Equal({vbTab & "alpha.example/", "beta.example/" & vbTab & "1", vbTab & "alpha.example/about.html", "beta.example/people/bob.html" & vbTab & "1"}, s_Lines(sData & "other links/link results/" & BETA & ".txt"))
        ' Each new project gets the original project's domain list and a banned file.
        Assert.Equal(File.ReadAllText(sData & "proj/info/domain_names.txt"), File.ReadAllText(sData & "beta links/info/domain_names.txt"))
        Assert.True(File.Exists(sData & "other links/info/banned.txt"))
    End Sub

    <Fact>
    Public Sub L9_ProgramLocationsSavedToTheIniFileAndUsed()
        Dim sData As String = s_MakeProject("l9")
        Dim sPajek As String = Path.Combine(s_StubsFolder(), "pajek")
        Dim sExcel As String = Path.Combine(s_StubsFolder(), "excel")
        Dim sLog As String = s_NewLog("l9")
        ' The starting path differs from the one chosen in the dialog, so the launch asserted
        ' below can only come from the new location.
        sgPajekLocation = "C:\Program Files\Pajek\Pajek.exe"
        ' A fresh program folder, so the ini file read below was written by this test alone.
        sgProgramLocation = s_NewFolder("l9-program")
        Ui.Run(Sub()
                   Dim frmTools = frm_OpenTools(sData)
                   Click(frmTools, "mnuProgramLocations_Click")
                   Click(frmTools, "cmdCalculatePajekMatrices_Click")
                   frmTools.optNetworkSiteLoadPajek.Checked = True
                   frmTools.lstPajekMatrices.SelectedItem = ALPHA
                   CloseForms()
               End Sub, "Yes", YES_HOME, "Change Pajek Location", "Open=" & sPajek, "Change Excel Location", "Open=" & sExcel, "Save These Changes Permanently and Close Form", "Yes")
        ' The data folder is written with a backslash ending, and the spreadsheet path with a
        ' trailing space.
        Assert.Equal({"[Data Files Location]", sData.TrimEnd("/"c) & "\", "", "[Pajek Location]", sPajek, "", "[Excel Location]", sExcel & " ", ""}, s_Lines(sgProgramLocation & "SocSciBot.ini"))
        ' Only one launch is logged, and it uses the network program path just chosen.
        Assert.StartsWith("Pajek " & sData & "proj\info\known\file\" & ALPHA & ".net", s_LogLines(sLog, 1).Single())
    End Sub

    <Fact>
    Public Sub L10_HelpMenuNetworkWindowMySpaceAndExit()
        Dim sData As String = s_MakeProject("l10")
        Dim sLog As String = s_NewLog("l10")
        Dim lShown As List(Of String) = Ui.Run(Sub()
                                                   Dim frmTools = frm_OpenTools(sData)
                                                   ' No About.txt exists yet, so this first click gives
                                                   ' the message asserted as the third shown.
                                                   Click(frmTools, "mnuAboutCrawl_Click")
                                                   File.WriteAllText(sData & "proj/info/About.txt", "Crawl of alpha.example")
                                                   ' With the file present, the same menu opens it in
                                                   ' the text editor instead.
                                                   Click(frmTools, "mnuAboutCrawl_Click")
                                                   Click(frmTools, "mnuAboutSocSciBot_Click")
                                                   ' Opening the help link fails here; the fifth
                                                   ' message reports that.
                                                   Click(frmTools, "mnuOnlineHelp_Click")
                                                   Click(frmTools, "mnuLoadBlankNetwork_Click")
                                                   Assert.NotEmpty(Application.OpenForms.OfType(Of Network))
                                                   Click(frmTools, "mnuGoToMySpacePofiles_Click")
                                                   Assert.NotEmpty(Application.OpenForms.OfType(Of frmMySpaceProfileParsing))
                                                   ' The quit question is answered "No", so the form
                                                   ' must stay undisposed.
                                                   Click(frmTools, "mnuExit_Click")
                                                   Assert.False(frmTools.IsDisposed)
                                                   CloseForms()
                                               End Sub, "Yes", YES_HOME, "OK", "OK", "OK", "No")
        Assert.Equal({"No information found, sorry.", "Unable to open help link http://help.example/calvolorhelp/tutorial1.htm", "Are you sure you want to quit?"}, {lShown(2), lShown(4), lShown(5)})
        Assert.StartsWith("CalvoLor version", lShown(3))
        Assert.Equal({"Notepad " & sData & "proj\info\About.txt -> " & sData & "proj/info/About.txt"}, s_LogLines(sLog, 1))
    End Sub
End Class
