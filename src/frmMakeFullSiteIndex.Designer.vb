Partial Class frmMakeFullSiteIndex
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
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
        MdiParent = mdiMainForm.DefInstance
        mdiMainForm.DefInstance.Show()
        Me.Show()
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
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents txtMaxNumberThatQualifiesAsLowFrequency As System.Windows.Forms.TextBox
    Public WithEvents chkIgnorePagesWithThisPercentageOfLowFrequencyWords As System.Windows.Forms.TextBox
    Public WithEvents chkIgnorePagesWithManyLowFrequencyWords As System.Windows.Forms.CheckBox
    Public WithEvents txtDomainID As System.Windows.Forms.TextBox
    Public WithEvents txtBannedListFileName As System.Windows.Forms.TextBox
    Public WithEvents txtMaxTotalWordsInOneSite As System.Windows.Forms.TextBox
    Public WithEvents chkReportWordFrequencyStatisticsForPages As System.Windows.Forms.CheckBox
    Public WithEvents chkIgnoreEscapedWords As System.Windows.Forms.CheckBox
    Public WithEvents chkIgnoreWordsContainingNumbers As System.Windows.Forms.CheckBox
    Public WithEvents chkBasicStemmingNoPlurals As System.Windows.Forms.CheckBox
    Public WithEvents chkUseStopwords As System.Windows.Forms.CheckBox
    Public WithEvents chkNoTripleLetters As System.Windows.Forms.CheckBox
    Public WithEvents chkPorterWordStemming As System.Windows.Forms.CheckBox
    Public WithEvents chkRunInDebugMode As System.Windows.Forms.CheckBox
    Public WithEvents cmdMakeDomainModelOnly As System.Windows.Forms.Button
    Public WithEvents lstProgress As System.Windows.Forms.ListBox
    Public WithEvents cmdMakeIndex As System.Windows.Forms.Button
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Line2 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ofdOpenFile As System.Windows.Forms.OpenFileDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtBannedListFileName = New System.Windows.Forms.TextBox()
        Me.chkReportWordFrequencyStatisticsForPages = New System.Windows.Forms.CheckBox()
        Me.chkIgnoreEscapedWords = New System.Windows.Forms.CheckBox()
        Me.chkPorterWordStemming = New System.Windows.Forms.CheckBox()
        Me.txtMaxNumberThatQualifiesAsLowFrequency = New System.Windows.Forms.TextBox()
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords = New System.Windows.Forms.TextBox()
        Me.chkIgnorePagesWithManyLowFrequencyWords = New System.Windows.Forms.CheckBox()
        Me.txtDomainID = New System.Windows.Forms.TextBox()
        Me.txtMaxTotalWordsInOneSite = New System.Windows.Forms.TextBox()
        Me.chkIgnoreWordsContainingNumbers = New System.Windows.Forms.CheckBox()
        Me.chkBasicStemmingNoPlurals = New System.Windows.Forms.CheckBox()
        Me.chkUseStopwords = New System.Windows.Forms.CheckBox()
        Me.chkNoTripleLetters = New System.Windows.Forms.CheckBox()
        Me.chkRunInDebugMode = New System.Windows.Forms.CheckBox()
        Me.cmdMakeDomainModelOnly = New System.Windows.Forms.Button()
        Me.lstProgress = New System.Windows.Forms.ListBox()
        Me.cmdMakeIndex = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Line2 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ofdOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'txtBannedListFileName
        '
        Me.txtBannedListFileName.AcceptsReturn = True
        Me.txtBannedListFileName.AutoSize = False
        Me.txtBannedListFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtBannedListFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBannedListFileName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBannedListFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBannedListFileName.Location = New System.Drawing.Point(8, 16)
        Me.txtBannedListFileName.MaxLength = 0
        Me.txtBannedListFileName.Name = "txtBannedListFileName"
        Me.txtBannedListFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBannedListFileName.Size = New System.Drawing.Size(313, 19)
        Me.txtBannedListFileName.TabIndex = 14
        Me.txtBannedListFileName.Text = "[banned list here]"
        Me.ToolTip1.SetToolTip(Me.txtBannedListFileName, "Benned list of partial URLs that should not be found in any pages crawled. Used t" &
        "o construct index1.txt")
        '
        'chkReportWordFrequencyStatisticsForPages
        '
        Me.chkReportWordFrequencyStatisticsForPages.BackColor = System.Drawing.SystemColors.Control
        Me.chkReportWordFrequencyStatisticsForPages.Checked = True
        Me.chkReportWordFrequencyStatisticsForPages.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReportWordFrequencyStatisticsForPages.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReportWordFrequencyStatisticsForPages.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReportWordFrequencyStatisticsForPages.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReportWordFrequencyStatisticsForPages.Location = New System.Drawing.Point(152, 200)
        Me.chkReportWordFrequencyStatisticsForPages.Name = "chkReportWordFrequencyStatisticsForPages"
        Me.chkReportWordFrequencyStatisticsForPages.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReportWordFrequencyStatisticsForPages.Size = New System.Drawing.Size(153, 25)
        Me.chkReportWordFrequencyStatisticsForPages.TabIndex = 11
        Me.chkReportWordFrequencyStatisticsForPages.Text = "Report word frequency statistics for pages"
        Me.ToolTip1.SetToolTip(Me.chkReportWordFrequencyStatisticsForPages, "Total word counts for each page to TotalWordCountsForPages.txt in the system fold" &
        "er")
        '
        'chkIgnoreEscapedWords
        '
        Me.chkIgnoreEscapedWords.BackColor = System.Drawing.SystemColors.Control
        Me.chkIgnoreEscapedWords.Checked = True
        Me.chkIgnoreEscapedWords.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgnoreEscapedWords.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoreEscapedWords.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoreEscapedWords.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnoreEscapedWords.Location = New System.Drawing.Point(16, 184)
        Me.chkIgnoreEscapedWords.Name = "chkIgnoreEscapedWords"
        Me.chkIgnoreEscapedWords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoreEscapedWords.Size = New System.Drawing.Size(137, 17)
        Me.chkIgnoreEscapedWords.TabIndex = 10
        Me.chkIgnoreEscapedWords.Text = "Ignore Escaped Words"
        Me.ToolTip1.SetToolTip(Me.chkIgnoreEscapedWords, "Ignore words containg the characters &, # and ; (not at end for ;) since these cou" &
        "ld be HTML escaped characters.")
        '
        'chkPorterWordStemming
        '
        Me.chkPorterWordStemming.BackColor = System.Drawing.SystemColors.Control
        Me.chkPorterWordStemming.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPorterWordStemming.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPorterWordStemming.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPorterWordStemming.Location = New System.Drawing.Point(144, 112)
        Me.chkPorterWordStemming.Name = "chkPorterWordStemming"
        Me.chkPorterWordStemming.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPorterWordStemming.Size = New System.Drawing.Size(129, 25)
        Me.chkPorterWordStemming.TabIndex = 5
        Me.chkPorterWordStemming.Text = "Porter Word Stemming"
        Me.ToolTip1.SetToolTip(Me.chkPorterWordStemming, "Stem all words using Porter then merge identical words and flag the rest as banne" &
        "d")
        '
        'txtMaxNumberThatQualifiesAsLowFrequency
        '
        Me.txtMaxNumberThatQualifiesAsLowFrequency.AcceptsReturn = True
        Me.txtMaxNumberThatQualifiesAsLowFrequency.AutoSize = False
        Me.txtMaxNumberThatQualifiesAsLowFrequency.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxNumberThatQualifiesAsLowFrequency.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxNumberThatQualifiesAsLowFrequency.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxNumberThatQualifiesAsLowFrequency.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxNumberThatQualifiesAsLowFrequency.Location = New System.Drawing.Point(488, 240)
        Me.txtMaxNumberThatQualifiesAsLowFrequency.MaxLength = 0
        Me.txtMaxNumberThatQualifiesAsLowFrequency.Name = "txtMaxNumberThatQualifiesAsLowFrequency"
        Me.txtMaxNumberThatQualifiesAsLowFrequency.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxNumberThatQualifiesAsLowFrequency.Size = New System.Drawing.Size(33, 19)
        Me.txtMaxNumberThatQualifiesAsLowFrequency.TabIndex = 22
        Me.txtMaxNumberThatQualifiesAsLowFrequency.Text = "4"
        Me.txtMaxNumberThatQualifiesAsLowFrequency.Visible = False
        '
        'chkIgnorePagesWithThisPercentageOfLowFrequencyWords
        '
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.AcceptsReturn = True
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.AutoSize = False
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.BackColor = System.Drawing.SystemColors.Window
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.Location = New System.Drawing.Point(488, 296)
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.MaxLength = 0
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.Name = "chkIgnorePagesWithThisPercentageOfLowFrequencyWords"
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.Size = New System.Drawing.Size(33, 19)
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.TabIndex = 20
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.Text = "33"
        Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords.Visible = False
        '
        'chkIgnorePagesWithManyLowFrequencyWords
        '
        Me.chkIgnorePagesWithManyLowFrequencyWords.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkIgnorePagesWithManyLowFrequencyWords.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnorePagesWithManyLowFrequencyWords.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnorePagesWithManyLowFrequencyWords.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnorePagesWithManyLowFrequencyWords.Location = New System.Drawing.Point(376, 320)
        Me.chkIgnorePagesWithManyLowFrequencyWords.Name = "chkIgnorePagesWithManyLowFrequencyWords"
        Me.chkIgnorePagesWithManyLowFrequencyWords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnorePagesWithManyLowFrequencyWords.Size = New System.Drawing.Size(264, 17)
        Me.chkIgnorePagesWithManyLowFrequencyWords.TabIndex = 18
        Me.chkIgnorePagesWithManyLowFrequencyWords.Text = "Ignore pages with many low frequency words"
        Me.chkIgnorePagesWithManyLowFrequencyWords.Visible = False
        '
        'txtDomainID
        '
        Me.txtDomainID.AcceptsReturn = True
        Me.txtDomainID.AutoSize = False
        Me.txtDomainID.BackColor = System.Drawing.SystemColors.Window
        Me.txtDomainID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDomainID.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDomainID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDomainID.Location = New System.Drawing.Point(536, 368)
        Me.txtDomainID.MaxLength = 0
        Me.txtDomainID.Name = "txtDomainID"
        Me.txtDomainID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDomainID.Size = New System.Drawing.Size(25, 19)
        Me.txtDomainID.TabIndex = 15
        Me.txtDomainID.Text = "0"
        '
        'txtMaxTotalWordsInOneSite
        '
        Me.txtMaxTotalWordsInOneSite.AcceptsReturn = True
        Me.txtMaxTotalWordsInOneSite.AutoSize = False
        Me.txtMaxTotalWordsInOneSite.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxTotalWordsInOneSite.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxTotalWordsInOneSite.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxTotalWordsInOneSite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxTotalWordsInOneSite.Location = New System.Drawing.Point(192, 80)
        Me.txtMaxTotalWordsInOneSite.MaxLength = 0
        Me.txtMaxTotalWordsInOneSite.Name = "txtMaxTotalWordsInOneSite"
        Me.txtMaxTotalWordsInOneSite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxTotalWordsInOneSite.Size = New System.Drawing.Size(72, 19)
        Me.txtMaxTotalWordsInOneSite.TabIndex = 12
        Me.txtMaxTotalWordsInOneSite.Text = "640000"
        '
        'chkIgnoreWordsContainingNumbers
        '
        Me.chkIgnoreWordsContainingNumbers.BackColor = System.Drawing.SystemColors.Control
        Me.chkIgnoreWordsContainingNumbers.Checked = True
        Me.chkIgnoreWordsContainingNumbers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgnoreWordsContainingNumbers.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoreWordsContainingNumbers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoreWordsContainingNumbers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnoreWordsContainingNumbers.Location = New System.Drawing.Point(16, 168)
        Me.chkIgnoreWordsContainingNumbers.Name = "chkIgnoreWordsContainingNumbers"
        Me.chkIgnoreWordsContainingNumbers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoreWordsContainingNumbers.Size = New System.Drawing.Size(193, 13)
        Me.chkIgnoreWordsContainingNumbers.TabIndex = 9
        Me.chkIgnoreWordsContainingNumbers.Text = "Ignore Words Containing Numbers"
        '
        'chkBasicStemmingNoPlurals
        '
        Me.chkBasicStemmingNoPlurals.BackColor = System.Drawing.SystemColors.Control
        Me.chkBasicStemmingNoPlurals.Checked = True
        Me.chkBasicStemmingNoPlurals.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBasicStemmingNoPlurals.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBasicStemmingNoPlurals.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBasicStemmingNoPlurals.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBasicStemmingNoPlurals.Location = New System.Drawing.Point(144, 136)
        Me.chkBasicStemmingNoPlurals.Name = "chkBasicStemmingNoPlurals"
        Me.chkBasicStemmingNoPlurals.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBasicStemmingNoPlurals.Size = New System.Drawing.Size(153, 17)
        Me.chkBasicStemmingNoPlurals.TabIndex = 8
        Me.chkBasicStemmingNoPlurals.Text = "Basic Stemming No Plurals"
        '
        'chkUseStopwords
        '
        Me.chkUseStopwords.BackColor = System.Drawing.SystemColors.Control
        Me.chkUseStopwords.Checked = True
        Me.chkUseStopwords.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseStopwords.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUseStopwords.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseStopwords.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseStopwords.Location = New System.Drawing.Point(16, 136)
        Me.chkUseStopwords.Name = "chkUseStopwords"
        Me.chkUseStopwords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseStopwords.Size = New System.Drawing.Size(113, 17)
        Me.chkUseStopwords.TabIndex = 7
        Me.chkUseStopwords.Text = "Use Stopword Files"
        '
        'chkNoTripleLetters
        '
        Me.chkNoTripleLetters.BackColor = System.Drawing.SystemColors.Control
        Me.chkNoTripleLetters.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNoTripleLetters.Enabled = False
        Me.chkNoTripleLetters.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNoTripleLetters.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNoTripleLetters.Location = New System.Drawing.Point(16, 112)
        Me.chkNoTripleLetters.Name = "chkNoTripleLetters"
        Me.chkNoTripleLetters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoTripleLetters.Size = New System.Drawing.Size(105, 25)
        Me.chkNoTripleLetters.TabIndex = 6
        Me.chkNoTripleLetters.Text = "No Triple Letters"
        '
        'chkRunInDebugMode
        '
        Me.chkRunInDebugMode.BackColor = System.Drawing.SystemColors.Control
        Me.chkRunInDebugMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRunInDebugMode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRunInDebugMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRunInDebugMode.Location = New System.Drawing.Point(184, 560)
        Me.chkRunInDebugMode.Name = "chkRunInDebugMode"
        Me.chkRunInDebugMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRunInDebugMode.Size = New System.Drawing.Size(121, 16)
        Me.chkRunInDebugMode.TabIndex = 4
        Me.chkRunInDebugMode.Text = "Run In Debug Mode"
        '
        'cmdMakeDomainModelOnly
        '
        Me.cmdMakeDomainModelOnly.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMakeDomainModelOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMakeDomainModelOnly.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMakeDomainModelOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMakeDomainModelOnly.Location = New System.Drawing.Point(416, 432)
        Me.cmdMakeDomainModelOnly.Name = "cmdMakeDomainModelOnly"
        Me.cmdMakeDomainModelOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMakeDomainModelOnly.Size = New System.Drawing.Size(177, 33)
        Me.cmdMakeDomainModelOnly.TabIndex = 3
        Me.cmdMakeDomainModelOnly.Text = "2. Make Domain Model"
        '
        'lstProgress
        '
        Me.lstProgress.BackColor = System.Drawing.SystemColors.Window
        Me.lstProgress.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstProgress.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstProgress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstProgress.ItemHeight = 14
        Me.lstProgress.Location = New System.Drawing.Point(336, 16)
        Me.lstProgress.Name = "lstProgress"
        Me.lstProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstProgress.Size = New System.Drawing.Size(385, 172)
        Me.lstProgress.TabIndex = 2
        '
        'cmdMakeIndex
        '
        Me.cmdMakeIndex.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMakeIndex.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMakeIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMakeIndex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMakeIndex.Location = New System.Drawing.Point(80, 256)
        Me.cmdMakeIndex.Name = "cmdMakeIndex"
        Me.cmdMakeIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMakeIndex.Size = New System.Drawing.Size(137, 33)
        Me.cmdMakeIndex.TabIndex = 0
        Me.cmdMakeIndex.Text = "1. Make Index"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(360, 552)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(305, 33)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Note - this is superseded by the correlation page and is not used for correlation" &
    " matrices"
        Me.Label5.Visible = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(376, 240)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(97, 41)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Max number that qualifies as low frequency"
        Me.Label10.Visible = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(360, 296)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(120, 17)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Percentage of words:"
        Me.Label11.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(536, 240)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(65, 33)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "None coded yet"
        Me.Label7.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(360, 200)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(297, 17)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Options for creating the domain model"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(432, 368)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(97, 17)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Domain ID number"
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line2.Location = New System.Drawing.Point(328, 8)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(1, 584)
        Me.Line2.TabIndex = 25
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(48, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(136, 17)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Max total words in one site"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(0, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(329, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select the main directory containing all the site directories above left"
        '
        'frmMakeFullSiteIndex
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(721, 607)
        Me.Controls.Add(Me.txtMaxNumberThatQualifiesAsLowFrequency)
        Me.Controls.Add(Me.chkIgnorePagesWithThisPercentageOfLowFrequencyWords)
        Me.Controls.Add(Me.txtDomainID)
        Me.Controls.Add(Me.txtBannedListFileName)
        Me.Controls.Add(Me.txtMaxTotalWordsInOneSite)
        Me.Controls.Add(Me.chkReportWordFrequencyStatisticsForPages)
        Me.Controls.Add(Me.chkIgnoreEscapedWords)
        Me.Controls.Add(Me.chkIgnoreWordsContainingNumbers)
        Me.Controls.Add(Me.chkBasicStemmingNoPlurals)
        Me.Controls.Add(Me.chkUseStopwords)
        Me.Controls.Add(Me.chkIgnorePagesWithManyLowFrequencyWords)
        Me.Controls.Add(Me.chkNoTripleLetters)
        Me.Controls.Add(Me.chkPorterWordStemming)
        Me.Controls.Add(Me.chkRunInDebugMode)
        Me.Controls.Add(Me.cmdMakeDomainModelOnly)
        Me.Controls.Add(Me.lstProgress)
        Me.Controls.Add(Me.cmdMakeIndex)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Line2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmMakeFullSiteIndex"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "MakeFullSiteIndex"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
