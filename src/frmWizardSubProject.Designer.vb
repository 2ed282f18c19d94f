<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmWizardSubProject
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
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
	Public WithEvents cmdCreateNewSubproject As System.Windows.Forms.Button
	Public WithEvents cboSubProject As System.Windows.Forms.ComboBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents fraSubProject As System.Windows.Forms.GroupBox
	Public WithEvents chkIgnoreSiteHomes As System.Windows.Forms.CheckBox
	Public WithEvents chkExternalSiteLinks As System.Windows.Forms.CheckBox
	Public WithEvents chkInterSiteLinks As System.Windows.Forms.CheckBox
	Public WithEvents chkSiteSelfLinks As System.Windows.Forms.CheckBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents optSite As System.Windows.Forms.RadioButton
	Public WithEvents optDomain As System.Windows.Forms.RadioButton
	Public WithEvents optDirectory As System.Windows.Forms.RadioButton
	Public WithEvents optFile As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents lblVersion As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.cmdCreateNewSubproject = New System.Windows.Forms.Button
    Me.fraSubProject = New System.Windows.Forms.GroupBox
    Me.cboSubProject = New System.Windows.Forms.ComboBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.Frame2 = New System.Windows.Forms.GroupBox
    Me.chkIgnoreSiteHomes = New System.Windows.Forms.CheckBox
    Me.chkExternalSiteLinks = New System.Windows.Forms.CheckBox
    Me.chkInterSiteLinks = New System.Windows.Forms.CheckBox
    Me.chkSiteSelfLinks = New System.Windows.Forms.CheckBox
    Me.Frame1 = New System.Windows.Forms.GroupBox
    Me.optSite = New System.Windows.Forms.RadioButton
    Me.optDomain = New System.Windows.Forms.RadioButton
    Me.optDirectory = New System.Windows.Forms.RadioButton
    Me.optFile = New System.Windows.Forms.RadioButton
    Me.cmdCancel = New System.Windows.Forms.Button
    Me.cmdOK = New System.Windows.Forms.Button
    Me.Label3 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.lblVersion = New System.Windows.Forms.Label
    Me.fraSubProject.SuspendLayout()
    Me.Frame2.SuspendLayout()
    Me.Frame1.SuspendLayout()
    Me.SuspendLayout()
    '
    'cmdCreateNewSubproject
    '
    Me.cmdCreateNewSubproject.BackColor = System.Drawing.SystemColors.Control
    Me.cmdCreateNewSubproject.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdCreateNewSubproject.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdCreateNewSubproject.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdCreateNewSubproject.Location = New System.Drawing.Point(352, 480)
    Me.cmdCreateNewSubproject.Name = "cmdCreateNewSubproject"
    Me.cmdCreateNewSubproject.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdCreateNewSubproject.Size = New System.Drawing.Size(73, 49)
    Me.cmdCreateNewSubproject.TabIndex = 18
    Me.cmdCreateNewSubproject.Text = "Create New Subproject"
    Me.cmdCreateNewSubproject.UseVisualStyleBackColor = False
    Me.cmdCreateNewSubproject.Visible = False
    '
    'fraSubProject
    '
    Me.fraSubProject.BackColor = System.Drawing.SystemColors.Control
    Me.fraSubProject.Controls.Add(Me.cboSubProject)
    Me.fraSubProject.Controls.Add(Me.Label1)
    Me.fraSubProject.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraSubProject.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraSubProject.Location = New System.Drawing.Point(72, 456)
    Me.fraSubProject.Name = "fraSubProject"
    Me.fraSubProject.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.fraSubProject.Size = New System.Drawing.Size(265, 89)
    Me.fraSubProject.TabIndex = 12
    Me.fraSubProject.TabStop = False
    Me.fraSubProject.Text = "Select sub-project to work with (if any)"
    '
    'cboSubProject
    '
    Me.cboSubProject.BackColor = System.Drawing.SystemColors.Window
    Me.cboSubProject.Cursor = System.Windows.Forms.Cursors.Default
    Me.cboSubProject.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cboSubProject.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cboSubProject.Location = New System.Drawing.Point(16, 16)
    Me.cboSubProject.Name = "cboSubProject"
    Me.cboSubProject.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cboSubProject.Size = New System.Drawing.Size(241, 22)
    Me.cboSubProject.TabIndex = 13
    Me.cboSubProject.Text = "[none]"
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.SystemColors.Control
    Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label1.Location = New System.Drawing.Point(16, 48)
    Me.Label1.Name = "Label1"
    Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label1.Size = New System.Drawing.Size(169, 33)
    Me.Label1.TabIndex = 15
    Me.Label1.Text = "Can be created with the subsite extractor function - advanced"
    '
    'Frame2
    '
    Me.Frame2.BackColor = System.Drawing.SystemColors.Control
    Me.Frame2.Controls.Add(Me.chkIgnoreSiteHomes)
    Me.Frame2.Controls.Add(Me.chkExternalSiteLinks)
    Me.Frame2.Controls.Add(Me.chkInterSiteLinks)
    Me.Frame2.Controls.Add(Me.chkSiteSelfLinks)
    Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame2.Location = New System.Drawing.Point(64, 80)
    Me.Frame2.Name = "Frame2"
    Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Frame2.Size = New System.Drawing.Size(329, 139)
    Me.Frame2.TabIndex = 8
    Me.Frame2.TabStop = False
    Me.Frame2.Text = "Options (links to include)"
    '
    'chkIgnoreSiteHomes
    '
    Me.chkIgnoreSiteHomes.BackColor = System.Drawing.SystemColors.Control
    Me.chkIgnoreSiteHomes.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkIgnoreSiteHomes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkIgnoreSiteHomes.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkIgnoreSiteHomes.Location = New System.Drawing.Point(24, 116)
    Me.chkIgnoreSiteHomes.Name = "chkIgnoreSiteHomes"
    Me.chkIgnoreSiteHomes.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkIgnoreSiteHomes.Size = New System.Drawing.Size(270, 17)
    Me.chkIgnoreSiteHomes.TabIndex = 14
    Me.chkIgnoreSiteHomes.Text = "Always ignore links TO web site home pages"
    Me.ToolTip1.SetToolTip(Me.chkIgnoreSiteHomes, "e.g., domain name then slash or index.html, index.htm, index.cfm, index.asp, home,h" & _
            "tm")
    Me.chkIgnoreSiteHomes.UseVisualStyleBackColor = False
    '
    'chkExternalSiteLinks
    '
    Me.chkExternalSiteLinks.BackColor = System.Drawing.SystemColors.Control
    Me.chkExternalSiteLinks.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkExternalSiteLinks.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkExternalSiteLinks.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkExternalSiteLinks.Location = New System.Drawing.Point(24, 72)
    Me.chkExternalSiteLinks.Name = "chkExternalSiteLinks"
    Me.chkExternalSiteLinks.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkExternalSiteLinks.Size = New System.Drawing.Size(273, 17)
    Me.chkExternalSiteLinks.TabIndex = 11
    Me.chkExternalSiteLinks.Text = "Inter-site links to sites NOT crawled in this project"
    Me.chkExternalSiteLinks.UseVisualStyleBackColor = False
    '
    'chkInterSiteLinks
    '
    Me.chkInterSiteLinks.BackColor = System.Drawing.SystemColors.Control
    Me.chkInterSiteLinks.Checked = True
    Me.chkInterSiteLinks.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkInterSiteLinks.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkInterSiteLinks.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkInterSiteLinks.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkInterSiteLinks.Location = New System.Drawing.Point(24, 48)
    Me.chkInterSiteLinks.Name = "chkInterSiteLinks"
    Me.chkInterSiteLinks.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkInterSiteLinks.Size = New System.Drawing.Size(265, 17)
    Me.chkInterSiteLinks.TabIndex = 10
    Me.chkInterSiteLinks.Text = "Inter-site links to other sites crawled in this project"
    Me.chkInterSiteLinks.UseVisualStyleBackColor = False
    '
    'chkSiteSelfLinks
    '
    Me.chkSiteSelfLinks.BackColor = System.Drawing.SystemColors.Control
    Me.chkSiteSelfLinks.Cursor = System.Windows.Forms.Cursors.Default
    Me.chkSiteSelfLinks.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkSiteSelfLinks.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkSiteSelfLinks.Location = New System.Drawing.Point(24, 24)
    Me.chkSiteSelfLinks.Name = "chkSiteSelfLinks"
    Me.chkSiteSelfLinks.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chkSiteSelfLinks.Size = New System.Drawing.Size(89, 17)
    Me.chkSiteSelfLinks.TabIndex = 9
    Me.chkSiteSelfLinks.Text = "Site self-links"
    Me.chkSiteSelfLinks.UseVisualStyleBackColor = False
    '
    'Frame1
    '
    Me.Frame1.BackColor = System.Drawing.SystemColors.Control
    Me.Frame1.Controls.Add(Me.optSite)
    Me.Frame1.Controls.Add(Me.optDomain)
    Me.Frame1.Controls.Add(Me.optDirectory)
    Me.Frame1.Controls.Add(Me.optFile)
    Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame1.Location = New System.Drawing.Point(64, 288)
    Me.Frame1.Name = "Frame1"
    Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Frame1.Size = New System.Drawing.Size(329, 73)
    Me.Frame1.TabIndex = 3
    Me.Frame1.TabStop = False
    Me.Frame1.Text = "Aggregation level (ADM)"
    '
    'optSite
    '
    Me.optSite.BackColor = System.Drawing.SystemColors.Control
    Me.optSite.Cursor = System.Windows.Forms.Cursors.Default
    Me.optSite.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optSite.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optSite.Location = New System.Drawing.Point(272, 32)
    Me.optSite.Name = "optSite"
    Me.optSite.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.optSite.Size = New System.Drawing.Size(49, 17)
    Me.optSite.TabIndex = 7
    Me.optSite.TabStop = True
    Me.optSite.Text = "Site"
    Me.optSite.UseVisualStyleBackColor = False
    '
    'optDomain
    '
    Me.optDomain.BackColor = System.Drawing.SystemColors.Control
    Me.optDomain.Cursor = System.Windows.Forms.Cursors.Default
    Me.optDomain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optDomain.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optDomain.Location = New System.Drawing.Point(192, 32)
    Me.optDomain.Name = "optDomain"
    Me.optDomain.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.optDomain.Size = New System.Drawing.Size(73, 17)
    Me.optDomain.TabIndex = 6
    Me.optDomain.TabStop = True
    Me.optDomain.Text = "Domain"
    Me.optDomain.UseVisualStyleBackColor = False
    '
    'optDirectory
    '
    Me.optDirectory.BackColor = System.Drawing.SystemColors.Control
    Me.optDirectory.Cursor = System.Windows.Forms.Cursors.Default
    Me.optDirectory.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optDirectory.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optDirectory.Location = New System.Drawing.Point(104, 32)
    Me.optDirectory.Name = "optDirectory"
    Me.optDirectory.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.optDirectory.Size = New System.Drawing.Size(73, 17)
    Me.optDirectory.TabIndex = 5
    Me.optDirectory.TabStop = True
    Me.optDirectory.Text = "Directory"
    Me.optDirectory.UseVisualStyleBackColor = False
    '
    'optFile
    '
    Me.optFile.BackColor = System.Drawing.SystemColors.Control
    Me.optFile.Checked = True
    Me.optFile.Cursor = System.Windows.Forms.Cursors.Default
    Me.optFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optFile.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optFile.Location = New System.Drawing.Point(16, 32)
    Me.optFile.Name = "optFile"
    Me.optFile.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.optFile.Size = New System.Drawing.Size(81, 17)
    Me.optFile.TabIndex = 4
    Me.optFile.TabStop = True
    Me.optFile.Text = "File/Page"
    Me.optFile.UseVisualStyleBackColor = False
    '
    'cmdCancel
    '
    Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
    Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdCancel.Location = New System.Drawing.Point(40, 384)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdCancel.Size = New System.Drawing.Size(73, 41)
    Me.cmdCancel.TabIndex = 2
    Me.cmdCancel.Text = "Cancel"
    Me.cmdCancel.UseVisualStyleBackColor = False
    '
    'cmdOK
    '
    Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
    Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdOK.Location = New System.Drawing.Point(344, 392)
    Me.cmdOK.Name = "cmdOK"
    Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdOK.Size = New System.Drawing.Size(73, 41)
    Me.cmdOK.TabIndex = 1
    Me.cmdOK.Text = "OK"
    Me.cmdOK.UseVisualStyleBackColor = False
    '
    'Label3
    '
    Me.Label3.BackColor = System.Drawing.SystemColors.Control
    Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.Location = New System.Drawing.Point(128, 376)
    Me.Label3.Name = "Label3"
    Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label3.Size = New System.Drawing.Size(201, 56)
    Me.Label3.TabIndex = 17
    Me.Label3.Text = "The options selected here do not change the contents of the first two tabs: *main" & _
        "* reports - or the ""raw data link structure files"""
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.SystemColors.Control
    Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label2.Location = New System.Drawing.Point(64, 256)
    Me.Label2.Name = "Label2"
    Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label2.Size = New System.Drawing.Size(320, 24)
    Me.Label2.TabIndex = 16
    Me.Label2.Text = "Aggregation level to analyse the links"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'lblVersion
    '
    Me.lblVersion.BackColor = System.Drawing.SystemColors.Control
    Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblVersion.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblVersion.Location = New System.Drawing.Point(88, 24)
    Me.lblVersion.Name = "lblVersion"
    Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblVersion.Size = New System.Drawing.Size(297, 41)
    Me.lblVersion.TabIndex = 0
    Me.lblVersion.Text = "Select the options that you would like to use to analyse the link structrure data" & _
        ""
    Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'frmWizardSubProject
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ClientSize = New System.Drawing.Size(463, 560)
    Me.Controls.Add(Me.cmdCreateNewSubproject)
    Me.Controls.Add(Me.fraSubProject)
    Me.Controls.Add(Me.Frame2)
    Me.Controls.Add(Me.Frame1)
    Me.Controls.Add(Me.cmdCancel)
    Me.Controls.Add(Me.cmdOK)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.lblVersion)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Location = New System.Drawing.Point(4, 23)
    Me.Name = "frmWizardSubProject"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Project data set options Wizard"
    Me.fraSubProject.ResumeLayout(False)
    Me.Frame2.ResumeLayout(False)
    Me.Frame1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
#End Region 
End Class
