' Copies a link list file, or every file in a folder, from a source path to a target path, either
' unchanged (No) or after cutting listed home page endings off URLs and keeping only the first
' record for each pruned URL (Yes). The caller sets the two public path fields before the form
' loads. Load checks them, chooses file or folder mode and gives folder paths a trailing
' backslash. Yes sends each file through RemoveFileEndingsAndConsolidateLinkListFile, which reads
' the source twice: once to find repeated URLs and once to write the surviving lines. Copy and
' consolidation errors show a message and end the program.
Imports VB = Microsoft.VisualBasic
Friend Class frmHTMLHomePageFileNames
	Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
       ''' <summary>
       ''' Single shared instance: the getter builds a new form whenever none exists or the last one
       ''' was disposed.
       ''' </summary>
       Private Shared m_vb6FormDefInstance As frmHTMLHomePageFileNames
       ''' <summary>
       ''' True only while the getter runs the constructor.
       ''' </summary>
       Private Shared m_InitializingDefInstance As Boolean
       Public Shared Property DefInstance() As frmHTMLHomePageFileNames
           Get
               If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                   m_InitializingDefInstance = True
                   m_vb6FormDefInstance = New frmHTMLHomePageFileNames()
                   m_InitializingDefInstance = False
               End If
               DefInstance = m_vb6FormDefInstance
           End Get
           Set(ByVal Value As frmHTMLHomePageFileNames)
               m_vb6FormDefInstance = Value
           End Set
       End Property
#End Region
       ''' <summary>
       ''' Set by the caller before the form loads. In folder mode Load appends a backslash, so file
       ''' names can be joined straight onto these paths.
       ''' </summary>
       Public sgSourceLinkListFileOrFolder As String
       Public sgTargetLinkListFileOrFolder As String
	''' <summary>
	''' Set in Load: True (-1) for a source folder, False (0) for a single file. The nonzero value
	''' is what the If tests read as true.
	''' </summary>
	Dim igCopyWholeFolder As Integer
	
       Private Sub cmdNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNo.Click
           Dim sFileName As String
           Dim sFiles() As String
           Dim sFile As String

           On Error GoTo ErrorHandler

           'copy files as they are
           If igCopyWholeFolder Then
               ' The plain copy takes every file in the folder, while the Yes path takes only
               ' *.txt files.
               sFiles = System.IO.Directory.GetFiles(sgSourceLinkListFileOrFolder, "*.*")
               For Each sFile In sFiles
                   ' Keeps the text after the last slash of either kind, e.g. "C:\a\b\x.txt" has
                   ' its last "\" at 7, giving "x.txt".
                   sFileName = Mid(sFile, InStrRev(Replace(sFile, "/", "\"), "\") + 1)
                   FileCopy(sgSourceLinkListFileOrFolder & sFileName, sgTargetLinkListFileOrFolder & sFileName)
               Next
           Else
               FileCopy(sgSourceLinkListFileOrFolder, sgTargetLinkListFileOrFolder)
           End If

           ' Setting DialogResult closes a modal form, and a No result stops FormClosing from
           ' running this copy a second time.
           Me.DialogResult = DialogResult.No

           Exit Sub
ErrorHandler:
           ' End stops the whole application, not just this form.
           MsgBox("Can't copy the link list file(s) for processing! Maybe previous data exists for the project or you don't have permission to save the files to the project folders?" & vbNewLine & Err.Description, MsgBoxStyle.Critical, "frmHTMLHomePageFileNames.cmdNo_Click")
           End

       End Sub

       Private Sub frmHTMLHomePageFileNames_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As FormClosingEventArgs) Handles MyBase.FormClosing
           ' Closing the form any other way than Yes or No (the close box) takes the No path, so the
           ' link list data is not left behind in the source folder.
           If Me.DialogResult <> DialogResult.Yes And Me.DialogResult <> DialogResult.No Then cmdNo_Click(cmdNo, eventArgs)
       End Sub

       Private Sub cmdYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdYes.Click
           'remove specified file endings and consolidate all link list file records (with and without links) here (i.e. like the old SocSciBot v3 :-)  )
           Me.Cursor = Cursors.WaitCursor
           ' Lets the wait cursor repaint before the long consolidation starts.
           System.Windows.Forms.Application.DoEvents()
           RemoveFileEndingsAndConsolidateLinkListFilesWithoutAsking()
       End Sub

       Sub RemoveFileEndingsAndConsolidateLinkListFilesWithoutAsking()
           Dim sFileName As String
           Dim sFiles() As String
           Dim sFile As String
           Dim iLastEnding As Integer

           On Error GoTo ErrorHandler

           Dim sHomePageFileNames() As String
           ' One ending per line of the text box, e.g. "/index.html" then "/default.htm".
           sHomePageFileNames = Split(txtHomePageFileNames.Text, vbCrLf)
           iLastEnding = UBound(sHomePageFileNames)
           ' Drops trailing blank lines from the range used, e.g. "/index.html" CRLF
           ' "/default.htm" CRLF gives three entries, UBound 2, trimmed to 1. Index 0 is always
           ' kept, and blank lines in the middle stay in the range.
           Do While iLastEnding > 0 And sHomePageFileNames(iLastEnding) = ""
               iLastEnding = iLastEnding - 1
           Loop

           If igCopyWholeFolder Then
               sFiles = System.IO.Directory.GetFiles(sgSourceLinkListFileOrFolder, "*.txt")
               'copy files one by one changing ending
               For Each sFile In sFiles
                   sFileName = Mid(sFile, InStrRev(Replace(sFile, "/", "\"), "\") + 1)
                   RemoveFileEndingsAndConsolidateLinkListFile((sgSourceLinkListFileOrFolder & sFileName), sHomePageFileNames, iLastEnding, (sgTargetLinkListFileOrFolder & sFileName))
               Next
           Else
               RemoveFileEndingsAndConsolidateLinkListFile(sgSourceLinkListFileOrFolder, sHomePageFileNames, iLastEnding, sgTargetLinkListFileOrFolder)
           End If

           ' A Yes result closes the form without FormClosing falling back to the plain copy.
           Me.DialogResult = DialogResult.Yes

           Exit Sub
ErrorHandler:
           MsgBox("Can't consolidate home page file names in the link structure files! Maybe previous data exists for the project or you don't have permission to save the files to the project folders?" & vbNewLine & Err.Description, MsgBoxStyle.Critical, "frmHTMLHomePageFileNames.RemoveFileEndingsAndConsolidateLinkListFilesWithoutAsking")
           End

       End Sub

       Private Sub frmHTMLHomePageFileNames_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
           Dim iAtts As Integer

           On Error GoTo ErrorHandler
           Me.Cursor = Cursors.Default
           ' Shows the paths as given, before any backslash is appended.
           lblFileNames.Text = sgSourceLinkListFileOrFolder & " to " & sgTargetLinkListFileOrFolder

           'do some simple error-checking
           If sgSourceLinkListFileOrFolder = "" Or sgTargetLinkListFileOrFolder = "" Or sgSourceLinkListFileOrFolder = sgTargetLinkListFileOrFolder Then
               ' An empty path, or the same path for source and target, ends the program, because
               ' one file cannot be both read and rewritten.
               MsgBox("Error converting link list files! Source and/or target folders incorrectly set!" & vbNewLine & vbNewLine & sgSourceLinkListFileOrFolder & vbNewLine & sgTargetLinkListFileOrFolder, MsgBoxStyle.Critical, "frmHTMLHomePageFileNames.Form_Load()")
               'just in case the form does not get hidden after this procedure is called...
               End
           End If

           'Set up the form according to if we are dealing with one file or a folder full of files?
           iAtts = GetAttr(sgSourceLinkListFileOrFolder)
           ' Masks the directory bit out of the file attributes. A missing path makes GetAttr fail
           ' and goes to the handler.
           iAtts = iAtts And vbDirectory
           If iAtts = vbDirectory Then
               ' Mid from Len returns the last character, so a backslash is added only when it is
               ' missing.
               If Mid(sgSourceLinkListFileOrFolder, Len(sgSourceLinkListFileOrFolder)) <> "\" Then
                   sgSourceLinkListFileOrFolder = sgSourceLinkListFileOrFolder & "\"
               End If
               If Mid(sgTargetLinkListFileOrFolder, Len(sgTargetLinkListFileOrFolder)) <> "\" Then
                   sgTargetLinkListFileOrFolder = sgTargetLinkListFileOrFolder & "\"
               End If
               igCopyWholeFolder = True
           Else
               igCopyWholeFolder = False
           End If

           Exit Sub
ErrorHandler:
           ' Here the form stays open, and igCopyWholeFolder keeps its default of False.
           MsgBox("Can't copy the link list file(s) for processing!" & vbNewLine & Err.Description)
           Exit Sub
       End Sub
       ''' <summary>
       ''' First pass: prunes each page URL and records its trie position, or -1 if the URL was
       ''' already seen. Second pass: writes only lines whose entry is not -1. Record numbers start
       ''' at 1, so index 0 of the arrays is unused.
       ''' </summary>
       Sub RemoveFileEndingsAndConsolidateLinkListFile(ByRef sSourceLinkListFile As String, ByRef sEndingToRemove() As String, ByRef iLastEnding As Integer, ByRef sTargetLinkListFile As String)
           Dim i As Integer
           Dim iMaxDocs As Integer
           Dim iPartialURLLoc() As Integer
           Dim iFullURLTLoc() As Integer
           Dim iLinkCount() As Integer
           Dim sFullURL() As String
           Dim iLastFullURL As Integer
           Dim sInputLineFromFile As String
           Dim iTabLoc As Integer
           Dim sPartialURL As String
           Dim iOldLastFullURL As Integer
           Dim InFile As System.IO.StreamReader
           Dim OutFile As System.IO.StreamWriter

           On Error GoTo ErrorHandler

           ' Starting capacity for the record arrays, doubled whenever the count reaches it (10000
           ' becomes 20000), with ReDim Preserve keeping earlier entries.
           iMaxDocs = 10000
           ReDim sFullURL(iMaxDocs)
           ReDim iPartialURLLoc(iMaxDocs)
           ReDim iFullURLTLoc(iMaxDocs)
           ReDim iLinkCount(iMaxDocs)

           InFile = New System.IO.StreamReader(sSourceLinkListFile)
           sInputLineFromFile = InFile.ReadLine
           Do While Not sInputLineFromFile Is Nothing
               iTabLoc = InStr(sInputLineFromFile, vbTab)
               ' Counts only lines with text before the tab. Lines that start with a tab (pages
               ' without links) and lines with no tab get no record.
               If iTabLoc > 1 Then '>1 to skip blank lines
                   i = i + 1
                   If i >= iMaxDocs Then
                       iMaxDocs = iMaxDocs * 2
                       ReDim Preserve sFullURL(iMaxDocs)
                       ReDim Preserve iPartialURLLoc(iMaxDocs)
                       ReDim Preserve iFullURLTLoc(iMaxDocs)
                       ReDim Preserve iLinkCount(iMaxDocs)
                   End If

                   ' The text before the tab is the page URL. PruneURLEnding changes it in place
                   ' through its ByRef parameter.
                   sPartialURL = Mid(sInputLineFromFile, 1, iTabLoc - 1)
                   PruneURLEnding(sEndingToRemove, iLastEnding, sPartialURL)
                   ' The code treats an unchanged iLastFullURL after the lookup as meaning the
                   ' pruned URL was already stored.
                   iOldLastFullURL = iLastFullURL
                   'this means we are gathering a list of pruned links which exist (i.e. which occur in the trie)
                   iFullURLTLoc(i) = Trie.i_GetTriePositionForString(sPartialURL, sFullURL, iPartialURLLoc, iLinkCount, iLastFullURL, True)
                   If iOldLastFullURL = iLastFullURL Then 'if this is a match...
                       iFullURLTLoc(i) = -1 'then blank the position
                   End If
               End If
               sInputLineFromFile = InFile.ReadLine
           Loop
           InFile.Close()

           ' The second pass counts records with the same iTabLoc > 1 test, so i points at the
           ' same entry as in the first pass.
           i = 1
           InFile = New System.IO.StreamReader(sSourceLinkListFile)
           ' False means any existing target file is overwritten.
           OutFile = New System.IO.StreamWriter(sTargetLinkListFile, False)

           'remove links ending
           sInputLineFromFile = InFile.ReadLine
           Do While Not sInputLineFromFile Is Nothing
               iTabLoc = InStr(sInputLineFromFile, vbTab)
               ' Lines with no tab are left out of the output.
               If iTabLoc > 0 Then
                   If iTabLoc > 1 Then 'is a line with links
                       If iFullURLTLoc(i) <> -1 Then
                           'then write all the full URLs line, but with the new pruned location
                           OutFile.WriteLine(sFullURL(iFullURLTLoc(i)) & Mid(sInputLineFromFile, iTabLoc))
                       End If
                       i = i + 1
                   Else 'is a document without links
                       ' A page without links does not advance i, so it is tested against the
                       ' entry for the next linked record.
                       If iFullURLTLoc(i) <> -1 Then
                           ' Mid from 2 drops the leading tab, which is added back when the pruned
                           ' URL is written.
                           sPartialURL = Mid(sInputLineFromFile, 2)
                           PruneURLEnding(sEndingToRemove, iLastEnding, sPartialURL)
                           OutFile.WriteLine(vbTab & sPartialURL)
                       End If
                   End If
               End If
               sInputLineFromFile = InFile.ReadLine
           Loop
           InFile.Close()
           OutFile.Close()

           Exit Sub
