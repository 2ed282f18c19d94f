' Windows form for domain-level text analysis of the project folder in sgProjectDirectory. It
' lists domains, writes a word frequency file per domain plus a summary, builds a domain
' word-vector model and correlation matrix, and counts how many domains each vocabulary word
' appears in. Several handlers fill shared globals such as igTotalNumberOfDomains,
' sgDomainNameList and sgVocabulary through InitialiseSearchEngine and LoadDomainNamesForCyclist
' before reading them. EnableAllButtons(0) disables the four action buttons during a long run and
' EnableAllButtons(-1) restores them. Edits to the minimum-domain, domain ID and correlation ID
' boxes cascade into the correlation output file name.
Option Strict Off
Option Explicit On
Partial Friend Class frmDomainOperations
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		' The first instance becomes the shared default, either while DefInstance is building it
		' (flag set) or when this form's type declares the assembly entry point; any exception
		' from that reflection lookup is ignored and the default stays unset.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' The form attaches itself as an MDI child of the main form and shows both, so creating it
		' through DefInstance also displays it.
		Me.MdiParent = mdiMainForm.DefInstance
        mdiMainForm.DefInstance.Show()
        Me.Show()
	End Sub

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmDomainOperations
	Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmDomainOperations
		Get
			' A default that was never created or has been disposed by closing is replaced with a
			' new form; the flag is raised around construction so the constructor registers it.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmDomainOperations()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			' Assigning Nothing here makes the next Get build a fresh form.
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region 

	Private Sub chkAutoIncrementDomainsIn_CheckStateChanged( _
                ByVal eventSender As System.Object, _
                ByVal eventArgs As System.EventArgs _
            ) Handles chkAutoIncrementDomainsIn.CheckStateChanged
		
		' With auto-increment on, the minimum starts at 2 and the correlation loop doubles it each
		' pass. Setting the text fires its TextChanged handler, which rewrites the correlation ID
		' and, through that, the correlation file name.
		If chkAutoIncrementDomainsIn.Checked Then
			txtMinimumDomainsToUseWord.Enabled = False
			txtMinimumDomainsToUseWord.Text = "2"
		Else
			txtMinimumDomainsToUseWord.Enabled = True
		End If
		
	End Sub
	
	Public Sub cmdFullWordCountSummaryOfDomains_Click( _
                ByVal eventSender As System.Object, _
                ByVal eventArgs As System.EventArgs _
            ) Handles cmdFullWordCountSummaryOfDomains.Click
		
		Dim iQuestionTypeResponse As Microsoft.VisualBasic.MsgBoxResult
        Dim sFrequencyFile As String
		Dim iNumberOfUniqueWords As Integer
		Dim iNumberOfWordsInDomain As Integer
		Dim sDomainName As String
		Dim sSiteName As String
		Dim i As Integer
		
		
		' Only Yes continues; No and Cancel both leave without doing anything.
		iQuestionTypeResponse = MsgBox("This may take a long time. It will create a word index file for all domains and a summary file. Are you sure that you want to do this??", MsgBoxStyle.YesNoCancel)
		If iQuestionTypeResponse <> MsgBoxResult.Yes Then
			Exit Sub
		End If
		
		sfdSaveFile.Title = "Please select/create a folder and enter a file name to start the names of the results files."
		sfdSaveFile.Filter = "Text (*.txt)|*.txt"
		
		' The chosen name is used as a prefix, not a complete file: picking "C:\out\run.txt"
		' yields "C:\out\run.txtall domains summary.txt" and "C:\out\run.txtDomainWordFreq1.txt".
		If sfdSaveFile.ShowDialog() <> System.Windows.Forms.DialogResult.OK OrElse sfdSaveFile.FileName = vbNullString Then
			MsgBox("No file name entered - operation cancelled.")
			Exit Sub
		End If
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		Me.Text = "Starting to report word frequency on all domains..."
		System.Windows.Forms.Application.DoEvents()
		
		EnableAllButtons(0)
		
		' Domain names are loaded only if nothing is loaded yet; argument 0 keeps the list box
		' unchanged.
		If igTotalNumberOfDomains = 0 Then
			' need to read in domains whose word frequencies already mapped
			LoadWordFrequencyInformationByDomain(0)
		End If
		
		' File number 3 is used because PrintWordFrequenciesForDomain opens numbers 1 and 2 inside
		' each iteration.
		FileOpen(3, sfdSaveFile.FileName & "all domains summary.txt", OpenMode.Output)
		
		PrintLine(3, "ID" & vbTab & "Domain" & vbTab & "Site" & vbTab & "Unique_Words" & vbTab & "Total_Words")
		
		' Domains are numbered from 1; the ByRef outputs of PrintWordFrequenciesForDomain supply
		' the summary row for the same domain.
		For i = 1 To igTotalNumberOfDomains
			sFrequencyFile = sfdSaveFile.FileName & "DomainWordFreq" & Format(i) & ".txt"
			
			' save domain-specific word frequency summary file (including frequency of top word)
            PrintWordFrequenciesForDomain(i, sFrequencyFile, iNumberOfUniqueWords, iNumberOfWordsInDomain, sDomainName, sSiteName)
			
			PrintLine(3, Format(i) & vbTab & sDomainName & vbTab & sSiteName & vbTab & Format(iNumberOfUniqueWords) & vbTab & Format(iNumberOfWordsInDomain))
			
			' Updating the title and pumping messages only every 100 domains keeps the window
			' responsive without slowing the loop much.
			If i Mod 100 = 0 Then
				Text = "Domain" & Str(i) & " out of" & Str(igTotalNumberOfDomains)
				System.Windows.Forms.Application.DoEvents()
			End If
		Next i
		
		FileClose(3)
		
		EnableAllButtons(-1)
		
		' The results folder is quoted so paths containing spaces reach Explorer as a single
		' argument.
		System.Diagnostics.Process.Start("Explorer.exe", """" & s_CutFileNameToDirectoryWithSlash(sfdSaveFile.FileName) & """")
		
		Text = "Finished! Results are in " & sfdSaveFile.FileName & "..."
		Me.Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	
	''' <summary>
	''' A nonzero iShowInListBox also adds each domain name to lstDomains in domain order;
	''' cmdListDomains passes -1, the summary button passes 0.
	''' </summary>
	Private Sub LoadWordFrequencyInformationByDomain(ByRef iShowInListBox As Integer)
		Dim i As Integer
		
		InitialiseSearchEngine((sgProjectDirectory & "\"))
		
		LoadDomainNamesForCyclist((sgProjectDirectory & "\System Files\"))
		
		For i = 1 To igTotalNumberOfDomains
			If iShowInListBox Then
				lstDomains.Items.Add(sgDomainNameList(i))
			End If
		Next i
	End Sub
	
	Private Sub cmdListDomains_Click( _
                ByVal eventSender As System.Object, _
                ByVal eventArgs As System.EventArgs _
            ) Handles cmdListDomains.Click
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		' The button stays disabled after listing until some other operation calls
		' EnableAllButtons(-1).
		cmdListDomains.Enabled = False
		
		' Clearing first keeps list position aligned with domain number, which
		' lstDomains_SelectedIndexChanged relies on when it adds 1 to the index.
		lstDomains.Items.Clear()
		LoadWordFrequencyInformationByDomain(-1)
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	Private Sub cmdMakeCorrelationMatrix_Click( _
                ByVal eventSender As System.Object, _
                ByVal eventArgs As System.EventArgs _
            ) Handles cmdMakeCorrelationMatrix.Click
		
		Dim bDoAllStoplists As Boolean
		Dim bMakeMatrix As Boolean
		Dim bJustUseDomainsInFile As Boolean
		Dim dtStartTime As Date
		Dim dtEndTime As Date
		Dim dtEndTimeCorrelation As Date
		Dim sMessage As String
        Dim iTopPercentToIgnore As Integer
        Dim iBottomPercentToIgnore As Integer


        ' The domain group file is optional: an empty box skips the check, otherwise the file must
        ' exist before any work starts.
        If txtDomainNameGroupsList.Text <> vbNullString Then
            If Not System.IO.File.Exists(txtDomainNameGroupsList.Text) Then
                MsgBox("Error! Cant find file " & Me.txtDomainNameGroupsList.Text & "." & vbNewLine _
                       & vbNewLine & " Safely stopping procedure - please delete file or correct file name.")
                Exit Sub
            End If
        End If

        If chkIgnoreWordsInStopList.Checked Then
            If Not System.IO.File.Exists(sgProjectDirectory & "\System Files\extended stopwords.txt") Then
                MsgBox("Error! Cant find file " & sgProjectDirectory & "\System Files\extended stopwords.txt." & vbNewLine _
                       & vbNewLine & " Safely stopping procedure - please delete file or correct file name.")
                Exit Sub
            End If
        End If

		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		
		' Without auto-increment the body runs once. With it, the run repeats with the minimum
		' doubled until it exceeds igAdjTotalNumberOfDomains: for 20 domains it runs with 2, 4, 8
		' and 16, then stops at 32.
		Do 
			dtEndTimeCorrelation = Now
			dtStartTime = Now
			Me.Text = "Started " & Format(dtStartTime) & ". Making word vector model..."
			
			bMakeMatrix = chkMakeMatrix.Checked
			bDoAllStoplists = chkIgnoreWordsInStopList.Checked
			' An unchecked option leaves the percentage at 0; Val turns non-numeric text into 0 as
			' well.
			If chkIgnoreTopWords.Checked Then
				
                iTopPercentToIgnore = CInt(Val(txtTopPercentOfWordsToIgnore.Text))
			End If
			If chkIgnoreBottomWords.Checked Then
				
				iBottomPercentToIgnore = CInt(Val(txtBottomPercentOfWordsToIgnore.Text))
			End If
			
			bJustUseDomainsInFile = chkJustProcessDomainsInAboveFile.Checked
			
			' The log name drops the last three characters and appends "log.txt", so
			' "D:\correlations1a 2-3.txt" becomes "D:\correlations1a 2-3.log.txt"; a name shorter
			' than three characters makes Mid raise an error.
			sgDomainCorrelationsLogFileName = Mid(txtCorrelationFileName.Text, 1, Len(txtCorrelationFileName.Text) - 3) & "log.txt"
			
			EnableAllButtons(0)
			
			' Numeric boxes pass through Val then CInt, so blank or non-numeric entries arrive as
			' 0.
			MakeNormalisedDomainWordVectorModel(sgProjectDirectory, bMakeMatrix, chkIgnoreWordsInStopList.Checked, CInt(Val(Me.txtMinimumDomainSize.Text)), CInt(Val(Me.txtMinimumDomainsToUseWord.Text)), CInt(Val(Me.txtMinimumDomainsOutToUseWord.Text)), Me.txtDomainID.Text, Me.txtCorrelationID.Text, iTopPercentToIgnore, iBottomPercentToIgnore, Me.txtDomainNameGroupsList.Text, bJustUseDomainsInFile)
			Text = "Started " & Format(dtStartTime) & ". Made word vector model. Calculating correlations..."
			
			' The matrix input prefix is System Files\domain followed by the domain ID and
			' correlation ID, matching the names MakeNormalisedDomainWordVectorModel is given.
			MakeCorrelationMatrix(DefInstance, Me.txtCorrelationFileName.Text, sgProjectDirectory & "\System Files\domain" & Me.txtDomainID.Text & Me.txtCorrelationID.Text, Me.txtDomainNameGroupsList.Text)
			
			dtEndTime = Now
			dtEndTimeCorrelation = Now
			
			sMessage = "Correlations " & sgProjectDirectory & " to " & Me.txtCorrelationFileName.Text & ". Started " & Format(dtStartTime) & ", ended " & Format(dtEndTimeCorrelation)
			Me.Text = sMessage
			' Each pass appends one line to a fixed log on drive C using file number 1.
			FileOpen(1, "c:\search engine results log.txt", OpenMode.Append)
			PrintLine(1, sgProjectDirectory & " " & sMessage)
			FileClose(1)
			
			If chkAutoIncrementDomainsIn.Checked Then
				' The doubled value, for example "4" after "2", fires the TextChanged chain, so
				' the next pass writes under a new correlation ID and file name.
				txtMinimumDomainsToUseWord.Text = Format(Val(txtMinimumDomainsToUseWord.Text) * 2)
			End If
			
		Loop Until Not chkAutoIncrementDomainsIn.Checked Or Val(txtMinimumDomainsToUseWord.Text) > igAdjTotalNumberOfDomains
		
		' Results accumulated over the auto-increment passes are written and released once, after
		' the loop.
		If chkAutoIncrementDomainsIn.Checked Then
			PrintAllCorrelationsThenClearMemory((Me.txtCorrelationFileName.Text))
		End If
		
		EnableAllButtons(-1)
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	Private Sub cmdWordFrequencyAnalysis_Click( _
                ByVal eventSender As System.Object, _
                ByVal eventArgs As System.EventArgs _
            ) Handles cmdWordFrequencyAnalysis.Click
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		Me.Text = "Word Frequency Analysis"
		EnableAllButtons(0)
		
		InitialiseSearchEngine((sgProjectDirectory & "\"))
		LoadDomainNamesForCyclist((sgProjectDirectory & "\System Files\"))
		LoadDomainVocabularyCounts((sgProjectDirectory & "\System Files\"))
		
		DomainFrequencyAnalysis()
		WordFrequencyAnalysis()
		
		PrintDomainFrequencyAnalysis()
		PrintWordFrequencyAnalysis()
		
		EnableAllButtons(-1)
		
		Me.Text = "Finished " & Me.Text
		Me.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	
	Sub PrintWordFrequencyAnalysis()
		
		MsgBox("PrintWordFrequencyAnalysis not done yet")
		
	End Sub
	
	' Number of vocabulary words found in each number of domains, from DomainFrequencyAnalysis.
	Dim igNumberOfDomains() As Integer

	''' <summary>
	''' DomainFrequencyAnalysis must run first because it sizes and fills igNumberOfDomains; one row
	''' is written per domain count from 0 to the total, to the frequencies box name plus
	''' "domains.txt".
	''' </summary>
	Sub PrintDomainFrequencyAnalysis()
		Dim iLoop As Integer
		
		FileOpen(1, txtFrequenciesFileName.Text & "domains.txt", OpenMode.Output)
		PrintLine(1, "DomainsContainingWord" & vbTab & "Frequency")
		
		For iLoop = 0 To igTotalNumberOfDomains
			PrintLine(1, Format(iLoop) & vbTab & Format(igNumberOfDomains(iLoop)))
		Next iLoop
		
		FileClose(1)
	End Sub
	
	
	Sub WordFrequencyAnalysis()
		
		MsgBox("WordFrequencyAnalysis not done yet")
		
	End Sub
	
	Sub DomainFrequencyAnalysis()
		
		Dim iThisDomain As Integer
		Dim iLoop As Integer
		
		' ReDim without Preserve resets every count to zero on each run; the range starts at 0
		' because a word may occur in no domain at all.
		ReDim igNumberOfDomains(0 To igTotalNumberOfDomains)
		
		' Each word adds one to the bucket for the number of domains containing it: words found in
		' 1, 1 and 3 domains give bucket 1 = 2 and bucket 3 = 1. A count above
		' igTotalNumberOfDomains raises an index error.
		For iLoop = 1 To igVocabularyTotal
			iThisDomain = igVocabularyDomainFrequency(iLoop)
			igNumberOfDomains(iThisDomain) = igNumberOfDomains(iThisDomain) + 1
		Next iLoop
		
	End Sub
	
	Private Sub dirRecursive_Change( _
                ByVal eventSender As System.Object, _
                ByVal eventArgs As System.EventArgs _
            )
		
		' Only a warning is shown; the label and file name are still updated.
		If InStr(sgProjectDirectory, "System Files") > 0 Then
			MsgBox("Select the root folder of the site, not the System files folder or any of its subfolders!")
		End If
		
		Me.chkIgnoreWordsInStopList.Text = "Ignore words: " & sgProjectDirectory & ("\System Files\extended stopwords.txt")
		
		MakeCorrelationFileName()

    End Sub

    ''' <summary>
    ''' The label shows the assembly name with the major and minor parts of its file version.
    ''' </summary>
    Private Sub frmDomainOperations_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name _
                        & " Version " _
                        & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart _
                        & "." _
                        & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart
    End Sub

    Private Sub lstDomains_SelectedIndexChanged( _
                ByVal eventSender As System.Object, _
                ByVal eventArgs As System.EventArgs _
            ) Handles lstDomains.SelectedIndexChanged
		
		Dim iLoop As Integer
        Dim iUniqueWordsInDomain As Integer
        Dim iTotalWordsInDomain As Integer
        Dim sDomainName As String
        Dim sSiteName As String

		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		' List positions start at 0 while domains start at 1.
		iLoop = 1 + lstDomains.SelectedIndex
		
        ' The word list goes to a fixed file on drive C, which Notepad then opens; Shell returns
        ' without waiting for Notepad.
        PrintWordFrequenciesForDomain(iLoop, "c:\del_dom_words.txt", iUniqueWordsInDomain, iTotalWordsInDomain, sDomainName, sSiteName)
		
		Shell("Notepad c:\del_dom_words.txt", AppWinStyle.MinimizedFocus)
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub
	
    ''' <summary>
    ''' Reads a domain's binary index: a header of three Integers (unique words, total words,
    ''' highest frequency) followed by one word ID and frequency pair per unique word, with the ID
    ''' indexing sgVocabulary. Counts and names are handed back through the ByRef parameters.
    ''' </summary>
    Private Sub PrintWordFrequenciesForDomain(ByVal iDomain As Integer, _
                                              ByVal sSaveFileName As String, _
                                              ByRef iUniqueWordsInDomain As Integer, _
                                              ByRef iTotalWordsInDomain As Integer, _
                                              ByRef sDomainName As String, _
                                              ByRef sSiteName As String)

        Dim iDomainIDInSite As Integer
        Dim iMaxWordFreq As Integer
        Dim iWordCount As Integer
        Dim iWord As Integer
        Dim iWordFrequency As Integer

        iDomainIDInSite = igDomainIDInSite(iDomain)
        sDomainName = sgDomainNameList(iDomain)
        sSiteName = sgDomainSiteName(iDomain)

        ' Names are assigned before error trapping so the handler's message can build the index
        ' path from them.
        On Error GoTo ErrorHandler

        ' For site "A", domain ID "1" and in-site ID 5 the path is
        ' project\A\domains1\domainindex5.bin.
        FileOpen(1, sgProjectDirectory & "\" & sSiteName & "\domains" & txtDomainID.Text & "\domainindex" & Format(iDomainIDInSite) & ".bin", OpenMode.Binary, OpenAccess.Read)
        FileGet(1, iUniqueWordsInDomain)
        FileGet(1, iTotalWordsInDomain)
        FileGet(1, iMaxWordFreq)

        FileOpen(2, sSaveFileName, OpenMode.Output)

        PrintLine(2, sDomainName & vbTab & "Word frequency table for " & Format(iUniqueWordsInDomain) & " unique words, altogether: " & Format(iTotalWordsInDomain) & " max word freq: " & Format(iMaxWordFreq))


        For iWordCount = 1 To iUniqueWordsInDomain
            FileGet(1, iWord)
            FileGet(1, iWordFrequency)
            PrintLine(2, Format(iWord) & " " & sgVocabulary(iWord) & " " & Format(iWordFrequency))
        Next iWordCount

        FileClose(2)
        FileClose(1)
        Exit Sub

ErrorHandler:
        MsgBox("Error opening for input file  " & sgProjectDirectory & "\" & sSiteName & "\domains" & txtDomainID.Text & "\domainindex" & Format(iDomainIDInSite) & ".bin" & vbNewLine & "or for output file " & sSaveFileName)
        ' Resume Next lets closing a file number that never opened pass without raising a second
        ' error.
        On Error Resume Next
        FileClose(2)
        FileClose(1)
		
	End Sub
	
	Private Sub txtCorrelationFileName_TextChanged( _
                ByVal eventSender As System.Object, _
                ByVal eventArgs As System.EventArgs _
            ) Handles txtCorrelationFileName.TextChanged
		
		' Any change enables the button, including the name written by MakeCorrelationFileName.
		Me.cmdMakeCorrelationMatrix.Enabled = True
		
	End Sub
	
    ''' <summary>
    ''' CBool turns 0 into False and -1 into True, so callers pass 0 to disable and -1 to enable.
    ''' </summary>
    Private Sub EnableAllButtons(ByRef iEnable As Integer)
        Me.cmdMakeCorrelationMatrix.Enabled = CBool(iEnable)
        Me.cmdWordFrequencyAnalysis.Enabled = CBool(iEnable)
        Me.cmdFullWordCountSummaryOfDomains.Enabled = CBool(iEnable)
        Me.cmdListDomains.Enabled = CBool(iEnable)
    End Sub
	
	Private Sub txtCorrelationID_TextChanged( _
                ByVal eventSender As System.Object, _
                ByVal eventArgs As System.EventArgs _
            ) Handles txtCorrelationID.TextChanged
		
		MakeCorrelationFileName()
		
	End Sub
	
	Private Sub txtDomainID_TextChanged( _
                ByVal eventSender As System.Object, _
                ByVal eventArgs As System.EventArgs _
            ) Handles txtDomainID.TextChanged
		
		MakeCorrelationFileName()
		
	End Sub
	
	Private Sub MakeCorrelationFileName()
		' The first three characters of the project directory are its drive root: "D:\Sites\x"
		' with domain ID "1" and correlation ID "a 2-3" gives "D:\correlations1a 2-3.txt".
		Me.txtCorrelationFileName.Text = Mid(sgProjectDirectory, 1, 3) & "correlations" & Me.txtDomainID.Text & Me.txtCorrelationID.Text & ".txt"
	End Sub
	
	Private Sub txtMinimumDomainsOutToUseWord_TextChanged( _
                ByVal eventSender As System.Object, _
                ByVal eventArgs As System.EventArgs _
            ) Handles txtMinimumDomainsOutToUseWord.TextChanged
		
		' The correlation ID joins both minimums, for example "a 2-5", and its own TextChanged
		' handler then rebuilds the correlation file name.
		Me.txtCorrelationID.Text = "a " & Me.txtMinimumDomainsToUseWord.Text & "-" & Me.txtMinimumDomainsOutToUseWord.Text
		
	End Sub
	
	Private Sub txtMinimumDomainsToUseWord_TextChanged( _
                ByVal eventSender As System.Object, _
                ByVal eventArgs As System.EventArgs _
            ) Handles txtMinimumDomainsToUseWord.TextChanged
		
		' Changing this box, whether typed or set by auto-increment, rebuilds the same ID as the
		' handler above.
		Me.txtCorrelationID.Text = "a " & Me.txtMinimumDomainsToUseWord.Text & "-" & Me.txtMinimumDomainsOutToUseWord.Text
		
	End Sub
End Class
