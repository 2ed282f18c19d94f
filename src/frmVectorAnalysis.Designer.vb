<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVectorAnalysis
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
    Public WithEvents chkCDF As System.Windows.Forms.CheckBox
    Public WithEvents chkCDI As System.Windows.Forms.CheckBox
    Public WithEvents chkCMI As System.Windows.Forms.CheckBox
    Public WithEvents chkReportForWholeSet As System.Windows.Forms.CheckBox
    Public WithEvents chkReportAverageWeightsForEachSetOfDomains As System.Windows.Forms.CheckBox
    Public WithEvents txtResultsFileName As System.Windows.Forms.TextBox
    Public WithEvents txtSubsetOfDomains As System.Windows.Forms.TextBox
    Public WithEvents cmdReportWordWeightsForSet As System.Windows.Forms.Button
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Line1 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ofdDomainNames As System.Windows.Forms.OpenFileDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkCDF = New System.Windows.Forms.CheckBox
        Me.chkCDI = New System.Windows.Forms.CheckBox
        Me.chkCMI = New System.Windows.Forms.CheckBox
        Me.chkReportForWholeSet = New System.Windows.Forms.CheckBox
        Me.chkReportAverageWeightsForEachSetOfDomains = New System.Windows.Forms.CheckBox
        Me.txtResultsFileName = New System.Windows.Forms.TextBox
        Me.txtSubsetOfDomains = New System.Windows.Forms.TextBox
        Me.cmdReportWordWeightsForSet = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ofdDomainNames = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'chkCDF
        '
        Me.chkCDF.BackColor = System.Drawing.SystemColors.Control
        Me.chkCDF.Checked = True
        Me.chkCDF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCDF.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCDF.Location = New System.Drawing.Point(8, 584)
        Me.chkCDF.Name = "chkCDF"
        Me.chkCDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCDF.Size = New System.Drawing.Size(313, 25)
        Me.chkCDF.TabIndex = 13
        Me.chkCDF.Text = "Also report CDF cluster discriminating factor (= sum of absolute values of CMIs)" & _
            " for each set"
        '
        'chkCDI
        '
        Me.chkCDI.BackColor = System.Drawing.SystemColors.Control
        Me.chkCDI.Checked = True
        Me.chkCDI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCDI.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCDI.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCDI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCDI.Location = New System.Drawing.Point(8, 568)
        Me.chkCDI.Name = "chkCDI"
        Me.chkCDI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCDI.Size = New System.Drawing.Size(305, 17)
        Me.chkCDI.TabIndex = 12
        Me.chkCDI.Text = "Also report CDI = (documents_containing_word - 1) * CMI"
        '
        'chkCMI
        '
        Me.chkCMI.BackColor = System.Drawing.SystemColors.Control
        Me.chkCMI.Checked = True
        Me.chkCMI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCMI.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCMI.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCMI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCMI.Location = New System.Drawing.Point(8, 544)
        Me.chkCMI.Name = "chkCMI"
        Me.chkCMI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCMI.Size = New System.Drawing.Size(321, 25)
        Me.chkCMI.TabIndex = 11
        Me.chkCMI.Text = "Also report CMI - cluster membership indicators=average word weight inside clust" & _
            "er minus average word weight outside custer."
        '
        'chkReportForWholeSet
        '
        Me.chkReportForWholeSet.BackColor = System.Drawing.SystemColors.Control
        Me.chkReportForWholeSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReportForWholeSet.Enabled = False
        Me.chkReportForWholeSet.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReportForWholeSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReportForWholeSet.Location = New System.Drawing.Point(152, 360)
        Me.chkReportForWholeSet.Name = "chkReportForWholeSet"
        Me.chkReportForWholeSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReportForWholeSet.Size = New System.Drawing.Size(217, 17)
        Me.chkReportForWholeSet.TabIndex = 10
        Me.chkReportForWholeSet.Text = "Report for the whole set - not for subsets"
        '
        'chkReportAverageWeightsForEachSetOfDomains
        '
        Me.chkReportAverageWeightsForEachSetOfDomains.BackColor = System.Drawing.SystemColors.Control
        Me.chkReportAverageWeightsForEachSetOfDomains.Checked = True
        Me.chkReportAverageWeightsForEachSetOfDomains.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReportAverageWeightsForEachSetOfDomains.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReportAverageWeightsForEachSetOfDomains.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReportAverageWeightsForEachSetOfDomains.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReportAverageWeightsForEachSetOfDomains.Location = New System.Drawing.Point(8, 520)
        Me.chkReportAverageWeightsForEachSetOfDomains.Name = "chkReportAverageWeightsForEachSetOfDomains"
        Me.chkReportAverageWeightsForEachSetOfDomains.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReportAverageWeightsForEachSetOfDomains.Size = New System.Drawing.Size(305, 17)
        Me.chkReportAverageWeightsForEachSetOfDomains.TabIndex = 9
        Me.chkReportAverageWeightsForEachSetOfDomains.Text = "Report average word weights in each set of domains"
        '
        'txtResultsFileName
        '
        Me.txtResultsFileName.AcceptsReturn = True
        Me.txtResultsFileName.AutoSize = False
        Me.txtResultsFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtResultsFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtResultsFileName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResultsFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtResultsFileName.Location = New System.Drawing.Point(376, 520)
        Me.txtResultsFileName.MaxLength = 0
        Me.txtResultsFileName.Name = "txtResultsFileName"
        Me.txtResultsFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtResultsFileName.Size = New System.Drawing.Size(257, 19)
        Me.txtResultsFileName.TabIndex = 8
        Me.txtResultsFileName.Text = "c:\Results File Name.txt"
        '
        'txtSubsetOfDomains
        '
        Me.txtSubsetOfDomains.AcceptsReturn = True
        Me.txtSubsetOfDomains.AutoSize = False
        Me.txtSubsetOfDomains.BackColor = System.Drawing.SystemColors.Window
        Me.txtSubsetOfDomains.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSubsetOfDomains.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubsetOfDomains.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSubsetOfDomains.Location = New System.Drawing.Point(376, 360)
        Me.txtSubsetOfDomains.MaxLength = 0
        Me.txtSubsetOfDomains.Name = "txtSubsetOfDomains"
        Me.txtSubsetOfDomains.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSubsetOfDomains.Size = New System.Drawing.Size(257, 19)
        Me.txtSubsetOfDomains.TabIndex = 6
        Me.txtSubsetOfDomains.Text = "c:\subset of domains.txt"
        '
        'cmdReportWordWeightsForSet
        '
        Me.cmdReportWordWeightsForSet.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReportWordWeightsForSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReportWordWeightsForSet.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReportWordWeightsForSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReportWordWeightsForSet.Location = New System.Drawing.Point(376, 464)
        Me.cmdReportWordWeightsForSet.Name = "cmdReportWordWeightsForSet"
        Me.cmdReportWordWeightsForSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReportWordWeightsForSet.Size = New System.Drawing.Size(257, 41)
        Me.cmdReportWordWeightsForSet.TabIndex = 5
        Me.cmdReportWordWeightsForSet.Text = "Report Average Word Weights For Set of Domains"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(344, 592)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(160, 17)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Must do all 3 options together"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(336, 544)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(1, 72)
        Me.Line1.TabIndex = 15
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(376, 376)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(257, 57)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "If just one set of domains, the file can just be a list of domain names. If more " & _
            "than one subset, it must be a list of domain names -tab- number of group that the" & _
            " domain is in, starting at 1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(288, 328)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(345, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "2. Vector Space Data"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 328)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(249, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "1. System Files Folder"
        '
        'frmVectorAnalysis
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(668, 614)
        Me.Controls.Add(Me.chkCDF)
        Me.Controls.Add(Me.chkCDI)
        Me.Controls.Add(Me.chkCMI)
        Me.Controls.Add(Me.chkReportAverageWeightsForEachSetOfDomains)
        Me.Controls.Add(Me.txtResultsFileName)
        Me.Controls.Add(Me.txtSubsetOfDomains)
        Me.Controls.Add(Me.chkReportForWholeSet)
        Me.Controls.Add(Me.cmdReportWordWeightsForSet)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(11, 11)
        Me.Name = "frmVectorAnalysis"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Vector Analysis"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
