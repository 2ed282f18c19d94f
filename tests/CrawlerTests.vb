Imports System.IO
Imports System.Windows.Forms
Imports CalvoLor
Imports Xunit

''' <summary>The crawler's jobs C1-C8 against small sites on 127.0.0.1, and the rules a crawl rests on.</summary>
Public Class CrawlerTests

    ''' <summary>Home links four pages, a picture, a script and another site; c.html repeats b.html.</summary>
    Private Shared Function d_Site() As Dictionary(Of String, String)
        ' Keys are paths under the site root, with "" for the home page. The home page has six
        ' anchors, but C1 finds five link lines for it: the javascript: link is dropped and the
        ' other site's URL is kept as ".uni.ac.uk/". robots.txt disallows /private/, which C5 and
        ' RobotsTxtAndBannedListExcludeURLs rely on.
        Return New Dictionary(Of String, String) From {
            {"", "<html><body><a href=""a.html"">A</a> <a href=""b.html"">B</a> <a href=""c.html"">C</a> <a href=""pic.gif"">P</a> <a href=""javascript:void(0)"">J</a> <a href=""http://www.uni.ac.uk/"">O</a></body></html>"},
            {"a.html", "<html><body><a href=""b.html"">B</a> <a href=""/"">Home</a> <a href=""sub/d.html"">D</a></body></html>"},
            {"b.html", "<html><body>The same text</body></html>"},
            {"c.html", "<html><body>The same text</body></html>"},
            {"sub/d.html", "<html><body><a href=""x.html"">X</a> <a href=""/sub/x.html"">X again</a></body></html>"},
            {"robots.txt", "User-agent: *" & vbLf & "Disallow: /private/" & vbLf}}
    End Function

    ''' <summary>
    ''' A crawler window set up as frmCrawlWizard.cmdStartNewCrawl_Click sets it up, in a project
    ''' made as cmdStartNewProject_Click makes it.
    ''' </summary>
    Private Shared Function frm_NewCrawler(ByVal sFolder As String, ByVal sURL As String, Optional ByVal bMultiple As Boolean = False) As SocSciBotMain
        ' These are module-level values, so the last test to set them wins; every test points them
        ' at its own folder here before the form is made.
        modLfpDomainNames.sgCrawlerDataFolder = sFolder
        ' These are the three project subfolders the crawl writes to; the crawl's own folder is
        ' made below once its name is known.
        For Each sSub In {"link results", "text results", "info"}
            Directory.CreateDirectory(sFolder & "proj/" & sSub)
        Next
        ' The starter banned list has a heading line, one bracketed domain and one URL under it.
        ' C5 appends one more URL and then expects "2 URLs in banned list".
        File.WriteAllText(sFolder & "proj/info/banned.txt", "Edit this file" & vbCrLf & "[mist.edu]" & vbCrLf & "http://www.mist.edu/frog/" & vbCrLf)
        File.WriteAllText(sFolder & "proj/info/domain_names.txt", "")
        Dim sCrawlName As String = sURL.Substring(7).TrimEnd("/"c).Replace("/", "%2F")
        Directory.CreateDirectory(sFolder & "proj/" & sCrawlName)
        Dim frm As New SocSciBotMain
        frm.sgCrawlName = sCrawlName
        frm.sgEmailAddress = "me@home.example"
        frm.sgEmailMessage = "test crawl"
        ' Paths given to the form use backslashes, while the folders were created with "/".
        ' Results read back through these paths are turned back to "/" first (s_Read, Replace).
        frm.txtSaveDirectory.Text = sFolder & "proj\" & sCrawlName & "\"
        frm.txtLinkResultsFolder.Text = sFolder & "proj\link results\"
        frm.txtTextResultsFolder.Text = sFolder & "proj\text results\"
        frm.txtDomainNames.Text = sFolder & "proj\info\domain_names.txt"
        frm.txtBannedList.Text = sFolder & "proj\info\banned.txt"
        modLfpDomainNames.sgProjectName = "proj\"
        frm.txtURL.Text = sURL
        ' The change handler is called by hand, so the form reacts to the new URL as it would to
        ' typing.
        frm.txtURL_TextChanged(frm.txtURL, EventArgs.Empty)
        ' For list crawls, the multiple-sites tab is chosen, the single-crawl button is turned off
        ' and the daily URL limit is left empty.
        If bMultiple Then
            frm.tctlTabSet.SelectedTab = frm.tabMultipleSites
            frm.cmdCrawl.Enabled = False
            frm.cboMaxURLsPerDay.Enabled = True
            frm.cboMaxURLsPerDay.Text = ""
        End If
        frm.Show()
        ' The box is ticked after Show, but only the two crawl helpers copy it into
        ' bgIgnoreRobotsTxt. Tests that call InitialiseWebPage themselves therefore still obey
        ' robots.txt, as RobotsTxtAndBannedListExcludeURLs shows before it sets that field.
        frm.chkIgnoreRobotsTxt.Checked = True
        Return frm
    End Function

    ''' <summary>cmdCrawl_Click's StartCrawl up to its closing report (the End after it would end the test host).</summary>
    Private Shared Sub CrawlAsStartCrawl(ByVal frm As SocSciBotMain)
        ' The save module is opened on the crawl folder before InitialiseWebPage and closed after
        ' Crawl. Every test that opens it, here or by hand, closes it again.
        modSaveAndLoadNumerical.InitialiseSaveModule(frm.txtSaveDirectory.Text, 0, 0)
        frm.InitialiseWebPage()
        ' An empty name here marks a single-URL crawl; the list crawl passes its saved URL list
        ' file instead.
        o_Call(frm, "LogCrawlStartInAboutFile", "")
        SetField(frm, "bgIgnoreRobotsTxt", frm.chkIgnoreRobotsTxt.Checked)
        ' The timeout and request header are shared fields of WebDownload, so they are taken from
        ' this form's controls before the first download.
        WebDownload.GetTimeoutSecs = Val(frm.txtTimeout.Text)
        WebDownload.igHeader = frm.cboRequest.SelectedIndex
        ' The start URL is shortened the same way as every found link (scheme and "www" removed)
        ' before it is queued as the first link.
        o_Call(frm, "AddNewLinkToDownloadList", o_Call(frm, "s_ShortenLink", frm.txtURL.Text), 1, 0, False)
        frm.Crawl()
        modSaveAndLoadNumerical.CloseSaveModule()
        ' The closing report's last message is what C1 and C3 read for their page and duplicate
        ' counts.
        o_Call(frm, "CheckAndReportAnyCrawlErrorsAndInfo")
    End Sub

    ''' <summary>
    ''' CrawlMultipleSitesOrURLs and its StartMultipleCrawls up to the closing report (the End
    ''' after it would end the test host).
    ''' </summary>
    Private Shared Sub CrawlAsStartMultipleCrawls(ByVal frm As SocSciBotMain)
        ' The list control is saved as "URL<tab>domain" lines in the crawl folder. C2 finds one
        ' line per row, with the port dropped from the domain.
        Dim sFile As String = frm.txtSaveDirectory.Text & "urllist.txt"
        o_Call(frm, "SaveControlToFile", sFile)
        frm.txtDomainNames.Enabled = False
        modSaveAndLoadNumerical.InitialiseSaveModule(frm.txtSaveDirectory.Text, 0, 0)
        frm.InitialiseWebPage()
        o_Call(frm, "LogCrawlStartInAboutFile", sFile)
        SetField(frm, "bgIgnoreRobotsTxt", frm.chkIgnoreRobotsTxt.Checked)
        ' The depth limit is set as text, as LinksAreShortenedAndQueuedOnlyWithinTheSite also does
        ' with "1".
        SetField(frm, "igMaxCrawlDepth", "-1")
        ' Each row of the saved list gets its own crawl. In C2 this gives one link file per row,
        ' numbered ID1 and ID2.
        o_Call(frm, "AddStartListToDownloadQueueAndSetupMultipleCrawls", sFile)
        o_Call(frm, "AddSitesToDomainNamesFile")
        frm.Crawl()
        modSaveAndLoadNumerical.CloseSaveModule()
        ' After Crawl, the per-row link files are joined in row order; C2 checks that the result
        ' equals ID1 followed by ID2.
        o_Call(frm, "SaveSeparateCrawlFilesToOneFile", frm.txtSaveDirectory.Text & "combinedlinks.txt")
        o_Call(frm, "CheckAndReportAnyCrawlErrorsAndInfo")
    End Sub

    ''' <summary>
    ''' Paths taken from the form's text boxes hold backslashes; these are replaced with "/" before
    ''' opening.
    ''' </summary>
    Private Shared Function s_Read(ByVal sFile As String) As String
        Return File.ReadAllText(sFile.Replace("\", "/"))
    End Function

    ''' <summary>Runs aBody with the host program stand-ins reporting to a log, and returns the log.</summary>
    Private Shared Function s_StubLog(ByVal aBody As Action, ByVal ParamArray sAnswers() As String) As String
        ' Each call gets a fresh folder, so no log from an earlier test can be read back.
        Dim sLog As String = s_NewFolder("stub-log") & "stub.log"
        Environment.SetEnvironmentVariable("CALVOLOR_STUB_LOG", sLog)
        Ui.Run(aBody, sAnswers)
        ' This waits up to 50 × 100 ms = 5 s for the log to appear, then 200 ms more so that lines
        ' written just after it appears are in the file too. With no log at all, the result is "".
        For i As Integer = 1 To 50
            If File.Exists(sLog) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Threading.Thread.Sleep(200)
        ' The variable is cleared so that later tests write no log.
        Environment.SetEnvironmentVariable("CALVOLOR_STUB_LOG", Nothing)
        Return If(File.Exists(sLog), File.ReadAllText(sLog), "")
    End Function

    <Fact>
    Public Sub C1CrawlOfSiteSavesPagesIndexLinkFileAndAbout()
        Using site As New LocalSite(d_Site())
            Dim sFolder As String = s_NewFolder("c1")
            Dim sHost As String = site.sgRoot.Substring(7)
            Dim frm As SocSciBotMain = Nothing
            Dim lShown As List(Of String) = Ui.Run(Sub()
                                                        frm = frm_NewCrawler(sFolder, site.sgRoot)
                                                        CrawlAsStartCrawl(frm)
                                                    End Sub, "OK", "OK")
            ' The save folder name is the host without its slash, as frm_NewCrawler derives the
            ' crawl name.
            Dim sSave As String = sFolder & "proj/" & sHost.TrimEnd("/"c) & "/"
            ' The first column is the saved file number, not the depth: b.html's text is in
            ' 0/0/0/2.htm, the duplicate c.html takes 3, and sub/d.html then reuses 3.htm. The
            ' missing sub/x.html still gets a row, giving six rows for four used pages.
            Assert.Equal("0" & vbTab & site.sgRoot & vbLf & "1" & vbTab & site.sgRoot & "a.html" & vbLf & "2" & vbTab & site.sgRoot & "b.html" & vbLf &
                         "3" & vbTab & site.sgRoot & "c.html" & vbLf & "3" & vbTab & site.sgRoot & "sub/d.html" & vbLf & "4" & vbTab & site.sgRoot & "sub/x.html" & vbLf,
                         File.ReadAllText(sSave & "index.txt"))
            Assert.Contains("The same text", File.ReadAllText(sSave & "0/0/0/2.htm"))
            ' c.html repeats b.html: found from the saved copy of b.html and listed as a duplicate,
            ' and the next page saved takes its file
            Assert.Equal("3" & vbTab & site.sgRoot & "c.html" & vbLf, File.ReadAllText(sSave & "duplicates.txt"))
            Assert.Contains(site.sgRoot & "sub/d.html", File.ReadAllText(sSave & "0/0/0/3.htm"))
            ' Each page's links (tab first) come before its line: 1 saved, 5 not found or filtered
            Assert.Equal(vbTab & sHost & "a.html" & vbLf & vbTab & sHost & "b.html" & vbLf & vbTab & sHost & "c.html" & vbLf & vbTab & sHost & "pic.gif" & vbLf & vbTab & ".uni.ac.uk/" & vbLf &
                         sHost & vbTab & "1" & vbLf &
                         vbTab & sHost & "b.html" & vbLf & vbTab & sHost & vbLf & vbTab & sHost & "sub/d.html" & vbLf & sHost & "a.html" & vbTab & "1" & vbLf &
                         sHost & "b.html" & vbTab & "1" & vbLf &
                         sHost & "pic.gif" & vbTab & "5" & vbLf &
                         vbTab & sHost & "sub/x.html" & vbLf & sHost & "sub/d.html" & vbTab & "1" & vbLf &
                         sHost & "sub/x.html" & vbTab & "5" & vbLf, s_Read(frm.txtLinkResultsFileName.Text))
            ' In the link file above, sub/x.html is listed once under sub/d.html though linked
            ' twice (relative and rooted), and c.html has no line of its own. The file name starts
            ' with the host, without its slash, and "-link structure ID ".
            Assert.StartsWith(sFolder & "proj\link results\" & sHost.TrimEnd("/"c) & "-link structure ID ", frm.txtLinkResultsFileName.Text)
            ' The crawl adds its host, without the trailing slash, to the domain names file that
            ' frm_NewCrawler left empty.
            Assert.Equal(sHost.TrimEnd("/"c) & vbLf, File.ReadAllText(sFolder & "proj/info/domain_names.txt"))
            Dim sAbout As String = File.ReadAllText(sFolder & "proj/info/About.txt")
            Assert.Contains("URL crawled: " & site.sgRoot, sAbout)
            ' The four used pages are home, a.html, b.html and sub/d.html; c.html counts as a
            ' duplicate and sub/x.html is not found.
            Assert.Contains("4 valid used HTML pages", sAbout)
            Assert.Contains("1 valid HTML pages not used because of duplication", lShown.Last())
            Ui.Run(Sub() frm.Dispose())
        End Using
    End Sub

    <Fact>
    Public Sub C2ListCrawlOfTwoSitesGivesOneLinkFileEach()
        Using site1 As New LocalSite(New Dictionary(Of String, String) From {{"", "<html><body><a href=""one.html"">1</a></body></html>"}, {"one.html", "<html><body>One</body></html>"}}),
              site2 As New LocalSite(New Dictionary(Of String, String) From {{"", "<html><body><a href=""two.html"">2</a></body></html>"}, {"two.html", "<html><body>Two</body></html>"}})
            Dim sFolder As String = s_NewFolder("c2")
            ' urls.txt holds only site1; site2 is added through the text box and then edited into
            ' place.
            File.WriteAllText(sFolder & "urls.txt", site1.sgRoot & vbCrLf)
            Dim frm As SocSciBotMain = Nothing
            Ui.Run(Sub()
                       frm = frm_NewCrawler(sFolder, site1.sgRoot, True)
                       frm.optMultipleCrawls.Checked = True
                       o_Call(frm, "cmdLoadURLList_Click", Nothing, EventArgs.Empty)
                       ' A site with a path keeps its port
                       frm.txtAddURL.Text = site2.sgRoot & "wrong/"
                       Assert.Equal(site2.sgRoot.Substring(7) & "wrong/", frm.txtSite1.Text)
                       ' The rows are now site1, site2 & "wrong/" and the port-1 URL. Row 1 is
                       ' then edited to site2's root and row 2 deleted, leaving the two live
                       ' sites.
                       For Each sURL In {site2.sgRoot & "wrong/", "http://127.0.0.1:1/gone/"}
                           frm.txtAddURL.Text = sURL
                           o_Call(frm, "txtAddURLtoList_Click", Nothing, EventArgs.Empty)
                       Next
                       frm.lviURLsAndDomains.Items(1).Selected = True
                       frm.txtAddURL.Text = site2.sgRoot
                       o_Call(frm, "cmdEditURLinList_Click", Nothing, EventArgs.Empty)
                       frm.lviURLsAndDomains.Items(1).Selected = False
                       frm.lviURLsAndDomains.Items(2).Selected = True
                       o_Call(frm, "cmdDel_Click", Nothing, EventArgs.Empty)
                       CrawlAsStartMultipleCrawls(frm)
                   End Sub, "Open=" & sFolder & "urls.txt", "OK=0", "Yes", "OK")
            Dim sSave As String = frm.txtSaveDirectory.Text.Replace("\", "/")
            Assert.Equal(site1.sgRoot & vbTab & "127.0.0.1" & vbLf & site2.sgRoot & vbTab & "127.0.0.1" & vbLf, File.ReadAllText(sSave & "urllist.txt"))
            ' CrawlFileNames.txt pairs each row's domain with its link file, numbered in row
            ' order.
            Assert.Equal("127.0.0.1" & vbTab & "127.0.0.1-link structure ID1.txt" & vbLf & "127.0.0.1" & vbTab & "127.0.0.1-link structure ID2.txt" & vbLf,
                         File.ReadAllText(sFolder & "proj/info/CrawlFileNames.txt"))
            Dim sLinks1 As String = File.ReadAllText(sFolder & "proj/link results/127.0.0.1-link structure ID1.txt")
            Dim sLinks2 As String = File.ReadAllText(sFolder & "proj/link results/127.0.0.1-link structure ID2.txt")
            Dim sHost1 As String = site1.sgRoot.Substring(7), sHost2 As String = site2.sgRoot.Substring(7)
            ' Each link file holds only its own site's home page and one page, in the same layout
            ' as C1.
            Assert.Equal(vbTab & sHost1 & "one.html" & vbLf & sHost1 & vbTab & "1" & vbLf & sHost1 & "one.html" & vbTab & "1" & vbLf, sLinks1)
            Assert.Equal(vbTab & sHost2 & "two.html" & vbLf & sHost2 & vbTab & "1" & vbLf & sHost2 & "two.html" & vbTab & "1" & vbLf, sLinks2)
            Assert.Equal(sLinks1 & sLinks2, File.ReadAllText(sSave & "combinedlinks.txt"))
            ' The domain is written once per row, so the same name appears twice.
            Assert.Equal("127.0.0.1" & vbLf & "127.0.0.1" & vbLf, File.ReadAllText(sFolder & "proj/info/domain_names.txt"))
            Ui.Run(Sub() frm.Dispose())
        End Using
    End Sub

    <Fact>
    Public Sub C3QuickCrawlStopsAtItsTimeLimit()
        Dim dPages As New Dictionary(Of String, String)
        ' The ten pages form one chain, home to p1 through p9, and p9 links to a p10 that does not
        ' exist.
        For i As Integer = 0 To 9
            dPages.Add(If(i = 0, "", "p" & i & ".html"), "<html><body>Page " & i & " <a href=""p" & (i + 1) & ".html"">next</a></body></html>")
        Next
        Using site As New LocalSite(dPages)
            Dim sFolder As String = s_NewFolder("c3")
            Dim frm As SocSciBotMain = Nothing
            Dim lShown As List(Of String) = Ui.Run(Sub()
                                                        frm = frm_NewCrawler(sFolder, site.sgRoot, True)
                                                        frm.optMultipleCrawls.Checked = True
                                                        ' A 1000 ms delay between requests makes the chain
                                                        ' slow to crawl.
                                                        frm.txtMillisecsDelay.Text = "1000"
                                                        frm.txtAddURL.Text = site.sgRoot
                                                        o_Call(frm, "txtAddURLtoList_Click", Nothing, EventArgs.Empty)
                                                        ' With one row the quick crawl takes its time limit, then refuses to start
                                                        o_Call(frm, "cmdQuickCrawl_Click", Nothing, EventArgs.Empty)
                                                        frm.txtAddURL.Text = site.sgRoot & "p5.html"
                                                        o_Call(frm, "txtAddURLtoList_Click", Nothing, EventArgs.Empty)
                                                        CrawlAsStartMultipleCrawls(frm)
                                                    End Sub, "OK=1", "OK", "OK", "OK", "OK")
            ' lShown(1) is the quick crawl refusing a list of one row; lShown(2) is the time limit
            ' ending the later crawl of two rows.
            Assert.Equal("At least 2 sites must be crawled with this interface!", lShown(1))
            Assert.Equal("Quitting crawl early - ran out of time! Please ignore next message", lShown(2))
            Dim iPages As Integer = File.ReadAllLines(frm.txtSaveDirectory.Text.Replace("\", "/") & "index.txt").Length
            ' The page count depends on timing, so only a range is checked; the closing message
            ' must report the same count as index.txt has lines.
            Assert.InRange(iPages, 1, 5)
            Assert.Contains(iPages & " valid used HTML pages", lShown.Last())
            Ui.Run(Sub() frm.Dispose())
        End Using
    End Sub

    <Fact>
    Public Sub C4KeywordsCountedFromPagesIntoTable()
        Using site As New LocalSite(New Dictionary(Of String, String) From {
                {"pets.html", "<html><head><meta name=""keywords"" content=""cats, dogs, cats, cats""></head><body>The cat sat. A cat (cat) and a dog.</body></html>"},
                {"more.html", "<html><head><meta http-equiv=""Content-Type"" content=""text/html""><meta name=""keywords"" content=""dogs""></head><body>Catalogue of dogs</body></html>"}})
            Dim sFolder As String = s_NewFolder("c4")
            ' urls.txt starts with a label line, "Pets", which the table copies as a row of its
            ' own with no counts.
            File.WriteAllText(sFolder & "urls.txt", "Pets" & vbCrLf & site.sgRoot & "pets.html" & vbCrLf & site.sgRoot & "more.html" & vbCrLf)
            ' The blank line gives no column, and "Cat" becomes the lower-case header "cat".
            File.WriteAllText(sFolder & "keywords.txt", "Cat" & vbCrLf & vbCrLf & "dog" & vbCrLf)
            Dim lShown As List(Of String) = Ui.Run(Sub()
                                                        Dim frm As SocSciBotMain = frm_NewCrawler(sFolder, site.sgRoot)
                                                        o_Call(frm, "cmdGetKeywordsFromPages_Click", Nothing, EventArgs.Empty)
                                                        frm.Dispose()
                                                    End Sub, "Open=" & sFolder & "urls.txt", "Open=" & sFolder & "keywords.txt", "Save=" & sFolder & "table.txt", "OK")
            Assert.Equal("Finished!", lShown.Last())
            ' Counts are of whole words with case ignored. pets.html has "cat" three times (once
            ' in brackets) and "dog" once; "Catalogue" and "dogs" in more.html count for neither.
            Assert.Equal("URL" & vbTab & "cat" & vbTab & "dog" & vbLf & "Pets" & vbLf & site.sgRoot & "pets.html" & vbTab & "3" & vbTab & "1" & vbLf &
                         site.sgRoot & "more.html" & vbTab & "0" & vbTab & "0" & vbLf, File.ReadAllText(sFolder & "table.txt"))
            ' Meta keywords missing from the keyword file are listed with the number of pages
            ' naming them. "dogs", on both pages, gives 2; "cats", three times on one page, gives
            ' 1. The http-equiv content is not taken as keywords.
            Assert.Equal("New Keywords" & vbTab & "Frequency" & vbLf & "dogs" & vbTab & "2" & vbLf & "cats" & vbTab & "1" & vbLf, File.ReadAllText(sFolder & "table.txt NewKeywords.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub C5PauseAndBanRereadsBannedListDuringCrawl()
        Using site As New LocalSite(d_Site())
            Dim sFolder As String = s_NewFolder("c5")
            Dim sHost As String = site.sgRoot.Substring(7)
            Dim sLog As String = s_StubLog(Sub()
                                               Dim frm As SocSciBotMain = frm_NewCrawler(sFolder, site.sgRoot)
                                               ' A crawl that obeys robots.txt and the banned list, at its first page
                                               modSaveAndLoadNumerical.InitialiseSaveModule(frm.txtSaveDirectory.Text, 0, 0)
                                               frm.InitialiseWebPage()
                                               ' The queued start is sHost & "secret/", which
                                               ' robots.txt allows and the banned list does not yet
                                               ' hold.
                                               o_Call(frm, "AddNewLinkToDownloadList", sHost & "secret/", 1, 0, False)
                                               frm.SetNextLink()
                                               o_Call(frm, "cmdPause_Click", Nothing, EventArgs.Empty)
                                               Assert.False(o_Call(frm, "b_IgnoreURL", sHost & "secret/"))
                                               Assert.True(o_Call(frm, "b_IgnoreURL", sHost & "private/x.html"))
                                               ' The user adds the URL to the banned list in Notepad while the message shows
                                               File.AppendAllText(sFolder & "proj/info/banned.txt", "[127.0.0.1]" & vbCrLf & site.sgRoot & "secret/" & vbCrLf)
                                               o_Call(frm, "cmdPauseAndUpdateBannedList_Click", Nothing, EventArgs.Empty)
                                               ' After the pause-and-ban click, this call with True
                                               ' comes before the checks. The newly banned URL then
                                               ' also bans pages below it, while a.html stays
                                               ' allowed.
                                               o_Call(frm, "CheckCrawlSpeedAndFiles", True)
                                               Assert.True(o_Call(frm, "b_IgnoreURL", sHost & "secret/page.html"))
                                               Assert.False(o_Call(frm, "b_IgnoreURL", sHost & "a.html"))
                                               ' The count covers the starter URL and the one just
                                               ' appended, making 2.
                                               Assert.Equal("2 URLs in banned list", frm.txtINIFileName.Text)
                                               o_Call(frm, "cmdViewCurrentPage_Click", Nothing, EventArgs.Empty)
                                               o_Call(frm, "cmdEnd_Click", Nothing, EventArgs.Empty)
                                               o_Call(frm, "mnuExit_Click", Nothing, EventArgs.Empty)
                                               modSaveAndLoadNumerical.CloseSaveModule()
                                               frm.Dispose()
                                           End Sub, "OK", "OK", "No", "No")
            ' Notepad gets the banned list path with backslashes, and Explorer gets the current
            ' page's full URL.
            Assert.Contains("Notepad " & sFolder & "proj\info\banned.txt", sLog)
            Assert.Contains("Explorer " & site.sgRoot & "secret/", sLog)
            ' This file marks that the banned list was reread during the crawl.
            Assert.True(File.Exists(sFolder & "proj/info/banned list updated.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub C6DomainNamesAndBannedListsInputAndUsedByNextCrawl()
        Using site As New LocalSite(d_Site())
            Dim sFolder As String = s_NewFolder("c6")
            Dim sHost As String = site.sgRoot.Substring(7)
            Dim sReplicas As String = sHost.TrimEnd("/"c) & vbTab & "localhost" & sHost.TrimEnd("/"c).Substring(9)
            Dim sDomains As String = "other.example" & vbCrLf & sReplicas & vbCrLf
            Dim sBanned As String = "[127.0.0.1]" & vbCrLf & site.sgRoot & "b.html" & vbCrLf
            File.WriteAllText(sFolder & "domains.txt", sDomains)
            File.WriteAllText(sFolder & "old banned.txt", sBanned)
            Dim lShown As List(Of String) = Ui.Run(Sub()
                                                        Dim frm As SocSciBotMain = frm_NewCrawler(sFolder, site.sgRoot)
                                                        o_Call(frm, "mnuInputDomainNamesList_Click", Nothing, EventArgs.Empty)
                                                        o_Call(frm, "mnuInputBannedList_Click", Nothing, EventArgs.Empty)
                                                        ' The next crawl, obeying robots.txt and the banned list, starts from both
                                                        modSaveAndLoadNumerical.InitialiseSaveModule(frm.txtSaveDirectory.Text, 0, 0)
                                                        frm.InitialiseWebPage()
                                                        modSaveAndLoadNumerical.CloseSaveModule()
                                                        ' Of the two domain lines, only the one holding the
                                                        ' crawl's host is shown, after the count of lines,
                                                        ' 2.
                                                        Assert.Equal("2: " & sReplicas, frm.txtDomainNames.Text)
                                                        Assert.True(o_Call(frm, "b_IgnoreURL", sHost & "b.html"))
                                                        Assert.False(o_Call(frm, "b_IgnoreURL", sHost & "a.html"))
                                                        frm.Dispose()
                                                    End Sub, "Yes", "Open=" & sFolder & "domains.txt", "Yes", "Yes", "Open=" & sFolder & "old banned.txt", "Yes")
            ' Both files are copied into the project info folder unchanged, replacing the starter
            ' files.
            Assert.Equal(6, lShown.Count)
            Assert.Equal(sDomains, File.ReadAllText(sFolder & "proj/info/domain_names.txt"))
            Assert.Equal(sBanned, File.ReadAllText(sFolder & "proj/info/banned.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub C7AnalyseHTMLOfFinishedCrawlWritesStatsPerPage()
        ' The home page has two distinct links, one of them to an ac.uk host.
        Dim sHome As String = "<html><body><a href=""sub/d.html"">D</a> <a href=""http://www.uni.ac.uk/"">U</a></body></html>"
        Dim sD As String = "<html><body><a href=""x.html"">X</a> <a href=""/sub/x.html"">X again</a></body></html>"
        Using site As New LocalSite(New Dictionary(Of String, String) From {{"", sHome}, {"sub/d.html", sD}, {"sub/x.html", "<html><body>X</body></html>"}})
            Dim sFolder As String = s_NewFolder("c7")
            Dim sSave As String = sFolder & "proj/" & site.sgRoot.Substring(7).TrimEnd("/"c) & "/"
            Ui.Run(Sub()
                       Dim frm As SocSciBotMain = frm_NewCrawler(sFolder, site.sgRoot)
                       CrawlAsStartCrawl(frm)
                       ' The crawl ends the program; Analyse HTML comes in a new run
                       httpClass.sgURL = Nothing
                       o_Call(frm, "mnuAnalyseHTML_Click", Nothing, EventArgs.Empty)
                       ' Single fails if the menu opened no analyse window, or more than one.
                       Dim frmAnalyse As frmAnalyseHTML = Application.OpenForms.OfType(Of frmAnalyseHTML)().Single()
                       ' Page sizes and ac.uk link counts are the only options ticked, giving the
                       ' PageCount, acuk links and total links columns.
                       frmAnalyse.chkPageSizes.Checked = True
                       frmAnalyse.chkNumberOfAcUcLinks.Checked = True
                       o_Call(frmAnalyse, "cmdProcessAllFiles_Click", Nothing, EventArgs.Empty)
                       frmAnalyse.Dispose()
                       frm.Dispose()
                   End Sub, "OK", "Open=" & sSave & "index.txt")
            ' PageCount is the page's length in characters: x.html's 27 is 6 + 6 for its opening
            ' tags, 1 for "X" and 7 + 7 for its closing tags. sub/d.html's two links reach the
            ' same sub/x.html and count as one. Rows end with CRLF, unlike the crawl files.
            Assert.Equal("URL" & vbTab & "PageCount" & vbTab & "acuk links" & vbTab & "total links" & vbCrLf &
                         site.sgRoot & vbTab & sHome.Length & vbTab & "1" & vbTab & "2" & vbCrLf &
                         site.sgRoot & "sub/d.html" & vbTab & sD.Length & vbTab & "0" & vbTab & "1" & vbCrLf &
                         site.sgRoot & "sub/x.html" & vbTab & "27" & vbTab & "0" & vbTab & "0" & vbCrLf, File.ReadAllText(sSave & "summarise HTML stats.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub C8GoToMenuOpensLinkToolsAndMySpaceParsingAndHelp()
        Dim sFolder As String = s_NewFolder("c8")
        Dim lShown As List(Of String) = Ui.Run(Sub()
                                                    ' Opened from a crawl that the wizard started, no link tools project is chosen
                                                    modLfpDomainNames.sgSubProjectInfoFolderAndPath = ""
                                                    Dim frm As SocSciBotMain = frm_NewCrawler(sFolder, "http://127.0.0.1:1/")
                                                    ' The tools menu hides the crawler window and shows
                                                    ' the link tools window in its place.
                                                    o_Call(frm, "mnuSocSciBotTools_Click", Nothing, EventArgs.Empty)
                                                    Assert.False(frm.Visible)
                                                    Dim frmTools As frmNewBasicToolsInterface = Application.OpenForms.OfType(Of frmNewBasicToolsInterface)().Single()
                                                    Assert.True(frmTools.Visible)
                                                    o_Call(frm, "mnuGoToMySpaceParsing_Click", Nothing, EventArgs.Empty)
                                                    Dim frmMySpace As frmMySpaceProfileParsing = Application.OpenForms.OfType(Of frmMySpaceProfileParsing)().Single()
                                                    Assert.True(frmMySpace.Visible)
                                                    ' The help link cannot be opened here, and its
                                                    ' failure is the one message the test expects.
                                                    o_Call(frm, "mnuOnlineTutorialsAndHelp_Click", Nothing, EventArgs.Empty)
                                                    frmMySpace.Dispose()
                                                    frmTools.Dispose()
                                                    frm.Dispose()
                                                End Sub, "OK")
        Assert.Equal({"Unable to open help link http://help.example/calvolorhelp/tutorial1.htm"}, lShown)
    End Sub

    <Fact>
    Public Sub RobotsTxtAndBannedListExcludeURLs()
        Using site1 As New LocalSite(d_Site()),
              site2 As New LocalSite(New Dictionary(Of String, String) From {
                {"robots.txt", "User-agent: *" & vbCrLf & "Disallow: /private/" & vbCrLf & vbCrLf & "User-agent: SocSciBot" & vbCrLf & "Disallow: /bots/ # no bots" & vbCrLf & "Crawl-delay: 2" & vbCrLf}})
            Dim sFolder As String = s_NewFolder("robots")
            Dim sHost1 As String = site1.sgRoot.Substring(7), sHost2 As String = site2.sgRoot.Substring(7)
            Ui.Run(Sub()
                       Dim frm As SocSciBotMain = frm_NewCrawler(sFolder, site1.sgRoot)
                       File.AppendAllText(sFolder & "proj/info/banned.txt", "[127.0.0.1]" & vbCrLf & site1.sgRoot & "old/" & vbTab & "old pages" & vbCrLf & "#calendar" & vbCrLf)
                       modSaveAndLoadNumerical.InitialiseSaveModule(frm.txtSaveDirectory.Text, 0, 0)
                       frm.InitialiseWebPage()
                       ' Each URL is ignored for a different reason: robots.txt, a banned URL
                       ' whose line carries text after a tab, the "#calendar" line matching
                       ' mid-path, site2's own crawler group, and a host holding "@".
                       For Each sURL In {sHost1 & "private/a.html", sHost1 & "old/x.html", sHost1 & "x/calendar/2020.html", sHost2 & "bots/x.html", "bad@host/x.html"}
                           Assert.True(o_Call(frm, "b_IgnoreURL", sURL), sURL)
                       Next
                       ' A banned URL matches at the start only; a robots.txt naming the crawler overrides its * group
                       For Each sURL In {sHost1 & "a.html", sHost1 & "x/old/y.html", sHost2 & "private/x.html"}
                           Assert.False(o_Call(frm, "b_IgnoreURL", sURL), sURL)
                       Next
                       ' site2's "Crawl-delay: 2" sets the delay box in milliseconds, 2 × 1000.
                       Assert.Equal("2000", frm.txtMillisecsDelay.Text)
                       SetField(frm, "bgIgnoreRobotsTxt", True)
                       ' With the field set, the robots.txt Disallow no longer applies.
                       Assert.False(o_Call(frm, "b_IgnoreURL", sHost1 & "private/a.html"))
                       modSaveAndLoadNumerical.CloseSaveModule()
                       frm.Dispose()
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub LinksAreShortenedAndQueuedOnlyWithinTheSite()
        Dim sFolder As String = s_NewFolder("links")
        Ui.Run(Sub()
                   Dim frm As SocSciBotMain = frm_NewCrawler(sFolder, "http://127.0.0.1:8123/")
                   ' Shortening drops the scheme and "www", leaving a leading dot. The scheme is
                   ' matched in any case, and the port is kept.
                   Assert.Equal(".univ.example/a.html", o_Call(frm, "s_ShortenLink", "http://www.univ.example/a.html"))
                   Assert.Equal("127.0.0.1:8123/", o_Call(frm, "s_ShortenLink", "HTTP://127.0.0.1:8123/"))
                   ' Of these nine links only a.html, b.html and d.html?id=1 are queued. The
                   ' second a.html is a repeat, the three non-web schemes and the off-site link
                   ' stay out, and x/x/x/c.html is refused.
                   For Each sLink In {"127.0.0.1:8123/a.html", "http://127.0.0.1:8123/b.html", "127.0.0.1:8123/a.html", "javascript:void(0)", "file:///etc/passwd", "mailto:me@home.example",
                                      "other.example/a.html", "127.0.0.1:8123/x/x/x/c.html", "127.0.0.1:8123/d.html?id=1"}
                       o_Call(frm, "AddNewLinkToDownloadList", sLink, 1, 1, False)
                   Next
                   frm.chkIgnoreQuestionMarkURLs.Checked = True
                   ' Once the box is ticked, a URL with "?" is refused, but d.html?id=1, queued
                   ' before, stays.
                   o_Call(frm, "AddNewLinkToDownloadList", "127.0.0.1:8123/e.html?id=1", 1, 1, False)
                   SetField(frm, "igMaxCrawlDepth", "1")
                   ' The third argument, 2, is above the depth limit of 1, so deep.html is not
                   ' queued.
                   o_Call(frm, "AddNewLinkToDownloadList", "127.0.0.1:8123/deep.html", 1, 2, False)
                   ' sgLinks holds links in short form from index 1 up to igTotalLinks, so each is
                   ' uncompressed before comparing.
                   Dim sLinks() As String = o_Field(frm, "sgLinks")
                   Assert.Equal({"127.0.0.1:8123/a.html", "127.0.0.1:8123/b.html", "127.0.0.1:8123/d.html?id=1"},
                                Enumerable.Range(1, o_Field(frm, "igTotalLinks")).Select(Function(i) CStr(o_Call(frm, "s_UncompressShortURL", sLinks(i)))).ToArray())
                   ' Exactly one link of the whole batch is counted in igOutlinks.
                   Assert.Equal(1, o_Field(frm, "igOutlinks"))
                   frm.Dispose()
               End Sub)
    End Sub

    <Fact>
    Public Sub FileNameAndExtensionFilterRejectsNonPages()
        Ui.Run(Sub()
                   ' A bare form, with no project set up, is enough for this check.
                   Dim frm As New SocSciBotMain
                   ' These are rejected: known non-page extensions in any case ("JPG"), and names
                   ' with no extension such as "Makefile" and "core".
                   For Each sURL In {"x.org/doc.pdf", "x.org/pics/a.JPG", "x.org/Makefile", "x.org/notes.txt", "x.org/core"}
                       Assert.False(o_Call(frm, "b_FileNameAndFileExtensionPatternAreOK", sURL), sURL)
                   Next
                   ' These are accepted: page extensions, folder URLs ending in "/", and
                   ' page.php?id=1.pdf, whose ".pdf" comes after "?".
                   For Each sURL In {"x.org/page.html", "x.org/dir/", "x.org/makefile.htm", "x.org/page.php?id=1.pdf"}
                       Assert.True(o_Call(frm, "b_FileNameAndFileExtensionPatternAreOK", sURL), sURL)
                   Next
                   frm.Dispose()
               End Sub)
    End Sub
End Class
