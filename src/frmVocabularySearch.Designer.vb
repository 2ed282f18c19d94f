Option Strict Off
Option Explicit On
Partial Class frmVocabularySearch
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
	Public WithEvents chkMatchAtEndOnly As System.Windows.Forms.CheckBox
	Public WithEvents txtSearchText As System.Windows.Forms.TextBox
	Public WithEvents cmdReportMatchingLines As System.Windows.Forms.Button
	Friend WithEvents sfdSaveFile As System.Windows.Forms.SaveFileDialog
	Friend WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkMatchAtEndOnly = New System.Windows.Forms.CheckBox()
        Me.txtSearchText = New System.Windows.Forms.TextBox()
        Me.cmdReportMatchingLines = New System.Windows.Forms.Button()
        Me.sfdSaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'chkMatchAtEndOnly
        '
        Me.chkMatchAtEndOnly.BackColor = System.Drawing.SystemColors.Control
        Me.chkMatchAtEndOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMatchAtEndOnly.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMatchAtEndOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMatchAtEndOnly.Location = New System.Drawing.Point(16, 80)
        Me.chkMatchAtEndOnly.Name = "chkMatchAtEndOnly"
        Me.chkMatchAtEndOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMatchAtEndOnly.Size = New System.Drawing.Size(96, 32)
        Me.chkMatchAtEndOnly.TabIndex = 2
        Me.chkMatchAtEndOnly.Text = "Match at End of Word Only"
        '
        'txtSearchText
        '
        Me.txtSearchText.AcceptsReturn = True
        Me.txtSearchText.AutoSize = False
        Me.txtSearchText.BackColor = System.Drawing.SystemColors.Window
        Me.txtSearchText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSearchText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSearchText.Location = New System.Drawing.Point(16, 40)
        Me.txtSearchText.MaxLength = 0
        Me.txtSearchText.Name = "txtSearchText"
        Me.txtSearchText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSearchText.Size = New System.Drawing.Size(273, 33)
        Me.txtSearchText.TabIndex = 1
        Me.txtSearchText.Text = ""
        '
        'cmdReportMatchingLines
        '
        Me.cmdReportMatchingLines.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReportMatchingLines.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReportMatchingLines.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReportMatchingLines.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReportMatchingLines.Location = New System.Drawing.Point(120, 80)
        Me.cmdReportMatchingLines.Name = "cmdReportMatchingLines"
        Me.cmdReportMatchingLines.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReportMatchingLines.Size = New System.Drawing.Size(168, 32)
        Me.cmdReportMatchingLines.TabIndex = 0
        Me.cmdReportMatchingLines.Text = "Search vocabulary for text"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(272, 32)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "This procedure searches the whole vocabulary to find words containing the text in" & _
            " the box below"
        '
        'frmVocabularySearch
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(296, 133)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkMatchAtEndOnly)
        Me.Controls.Add(Me.txtSearchText)
        Me.Controls.Add(Me.cmdReportMatchingLines)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmVocabularySearch"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Vocabulary Search"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
