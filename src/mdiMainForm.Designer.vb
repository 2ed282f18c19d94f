Partial Class mdiMainForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then m_vb6FormDefInstance = Me
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' Mono copies the menu bar for a maximized child when this window is first shown, before
		' Load runs, so the flag is applied to Advanced Operations here first.
		mdiMainForm_Load(Me, New System.EventArgs())
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents mnuExit As System.Windows.Forms.MenuItem
	Public WithEvents mnuFile As System.Windows.Forms.MenuItem
	Public WithEvents mnuSearchEngine As System.Windows.Forms.MenuItem
	Public WithEvents mnu435345 As System.Windows.Forms.MenuItem
	Public WithEvents mnuMakeIndex As System.Windows.Forms.MenuItem
	Public WithEvents mnu999 As System.Windows.Forms.MenuItem
	Public WithEvents mnuDataMiningSearch As System.Windows.Forms.MenuItem
	Public WithEvents mnuGoTo As System.Windows.Forms.MenuItem
	Public WithEvents mnuWordCountForAllSites As System.Windows.Forms.MenuItem
	Public WithEvents mnu213 As System.Windows.Forms.MenuItem
	Public WithEvents mnuFullWordCountSummaryOfWholeProject As System.Windows.Forms.MenuItem
	Public WithEvents mnuFindWordsContainingSpecifiedText As System.Windows.Forms.MenuItem
	Public WithEvents mnuFullWordCountSummaryOfEachIndividualDomain As System.Windows.Forms.MenuItem
	Public WithEvents mnuSavePageWordFrequencyFile As System.Windows.Forms.MenuItem
	Public WithEvents mnuInfo As System.Windows.Forms.MenuItem
	Public WithEvents mnuDomainOperations As System.Windows.Forms.MenuItem
	Public WithEvents mnu1234 As System.Windows.Forms.MenuItem
	Public WithEvents mnuVectorAnalysis As System.Windows.Forms.MenuItem
	Public WithEvents mnuCorrelationMatrixCalculations As System.Windows.Forms.MenuItem
	Public WithEvents mnuAdv As System.Windows.Forms.MenuItem
	Public WithEvents mnuMain As System.Windows.Forms.MainMenu
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(mdiMainForm))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.mnuMain = New System.Windows.Forms.MainMenu
		Me.mnuFile = New System.Windows.Forms.MenuItem
		Me.mnuExit = New System.Windows.Forms.MenuItem
		Me.mnuGoTo = New System.Windows.Forms.MenuItem
		Me.mnuSearchEngine = New System.Windows.Forms.MenuItem
		Me.mnu435345 = New System.Windows.Forms.MenuItem
		Me.mnuMakeIndex = New System.Windows.Forms.MenuItem
		Me.mnu999 = New System.Windows.Forms.MenuItem
		Me.mnuDataMiningSearch = New System.Windows.Forms.MenuItem
		Me.mnuInfo = New System.Windows.Forms.MenuItem
		Me.mnuWordCountForAllSites = New System.Windows.Forms.MenuItem
		Me.mnu213 = New System.Windows.Forms.MenuItem
		Me.mnuFullWordCountSummaryOfWholeProject = New System.Windows.Forms.MenuItem
		Me.mnuFindWordsContainingSpecifiedText = New System.Windows.Forms.MenuItem
		Me.mnuFullWordCountSummaryOfEachIndividualDomain = New System.Windows.Forms.MenuItem
		Me.mnuSavePageWordFrequencyFile = New System.Windows.Forms.MenuItem
		Me.mnuAdv = New System.Windows.Forms.MenuItem
		Me.mnuDomainOperations = New System.Windows.Forms.MenuItem
		Me.mnu1234 = New System.Windows.Forms.MenuItem
		Me.mnuVectorAnalysis = New System.Windows.Forms.MenuItem
		Me.mnuCorrelationMatrixCalculations = New System.Windows.Forms.MenuItem
		Me.sfdSaveFile = New System.Windows.Forms.SaveFileDialog
		Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuGoTo, Me.mnuInfo, Me.mnuAdv})
		Me.mnuFile.Index = 0
		Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExit})
		Me.mnuFile.MergeType = System.Windows.Forms.MenuMerge.Add
		Me.mnuFile.Text = "File"
		Me.mnuExit.Index = 0
		Me.mnuExit.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnuExit.Text = "Exit"
		Me.mnuGoTo.Index = 1
		Me.mnuGoTo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSearchEngine, Me.mnu435345, Me.mnuMakeIndex, Me.mnu999, Me.mnuDataMiningSearch})
		Me.mnuGoTo.MergeType = System.Windows.Forms.MenuMerge.Add
		Me.mnuGoTo.Text = "GoTo"
		Me.mnuSearchEngine.Index = 0
		Me.mnuSearchEngine.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnuSearchEngine.Text = "Search Engine Interface"
		Me.mnu435345.Index = 1
		Me.mnu435345.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnu435345.Text = "-"
		Me.mnuMakeIndex.Index = 2
		Me.mnuMakeIndex.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnuMakeIndex.Text = "Make Index"
		Me.mnu999.Index = 3
		Me.mnu999.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnu999.Text = "-"
		Me.mnuDataMiningSearch.Index = 4
		Me.mnuDataMiningSearch.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnuDataMiningSearch.Text = "Data Mining Search"
		Me.mnuInfo.Index = 2
		Me.mnuInfo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuWordCountForAllSites, Me.mnu213, Me.mnuFullWordCountSummaryOfWholeProject, Me.mnuFindWordsContainingSpecifiedText, Me.mnuFullWordCountSummaryOfEachIndividualDomain, Me.mnuSavePageWordFrequencyFile})
		Me.mnuInfo.MergeType = System.Windows.Forms.MenuMerge.Add
		Me.mnuInfo.Text = "Info"
		Me.mnuWordCountForAllSites.Index = 0
		Me.mnuWordCountForAllSites.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnuWordCountForAllSites.Text = "Word Count For All Sites"
		Me.mnu213.Index = 1
		Me.mnu213.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnu213.Text = "-"
		Me.mnuFullWordCountSummaryOfWholeProject.Index = 2
		Me.mnuFullWordCountSummaryOfWholeProject.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnuFullWordCountSummaryOfWholeProject.Text = "Save Word Frequency Summary of Whole Project"
		Me.mnuFindWordsContainingSpecifiedText.Index = 3
		Me.mnuFindWordsContainingSpecifiedText.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnuFindWordsContainingSpecifiedText.Text = "Find Words Containing Specified Text"
		Me.mnuFullWordCountSummaryOfEachIndividualDomain.Index = 4
		Me.mnuFullWordCountSummaryOfEachIndividualDomain.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnuFullWordCountSummaryOfEachIndividualDomain.Text = "Save Word Frequency Summary of Each Individual Web Site Crawled"
		Me.mnuSavePageWordFrequencyFile.Index = 5
		Me.mnuSavePageWordFrequencyFile.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnuSavePageWordFrequencyFile.Text = "Save Page Word Frequency File"
		Me.mnuAdv.Enabled = False
		Me.mnuAdv.Index = 3
		Me.mnuAdv.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDomainOperations, Me.mnu1234, Me.mnuVectorAnalysis, Me.mnuCorrelationMatrixCalculations})
		Me.mnuAdv.MergeType = System.Windows.Forms.MenuMerge.Add
		Me.mnuAdv.Text = "Advanced Operations"
		Me.mnuDomainOperations.Index = 0
		Me.mnuDomainOperations.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnuDomainOperations.Text = "Domain Operations"
		Me.mnu1234.Index = 1
		Me.mnu1234.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnu1234.Text = "-"
		Me.mnuVectorAnalysis.Index = 2
		Me.mnuVectorAnalysis.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnuVectorAnalysis.Text = "Vector Analysis"
		Me.mnuCorrelationMatrixCalculations.Index = 3
		Me.mnuCorrelationMatrixCalculations.MergeType = System.Windows.Forms.MenuMerge.Remove
		Me.mnuCorrelationMatrixCalculations.Text = "Correlation Matrix Calculations"
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.AppWorkspace
		Me.ClientSize = New System.Drawing.Size(758, 574)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.IsMdiContainer = True
		Me.Location = New System.Drawing.Point(11, 57)
		Me.Menu = mnuMain
		Me.Name = "mdiMainForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "Cyclist"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

	End Sub
	Friend WithEvents sfdSaveFile As System.Windows.Forms.SaveFileDialog
#End Region
End Class
