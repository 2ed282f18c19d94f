' Provides a search window over an index stored on disk, with page lists read from binary
' "invertedindex" files grouped by word ID. A search phrase is taken apart one word at a time from
' its end, and the page lists of its words are intersected into the shared igMatchingPageList, or
' filled from site index files when only a URL is given. ShowResults then pages through that list
' ten results at a time, applying an optional URL filter and a one-page-per-domain filter. The
' navigation buttons and the result list rely on igCurrentResultsStartPage, igLastWordID and the
' per-page result arrays that ShowResults fills.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmSearchEngine
	Inherits System.Windows.Forms.Form
	Const RESULTS_PER_PAGE As Short = 10
	Const MAX_URL_MATCHES As Short = 10000
	
	''' <summary>
	''' Result-page arrays hold RESULTS_PER_PAGE + 1 elements, indexes 0 to 10. The path and URL
	''' arrays use slots 1 to 10, while igResultPageID uses slots 0 to 9; the list click handler
	''' depends on that offset.
	''' </summary>
	Dim sgResultPagePath(RESULTS_PER_PAGE) As String
	Dim sgResultPageURL(RESULTS_PER_PAGE) As String
	Dim igResultPageID(RESULTS_PER_PAGE) As Integer
	''' <summary>
	''' 1-based position in igMatchingPageList of the current results page; Next and Previous move
	''' it by RESULTS_PER_PAGE.
	''' </summary>
	Dim igCurrentResultsStartPage As Integer
	''' <summary>
	''' Word ID used to pick the phrase snippet for each result; it is set to -1 after a URL-only
	''' search.
	''' </summary>
	Dim igLastWordID As Integer
	
	''' <summary>
	''' Domains already shown in the current search, with MAX_URL_MATCHES - 2000 + 1 slots. Only
	''' FindPagesWithWord resets it, so domains stay hidden across Next and Go To pages.
	''' </summary>
	Dim sgDomainsShown(MAX_URL_MATCHES - 2000) As String
	Dim igLastDomainShown As Integer
	
	''' <summary>
	''' Registers itself as the default instance when DefInstance creates it, or when this form is
	''' the entry point's type. It then attaches to the MDI parent and shows both forms, so
	''' constructing it makes it visible.
	''' </summary>
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try 
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		'This form is an MDI child.
		Me.MdiParent = mdiMainForm.DefInstance
		mdiMainForm.DefInstance.Show()
		Me.Show()
	End Sub
	
