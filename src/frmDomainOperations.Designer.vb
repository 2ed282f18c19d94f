Option Strict Off
Option Explicit On
Partial Friend Class frmDomainOperations
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents chkJustProcessDomainsInAboveFile As System.Windows.Forms.CheckBox
	Public WithEvents chkAutoIncrementDomainsIn As System.Windows.Forms.CheckBox
	Public WithEvents txtMinimumDomainsOutToUseWord As System.Windows.Forms.TextBox
	Public WithEvents txtDomainNameGroupsList As System.Windows.Forms.TextBox
	Public WithEvents txtCorrelationID As System.Windows.Forms.TextBox
    Public WithEvents txtMinimumDomainsToUseWord As System.Windows.Forms.TextBox
    Public WithEvents chkIgnoreTopWords As System.Windows.Forms.CheckBox
    Public WithEvents txtTopPercentOfWordsToIgnore As System.Windows.Forms.TextBox
    Public WithEvents txtBottomPercentOfWordsToIgnore As System.Windows.Forms.TextBox
    Public WithEvents chkIgnoreBottomWords As System.Windows.Forms.CheckBox
    Public WithEvents chkIgnoreWordsInStopList As System.Windows.Forms.CheckBox
    Public WithEvents chkMakeMatrix As System.Windows.Forms.CheckBox
    Public WithEvents txtDomainID As System.Windows.Forms.TextBox
	Public WithEvents txtMinimumDomainSize As System.Windows.Forms.TextBox
    Public WithEvents cmdFullWordCountSummaryOfDomains As System.Windows.Forms.Button
    Public WithEvents txtFrequenciesFileName As System.Windows.Forms.TextBox
    Public WithEvents cmdWordFrequencyAnalysis As System.Windows.Forms.Button
    Public WithEvents txtCorrelationFileName As System.Windows.Forms.TextBox
    Public WithEvents cmdMakeCorrelationMatrix As System.Windows.Forms.Button
    Public WithEvents cmdListDomains As System.Windows.Forms.Button
	Public WithEvents lstDomains As System.Windows.Forms.ListBox
	Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents _Label10_1 As System.Windows.Forms.Label
	Public WithEvents _Label5_1 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents _Label10_0 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents _Label5_0 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents lblVersion As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Line2 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents sfdSaveFile As System.Windows.Forms.SaveFileDialog
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkAutoIncrementDomainsIn = New System.Windows.Forms.CheckBox()
        Me.txtDomainID = New System.Windows.Forms.TextBox()
        Me.cmdMakeCorrelationMatrix = New System.Windows.Forms.Button()
        Me.chkJustProcessDomainsInAboveFile = New System.Windows.Forms.CheckBox()
        Me.txtMinimumDomainsOutToUseWord = New System.Windows.Forms.TextBox()
        Me.txtDomainNameGroupsList = New System.Windows.Forms.TextBox()
        Me.txtCorrelationID = New System.Windows.Forms.TextBox()
        Me.txtMinimumDomainsToUseWord = New System.Windows.Forms.TextBox()
        Me.chkIgnoreTopWords = New System.Windows.Forms.CheckBox()
        Me.txtTopPercentOfWordsToIgnore = New System.Windows.Forms.TextBox()
        Me.txtBottomPercentOfWordsToIgnore = New System.Windows.Forms.TextBox()
        Me.chkIgnoreBottomWords = New System.Windows.Forms.CheckBox()
        Me.chkIgnoreWordsInStopList = New System.Windows.Forms.CheckBox()
        Me.chkMakeMatrix = New System.Windows.Forms.CheckBox()
        Me.txtMinimumDomainSize = New System.Windows.Forms.TextBox()
        Me.cmdFullWordCountSummaryOfDomains = New System.Windows.Forms.Button()
        Me.txtFrequenciesFileName = New System.Windows.Forms.TextBox()
        Me.cmdWordFrequencyAnalysis = New System.Windows.Forms.Button()
        Me.txtCorrelationFileName = New System.Windows.Forms.TextBox()
        Me.cmdListDomains = New System.Windows.Forms.Button()
        Me.lstDomains = New System.Windows.Forms.ListBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me._Label10_1 = New System.Windows.Forms.Label()
        Me._Label5_1 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me._Label10_0 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me._Label5_0 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Line2 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.sfdSaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'chkAutoIncrementDomainsIn
        '
        Me.chkAutoIncrementDomainsIn.BackColor = System.Drawing.SystemColors.Control
        Me.chkAutoIncrementDomainsIn.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutoIncrementDomainsIn.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoIncrementDomainsIn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutoIncrementDomainsIn.Location = New System.Drawing.Point(152, 464)
        Me.chkAutoIncrementDomainsIn.Name = "chkAutoIncrementDomainsIn"
        Me.chkAutoIncrementDomainsIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutoIncrementDomainsIn.Size = New System.Drawing.Size(97, 49)
        Me.chkAutoIncrementDomainsIn.TabIndex = 35
        Me.chkAutoIncrementDomainsIn.Text = "Auto-increment domains IN from 2, doubling until max reached"
        Me.ToolTip1.SetToolTip(Me.chkAutoIncrementDomainsIn, "If checked, this automatically increments domains IN from 2 upwards by doubling, " &
        "calculating all statistics for each model")
        '
        'txtDomainID
        '
        Me.txtDomainID.AcceptsReturn = True
        Me.txtDomainID.AutoSize = False
        Me.txtDomainID.BackColor = System.Drawing.SystemColors.Window
        Me.txtDomainID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDomainID.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDomainID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDomainID.Location = New System.Drawing.Point(80, 432)
        Me.txtDomainID.MaxLength = 0
        Me.txtDomainID.Name = "txtDomainID"
        Me.txtDomainID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDomainID.Size = New System.Drawing.Size(25, 19)
        Me.txtDomainID.TabIndex = 16
        Me.txtDomainID.Text = "0"
        Me.ToolTip1.SetToolTip(Me.txtDomainID, "Domain ID is the ID of the domain folder that should have already been created in" &
        " each site folder")
        '
        'cmdMakeCorrelationMatrix
        '
        Me.cmdMakeCorrelationMatrix.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMakeCorrelationMatrix.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMakeCorrelationMatrix.Enabled = False
        Me.cmdMakeCorrelationMatrix.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMakeCorrelationMatrix.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMakeCorrelationMatrix.Location = New System.Drawing.Point(8, 464)
        Me.cmdMakeCorrelationMatrix.Name = "cmdMakeCorrelationMatrix"
        Me.cmdMakeCorrelationMatrix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMakeCorrelationMatrix.Size = New System.Drawing.Size(145, 41)
        Me.cmdMakeCorrelationMatrix.TabIndex = 6
        Me.cmdMakeCorrelationMatrix.Text = "Make Correlation Matrix for domains based upon tdf-idf"
        Me.ToolTip1.SetToolTip(Me.cmdMakeCorrelationMatrix, "Must change correlations file name to use this button")
        '
        'chkJustProcessDomainsInAboveFile
        '
        Me.chkJustProcessDomainsInAboveFile.BackColor = System.Drawing.SystemColors.Control
        Me.chkJustProcessDomainsInAboveFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkJustProcessDomainsInAboveFile.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkJustProcessDomainsInAboveFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkJustProcessDomainsInAboveFile.Location = New System.Drawing.Point(464, 520)
        Me.chkJustProcessDomainsInAboveFile.Name = "chkJustProcessDomainsInAboveFile"
        Me.chkJustProcessDomainsInAboveFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkJustProcessDomainsInAboveFile.Size = New System.Drawing.Size(137, 41)
        Me.chkJustProcessDomainsInAboveFile.TabIndex = 37
        Me.chkJustProcessDomainsInAboveFile.Text = "Just process domains with non-zero IDs (or no IDs) in the above file"
        '
        'txtMinimumDomainsOutToUseWord
        '
        Me.txtMinimumDomainsOutToUseWord.AcceptsReturn = True
        Me.txtMinimumDomainsOutToUseWord.AutoSize = False
        Me.txtMinimumDomainsOutToUseWord.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtMinimumDomainsOutToUseWord.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinimumDomainsOutToUseWord.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinimumDomainsOutToUseWord.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinimumDomainsOutToUseWord.Location = New System.Drawing.Point(472, 384)
        Me.txtMinimumDomainsOutToUseWord.MaxLength = 0
        Me.txtMinimumDomainsOutToUseWord.Name = "txtMinimumDomainsOutToUseWord"
        Me.txtMinimumDomainsOutToUseWord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMinimumDomainsOutToUseWord.Size = New System.Drawing.Size(33, 19)
        Me.txtMinimumDomainsOutToUseWord.TabIndex = 33
        Me.txtMinimumDomainsOutToUseWord.Text = "1"
        '
        'txtDomainNameGroupsList
        '
        Me.txtDomainNameGroupsList.AcceptsReturn = True
        Me.txtDomainNameGroupsList.AutoSize = False
        Me.txtDomainNameGroupsList.BackColor = System.Drawing.SystemColors.Window
        Me.txtDomainNameGroupsList.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDomainNameGroupsList.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDomainNameGroupsList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDomainNameGroupsList.Location = New System.Drawing.Point(256, 496)
        Me.txtDomainNameGroupsList.MaxLength = 0
        Me.txtDomainNameGroupsList.Name = "txtDomainNameGroupsList"
        Me.txtDomainNameGroupsList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDomainNameGroupsList.Size = New System.Drawing.Size(337, 19)
        Me.txtDomainNameGroupsList.TabIndex = 31
        Me.txtDomainNameGroupsList.Text = "e:\NZ 2004 maths psy chem.txt"
        '
        'txtCorrelationID
        '
        Me.txtCorrelationID.AcceptsReturn = True
        Me.txtCorrelationID.AutoSize = False
        Me.txtCorrelationID.BackColor = System.Drawing.SystemColors.Window
        Me.txtCorrelationID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCorrelationID.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCorrelationID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCorrelationID.Location = New System.Drawing.Point(248, 432)
        Me.txtCorrelationID.MaxLength = 0
        Me.txtCorrelationID.Name = "txtCorrelationID"
        Me.txtCorrelationID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCorrelationID.Size = New System.Drawing.Size(41, 19)
        Me.txtCorrelationID.TabIndex = 27
        Me.txtCorrelationID.Text = "a"
        '
        'txtMinimumDomainsToUseWord
        '
        Me.txtMinimumDomainsToUseWord.AcceptsReturn = True
        Me.txtMinimumDomainsToUseWord.AutoSize = False
        Me.txtMinimumDomainsToUseWord.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtMinimumDomainsToUseWord.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinimumDomainsToUseWord.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinimumDomainsToUseWord.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinimumDomainsToUseWord.Location = New System.Drawing.Point(192, 384)
        Me.txtMinimumDomainsToUseWord.MaxLength = 0
        Me.txtMinimumDomainsToUseWord.Name = "txtMinimumDomainsToUseWord"
        Me.txtMinimumDomainsToUseWord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMinimumDomainsToUseWord.Size = New System.Drawing.Size(33, 19)
        Me.txtMinimumDomainsToUseWord.TabIndex = 25
        Me.txtMinimumDomainsToUseWord.Text = "1"
        '
        'chkIgnoreTopWords
        '
        Me.chkIgnoreTopWords.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkIgnoreTopWords.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoreTopWords.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoreTopWords.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnoreTopWords.Location = New System.Drawing.Point(64, 288)
        Me.chkIgnoreTopWords.Name = "chkIgnoreTopWords"
        Me.chkIgnoreTopWords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoreTopWords.Size = New System.Drawing.Size(169, 17)
        Me.chkIgnoreTopWords.TabIndex = 23
        Me.chkIgnoreTopWords.Text = "Ignore top percent of words"
        '
        'txtTopPercentOfWordsToIgnore
        '
        Me.txtTopPercentOfWordsToIgnore.AcceptsReturn = True
        Me.txtTopPercentOfWordsToIgnore.AutoSize = False
        Me.txtTopPercentOfWordsToIgnore.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopPercentOfWordsToIgnore.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTopPercentOfWordsToIgnore.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTopPercentOfWordsToIgnore.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTopPercentOfWordsToIgnore.Location = New System.Drawing.Point(8, 288)
        Me.txtTopPercentOfWordsToIgnore.MaxLength = 0
        Me.txtTopPercentOfWordsToIgnore.Name = "txtTopPercentOfWordsToIgnore"
        Me.txtTopPercentOfWordsToIgnore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTopPercentOfWordsToIgnore.Size = New System.Drawing.Size(41, 19)
        Me.txtTopPercentOfWordsToIgnore.TabIndex = 22
        Me.txtTopPercentOfWordsToIgnore.Text = "33"
        '
        'txtBottomPercentOfWordsToIgnore
        '
        Me.txtBottomPercentOfWordsToIgnore.AcceptsReturn = True
        Me.txtBottomPercentOfWordsToIgnore.AutoSize = False
        Me.txtBottomPercentOfWordsToIgnore.BackColor = System.Drawing.SystemColors.Window
        Me.txtBottomPercentOfWordsToIgnore.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBottomPercentOfWordsToIgnore.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBottomPercentOfWordsToIgnore.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBottomPercentOfWordsToIgnore.Location = New System.Drawing.Point(240, 288)
        Me.txtBottomPercentOfWordsToIgnore.MaxLength = 0
        Me.txtBottomPercentOfWordsToIgnore.Name = "txtBottomPercentOfWordsToIgnore"
        Me.txtBottomPercentOfWordsToIgnore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBottomPercentOfWordsToIgnore.Size = New System.Drawing.Size(41, 19)
        Me.txtBottomPercentOfWordsToIgnore.TabIndex = 21
        Me.txtBottomPercentOfWordsToIgnore.Text = "33"
        '
        'chkIgnoreBottomWords
        '
        Me.chkIgnoreBottomWords.BackColor = System.Drawing.SystemColors.Control
        Me.chkIgnoreBottomWords.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoreBottomWords.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoreBottomWords.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnoreBottomWords.Location = New System.Drawing.Point(288, 288)
        Me.chkIgnoreBottomWords.Name = "chkIgnoreBottomWords"
        Me.chkIgnoreBottomWords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoreBottomWords.Size = New System.Drawing.Size(177, 17)
        Me.chkIgnoreBottomWords.TabIndex = 20
        Me.chkIgnoreBottomWords.Text = "Ignore bottom percent of words"
        '
        'chkIgnoreWordsInStopList
        '
        Me.chkIgnoreWordsInStopList.BackColor = System.Drawing.SystemColors.Control
        Me.chkIgnoreWordsInStopList.Checked = True
        Me.chkIgnoreWordsInStopList.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgnoreWordsInStopList.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoreWordsInStopList.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoreWordsInStopList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnoreWordsInStopList.Location = New System.Drawing.Point(8, 256)
        Me.chkIgnoreWordsInStopList.Name = "chkIgnoreWordsInStopList"
        Me.chkIgnoreWordsInStopList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoreWordsInStopList.Size = New System.Drawing.Size(577, 17)
        Me.chkIgnoreWordsInStopList.TabIndex = 19
        Me.chkIgnoreWordsInStopList.Text = "Ignore words in extended stop list:"
        '
        'chkMakeMatrix
        '
        Me.chkMakeMatrix.BackColor = System.Drawing.SystemColors.Control
        Me.chkMakeMatrix.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMakeMatrix.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMakeMatrix.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMakeMatrix.Location = New System.Drawing.Point(392, 432)
        Me.chkMakeMatrix.Name = "chkMakeMatrix"
        Me.chkMakeMatrix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMakeMatrix.Size = New System.Drawing.Size(169, 17)
        Me.chkMakeMatrix.TabIndex = 18
        Me.chkMakeMatrix.Text = "Make Matrix of all word counts"
        '
        'txtMinimumDomainSize
        '
        Me.txtMinimumDomainSize.AcceptsReturn = True
        Me.txtMinimumDomainSize.AutoSize = False
        Me.txtMinimumDomainSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtMinimumDomainSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinimumDomainSize.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinimumDomainSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinimumDomainSize.Location = New System.Drawing.Point(184, 336)
        Me.txtMinimumDomainSize.MaxLength = 0
        Me.txtMinimumDomainSize.Name = "txtMinimumDomainSize"
        Me.txtMinimumDomainSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMinimumDomainSize.Size = New System.Drawing.Size(41, 19)
        Me.txtMinimumDomainSize.TabIndex = 14
        Me.txtMinimumDomainSize.Text = "1"
        '
        'cmdFullWordCountSummaryOfDomains
        '
        Me.cmdFullWordCountSummaryOfDomains.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFullWordCountSummaryOfDomains.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFullWordCountSummaryOfDomains.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFullWordCountSummaryOfDomains.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFullWordCountSummaryOfDomains.Location = New System.Drawing.Point(496, 48)
        Me.cmdFullWordCountSummaryOfDomains.Name = "cmdFullWordCountSummaryOfDomains"
        Me.cmdFullWordCountSummaryOfDomains.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFullWordCountSummaryOfDomains.Size = New System.Drawing.Size(97, 49)
        Me.cmdFullWordCountSummaryOfDomains.TabIndex = 11
        Me.cmdFullWordCountSummaryOfDomains.Text = "Full Word Count Summary of all Domains"
        '
        'txtFrequenciesFileName
        '
        Me.txtFrequenciesFileName.AcceptsReturn = True
        Me.txtFrequenciesFileName.AutoSize = False
        Me.txtFrequenciesFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFrequenciesFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFrequenciesFileName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFrequenciesFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFrequenciesFileName.Location = New System.Drawing.Point(216, 576)
        Me.txtFrequenciesFileName.MaxLength = 0
        Me.txtFrequenciesFileName.Name = "txtFrequenciesFileName"
        Me.txtFrequenciesFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFrequenciesFileName.Size = New System.Drawing.Size(249, 19)
        Me.txtFrequenciesFileName.TabIndex = 10
        Me.txtFrequenciesFileName.Text = "c:\frequencies_"
        '
        'cmdWordFrequencyAnalysis
        '
        Me.cmdWordFrequencyAnalysis.BackColor = System.Drawing.SystemColors.Control
        Me.cmdWordFrequencyAnalysis.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdWordFrequencyAnalysis.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWordFrequencyAnalysis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdWordFrequencyAnalysis.Location = New System.Drawing.Point(8, 576)
        Me.cmdWordFrequencyAnalysis.Name = "cmdWordFrequencyAnalysis"
        Me.cmdWordFrequencyAnalysis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdWordFrequencyAnalysis.Size = New System.Drawing.Size(201, 33)
        Me.cmdWordFrequencyAnalysis.TabIndex = 8
        Me.cmdWordFrequencyAnalysis.Text = "Word Frequency Analysis"
        '
        'txtCorrelationFileName
        '
        Me.txtCorrelationFileName.AcceptsReturn = True
        Me.txtCorrelationFileName.AutoSize = False
        Me.txtCorrelationFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtCorrelationFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCorrelationFileName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCorrelationFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCorrelationFileName.Location = New System.Drawing.Point(256, 472)
        Me.txtCorrelationFileName.MaxLength = 0
        Me.txtCorrelationFileName.Name = "txtCorrelationFileName"
        Me.txtCorrelationFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCorrelationFileName.Size = New System.Drawing.Size(337, 19)
        Me.txtCorrelationFileName.TabIndex = 7
        Me.txtCorrelationFileName.Text = "c:\correlations [change name before running].txt"
        '
        'cmdListDomains
        '
        Me.cmdListDomains.BackColor = System.Drawing.SystemColors.Control
        Me.cmdListDomains.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdListDomains.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdListDomains.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdListDomains.Location = New System.Drawing.Point(496, 8)
        Me.cmdListDomains.Name = "cmdListDomains"
        Me.cmdListDomains.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdListDomains.Size = New System.Drawing.Size(97, 33)
        Me.cmdListDomains.TabIndex = 4
        Me.cmdListDomains.Text = "List Domains"
        '
        'lstDomains
        '
        Me.lstDomains.BackColor = System.Drawing.SystemColors.Window
        Me.lstDomains.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstDomains.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDomains.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstDomains.ItemHeight = 14
        Me.lstDomains.Location = New System.Drawing.Point(608, 8)
        Me.lstDomains.Name = "lstDomains"
        Me.lstDomains.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstDomains.Size = New System.Drawing.Size(305, 648)
        Me.lstDomains.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(488, 288)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(89, 81)
        Me.Label12.TabIndex = 36
        Me.Label12.Text = "Can recode matrix as 1D array - enter answers consecutively, saves 50% on RAM"
        '
        '_Label10_1
        '
        Me._Label10_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label10_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label10_1.Location = New System.Drawing.Point(504, 384)
        Me._Label10_1.Name = "_Label10_1"
        Me._Label10_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_1.Size = New System.Drawing.Size(57, 17)
        Me._Label10_1.TabIndex = 34
        Me._Label10_1.Text = "domain(s)"
        '
        '_Label5_1
        '
        Me._Label5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_1.Location = New System.Drawing.Point(288, 376)
        Me._Label5_1.Name = "_Label5_1"
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(177, 33)
        Me._Label5_1.TabIndex = 32
        Me._Label5_1.Text = "Minimum number of domains that the word must be OUT of to use word"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(224, 336)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(193, 17)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "occurrence(s) of word in domain"
        '
        '_Label10_0
        '
        Me._Label10_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label10_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label10_0.Location = New System.Drawing.Point(224, 384)
        Me._Label10_0.Name = "_Label10_0"
        Me._Label10_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_0.Size = New System.Drawing.Size(57, 17)
        Me._Label10_0.TabIndex = 29
        Me._Label10_0.Text = "domain(s)"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(120, 432)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(121, 25)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "ID to assign to correlation directory and file"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(152, 312)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(193, 17)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "^^               not done                     ^^"
        '
        '_Label5_0
        '
        Me._Label5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_0.Location = New System.Drawing.Point(24, 376)
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(161, 33)
        Me._Label5_0.TabIndex = 24
        Me._Label5_0.Text = "Minimum number of domains that the word must be IN to use word"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(24, 424)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(57, 25)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Existing domain ID"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(16, 336)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(161, 25)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Minimum max domain word frequency size to use domain"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(256, 520)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(209, 41)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Domain names start at 1 now (3 Dec 2003) may affect these programs"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.SystemColors.Control
        Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion.Location = New System.Drawing.Point(216, 600)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.Size = New System.Drawing.Size(265, 17)
        Me.lblVersion.TabIndex = 12
        Me.lblVersion.Text = "Version"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 520)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(145, 41)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "VERY VERY SLOW, MUST CUT DOWN DATA TO SIZE TO DO IN MAIN MEMORY"
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line2.Location = New System.Drawing.Point(8, 568)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(592, 1)
        Me.Line2.TabIndex = 38
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(488, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(113, 73)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Click on Domain in box on left to see summary of words in it. File saved as c:\de" &
    "l_dom_words.txt"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(488, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(89, 81)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Select the main directory containing all the site <<directories"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmDomainOperations
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(901, 662)
        Me.Controls.Add(Me.chkJustProcessDomainsInAboveFile)
        Me.Controls.Add(Me.chkAutoIncrementDomainsIn)
        Me.Controls.Add(Me.txtMinimumDomainsOutToUseWord)
        Me.Controls.Add(Me.txtDomainNameGroupsList)
        Me.Controls.Add(Me.txtCorrelationID)
        Me.Controls.Add(Me.txtMinimumDomainsToUseWord)
        Me.Controls.Add(Me.txtTopPercentOfWordsToIgnore)
        Me.Controls.Add(Me.txtBottomPercentOfWordsToIgnore)
        Me.Controls.Add(Me.chkIgnoreWordsInStopList)
        Me.Controls.Add(Me.txtDomainID)
        Me.Controls.Add(Me.txtMinimumDomainSize)
        Me.Controls.Add(Me.txtFrequenciesFileName)
        Me.Controls.Add(Me.txtCorrelationFileName)
        Me.Controls.Add(Me.chkIgnoreTopWords)
        Me.Controls.Add(Me.chkIgnoreBottomWords)
        Me.Controls.Add(Me.chkMakeMatrix)
        Me.Controls.Add(Me.cmdFullWordCountSummaryOfDomains)
        Me.Controls.Add(Me.cmdWordFrequencyAnalysis)
        Me.Controls.Add(Me.cmdMakeCorrelationMatrix)
        Me.Controls.Add(Me.cmdListDomains)
        Me.Controls.Add(Me.lstDomains)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me._Label10_1)
        Me.Controls.Add(Me._Label5_1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me._Label10_0)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me._Label5_0)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Line2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmDomainOperations"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Domain Operations"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
