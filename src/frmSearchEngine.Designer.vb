Option Strict Off
Option Explicit On
Partial Class frmSearchEngine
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
	Public WithEvents chkSaveResults As System.Windows.Forms.CheckBox
	Public WithEvents chkReturnOnePagePerDomain As System.Windows.Forms.CheckBox
	Public WithEvents cmdCheckIndex As System.Windows.Forms.Button
	Public WithEvents txtURL As System.Windows.Forms.TextBox
	Public WithEvents cmdPrevious As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdGoTo As System.Windows.Forms.Button
	Public WithEvents txtStart As System.Windows.Forms.TextBox
	Public WithEvents fraNavigation As System.Windows.Forms.GroupBox
	Public WithEvents cmdFindPagesWithWord As System.Windows.Forms.Button
	Public WithEvents txtWordToFind As System.Windows.Forms.TextBox
	Public WithEvents lstProgress As System.Windows.Forms.ListBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblVersion As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents sfdSaveFile As System.Windows.Forms.SaveFileDialog
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSearchEngine))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.txtURL = New System.Windows.Forms.TextBox
		Me.chkSaveResults = New System.Windows.Forms.CheckBox
		Me.chkReturnOnePagePerDomain = New System.Windows.Forms.CheckBox
		Me.cmdCheckIndex = New System.Windows.Forms.Button
		Me.fraNavigation = New System.Windows.Forms.GroupBox
		Me.cmdPrevious = New System.Windows.Forms.Button
		Me.cmdNext = New System.Windows.Forms.Button
		Me.cmdGoTo = New System.Windows.Forms.Button
		Me.txtStart = New System.Windows.Forms.TextBox
		Me.cmdFindPagesWithWord = New System.Windows.Forms.Button
		Me.txtWordToFind = New System.Windows.Forms.TextBox
		Me.lstProgress = New System.Windows.Forms.ListBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.lblVersion = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.sfdSaveFile = New System.Windows.Forms.SaveFileDialog
		Me.fraNavigation.SuspendLayout()
		Me.SuspendLayout()
		'
		'txtURL
		'
		Me.txtURL.AcceptsReturn = True
		Me.txtURL.AutoSize = False
		Me.txtURL.BackColor = System.Drawing.SystemColors.Window
		Me.txtURL.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtURL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtURL.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtURL.Location = New System.Drawing.Point(0, 456)
		Me.txtURL.MaxLength = 0
		Me.txtURL.Name = "txtURL"
		Me.txtURL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtURL.Size = New System.Drawing.Size(289, 19)
		Me.txtURL.TabIndex = 10
		Me.txtURL.Text = ""
		Me.ToolTip1.SetToolTip(Me.txtURL, "If not empty, only return URLs containing this text")
		'
		'chkSaveResults
		'
		Me.chkSaveResults.BackColor = System.Drawing.SystemColors.Control
		Me.chkSaveResults.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSaveResults.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSaveResults.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSaveResults.Location = New System.Drawing.Point(16, 424)
		Me.chkSaveResults.Name = "chkSaveResults"
		Me.chkSaveResults.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSaveResults.Size = New System.Drawing.Size(241, 25)
		Me.chkSaveResults.TabIndex = 15
		Me.chkSaveResults.Text = "Save list of matching file numbers"
		'
		'chkReturnOnePagePerDomain
		'
		Me.chkReturnOnePagePerDomain.BackColor = System.Drawing.SystemColors.Control
		Me.chkReturnOnePagePerDomain.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkReturnOnePagePerDomain.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkReturnOnePagePerDomain.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkReturnOnePagePerDomain.Location = New System.Drawing.Point(16, 544)
		Me.chkReturnOnePagePerDomain.Name = "chkReturnOnePagePerDomain"
		Me.chkReturnOnePagePerDomain.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkReturnOnePagePerDomain.Size = New System.Drawing.Size(201, 17)
		Me.chkReturnOnePagePerDomain.TabIndex = 13
		Me.chkReturnOnePagePerDomain.Text = "Return one page per domain (slow)"
		'
		'cmdCheckIndex
		'
		Me.cmdCheckIndex.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCheckIndex.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCheckIndex.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCheckIndex.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCheckIndex.Location = New System.Drawing.Point(8, 840)
		Me.cmdCheckIndex.Name = "cmdCheckIndex"
		Me.cmdCheckIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCheckIndex.Size = New System.Drawing.Size(88, 33)
		Me.cmdCheckIndex.TabIndex = 12
		Me.cmdCheckIndex.Text = "check index"
		'
		'fraNavigation
		'
		Me.fraNavigation.BackColor = System.Drawing.SystemColors.Control
		Me.fraNavigation.Controls.Add(Me.cmdPrevious)
		Me.fraNavigation.Controls.Add(Me.cmdNext)
		Me.fraNavigation.Controls.Add(Me.cmdGoTo)
		Me.fraNavigation.Controls.Add(Me.txtStart)
		Me.fraNavigation.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraNavigation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraNavigation.Location = New System.Drawing.Point(8, 216)
		Me.fraNavigation.Name = "fraNavigation"
		Me.fraNavigation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraNavigation.Size = New System.Drawing.Size(288, 64)
		Me.fraNavigation.TabIndex = 3
		Me.fraNavigation.TabStop = False
		Me.fraNavigation.Text = "Navigation"
		Me.fraNavigation.Visible = False
		'
		'cmdPrevious
		'
		Me.cmdPrevious.BackColor = System.Drawing.SystemColors.Control
		Me.cmdPrevious.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrevious.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPrevious.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrevious.Location = New System.Drawing.Point(8, 24)
		Me.cmdPrevious.Name = "cmdPrevious"
		Me.cmdPrevious.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrevious.Size = New System.Drawing.Size(33, 33)
		Me.cmdPrevious.TabIndex = 7
		Me.cmdPrevious.Text = "<"
		'
		'cmdNext
		'
		Me.cmdNext.BackColor = System.Drawing.SystemColors.Control
		Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNext.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdNext.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNext.Location = New System.Drawing.Point(48, 24)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNext.Size = New System.Drawing.Size(33, 33)
		Me.cmdNext.TabIndex = 6
		Me.cmdNext.Text = ">"
		'
		'cmdGoTo
		'
		Me.cmdGoTo.BackColor = System.Drawing.SystemColors.Control
		Me.cmdGoTo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdGoTo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdGoTo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdGoTo.Location = New System.Drawing.Point(104, 24)
		Me.cmdGoTo.Name = "cmdGoTo"
		Me.cmdGoTo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdGoTo.Size = New System.Drawing.Size(104, 33)
		Me.cmdGoTo.TabIndex = 5
		Me.cmdGoTo.Text = "Go to result:"
		'
		'txtStart
		'
		Me.txtStart.AcceptsReturn = True
		Me.txtStart.AutoSize = False
		Me.txtStart.BackColor = System.Drawing.SystemColors.Window
		Me.txtStart.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtStart.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtStart.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtStart.Location = New System.Drawing.Point(224, 24)
		Me.txtStart.MaxLength = 0
		Me.txtStart.Name = "txtStart"
		Me.txtStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtStart.Size = New System.Drawing.Size(49, 32)
		Me.txtStart.TabIndex = 4
		Me.txtStart.Text = "1"
		'
		'cmdFindPagesWithWord
		'
		Me.cmdFindPagesWithWord.BackColor = System.Drawing.SystemColors.Control
		Me.cmdFindPagesWithWord.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFindPagesWithWord.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdFindPagesWithWord.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFindPagesWithWord.Location = New System.Drawing.Point(40, 168)
		Me.cmdFindPagesWithWord.Name = "cmdFindPagesWithWord"
		Me.cmdFindPagesWithWord.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFindPagesWithWord.Size = New System.Drawing.Size(217, 40)
		Me.cmdFindPagesWithWord.TabIndex = 2
		Me.cmdFindPagesWithWord.Text = "Search"
		'
		'txtWordToFind
		'
		Me.txtWordToFind.AcceptsReturn = True
		Me.txtWordToFind.AutoSize = False
		Me.txtWordToFind.BackColor = System.Drawing.SystemColors.Window
		Me.txtWordToFind.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtWordToFind.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtWordToFind.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtWordToFind.Location = New System.Drawing.Point(8, 128)
		Me.txtWordToFind.MaxLength = 0
		Me.txtWordToFind.Name = "txtWordToFind"
		Me.txtWordToFind.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtWordToFind.Size = New System.Drawing.Size(296, 32)
		Me.txtWordToFind.TabIndex = 1
		Me.txtWordToFind.Text = "computer"
		'
		'lstProgress
		'
		Me.lstProgress.BackColor = System.Drawing.SystemColors.Window
		Me.lstProgress.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstProgress.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstProgress.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstProgress.ItemHeight = 16
		Me.lstProgress.Location = New System.Drawing.Point(312, 8)
		Me.lstProgress.Name = "lstProgress"
		Me.lstProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstProgress.Size = New System.Drawing.Size(672, 676)
		Me.lstProgress.TabIndex = 0
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 400)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(265, 17)
		Me.Label1.TabIndex = 14
		Me.Label1.Text = "Advanced Options"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(8, 480)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(304, 48)
		Me.Label3.TabIndex = 11
		Me.Label3.Text = "If not empty, only return URLs containing this text^        Must include site name " & _
		"part of domain name if not used with words"
		'
		'lblVersion
		'
		Me.lblVersion.BackColor = System.Drawing.SystemColors.Control
		Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblVersion.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblVersion.Location = New System.Drawing.Point(8, 592)
		Me.lblVersion.Name = "lblVersion"
		Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblVersion.Size = New System.Drawing.Size(281, 17)
		Me.lblVersion.TabIndex = 9
		Me.lblVersion.Text = "Version"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(320, 696)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(592, 17)
		Me.Label2.TabIndex = 8
		Me.Label2.Text = "Click on a result for more information: line 1>web page; line 2>HTML; line 3>Firs" & _
		"t 100 words"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label4
		'
		Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(8, 104)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(288, 24)
		Me.Label4.TabIndex = 16
		Me.Label4.Text = "Find all pages containing the word(s)"
		'
		'Label5
		'
		Me.Label5.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(16, 32)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(280, 40)
		Me.Label5.TabIndex = 17
		Me.Label5.Text = "Cyclist Search Engine"
		'
		'frmSearchEngine
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(992, 878)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.chkSaveResults)
		Me.Controls.Add(Me.chkReturnOnePagePerDomain)
		Me.Controls.Add(Me.cmdCheckIndex)
		Me.Controls.Add(Me.txtURL)
		Me.Controls.Add(Me.txtWordToFind)
		Me.Controls.Add(Me.fraNavigation)
		Me.Controls.Add(Me.cmdFindPagesWithWord)
		Me.Controls.Add(Me.lstProgress)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.lblVersion)
		Me.Controls.Add(Me.Label2)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "frmSearchEngine"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "Cyclist- Text Analysis and Search Engine"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.fraNavigation.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
