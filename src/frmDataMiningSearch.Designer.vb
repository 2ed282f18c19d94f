Partial Class frmDataMiningSearch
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
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Public WithEvents cboCol5 As System.Windows.Forms.ComboBox
    Public WithEvents txtCol5 As System.Windows.Forms.TextBox
    Public WithEvents chkFile2HasHeaderRow As System.Windows.Forms.CheckBox
    Public WithEvents cmdMergeAnyTwoFiles As System.Windows.Forms.Button
    Public WithEvents txtCol1MinValue As System.Windows.Forms.TextBox
    Public WithEvents txtCol4 As System.Windows.Forms.TextBox
    Public WithEvents cboCol3 As System.Windows.Forms.ComboBox
    Public WithEvents txtCol3 As System.Windows.Forms.TextBox
    Public WithEvents cmdExtractMatchingData As System.Windows.Forms.Button
    Public WithEvents cboCol2 As System.Windows.Forms.ComboBox
    Public WithEvents txtCol2 As System.Windows.Forms.TextBox
    Public WithEvents txtCol1 As System.Windows.Forms.TextBox
    Public WithEvents cboCol4 As System.Windows.Forms.ComboBox
    Public WithEvents chkFile2HasHeadingLine As System.Windows.Forms.CheckBox
    Public WithEvents chkFile1HasHeadingLine As System.Windows.Forms.CheckBox
    Public WithEvents txtFile1Col As System.Windows.Forms.TextBox
    Public WithEvents txtFile2Col As System.Windows.Forms.TextBox
    Public WithEvents cmdMergeTwoFiles As System.Windows.Forms.Button
    Public WithEvents chkReIndexPages As System.Windows.Forms.CheckBox
    Public WithEvents chkPorterWordStemming As System.Windows.Forms.CheckBox
    Public WithEvents chkBasicStemmingNoPlurals As System.Windows.Forms.CheckBox
    Public WithEvents fraReIndex As System.Windows.Forms.GroupBox
    Public WithEvents cmdMakeWordFrequencyList As System.Windows.Forms.Button
    Public WithEvents txtWordsToFind As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents fraWords As System.Windows.Forms.GroupBox
    Public WithEvents txtMaxID As System.Windows.Forms.TextBox
    Public WithEvents txtMinID As System.Windows.Forms.TextBox
    Public WithEvents optCheckIDRange As System.Windows.Forms.RadioButton
    Public WithEvents optCheckPagesInFile As System.Windows.Forms.RadioButton
    Public WithEvents optAll As System.Windows.Forms.RadioButton
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents fraRange As System.Windows.Forms.GroupBox
    Public WithEvents txtSegmentEnd As System.Windows.Forms.TextBox
    Public WithEvents txtSegmentStart As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents fraSegment As System.Windows.Forms.GroupBox
    Public WithEvents chkOnlyCheckForWordsInGivenSegment As System.Windows.Forms.CheckBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Line3 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents _Label10_2 As System.Windows.Forms.Label
    Public WithEvents _Label10_1 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents _Label10_0 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Line2 As System.Windows.Forms.Label
    Public WithEvents _Label7_1 As System.Windows.Forms.Label
    Public WithEvents Line1 As System.Windows.Forms.Label
    Public WithEvents _Label7_0 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents lblMultipleSites As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ofdOpenFile As System.Windows.Forms.OpenFileDialog
    'Do not delete or move it.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtCol1MinValue = New System.Windows.Forms.TextBox
        Me.txtFile1Col = New System.Windows.Forms.TextBox
        Me.txtFile2Col = New System.Windows.Forms.TextBox
        Me.chkPorterWordStemming = New System.Windows.Forms.CheckBox
        Me.optCheckIDRange = New System.Windows.Forms.RadioButton
        Me.cboCol5 = New System.Windows.Forms.ComboBox
        Me.txtCol5 = New System.Windows.Forms.TextBox
        Me.chkFile2HasHeaderRow = New System.Windows.Forms.CheckBox
        Me.cmdMergeAnyTwoFiles = New System.Windows.Forms.Button
        Me.txtCol4 = New System.Windows.Forms.TextBox
        Me.cboCol3 = New System.Windows.Forms.ComboBox
        Me.txtCol3 = New System.Windows.Forms.TextBox
        Me.cmdExtractMatchingData = New System.Windows.Forms.Button
        Me.cboCol2 = New System.Windows.Forms.ComboBox
        Me.txtCol2 = New System.Windows.Forms.TextBox
        Me.txtCol1 = New System.Windows.Forms.TextBox
        Me.cboCol4 = New System.Windows.Forms.ComboBox
        Me.chkFile2HasHeadingLine = New System.Windows.Forms.CheckBox
        Me.chkFile1HasHeadingLine = New System.Windows.Forms.CheckBox
        Me.cmdMergeTwoFiles = New System.Windows.Forms.Button
        Me.chkReIndexPages = New System.Windows.Forms.CheckBox
        Me.fraReIndex = New System.Windows.Forms.GroupBox
        Me.chkBasicStemmingNoPlurals = New System.Windows.Forms.CheckBox
        Me.cmdMakeWordFrequencyList = New System.Windows.Forms.Button
        Me.fraWords = New System.Windows.Forms.GroupBox
        Me.txtWordsToFind = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.fraRange = New System.Windows.Forms.GroupBox
        Me.txtMaxID = New System.Windows.Forms.TextBox
        Me.txtMinID = New System.Windows.Forms.TextBox
        Me.optCheckPagesInFile = New System.Windows.Forms.RadioButton
        Me.optAll = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.fraSegment = New System.Windows.Forms.GroupBox
        Me.txtSegmentEnd = New System.Windows.Forms.TextBox
        Me.txtSegmentStart = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkOnlyCheckForWordsInGivenSegment = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Line3 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me._Label10_2 = New System.Windows.Forms.Label
        Me._Label10_1 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me._Label10_0 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Line2 = New System.Windows.Forms.Label
        Me._Label7_1 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me._Label7_0 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblMultipleSites = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ofdOpenFile = New System.Windows.Forms.OpenFileDialog
        Me.fraReIndex.SuspendLayout()
        Me.fraWords.SuspendLayout()
        Me.fraRange.SuspendLayout()
        Me.fraSegment.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCol1MinValue
        '
        Me.txtCol1MinValue.AcceptsReturn = True
        Me.txtCol1MinValue.AutoSize = False
        Me.txtCol1MinValue.BackColor = System.Drawing.SystemColors.Window
        Me.txtCol1MinValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCol1MinValue.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCol1MinValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCol1MinValue.Location = New System.Drawing.Point(600, 600)
        Me.txtCol1MinValue.MaxLength = 0
        Me.txtCol1MinValue.Name = "txtCol1MinValue"
        Me.txtCol1MinValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCol1MinValue.Size = New System.Drawing.Size(25, 19)
        Me.txtCol1MinValue.TabIndex = 46
        Me.txtCol1MinValue.Text = "1"
        Me.ToolTip1.SetToolTip(Me.txtCol1MinValue, "E.g. count of friends")
        '
        'txtFile1Col
        '
        Me.txtFile1Col.AcceptsReturn = True
        Me.txtFile1Col.AutoSize = False
        Me.txtFile1Col.BackColor = System.Drawing.SystemColors.Window
        Me.txtFile1Col.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFile1Col.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFile1Col.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFile1Col.Location = New System.Drawing.Point(64, 608)
        Me.txtFile1Col.MaxLength = 0
        Me.txtFile1Col.Name = "txtFile1Col"
        Me.txtFile1Col.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFile1Col.Size = New System.Drawing.Size(41, 19)
        Me.txtFile1Col.TabIndex = 25
        Me.txtFile1Col.Text = "2"
        Me.ToolTip1.SetToolTip(Me.txtFile1Col, "e.g., vocab data, URL col = 2")
        '
        'txtFile2Col
        '
        Me.txtFile2Col.AcceptsReturn = True
        Me.txtFile2Col.AutoSize = False
        Me.txtFile2Col.BackColor = System.Drawing.SystemColors.Window
        Me.txtFile2Col.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFile2Col.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFile2Col.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFile2Col.Location = New System.Drawing.Point(216, 606)
        Me.txtFile2Col.MaxLength = 0
        Me.txtFile2Col.Name = "txtFile2Col"
        Me.txtFile2Col.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFile2Col.Size = New System.Drawing.Size(41, 19)
        Me.txtFile2Col.TabIndex = 24
        Me.txtFile2Col.Text = "18"
        Me.ToolTip1.SetToolTip(Me.txtFile2Col, "E.g, myspace profile demographics, col=18")
        '
        'chkPorterWordStemming
        '
        Me.chkPorterWordStemming.BackColor = System.Drawing.SystemColors.Control
        Me.chkPorterWordStemming.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPorterWordStemming.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPorterWordStemming.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPorterWordStemming.Location = New System.Drawing.Point(16, 16)
        Me.chkPorterWordStemming.Name = "chkPorterWordStemming"
        Me.chkPorterWordStemming.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPorterWordStemming.Size = New System.Drawing.Size(305, 25)
        Me.chkPorterWordStemming.TabIndex = 20
        Me.chkPorterWordStemming.Text = "Porter Word Stemming  (word list will also be stemmed)"
        Me.ToolTip1.SetToolTip(Me.chkPorterWordStemming, "Stem all words using Porter then merge identical words and flag the rest as banne" & _
                "d")
        '
        'optCheckIDRange
        '
        Me.optCheckIDRange.BackColor = System.Drawing.SystemColors.Control
        Me.optCheckIDRange.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCheckIDRange.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCheckIDRange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCheckIDRange.Location = New System.Drawing.Point(24, 72)
        Me.optCheckIDRange.Name = "optCheckIDRange"
        Me.optCheckIDRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCheckIDRange.Size = New System.Drawing.Size(289, 25)
        Me.optCheckIDRange.TabIndex = 10
        Me.optCheckIDRange.TabStop = True
        Me.optCheckIDRange.Text = "Check URL IDs in the range below (not offset)"
        Me.ToolTip1.SetToolTip(Me.optCheckIDRange, "not offset = counting from 0")
        '
        'cboCol5
        '
        Me.cboCol5.BackColor = System.Drawing.SystemColors.Window
        Me.cboCol5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCol5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCol5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCol5.Location = New System.Drawing.Point(736, 624)
        Me.cboCol5.Name = "cboCol5"
        Me.cboCol5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboCol5.Size = New System.Drawing.Size(177, 22)
        Me.cboCol5.TabIndex = 51
        Me.cboCol5.Text = "Normal"
        '
        'txtCol5
        '
        Me.txtCol5.AcceptsReturn = True
        Me.txtCol5.AutoSize = False
        Me.txtCol5.BackColor = System.Drawing.SystemColors.Window
        Me.txtCol5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCol5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCol5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCol5.Location = New System.Drawing.Point(680, 624)
        Me.txtCol5.MaxLength = 0
        Me.txtCol5.Name = "txtCol5"
        Me.txtCol5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCol5.Size = New System.Drawing.Size(33, 19)
        Me.txtCol5.TabIndex = 50
        Me.txtCol5.Text = "3"
        '
        'chkFile2HasHeaderRow
        '
        Me.chkFile2HasHeaderRow.BackColor = System.Drawing.SystemColors.Control
        Me.chkFile2HasHeaderRow.Checked = True
        Me.chkFile2HasHeaderRow.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFile2HasHeaderRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFile2HasHeaderRow.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFile2HasHeaderRow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFile2HasHeaderRow.Location = New System.Drawing.Point(312, 568)
        Me.chkFile2HasHeaderRow.Name = "chkFile2HasHeaderRow"
        Me.chkFile2HasHeaderRow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFile2HasHeaderRow.Size = New System.Drawing.Size(81, 33)
        Me.chkFile2HasHeaderRow.TabIndex = 48
        Me.chkFile2HasHeaderRow.Text = "File 2 Has Header Row"
        '
        'cmdMergeAnyTwoFiles
        '
        Me.cmdMergeAnyTwoFiles.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMergeAnyTwoFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMergeAnyTwoFiles.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMergeAnyTwoFiles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMergeAnyTwoFiles.Location = New System.Drawing.Point(328, 616)
        Me.cmdMergeAnyTwoFiles.Name = "cmdMergeAnyTwoFiles"
        Me.cmdMergeAnyTwoFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMergeAnyTwoFiles.Size = New System.Drawing.Size(81, 65)
        Me.cmdMergeAnyTwoFiles.TabIndex = 47
        Me.cmdMergeAnyTwoFiles.Text = "Merge Any Two Files"
        '
        'txtCol4
        '
        Me.txtCol4.AcceptsReturn = True
        Me.txtCol4.AutoSize = False
        Me.txtCol4.BackColor = System.Drawing.SystemColors.Window
        Me.txtCol4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCol4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCol4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCol4.Location = New System.Drawing.Point(680, 600)
        Me.txtCol4.MaxLength = 0
        Me.txtCol4.Name = "txtCol4"
        Me.txtCol4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCol4.Size = New System.Drawing.Size(33, 19)
        Me.txtCol4.TabIndex = 42
        Me.txtCol4.Text = "17"
        '
        'cboCol3
        '
        Me.cboCol3.BackColor = System.Drawing.SystemColors.Window
        Me.cboCol3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCol3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCol3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCol3.Location = New System.Drawing.Point(496, 648)
        Me.cboCol3.Name = "cboCol3"
        Me.cboCol3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboCol3.Size = New System.Drawing.Size(177, 22)
        Me.cboCol3.TabIndex = 41
        Me.cboCol3.Text = "United Kingdom"
        '
        'txtCol3
        '
        Me.txtCol3.AcceptsReturn = True
        Me.txtCol3.AutoSize = False
        Me.txtCol3.BackColor = System.Drawing.SystemColors.Window
        Me.txtCol3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCol3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCol3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCol3.Location = New System.Drawing.Point(440, 648)
        Me.txtCol3.MaxLength = 0
        Me.txtCol3.Name = "txtCol3"
        Me.txtCol3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCol3.Size = New System.Drawing.Size(33, 19)
        Me.txtCol3.TabIndex = 40
        Me.txtCol3.Text = "7"
        '
        'cmdExtractMatchingData
        '
        Me.cmdExtractMatchingData.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExtractMatchingData.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExtractMatchingData.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExtractMatchingData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExtractMatchingData.Location = New System.Drawing.Point(832, 648)
        Me.cmdExtractMatchingData.Name = "cmdExtractMatchingData"
        Me.cmdExtractMatchingData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExtractMatchingData.Size = New System.Drawing.Size(137, 33)
        Me.cmdExtractMatchingData.TabIndex = 39
        Me.cmdExtractMatchingData.Text = "Extract Matching Data"
        '
        'cboCol2
        '
        Me.cboCol2.BackColor = System.Drawing.SystemColors.Window
        Me.cboCol2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCol2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCol2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCol2.Location = New System.Drawing.Point(496, 624)
        Me.cboCol2.Name = "cboCol2"
        Me.cboCol2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboCol2.Size = New System.Drawing.Size(177, 22)
        Me.cboCol2.TabIndex = 38
        Me.cboCol2.Text = "Public"
        '
        'txtCol2
        '
        Me.txtCol2.AcceptsReturn = True
        Me.txtCol2.AutoSize = False
        Me.txtCol2.BackColor = System.Drawing.SystemColors.Window
        Me.txtCol2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCol2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCol2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCol2.Location = New System.Drawing.Point(440, 624)
        Me.txtCol2.MaxLength = 0
        Me.txtCol2.Name = "txtCol2"
        Me.txtCol2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCol2.Size = New System.Drawing.Size(33, 19)
        Me.txtCol2.TabIndex = 37
        Me.txtCol2.Text = "5"
        '
        'txtCol1
        '
        Me.txtCol1.AcceptsReturn = True
        Me.txtCol1.AutoSize = False
        Me.txtCol1.BackColor = System.Drawing.SystemColors.Window
        Me.txtCol1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCol1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCol1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCol1.Location = New System.Drawing.Point(440, 600)
        Me.txtCol1.MaxLength = 0
        Me.txtCol1.Name = "txtCol1"
        Me.txtCol1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCol1.Size = New System.Drawing.Size(33, 19)
        Me.txtCol1.TabIndex = 36
        Me.txtCol1.Text = "1"
        '
        'cboCol4
        '
        Me.cboCol4.BackColor = System.Drawing.SystemColors.Window
        Me.cboCol4.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCol4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCol4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCol4.Location = New System.Drawing.Point(736, 600)
        Me.cboCol4.Name = "cboCol4"
        Me.cboCol4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboCol4.Size = New System.Drawing.Size(177, 22)
        Me.cboCol4.TabIndex = 33
        Me.cboCol4.Text = "Not Error"
        '
        'chkFile2HasHeadingLine
        '
        Me.chkFile2HasHeadingLine.BackColor = System.Drawing.SystemColors.Control
        Me.chkFile2HasHeadingLine.Checked = True
        Me.chkFile2HasHeadingLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFile2HasHeadingLine.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFile2HasHeadingLine.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFile2HasHeadingLine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFile2HasHeadingLine.Location = New System.Drawing.Point(160, 632)
        Me.chkFile2HasHeadingLine.Name = "chkFile2HasHeadingLine"
        Me.chkFile2HasHeadingLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFile2HasHeadingLine.Size = New System.Drawing.Size(137, 17)
        Me.chkFile2HasHeadingLine.TabIndex = 30
        Me.chkFile2HasHeadingLine.Text = "File 2 Has Heading Line"
        '
        'chkFile1HasHeadingLine
        '
        Me.chkFile1HasHeadingLine.BackColor = System.Drawing.SystemColors.Control
        Me.chkFile1HasHeadingLine.Checked = True
        Me.chkFile1HasHeadingLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFile1HasHeadingLine.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFile1HasHeadingLine.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFile1HasHeadingLine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFile1HasHeadingLine.Location = New System.Drawing.Point(8, 632)
        Me.chkFile1HasHeadingLine.Name = "chkFile1HasHeadingLine"
        Me.chkFile1HasHeadingLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFile1HasHeadingLine.Size = New System.Drawing.Size(137, 17)
        Me.chkFile1HasHeadingLine.TabIndex = 29
        Me.chkFile1HasHeadingLine.Text = "File 1 Has Heading Line"
        '
        'cmdMergeTwoFiles
        '
        Me.cmdMergeTwoFiles.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMergeTwoFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMergeTwoFiles.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMergeTwoFiles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMergeTwoFiles.Location = New System.Drawing.Point(32, 656)
        Me.cmdMergeTwoFiles.Name = "cmdMergeTwoFiles"
        Me.cmdMergeTwoFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMergeTwoFiles.Size = New System.Drawing.Size(217, 33)
        Me.cmdMergeTwoFiles.TabIndex = 23
        Me.cmdMergeTwoFiles.Text = "Merge Two Files With Common Column"
        '
        'chkReIndexPages
        '
        Me.chkReIndexPages.BackColor = System.Drawing.SystemColors.Control
        Me.chkReIndexPages.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReIndexPages.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReIndexPages.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReIndexPages.Location = New System.Drawing.Point(416, 80)
        Me.chkReIndexPages.Name = "chkReIndexPages"
        Me.chkReIndexPages.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReIndexPages.Size = New System.Drawing.Size(313, 25)
        Me.chkReIndexPages.TabIndex = 21
        Me.chkReIndexPages.Text = "Re-Index Pages - Do this if: a) checking in page segments or b) using different i" & _
            "ndexing options (below)"
        '
        'fraReIndex
        '
        Me.fraReIndex.BackColor = System.Drawing.SystemColors.Control
        Me.fraReIndex.Controls.Add(Me.chkPorterWordStemming)
        Me.fraReIndex.Controls.Add(Me.chkBasicStemmingNoPlurals)
        Me.fraReIndex.Enabled = False
        Me.fraReIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraReIndex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraReIndex.Location = New System.Drawing.Point(416, 104)
        Me.fraReIndex.Name = "fraReIndex"
        Me.fraReIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraReIndex.Size = New System.Drawing.Size(329, 65)
        Me.fraReIndex.TabIndex = 18
        Me.fraReIndex.TabStop = False
        '
        'chkBasicStemmingNoPlurals
        '
        Me.chkBasicStemmingNoPlurals.BackColor = System.Drawing.SystemColors.Control
        Me.chkBasicStemmingNoPlurals.Checked = True
        Me.chkBasicStemmingNoPlurals.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBasicStemmingNoPlurals.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBasicStemmingNoPlurals.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBasicStemmingNoPlurals.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBasicStemmingNoPlurals.Location = New System.Drawing.Point(16, 40)
        Me.chkBasicStemmingNoPlurals.Name = "chkBasicStemmingNoPlurals"
        Me.chkBasicStemmingNoPlurals.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBasicStemmingNoPlurals.Size = New System.Drawing.Size(305, 17)
        Me.chkBasicStemmingNoPlurals.TabIndex = 19
        Me.chkBasicStemmingNoPlurals.Text = "Basic Stemming No Plurals"
        '
        'cmdMakeWordFrequencyList
        '
        Me.cmdMakeWordFrequencyList.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMakeWordFrequencyList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMakeWordFrequencyList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMakeWordFrequencyList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMakeWordFrequencyList.Location = New System.Drawing.Point(760, 488)
        Me.cmdMakeWordFrequencyList.Name = "cmdMakeWordFrequencyList"
        Me.cmdMakeWordFrequencyList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMakeWordFrequencyList.Size = New System.Drawing.Size(185, 57)
        Me.cmdMakeWordFrequencyList.TabIndex = 17
        Me.cmdMakeWordFrequencyList.Text = "Make Word Frequency List"
        '
        'fraWords
        '
        Me.fraWords.BackColor = System.Drawing.SystemColors.Control
        Me.fraWords.Controls.Add(Me.txtWordsToFind)
        Me.fraWords.Controls.Add(Me.Label5)
        Me.fraWords.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraWords.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraWords.Location = New System.Drawing.Point(416, 352)
        Me.fraWords.Name = "fraWords"
        Me.fraWords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraWords.Size = New System.Drawing.Size(329, 193)
        Me.fraWords.TabIndex = 14
        Me.fraWords.TabStop = False
        '
        'txtWordsToFind
        '
        Me.txtWordsToFind.AcceptsReturn = True
        Me.txtWordsToFind.AutoSize = False
        Me.txtWordsToFind.BackColor = System.Drawing.SystemColors.Window
        Me.txtWordsToFind.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWordsToFind.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWordsToFind.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWordsToFind.Location = New System.Drawing.Point(16, 32)
        Me.txtWordsToFind.MaxLength = 0
        Me.txtWordsToFind.Multiline = True
        Me.txtWordsToFind.Name = "txtWordsToFind"
        Me.txtWordsToFind.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWordsToFind.Size = New System.Drawing.Size(297, 153)
        Me.txtWordsToFind.TabIndex = 16
        Me.txtWordsToFind.Text = ""
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(305, 25)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Check for the words in the list below (space separated)"
        '
        'fraRange
        '
        Me.fraRange.BackColor = System.Drawing.SystemColors.Control
        Me.fraRange.Controls.Add(Me.txtMaxID)
        Me.fraRange.Controls.Add(Me.txtMinID)
        Me.fraRange.Controls.Add(Me.optCheckIDRange)
        Me.fraRange.Controls.Add(Me.optCheckPagesInFile)
        Me.fraRange.Controls.Add(Me.optAll)
        Me.fraRange.Controls.Add(Me.Label4)
        Me.fraRange.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraRange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraRange.Location = New System.Drawing.Point(416, 184)
        Me.fraRange.Name = "fraRange"
        Me.fraRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraRange.Size = New System.Drawing.Size(329, 153)
        Me.fraRange.TabIndex = 7
        Me.fraRange.TabStop = False
        '
        'txtMaxID
        '
        Me.txtMaxID.AcceptsReturn = True
        Me.txtMaxID.AutoSize = False
        Me.txtMaxID.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxID.Enabled = False
        Me.txtMaxID.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxID.Location = New System.Drawing.Point(144, 104)
        Me.txtMaxID.MaxLength = 0
        Me.txtMaxID.Name = "txtMaxID"
        Me.txtMaxID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxID.Size = New System.Drawing.Size(81, 25)
        Me.txtMaxID.TabIndex = 13
        Me.txtMaxID.Text = "1"
        '
        'txtMinID
        '
        Me.txtMinID.AcceptsReturn = True
        Me.txtMinID.AutoSize = False
        Me.txtMinID.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinID.Enabled = False
        Me.txtMinID.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinID.Location = New System.Drawing.Point(40, 104)
        Me.txtMinID.MaxLength = 0
        Me.txtMinID.Name = "txtMinID"
        Me.txtMinID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMinID.Size = New System.Drawing.Size(81, 25)
        Me.txtMinID.TabIndex = 11
        Me.txtMinID.Text = "0"
        '
        'optCheckPagesInFile
        '
        Me.optCheckPagesInFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optCheckPagesInFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCheckPagesInFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCheckPagesInFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCheckPagesInFile.Location = New System.Drawing.Point(24, 40)
        Me.optCheckPagesInFile.Name = "optCheckPagesInFile"
        Me.optCheckPagesInFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCheckPagesInFile.Size = New System.Drawing.Size(257, 25)
        Me.optCheckPagesInFile.TabIndex = 9
        Me.optCheckPagesInFile.TabStop = True
        Me.optCheckPagesInFile.Text = "Check only pages in a file of URLs or IDs"
        '
        'optAll
        '
        Me.optAll.BackColor = System.Drawing.SystemColors.Control
        Me.optAll.Checked = True
        Me.optAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAll.Location = New System.Drawing.Point(24, 8)
        Me.optAll.Name = "optAll"
        Me.optAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAll.Size = New System.Drawing.Size(257, 25)
        Me.optAll.TabIndex = 8
        Me.optAll.TabStop = True
        Me.optAll.Text = "Check all pages"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(128, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(9, 25)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "_"
        '
        'fraSegment
        '
        Me.fraSegment.BackColor = System.Drawing.SystemColors.Control
        Me.fraSegment.Controls.Add(Me.txtSegmentEnd)
        Me.fraSegment.Controls.Add(Me.txtSegmentStart)
        Me.fraSegment.Controls.Add(Me.Label3)
        Me.fraSegment.Controls.Add(Me.Label2)
        Me.fraSegment.Enabled = False
        Me.fraSegment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraSegment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSegment.Location = New System.Drawing.Point(16, 72)
        Me.fraSegment.Name = "fraSegment"
        Me.fraSegment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSegment.Size = New System.Drawing.Size(385, 473)
        Me.fraSegment.TabIndex = 2
        Me.fraSegment.TabStop = False
        '
        'txtSegmentEnd
        '
        Me.txtSegmentEnd.AcceptsReturn = True
        Me.txtSegmentEnd.AutoSize = False
        Me.txtSegmentEnd.BackColor = System.Drawing.SystemColors.Window
        Me.txtSegmentEnd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSegmentEnd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSegmentEnd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSegmentEnd.Location = New System.Drawing.Point(24, 264)
        Me.txtSegmentEnd.MaxLength = 0
        Me.txtSegmentEnd.Multiline = True
        Me.txtSegmentEnd.Name = "txtSegmentEnd"
        Me.txtSegmentEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSegmentEnd.Size = New System.Drawing.Size(345, 193)
        Me.txtSegmentEnd.TabIndex = 4
        Me.txtSegmentEnd.Text = ""
        '
        'txtSegmentStart
        '
        Me.txtSegmentStart.AcceptsReturn = True
        Me.txtSegmentStart.AutoSize = False
        Me.txtSegmentStart.BackColor = System.Drawing.SystemColors.Window
        Me.txtSegmentStart.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSegmentStart.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSegmentStart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSegmentStart.Location = New System.Drawing.Point(16, 40)
        Me.txtSegmentStart.MaxLength = 0
        Me.txtSegmentStart.Multiline = True
        Me.txtSegmentStart.Name = "txtSegmentStart"
        Me.txtSegmentStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSegmentStart.Size = New System.Drawing.Size(353, 185)
        Me.txtSegmentStart.TabIndex = 3
        Me.txtSegmentStart.Text = ""
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(16, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(337, 17)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Text just before the start of the segment"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(24, 248)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(345, 17)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Text just after the end of the segment"
        '
        'chkOnlyCheckForWordsInGivenSegment
        '
        Me.chkOnlyCheckForWordsInGivenSegment.BackColor = System.Drawing.SystemColors.Control
        Me.chkOnlyCheckForWordsInGivenSegment.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOnlyCheckForWordsInGivenSegment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOnlyCheckForWordsInGivenSegment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOnlyCheckForWordsInGivenSegment.Location = New System.Drawing.Point(16, 48)
        Me.chkOnlyCheckForWordsInGivenSegment.Name = "chkOnlyCheckForWordsInGivenSegment"
        Me.chkOnlyCheckForWordsInGivenSegment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOnlyCheckForWordsInGivenSegment.Size = New System.Drawing.Size(313, 33)
        Me.chkOnlyCheckForWordsInGivenSegment.TabIndex = 1
        Me.chkOnlyCheckForWordsInGivenSegment.Text = "Only Check For Words In Given Segment (slow)"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(16, 592)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(57, 17)
        Me.Label13.TabIndex = 49
        Me.Label13.Text = "e.g., vocab"
        '
        'Line3
        '
        Me.Line3.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line3.Location = New System.Drawing.Point(416, 552)
        Me.Line3.Name = "Line3"
        Me.Line3.Size = New System.Drawing.Size(1, 144)
        Me.Line3.TabIndex = 53
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(496, 600)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(97, 17)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "value must be >"
        '
        '_Label10_2
        '
        Me._Label10_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label10_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label10_2.Location = New System.Drawing.Point(736, 576)
        Me._Label10_2.Name = "_Label10_2"
        Me._Label10_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_2.Size = New System.Drawing.Size(161, 17)
        Me._Label10_2.TabIndex = 44
        Me._Label10_2.Text = "Select Only (blank=ignore)"
        '
        '_Label10_1
        '
        Me._Label10_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label10_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label10_1.Location = New System.Drawing.Point(432, 576)
        Me._Label10_1.Name = "_Label10_1"
        Me._Label10_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_1.Size = New System.Drawing.Size(49, 17)
        Me._Label10_1.TabIndex = 43
        Me._Label10_1.Text = "Column"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(496, 576)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(161, 17)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "Select Only (blank=ignore)"
        '
        '_Label10_0
        '
        Me._Label10_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label10_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label10_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label10_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label10_0.Location = New System.Drawing.Point(680, 576)
        Me._Label10_0.Name = "_Label10_0"
        Me._Label10_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label10_0.Size = New System.Drawing.Size(49, 17)
        Me._Label10_0.TabIndex = 34
        Me._Label10_0.Text = "Column"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(424, 560)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(353, 17)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "To slect only relevant data from merged MySpace files"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(0, 560)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(233, 17)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "To merge vocab data and MySpace profile data"
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line2.Location = New System.Drawing.Point(304, 552)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(1, 144)
        Me.Line2.TabIndex = 54
        '
        '_Label7_1
        '
        Me._Label7_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label7_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_1.Location = New System.Drawing.Point(160, 608)
        Me._Label7_1.Name = "_Label7_1"
        Me._Label7_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_1.Size = New System.Drawing.Size(57, 17)
        Me._Label7_1.TabIndex = 28
        Me._Label7_1.Text = "File 2, col:"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(0, 552)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(968, 1)
        Me.Line1.TabIndex = 55
        '
        '_Label7_0
        '
        Me._Label7_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label7_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_0.Location = New System.Drawing.Point(8, 608)
        Me._Label7_0.Name = "_Label7_0"
        Me._Label7_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_0.Size = New System.Drawing.Size(57, 17)
        Me._Label7_0.TabIndex = 27
        Me._Label7_0.Text = "File 1, col:"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(80, 584)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(161, 17)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Column number of common data"
        '
        'lblMultipleSites
        '
        Me.lblMultipleSites.BackColor = System.Drawing.SystemColors.Control
        Me.lblMultipleSites.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMultipleSites.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMultipleSites.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMultipleSites.Location = New System.Drawing.Point(792, 112)
        Me.lblMultipleSites.Name = "lblMultipleSites"
        Me.lblMultipleSites.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMultipleSites.Size = New System.Drawing.Size(129, 193)
        Me.lblMultipleSites.TabIndex = 22
        Me.lblMultipleSites.Text = "Note that the segment checking, re-indexing, and selected URL options are not av" & _
            "ailable for projects with multiple sites"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(48, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(569, 33)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Report word frequencies of a set list of words and a set list of URLs."
        '
        'frmDataMiningSearch
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(979, 693)
        Me.Controls.Add(Me.cboCol5)
        Me.Controls.Add(Me.txtCol5)
        Me.Controls.Add(Me.chkFile2HasHeaderRow)
        Me.Controls.Add(Me.cmdMergeAnyTwoFiles)
        Me.Controls.Add(Me.txtCol1MinValue)
        Me.Controls.Add(Me.txtCol4)
        Me.Controls.Add(Me.cboCol3)
        Me.Controls.Add(Me.txtCol3)
        Me.Controls.Add(Me.cmdExtractMatchingData)
        Me.Controls.Add(Me.cboCol2)
        Me.Controls.Add(Me.txtCol2)
        Me.Controls.Add(Me.txtCol1)
        Me.Controls.Add(Me.cboCol4)
        Me.Controls.Add(Me.chkFile2HasHeadingLine)
        Me.Controls.Add(Me.chkFile1HasHeadingLine)
        Me.Controls.Add(Me.txtFile1Col)
        Me.Controls.Add(Me.txtFile2Col)
        Me.Controls.Add(Me.cmdMergeTwoFiles)
        Me.Controls.Add(Me.chkReIndexPages)
        Me.Controls.Add(Me.fraReIndex)
        Me.Controls.Add(Me.cmdMakeWordFrequencyList)
        Me.Controls.Add(Me.fraWords)
        Me.Controls.Add(Me.fraRange)
        Me.Controls.Add(Me.fraSegment)
        Me.Controls.Add(Me.chkOnlyCheckForWordsInGivenSegment)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Line3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me._Label10_2)
        Me.Controls.Add(Me._Label10_1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me._Label10_0)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Line2)
        Me.Controls.Add(Me._Label7_1)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me._Label7_0)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblMultipleSites)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "frmDataMiningSearch"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Data Mining Search"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.fraReIndex.ResumeLayout(False)
        Me.fraWords.ResumeLayout(False)
        Me.fraRange.ResumeLayout(False)
        Me.fraSegment.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
