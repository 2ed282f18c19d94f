Partial Class frmMySpaceProfileParsing
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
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
	Public WithEvents cmdProcessAllMySpaceFilesInSubdirectories As System.Windows.Forms.Button
	Public WithEvents cmdTestMyspace As System.Windows.Forms.Button
	Public WithEvents txtRoot As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Line1 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtFileNameAndPath As System.Windows.Forms.TextBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents txtRootSaveFolder As System.Windows.Forms.TextBox
	Friend WithEvents chkExtractComments As System.Windows.Forms.CheckBox
	Friend WithEvents ofdOpenFile As System.Windows.Forms.OpenFileDialog
	Friend WithEvents cmdListAllUniqueCommenterURLs As System.Windows.Forms.Button
	Friend WithEvents cmdMatchCommentsAndCommenters As System.Windows.Forms.Button
	Friend WithEvents cmdRandomSelectionFromColumns As System.Windows.Forms.Button
	Friend WithEvents tclMySpace As System.Windows.Forms.TabControl
	Friend WithEvents tabSpam As System.Windows.Forms.TabPage
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents txtSpam As System.Windows.Forms.TextBox
	Friend WithEvents cmdSplitCommentsBySpamMatching As System.Windows.Forms.Button
	Friend WithEvents tabVocab As System.Windows.Forms.TabPage
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents chkDeleteEscapedCharacters As System.Windows.Forms.CheckBox
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents chkSeparateEscapedCharacters As System.Windows.Forms.CheckBox
	Friend WithEvents chkRemovePunctuation As System.Windows.Forms.CheckBox
	Friend WithEvents chkAlphanumericOnly As System.Windows.Forms.CheckBox
	Friend WithEvents chkLowerCase As System.Windows.Forms.CheckBox
    Friend WithEvents cmdProcessTextListForVocabulary As System.Windows.Forms.Button
	Friend WithEvents cmdReportListTextStats As System.Windows.Forms.Button
	Friend WithEvents tabQuickVocab As System.Windows.Forms.TabPage
	Friend WithEvents cmdMakeSubLists As System.Windows.Forms.Button
	Friend WithEvents txtGroupSize As System.Windows.Forms.TextBox
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents txtTopListLength As System.Windows.Forms.TextBox
	Friend WithEvents tabSentiment As System.Windows.Forms.TabPage
	Friend WithEvents txtPositiveSentimentWords As System.Windows.Forms.TextBox
	Friend WithEvents txtNegativeSentimentWords As System.Windows.Forms.TextBox
	Friend WithEvents tttToolTip As System.Windows.Forms.ToolTip
	Friend WithEvents txtTextCol As System.Windows.Forms.TextBox
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents txtSentimentCol As System.Windows.Forms.TextBox
	Friend WithEvents cmdSentimentAnnotateText As System.Windows.Forms.Button
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents chkIgnoreFirstLine As System.Windows.Forms.CheckBox
	Friend WithEvents chkOverrideExistingSentiment As System.Windows.Forms.CheckBox
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cmdProcessAllMySpaceFilesInSubdirectories = New System.Windows.Forms.Button
        Me.cmdTestMyspace = New System.Windows.Forms.Button
        Me.txtRootSaveFolder = New System.Windows.Forms.TextBox
        Me.txtRoot = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFileNameAndPath = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.chkExtractComments = New System.Windows.Forms.CheckBox
        Me.ofdOpenFile = New System.Windows.Forms.OpenFileDialog
        Me.cmdListAllUniqueCommenterURLs = New System.Windows.Forms.Button
        Me.cmdMatchCommentsAndCommenters = New System.Windows.Forms.Button
        Me.cmdRandomSelectionFromColumns = New System.Windows.Forms.Button
        Me.tclMySpace = New System.Windows.Forms.TabControl
        Me.tabSpam = New System.Windows.Forms.TabPage
        Me.cmdSplitCommentsBySpamMatching = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtSpam = New System.Windows.Forms.TextBox
        Me.tabVocab = New System.Windows.Forms.TabPage
        Me.cmdReportListTextStats = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.chkDeleteEscapedCharacters = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkSeparateEscapedCharacters = New System.Windows.Forms.CheckBox
        Me.chkRemovePunctuation = New System.Windows.Forms.CheckBox
        Me.chkAlphanumericOnly = New System.Windows.Forms.CheckBox
        Me.chkLowerCase = New System.Windows.Forms.CheckBox
        Me.cmdProcessTextListForVocabulary = New System.Windows.Forms.Button
        Me.tabQuickVocab = New System.Windows.Forms.TabPage
        Me.cmdMakeSubLists = New System.Windows.Forms.Button
        Me.txtGroupSize = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtTopListLength = New System.Windows.Forms.TextBox
        Me.tabSentiment = New System.Windows.Forms.TabPage
        Me.Label14 = New System.Windows.Forms.Label
        Me.chkOverrideExistingSentiment = New System.Windows.Forms.CheckBox
        Me.chkIgnoreFirstLine = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmdSentimentAnnotateText = New System.Windows.Forms.Button
        Me.txtSentimentCol = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtTextCol = New System.Windows.Forms.TextBox
        Me.txtNegativeSentimentWords = New System.Windows.Forms.TextBox
        Me.txtPositiveSentimentWords = New System.Windows.Forms.TextBox
        Me.tttToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.tclMySpace.SuspendLayout()
        Me.tabSpam.SuspendLayout()
        Me.tabVocab.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabQuickVocab.SuspendLayout()
        Me.tabSentiment.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdProcessAllMySpaceFilesInSubdirectories
        '
        Me.cmdProcessAllMySpaceFilesInSubdirectories.BackColor = System.Drawing.SystemColors.Control
        Me.cmdProcessAllMySpaceFilesInSubdirectories.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdProcessAllMySpaceFilesInSubdirectories.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProcessAllMySpaceFilesInSubdirectories.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdProcessAllMySpaceFilesInSubdirectories.Location = New System.Drawing.Point(608, 72)
        Me.cmdProcessAllMySpaceFilesInSubdirectories.Name = "cmdProcessAllMySpaceFilesInSubdirectories"
        Me.cmdProcessAllMySpaceFilesInSubdirectories.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdProcessAllMySpaceFilesInSubdirectories.Size = New System.Drawing.Size(209, 40)
        Me.cmdProcessAllMySpaceFilesInSubdirectories.TabIndex = 10
        Me.cmdProcessAllMySpaceFilesInSubdirectories.Text = "Process All MySpace Files In Subdirectories for Profile summary"
        '
        'cmdTestMyspace
        '
        Me.cmdTestMyspace.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTestMyspace.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTestMyspace.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestMyspace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTestMyspace.Location = New System.Drawing.Point(616, 32)
        Me.cmdTestMyspace.Name = "cmdTestMyspace"
        Me.cmdTestMyspace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTestMyspace.Size = New System.Drawing.Size(200, 24)
        Me.cmdTestMyspace.TabIndex = 9
        Me.cmdTestMyspace.Text = "T E S T  MySpace Parsing on One file"
        '
        'txtRootSaveFolder
        '
        Me.txtRootSaveFolder.AcceptsReturn = True
        Me.txtRootSaveFolder.AutoSize = False
        Me.txtRootSaveFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtRootSaveFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRootSaveFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRootSaveFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRootSaveFolder.Location = New System.Drawing.Point(128, 112)
        Me.txtRootSaveFolder.MaxLength = 0
        Me.txtRootSaveFolder.Name = "txtRootSaveFolder"
        Me.txtRootSaveFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRootSaveFolder.Size = New System.Drawing.Size(472, 19)
        Me.txtRootSaveFolder.TabIndex = 3
        Me.txtRootSaveFolder.Text = "d:\"
        '
        'txtRoot
        '
        Me.txtRoot.AcceptsReturn = True
        Me.txtRoot.AutoSize = False
        Me.txtRoot.BackColor = System.Drawing.SystemColors.Window
        Me.txtRoot.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRoot.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRoot.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRoot.Location = New System.Drawing.Point(128, 80)
        Me.txtRoot.MaxLength = 0
        Me.txtRoot.Name = "txtRoot"
        Me.txtRoot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRoot.Size = New System.Drawing.Size(472, 24)
        Me.txtRoot.TabIndex = 0
        Me.txtRoot.Text = "D:\crawler_data\myspace one day 1 10k\friend_data_17_7_2007\0\"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(209, 25)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "MySpace Profile Parsing"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(32, 240)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(768, 1)
        Me.Line1.TabIndex = 15
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(136, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(289, 17)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "File name is always friend.txt"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(104, 32)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Folder to save results to"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(104, 48)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Root - all HTML files in all subdirectories will be processed."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFileNameAndPath
        '
        Me.txtFileNameAndPath.Location = New System.Drawing.Point(416, 8)
        Me.txtFileNameAndPath.Name = "txtFileNameAndPath"
        Me.txtFileNameAndPath.Size = New System.Drawing.Size(408, 20)
        Me.txtFileNameAndPath.TabIndex = 16
        Me.txtFileNameAndPath.Text = "D:\crawler_data_test\myspace one day 1 10k\friend_data_17_7_2007\0\0\0\7.htm"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(248, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(168, 32)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "File name and path of MySpace page saved by SocSciBot"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkExtractComments
        '
        Me.chkExtractComments.Checked = True
        Me.chkExtractComments.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExtractComments.Location = New System.Drawing.Point(608, 120)
        Me.chkExtractComments.Name = "chkExtractComments"
        Me.chkExtractComments.Size = New System.Drawing.Size(208, 16)
        Me.chkExtractComments.TabIndex = 18
        Me.chkExtractComments.Text = "Also Extract Comments From Profiles"
        '
        'cmdListAllUniqueCommenterURLs
        '
        Me.cmdListAllUniqueCommenterURLs.Location = New System.Drawing.Point(64, 176)
        Me.cmdListAllUniqueCommenterURLs.Name = "cmdListAllUniqueCommenterURLs"
        Me.cmdListAllUniqueCommenterURLs.Size = New System.Drawing.Size(192, 24)
        Me.cmdListAllUniqueCommenterURLs.TabIndex = 30
        Me.cmdListAllUniqueCommenterURLs.Text = "List All Unique Commenter URLs"
        '
        'cmdMatchCommentsAndCommenters
        '
        Me.cmdMatchCommentsAndCommenters.Location = New System.Drawing.Point(280, 160)
        Me.cmdMatchCommentsAndCommenters.Name = "cmdMatchCommentsAndCommenters"
        Me.cmdMatchCommentsAndCommenters.Size = New System.Drawing.Size(208, 40)
        Me.cmdMatchCommentsAndCommenters.TabIndex = 31
        Me.cmdMatchCommentsAndCommenters.Text = "Match Comments, Commenters and Commentees from 3 files"
        '
        'cmdRandomSelectionFromColumns
        '
        Me.cmdRandomSelectionFromColumns.Location = New System.Drawing.Point(512, 152)
        Me.cmdRandomSelectionFromColumns.Name = "cmdRandomSelectionFromColumns"
        Me.cmdRandomSelectionFromColumns.Size = New System.Drawing.Size(296, 72)
        Me.cmdRandomSelectionFromColumns.TabIndex = 32
        Me.cmdRandomSelectionFromColumns.Text = "Read tab-separated file, in ascending order of first column - in cases where more" & _
            " than one identical first column entry, pick one at random. (for comment - commen" & _
            "ter - commentee data)"
        '
        'tclMySpace
        '
        Me.tclMySpace.Controls.Add(Me.tabSpam)
        Me.tclMySpace.Controls.Add(Me.tabVocab)
        Me.tclMySpace.Controls.Add(Me.tabQuickVocab)
        Me.tclMySpace.Controls.Add(Me.tabSentiment)
        Me.tclMySpace.Location = New System.Drawing.Point(16, 256)
        Me.tclMySpace.Name = "tclMySpace"
        Me.tclMySpace.SelectedIndex = 0
        Me.tclMySpace.Size = New System.Drawing.Size(784, 400)
        Me.tclMySpace.TabIndex = 33
        '
        'tabSpam
        '
        Me.tabSpam.Controls.Add(Me.Label16)
        Me.tabSpam.Controls.Add(Me.cmdSplitCommentsBySpamMatching)
        Me.tabSpam.Controls.Add(Me.Label5)
        Me.tabSpam.Controls.Add(Me.txtSpam)
        Me.tabSpam.Location = New System.Drawing.Point(4, 23)
        Me.tabSpam.Name = "tabSpam"
        Me.tabSpam.Size = New System.Drawing.Size(776, 373)
        Me.tabSpam.TabIndex = 0
        Me.tabSpam.Text = "Spam"
        '
        'cmdSplitCommentsBySpamMatching
        '
        Me.cmdSplitCommentsBySpamMatching.Location = New System.Drawing.Point(352, 280)
        Me.cmdSplitCommentsBySpamMatching.Name = "cmdSplitCommentsBySpamMatching"
        Me.cmdSplitCommentsBySpamMatching.Size = New System.Drawing.Size(96, 48)
        Me.cmdSplitCommentsBySpamMatching.TabIndex = 24
        Me.cmdSplitCommentsBySpamMatching.Text = "Split comments file into Spam and non-Spam"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(432, 16)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Enter strings distinctive of SPAM comments"
        '
        'txtSpam
        '
        Me.txtSpam.Location = New System.Drawing.Point(8, 24)
        Me.txtSpam.Multiline = True
        Me.txtSpam.Name = "txtSpam"
        Me.txtSpam.Size = New System.Drawing.Size(440, 240)
        Me.txtSpam.TabIndex = 22
        Me.txtSpam.Text = "All the girls out there are totally lying"
        '
        'tabVocab
        '
        Me.tabVocab.Controls.Add(Me.cmdReportListTextStats)
        Me.tabVocab.Controls.Add(Me.GroupBox1)
        Me.tabVocab.Location = New System.Drawing.Point(4, 22)
        Me.tabVocab.Name = "tabVocab"
        Me.tabVocab.Size = New System.Drawing.Size(776, 374)
        Me.tabVocab.TabIndex = 1
        Me.tabVocab.Text = "Vocab"
        '
        'cmdReportListTextStats
        '
        Me.cmdReportListTextStats.Location = New System.Drawing.Point(360, 32)
        Me.cmdReportListTextStats.Name = "cmdReportListTextStats"
        Me.cmdReportListTextStats.Size = New System.Drawing.Size(168, 56)
        Me.cmdReportListTextStats.TabIndex = 25
        Me.cmdReportListTextStats.Text = "Report List Text Stats - e.g., # of lines that are LCase, Ucase, start with Lcase" & _
            ", end with ."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.chkDeleteEscapedCharacters)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.chkSeparateEscapedCharacters)
        Me.GroupBox1.Controls.Add(Me.chkRemovePunctuation)
        Me.GroupBox1.Controls.Add(Me.chkAlphanumericOnly)
        Me.GroupBox1.Controls.Add(Me.chkLowerCase)
        Me.GroupBox1.Controls.Add(Me.cmdProcessTextListForVocabulary)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(288, 240)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Vocab Options"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(24, 160)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 24)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "Always converts &#39; to ' etc."
        '
        'chkDeleteEscapedCharacters
        '
        Me.chkDeleteEscapedCharacters.Location = New System.Drawing.Point(16, 128)
        Me.chkDeleteEscapedCharacters.Name = "chkDeleteEscapedCharacters"
        Me.chkDeleteEscapedCharacters.Size = New System.Drawing.Size(240, 16)
        Me.chkDeleteEscapedCharacters.TabIndex = 29
        Me.chkDeleteEscapedCharacters.Text = "Delete escaped characters"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 200)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 32)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Words are split by the separating spaces"
        '
        'chkSeparateEscapedCharacters
        '
        Me.chkSeparateEscapedCharacters.Location = New System.Drawing.Point(16, 104)
        Me.chkSeparateEscapedCharacters.Name = "chkSeparateEscapedCharacters"
        Me.chkSeparateEscapedCharacters.Size = New System.Drawing.Size(240, 16)
        Me.chkSeparateEscapedCharacters.TabIndex = 27
        Me.chkSeparateEscapedCharacters.Text = "Separate out escaped characters - e.g., &lt;"
        '
        'chkRemovePunctuation
        '
        Me.chkRemovePunctuation.Location = New System.Drawing.Point(16, 80)
        Me.chkRemovePunctuation.Name = "chkRemovePunctuation"
        Me.chkRemovePunctuation.Size = New System.Drawing.Size(152, 16)
        Me.chkRemovePunctuation.TabIndex = 26
        Me.chkRemovePunctuation.Text = "Remove punctuation: ,.""!?"
        '
        'chkAlphanumericOnly
        '
        Me.chkAlphanumericOnly.Location = New System.Drawing.Point(16, 48)
        Me.chkAlphanumericOnly.Name = "chkAlphanumericOnly"
        Me.chkAlphanumericOnly.Size = New System.Drawing.Size(176, 24)
        Me.chkAlphanumericOnly.TabIndex = 25
        Me.chkAlphanumericOnly.Text = "Alphanumeric Only"
        '
        'chkLowerCase
        '
        Me.chkLowerCase.Checked = True
        Me.chkLowerCase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLowerCase.Location = New System.Drawing.Point(16, 24)
        Me.chkLowerCase.Name = "chkLowerCase"
        Me.chkLowerCase.Size = New System.Drawing.Size(208, 16)
        Me.chkLowerCase.TabIndex = 24
        Me.chkLowerCase.Text = "Convert all to Lower case"
        '
        'cmdProcessTextListForVocabulary
        '
        Me.cmdProcessTextListForVocabulary.Location = New System.Drawing.Point(184, 176)
        Me.cmdProcessTextListForVocabulary.Name = "cmdProcessTextListForVocabulary"
        Me.cmdProcessTextListForVocabulary.Size = New System.Drawing.Size(96, 48)
        Me.cmdProcessTextListForVocabulary.TabIndex = 23
        Me.cmdProcessTextListForVocabulary.Text = "Process Text List For Vocabulary"
        '
        'tabQuickVocab
        '
        Me.tabQuickVocab.Controls.Add(Me.cmdMakeSubLists)
        Me.tabQuickVocab.Controls.Add(Me.txtGroupSize)
        Me.tabQuickVocab.Controls.Add(Me.Label10)
        Me.tabQuickVocab.Controls.Add(Me.Label9)
        Me.tabQuickVocab.Controls.Add(Me.txtTopListLength)
        Me.tabQuickVocab.Location = New System.Drawing.Point(4, 22)
        Me.tabQuickVocab.Name = "tabQuickVocab"
        Me.tabQuickVocab.Size = New System.Drawing.Size(776, 374)
        Me.tabQuickVocab.TabIndex = 2
        Me.tabQuickVocab.Text = "Quick Vocab"
        '
        'cmdMakeSubLists
        '
        Me.cmdMakeSubLists.Location = New System.Drawing.Point(272, 96)
        Me.cmdMakeSubLists.Name = "cmdMakeSubLists"
        Me.cmdMakeSubLists.Size = New System.Drawing.Size(112, 24)
        Me.cmdMakeSubLists.TabIndex = 34
        Me.cmdMakeSubLists.Text = "Go - make sublists"
        '
        'txtGroupSize
        '
        Me.txtGroupSize.Location = New System.Drawing.Point(208, 96)
        Me.txtGroupSize.Name = "txtGroupSize"
        Me.txtGroupSize.Size = New System.Drawing.Size(48, 20)
        Me.txtGroupSize.TabIndex = 33
        Me.txtGroupSize.Text = "10"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(32, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(160, 16)
        Me.Label10.TabIndex = 32
        Me.Label10.Text = "in comma separated groups of "
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(24, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(248, 23)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "Quick vocab utility: read in vocab and print the top"
        '
        'txtTopListLength
        '
        Me.txtTopListLength.Location = New System.Drawing.Point(272, 48)
        Me.txtTopListLength.Name = "txtTopListLength"
        Me.txtTopListLength.Size = New System.Drawing.Size(40, 20)
        Me.txtTopListLength.TabIndex = 30
        Me.txtTopListLength.Text = "100"
        '
        'tabSentiment
        '
        Me.tabSentiment.Controls.Add(Me.Label14)
        Me.tabSentiment.Controls.Add(Me.chkOverrideExistingSentiment)
        Me.tabSentiment.Controls.Add(Me.chkIgnoreFirstLine)
        Me.tabSentiment.Controls.Add(Me.Label13)
        Me.tabSentiment.Controls.Add(Me.cmdSentimentAnnotateText)
        Me.tabSentiment.Controls.Add(Me.txtSentimentCol)
        Me.tabSentiment.Controls.Add(Me.Label12)
        Me.tabSentiment.Controls.Add(Me.Label11)
        Me.tabSentiment.Controls.Add(Me.txtTextCol)
        Me.tabSentiment.Controls.Add(Me.txtNegativeSentimentWords)
        Me.tabSentiment.Controls.Add(Me.txtPositiveSentimentWords)
        Me.tabSentiment.Location = New System.Drawing.Point(4, 22)
        Me.tabSentiment.Name = "tabSentiment"
        Me.tabSentiment.Size = New System.Drawing.Size(776, 374)
        Me.tabSentiment.TabIndex = 3
        Me.tabSentiment.Text = "Sentiment"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Gold
        Me.Label14.Location = New System.Drawing.Point(424, 168)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(304, 32)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "NEED TO ADD CODE TO AUTO ID WORDS CHARACTERISTIC OF POSITIVE AND NEGATIVE TEXT"
        '
        'chkOverrideExistingSentiment
        '
        Me.chkOverrideExistingSentiment.Location = New System.Drawing.Point(480, 120)
        Me.chkOverrideExistingSentiment.Name = "chkOverrideExistingSentiment"
        Me.chkOverrideExistingSentiment.Size = New System.Drawing.Size(184, 24)
        Me.chkOverrideExistingSentiment.TabIndex = 9
        Me.chkOverrideExistingSentiment.Text = "Override any sentiment in the file"
        '
        'chkIgnoreFirstLine
        '
        Me.chkIgnoreFirstLine.Checked = True
        Me.chkIgnoreFirstLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgnoreFirstLine.Location = New System.Drawing.Point(480, 104)
        Me.chkIgnoreFirstLine.Name = "chkIgnoreFirstLine"
        Me.chkIgnoreFirstLine.Size = New System.Drawing.Size(192, 16)
        Me.chkIgnoreFirstLine.TabIndex = 8
        Me.chkIgnoreFirstLine.Text = "Ignore first line of file (headings)"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(480, 280)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(272, 40)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Sentment annotate tab-separated text file based upon matching negative words (-1)" & _
            " then postitive words (+1), leaving the rest 0"
        '
        'cmdSentimentAnnotateText
        '
        Me.cmdSentimentAnnotateText.Location = New System.Drawing.Point(528, 56)
        Me.cmdSentimentAnnotateText.Name = "cmdSentimentAnnotateText"
        Me.cmdSentimentAnnotateText.Size = New System.Drawing.Size(96, 40)
        Me.cmdSentimentAnnotateText.TabIndex = 6
        Me.cmdSentimentAnnotateText.Text = "Sentiment Annotate Text"
        '
        'txtSentimentCol
        '
        Me.txtSentimentCol.Location = New System.Drawing.Point(720, 16)
        Me.txtSentimentCol.Name = "txtSentimentCol"
        Me.txtSentimentCol.Size = New System.Drawing.Size(32, 20)
        Me.txtSentimentCol.TabIndex = 5
        Me.txtSentimentCol.Text = "7"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(568, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(152, 32)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Column number of sentiment (add if doesn't exist)"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(384, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 32)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Column number of text (starting at 1)"
        '
        'txtTextCol
        '
        Me.txtTextCol.Location = New System.Drawing.Point(512, 16)
        Me.txtTextCol.Name = "txtTextCol"
        Me.txtTextCol.Size = New System.Drawing.Size(32, 20)
        Me.txtTextCol.TabIndex = 2
        Me.txtTextCol.Text = "6"
        '
        'txtNegativeSentimentWords
        '
        Me.txtNegativeSentimentWords.Location = New System.Drawing.Point(192, 8)
        Me.txtNegativeSentimentWords.Multiline = True
        Me.txtNegativeSentimentWords.Name = "txtNegativeSentimentWords"
        Me.txtNegativeSentimentWords.Size = New System.Drawing.Size(176, 360)
        Me.txtNegativeSentimentWords.TabIndex = 1
        Me.txtNegativeSentimentWords.Text = "NegativeSentimentWords"
        Me.tttToolTip.SetToolTip(Me.txtNegativeSentimentWords, "Negative Sentiment Words")
        '
        'txtPositiveSentimentWords
        '
        Me.txtPositiveSentimentWords.Location = New System.Drawing.Point(8, 8)
        Me.txtPositiveSentimentWords.Multiline = True
        Me.txtPositiveSentimentWords.Name = "txtPositiveSentimentWords"
        Me.txtPositiveSentimentWords.Size = New System.Drawing.Size(176, 360)
        Me.txtPositiveSentimentWords.TabIndex = 0
        Me.txtPositiveSentimentWords.Text = "PositiveSentimentWords"
        Me.tttToolTip.SetToolTip(Me.txtPositiveSentimentWords, "Positive Sentiment Words")
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(304, 48)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(248, 16)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "Main version now in MySpace -specific program"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Label16.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Brown
        Me.Label16.Location = New System.Drawing.Point(504, 56)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(232, 232)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Profile parsing now in MySpace Auto program"
        '
        'frmMySpaceProfileParsing
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(831, 662)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.tclMySpace)
        Me.Controls.Add(Me.cmdRandomSelectionFromColumns)
        Me.Controls.Add(Me.cmdMatchCommentsAndCommenters)
        Me.Controls.Add(Me.cmdListAllUniqueCommenterURLs)
        Me.Controls.Add(Me.chkExtractComments)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtFileNameAndPath)
        Me.Controls.Add(Me.cmdProcessAllMySpaceFilesInSubdirectories)
        Me.Controls.Add(Me.cmdTestMyspace)
        Me.Controls.Add(Me.txtRootSaveFolder)
        Me.Controls.Add(Me.txtRoot)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmMySpaceProfileParsing"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "MySpace Profile Parsing"
        Me.tclMySpace.ResumeLayout(False)
        Me.tabSpam.ResumeLayout(False)
        Me.tabVocab.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.tabQuickVocab.ResumeLayout(False)
        Me.tabSentiment.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
