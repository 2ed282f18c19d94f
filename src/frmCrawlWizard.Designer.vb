Partial Class frmCrawlWizard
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
    Public WithEvents txtMessage As System.Windows.Forms.TextBox
    Public WithEvents txtEmail As System.Windows.Forms.TextBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdOK1 As System.Windows.Forms.Button
    Public WithEvents txtSaveDataFolder As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents fraStartup As System.Windows.Forms.GroupBox
    Public WithEvents txtURL As System.Windows.Forms.TextBox
    Public WithEvents cmdStartNewCrawl As System.Windows.Forms.Button
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Public WithEvents lstCrawls As System.Windows.Forms.ListBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Line1 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents fraCrawls As System.Windows.Forms.GroupBox
    Public WithEvents txtNewProjectName As System.Windows.Forms.TextBox
    Public WithEvents cmdStartNewProject As System.Windows.Forms.Button
    Public WithEvents lstProjects As System.Windows.Forms.ListBox
    Public WithEvents lblInfo As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents fraProjects As System.Windows.Forms.GroupBox
    Friend WithEvents ofdOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdQuit As System.Windows.Forms.Button
    Public WithEvents cmdExit2 As System.Windows.Forms.Button
    Friend WithEvents cmdSocSciBotTools As System.Windows.Forms.Button
    Friend WithEvents cmdStartCyclist As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmdGoToGrapher As System.Windows.Forms.Button
    Friend WithEvents chkMultipleCrawls As System.Windows.Forms.CheckBox
    Public WithEvents lblEnterHomePage As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Public WithEvents ttToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents llbHelp As System.Windows.Forms.LinkLabel
    Public WithEvents lblOR As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents llbHelp2 As System.Windows.Forms.LinkLabel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCrawlWizard))
        Me.ttToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.fraStartup = New System.Windows.Forms.GroupBox
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdOK1 = New System.Windows.Forms.Button
        Me.txtSaveDataFolder = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.fraCrawls = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblOR = New System.Windows.Forms.Label
        Me.llbHelp = New System.Windows.Forms.LinkLabel
        Me.chkMultipleCrawls = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmdStartCyclist = New System.Windows.Forms.Button
        Me.cmdSocSciBotTools = New System.Windows.Forms.Button
        Me.cmdExit2 = New System.Windows.Forms.Button
        Me.cmdStartNewCrawl = New System.Windows.Forms.Button
        Me.cmdBack = New System.Windows.Forms.Button
        Me.lstCrawls = New System.Windows.Forms.ListBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.lblEnterHomePage = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.fraProjects = New System.Windows.Forms.GroupBox
        Me.llbHelp2 = New System.Windows.Forms.LinkLabel
        Me.lblVersion = New System.Windows.Forms.Label
        Me.cmdGoToGrapher = New System.Windows.Forms.Button
        Me.cmdQuit = New System.Windows.Forms.Button
        Me.txtNewProjectName = New System.Windows.Forms.TextBox
        Me.cmdStartNewProject = New System.Windows.Forms.Button
        Me.lstProjects = New System.Windows.Forms.ListBox
        Me.lblInfo = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ofdOpenFile = New System.Windows.Forms.OpenFileDialog
        Me.fraStartup.SuspendLayout()
        Me.fraCrawls.SuspendLayout()
        Me.fraProjects.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtURL
        '
        Me.txtURL.AcceptsReturn = True
        Me.txtURL.BackColor = System.Drawing.SystemColors.Window
        Me.txtURL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtURL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtURL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtURL.Location = New System.Drawing.Point(16, 94)
        Me.txtURL.MaxLength = 0
        Me.txtURL.Name = "txtURL"
        Me.txtURL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtURL.Size = New System.Drawing.Size(464, 22)
        Me.txtURL.TabIndex = 16
        Me.txtURL.Text = "http://www."
        Me.ttToolTip.SetToolTip(Me.txtURL, "Do not edit this if downloading multiple sites simultaneously")
        '
        'fraStartup
        '
        Me.fraStartup.BackColor = System.Drawing.SystemColors.Control
        Me.fraStartup.Controls.Add(Me.txtMessage)
        Me.fraStartup.Controls.Add(Me.txtEmail)
        Me.fraStartup.Controls.Add(Me.cmdExit)
        Me.fraStartup.Controls.Add(Me.cmdOK1)
        Me.fraStartup.Controls.Add(Me.txtSaveDataFolder)
        Me.fraStartup.Controls.Add(Me.Label10)
        Me.fraStartup.Controls.Add(Me.Label9)
        Me.fraStartup.Controls.Add(Me.Label8)
        Me.fraStartup.Controls.Add(Me.Label7)
        Me.fraStartup.Controls.Add(Me.Label3)
        Me.fraStartup.Controls.Add(Me.Label2)
        Me.fraStartup.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraStartup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraStartup.Location = New System.Drawing.Point(48, 408)
        Me.fraStartup.Name = "fraStartup"
        Me.fraStartup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraStartup.Size = New System.Drawing.Size(577, 457)
        Me.fraStartup.TabIndex = 5
        Me.fraStartup.TabStop = False
        Me.fraStartup.Visible = False
        '
        'txtMessage
        '
        Me.txtMessage.AcceptsReturn = True
        Me.txtMessage.BackColor = System.Drawing.SystemColors.Window
        Me.txtMessage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMessage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMessage.Location = New System.Drawing.Point(120, 352)
        Me.txtMessage.MaxLength = 0
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMessage.Size = New System.Drawing.Size(433, 22)
        Me.txtMessage.TabIndex = 26
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsReturn = True
        Me.txtEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmail.Location = New System.Drawing.Point(112, 232)
        Me.txtEmail.MaxLength = 0
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmail.Size = New System.Drawing.Size(441, 22)
        Me.txtEmail.TabIndex = 21
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(8, 408)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(89, 33)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdOK1
        '
        Me.cmdOK1.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK1.Location = New System.Drawing.Point(480, 408)
        Me.cmdOK1.Name = "cmdOK1"
        Me.cmdOK1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK1.Size = New System.Drawing.Size(89, 33)
        Me.cmdOK1.TabIndex = 9
        Me.cmdOK1.Text = "OK"
        Me.cmdOK1.UseVisualStyleBackColor = False
        '
        'txtSaveDataFolder
        '
        Me.txtSaveDataFolder.AcceptsReturn = True
        Me.txtSaveDataFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtSaveDataFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSaveDataFolder.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaveDataFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSaveDataFolder.Location = New System.Drawing.Point(112, 96)
        Me.txtSaveDataFolder.MaxLength = 0
        Me.txtSaveDataFolder.Name = "txtSaveDataFolder"
        Me.txtSaveDataFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSaveDataFolder.Size = New System.Drawing.Size(441, 22)
        Me.txtSaveDataFolder.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(120, 280)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(433, 64)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = resources.GetString("Label10.Text")
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(16, 344)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(89, 48)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Your message (optional):"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(112, 128)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(441, 96)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 232)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(97, 32)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Your email address:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(16, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(89, 32)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Suggested folder:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(40, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(504, 56)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "This seems to be your first use of this program. You need to select a folder on y" & _
            "our computer  to save all of your crawl data to. If the folder below is not OK, p" & _
            "lease change to a different one."
        '
        'fraCrawls
        '
        Me.fraCrawls.BackColor = System.Drawing.SystemColors.Control
        Me.fraCrawls.Controls.Add(Me.cmdSocSciBotTools)
        Me.fraCrawls.Controls.Add(Me.Label15)
        Me.fraCrawls.Controls.Add(Me.Label14)
        Me.fraCrawls.Controls.Add(Me.lblOR)
        Me.fraCrawls.Controls.Add(Me.llbHelp)
        Me.fraCrawls.Controls.Add(Me.chkMultipleCrawls)
        Me.fraCrawls.Controls.Add(Me.Label13)
        Me.fraCrawls.Controls.Add(Me.Label12)
        Me.fraCrawls.Controls.Add(Me.cmdStartCyclist)
        Me.fraCrawls.Controls.Add(Me.cmdExit2)
        Me.fraCrawls.Controls.Add(Me.txtURL)
        Me.fraCrawls.Controls.Add(Me.cmdStartNewCrawl)
        Me.fraCrawls.Controls.Add(Me.cmdBack)
        Me.fraCrawls.Controls.Add(Me.lstCrawls)
        Me.fraCrawls.Controls.Add(Me.Label11)
        Me.fraCrawls.Controls.Add(Me.Line1)
        Me.fraCrawls.Controls.Add(Me.lblEnterHomePage)
        Me.fraCrawls.Controls.Add(Me.Label5)
        Me.fraCrawls.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCrawls.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCrawls.Location = New System.Drawing.Point(528, 8)
        Me.fraCrawls.Name = "fraCrawls"
        Me.fraCrawls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCrawls.Size = New System.Drawing.Size(508, 744)
        Me.fraCrawls.TabIndex = 3
        Me.fraCrawls.TabStop = False
        Me.fraCrawls.Text = "Project X"
        Me.fraCrawls.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(5, 243)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(49, 42)
        Me.Label15.TabIndex = 37
        Me.Label15.Text = "2."
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(6, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 42)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "1."
        '
        'lblOR
        '
        Me.lblOR.BackColor = System.Drawing.SystemColors.Control
        Me.lblOR.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOR.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOR.Location = New System.Drawing.Point(239, 119)
        Me.lblOR.Name = "lblOR"
        Me.lblOR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOR.Size = New System.Drawing.Size(38, 17)
        Me.lblOR.TabIndex = 35
        Me.lblOR.Text = "OR"
        '
        'llbHelp
        '
        Me.llbHelp.Location = New System.Drawing.Point(79, 664)
        Me.llbHelp.Name = "llbHelp"
        Me.llbHelp.Size = New System.Drawing.Size(352, 16)
        Me.llbHelp.TabIndex = 34
        Me.llbHelp.TabStop = True
        Me.llbHelp.Text = "SocSciBot Online Tutorials and Help"
        Me.llbHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkMultipleCrawls
        '
        Me.chkMultipleCrawls.Location = New System.Drawing.Point(61, 144)
        Me.chkMultipleCrawls.Name = "chkMultipleCrawls"
        Me.chkMultipleCrawls.Size = New System.Drawing.Size(421, 19)
        Me.chkMultipleCrawls.TabIndex = 33
        Me.chkMultipleCrawls.Text = "Download multiple sites/URLs in one crawl (not for text analysis)"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(58, 248)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(431, 32)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "STEP 2b. Analyse web sites when all crawls are finished. [You can add crawls to th" & _
            "e project after. Do not analyse a project during a crawl.]"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(55, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(434, 43)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "STEP 2a.  Crawl your sites individually or simultaneously.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Crawl sites individ" & _
            "ually if they are big or if you want to do a text analysis."
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdStartCyclist
        '
        Me.cmdStartCyclist.Image = CType(resources.GetObject("cmdStartCyclist.Image"), System.Drawing.Image)
        Me.cmdStartCyclist.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStartCyclist.Location = New System.Drawing.Point(264, 288)
        Me.cmdStartCyclist.Name = "cmdStartCyclist"
        Me.cmdStartCyclist.Size = New System.Drawing.Size(217, 56)
        Me.cmdStartCyclist.TabIndex = 30
        Me.cmdStartCyclist.Text = "Analyse TEXT" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with Cyclist"
        '
        'cmdSocSciBotTools
        '
        Me.cmdSocSciBotTools.Image = CType(resources.GetObject("cmdSocSciBotTools.Image"), System.Drawing.Image)
        Me.cmdSocSciBotTools.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSocSciBotTools.Location = New System.Drawing.Point(20, 288)
        Me.cmdSocSciBotTools.Name = "cmdSocSciBotTools"
        Me.cmdSocSciBotTools.Size = New System.Drawing.Size(224, 56)
        Me.cmdSocSciBotTools.TabIndex = 29
        Me.cmdSocSciBotTools.Text = "Analyse LINKS" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with SocSciBot Tools"
        '
        'cmdExit2
        '
        Me.cmdExit2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit2.Location = New System.Drawing.Point(263, 696)
        Me.cmdExit2.Name = "cmdExit2"
        Me.cmdExit2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit2.Size = New System.Drawing.Size(217, 33)
        Me.cmdExit2.TabIndex = 19
        Me.cmdExit2.Text = "Exit"
        Me.cmdExit2.UseVisualStyleBackColor = False
        '
        'cmdStartNewCrawl
        '
        Me.cmdStartNewCrawl.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStartNewCrawl.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStartNewCrawl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStartNewCrawl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStartNewCrawl.Image = CType(resources.GetObject("cmdStartNewCrawl.Image"), System.Drawing.Image)
        Me.cmdStartNewCrawl.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStartNewCrawl.Location = New System.Drawing.Point(147, 169)
        Me.cmdStartNewCrawl.Name = "cmdStartNewCrawl"
        Me.cmdStartNewCrawl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStartNewCrawl.Size = New System.Drawing.Size(216, 56)
        Me.cmdStartNewCrawl.TabIndex = 15
        Me.cmdStartNewCrawl.Text = "Crawl Site(s)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with SocSciBot"
        Me.cmdStartNewCrawl.UseVisualStyleBackColor = False
        '
        'cmdBack
        '
        Me.cmdBack.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBack.Location = New System.Drawing.Point(20, 696)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBack.Size = New System.Drawing.Size(224, 33)
        Me.cmdBack.TabIndex = 11
        Me.cmdBack.Text = "Choose different project"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'lstCrawls
        '
        Me.lstCrawls.BackColor = System.Drawing.SystemColors.Window
        Me.lstCrawls.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstCrawls.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCrawls.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstCrawls.ItemHeight = 16
        Me.lstCrawls.Location = New System.Drawing.Point(16, 387)
        Me.lstCrawls.Name = "lstCrawls"
        Me.lstCrawls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstCrawls.Size = New System.Drawing.Size(465, 244)
        Me.lstCrawls.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(16, 361)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(464, 24)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Completed crawls - Click to delete"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(9, 240)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(480, 1)
        Me.Line1.TabIndex = 28
        '
        'lblEnterHomePage
        '
        Me.lblEnterHomePage.BackColor = System.Drawing.SystemColors.Control
        Me.lblEnterHomePage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEnterHomePage.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnterHomePage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEnterHomePage.Location = New System.Drawing.Point(16, 66)
        Me.lblEnterHomePage.Name = "lblEnterHomePage"
        Me.lblEnterHomePage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEnterHomePage.Size = New System.Drawing.Size(472, 25)
        Me.lblEnterHomePage.TabIndex = 18
        Me.lblEnterHomePage.Text = "Enter site home page or other starting URL:"
        Me.lblEnterHomePage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(28, 638)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(449, 23)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "  **Warning: deleted crawls cannot be recovered!**"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'fraProjects
        '
        Me.fraProjects.BackColor = System.Drawing.SystemColors.Control
        Me.fraProjects.Controls.Add(Me.llbHelp2)
        Me.fraProjects.Controls.Add(Me.lblVersion)
        Me.fraProjects.Controls.Add(Me.cmdGoToGrapher)
        Me.fraProjects.Controls.Add(Me.cmdQuit)
        Me.fraProjects.Controls.Add(Me.txtNewProjectName)
        Me.fraProjects.Controls.Add(Me.cmdStartNewProject)
        Me.fraProjects.Controls.Add(Me.lstProjects)
        Me.fraProjects.Controls.Add(Me.lblInfo)
        Me.fraProjects.Controls.Add(Me.Label4)
        Me.fraProjects.Controls.Add(Me.Label1)
        Me.fraProjects.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraProjects.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraProjects.Location = New System.Drawing.Point(16, 16)
        Me.fraProjects.Name = "fraProjects"
        Me.fraProjects.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraProjects.Size = New System.Drawing.Size(497, 672)
        Me.fraProjects.TabIndex = 0
        Me.fraProjects.TabStop = False
        Me.fraProjects.Text = "Existing Projects"
        Me.fraProjects.Visible = False
        '
        'llbHelp2
        '
        Me.llbHelp2.Location = New System.Drawing.Point(48, 648)
        Me.llbHelp2.Name = "llbHelp2"
        Me.llbHelp2.Size = New System.Drawing.Size(352, 16)
        Me.llbHelp2.TabIndex = 36
        Me.llbHelp2.TabStop = True
        Me.llbHelp2.Text = "SocSciBot Online Tutorials and Help"
        Me.llbHelp2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(8, 632)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(448, 16)
        Me.lblVersion.TabIndex = 35
        '
        'cmdGoToGrapher
        '
        Me.cmdGoToGrapher.Location = New System.Drawing.Point(136, 584)
        Me.cmdGoToGrapher.Name = "cmdGoToGrapher"
        Me.cmdGoToGrapher.Size = New System.Drawing.Size(144, 40)
        Me.cmdGoToGrapher.TabIndex = 34
        Me.cmdGoToGrapher.Text = "Go to graph drawing program"
        '
        'cmdQuit
        '
        Me.cmdQuit.Location = New System.Drawing.Point(8, 600)
        Me.cmdQuit.Name = "cmdQuit"
        Me.cmdQuit.Size = New System.Drawing.Size(120, 24)
        Me.cmdQuit.TabIndex = 29
        Me.cmdQuit.Text = "Exit"
        '
        'txtNewProjectName
        '
        Me.txtNewProjectName.AcceptsReturn = True
        Me.txtNewProjectName.BackColor = System.Drawing.SystemColors.Window
        Me.txtNewProjectName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNewProjectName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewProjectName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNewProjectName.Location = New System.Drawing.Point(192, 544)
        Me.txtNewProjectName.MaxLength = 0
        Me.txtNewProjectName.Name = "txtNewProjectName"
        Me.txtNewProjectName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNewProjectName.Size = New System.Drawing.Size(168, 20)
        Me.txtNewProjectName.TabIndex = 14
        '
        'cmdStartNewProject
        '
        Me.cmdStartNewProject.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStartNewProject.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStartNewProject.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStartNewProject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStartNewProject.Location = New System.Drawing.Point(368, 536)
        Me.cmdStartNewProject.Name = "cmdStartNewProject"
        Me.cmdStartNewProject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStartNewProject.Size = New System.Drawing.Size(105, 41)
        Me.cmdStartNewProject.TabIndex = 13
        Me.cmdStartNewProject.Text = "Start new project"
        Me.cmdStartNewProject.UseVisualStyleBackColor = False
        '
        'lstProjects
        '
        Me.lstProjects.BackColor = System.Drawing.SystemColors.Window
        Me.lstProjects.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstProjects.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstProjects.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstProjects.ItemHeight = 16
        Me.lstProjects.Location = New System.Drawing.Point(16, 40)
        Me.lstProjects.Name = "lstProjects"
        Me.lstProjects.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstProjects.Size = New System.Drawing.Size(465, 484)
        Me.lstProjects.TabIndex = 1
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInfo.Location = New System.Drawing.Point(296, 592)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInfo.Size = New System.Drawing.Size(184, 33)
        Me.lblInfo.TabIndex = 28
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 528)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(176, 48)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "To start a new project, enter name and click the 'Start new project' button"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(40, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(424, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Click on a project to select it - or type in a new project name below"
        '
        'frmCrawlWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1064, 886)
        Me.ControlBox = False
        Me.Controls.Add(Me.fraCrawls)
        Me.Controls.Add(Me.fraProjects)
        Me.Controls.Add(Me.fraStartup)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmCrawlWizard"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Project Selection Wizard"
        Me.fraStartup.ResumeLayout(False)
        Me.fraStartup.PerformLayout()
        Me.fraCrawls.ResumeLayout(False)
        Me.fraCrawls.PerformLayout()
        Me.fraProjects.ResumeLayout(False)
        Me.fraProjects.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