#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmSearchEngine
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As frmSearchEngine
		Get
			' A new form is created when none exists or the old one was closed and disposed; the
			' flag tells the constructor to store itself as the default.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmSearchEngine()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmSearchEngine)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region 
	
	''' <summary>
	''' Runs every vocabulary word through its inverted-index list and asks for a phrase from each
	''' listed page. A returned phrase containing "INDEXING ERROR" stops the run and reports the
	''' word, URL, path and list position.
	''' </summary>
	Private Sub cmdCheckIndex_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCheckIndex.Click
		Dim iPageNumber As Integer
		Dim igPageListEntries As Integer
		Dim iCurrentWordID As Integer
		Dim sPhrase As String
		
		Dim iWordId As Integer
		Dim iBunch As Integer
		Dim iCount As Integer
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		Me.Text = "Checking whole index to see if every reverse indexed word is actually in page (slow!!!)"
		'Initialises the search engine files
		Call InitialiseSearchEngine(sgProjectDirectory)
		For iWordId = 1 To igVocabularyTotal
			sPhrase = sgVocabulary(iWordId)
			
			' Words are grouped 100 per file by integer division, so word ID 257 is read from
			' invertedindex2.bin.
			iBunch = iWordId \ 100
			FileOpen(1, sgProjectDirectory & "System Files\invertedindex" & Format(iBunch) & ".bin", OpenMode.Binary, OpenAccess.Read)
			' Each record is a word ID, an entry count and that many page IDs. All are 4-byte
			' Integers read in order, so unmatched records must still be read through to stay
			' aligned. The scan continues to EOF, so a later record for the same ID would replace
			' the list.
			igMatchingPageListEnd = 0
			Do While Not EOF(1)
				FileGet(1, iCurrentWordID)
				FileGet(1, igPageListEntries)
				If iCurrentWordID = iWordId Then
					ReDim igMatchingPageList(igPageListEntries)
					igMatchingPageListEnd = igPageListEntries
					For iCount = 1 To igPageListEntries
						FileGet(1, iPageNumber)
						igMatchingPageList(iCount) = iPageNumber
					Next 
				Else
					For iCount = 1 To igPageListEntries
						FileGet(1, iPageNumber)
					Next 
				End If
			Loop 
			FileClose(1)
			
			For iCount = 1 To igMatchingPageListEnd
				If InStr(s_GetPhraseFromPageContainingWord(igMatchingPageList(iCount), iWordId), "INDEXING ERROR") > 0 Then
					MsgBox("INDEXING ERROR AT WORD <" & sPhrase & ">" & vbNewLine & s_GetURLOfPage(igMatchingPageList(iCount)) & vbNewLine & s_GetFilePathOfPage(igMatchingPageList(iCount)) & vbNewLine & "At page" & Str(iCount))
					Me.Cursor = System.Windows.Forms.Cursors.Default
					Me.Text = "INDEXING ERROR AT WORD" & Str(iWordId) & " <" & sPhrase & ">"
					Exit Sub
				End If
			Next iCount
			' Keeps the window responsive during this long per-word loop, which reopens a bunch
			' file for every word.
			System.Windows.Forms.Application.DoEvents()
		Next iWordId
		Beep()
		Me.Text = "Finished! Index is OK!"
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	
	Private Sub cmdFindPagesWithWord_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFindPagesWithWord.Click
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		Me.Text = "Searching for " & Me.txtWordToFind.Text
		Me.lstProgress.Items.Clear()
		'Don't allow to do "previous" if searching for URL, or by domain
		If Not Me.txtURL.Text = "" Or Me.chkReturnOnePagePerDomain.Checked Then
			Me.cmdPrevious.Enabled = False
		Else
			Me.cmdPrevious.Enabled = True
		End If
		Call FindPagesWithWord()
		Me.fraNavigation.Visible = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	
	''' <summary>
	''' Consumes the lower-cased phrase from its last word back to its first. The first word found
	''' with a non-empty page list fills igMatchingPageList, and each later word's list is
	''' intersected into it. A word missing from the vocabulary ends the search without showing
	''' results.
	''' </summary>
	Private Sub FindPagesWithWord()
		Dim iPageID As Integer
		Dim igPageListEntries As Integer
		Dim iCurrentWordID As Integer
		Dim iCountOfAlreadyIndexedPages As Integer
		Dim iBunch As Integer
		Dim iCount As Integer
		Dim iWordId As Integer
		Dim sWord As String
		Dim s As String
		
		sWord = LCase(Me.txtWordToFind.Text)
		'reset list of domains
		igLastDomainShown = 0
		'Initialises the search engine files
		Call InitialiseSearchEngine(sgProjectDirectory)
		Do Until sWord = ""
			'extract last word of phrase
			s = s_GetLastWordFromPhrase(sWord)
			iWordId = i_FindWordIDInVocabulary(s)
			If iWordId = 0 Then
				Me.lstProgress.Items.Add("No matches for " & s)
				Me.Cursor = System.Windows.Forms.Cursors.Default
				Me.Text = "Finished"
				Exit Sub
			Else
				' Because the phrase is consumed from the end, this ends holding the first word's
				' ID. For "red cars" it ends as the ID of "red", the word used for result
				' snippets.
				igLastWordID = iWordId
			End If
			
			' Stays 0 until some word supplies a non-empty list, so every earlier word goes
			' through this first-list branch.
			If iCountOfAlreadyIndexedPages = 0 Then
				iBunch = iWordId \ 100
				igMatchingPageListEnd = 0
				FileOpen(1, sgProjectDirectory & "System Files\invertedindex" & Format(iBunch) & ".bin", OpenMode.Binary, OpenAccess.Read)
				Do While Not EOF(1)
					FileGet(1, iCurrentWordID)
					FileGet(1, igPageListEntries)
					If iCurrentWordID = iWordId Then
						ReDim igMatchingPageList(igPageListEntries)
						igMatchingPageListEnd = igPageListEntries
						For iCount = 1 To igPageListEntries
							FileGet(1, iPageID)
							igMatchingPageList(iCount) = iPageID
						Next 
						If igPageListEntries > 0 Then
							iCountOfAlreadyIndexedPages = iCountOfAlreadyIndexedPages + 1
						End If
						' Stops at the first matching record; the check below relies on
						' iCurrentWordID still holding the last ID read.
						Exit Do
					Else
						For iCount = 1 To igPageListEntries
							FileGet(1, iPageID)
						Next 
					End If
				Loop 
				FileClose(1)
				If iCurrentWordID <> iWordId Then
					MsgBox("Indexing error! Can't find " & s & " [ID=" & Format(iWordId) & "] in index!" & vbNewLine & sgProjectDirectory & "System Files\invertedindex" & Format(iBunch) & ".bin")
				End If
			Else
				iBunch = iWordId \ 100
				FileOpen(1, sgProjectDirectory & "System Files\invertedindex" & Format(iBunch) & ".bin", OpenMode.Binary, OpenAccess.Read)
				Do While Not EOF(1)
					FileGet(1, iCurrentWordID)
					FileGet(1, igPageListEntries)
					If iCurrentWordID = iWordId Then
						ReDim igMatchingSecondPageList(igPageListEntries)
						igMatchingSecondPageListEnd = igPageListEntries
						For iCount = 1 To igPageListEntries
							FileGet(1, iPageID)
							igMatchingSecondPageList(iCount) = iPageID
						Next 
					Else
						For iCount = 1 To igPageListEntries
							FileGet(1, iPageID)
						Next 
					End If
				Loop 
				FileClose(1)
				' If either list is empty the intersection is empty, so the result count is forced
				' to 0 rather than calling SetIntersection.
				If igMatchingSecondPageListEnd > 0 And igMatchingPageListEnd > 0 Then
					Call SetIntersection(igMatchingPageList, igMatchingPageListEnd, igMatchingSecondPageList, igMatchingSecondPageListEnd)
				Else
					igMatchingPageListEnd = 0
				End If
			End If
		Loop 
		' With both text and URL given, the text matches are kept whole here and ShowResults
		' applies the URL filter while displaying. With only a URL, the list comes from the site
		' index files instead.
		If Not Me.txtWordToFind.Text = "" Then
			If Not Me.txtURL.Text = "" Then
				Me.Text = Format(igMatchingPageListEnd) & " text matches found, will filter for URLs when putting on screen"
				System.Windows.Forms.Application.DoEvents()
			Else
				Me.Text = Format(igMatchingPageListEnd) & " matches found"
				System.Windows.Forms.Application.DoEvents()
			End If
		Else
			If Not Me.txtURL.Text = "" Then
				Call FindAllUrlsMatchingText(Me.txtURL.Text)
				Me.Text = Format(igMatchingPageListEnd) & " matches found"
				System.Windows.Forms.Application.DoEvents()
			Else
				MsgBox("Please enter search text or an URL!")
			End If
		End If
		
		igCurrentResultsStartPage = 1
		Call ShowResults(1, RESULTS_PER_PAGE)
		
		' Saving writes the whole match list, not just the page on screen.
		If Me.chkSaveResults.Checked = True Then
			Call PrintResultsToFile()
		End If
	End Sub
	
	''' <summary>
	''' Writes one line per match, page ID then tab then URL. File number 2 keeps it apart from the
	''' number 1 used for index reads.
	''' </summary>
	Private Sub PrintResultsToFile()
		Dim iCount As Integer
		Me.sfdSaveFile.FileName = ""
		Me.sfdSaveFile.Filter = "Text (*.txt)|*.txt"
		Me.sfdSaveFile.Title = "Enter a text file name in which to save your data"
		Me.sfdSaveFile.ShowDialog()
		If Not Me.sfdSaveFile.FileName = "" Then
			FileOpen(2, Me.sfdSaveFile.FileName, OpenMode.Output)
			For iCount = 1 To igMatchingPageListEnd
				PrintLine(2, Format(igMatchingPageList(iCount)) & vbTab & s_GetURLOfPage(igMatchingPageList(iCount)))
			Next iCount
			FileClose(2)
		Else
			MsgBox("Sorry, no file name entered, could not save results!")
		End If
	End Sub
	
	''' <summary>
	''' Scans index.txt of every site whose name appears inside the typed URL and collects pages
	''' whose URL contains that text, up to MAX_URL_MATCHES. The number before the first tab is a
	''' site-local page number. Adding the site's offset turns it into a global ID: with an offset
	''' of 5000, a line starting "12" followed by a tab gives 5012.
	''' </summary>
	Private Sub FindAllUrlsMatchingText(ByVal sURL As String)
		Dim iCount As Integer
		Dim sPageURL As String
		Dim fIndexFile As System.IO.StreamReader
		
		igMatchingPageListEnd = 0
		'get room for 10000 page IDs at the most
		ReDim igMatchingPageList(MAX_URL_MATCHES)
		If igTotalSites = 0 Then
			Call LoadSiteNamesCyclist(sgProjectDirectory & "System Files\")
		End If
		'Find all sites with names that match potion of domain name
		For iCount = 1 To igTotalSites
			If InStr(sURL, sgSiteName(iCount)) > 0 Then
				fIndexFile = New System.IO.StreamReader(sgProjectDirectory & sgSiteName(iCount) & "\index.txt")
				sPageURL = fIndexFile.ReadLine
				Do Until sPageURL Is Nothing Or igMatchingPageListEnd >= MAX_URL_MATCHES
					If InStr(sPageURL, sURL) > 0 Then
						igMatchingPageListEnd = igMatchingPageListEnd + 1
						igMatchingPageList(igMatchingPageListEnd) = CInt(igSiteOffset(iCount) + Val(Mid(sPageURL, 1, InStr(sPageURL, vbTab) - 1)))
					End If
					sPageURL = fIndexFile.ReadLine
				Loop 
				fIndexFile.Close()
			End If
		Next iCount
		' A value outside the 1-based vocabulary IDs, since no search word is in effect for the
		' snippets.
		igLastWordID = -1
	End Sub
	
	''' <summary>
	''' Removes trailing spaces, returns the text after the last space after optional plural removal
	''' and Porter stemming, and cuts the ByRef phrase back to before that space. "big  red" returns
	''' "red" and leaves "big ", which the next call trims and returns as "big", leaving "".
	''' </summary>
	Function s_GetLastWordFromPhrase(ByRef sPhrase As String) As String
		Dim iCount As Integer
		Dim sWord As String
		
		Do 
			If Len(sPhrase) = 0 Then
				s_GetLastWordFromPhrase = ""
				Exit Function
			ElseIf Mid(sPhrase, Len(sPhrase)) = " " Then 
				sPhrase = Mid(sPhrase, 1, Len(sPhrase) - 1)
			Else
				Exit Do
			End If
		Loop 
		For iCount = Len(sPhrase) To 1 Step -1
			If Mid(sPhrase, iCount, 1) = " " Then
				sWord = Mid(sPhrase, iCount + 1)
				If bgBasicStemmingNoPlurals Then
					Call RemovePlurals(sWord)
				End If
				If bgPorterWordStemming Then
					Call PorterAlgorithm(sWord)
				End If
				sPhrase = Mid(sPhrase, 1, iCount - 1)
				s_GetLastWordFromPhrase = sWord
				Exit Function
			End If
		Next iCount
		If bgBasicStemmingNoPlurals Then
			Call RemovePlurals(sPhrase)
		End If
		If bgPorterWordStemming Then
			Call PorterAlgorithm(sPhrase)
		End If
		s_GetLastWordFromPhrase = sPhrase
		sPhrase = ""
	End Function
	
	''' <summary>
	''' iStartPage is a 1-based position in igMatchingPageList. iCount counts entries tested and
	''' iPagCount counts entries shown, and filters can make iCount exceed iPagCount. bDisplayResult
	''' is 0 to show an entry and -1 to skip it.
	''' </summary>
	Private Sub ShowResults(ByRef iStartPage As Integer, ByRef iNumberOfPagesToDisplay As Integer)
		Dim iPagCount As Integer
		Dim iCount As Integer
		Dim iCount2 As Integer
		Dim sDomainName As String
		Dim bDisplayResult As Integer
		Dim sURLFilter As String
		
		Me.lstProgress.Items.Clear()
		If iStartPage > igMatchingPageListEnd Then
			Me.lstProgress.Items.Add("No more results to display!")
		Else
			bDisplayResult = 0
			sURLFilter = Me.txtURL.Text
			
			'Display up to the requested number of results, starting from the given result number
			Do While iPagCount < iNumberOfPagesToDisplay
				' Running out of matches disables Next and leaves before Next is re-enabled at the
				' end. The title reports tested and shown counts only when some entries were
				' skipped.
				If iCount + iStartPage > igMatchingPageListEnd Then
					Me.cmdNext.Enabled = False
					If Not iCount = iPagCount Then
						Me.Text = Str(iPagCount) & " matched URLs out of" & Str(iCount) & " tested [total:" & Str(igMatchingPageListEnd) & "]."
					End If
					If igLastDomainShown > 0 Then
						Me.Text = Me.Text & Str(igLastDomainShown) & " domains matched. Finished!"
					End If
					Exit Sub
				Else
					sgResultPageURL(iPagCount + 1) = s_GetURLOfPage(igMatchingPageList(iCount + iStartPage))
					If Not sURLFilter = "" Then
						If InStr(sgResultPageURL(iPagCount + 1), sURLFilter) > 0 Then
							bDisplayResult = 0
						Else
							bDisplayResult = -1
						End If
					End If
					If bDisplayResult = 0 Then
						' A domain already in sgDomainsShown hides the result; a new domain is
						' recorded so later pages of this search skip it too.
						If Me.chkReturnOnePagePerDomain.Checked Then
							sDomainName = s_GetDomainNameFromURL(sgResultPageURL(iPagCount + 1))
							For iCount2 = 1 To igLastDomainShown
								If sgDomainsShown(iCount2) = sDomainName Then
									bDisplayResult = -1
									Exit For
								End If
							Next iCount2
							If bDisplayResult = 0 Then
								igLastDomainShown = igLastDomainShown + 1
								sgDomainsShown(igLastDomainShown) = sDomainName
							End If
						End If
					End If
					If bDisplayResult = 0 Then
						' Each result adds exactly four list rows (URL, disk location, phrase,
						' blank), which the selection handler relies on to map a row back to its
						' result.
						Me.lstProgress.Items.Add("[" & Format(iCount + iStartPage) & "] URL: " & sgResultPageURL(iPagCount + 1))
						sgResultPagePath(iPagCount + 1) = s_GetFilePathOfPage(igMatchingPageList(iCount + iStartPage))
						Me.lstProgress.Items.Add("   disk location: " & sgResultPagePath(iPagCount + 1))
						'Display phrase in which match occurs
						Me.lstProgress.Items.Add("   " & s_GetPhraseFromPageContainingWord(igMatchingPageList(iCount + iStartPage), igLastWordID))
						'remember ID of this result
						igResultPageID(iPagCount) = igMatchingPageList(iCount + iStartPage)
						Me.lstProgress.Items.Add(" ")
						iPagCount = iPagCount + 1
						System.Windows.Forms.Application.DoEvents()
					Else
						bDisplayResult = 0
					End If
					iCount = iCount + 1
				End If
			Loop 
			If Not iCount = iPagCount Then
				' Positions the start so that Next, which adds RESULTS_PER_PAGE, lands on the
				' first untested entry. Starting at 1 and testing 14 entries to show 10 sets it to
				' 5, so Next continues at 15.
				igCurrentResultsStartPage = iStartPage + iCount - RESULTS_PER_PAGE
				Me.Text = Str(iPagCount) & " matched URLs out of" & Str(iCount) & " tested [total:" & Str(igMatchingPageListEnd) & "]."
				If igLastDomainShown > 0 Then
					Me.Text = Me.Text & Str(igLastDomainShown) & " domains matched"
				End If
			End If
			Me.cmdNext.Enabled = True
		End If
	End Sub
	
	Private Sub cmdGoTo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGoTo.Click
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		' Val turns non-numeric input into 0, which the check below raises to 1.
		igCurrentResultsStartPage = CInt(Val(Me.txtStart.Text))
		' As with Previous, the start never goes below the first result.
		If igCurrentResultsStartPage < 1 Then igCurrentResultsStartPage = 1
		Call ShowResults(igCurrentResultsStartPage, RESULTS_PER_PAGE)
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	
	Private Sub cmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		igCurrentResultsStartPage = igCurrentResultsStartPage + RESULTS_PER_PAGE
		Call ShowResults(igCurrentResultsStartPage, RESULTS_PER_PAGE)
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	
	Private Sub cmdPrevious_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrevious.Click
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		igCurrentResultsStartPage = igCurrentResultsStartPage - RESULTS_PER_PAGE
		If igCurrentResultsStartPage < 1 Then
			igCurrentResultsStartPage = 1
		End If
		Call ShowResults(igCurrentResultsStartPage, RESULTS_PER_PAGE)
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	
	''' <summary>
	''' Reads the first line of "indexing settings.txt" to set the stemming flags, so query words
	''' get the stemming options recorded there. Any error, including a missing settings file,
	''' reaches the handler, which only shows a message.
	''' </summary>
	Private Sub frmSearchEngine_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo ErrHandler
		Me.lblVersion.Text = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & " Version " & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart & "." & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart
		Me.cmdCheckIndex.Visible = True
		
		Dim sFileText As String
		Dim oStreamReader As System.IO.StreamReader

		If System.IO.Directory.Exists(sgProjectDirectory & "System Files") Then
			Me.cmdFindPagesWithWord.Enabled = True
			
			oStreamReader = New System.IO.StreamReader(sgProjectDirectory & "System Files\indexing settings.txt")
			
			sFileText = oStreamReader.ReadLine
			oStreamReader.Close()
			' An empty settings file makes ReadLine return Nothing, which is treated as no flags
			' set.
			If sFileText Is Nothing Then sFileText = ""
			
			'remove plurals, porters algorithm flag
			If InStr(sFileText, "BasicStemming") > 0 Then
				bgBasicStemmingNoPlurals = True
			Else
				bgBasicStemmingNoPlurals = False
			End If
			If InStr(sFileText, "PorterStemming") > 0 Then
				bgPorterWordStemming = True
			Else
				bgPorterWordStemming = False
			End If
		Else
			Me.cmdFindPagesWithWord.Enabled = False
		End If
		Exit Sub
		
