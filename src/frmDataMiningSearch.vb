' Windows form, opened as an MDI child of mdiMainForm, that runs text-file data-mining jobs:
' filtering tab-separated rows by column criteria, appending one file to another, joining two
' files on a shared column, and building a word frequency report over indexed pages. Each button
' handler reads its settings from checkboxes, text boxes and combo boxes. It asks for input and
' output paths through the one ofdOpenFile dialog, sets a "Working..." title and wait cursor, and
' then calls a worker routine. ExtractMatchingData and MergeTwoFiles use the fixed VB file numbers
' 1 and 2 and close both before returning.
Option Strict Off
Option Explicit On
Friend Class frmDataMiningSearch
    Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
    ''' <summary>
    ''' Shared backing store for DefInstance, so there is one default form per process.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmDataMiningSearch
    ''' <summary>
    ''' True only while the DefInstance getter is constructing a form, so the constructor knows to
    ''' register itself as the default.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Lazily builds a new form when there is none or the previous one was closed and disposed;
    ''' because the constructor shows the form, reading this property can open it on screen.
    ''' </summary>
    Public Shared Property DefInstance() As frmDataMiningSearch
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmDataMiningSearch()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmDataMiningSearch)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region
    Public Sub New()
        MyBase.New()
        ' The default instance is registered only once; later instances leave it alone.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' The empty Catch means any failure while reading the entry point just leaves the
                ' default unset instead of stopping construction.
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
        ' Reading mdiMainForm.DefInstance creates the main form if needed, and every instance of
        ' this form becomes visible as soon as it is constructed.
        Me.MdiParent = mdiMainForm.DefInstance
        mdiMainForm.DefInstance.Show() 'required
        Me.Show()
    End Sub
    Private Sub chkOnlyCheckForWordsInGivenSegment_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkOnlyCheckForWordsInGivenSegment.CheckStateChanged
        ' Choosing segment-only search forces re-indexing on, and that fires
        ' chkReIndexPages_CheckStateChanged, which enables fraReIndex; unchecking disables only
        ' the segment frame and leaves re-indexing as it was.
        If chkOnlyCheckForWordsInGivenSegment.Checked Then
            fraSegment.Enabled = True
            chkReIndexPages.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            fraSegment.Enabled = False
        End If

    End Sub
    Private Sub chkReIndexPages_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkReIndexPages.CheckStateChanged
        If chkReIndexPages.Checked Then
            fraReIndex.Enabled = True
        Else
            fraReIndex.Enabled = False
        End If
    End Sub

    Private Sub cmdExtractMatchingData_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExtractMatchingData.Click
        ' Arrays run 0 to 5 but only elements 1 to 5 are filled, matching the 1-based loop in
        ' ExtractMatchingData.
        Dim colID(5) As Integer
        Dim iHeadingRowMarker As Integer
        Dim iFile2HeadingRowMarker As Integer
        Dim sColText(5) As String
        Dim sInputFileName As String
        Dim sResultsFileName As String

        ' -1 is VB True; when passed to the Boolean bHeaderLine parameter it converts to True,
        ' while the default 0 means no header line.
        If chkFile1HasHeadingLine.Checked Then
            iHeadingRowMarker = -1
        End If

        If chkFile2HasHeadingLine.Checked Then
            iFile2HeadingRowMarker = -1
        End If

        ofdOpenFile.Title = "Enter a name for the existing file of data"
        ofdOpenFile.Filter = "Text (*.txt)|*.txt"
        ofdOpenFile.FileName = ""
        ofdOpenFile.ShowDialog()
        ' The file name was cleared before showing the dialog, so an empty name here means the
        ' user cancelled.
        If ofdOpenFile.FileName = "" Then
            MsgBox("Sorry, a file name was needed")
        Else
            sInputFileName = ofdOpenFile.FileName
            ofdOpenFile.FileName = ""
            ofdOpenFile.Title = "Enter a name for the RESULTS file"
            ofdOpenFile.ShowDialog()
            If ofdOpenFile.FileName = "" Then
                MsgBox("Sorry, a file name was needed")
            Else
                sResultsFileName = ofdOpenFile.FileName
                ' Val reads only a leading number, so blank or non-numeric text gives column 0,
                ' which turns that check off; column 1 takes a minimum value rather than text to
                ' match.
                colID(1) = CInt(Val(txtCol1.Text))
                sColText(1) = txtCol1MinValue.Text
                colID(2) = CInt(Val(txtCol2.Text))
                sColText(2) = cboCol2.Text
                colID(3) = CInt(Val(txtCol3.Text))
                sColText(3) = cboCol3.Text
                colID(4) = CInt(Val(txtCol4.Text))
                sColText(4) = cboCol4.Text
                colID(5) = CInt(Val(txtCol5.Text))
                sColText(5) = cboCol5.Text
                Me.Text = "Working..."
                Me.Cursor = Windows.Forms.Cursors.WaitCursor

                ' Five checks are passed and the first is treated as a numeric minimum; the worker
                ' decrements colID and strips any "Not " prefix from sColText in these arrays.
                ExtractMatchingData(sInputFileName, iHeadingRowMarker, colID, sColText, 5, True, sResultsFileName)
                Me.Text = "Finished!"
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies each tab-separated line of the input file that passes every active column check into
    ''' the results file, then reports how many lines it wrote. Arrays are 1-based up to
    ''' iTotalFieldsChecked, and column numbers arrive 1-based and are turned 0-based in place.
    ''' </summary>
    Private Sub ExtractMatchingData(ByRef sInputFileName As String, ByRef bHeaderLine As Boolean, ByRef iColID() As Integer, ByRef sColText() As String, ByRef iTotalFieldsChecked As Integer, ByRef bFirstColIsMinValueForField As Boolean, ByRef sResultsFileName As String)
        Dim sHeaderLine As String
        Dim CheckCol(iTotalFieldsChecked) As Integer
        Dim bNotFlag(iTotalFieldsChecked) As Integer
        Dim c As Integer
        Dim sArray() As String
        Dim sLine As String
        Dim bThisLineOK As Integer
        Dim i As Integer
        Dim iHighestCol As Integer
        Dim lLinesFound As Integer
        For c = 1 To iTotalFieldsChecked
            ' A check is active only when it has both a column number above 0 and non-empty
            ' criterion text.
            If iColID(c) > 0 And Not sColText(c) = "" Then
                CheckCol(c) = -1

                ' InStr returns 1 only when the text starts with "Not ", and Mid from position 5
                ' drops those four characters, so "Not Public" becomes "Public" with its negate
                ' flag set.
                If InStr(sColText(c), "Not ") = 1 Then
                    bNotFlag(c) = -1
                    sColText(c) = Mid(sColText(c), 5)
                End If


            End If
            ' Every column, active or not, is shifted to a 0-based index into the Split array: 3
            ' becomes 2, and 0 becomes -1.
            iColID(c) = iColID(c) - 1

            ' The maximum covers inactive columns too: column numbers 3, 0 and 7 give 6, so a line
            ' needs at least 7 fields to be examined.
            If iColID(c) > iHighestCol Then
                iHighestCol = iColID(c)
            End If
        Next
        FileOpen(1, sInputFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
        ' Output mode creates the results file or empties an existing one.
        FileOpen(2, sResultsFileName, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
        ' The header line is copied through without being tested.
        If bHeaderLine And Not EOF(1) Then
            sHeaderLine = LineInput(1)
            PrintLine(2, sHeaderLine)
        End If
        Do While Not EOF(1)


            sLine = LineInput(1)
            If Not sLine = "" Then
                sArray = Split(sLine, vbTab)
                ' Lines with too few fields are dropped silently and are not counted.
                If UBound(sArray) >= iHighestCol Then
                    ' Each line starts as accepted and any failing check sets it to 0; the loop
                    ' still runs every remaining check.
                    bThisLineOK = -1
                    For c = 1 To iTotalFieldsChecked
                        If CheckCol(c) Then
                            ' Under minimum mode the field must be strictly greater: with minimum
                            ' "100", a field of "100" is rejected and "150" kept, and a
                            ' non-numeric field counts as 0; the negate flag is not used for this
                            ' column.
                            If c = 1 And bFirstColIsMinValueForField Then
                                If Val(sColText(c)) >= Val(sArray(iColID(c))) Then
                                    bThisLineOK = 0
                                End If
                            ElseIf sColText(c) = sArray(iColID(c)) Then
                                If bNotFlag(c) Then
                                    bThisLineOK = 0
                                End If

                            ElseIf Not bNotFlag(c) Then
                                bThisLineOK = 0

                            End If

                        End If
                    Next
                    If bThisLineOK Then
                        PrintLine(2, sLine)
                        lLinesFound = lLinesFound + 1
                    End If
                End If
            End If
        Loop
        FileClose(1, 2)
        ' The count excludes the header line.
        MsgBox(Format(lLinesFound) & " matching lines printed")
    End Sub

    Private Sub cmdMakeWordFrequencyList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMakeWordFrequencyList.Click
        Dim iStartID As Integer
        Dim bFindSpecifiedWordsInGivenSegmentOnly As Integer
        Dim sReportName As String
        Dim sSegmentStartText As String
        Dim sSegmentEndText As String
        Dim iEndID As Integer
        Dim lSiteSelectionCriteria As Integer
        Dim iWordCount As Integer
        Dim iWordIDList() As Integer
        Dim sSplitWordsToFind() As String
        Dim iUseExistingIndex As Integer
        Dim iBasicStemming As Integer
        Dim iStemWords As Integer
        Dim sFileName As String
        Dim sSearchTerm As String
        Dim i As Integer
        ' Segment markers are read only in segment mode; otherwise empty strings are passed on.
        If chkOnlyCheckForWordsInGivenSegment.Checked = True Then
            bFindSpecifiedWordsInGivenSegmentOnly = True
            sSegmentStartText = txtSegmentStart.Text
            sSegmentEndText = txtSegmentEnd.Text
        End If
        ' If none of the three page options is checked, the criterion stays 0.
        If optAll.Checked = True Then
            lSiteSelectionCriteria = CHECK_ALL_PAGES
        End If
        If optCheckPagesInFile.Checked = True Then
            ofdOpenFile.Title = "Select a file listing URLs or IDs, one per line"
            ofdOpenFile.FileName = ""
            ofdOpenFile.ShowDialog()
            If ofdOpenFile.FileName = "" Then
                MsgBox("Sorry, a file name was needed")
                Exit Sub
            Else
                sFileName = ofdOpenFile.FileName
                lSiteSelectionCriteria = CHECK_PAGE_URL_LIST
            End If

        End If
        If optCheckIDRange.Checked Then
            iStartID = CInt(Val(txtMinID.Text))
            iEndID = CInt(Val(txtMaxID.Text))

            ' For example 10 to 5 is refused, while a start equal to the end is allowed.
            If iStartID < 0 Or iStartID > iEndID Then
                MsgBox("Start ID must be >=0, and <= end ID")
                Exit Sub
            End If
            lSiteSelectionCriteria = CHECK_PAGE_ID_RANGE
        End If
        ' Joining the box's lines with spaces turns a multi-line entry into one space-separated
        ' list, and the cleaned text is written back to the box.
        sSearchTerm = Join(txtWordsToFind.Lines, " ")
        StripLeadingAndTrailingWhitespace(sSearchTerm)
        txtWordsToFind.Text = Replace(sSearchTerm, "  ", " ")

        If txtWordsToFind.Text = "" Then
            MsgBox("Please enter a word list")
            Exit Sub
        End If
        sSplitWordsToFind = Split(txtWordsToFind.Text, " ")
        ' UBound is one less than the word count: "cat dog" gives 1.
        iWordCount = UBound(sSplitWordsToFind)
        ' IDs are stored from element 1, so one extra slot is allocated and element 0 is left
        ' unused.
        ReDim iWordIDList(iWordCount + 1)
        For i = 0 To iWordCount
            ' Porter stemming is applied before the vocabulary lookup for each word.
            If chkPorterWordStemming.Checked Then
                PorterAlgorithm(sSplitWordsToFind(i))
            End If


            iWordIDList(i + 1) = i_FindWordIDInVocabulary(sSplitWordsToFind(i))
        Next
        ' Now the real word count: "cat dog" gives 2, matching IDs in elements 1 and 2.
        iWordCount = iWordCount + 1
        ofdOpenFile.Title = "Enter a name for a file to contain the results"
        ofdOpenFile.Filter = "Text (*.txt)|*.txt"
        ofdOpenFile.FileName = ""
        ofdOpenFile.ShowDialog()

        If ofdOpenFile.FileName = "" Then
            MsgBox("Sorry, a file name was needed")
            Exit Sub
        End If
        sReportName = ofdOpenFile.FileName

        If chkReIndexPages.Checked = False Then
            ' When re-indexing is not requested, the existing index is used; True stored in an
            ' Integer is -1.
            iUseExistingIndex = True

        End If

        If chkPorterWordStemming.Checked = True Then
            iStemWords = True

        End If

        If chkBasicStemmingNoPlurals.Checked = True Then
            iBasicStemming = True
        End If
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        Me.Text = "Working..."
        MakeWordFrequencyList(bFindSpecifiedWordsInGivenSegmentOnly, sSegmentStartText, sSegmentEndText, lSiteSelectionCriteria, iStartID, iEndID, iWordIDList, iWordCount, sFileName, iUseExistingIndex, iStemWords, iBasicStemming, sReportName)

        Me.Text = "Finished"
        ' Lets the "Finished" title repaint before the modal message box blocks the form.
        System.Windows.Forms.Application.DoEvents() 'Process events
        MsgBox("Finished!" & " Results in " & sReportName)
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub


    Private Sub cmdMergeAnyTwoFiles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMergeAnyTwoFiles.Click
        Dim bFile2HasHeaderRow As Integer
        Dim sFile1Name As String
        Dim sFile2Name As String
        Dim sResultsFileName As String
        If chkFile2HasHeaderRow.Checked Then
            ' -1 is VB True, telling MergeTwoFiles to skip the second file's first line.
            bFile2HasHeaderRow = -1
        End If

        ofdOpenFile.Title = "Enter a name for the first file of data"
        ofdOpenFile.Filter = "Text (*.txt)|*.txt"
        ofdOpenFile.FileName = ""
        ofdOpenFile.ShowDialog()
        If ofdOpenFile.FileName = "" Then
            MsgBox("Sorry, a file name was needed")
        Else
            sFile1Name = ofdOpenFile.FileName
            ofdOpenFile.FileName = ""
            ofdOpenFile.Title = "Enter a name for the SECOND file of data"
            ofdOpenFile.ShowDialog()
            If ofdOpenFile.FileName = "" Then
                MsgBox("Sorry, a file name was needed")
            Else
                sFile2Name = ofdOpenFile.FileName
                ofdOpenFile.FileName = ""
                ofdOpenFile.Title = "Enter a name for the RESULTS file"
                ofdOpenFile.ShowDialog()
                If ofdOpenFile.FileName = "" Then
                    MsgBox("Sorry, a file name was needed")
                Else
                    sResultsFileName = ofdOpenFile.FileName
                    Me.Text = "Working..."
                    Me.Cursor = Windows.Forms.Cursors.WaitCursor
                    MergeTwoFiles(sFile1Name, sFile2Name, bFile2HasHeaderRow, sResultsFileName)
                    Me.Text = "Finished!"
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Appends the second file to a copy of the first, writing the combined text to the results
    ''' file.
    ''' </summary>
    Private Sub MergeTwoFiles(ByRef sFile1Name As String, ByRef sFile2Name As String, ByRef iFile2HasHeadingRow As Integer, ByRef sResultsFileName As String)

        Dim sLine As String


        ' The copy replaces any existing results file with all of file 1, including its header,
        ' and must come before the file is reopened in Append mode.
        FileCopy(sFile1Name, sResultsFileName)


        FileOpen(1, sFile2Name, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

        ' Only the second file's first line is discarded, so the output keeps a single header
        ' taken from file 1.
        If iFile2HasHeadingRow And Not EOF(1) Then
            sLine = LineInput(1)
        End If

        ' Append mode adds after the copied content instead of emptying the file.
        FileOpen(2, sResultsFileName, OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)
        Do While Not EOF(1)

            sLine = LineInput(1)
            ' Lines, blank ones included, are copied unchanged.
            PrintLine(2, sLine)
        Loop
        FileClose(1, 2)

    End Sub
    Private Sub cmdMergeTwoFiles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMergeTwoFiles.Click


        Dim iFile1JoinerCol As Integer
        Dim bFile1HasHeadingRow As Integer
        Dim iFile2JoinerCol As Integer
        Dim bFile2HasHeadingRow As Integer
        Dim sFile1Name As String
        Dim sFile2Name As String
        Dim sResultsFileName As String

        ' Join column numbers go to MergeTwoFilesWithCommonColumn as typed; non-numeric text gives
        ' 0.
        iFile1JoinerCol = CInt(Val(txtFile1Col.Text))
        iFile2JoinerCol = CInt(Val(txtFile2Col.Text))

        ' These are the same heading checkboxes that the extract handler reads for its input file.
        If chkFile1HasHeadingLine.Checked Then
            bFile1HasHeadingRow = -1
        End If

        If chkFile2HasHeadingLine.Checked Then
            bFile2HasHeadingRow = -1
        End If

        ofdOpenFile.Title = "Enter a name for the first file of data"
        ofdOpenFile.Filter = "Text (*.txt)|*.txt"
        ofdOpenFile.FileName = ""
        ofdOpenFile.ShowDialog()
        If ofdOpenFile.FileName = "" Then
            MsgBox("Sorry, a file name was needed")
        Else
            sFile1Name = ofdOpenFile.FileName
            ofdOpenFile.FileName = ""
            ofdOpenFile.Title = "Enter a name for the SECOND file of data"
            ofdOpenFile.ShowDialog()
            If ofdOpenFile.FileName = "" Then
                MsgBox("Sorry, a file name was needed")
            Else
                sFile2Name = ofdOpenFile.FileName
                ofdOpenFile.FileName = ""
                ofdOpenFile.Title = "Enter a name for the RESULTS file"
                ofdOpenFile.ShowDialog()
                If ofdOpenFile.FileName = "" Then
                    MsgBox("Sorry, a file name was needed")
                Else
                    sResultsFileName = ofdOpenFile.FileName
                    Me.Text = "Working..."
                    Me.Cursor = Windows.Forms.Cursors.WaitCursor

                    MergeTwoFilesWithCommonColumn(sFile1Name, sFile2Name, bFile1HasHeadingRow, bFile2HasHeadingRow, iFile1JoinerCol, iFile2JoinerCol, sResultsFileName)

                    Me.Text = "Finished!"
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End If
            End If
        End If

    End Sub
    Private Sub frmDataMiningSearch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The search engine is initialised from sgProjectDirectory when the form loads, before any
        ' word list can be processed.
        InitialiseSearchEngine(sgProjectDirectory)
        ' Clearing first stops items from being added twice; selecting index 0 gives each combo
        ' non-empty text, so its column check is active whenever a column number above 0 is
        ' entered.
        cboCol2.Items.Clear()
        cboCol2.Items.Add("Public")
        cboCol2.Items.Add("Private")
        cboCol2.SelectedIndex = 0

        cboCol3.Items.Clear()
        cboCol3.Items.Add("United Kingdom")
        cboCol3.Items.Add("United States")
        cboCol3.SelectedIndex = 0

        cboCol5.Items.Clear()
        cboCol5.Items.Add("Normal")
        cboCol5.Items.Add("Music")
        cboCol5.Items.Add("Comedy")
        cboCol5.Items.Add("Film")
        cboCol5.SelectedIndex = 0

    End Sub

    Private Sub optAll_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optAll.CheckedChanged
        ' CheckedChanged fires when an option loses its check as well as when it gains one, so
        ' only the newly checked option acts; eventSender.Checked is late-bound, which Option
        ' Strict Off allows.
        If eventSender.Checked Then

            IDRangeOptionChange()
        End If

    End Sub

    Private Sub optCheckIDRange_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optCheckIDRange.CheckedChanged
        If eventSender.Checked Then
            IDRangeOptionChange()
        End If

    End Sub
    ''' <summary>
    ''' The ID range boxes are enabled only while the ID range option is checked, whichever option
    ''' triggered the change.
    ''' </summary>
    Private Sub IDRangeOptionChange()
        If optCheckIDRange.Checked = True Then
            txtMinID.Enabled = True
            txtMaxID.Enabled = True
        Else
            txtMinID.Enabled = False
            txtMaxID.Enabled = False
        End If
    End Sub
    Private Sub optCheckPagesInFile_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optCheckPagesInFile.CheckedChanged
        If eventSender.Checked Then
            IDRangeOptionChange()
        End If
    End Sub
End Class