ErrorHandler:
           ' Unlike the other handlers this one only shows a message. The caller then goes on to
           ' the next file and still returns Yes.
           MsgBox("Unknown error!" & vbNewLine & Err.Description, MsgBoxStyle.Critical, "RemoveFileEndingsAndConsolidateLinkListFile")
       End Sub

       Sub PruneURLEnding(ByRef sEndingToRemove() As String, ByRef iLastEnding As Integer, ByRef sPartialURL As String)
           Dim i As Integer
           Dim iTempLoc As Integer

           ' A bare host with no "/" gets one, e.g. "example.com" becomes "example.com/", and is
           ' not checked for endings.
           If InStr(sPartialURL, "/") < 1 Then 'this renames files which are only domain names with a '/' required for the trie structure...
               sPartialURL = sPartialURL & "/"

           Else

               'remove home page at end
               For i = 0 To iLastEnding
                   ' InStrRev finds the last occurrence. The next test accepts it only if it
                   ' finishes exactly at the end of the URL.
                   iTempLoc = InStrRev(sPartialURL, sEndingToRemove(i))
                   If iTempLoc > 0 Then
                       If iTempLoc = Len(sPartialURL) - Len(sEndingToRemove(i)) + 1 Then 'if at the very end...
                           'remove the var from the url.
                           sPartialURL = Mid(sPartialURL, 1, Len(sPartialURL) - Len(sEndingToRemove(i)) + 1)
                           ' Only the first matching ending in list order is removed.
                           Exit Sub
                       End If
                   End If
               Next

           End If
       End Sub

       ''' <summary>
       ''' Moves every file from one folder to another with Rename. A failed move is reported and
       ''' the loop goes on with the next file.
       ''' </summary>
       Sub MoveAllFilesToNewFolder(ByRef sOldFolder As String, ByRef sNewFolder As String)
           Dim sFileName As String
           Dim sFile As String
           Dim sNew As String

           ' Works on local copies, so the caller's ByRef strings do not get the trailing
           ' backslash appended below.
           Dim sOld As String = sOldFolder
           sNew = sNewFolder
           SafeMakeFolder(sNew)

           Dim sFiles() As String
           If Mid(sNew, Len(sNew)) <> "\" Then
               sNew = sNew & "\"
           End If

           If Mid(sOld, Len(sOld)) <> "\" Then
               sOld = sOld & "\"
           End If

           sFiles = System.IO.Directory.GetFiles(sOld, "*.*")
           'copy files one by one, delete originals
           For Each sFile In sFiles
               sFileName = Mid(sFile, InStrRev(Replace(sFile, "/", "\"), "\") + 1)
               Try
                   Rename(sOld & sFileName, sNew & sFileName)
               Catch exp As Exception
                   'just in case...
                   MsgBox("Could not copy! " & sOld & sFileName & vbNewLine & "to " & sNew & sFileName & vbNewLine & exp.Message, MsgBoxStyle.Critical, "MoveAllFilesToNewFolder")
               End Try
           Next
       End Sub
End Class
