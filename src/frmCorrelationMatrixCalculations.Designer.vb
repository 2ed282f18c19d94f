<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCorrelationMatrixCalculations
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents cmdCalculateGroupInterIntraClusterSimilarityStatistics As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents ttToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ofdOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sfdSave As System.Windows.Forms.SaveFileDialog
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ttToolTip = New System.Windows.Forms.ToolTip(components)
        Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ofdOpen = New System.Windows.Forms.OpenFileDialog
        Me.sfdSave = New System.Windows.Forms.SaveFileDialog
        Me.SuspendLayout()
        '
        'cmdCalculateGroupInterIntraClusterSimilarityStatistics
        '
        Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics.Location = New System.Drawing.Point(48, 152)
        Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics.Name = "cmdCalculateGroupInterIntraClusterSimilarityStatistics"
        Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics.Size = New System.Drawing.Size(281, 33)
        Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics.TabIndex = 8
        Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics.Text = "Calculate Group Inter/Intra Cluster Similarity Statistics"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(48, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(65, 17)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Groups table"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(56, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(337, 17)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Domain name table >> Domain list.txt from system subfolder!!"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(56, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(89, 17)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Correlation matrix"
        '
        'frmCorrelationMatrixCalculations
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(735, 606)
        Me.Controls.Add(Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmCorrelationMatrixCalculations"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Calculations with Existing Correlation Matrices"
        Me.ResumeLayout(False)

    End Sub
End Class