ErrHandler: 
		MsgBox("Could not find expected file " & sgProjectDirectory & "System Files\indexing settings.txt" & vbNewLine & "site possibly not indexed and search may not work correctly." & vbNewLine & "  Error # " & Str(Err.Number) & " was generated by " & Err.Source & Chr(13) & Err.Description)
	End Sub
	
	Private Sub lstProgress_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstProgress.SelectedIndexChanged
		Dim iPage As Integer
		
		If Me.lstProgress.SelectedIndex < 0 Then Exit Sub
		' With four rows per result, row 9 belongs to result 2 (zero-based) and falls on its
		' disk-location row.
		iPage = Me.lstProgress.SelectedIndex \ 4
		Select Case Me.lstProgress.SelectedIndex Mod 4
			Case 0
				'open page in Windows explorer
				Shell("explorer.exe """ & sgResultPagePath(iPage + 1) & """", AppWinStyle.NormalFocus)
			Case 1
				'open page in notepad
				Shell("notepad.exe """ & sgResultPagePath(iPage + 1) & """", AppWinStyle.NormalFocus)
			' Phrase and blank rows show the first words of the page, looked up through the
			' zero-based igResultPageID slot.
			Case Else
				Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
				Dim sPageText As String = s_GetWordsFromPage(igResultPageID(iPage), 100)
				Me.Cursor = System.Windows.Forms.Cursors.Default
				
				MsgBox(sPageText)
		End Select
	End Sub
End Class
