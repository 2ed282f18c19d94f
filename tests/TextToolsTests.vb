Imports System.IO
Imports System.Windows.Forms
Imports CalvoLor
Imports Xunit

''' <summary>
''' The text tools (T1-T9) on a project written by hand in the crawler's page format: two crawls,
''' www.alpha.test (pages on two hosts, one banned page) and www.beta.test (one page file missing).
''' </summary>
Public Class TextToolsTests

    ''' <summary>Saves the pages through the crawler's own writer; Nothing leaves an index line only.</summary>
    Private Shared Sub WriteCrawl(ByVal sCrawl As String, ByVal sPages(,) As String)
        ' The crawl folder must exist before the save module is pointed at it, so that its index
        ' and page folders can be made inside it.
        Directory.CreateDirectory(sCrawl)
        ' The trailing backslash and the two zeros are passed the way the crawler passes them.
        ' Each page saved after this call is numbered in order, so row i of sPages becomes page i.
        InitialiseSaveModule(sCrawl & "\", 0, 0)
        For i As Integer = 0 To sPages.GetUpperBound(0)
            ' The crawler's writer reads the page from the shared httpClass fields. Setting URL,
            ' header and HTML before each i_SaveCurrentPage call is what makes that call save this
            ' row.
            httpClass.sgURL = sPages(i, 0)
            httpClass.sgResponseHeader = "HTTP/1.1 200 OK"
            httpClass.sgHTML = sPages(i, 1)
            ' A Nothing body is saved as well, so the page still gets its index line and number
            ' before its file is removed below.
            i_SaveCurrentPage()
            If sPages(i, 1) Is Nothing Then File.Delete(sCrawl & "/0/0/0/" & i & ".htm")
        Next
        ' Closing the save module finishes this crawl's files before the next WriteCrawl opens
        ' another crawl folder.
        CloseSaveModule()
    End Sub

    ''' <summary>A project laid out as the wizard makes it, with the globals set as Analyse TEXT sets them;
    ''' returns its folder as a file dialog names it.</summary>
    Private Shared Function s_MakeProject(ByVal sName As String) As String
        ' s_NewFolder wipes any earlier run of the same test, so every test starts from an empty
        ' project.
        Dim sData As String = s_NewFolder(sName)
        Dim sProject As String = sData & "proj\"
        For Each sFolder In {"info", "link results", "text results", "System Files"}
            Directory.CreateDirectory(sProject & sFolder)
        Next
        File.WriteAllText(sProject & "info\banned.txt", "[alpha.test]" & vbCrLf & "http://www.alpha.test/frog/" & vbCrLf)
        File.WriteAllText(sProject & "info\domain_names.txt", "")
        ' "and" and "the" are the only stop words. "Bicycles and cats. The cat sleeps" therefore
        ' gives bicycle, cat, cat and sleep after plurals and verb endings are cut.
        File.WriteAllText(sProject & "System Files\stopwords.txt", "and" & vbCrLf & "the" & vbCrLf)
        WriteCrawl(sProject & "www.alpha.test", {
            {"http://www.alpha.test/", "<html><head><title>Alpha cycling</title></head><body>Bicycles and cats. The cat sleeps </body></html>"},
            {"http://www.alpha.test/frog/", "<html><body>Secret frogs </body></html>"},
            {"http://alpha.test/news.html", "<html><body><p>Cats read news</p></body></html>"}})
        WriteCrawl(sProject & "www.beta.test", {
            {"http://www.beta.test/", "<html><body>Dogs chase bicycles </body></html>"},
            {"http://www.beta.test/gone.html", Nothing}})
        ' These globals are the ones the program's forms read to find the project. Every path ends
        ' in a backslash because the code adds file names straight onto it.
        sgCrawlerDataFolder = sData
        sgProjectDirectory = sProject
        sgProjectName = "proj\"
        sgProjectLinkFileFolderAndPath = sProject & "link results\"
        sgBannedListFileNameAndPath = sProject & "info\banned.txt"
        sgDomainNamesFileNameAndPath = sProject & "info\domain_names.txt"
        sgProjectMainInfoFolderAndPath = sProject & "info\"
        ' The returned path uses a forward slash, so the tests can append "System Files/..." and
        ' file names the way a file dialog returns them.
        Return sData & "proj/"
    End Function

    ''' <summary>
    ''' Runs aBody in a fresh text tools window (mdiMainForm) on an indexed project, made through the
    ''' Make Index menu, and closes the window and the forms it holds afterwards.
    ''' </summary>
    Private Shared Function RunIndexed(ByVal aBody As Action, ByVal ParamArray sAnswers() As String) As List(Of String)
        ' Every step of the body runs on the one UI thread through Ui.Run, because the default
        ' instances belong to that thread. sAnswers answer the dialogs of all the steps in order,
        ' including the indexing itself.
        Return Ui.Run(Sub()
                          Try
                              ' The menu item shows the index form; pressing its Make Index button
                              ' builds the index of every crawl of the project, so each body
                              ' starts on an indexed project.
                              mdiMainForm.DefInstance.mnuMakeIndex_Click(Nothing, EventArgs.Empty)
                              frmMakeFullSiteIndex.DefInstance.cmdMakeIndex_Click(Nothing, EventArgs.Empty)
                              aBody()
                          Finally
                              ' Disposing the main window takes its child forms with it, so the
                              ' next test's DefInstance calls build fresh forms instead of reusing
                              ' ones left in an earlier state.
                              mdiMainForm.DefInstance.Dispose()
                              ' The search engine keeps its crawl folders in the link tools' site names,
                              ' which no session of the program reaches after the text tools.
                              Array.Clear(sgSiteName, 0, sgSiteName.Length)
                          End Try
                      End Sub, sAnswers)
    End Function

    ''' <summary>
    ''' The vocabulary counts words over every page not banned: alpha 1, bicycle 2 (alpha home and
    ''' beta home), cat 3 (two on the alpha home page, one on news.html), and so on, nine words in
    ''' alphabetical order.
    ''' </summary>
    <Fact>
    Public Sub T1_MakeIndexCountsThePagesWords()
        Dim sProject As String = s_MakeProject("t1")
        ' An empty list of shown dialogs proves that a plain index of a new project asks nothing.
        Assert.Empty(RunIndexed(Sub()
                                End Sub))
        Assert.Equal({"alpha" & vbTab & "1", "bicycle" & vbTab & "2", "cat" & vbTab & "3", "chase" & vbTab & "1", "cycling" & vbTab & "1",
                      "dog" & vbTab & "1", "new" & vbTab & "1", "read" & vbTab & "1", "sleep" & vbTab & "1"},
                     File.ReadAllLines(sProject & "System Files/vocabulary.txt"))
        ' With page statistics on, Cancel at the overwrite question leaves the next index free to run
        s_MakeProject("t1-cancel")
        ' The index is made once by RunIndexed, then twice more with page statistics on. Each
        ' later run finds an index already there and asks before overwriting it.
        Dim lShown = RunIndexed(Sub()
                                    frmMakeFullSiteIndex.DefInstance.chkReportWordFrequencyStatisticsForPages.Checked = True
                                    frmMakeFullSiteIndex.DefInstance.cmdMakeIndex_Click(Nothing, EventArgs.Empty)
                                    frmMakeFullSiteIndex.DefInstance.cmdMakeIndex_Click(Nothing, EventArgs.Empty)
                                End Sub, "No", "No", "Cancel", "No", "Cancel")
        ' Exactly five dialogs across the two runs means the run cancelled at the overwrite
        ' question did not block the next one, which was asked in turn.
        Assert.Equal(5, lShown.Count)
    End Sub

    <Fact>
    Public Sub T2_DomainModelNamesEachHostOfEachCrawl()
        Dim sProject As String = s_MakeProject("t2")
        ' Making only the domain model writes Domain Names.txt without rebuilding the word index.
        RunIndexed(Sub() frmMakeFullSiteIndex.DefInstance.cmdMakeDomainModelOnly_Click(Nothing, EventArgs.Empty))
        Dim sNames() As String = File.ReadAllLines(sProject & "System Files/Domain Names.txt")
        ' The lines are sorted before comparing, so the test does not depend on the order in which
        ' the hosts are met.
        Array.Sort(sNames)
        Assert.Equal({"alpha.test" & vbTab & "www.alpha.test" & vbTab & "2", "www.alpha.test" & vbTab & "www.alpha.test" & vbTab & "1",
                      "www.beta.test" & vbTab & "www.beta.test" & vbTab & "1"}, sNames)
    End Sub

    <Fact>
    Public Sub T3_SearchFindsTheTwoPagesAndPagesThroughThem()
        ' The matches file is named by the save dialog that chkSaveResults brings up, which the
        ' "Save=" answer fills in.
        Dim sList As String = s_MakeProject("t3") & "matches.txt"
        RunIndexed(Sub()
                       ' With the only child window closed, the menu item still opens the search screen
                       mdiMainForm.DefInstance.ActiveMdiChild.Close()
                       mdiMainForm.DefInstance.mnuSearchEngine_Click(Nothing, EventArgs.Empty)
                       Assert.IsType(Of frmSearchEngine)(mdiMainForm.DefInstance.ActiveMdiChild)
                       Dim frmSearch As frmSearchEngine = frmSearchEngine.DefInstance
                       frmSearch.txtWordToFind.Text = "Bicycles"
                       frmSearch.chkSaveResults.Checked = True
                       ' The click handler is private, so o_Call invokes it by reflection with the
                       ' same arguments a click would pass.
                       o_Call(frmSearch, "cmdFindPagesWithWord_Click", Nothing, EventArgs.Empty)
                       ' Four rows per result: URL, disk location, phrase, blank
                       Dim sItems() As String = frmSearch.lstProgress.Items.Cast(Of String)().ToArray()
                       ' Two matching pages at four rows each give eight rows. Indexes 0 and 4 are
                       ' the URL rows, and 2 and 6 are the phrase rows.
                       Assert.Equal(8, sItems.Length)
                       ' The result numbers are fixed as [1] and [2], but which page comes first
                       ' is not. The first 20 characters are compared for numbering, and the rest
                       ' are compared after sorting.
                       Assert.Equal({"[1] URL: http://www.", "[2] URL: http://www."}, {Left(sItems(0), 20), Left(sItems(4), 20)})
                       Assert.Equal({"alpha.test/", "beta.test/"}, {Mid(sItems(0), 21), Mid(sItems(4), 21)}.OrderBy(Function(x) x))
                       ' The phrase: up to three words before the word and eight after it
                       Assert.Equal({"   alpha cycling bicycle cat cat sleep", "   dog chase bicycle"}, {sItems(2), sItems(6)}.OrderBy(Function(x) x))
                       o_Call(frmSearch, "cmdNext_Click", Nothing, EventArgs.Empty)
                       ' Both results already fit on the first screen, so Next has nothing more
                       ' and shows only the message.
                       Assert.Equal("No more results to display!", frmSearch.lstProgress.Items(0))
                       frmSearch.txtStart.Text = "2"
                       o_Call(frmSearch, "cmdGoTo_Click", Nothing, EventArgs.Empty)
                       ' Going to result 2 puts that result's URL row at the top of the list.
                       Assert.Equal(sItems(4), frmSearch.lstProgress.Items(0))
                       frmSearch.txtStart.Text = "-3"
                       o_Call(frmSearch, "cmdGoTo_Click", Nothing, EventArgs.Empty)
                       ' A start of -3 is below the first result, and the list shows result 1, as
                       ' its URL row proves.
                       Assert.Equal(sItems(0), frmSearch.lstProgress.Items(0))
                       o_Call(frmSearch, "cmdCheckIndex_Click", Nothing, EventArgs.Empty)
                       ' The index check reports through the window caption, not through a dialog,
                       ' so no answer is used up.
                       Assert.Equal("Finished! Index is OK!", frmSearch.Text)
                   End Sub, "Save=" & sList)
        ' The saved matches file holds one line per found page, two here.
        Assert.Equal(2, File.ReadAllLines(sList).Length)
    End Sub

    <Fact>
    Public Sub T4_VocabularySearchSavesTheMatchingWords()
        ' Vocabulary search reads the vocabulary.txt that the index wrote for this project.
        Dim sProject As String = s_MakeProject("t4")
        Dim sOut As String = sProject & "found.txt"
        Dim lShown = RunIndexed(Sub()
                                    ' The menu item shows this form modally; its button is pressed here.
                                    frmVocabularySearch.DefInstance.txtSearchText.Text = "ycl"
                                    ' "ycl" anywhere in a word matches bicycle and cycling, which
                                    ' are written with their counts to found.txt through the first
                                    ' save answer.
                                    o_Call(frmVocabularySearch.DefInstance, "cmdReportMatchingLines_Click", Nothing, EventArgs.Empty)
                                    ' At the end only, a word holding the text twice ("alpha") is found too
                                    frmVocabularySearch.DefInstance.txtSearchText.Text = "a"
                                    frmVocabularySearch.DefInstance.chkMatchAtEndOnly.Checked = True
                                    ' With match at end only, "a" matches alpha and no other word:
                                    ' cat and chase hold an a, but not at the end.
                                    o_Call(frmVocabularySearch.DefInstance, "cmdReportMatchingLines_Click", Nothing, EventArgs.Empty)
                                    ' Cancel at the save dialog writes nothing and asks nothing more
                                    o_Call(frmVocabularySearch.DefInstance, "cmdReportMatchingLines_Click", Nothing, EventArgs.Empty)
                                End Sub, "Save=" & sOut, "Save=" & sProject & "found2.txt", "Cancel")
        ' Three dialogs were shown: two save dialogs answered with paths and the third cancelled.
        ' The count proves that the cancel led to no further message.
        Assert.Equal(3, lShown.Count)
        Assert.Equal({"bicycle" & vbTab & "2", "cycling" & vbTab & "1"}, File.ReadAllLines(sOut))
        Assert.Equal({"alpha" & vbTab & "1"}, File.ReadAllLines(sProject & "found2.txt"))
    End Sub

    <Fact>
    Public Sub T5_WordCountsOfTheWholeProject()
        Dim sProject As String = s_MakeProject("t5")
        ' Seven answers cover, in order: the count message, the summary save, a cancelled page
        ' save and its message, the page save, and a cancelled summary save and its message.
        Dim lShown = RunIndexed(Sub()
                                    mdiMainForm.DefInstance.mnuWordCountForAllSites_Click(Nothing, EventArgs.Empty)
                                    mdiMainForm.DefInstance.mnuFullWordCountSummaryOfWholeProject_Click(Nothing, EventArgs.Empty)
                                    mdiMainForm.DefInstance.mnuSavePageWordFrequencyFile_Click(Nothing, EventArgs.Empty)
                                    mdiMainForm.DefInstance.mnuSavePageWordFrequencyFile_Click(Nothing, EventArgs.Empty)
                                    mdiMainForm.DefInstance.mnuFullWordCountSummaryOfWholeProject_Click(Nothing, EventArgs.Empty)
                                End Sub, "OK", "Save=" & sProject & "summary", "Cancel", "OK", "Save=" & sProject & "pages.txt", "Cancel", "OK")
        ' 9 unique words and 12 in total match the vocabulary of T1: 1+2+3+1+1+1+1+1+1 = 12.
        Assert.Equal("There are 9 unique words, and 12 words in total in all sites.", lShown(0))
        ' Index 3 is the message that follows the Cancel given at index 2 to the first
        ' page-frequency save.
        Assert.Equal("No file name entered - page data not saved.", lShown(3))
        Assert.Equal("No file name entered - vocabulary not saved.", lShown.Last())
        ' The save answer "summary" ends up as summary.txt.txt, so ".txt" is added twice between
        ' the dialog and the writer. The file has one line per unique word, nine.
        Assert.Equal(9, File.ReadAllLines(sProject & "summary.txt.txt").Length)
        ' The page file gives cat a total of 3 across 2 pages: the alpha home page and news.html.
        Assert.Contains("cat" & vbTab & "3" & vbTab & "2", File.ReadAllLines(sProject & "pages.txt"))
    End Sub

    <Fact>
    Public Sub T6_DomainOperationsListAndWordCounts()
        ' The project path doubles as the output folder, so every file this test writes is wiped
        ' by the next run's s_NewFolder.
        Dim sOut As String = s_MakeProject("t6")
        ' The program's launches of external programs are recorded in the file this variable
        ' names, so the test can check what was opened without opening anything.
        Environment.SetEnvironmentVariable("CALVOLOR_STUB_LOG", sOut & "stub.log")
        RunIndexed(Sub()
                       ' Domain ID 1 is entered on both forms so the model made here and the
                       ' operations below work on the same domain set.
                       frmMakeFullSiteIndex.DefInstance.txtDomainID.Text = "1"
                       frmMakeFullSiteIndex.DefInstance.cmdMakeDomainModelOnly_Click(Nothing, EventArgs.Empty)
                       ' Analyse TEXT on the indexed project opens a new window; the menu bar it shows
                       ' (Mono's merged copy while the child is maximized) leads to Domain Operations
                       mdiMainForm.DefInstance.Dispose()
                       ' A fresh wizard with the project listed is enough for its start button to
                       ' run Analyse TEXT on the already indexed project.
                       Dim frmWizard As New frmCrawlWizard
                       frmWizard.lstProjects.Items.Add("proj")
                       frmWizard.lstProjects.SelectedItem = "proj"
                       o_Call(frmWizard, "cmdStartCyclist_Click", Nothing, EventArgs.Empty)
                       frmWizard.Dispose()
                       ' The menu is read through the ActiveMenu getter by reflection, since that
                       ' is the menu the window shows. It is not always the one assigned to the
                       ' main window.
                       Dim mnuShown As MainMenu = o_Call(mdiMainForm.DefInstance, "get_ActiveMenu")
                       Dim mnuAdv As MenuItem = mnuShown.MenuItems.Cast(Of MenuItem)().Single(Function(m) m.Text = "Advanced Operations")
                       Assert.True(mnuAdv.Enabled)
                       ' PerformClick reaches Domain Operations as a user would, proving the item
                       ' is reachable from the menu the window actually shows.
                       mnuAdv.MenuItems.Cast(Of MenuItem)().Single(Function(m) m.Text = "Domain Operations").PerformClick()
                       Dim frmDomains As frmDomainOperations = frmDomainOperations.DefInstance
                       frmDomains.txtDomainID.Text = "1"
                       ' The full word count summary asks the Yes question and then for a results
                       ' file. The "Save=" answer names run.txt, from which the program derives
                       ' the summary file name.
                       frmDomains.cmdFullWordCountSummaryOfDomains_Click(Nothing, EventArgs.Empty)
                       o_Call(frmDomains, "cmdListDomains_Click", Nothing, EventArgs.Empty)
                       Assert.Equal(3, frmDomains.lstDomains.Items.Count)
                       frmDomains.lstDomains.SelectedItem = "alpha.test"
                       frmDomains.txtFrequenciesFileName.Text = sOut & "freq_"
                       ' Frequency analysis of alpha.test writes c:/del_dom_words.txt and
                       ' freq_domains.txt, whose name is the typed prefix followed by
                       ' "domains.txt".
                       o_Call(frmDomains, "cmdWordFrequencyAnalysis_Click", Nothing, EventArgs.Empty)
                   End Sub, "Yes", "Save=" & sOut & "run.txt")
        ' Ui.Run made a folder named c: in the working folder, so this relative path reads the
        ' file that the code wrote to its fixed path.
        Dim sWords() As String = File.ReadAllLines("c:/del_dom_words.txt")
        ' alpha.test holds only news.html, so the table has three unique words (cat, read, new)
        ' once each: 3 in total and a largest frequency of 1.
        Assert.Equal("alpha.test" & vbTab & "Word frequency table for 3 unique words, altogether: 3 max word freq: 1", sWords(0))
        ' Each word line is compared from its first space on, so the part before the space is not
        ' checked.
        Assert.Equal({"cat 1", "new 1", "read 1"}, sWords.Skip(1).Select(Function(l) Mid(l, InStr(l, " ") + 1)))
        ' Mono writes the file into the folder c: or C:, whichever it comes to first; the stand-in finds it there
        Assert.Equal({"Explorer " & sOut, "Notepad c:\del_dom_words.txt -> c:/del_dom_words.txt"}, File.ReadAllLines(sOut & "stub.log"), StringComparer.OrdinalIgnoreCase)
        Assert.Contains(File.ReadAllLines(sOut & "run.txtall domains summary.txt"), Function(l) l.EndsWith(vbTab & "www.alpha.test" & vbTab & "www.alpha.test" & vbTab & "5" & vbTab & "6"))
        ' Seven words are in one domain, bicycle and cat in two
        Assert.Equal({"DomainsContainingWord" & vbTab & "Frequency", "0" & vbTab & "0", "1" & vbTab & "7", "2" & vbTab & "2", "3" & vbTab & "0"},
                     File.ReadAllLines(sOut & "freq_domains.txt"))
    End Sub

    ''' <summary>The domain model, then the correlation matrix from Domain Operations (groups file given).</summary>
    Private Shared Sub MakeCorrelations(ByVal sOut As String)
        File.WriteAllText(sOut & "groups.txt", "www.alpha.test" & vbTab & "1" & vbCrLf & "alpha.test" & vbTab & "1" & vbCrLf & "www.beta.test" & vbTab & "2" & vbCrLf)
        File.WriteAllText(sOut & "System Files/extended stopwords.txt", "sleep" & vbCrLf)
        ' The model is rebuilt after the extended stop words are written, so they take effect.
        frmMakeFullSiteIndex.DefInstance.cmdMakeDomainModelOnly_Click(Nothing, EventArgs.Empty)
        mdiMainForm.DefInstance.mnuDomainOperations_Click(Nothing, EventArgs.Empty)
        frmDomainOperations.DefInstance.txtDomainNameGroupsList.Text = sOut & "groups.txt"
        frmDomainOperations.DefInstance.txtCorrelationFileName.Text = sOut & "corr.txt"
        ' The matrix is written to corr.txt, with the row order of the domains written alongside
        ' it in corr.txt.domain names.txt.
        o_Call(frmDomainOperations.DefInstance, "cmdMakeCorrelationMatrix_Click", Nothing, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub T7_CorrelationMatrixOfThreeDomainsAndGroupStatistics()
        Dim sOut As String = s_MakeProject("t7")
        RunIndexed(Sub()
                       ' The three Open answers are used only by the group statistics below: the
                       ' matrix, the domain list of the domain0a 1-1 model folder, and the groups
                       ' file.
                       MakeCorrelations(sOut)
                       mdiMainForm.DefInstance.mnuCorrelationMatrixCalculations_Click(Nothing, EventArgs.Empty)
                       o_Call(frmCorrelationMatrixCalculations.DefInstance, "cmdCalculateGroupInterIntraClusterSimilarityStatistics_Click", Nothing, EventArgs.Empty)
                       ' The button is enabled again once the calculation has finished.
                       Assert.True(frmCorrelationMatrixCalculations.DefInstance.cmdCalculateGroupInterIntraClusterSimilarityStatistics.Enabled)
                   End Sub, "Open=" & sOut & "corr.txt", "Open=" & sOut & "System Files/domain0a 1-1/Domain list.txt", "Open=" & sOut & "groups.txt")
        Dim sNames() As String = File.ReadAllLines(sOut & "corr.txt.domain names.txt")
        ' Each row drops its trailing tab before splitting, and Val turns each cell into a number,
        ' so an empty last cell does not add a column.
        Dim fMatrix = File.ReadAllLines(sOut & "corr.txt").Select(Function(l) l.TrimEnd(vbTab).Split(vbTab).Select(Function(v) Val(v)).ToArray()).ToArray()
        Dim iBeta As Integer = Array.IndexOf(sNames, "www.beta.test"), iAlpha As Integer = Array.IndexOf(sNames, "alpha.test")
        Assert.Equal(3, fMatrix.Length)
        For i As Integer = 0 To 2
            ' Each domain correlates fully with itself.
            Assert.Equal(1.0, fMatrix(i)(i))
            For j As Integer = 0 To 2
                ' The matrix must be symmetric to six decimal places; rounding when written may
                ' differ slightly between the two halves.
                Assert.Equal(fMatrix(i)(j), fMatrix(j)(i), 6)
            Next
        Next
        ' Only the two www domains share a word (bicycle)
        Assert.Equal(0.0, fMatrix(iBeta)(iAlpha))
        Assert.InRange(fMatrix(iBeta)(3 - iBeta - iAlpha), 0.01, 0.99)
        ' Line k of Domain list.txt gives the used unique and total words of domain k
        Assert.Contains(File.ReadAllLines(sOut & "System Files/domain0a 1-1/Domain list.txt"), Function(l) l.StartsWith("www.alpha.test" & vbTab & "4" & vbTab & "5" & vbTab & "www.alpha.test" & vbTab & "1" & vbTab))
        ' The group file has four lines. The mgroup file must hold the same lines, so the two
        ' calculations agree here.
        Assert.Equal(4, File.ReadAllLines(sOut & "corr.group corr.txt").Length)
        Assert.Equal(File.ReadAllLines(sOut & "corr.group corr.txt"), File.ReadAllLines(sOut & "corr.mgroup corr.txt"))
    End Sub

    <Fact>
    Public Sub T8_VectorAnalysisAveragesWordWeightsPerGroup()
        Dim sOut As String = s_MakeProject("t8")
        RunIndexed(Sub()
                       MakeCorrelations(sOut)
                       ' With every child window hidden, the menu item still opens the vector analysis screen
                       For Each frmChild In mdiMainForm.DefInstance.MdiChildren
                           ' Hiding every child leaves no visible child window; the menu must then
                           ' still create and activate the vector analysis form.
                           frmChild.Hide()
                       Next
                       mdiMainForm.DefInstance.mnuVectorAnalysis_Click(Nothing, EventArgs.Empty)
                       Assert.IsType(Of frmVectorAnalysis)(mdiMainForm.DefInstance.ActiveMdiChild)
                       frmVectorAnalysis.DefInstance.txtSubsetOfDomains.Text = sOut & "groups.txt"
                       frmVectorAnalysis.DefInstance.txtResultsFileName.Text = sOut & "weights.txt"
                       ' weights.txt does not exist yet, so the first run writes it without asking
                       ' anything.
                       o_Call(frmVectorAnalysis.DefInstance, "cmdReportWordWeightsForSet_Click", Nothing, EventArgs.Empty)
                       ' A results file that exists asks for another; Cancel there writes nothing
                       File.WriteAllText(sOut & "weights2.txt", "")
                       File.WriteAllText(sOut & "weights3.txt", "")
                       frmVectorAnalysis.DefInstance.txtResultsFileName.Text = sOut & "weights2.txt"
                       o_Call(frmVectorAnalysis.DefInstance, "cmdReportWordWeightsForSet_Click", Nothing, EventArgs.Empty)
                       ' The name is set again so that the third run also meets an existing file.
                       ' Cancel at its dialog then stops it and sets the caption checked next.
                       frmVectorAnalysis.DefInstance.txtResultsFileName.Text = sOut & "weights2.txt"
                       o_Call(frmVectorAnalysis.DefInstance, "cmdReportWordWeightsForSet_Click", Nothing, EventArgs.Empty)
                       Assert.Equal("Action cancelled!", frmVectorAnalysis.DefInstance.Text)
                   End Sub, "Open=" & sOut & "weights3.txt", "Cancel")
        Dim sLines() As String = File.ReadAllLines(sOut & "weights.txt")
        ' Each group heading shows its domain count: group 0 has none, group 1 the two alpha
        ' hosts, group 2 beta alone.
        Assert.Equal("Word" & vbTab & "Freq" & vbTab & "Domains" & vbTab & "Gp0(0)" & vbTab & "Gp1(2)" & vbTab & "Gp2(1)", sLines(0))
        ' dog is only in www.beta.test (group 2), cat only in the alpha domains (group 1)
        Assert.Matches("^dog\t1\t1\t0\.000000000\t0\.000000000\t0\.[0-9]*[1-9]", sLines.Single(Function(l) l.StartsWith("dog" & vbTab)))
        ' cat has frequency 3 across the two alpha domains, so only the group 1 column is
        ' non-zero.
        Assert.Matches("^cat\t3\t2\t0\.000000000\t0\.[0-9]*[1-9][0-9]*\t0\.000000000$", sLines.Single(Function(l) l.StartsWith("cat" & vbTab)))
    End Sub

    <Fact>
    Public Sub T9_DataMiningMergesExtractsAndCountsWords()
        Dim sOut As String = s_MakeProject("t9")
        ' a.txt and b.txt share the key k1; k2 is only in a and k3 only in b. This gives one row
        ' of each kind to merge and extract.
        File.WriteAllText(sOut & "a.txt", "key" & vbTab & "n" & vbCrLf & "k1" & vbTab & "5" & vbCrLf & "k2" & vbTab & "1" & vbCrLf)
        File.WriteAllText(sOut & "b.txt", "key" & vbTab & "w" & vbCrLf & "k1" & vbTab & "z" & vbCrLf & "k3" & vbTab & "q" & vbCrLf)
        ' The results files are chosen in Open dialogs, so they exist beforehand
        For Each sName In {"any.txt", "common.txt", "extract.txt", "extract2.txt", "words.txt"}
            File.WriteAllText(sOut & sName, "")
        Next
        ' Eighteen answers follow the dialogs in order: three Opens per merge; for each extract
        ' the data file, the results file and the message; then Cancel at the third extract's data
        ' dialog; then the word list and Cancel at its page list.
        Dim lShown = RunIndexed(Sub()
                                    mdiMainForm.DefInstance.mnuDataMiningSearch_Click(Nothing, EventArgs.Empty)
                                    Dim frmMining As frmDataMiningSearch = frmDataMiningSearch.DefInstance
                                    ' Merging any two files appends b's rows after a's and drops
                                    ' b's heading line, as any.txt shows.
                                    o_Call(frmMining, "cmdMergeAnyTwoFiles_Click", Nothing, EventArgs.Empty)
                                    frmMining.txtFile1Col.Text = "1"
                                    frmMining.txtFile2Col.Text = "1"
                                    ' Merging on column 1 of each file joins rows by key. Keys
                                    ' found in only one file are padded with empty cells: k3 from
                                    ' b gets empty a cells, and k2 from a gets empty b cells and
                                    ' comes last.
                                    o_Call(frmMining, "cmdMergeTwoFiles_Click", Nothing, EventArgs.Empty)
                                    ' Rows whose column 2 is above 1 and whose column 1 is not k3
                                    frmMining.txtCol1.Text = "2"
                                    frmMining.txtCol2.Text = "1"
                                    frmMining.cboCol2.Text = "Not k3"
                                    frmMining.txtCol3.Text = "0"
                                    frmMining.txtCol4.Text = "0"
                                    frmMining.txtCol5.Text = "0"
                                    ' Only k1 (5) has column 2 above 1, so the extract keeps the
                                    ' heading and k1, and shows "1 matching lines printed".
                                    o_Call(frmMining, "cmdExtractMatchingData_Click", Nothing, EventArgs.Empty)
                                    ' Without a heading line the first row is filtered like the others
                                    frmMining.chkFile1HasHeadingLine.Checked = False
                                    ' With the heading counted as data, "key n" fails the test and
                                    ' extract2.txt holds k1 alone.
                                    o_Call(frmMining, "cmdExtractMatchingData_Click", Nothing, EventArgs.Empty)
                                    ' Cancel at the data file dialog stops there
                                    o_Call(frmMining, "cmdExtractMatchingData_Click", Nothing, EventArgs.Empty)
                                    frmMining.txtWordsToFind.Text = "cat bicycle "
                                    ' Counting "cat bicycle " over every indexed page writes one
                                    ' row per page with its word total and the count of each word.
                                    o_Call(frmMining, "cmdMakeWordFrequencyList_Click", Nothing, EventArgs.Empty)
                                    ' Cancel at the page list dialog stops there
                                    frmMining.optCheckPagesInFile.Checked = True
                                    o_Call(frmMining, "cmdMakeWordFrequencyList_Click", Nothing, EventArgs.Empty)
                                End Sub, "Open=" & sOut & "a.txt", "Open=" & sOut & "b.txt", "Open=" & sOut & "any.txt",
                                "Open=" & sOut & "a.txt", "Open=" & sOut & "b.txt", "Open=" & sOut & "common.txt",
                                "Open=" & sOut & "a.txt", "Open=" & sOut & "extract.txt", "OK",
                                "Open=" & sOut & "a.txt", "Open=" & sOut & "extract2.txt", "OK", "Cancel", "OK", "Open=" & sOut & "words.txt", "OK", "Cancel", "OK")
        Assert.Equal({"key" & vbTab & "n", "k1" & vbTab & "5", "k2" & vbTab & "1", "k1" & vbTab & "z", "k3" & vbTab & "q"}, File.ReadAllLines(sOut & "any.txt"))
        Assert.Equal({"key" & vbTab & "w" & vbTab & "key" & vbTab & "n", "k1" & vbTab & "z" & vbTab & "k1" & vbTab & "5", "k3" & vbTab & "q" & vbTab & vbTab, vbTab & vbTab & "k2" & vbTab & "1"},
                     File.ReadAllLines(sOut & "common.txt"))
        ' Index 8 is the message of the first extract, after its two Opens at indexes 6 and 7.
        Assert.Equal("1 matching lines printed", lShown(8))
        ' Index 13 follows the Cancel at index 12, the third extract's data file dialog.
        Assert.Equal("Sorry, a file name was needed", lShown(13))
        ' The second last dialog is the page list file dialog that the Cancel answered.
        Assert.StartsWith("Select a file listing URLs or IDs", lShown(lShown.Count - 2))
        Assert.Equal("Sorry, a file name was needed", lShown.Last())
        Assert.Equal({"key" & vbTab & "n", "k1" & vbTab & "5"}, File.ReadAllLines(sOut & "extract.txt"))
        Assert.Equal({"k1" & vbTab & "5"}, File.ReadAllLines(sOut & "extract2.txt"))
        Dim sWords() As String = File.ReadAllLines(sOut & "words.txt")
        Assert.Equal("ID" & vbTab & "URL" & vbTab & "Words" & vbTab & "cat" & vbTab & "bicycle", sWords(0))
        ' The banned frog page (ID 1 of alpha) has no row. The missing gone.html is listed with
        ' zero words. Rows are sorted because their written order is not checked.
        Assert.Equal({"0" & vbTab & "http://www.alpha.test/" & vbTab & "6" & vbTab & "2" & vbTab & "1", "0" & vbTab & "http://www.beta.test/" & vbTab & "3" & vbTab & "0" & vbTab & "1",
                      "1" & vbTab & "http://www.beta.test/gone.html" & vbTab & "0" & vbTab & "0" & vbTab & "0", "2" & vbTab & "http://alpha.test/news.html" & vbTab & "3" & vbTab & "1" & vbTab & "0"},
                     sWords.Skip(1).OrderBy(Function(l) l))
    End Sub

    ''' <summary>The words that indexing takes from a page, as word IDs of a loaded vocabulary.</summary>
    Private Shared Function s_IndexedWords(ByVal sHTML As String) As String()
        ' The word list is cleared first because CountWordsAZorStd appends the IDs it finds to
        ' igWordIDList from position 1 on.
        igWordIDListTotal = 0
        CountWordsAZorStd(sHTML, INDEX_PAGE_Std)
        ' Positions 1 to igWordIDListTotal are turned back into words through sgVocabulary,
        ' keeping the order in which the page gives them.
        Return Enumerable.Range(1, igWordIDListTotal).Select(Function(i) sgVocabulary(igWordIDList(i))).ToArray()
    End Function

    <Fact>
    Public Sub WordsComeFromTitleAndBodyTextWithStopWordsPluralsAndStemming()
        ' Entry 0 is empty so that real words start at ID 1. Words that must not appear (color,
        ' red, var, 3d, &amp;, tail) are in the vocabulary, so their absence comes from the rules,
        ' not from missing entries.
        sgVocabulary = {"", "&amp;", "3d", "axis", "cat", "class", "color", "dog", "feee", "link", "motor", "my", "red", "tail", "the", "toy", "var"}
        igVocabularyTotal = sgVocabulary.Length - 1
        sgStopWords(1) = "and" : sgStopWords(2) = "the" : igTotalStopWords = 2
        ' Basic stemming drops plurals (Cats to cat, toys to toy), but axis and class keep their
        ' s. Words containing digits are skipped, so 3d is not taken.
        bgBasicStemmingNoPlurals = True : bgPorterWordStemming = False : bgIgnoreWordsContainingNumbers = True
        ' Escaped words such as &amp; are skipped, and with triple letters allowed feee is kept.
        bgIgnoreEscapedWords = True : bgNoTripleLetters = False
        ' Style and script text is skipped, so color, red and var never appear. The last word
        ' "tail" has nothing after it and is not taken.
        Assert.Equal({"my", "cat", "dog", "toy", "axis", "class", "feee", "link"},
                     s_IndexedWords("<html><head><title>My Cats</title><style>p {color: red}</style><script>var dogs = 1;</script></head>" &
                                    "<body><p>Dogs' toys, the (axis) class!</p> 3d &amp; feee" & vbCrLf & "<a href=x>link</a> tail"))
        ' A stop word file need not be sorted
        Dim sStopWords As String = s_NewFolder("stopwords") & "stop.txt"
        ' The lines are written out of alphabetical order to show that loading copes with an
        ' unsorted file.
        File.WriteAllLines(sStopWords, {"the", "toy", "red", "and", "dog"})
        LoadStopWords(sStopWords)
        ' Loading replaces the earlier stop words, so the is removed together with toy, red, and,
        ' and dog; tail is taken because a space follows it.
        Assert.Equal({"cat", "tail"}, s_IndexedWords("<body>the toy red and dog cat tail </body>"))
        bgBasicStemmingNoPlurals = False : bgPorterWordStemming = True : igTotalStopWords = 0
        ' With Porter stemming and no stop words, Motoring becomes motor, the is kept, and cats
        ' becomes cat.
        Assert.Equal({"motor", "the", "cat"}, s_IndexedWords("<body>Motoring the cats </body>"))
    End Sub

    <Fact>
    Public Sub BannedPagesLeaveTheIndexWithTheirLastLine()
        Dim sCrawl As String = s_NewFolder("banned-index")
        Dim sLines As New List(Of String)
        ' Pages 0 to 8 are ordinary pages, and 9 and 10 lie under the banned /frog/ folder.
        For i As Integer = 0 To 10
            sLines.Add(i & vbTab & "http://www.alpha.test/" & If(i < 9, "p" & i & ".html", "frog/" & i & ".html"))
        Next
        ' A page with two lines in index.txt is written with its last one
        sLines.Insert(3, "3" & vbTab & "http://www.alpha.test/old3.html")
        File.WriteAllLines(sCrawl & "index.txt", sLines)
        File.WriteAllText(sCrawl & "banned.txt", "[alpha.test]" & vbCrLf & "http://www.alpha.test/frog/" & vbCrLf)
        Ui.Run(Sub()
                   ' A new form is made, not the default instance, so this test does not need an
                   ' indexed project.
                   Dim frmIndex As New frmMakeFullSiteIndex
                   frmIndex.txtBannedListFileName.Text = sCrawl & "banned.txt"
                   ' MakeIndex1FromIndex reads index.txt in the crawl folder, checks each URL
                   ' against the banned file named in the form, and splits the lines into
                   ' index1.txt and index1banned.txt.
                   o_Call(frmIndex, "MakeIndex1FromIndex", sCrawl, "www.alpha.test")
                   ' The main window is disposed in case the form's work created its default
                   ' instance, so later tests start without it.
                   mdiMainForm.DefInstance.Dispose()
               End Sub)
        ' Every /frog/ line lands in index1banned.txt, in index order.
        Assert.Equal(sLines.Where(Function(l) l.Contains("/frog/")), File.ReadAllLines(sCrawl & "index1banned.txt"))
        ' index1.txt keeps every other page once, with page 3 under its last line p3.html, and
        ' never old3.html.
        Assert.Equal(sLines.Where(Function(l) Not l.Contains("/frog/") And Not l.Contains("old3")), File.ReadAllLines(sCrawl & "index1.txt"))
    End Sub
End Class
