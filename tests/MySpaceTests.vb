Imports System.IO
Imports System.Windows.Forms
Imports CalvoLor
Imports Xunit

''' <summary>MySpace profile parsing (frmMySpaceProfileParsing, modFriendCrawling): jobs M1-M10.</summary>
Public Class MySpaceTests
    ''' <summary>
    ''' Every profile URL in the fixtures is this prefix plus a friend ID such as 101, 202 or 303.
    ''' The comment links and page-file URLs are built from it, so comment_data.txt rows must match
    ''' these exact strings.
    ''' </summary>
    Const PROFILE As String = "http://profile.myspace.com/index.cfm?fuseaction=user.viewprofile&friendid="

    ''' <summary>A normal profile (101) with an "of&lt;" before its comment header, the classic last-login
    ''' layout, an empty Children field and two of its three comments shown.</summary>
    Shared ReadOnly sAnn As String = "<html><head><title>Ann</title></head><body>" & vbCrLf &
        "<table id=""Table2""><tr><td>Member of<br>the choir<br>Female<br>23 years old<br>Leeds<br>United Kingdom<br>" & vbCrLf &
        "<p><span class=""label"">Last Login:</span><span class=""date"">05/01/2006</span></p></td></tr></table>" & vbCrLf &
        "<table class=""contactTable""><tr><td>Send Message</td></tr></table>" & vbCrLf &
        "<table><tr><td id=""ProfileStatus:"">Single</td></tr><tr><td id=""ProfileHere for:"">Friends</td></tr>" & vbCrLf &
        "<tr><td id=""ProfileHometown:"">Leeds</td></tr><tr><td id=""ProfileBody type:"">Slim</td></tr>" & vbCrLf &
        "<tr><td id=""ProfileEthnicity:"">Other</td></tr><tr><td id=""ProfileReligion:"">Agnostic</td></tr>" & vbCrLf &
        "<tr><td id=""ProfileChildren:""></td></tr><tr><td id=""ProfileOrientation:"">Straight</td></tr>" & vbCrLf &
        "<tr><td id=""ProfileOccupation:"">Nurse</td></tr></table>" & vbCrLf &
        "<span class=""redbtext"">57</span> friends" & vbCrLf &
        "<table><tr><td class=""sectionmaincomm"">Displaying<span class=""redtext"">2</span>of<span class=""redtext"">3</span>comments</td></tr></table>" & vbCrLf &
        "<table class=""comments""><tr><td><a href=""" & PROFILE & "202"">Bob</a></td><td><span class=""date"">Jan 5, 2008</span>Great party!</td></tr>" & vbCrLf &
        "<tr><td><a href=""" & PROFILE & "303"">Cat</a></td><td><span class=""date"">Jan 6, 2008</span>See you soon</td></tr></table>" & vbCrLf &
        "</body></html>"

    ''' <summary>A private music profile (202) with the lastLogin layout and one comment.</summary>
    Shared ReadOnly sBob As String = "<html><body><div class=""musicnav"">Music</div>" & vbCrLf &
        "<a id=""ctl00_Main_ctl00_UserBasicInformation1_hlDefaultImage"" href=""#"">Bob</a><br>Male<br>Canada<br>" & vbCrLf &
        "<span class=""lastLogin"">Last Login:<b>9/14/2007</b></span>" & vbCrLf &
        "<table class=""contactTable""><tr><td>Add</td></tr></table>This profile is set to private" & vbCrLf &
        "<span class=""redbtext"">1234</span> friends" & vbCrLf &
        "<table><tr><td>Displaying<span class=""redtext"">1</span>of<span class=""redtext"">1</span>comments</td></tr></table>" & vbCrLf &
        "<table class=""comments""><tr><td><a href=""" & PROFILE & "101"">Ann</a></td><td><span class=""date"">Feb 1, 2008</span>Nice song</td></tr></table>" & vbCrLf &
        "</body></html>"

    ''' <summary>
    ''' Expected friend_data.txt columns for sAnn, written with "|" for tab and ending in a
    ''' separator so callers can append the page URL. From ProfileFieldRules, column 0 is friends, 1
    ''' age, 2 profile type, 3 gender, 4 privacy, 6 country, 9 religion, 15 last login, 16 comment
    ''' total (3, not the 2 shown) and 17 error state. The empty Children cell becomes Unknown.
    ''' </summary>
    Const ANN_ROW As String = "57|23|Normal|Female|Public|Other|United Kingdom|Leeds|Single|Agnostic|Unknown|Straight|Friends|Slim|Nurse|05/01/2006|3|NoError|"
    ''' <summary>
    ''' sBob has no details table, so age is -1 and every details column is Unknown. musicnav makes
    ''' the type Music. Male and Canada are read because they sit between the hlDefaultImage link
    ''' and the contactTable. ProfileFieldRules puts the gender before that link and gets Unknown.
    ''' </summary>
    Const BOB_ROW As String = "1234|-1|Music|Male|Private|Unknown|Canada|Unknown|Unknown|Unknown|Unknown|Unknown|Unknown|Unknown|Unknown|9/14/2007|1|NoError|"

    ''' <summary>Tab-separated text written with "|" between the columns.</summary>
    Private Shared Function t(ByVal s As String) As String
        ' Every "|" becomes a tab, so no expected value or fixture line can contain a literal
        ' pipe.
        Return s.Replace("|", vbTab)
    End Function

    ''' <summary>A page file as the crawler's i_SaveCurrentPage writes it (CRLF line ends).</summary>
    Private Shared Function s_PageFile(ByVal sURL As String, ByVal sHTML As String) As String
        Return String.Join(vbCrLf, "<DOC>", "<DOCNO>1</DOCNO>", "<DOCDATE>1/1/2008</DOCDATE>", "<DOCHDR>", sURL,
                           "HTTP/1.1 200 OK", "", "</DOCHDR>", sHTML, "</DOC>", "")
    End Function

    ''' <summary>Writes the lines (columns split by "|") to a new file in a fresh folder.</summary>
    Private Shared Function s_TabFile(ByVal sFolder As String, ByVal sName As String, ByVal ParamArray sLines() As String) As String
        ' sFolder is joined to sName without a separator, so it must already end in one. The extra
        ' vbCrLf terminates the last line.
        File.WriteAllText(sFolder & sName, t(String.Join(vbCrLf, sLines) & vbCrLf))
        Return sFolder & sName
    End Function

    ''' <summary>
    ''' The form is shown before being returned, and the caller owns closing it, as l_Click does
    ''' after its click.
    ''' </summary>
    Private Shared Function frm_Open() As frmMySpaceProfileParsing
        Dim frm As New frmMySpaceProfileParsing
        frm.Show()
        Return frm
    End Function

    ''' <summary>Clicks a button of the form, answering its dialogs; returns the dialog texts.</summary>
    Private Shared Function l_Click(ByVal sButton As String, ByVal aSetUp As Action(Of frmMySpaceProfileParsing), ByVal ParamArray sAnswers() As String) As List(Of String)
        ' aSetUp runs after Show and before the click, so its textbox edits replace whatever the
        ' form loaded. The handler is called by name with a Nothing sender. Answers go to Ui.Run
        ' in dialog order, written as "Open=path", "OK=n" or "Cancel".
        Return Ui.Run(Sub()
                          Dim frm = frm_Open()
                          If aSetUp IsNot Nothing Then aSetUp(frm)
                          o_Call(frm, sButton & "_Click", Nothing, EventArgs.Empty)
                          frm.Close()
                      End Sub, sAnswers)
    End Function

    ''' <summary>
    ''' Three runs of the Test button happen in one session opened from the crawler menu. The first
    ''' runs without comments, the second with comments, and the third points at a missing file.
    ''' Only the third is expected to raise a dialog; the others report through the form caption.
    ''' </summary>
    <Fact>
    Public Sub M1_TestButtonParsesOneFileTwiceFromCrawlerMenu()
        Dim sFolder As String = s_NewFolder("m1")
        File.WriteAllText(sFolder & "ann.htm", sAnn)
        Dim lShown = Ui.Run(Sub()
                                Dim frmCrawler As New SocSciBotMain
                                o_Call(frmCrawler, "mnuGoToMySpaceParsing_Click", Nothing, EventArgs.Empty)
                                Dim frm = Application.OpenForms.OfType(Of frmMySpaceProfileParsing)().Last()
                                frm.txtRootSaveFolder.Text = sFolder
                                frm.txtFileNameAndPath.Text = sFolder & "ann.htm"
                                frm.chkExtractComments.Checked = False
                                o_Call(frm, "cmdTestMyspace_Click", Nothing, EventArgs.Empty)
                                ' Row 1 is the first data row after the header. With comments off,
                                ' the comment-total column is -1 instead of 3, so ANN_ROW's
                                ' "|3|NoError" is swapped for "|-1|NoError". A plain HTML file
                                ' gets the default URL.
                                Assert.Equal(t(ANN_ROW.Replace("|3|NoError", "|-1|NoError") & "http://www.myspace.com/"), File.ReadAllLines(sFolder & "friend_data.txt")(1))
                                ' A second run in the same session, now with comments
                                frm.chkExtractComments.Checked = True
                                ' This run appends a second row to the same friend_data.txt
                                ' instead of starting a new one, which is why the later check
                                ' reads Last().
                                o_Call(frm, "cmdTestMyspace_Click", Nothing, EventArgs.Empty)
                                Assert.StartsWith("Finished!", frm.Text)
                                frm.txtFileNameAndPath.Text = sFolder & "missing.htm"
                                o_Call(frm, "cmdTestMyspace_Click", Nothing, EventArgs.Empty)
                                frm.Close()
                                frmCrawler.Dispose()
                            End Sub)
        ' The last row comes from the comments-on run and has total 3. comment_data.txt holds only
        ' the header and the two displayed comments, each keyed by the page URL.
        Assert.Equal(t(ANN_ROW & "http://www.myspace.com/"), File.ReadAllLines(sFolder & "friend_data.txt").Last())
        Assert.Equal({t("CommentPage|CommenterURL|CommenterName|CommentDate|Comment"),
                      t("http://www.myspace.com/|" & PROFILE & "202|Bob|Jan 5, 2008|Great party!"),
                      t("http://www.myspace.com/|" & PROFILE & "303|Cat|Jan 6, 2008|See you soon")}, File.ReadAllLines(sFolder & "comment_data.txt"))
        ' The two successful runs add no dialog text, so the single entry must be the missing-file
        ' message.
        Assert.Single(lShown)
        Assert.StartsWith("Sorry, could not open file!", lShown(0))
    End Sub

    ''' <summary>
    ''' The scan covers nested folders such as 0/0/0 as well as the root. plain.htm has no page
    ''' header, so it gets the default URL and an error row. That row has -1 friends and age,
    ''' Normal, Public, blanks in place of Unknown, 0 comments and Error.
    ''' </summary>
    <Fact>
    Public Sub M2_ProcessAllPageFilesUnderAFolderFromLinkToolsMenu()
        Dim sFolder As String = s_NewFolder("m2")
        Directory.CreateDirectory(sFolder & "0/0/0")
        File.WriteAllText(sFolder & "0/0/0/1.htm", s_PageFile(PROFILE & "101", sAnn))
        File.WriteAllText(sFolder & "0/0/0/2.htm", s_PageFile(PROFILE & "202", sBob))
        ' A page with no URL at all
        File.WriteAllText(sFolder & "plain.htm", "<html><body>Invalid Friend ID</body>" & vbCrLf & "</html>")
        Dim lShown = Ui.Run(Sub()
                                ' txtRoot is the folder scanned and txtRootSaveFolder is where
                                ' outputs go. Both are the same folder here.
                                o_Call(New frmNewBasicToolsInterface, "mnuGoToMySpacePofiles_Click", Nothing, EventArgs.Empty)
                                Dim frm = Application.OpenForms.OfType(Of frmMySpaceProfileParsing)().Last()
                                frm.txtRootSaveFolder.Text = sFolder
                                frm.txtRoot.Text = sFolder
                                o_Call(frm, "cmdProcessAllMySpaceFilesInSubdirectories_Click", Nothing, EventArgs.Empty)
                                frm.Close()
                            End Sub)
        ' Exactly one dialog appears for the whole folder, and it names the save folder.
        Assert.Equal({"Finished! Results saved to friend text file in " & sFolder}, lShown)
        ' Skip(1) drops the header, and both sides are sorted because the order in which files are
        ' visited is not checked.
        Assert.Equal({t("-1|-1|Normal||Public||||||||||||0|Error|http://www.myspace.com/"), t(ANN_ROW & PROFILE & "101"), t(BOB_ROW & PROFILE & "202")}.OrderBy(Function(s) s),
                     File.ReadAllLines(sFolder & "friend_data.txt").Skip(1).OrderBy(Function(s) s))
        ' Each comment row starts with the URL from its page file's header, not the default URL,
        ' because both pages came through s_PageFile.
        Assert.Equal({t(PROFILE & "101|" & PROFILE & "202|Bob|Jan 5, 2008|Great party!"),
                      t(PROFILE & "101|" & PROFILE & "303|Cat|Jan 6, 2008|See you soon"),
                      t(PROFILE & "202|" & PROFILE & "101|Ann|Feb 1, 2008|Nice song")}, File.ReadAllLines(sFolder & "comment_data.txt").Skip(1).OrderBy(Function(s) s))
    End Sub

    ''' <summary>
    ''' Each case is a page body, a friend_data.txt column and the value expected there. For
    ''' example, a non-numeric friend count gives -1. Comedy wins over film, and musicnav wins over
    ''' comedy. Of "Canada, United States" only "United States" is kept. A religion cell has its
    ''' line breaks and tabs trimmed, while "X" and an empty cell give Unknown. Three last-login
    ''' layouts are read. "Invalid User" sets Error unless a friend count is also found.
    ''' </summary>
    <Fact>
    Public Sub ProfileFieldRules()
        ' Body of a page, column of friend_data.txt, value expected there
        Dim oCases(,) As Object = {
            {">12</span> friends", 0, "12"}, {"<b>more than a thousand</span> friends", 0, "-1"},
            {"film_logo.gif", 2, "Film"}, {"film_logo.gif mscomedy.gif", 2, "Comedy"}, {"musicnav mscomedy.gif", 2, "Music"}, {"", 2, "Normal"},
            {"<p>Female</p>", 3, "Female"}, {"Male", 3, "Male"}, {"", 3, "Unknown"},
            {"musicnav Female <a id=""ctl00_Main_ctl00_UserBasicInformation1_hlDefaultImage"">x</a><table class=""contactTable"">", 3, "Unknown"},
            {"musicnav Male <a id=""ctl00_Main_ctl00_UserBasicInformation1_hlDefaultImage"">x</a><table class=""contactTable"">", 3, "Unknown"},
            {"This profile is set to private", 4, "Private"}, {"", 4, "Public"},
            {"<br> 31 years old", 1, "31"}, {"Canada, United States", 6, "United States"}, {"", 6, "Unknown"},
            {"<td id=""ProfileReligion:"">" & vbCrLf & vbTab & "Other faith" & vbCrLf & "</td>", 9, "Other faith"},
            {"<td id=""ProfileReligion:"">X</td>", 9, "Unknown"}, {"<td id=""ProfileReligion:""></td><p>x</p>", 9, "Unknown"}, {"", 9, "Unknown"},
            {"<span class=""lastLogin"">Last Login:<b>9/14/2007</b></span>", 15, "9/14/2007"},
            {"<p>Last Login:&nbsp;3/3/2008<br>", 15, "3/3/2008"},
            {"<p><span>Last Login:</span><span class=""date"">05/01/2006</span></p>", 15, "05/01/2006"}, {"", 15, "Unknown"},
            {"<p>Invalid User</p>", 17, "Error"}, {"unexpected error has occurred", 17, "Error"}, {">5</span> friends Invalid User", 17, "NoError"},
            {"", 16, "-1"}}
        Ui.Run(Sub()
                   For i As Integer = 0 To oCases.GetUpperBound(0)
                       ' A fresh folder per case keeps row 1 as that case's only data row.
                       ' sgRootSavePath is set before extraction because the output is written
                       ' there.
                       sgRootSavePath = s_NewFolder("fields")
                       ' The False argument leaves comments unread, which is why the empty body
                       ' expects -1 in column 16.
                       ExtractKeyInfoFromMySpaceProfilePage("<html><body>" & oCases(i, 0) & "</body></html>", PROFILE & "9", False)
                       ' The friend output is closed before ReadAllLines reads it back for this
                       ' case.
                       CloseFriendFiles()
                       Dim sRow() As String = File.ReadAllLines(sgRootSavePath & "friend_data.txt")(1).Split(vbTab)
                       ' The page body is appended to both sides, so a failed assertion names the
                       ' case that broke.
                       Assert.Equal(oCases(i, 2) & " <- " & oCases(i, 0), sRow(oCases(i, 1)) & " <- " & oCases(i, 0))
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' Of five comments, 202 appears twice but is kept once, and 303 is kept. The /bob link is not
    ''' a profile URL and the 505 row has only four columns, so both are excluded, giving 2. The
    ''' output name replaces ".txt" with "_commenters.txt".
    ''' </summary>
    <Fact>
    Public Sub M3_UniqueCommenterURLs()
        Dim sFile As String = s_TabFile(s_NewFolder("m3"), "comments.txt", "CommentPage|CommenterURL|CommenterName|CommentDate|Comment",
            PROFILE & "101|" & PROFILE & "202|Bob|d|Hi", PROFILE & "101|" & PROFILE & "303|Cat|d|Yo", PROFILE & "404|" & PROFILE & "202|Bob|d|Hey",
            PROFILE & "101|http://www.myspace.com/bob|Bob|d|Not a profile", PROFILE & "101|" & PROFILE & "505|Four columns")
        Dim lShown = l_Click("cmdListAllUniqueCommenterURLs", Nothing, "Open=" & sFile)
        Assert.Equal("2 commenter URLs found", lShown.Last())
        Assert.Equal({PROFILE & "202", PROFILE & "303"}, File.ReadAllLines(sFile.Replace(".txt", "_commenters.txt")).OrderBy(Function(s) s))
    End Sub

    ''' <summary>
    ''' The three Open dialogs are answered in order: comments, then commentees, then commenters.
    ''' Only Bob's comment has both its page, 101, in the commentee list and its commenter, 202, in
    ''' the commenter list. Cat (303) and Ann's own 101 are not commenters, so 1 of 3 is used. The
    ''' output row is the commentee row, then the commenter row, then the comment row.
    ''' </summary>
    <Fact>
    Public Sub M4_MatchCommentsWithCommenteesAndCommenters()
        Dim sFolder As String = s_NewFolder("m4")
        Dim sComments As String = s_TabFile(sFolder, "comments.txt", "CommentPage|CommenterURL|CommenterName|CommentDate|Comment",
            PROFILE & "101|" & PROFILE & "202|Bob|d|Hi", PROFILE & "101|" & PROFILE & "303|Cat|d|Yo", PROFILE & "101|" & PROFILE & "101|Ann|d|Me")
        Dim sCommentees As String = s_TabFile(sFolder, "commentees.txt", "Friends|Gender|sURL", "57|Female|" & PROFILE & "101")
        Dim sCommenters As String = s_TabFile(sFolder, "commenters.txt", "Friends|Gender|sURL", "1234|Male|" & PROFILE & "202")
        Dim lShown = l_Click("cmdMatchCommentsAndCommenters", Nothing, "Open=" & sComments, "Open=" & sCommentees, "Open=" & sCommenters)
        Assert.Equal("1 comments used out of 3", lShown.Last())
        Assert.Equal({t("57|Female|" & PROFILE & "101|1234|Male|" & PROFILE & "202|" & PROFILE & "101|" & PROFILE & "202|Bob|d|Hi")},
                     File.ReadAllLines(sFolder & "comments_plus_commentees_commenters.txt"))
    End Sub

    ''' <summary>
    ''' Three lines come out, so "OK=1" must pick the second column (keys 1, 2 and 3) and not the
    ''' unique first column. One line is drawn per key, in the order the keys first appear. The file
    ''' name gets ".random selection1.txt" appended.
    ''' </summary>
    <Fact>
    Public Sub M5_OneRandomLinePerKey()
        Dim sFile As String = s_TabFile(s_NewFolder("m5"), "keyed.txt", "a|1", "b|1", "c|2", "d|3", "e|3")
        l_Click("cmdRandomSelectionFromColumns", Nothing, "OK=1", "Open=" & sFile)
        Dim sOut() As String = File.ReadAllLines(sFile & ".random selection1.txt")
        Assert.Equal(3, sOut.Length)
        Assert.Contains(sOut(0), {t("a|1"), t("b|1")})
        Assert.Equal(t("c|2"), sOut(1))
        Assert.Contains(sOut(2), {t("d|3"), t("e|3")})
    End Sub

    ''' <summary>
    ''' The report's "1 ringtones" shows the form's spam list already holds that term, and matching
    ''' ignores case because "RINGTONES" counts. The added "Friend" matches "Hello friend" and is
    ''' reported in lower case. Both outputs copy the header. "bad line" has too few columns and
    ''' appears in neither file.
    ''' </summary>
    <Fact>
    Public Sub M6_SplitCommentsBySpamTerm()
        Dim sFile As String = s_TabFile(s_NewFolder("m6"), "comments.txt", "CommentPage|CommenterURL|CommenterName|CommentDate|Comment",
            "p|c|n|d|Get free RINGTONES here", "p|c|n|d|Hello friend", "p|c|n|d|Nice song", "bad line")
        ' A term added on a new line as Enter types it here (LF)
        Dim lShown = l_Click("cmdSplitCommentsBySpamMatching", Sub(frm) frm.txtSpam.Text &= vbLf & "Friend", "Open=" & sFile)
        ' The report has one line per term with its match count, each ending in CRLF.
        Assert.Contains("1 ringtones" & vbCrLf, lShown.Last())
        Assert.EndsWith(vbCrLf & "1 friend" & vbCrLf, lShown.Last())
        Assert.Equal({t("CommentPage|CommenterURL|CommenterName|CommentDate|Comment"), t("p|c|n|d|Get free RINGTONES here"), t("p|c|n|d|Hello friend")}, File.ReadAllLines(sFile & ".spam.txt"))
        Assert.Equal({t("CommentPage|CommenterURL|CommenterName|CommentDate|Comment"), t("p|c|n|d|Nice song")}, File.ReadAllLines(sFile & ".nonspam.txt"))
    End Sub

    ''' <summary>
    ''' Words are lower-cased, and the double space makes no empty word. "the" occurs 3 times across
    ''' 2 lines, giving Word Count 3 and Word Comment Count 2, with rows sorted by count. The words
    ''' file counts lines by word total: one line each with 3, 2 and 1 words. ".txt" is replaced by
    ''' " lcase".
    ''' </summary>
    <Fact>
    Public Sub M7_VocabularyOfTextList()
        Dim sFolder As String = s_NewFolder("m7")
        Dim sFile As String = s_TabFile(sFolder, "list.txt", "The cat the", "the  cat", "Dog")
        l_Click("cmdProcessTextListForVocabulary", Nothing, "Open=" & sFile)
        Assert.Equal({t("Word|Word Count|Word Comment Count"), t("the|3|2"), t("cat|2|2"), t("dog|1|1")}, File.ReadAllLines(sFolder & "list lcase.vocab.txt"))
        Assert.Equal({t("Comment Words|Frequency"), t("3|1"), t("2|1"), t("1|1")}, File.ReadAllLines(sFolder & "list lcase.words.txt"))
    End Sub

    ''' <summary>
    ''' The setup step runs the stats handler, which takes the Open answer. The sublists handler
    ''' then receives Cancel and writes nothing. Percentages use the 2 non-whitespace lines as the
    ''' base, so 1 all-lower line is 50.00 and 2 starting with a letter is 100.00.
    ''' </summary>
    <Fact>
    Public Sub M8_TextStatisticsWithAKindOfLineMissing()
        Dim sFolder As String = s_NewFolder("m8")
        Dim sFile As String = s_TabFile(sFolder, "list.txt", "Hello there.", "all lower", "  ")
        ' Cancel at the next button's dialog leaves the file chosen before unprocessed
        l_Click("cmdMakeSubLists", Sub(frm) o_Call(frm, "cmdReportListTextStats_Click", Nothing, EventArgs.Empty), "Open=" & sFile, "Cancel")
        Assert.False(File.Exists(sFolder & "list_sublists.txt"))
        Assert.Equal({"Number of lines 3", "Number of non-null (non-whitespace, excluding escaped chars) |2", "Number all upper case |0|0.00",
                      "Number all lower case |1|50.00", "Number ending in full stop, quotes, ! or ? |1|50.00", "Number starting with a letter of the alphabet |2|100.00",
                      "Number starting with an upper case letter of the alphabet (% of those starting with a letter) |1|50.00"}.Select(AddressOf t),
                     File.ReadAllLines(sFolder & "list_stats.txt"))
    End Sub

    ''' <summary>
    ''' The header is skipped and only the top 3 words (the, cat, dog) are used, so emu is dropped.
    ''' They are grouped 2 per line with ", " after each word except a group's last. The unfilled
    ''' final group keeps "dog, ", and there is no trailing newline.
    ''' </summary>
    <Fact>
    Public Sub M9_SublistsOfTopWords()
        Dim sFolder As String = s_NewFolder("m9")
        Dim sFile As String = s_TabFile(sFolder, "vocab.txt", "Word|Word Count|Word Comment Count", "the|3|2", "cat|2|2", "dog|1|1", "emu|1|1")
        l_Click("cmdMakeSubLists", Sub(frm)
                                       frm.txtGroupSize.Text = "2"
                                       frm.txtTopListLength.Text = "3"
                                   End Sub, "Open=" & sFile)
        Assert.Equal("the, cat" & Environment.NewLine & "dog, ", File.ReadAllText(sFolder & "vocab_sublists.txt"))
    End Sub

    <Fact>
    Public Sub M10_SentimentAnnotation()
        Dim sFile As String = s_TabFile(s_NewFolder("m10"), "texts.txt", "id|text", "1|I love it", "2|This is bad, love", "3|Nothing here")
        Dim lShown = l_Click("cmdSentimentAnnotateText", Sub(frm)
                                                             frm.txtPositiveSentimentWords.Text = "great" & vbLf & "love" & vbLf
                                                             frm.txtNegativeSentimentWords.Text = "bad"
                                                             frm.txtTextCol.Text = "2"
                                                             frm.txtSentimentCol.Text = "3"
                                                         End Sub, "Open=" & sFile)
        Assert.Equal("Finished: found 1 positive and 1 negative out of 3", lShown.Last())
        Assert.Equal({"id|text|Sentiment", "1|I love it|1", "2|This is bad, love|-1", "3|Nothing here|0"}.Select(AddressOf t), File.ReadAllLines(sFile))
        Assert.True(File.Exists(sFile & ".bak"))
    End Sub
End Class
