<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileProgramOptions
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
	Public WithEvents txtSaveDataFolder As System.Windows.Forms.TextBox
	Public WithEvents cmdCancelChanges As System.Windows.Forms.Button
	Public WithEvents cmdDone As System.Windows.Forms.Button
	Public WithEvents cmdChangeExcel As System.Windows.Forms.Button
	Public WithEvents cmdChangePajek As System.Windows.Forms.Button
	Public WithEvents txtExcelLocation As System.Windows.Forms.TextBox
	Public WithEvents txtPajekLocation As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtSaveDataFolder = New System.Windows.Forms.TextBox
        Me.cmdCancelChanges = New System.Windows.Forms.Button
        Me.cmdDone = New System.Windows.Forms.Button
        Me.cmdChangeExcel = New System.Windows.Forms.Button
        Me.cmdChangePajek = New System.Windows.Forms.Button
        Me.txtExcelLocation = New System.Windows.Forms.TextBox
        Me.txtPajekLocation = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.ofdOpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtSaveDataFolder
        '
        Me.txtSaveDataFolder.AcceptsReturn = True
        Me.txtSaveDataFolder.AutoSize = False
        Me.txtSaveDataFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtSaveDataFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSaveDataFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaveDataFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSaveDataFolder.Location = New System.Drawing.Point(16, 184)
        Me.txtSaveDataFolder.MaxLength = 0
        Me.txtSaveDataFolder.Name = "txtSaveDataFolder"
        Me.txtSaveDataFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSaveDataFolder.Size = New System.Drawing.Size(457, 25)
        Me.txtSaveDataFolder.TabIndex = 8
        Me.txtSaveDataFolder.Text = "data files location"
        '
        'cmdCancelChanges
        '
        Me.cmdCancelChanges.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelChanges.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancelChanges.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelChanges.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelChanges.Location = New System.Drawing.Point(168, 232)
        Me.cmdCancelChanges.Name = "cmdCancelChanges"
        Me.cmdCancelChanges.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancelChanges.Size = New System.Drawing.Size(161, 41)
        Me.cmdCancelChanges.TabIndex = 7
        Me.cmdCancelChanges.Text = "Cancel Changes"
        '
        'cmdDone
        '
        Me.cmdDone.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDone.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDone.Location = New System.Drawing.Point(344, 232)
        Me.cmdDone.Name = "cmdDone"
        Me.cmdDone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDone.Size = New System.Drawing.Size(273, 41)
        Me.cmdDone.TabIndex = 4
        Me.cmdDone.Text = "Save These Changes Permanently and Close Form"
        '
        'cmdChangeExcel
        '
        Me.cmdChangeExcel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdChangeExcel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdChangeExcel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChangeExcel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdChangeExcel.Location = New System.Drawing.Point(496, 112)
        Me.cmdChangeExcel.Name = "cmdChangeExcel"
        Me.cmdChangeExcel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdChangeExcel.Size = New System.Drawing.Size(129, 25)
        Me.cmdChangeExcel.TabIndex = 3
        Me.cmdChangeExcel.Text = "Change Excel Location"
        '
        'cmdChangePajek
        '
        Me.cmdChangePajek.BackColor = System.Drawing.SystemColors.Control
        Me.cmdChangePajek.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdChangePajek.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChangePajek.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdChangePajek.Location = New System.Drawing.Point(496, 40)
        Me.cmdChangePajek.Name = "cmdChangePajek"
        Me.cmdChangePajek.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdChangePajek.Size = New System.Drawing.Size(129, 25)
        Me.cmdChangePajek.TabIndex = 2
        Me.cmdChangePajek.Text = "Change Pajek Location"
        '
        'txtExcelLocation
        '
        Me.txtExcelLocation.AcceptsReturn = True
        Me.txtExcelLocation.AutoSize = False
        Me.txtExcelLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtExcelLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtExcelLocation.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExcelLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExcelLocation.Location = New System.Drawing.Point(16, 112)
        Me.txtExcelLocation.MaxLength = 0
        Me.txtExcelLocation.Name = "txtExcelLocation"
        Me.txtExcelLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExcelLocation.Size = New System.Drawing.Size(473, 25)
        Me.txtExcelLocation.TabIndex = 1
        Me.txtExcelLocation.Text = "Excel"
        '
        'txtPajekLocation
        '
        Me.txtPajekLocation.AcceptsReturn = True
        Me.txtPajekLocation.AutoSize = False
        Me.txtPajekLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtPajekLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPajekLocation.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPajekLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPajekLocation.Location = New System.Drawing.Point(16, 40)
        Me.txtPajekLocation.MaxLength = 0
        Me.txtPajekLocation.Name = "txtPajekLocation"
        Me.txtPajekLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPajekLocation.Size = New System.Drawing.Size(473, 25)
        Me.txtPajekLocation.TabIndex = 0
        Me.txtPajekLocation.Text = "Pajek"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 168)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(473, 17)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "The location of the project files. WARNING!!! CHANGING THIS LOOSES ALL YOUR DATA!!" & _
            ""
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(16, 96)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(441, 17)
        Me._Label1_1.TabIndex = 6
        Me._Label1_1.Text = "Current Excel  Location (if any)"
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(16, 16)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(441, 17)
        Me._Label1_0.TabIndex = 5
        Me._Label1_0.Text = "Current Pajek Location (if any)"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(520, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 48)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Don't use this if you have non-standard ini file options like proxy servers"
        '
        'frmFileProgramOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(638, 293)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSaveDataFolder)
        Me.Controls.Add(Me.txtExcelLocation)
        Me.Controls.Add(Me.txtPajekLocation)
        Me.Controls.Add(Me.cmdCancelChanges)
        Me.Controls.Add(Me.cmdDone)
        Me.Controls.Add(Me.cmdChangeExcel)
        Me.Controls.Add(Me.cmdChangePajek)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me._Label1_1)
        Me.Controls.Add(Me._Label1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmFileProgramOptions"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Program Options"
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents ofdOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region 
End Class
