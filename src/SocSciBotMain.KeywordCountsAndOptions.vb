Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO

Partial Friend Class SocSciBotMain
	Inherits System.Windows.Forms.Form


	'called by the flashback keywords feature - count the number of keyword occurences in text
	Public Sub CountKeywordsInText(ByRef sPageText As String, ByRef sKeywordsList() As String, ByRef iKeywordsListCount As Integer, ByRef iKeywordCount() As Integer)
		Dim iPointer As Integer
		Dim iLength As Integer
		Dim sCharBefore, sCharAfter As String
		Dim i As Integer
		Dim iStringLength As Integer

		iStringLength = Len(sPageText)

		For i = 1 To iKeywordsListCount
			' IndexOf is case-sensitive and ReadKeywords stores keywords lowercased, so such
			' keywords only match lowercase page text. Keyword and count arrays are 1-based, and
			' counts are added to, never reset.
			iPointer = sPageText.IndexOf(sKeywordsList(i))
			If iPointer >= 0 Then iLength = sKeywordsList(i).Length
			Do Until iPointer < 0

				'get the previous and next letters
				If iPointer > 0 Then sCharBefore = sPageText.Substring(iPointer - 1, 1) Else sCharBefore = ""
				If iPointer + iLength < iStringLength Then sCharAfter = sPageText.Substring(iPointer + iLength, 1) Else sCharAfter = ""

				' A hit counts only if both neighbours are a boundary: text start or end, space,
				' comma, colon, semicolon, full stop, double quote or bracket. For "cat", "(cat)"
				' counts but "cat's" and "cat-like" do not, and neither does a tab or newline.
				If sCharBefore = "" _
 Or sCharBefore = " " _
 Or sCharBefore = "," _
 Or sCharBefore = ":" _
 Or sCharBefore = ";" _
 Or sCharBefore = "." _
 Or sCharBefore = ControlChars.Quote _
 Or sCharBefore = "(" _
 Or sCharBefore = ")" Then
					If sCharAfter = "" _
	 Or sCharAfter = " " _
	 Or sCharAfter = "," _
	 Or sCharAfter = ":" _
	 Or sCharAfter = ";" _
	 Or sCharAfter = "." _
	 Or sCharAfter = ControlChars.Quote _
	 Or sCharAfter = "(" _
	 Or sCharAfter = ")" Then
						iKeywordCount(i) += 1
					End If
				End If

				' Restarting one character on finds overlapping occurrences too.
				iPointer = sPageText.IndexOf(sKeywordsList(i), iPointer + 1)

			Loop
		Next i

	End Sub

	'reads the keywords from the supplied file into the supplied array
	Public Sub ReadKeywords(ByRef sKeywordsFile As String, ByRef sKeywordsList() As String, ByRef iKeywordsCount As Integer)

		' The extra slot leaves index 0 unused, e.g. a 3-line file gives slots 0 to 4. Blank lines
		' are skipped, so the count can be lower than the line count.
		ReDim sKeywordsList(i_CountLinesInFile(sKeywordsFile) + 1)
		iKeywordsCount = 0

		Dim sLine As String
		Dim sr As New StreamReader(sKeywordsFile)
		'Read the first line of text
		sLine = sr.ReadLine
		'Continue to read in lines until we reach the end of file (EOF)
		Do Until sLine Is Nothing
			sLine = sLine.Trim
			If sLine <> "" Then
				iKeywordsCount += 1
				sKeywordsList(iKeywordsCount) = sLine.ToLower
			End If
			sLine = sr.ReadLine
		Loop
		sr.Close()

	End Sub

	Public Function i_CountLinesInFile(ByRef sFileName As String) As Integer
		Dim sRecord As String
		' Uses file number 1, so no other file may hold that number while this runs. An empty file
		' gives 0.
		FileOpen(1, sFileName, OpenMode.Input)
		Do Until EOF(1)
			sRecord = LineInput(1)
			i_CountLinesInFile = i_CountLinesInFile + 1
		Loop
		FileClose(1)
	End Function

	Private Sub cmdQuickCrawl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdQuickCrawl.Click
		'enable in-crawl downloading of every page for archiving purposes after a given time
		igQuickCrawlMaxSeconds = Val(InputBox("Enter a maximum number of seconds, after which the crawl will download early (e.g, 300 is 5 mins)", , "300"))
		' Zero or less leaves bgQuickCrawl as it was, and the crawl still starts.
		If igQuickCrawlMaxSeconds > 0 Then bgQuickCrawl = True
		CrawlMultipleSitesOrURLs()
	End Sub

	Private Sub chkChopURLsAtHash_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChopURLsAtHash.CheckedChanged
		modLfpDomainNames.bgChopURLsAtHash = chkChopURLsAtHash.Checked
	End Sub

	Private Sub chkLoadStartList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLoadStartList.CheckedChanged
		'important for extended start list only - if we enable this, we can load a start list of millions of
		'links and they won't take too long to download as there is no checking
		'for duplication, and no file writing may mean the crawl proceeds much faster
		Dim iTempOption As Integer
		' Unticking asks nothing and restores no options.
		If chkLoadStartList.Checked Then
			iTempOption = MsgBox("Do you want to disable duplicate checking? Click yes if you want to download pages and don't care if they are duplicates or not. Click no if this is a normal crawl with an extended start list.", MsgBoxStyle.YesNo)
			If iTempOption = MsgBoxResult.Yes Then chkHTMLForFileDuplication.Checked = False
			iTempOption = MsgBox("Do you want to download ONLY the pages in the start list and never crawl links found in any downloaded pages?", MsgBoxStyle.YesNo)
			If iTempOption = MsgBoxResult.Yes Then
				chkCrawlLinksInDownloadedPages.Checked = False
				chkCrawlStartPage.Checked = False
			End If
		End If
	End Sub


	Private Sub chkOnlyDownloadTextHTMLMimeType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOnlyDownloadTextHTMLMimeType.CheckedChanged
		httpClass.bgOnlyAllowTextHTMLPages = chkOnlyDownloadTextHTMLMimeType.Checked
	End Sub


	Private Sub txtMillisecsDelay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMillisecsDelay.Validating
		'force a minimum 1 sec delay between URLs for researchgate
		If txtURL.Text.ToLower.IndexOf("researchgate") >= 0 Then
			Try
				If Val(txtMillisecsDelay.Text) < 1000 Then
					MsgBox("At least 1000 milliseconds delay between URLs is needed for ResearchGate!")
					' Cancelling keeps focus in the box until the delay is valid. Non-numeric text
					' reads as 0 and is rejected.
					e.Cancel = True
				End If
			Catch ex As Exception
				MsgBox("At least 1000 milliseconds delay between URLs is needed for ResearchGate!")
				e.Cancel = True
			End Try
		End If
	End Sub

	Private Sub chkCrawlStartPage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCrawlStartPage.CheckedChanged

	End Sub
End Class
