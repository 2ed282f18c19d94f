Imports System.IO
Imports System.Windows.Forms
Imports CalvoLor
Imports Xunit

''' <summary>The start wizard's jobs W1-W7, through frmCrawlWizard's own handlers.</summary>
Public Class WizardTests

    ''' <summary>
    ''' Starts the wizard on an ini file (as cmdOK1_Click writes it) whose data folder holds the
    ''' given folders; returns the wizard on its project list and the data folder (with "/").
    ''' </summary>
    Private Shared Function frm_Wizard(ByVal sName As String, ByRef sData As String, ByVal ParamArray sFolders() As String) As frmCrawlWizard
        ' Builds a program folder whose ini file names the data folder with a trailing "\", while
        ' sData is handed back with "/"; later assertions therefore use
        ' sData.Replace("/crawler_data/", "/crawler_data\") to reach the paths the wizard builds
        ' from the ini.
        Dim sProgram As String = s_NewFolder(sName)
        sData = sProgram & "crawler_data/"
        Directory.CreateDirectory(sData)
        For Each sFolder In sFolders
            Directory.CreateDirectory(sData & sFolder)
        Next
        ' Each section is a header line, its value and a blank line, the same shape W1 checks
        ' cmdOK1_Click writing, here without Pajek or Excel sections.
        File.WriteAllText(sProgram & "SocSciBot.ini", "[Data Files Location]" & vbCrLf & sProgram & "crawler_data\" & vbCrLf & vbCrLf & "[email]" & vbCrLf & "me@univ.example" & vbCrLf & vbCrLf & "[message]" & vbCrLf & "test" & vbCrLf)
        Dim frmWizard As New frmCrawlWizard
        frmWizard.Show()
        ' Showing the form sets sgProgramLocation to the executable's folder (W1 asserts this
        ' right after Show), so the test folder can only be put in place after Show.
        sgProgramLocation = sProgram
        o_Call(frmWizard, "LoadIniFile", sProgram & "SocSciBot.ini")
        Return frmWizard
    End Function

    ''' <summary>
    ''' Items are joined with "|", so an empty list gives "", which W2 relies on, and one item gives
    ''' just its text.
    ''' </summary>
    Private Shared Function s_Items(ByVal lst As ListBox) As String
        Return String.Join("|", lst.Items.Cast(Of Object)())
    End Function

    <Fact>
    Public Sub W1FirstUseWritesIniBesideProgramAndRefusesBadEmail()
        ' The ini file must appear here and nowhere else; the stubs folder supplies the Pajek and
        ' Excel paths given to the Open dialogs.
        Dim sProgram As String = s_NewFolder("w1")
        Dim sStubs As String = s_StubsFolder()
        ' The strings after the action are the answers handed to the dialogs in turn; here five
        ' answers meet five dialogs, and lShown collects what was shown.
        Dim lShown = Ui.Run(Sub()
                                Dim frmWizard As New frmCrawlWizard
                                frmWizard.Show()
                                ' The program folder, with its separator, as the ini file's place
                                Assert.Equal(Path.GetDirectoryName(Application.ExecutablePath) & "/", sgProgramLocation)
                                sgProgramLocation = sProgram
                                frmWizard.txtSaveDataFolder.Text = sProgram & "crawler_data"
                                ' An address the wizard refuses: the first click shows the email
                                ' message, answered "OK", and writes no ini file.
                                frmWizard.txtEmail.Text = "me@x"
                                o_Call(frmWizard, "cmdOK1_Click", Nothing, EventArgs.Empty)
                                Assert.False(File.Exists(sProgram & "SocSciBot.ini"))
                                frmWizard.txtEmail.Text = "me@univ.example"
                                frmWizard.txtMessage.Text = "A test crawl"
                                ' The second click asks about Pajek ("Yes", then the Open dialog
                                ' gets the pajek path) and then about Excel in the same way,
                                ' before showing the project list.
                                o_Call(frmWizard, "cmdOK1_Click", Nothing, EventArgs.Empty)
                                Assert.True(frmWizard.fraProjects.Visible)
                                frmWizard.Dispose()
                            End Sub, "OK", "Yes", "Open=" & sStubs & "/pajek", "Yes", "Open=" & sStubs & "/excel")
        Assert.StartsWith("Please enter your email address.", lShown(0))
        Assert.Equal(5, lShown.Count)
        Assert.StartsWith("Can't find Pajek", lShown(1))
        ' The written ini orders its sections as data location, Pajek, Excel, email, message, each
        ' value followed by a blank line.
        Assert.Equal({"[Data Files Location]", sProgram & "crawler_data\", "", "[Pajek Location]", sStubs & "/pajek", "", "[Excel Location]", sStubs & "/excel ", "",
                      "[email]", "me@univ.example", "", "[message]", "A test crawl", ""}, File.ReadAllLines(sProgram & "SocSciBot.ini"))
        Assert.Equal(sStubs & "/excel ", sgExcelLocation)
        ' The typed folder had no separator; the wizard stores it with "\" appended and creates
        ' it.
        Assert.Equal(sProgram & "crawler_data\", sgCrawlerDataFolder)
        Assert.True(Directory.Exists(sProgram & "crawler_data"))
    End Sub

    <Fact>
    Public Sub W2NewProjectMakesItsFoldersAndFiles()
        Dim sData As String = Nothing
        Dim lShown = Ui.Run(Sub()
                                Dim frmWizard = frm_Wizard("w2", sData)
                                ' The first click, with an empty name, only shows the naming
                                ' message; the second creates the project and moves to step 2.
                                o_Call(frmWizard, "cmdStartNewProject_Click", Nothing, EventArgs.Empty)
                                frmWizard.txtNewProjectName.Text = "proj"
                                o_Call(frmWizard, "cmdStartNewProject_Click", Nothing, EventArgs.Empty)
                                Assert.True(frmWizard.fraCrawls.Visible)
                                Assert.Equal("Wizard Step 2: Project ""proj""", frmWizard.Text)
                                ' The new project has no crawls, so nothing is listed to analyse
                                Assert.Equal("", s_Items(frmWizard.lstCrawls))
                                Assert.False(frmWizard.cmdSocSciBotTools.Enabled)
                                Assert.False(frmWizard.cmdStartCyclist.Enabled)
                                frmWizard.Dispose()
                            End Sub)
        Assert.Equal({"Please enter a name for your new project in the box on the screen."}, lShown)
        ' A new project gets exactly these three subfolders; they are sorted because
        ' GetDirectories fixes no order.
        Assert.Equal({"info", "link results", "text results"}, Directory.GetDirectories(sData & "proj").Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s))
        ' banned.txt is seeded with a list that includes this entry, while domain_names.txt starts
        ' empty.
        Assert.Contains("[mist.edu]", File.ReadAllLines(sData & "proj/info/banned.txt"))
        Assert.Equal("", File.ReadAllText(sData & "proj/info/domain_names.txt"))
    End Sub

    <Fact>
    Public Sub W3OpenProjectListsOnlyCrawlFoldersAndGoesBack()
        Dim sData As String = Nothing
        Ui.Run(Sub()
                   ' "proj" holds the info, link results, text results and System Files folders
                   ' plus one crawl folder; "other" is an empty project.
                   Dim frmWizard = frm_Wizard("w3", sData, "proj/info", "proj/link results", "proj/text results", "proj/System Files", "proj/www.a.example", "other")
                   ' Both top folders are listed as projects, sorted here since the list's order
                   ' is not asserted.
                   Assert.Equal("other|proj", String.Join("|", frmWizard.lstProjects.Items.Cast(Of String)().OrderBy(Function(s) s)))
                   ' Setting the selection alone runs the wizard's selection handler, which opens
                   ' the crawls frame without a direct handler call.
                   frmWizard.lstProjects.SelectedItem = "proj"
                   Assert.True(frmWizard.fraCrawls.Visible)
                   ' Only the crawl folder is listed; the four project folders are left out, and
                   ' with one crawl the analyse buttons come on, unlike W2.
                   Assert.Equal("www.a.example", s_Items(frmWizard.lstCrawls))
                   Assert.True(frmWizard.cmdSocSciBotTools.Enabled)
                   ' Back returns to the project list and hides the crawls frame again.
                   o_Call(frmWizard, "cmdBack_Click", Nothing, EventArgs.Empty)
                   Assert.True(frmWizard.fraProjects.Visible)
                   Assert.False(frmWizard.fraCrawls.Visible)
                   frmWizard.Dispose()
               End Sub)
    End Sub

    <Fact>
    Public Sub W4DeleteLastCrawlWithItsFilesThenTheProject()
        Dim sData As String = Nothing
        ' Each line written to this log pairs the path the wizard passed for opening in Notepad
        ' with the path then found.
        Dim sLog As String = s_NewFolder("w4-log") & "stub.log"
        Environment.SetEnvironmentVariable("CALVOLOR_STUB_LOG", sLog)
        Dim lShown = Ui.Run(Sub()
                                ' "keep" is a second project, so the list still holds something
                                ' once "proj" is deleted.
                                Dim frmWizard = frm_Wizard("w4", sData, "proj/info", "proj/link results", "proj/text results", "proj/www.a.example/sub", "keep")
                                File.WriteAllText(sData & "proj/www.a.example/index.txt", "x")
                                File.WriteAllText(sData & "proj/www.a.example/sub/1.txt", "x")
                                File.WriteAllText(sData & "proj/link results/www.a.example-link structure ID 1.txt", "x")
                                File.WriteAllText(sData & "proj/info/domain_names.txt", "a.example")
                                File.WriteAllText(sData & "proj/info/CrawlFileNames.txt", "www.a.example")
                                frmWizard.lstProjects.SelectedItem = "proj"
                                ' Selecting the only crawl starts its deletion; the eight answers
                                ' go in order, the third confirming the link file, the sixth
                                ' acknowledging the request to edit files, the seventh agreeing
                                ' once all crawls are gone.
                                frmWizard.lstCrawls.SelectedIndex = 0
                                ' After the last crawl goes, the whole project folder is removed
                                ' and the wizard is back on its project list.
                                Assert.False(Directory.Exists(sData & "proj"))
                                Assert.Equal("keep", s_Items(frmWizard.lstProjects))
                                Assert.True(frmWizard.fraProjects.Visible)
                                frmWizard.Dispose()
                            End Sub, "Yes", "Yes", "Yes", "Yes", "OK", "OK", "Yes", "Yes")
        Assert.Equal(8, lShown.Count)
        ' The variable is process-wide, so it is cleared after the run to keep other tests from
        ' logging.
        Environment.SetEnvironmentVariable("CALVOLOR_STUB_LOG", Nothing)
        Assert.StartsWith("Do you also wish to delete the LINK FILE from the crawl : www.a.example-link structure ID 1.txt?", lShown(2))
        Assert.StartsWith("Please edit the next file", lShown(5))
        Assert.StartsWith("All crawls have now been deleted", lShown(6))
        ' The stand-in names the file that it found, before the project went
        Assert.Equal({"Notepad " & sData.Replace("/crawler_data/", "/crawler_data\") & "proj\info\domain_names.txt -> " & sData & "proj/info/domain_names.txt",
                      "Notepad " & sData.Replace("/crawler_data/", "/crawler_data\") & "proj\info\CrawlFileNames.txt -> " & sData & "proj/info/CrawlFileNames.txt"}, File.ReadAllLines(sLog))
        ' The guard keeps folders outside the data folders
        Dim sOther As String = s_NewFolder("w4-other")
        File.WriteAllText(sOther & "a.txt", "x")
        KillDirectoryContents(sOther)
        ' sOther lies outside the data folder, so its file survives the call.
        Assert.True(File.Exists(sOther & "a.txt"))
    End Sub

    <Fact>
    Public Sub W5CrawlOpensCrawlerWithProjectPathsAndRefusesEmptyOrExistingURL()
        Dim sData As String = Nothing
        Dim lShown = Ui.Run(Sub()
                                Dim frmWizard = frm_Wizard("w5", sData, "proj/info", "proj/link results", "proj/text results")
                                frmWizard.lstProjects.SelectedItem = "proj"
                                frmWizard.txtURL.Text = ""
                                ' An empty URL shows the first message and opens no crawler.
                                o_Call(frmWizard, "cmdStartNewCrawl_Click", Nothing, EventArgs.Empty)
                                frmWizard.txtURL.Text = "http://www.a.example/people/index.html"
                                o_Call(frmWizard, "cmdStartNewCrawl_Click", Nothing, EventArgs.Empty)
                                ' Single also checks that exactly one crawler window is open.
                                Dim frmCrawler = Application.OpenForms.OfType(Of SocSciBotMain)().Single()
                                Dim sProject As String = sData.Replace("/crawler_data/", "/crawler_data\") & "proj\"
                                Assert.Equal(sProject & "www.a.example%2Fpeople\", frmCrawler.txtSaveDirectory.Text)
                                Assert.Equal(sProject & "link results\", frmCrawler.txtLinkResultsFolder.Text)
                                Assert.Equal(sProject & "info\banned.txt", frmCrawler.txtBannedList.Text)
                                Assert.Equal("http://www.a.example/people/index.html", frmCrawler.txtURL.Text)
                                Assert.Equal("me@univ.example", frmCrawler.sgEmailAddress)
                                ' The project name is kept with a trailing "\".
                                Assert.Equal("proj\", sgProjectName)
                                ' The wizard hides itself while the crawler is open.
                                Assert.False(frmWizard.Visible)
                                frmCrawler.Dispose()
                                ' The same URL again maps to the folder just created, so it is
                                ' refused as existing and no crawler opens.
                                o_Call(frmWizard, "cmdStartNewCrawl_Click", Nothing, EventArgs.Empty)
                                Assert.Empty(Application.OpenForms.OfType(Of SocSciBotMain)())
                                frmWizard.Dispose()
                            End Sub)
        Assert.Equal({"Error, no valid URL! Please enter an URL.", "This crawl already exists! Please delete it (by clicking on its name below) before you start a new one of the same space."}, lShown)
        Assert.True(Directory.Exists(sData & "proj/www.a.example%2Fpeople"))
    End Sub

    <Fact>
    Public Sub W5MultipleSitesTakesNextFreeNameAndOpensOnItsTab()
        Dim sData As String = Nothing
        ' The limit is saved here and restored after the run, so later tests see the value this
        ' test started with.
        Dim iMaxLinks As Integer = MAX_LINKS_FOR_SINGLE_CRAWL
        Ui.Run(Sub()
                   Dim frmWizard = frm_Wizard("w5m", sData, "proj/info", "proj/link results", "proj/multiple_sites1")
                   frmWizard.lstProjects.SelectedItem = "proj"
                   ' Ticking the box fills in the next unused multiple_sites name: with
                   ' multiple_sites1 present it offers multiple_sites2.
                   frmWizard.chkMultipleCrawls.Checked = True
                   Assert.Equal("http://multiple_sites2", frmWizard.txtURL.Text)
                   o_Call(frmWizard, "cmdStartNewCrawl_Click", Nothing, EventArgs.Empty)
                   Dim frmCrawler = Application.OpenForms.OfType(Of SocSciBotMain)().Single()
                   ' The crawler opens on the multiple-sites tab with its Crawl button disabled.
                   Assert.Same(frmCrawler.tabMultipleSites, frmCrawler.tctlTabSet.SelectedTab)
                   Assert.False(frmCrawler.cmdCrawl.Enabled)
                   frmCrawler.Dispose()
                   frmWizard.Dispose()
               End Sub)
        MAX_LINKS_FOR_SINGLE_CRAWL = iMaxLinks
        Assert.True(Directory.Exists(sData & "proj/multiple_sites2"))
    End Sub

    <Fact>
    Public Sub W6AnalyseButtonsOpenToolsWithTheProject()
        Dim sData As String = Nothing
        Dim lShown = Ui.Run(Sub()
                                Dim frmWizard = frm_Wizard("w6", sData, "proj/info", "proj/link results", "proj/text results", "proj/www.a.example")
                                File.WriteAllText(sData & "proj/info/domain_names.txt", "a.example" & vbCrLf)
                                ' One link file: a source page line, then a tab-indented target on
                                ' another host.
                                File.WriteAllText(sData & "proj/link results/www.a.example-link structure ID 1.txt", "http://www.a.example/" & vbCrLf & vbTab & "http://www.b.example/" & vbCrLf)
                                frmWizard.lstProjects.SelectedItem = "proj"
                                ' The tools window opens with the project's name at the head of
                                ' its label and the project's link results folder set globally.
                                o_Call(frmWizard, "cmdSocSciBotTools_Click", Nothing, EventArgs.Empty)
                                Dim frmTools = Application.OpenForms.OfType(Of frmNewBasicToolsInterface)().Single()
                                Assert.StartsWith("Project: proj" & vbCrLf, frmTools.lblProjectName.Text)
                                Assert.Equal(sData.Replace("/crawler_data/", "/crawler_data\") & "proj\link results\", sgProjectLinkFileFolderAndPath)
                                frmTools.Dispose()
                                o_Call(frmWizard, "cmdStartCyclist_Click", Nothing, EventArgs.Empty)
                                Assert.True(frmSearchEngine.DefInstance.Visible)
                                ' The Cyclist opens as a child of the main MDI form; both are
                                ' disposed so the next step starts without them.
                                Assert.Same(mdiMainForm.DefInstance, frmSearchEngine.DefInstance.MdiParent)
                                Assert.Equal(sData.Replace("/crawler_data/", "/crawler_data\") & "proj\", sgProjectDirectory)
                                frmSearchEngine.DefInstance.Dispose()
                                mdiMainForm.DefInstance.Dispose()
                                ' The grapher button opens a visible Network form.
                                o_Call(frmWizard, "cmdGoToGrapher_Click", Nothing, EventArgs.Empty)
                                Dim frmNet = Application.OpenForms.OfType(Of Network)().Single()
                                Assert.True(frmNet.Visible)
                                frmNet.Dispose()
                                frmWizard.Dispose()
                            End Sub, "Yes", "NO, leave the link list data as it is")
        Assert.StartsWith("This project has not yet been indexed!", lShown.Last())
    End Sub

    <Fact>
    Public Sub W7HelpLinkShowsItsMessageWhereNoBrowserOpens()
        Dim sData As String = Nothing
        Dim lShown = Ui.Run(Sub()
                                Dim frmWizard = frm_Wizard("w7", sData)
                                ' Called with no sender or event arguments; the link is marked
                                ' visited even where the browser cannot open, and the message
                                ' names the URL.
                                o_Call(frmWizard, "llbHelp_LinkClicked", Nothing, Nothing)
                                Assert.True(frmWizard.llbHelp.LinkVisited)
                                frmWizard.Dispose()
                            End Sub)
        Assert.Equal({"Unable to open help link http://www.tutorials.example/calvolorhelp/tutorial1.htm"}, lShown)
    End Sub
End Class
