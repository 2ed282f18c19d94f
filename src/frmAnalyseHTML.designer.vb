Partial Class frmAnalyseHTML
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
	Public WithEvents ttToolTip As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ttToolTip = New System.Windows.Forms.ToolTip(components)
		Me.ChkNumberOfSiteOutlinks = New System.Windows.Forms.CheckBox
		Me.chkNumberOfAcUcLinks = New System.Windows.Forms.CheckBox
		Me.chkNumberOfLinks = New System.Windows.Forms.CheckBox
		Me.cmdEnd = New System.Windows.Forms.Button
		Me.chkPageSizes = New System.Windows.Forms.CheckBox
		Me.cmdProcessAllFiles = New System.Windows.Forms.Button
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.ofdOpen = New System.Windows.Forms.OpenFileDialog
		Me.SuspendLayout()
		Me.ChkNumberOfSiteOutlinks.BackColor = System.Drawing.SystemColors.Control
		Me.ChkNumberOfSiteOutlinks.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkNumberOfSiteOutlinks.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkNumberOfSiteOutlinks.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkNumberOfSiteOutlinks.Location = New System.Drawing.Point(56, 376)
		Me.ChkNumberOfSiteOutlinks.Name = "ChkNumberOfSiteOutlinks"
		Me.ChkNumberOfSiteOutlinks.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkNumberOfSiteOutlinks.Size = New System.Drawing.Size(153, 17)
		Me.ChkNumberOfSiteOutlinks.TabIndex = 12
		Me.ChkNumberOfSiteOutlinks.Text = "Number of Site Outlinks"
		Me.chkNumberOfAcUcLinks.BackColor = System.Drawing.SystemColors.Control
		Me.chkNumberOfAcUcLinks.Checked = True
		Me.chkNumberOfAcUcLinks.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkNumberOfAcUcLinks.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNumberOfAcUcLinks.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNumberOfAcUcLinks.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNumberOfAcUcLinks.Location = New System.Drawing.Point(56, 360)
		Me.chkNumberOfAcUcLinks.Name = "chkNumberOfAcUcLinks"
		Me.chkNumberOfAcUcLinks.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNumberOfAcUcLinks.Size = New System.Drawing.Size(201, 17)
		Me.chkNumberOfAcUcLinks.TabIndex = 11
		Me.chkNumberOfAcUcLinks.Text = "Number of .ac.uk Links and total links"
		Me.chkNumberOfLinks.BackColor = System.Drawing.SystemColors.Control
		Me.chkNumberOfLinks.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNumberOfLinks.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNumberOfLinks.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNumberOfLinks.Location = New System.Drawing.Point(56, 344)
		Me.chkNumberOfLinks.Name = "chkNumberOfLinks"
		Me.chkNumberOfLinks.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNumberOfLinks.Size = New System.Drawing.Size(137, 17)
		Me.chkNumberOfLinks.TabIndex = 10
		Me.chkNumberOfLinks.Text = "Number of Links"
		Me.cmdEnd.BackColor = System.Drawing.SystemColors.Control
		Me.cmdEnd.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdEnd.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdEnd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdEnd.Location = New System.Drawing.Point(24, 512)
		Me.cmdEnd.Name = "cmdEnd"
		Me.cmdEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdEnd.Size = New System.Drawing.Size(145, 41)
		Me.cmdEnd.TabIndex = 5
		Me.cmdEnd.Text = "End"
		Me.chkPageSizes.BackColor = System.Drawing.SystemColors.Control
		Me.chkPageSizes.Checked = True
		Me.chkPageSizes.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkPageSizes.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPageSizes.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkPageSizes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPageSizes.Location = New System.Drawing.Point(56, 328)
		Me.chkPageSizes.Name = "chkPageSizes"
		Me.chkPageSizes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPageSizes.Size = New System.Drawing.Size(81, 17)
		Me.chkPageSizes.TabIndex = 4
		Me.chkPageSizes.Text = "Page Sizes"
		Me.cmdProcessAllFiles.BackColor = System.Drawing.SystemColors.Control
		Me.cmdProcessAllFiles.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdProcessAllFiles.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdProcessAllFiles.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdProcessAllFiles.Location = New System.Drawing.Point(400, 408)
		Me.cmdProcessAllFiles.Name = "cmdProcessAllFiles"
		Me.cmdProcessAllFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdProcessAllFiles.Size = New System.Drawing.Size(193, 49)
		Me.cmdProcessAllFiles.TabIndex = 3
		Me.cmdProcessAllFiles.Text = "3. Process All Files"
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(400, 472)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(209, 25)
		Me.Label3.TabIndex = 9
		Me.Label3.Text = "4. Results to above folder, file name: summarise HTML stats.txt"
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(56, 296)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(281, 25)
		Me.Label2.TabIndex = 8
		Me.Label2.Text = "Statistics to be reported for pages analysed"
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(400, 368)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(217, 25)
		Me._Label1_1.TabIndex = 7
		Me._Label1_1.Text = "2. Choose options for statistics desired left."
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(400, 328)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(217, 33)
		Me._Label1_0.TabIndex = 6
		Me._Label1_0.Text = "1. Select directory containing duplicates.txt file and database above."
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(717, 566)
		Me.Controls.Add(Me.chkNumberOfAcUcLinks)
		Me.Controls.Add(Me.chkPageSizes)
		Me.Controls.Add(Me.ChkNumberOfSiteOutlinks)
		Me.Controls.Add(Me.chkNumberOfLinks)
		Me.Controls.Add(Me.cmdEnd)
		Me.Controls.Add(Me.cmdProcessAllFiles)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me._Label1_1)
		Me.Controls.Add(Me._Label1_0)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "frmAnalyseHTML"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "Analyse HTML from all pages in new folder structure, ignoring pages flagged as d" & _
			"uplicate"
		Me.ResumeLayout(False)
	End Sub
	Public WithEvents ChkNumberOfSiteOutlinks As System.Windows.Forms.CheckBox
	Public WithEvents chkNumberOfAcUcLinks As System.Windows.Forms.CheckBox
	Public WithEvents chkNumberOfLinks As System.Windows.Forms.CheckBox
	Public WithEvents cmdEnd As System.Windows.Forms.Button
	Public WithEvents chkPageSizes As System.Windows.Forms.CheckBox
	Public WithEvents cmdProcessAllFiles As System.Windows.Forms.Button
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Friend WithEvents ofdOpen As System.Windows.Forms.OpenFileDialog
#End Region 
End Class
