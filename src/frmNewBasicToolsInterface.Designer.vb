Partial Class frmNewBasicToolsInterface
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

	Friend WithEvents tclMainTabSet As System.Windows.Forms.TabControl
	Friend WithEvents tabMainReports As System.Windows.Forms.TabPage
    Friend WithEvents tabRawDataFiles As System.Windows.Forms.TabPage
    Friend WithEvents tabLinkStructureFilesWithCurrentOptions As System.Windows.Forms.TabPage
    Friend WithEvents tabPajekMatrix As System.Windows.Forms.TabPage
    Friend WithEvents tabPajekMatricesForSites As System.Windows.Forms.TabPage
    Public WithEvents lblProject As System.Windows.Forms.Label
    Public WithEvents lstMainReports As System.Windows.Forms.ListBox
    Public WithEvents lstProcessedLinkStructureFiles As System.Windows.Forms.ListBox
    Public WithEvents lstPajekMatrices As System.Windows.Forms.ListBox
    Public WithEvents lblSubProject As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents txtMainReportsInfo As System.Windows.Forms.TextBox
    Public WithEvents cmdViewMainReport As System.Windows.Forms.Button
    Public WithEvents cmdViewMainReportInExcel As System.Windows.Forms.Button
    Public WithEvents lstRawLinkStructureFiles As System.Windows.Forms.ListBox
    Friend WithEvents mnuTools As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSelectTypeOfLinksToIncludeInReports As System.Windows.Forms.MenuItem
    Friend WithEvents cmdCalculatePajekProjectMatrix As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdCalculatePajekMatrices As System.Windows.Forms.Button
    Public WithEvents lstPajekMatrix As System.Windows.Forms.ListBox
    Friend WithEvents mnuAddBanned As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents mnuProgramLocations As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdViewAsHTML As System.Windows.Forms.Button
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGoToMySpacePofiles As System.Windows.Forms.MenuItem
    Friend WithEvents optNetworkWholeLoadPajek As System.Windows.Forms.RadioButton
    Friend WithEvents optNetworkWholeLoadSocSciBot As System.Windows.Forms.RadioButton
    Friend WithEvents optNetworkWholeLoadNotepad As System.Windows.Forms.RadioButton
    Friend WithEvents optNetworkSiteLoadPajek As System.Windows.Forms.RadioButton
    Friend WithEvents optNetworkSiteLoadSocSciBot As System.Windows.Forms.RadioButton
    Friend WithEvents optNetworkSiteLoadNotepad As System.Windows.Forms.RadioButton
    Friend WithEvents ttToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents lblProjectName As System.Windows.Forms.Label
    Friend WithEvents tabReportsWithOptions As System.Windows.Forms.TabPage
    Friend WithEvents prgProgress As System.Windows.Forms.ProgressBar
    Public WithEvents lstReportsWithCurrentOptions As System.Windows.Forms.ListBox
    Public WithEvents cmdViewExtraReport As System.Windows.Forms.Button
    Public WithEvents txtExtraReportsInfo As System.Windows.Forms.TextBox
    Public WithEvents cmdViewExtraReportInExcel As System.Windows.Forms.Button
    Friend WithEvents cmdViewExtraAsHTML As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents mnuSplitProjectIntoTwoByLinks As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents ofdOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAboutSocSciBot As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAboutCrawl As System.Windows.Forms.MenuItem
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents mnuLoadBlankNetwork As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOnlineHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRecalculateLinkReports As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmdShowPajekSiteNetwork As System.Windows.Forms.Button
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewBasicToolsInterface))
        Me.tclMainTabSet = New System.Windows.Forms.TabControl
        Me.tabMainReports = New System.Windows.Forms.TabPage
        Me.cmdViewAsHTML = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdViewMainReport = New System.Windows.Forms.Button
        Me.cmdViewMainReportInExcel = New System.Windows.Forms.Button
        Me.txtMainReportsInfo = New System.Windows.Forms.TextBox
        Me.lstMainReports = New System.Windows.Forms.ListBox
        Me.lblProject = New System.Windows.Forms.Label
        Me.tabPajekMatricesForSites = New System.Windows.Forms.TabPage
        Me.Label10 = New System.Windows.Forms.Label
        Me.optNetworkSiteLoadNotepad = New System.Windows.Forms.RadioButton
        Me.optNetworkSiteLoadSocSciBot = New System.Windows.Forms.RadioButton
        Me.optNetworkSiteLoadPajek = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmdCalculatePajekMatrices = New System.Windows.Forms.Button
        Me.lstPajekMatrices = New System.Windows.Forms.ListBox
        Me.tabPajekMatrix = New System.Windows.Forms.TabPage
        Me.Label9 = New System.Windows.Forms.Label
        Me.optNetworkWholeLoadNotepad = New System.Windows.Forms.RadioButton
        Me.optNetworkWholeLoadSocSciBot = New System.Windows.Forms.RadioButton
        Me.optNetworkWholeLoadPajek = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdCalculatePajekProjectMatrix = New System.Windows.Forms.Button
        Me.lstPajekMatrix = New System.Windows.Forms.ListBox
        Me.tabReportsWithOptions = New System.Windows.Forms.TabPage
        Me.txtExtraReportsInfo = New System.Windows.Forms.TextBox
        Me.cmdViewExtraAsHTML = New System.Windows.Forms.Button
        Me.cmdViewExtraReportInExcel = New System.Windows.Forms.Button
        Me.cmdViewExtraReport = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.lstReportsWithCurrentOptions = New System.Windows.Forms.ListBox
        Me.tabLinkStructureFilesWithCurrentOptions = New System.Windows.Forms.TabPage
        Me.Label4 = New System.Windows.Forms.Label
        Me.lstProcessedLinkStructureFiles = New System.Windows.Forms.ListBox
        Me.tabRawDataFiles = New System.Windows.Forms.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.lstRawLinkStructureFiles = New System.Windows.Forms.ListBox
        Me.lblSubProject = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.mnuTools = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuProgramLocations = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuLoadBlankNetwork = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuRecalculateLinkReports = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuSelectTypeOfLinksToIncludeInReports = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuAddBanned = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuSplitProjectIntoTwoByLinks = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuGoToMySpacePofiles = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuOnlineHelp = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuAboutCrawl = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mnuAboutSocSciBot = New System.Windows.Forms.MenuItem
        Me.ttToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblProjectName = New System.Windows.Forms.Label
        Me.prgProgress = New System.Windows.Forms.ProgressBar
        Me.ofdOpenFile = New System.Windows.Forms.OpenFileDialog
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmdShowPajekSiteNetwork = New System.Windows.Forms.Button
        Me.tclMainTabSet.SuspendLayout()
        Me.tabMainReports.SuspendLayout()
        Me.tabPajekMatricesForSites.SuspendLayout()
        Me.tabPajekMatrix.SuspendLayout()
        Me.tabReportsWithOptions.SuspendLayout()
        Me.tabLinkStructureFilesWithCurrentOptions.SuspendLayout()
        Me.tabRawDataFiles.SuspendLayout()
        Me.SuspendLayout()
        '
        'tclMainTabSet
        '
        Me.tclMainTabSet.Controls.Add(Me.tabMainReports)
        Me.tclMainTabSet.Controls.Add(Me.tabPajekMatricesForSites)
        Me.tclMainTabSet.Controls.Add(Me.tabPajekMatrix)
        Me.tclMainTabSet.Controls.Add(Me.tabReportsWithOptions)
        Me.tclMainTabSet.Controls.Add(Me.tabLinkStructureFilesWithCurrentOptions)
        Me.tclMainTabSet.Controls.Add(Me.tabRawDataFiles)
        Me.tclMainTabSet.Location = New System.Drawing.Point(16, 176)
        Me.tclMainTabSet.Name = "tclMainTabSet"
        Me.tclMainTabSet.SelectedIndex = 0
        Me.tclMainTabSet.Size = New System.Drawing.Size(872, 400)
        Me.tclMainTabSet.TabIndex = 0
        '
        'tabMainReports
        '
        Me.tabMainReports.Controls.Add(Me.Label11)
        Me.tabMainReports.Controls.Add(Me.cmdShowPajekSiteNetwork)
        Me.tabMainReports.Controls.Add(Me.cmdViewAsHTML)
        Me.tabMainReports.Controls.Add(Me.Label1)
        Me.tabMainReports.Controls.Add(Me.cmdViewMainReport)
        Me.tabMainReports.Controls.Add(Me.cmdViewMainReportInExcel)
        Me.tabMainReports.Controls.Add(Me.txtMainReportsInfo)
        Me.tabMainReports.Controls.Add(Me.lstMainReports)
        Me.tabMainReports.Controls.Add(Me.lblProject)
        Me.tabMainReports.Location = New System.Drawing.Point(4, 22)
        Me.tabMainReports.Name = "tabMainReports"
        Me.tabMainReports.Size = New System.Drawing.Size(864, 374)
        Me.tabMainReports.TabIndex = 0
        Me.tabMainReports.Text = "Main Reports"
        '
        'cmdViewAsHTML
        '
        Me.cmdViewAsHTML.Image = CType(resources.GetObject("cmdViewAsHTML.Image"), System.Drawing.Image)
        Me.cmdViewAsHTML.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdViewAsHTML.Location = New System.Drawing.Point(704, 48)
        Me.cmdViewAsHTML.Name = "cmdViewAsHTML"
        Me.cmdViewAsHTML.Size = New System.Drawing.Size(136, 56)
        Me.cmdViewAsHTML.TabIndex = 17
        Me.cmdViewAsHTML.Text = "  View in Internet Explorer"
        Me.cmdViewAsHTML.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdViewAsHTML.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(704, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 131)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "These files contain the main results of the link analysis. Additional results and" & _
            " information is in the other tabs."
        '
        'cmdViewMainReport
        '
        Me.cmdViewMainReport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdViewMainReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdViewMainReport.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewMainReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdViewMainReport.Image = CType(resources.GetObject("cmdViewMainReport.Image"), System.Drawing.Image)
        Me.cmdViewMainReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdViewMainReport.Location = New System.Drawing.Point(440, 48)
        Me.cmdViewMainReport.Name = "cmdViewMainReport"
        Me.cmdViewMainReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdViewMainReport.Size = New System.Drawing.Size(121, 56)
        Me.cmdViewMainReport.TabIndex = 14
        Me.cmdViewMainReport.Text = "View report"
        Me.cmdViewMainReport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdViewMainReport.UseVisualStyleBackColor = False
        Me.cmdViewMainReport.Visible = False
        '
        'cmdViewMainReportInExcel
        '
        Me.cmdViewMainReportInExcel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdViewMainReportInExcel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdViewMainReportInExcel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewMainReportInExcel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdViewMainReportInExcel.Image = CType(resources.GetObject("cmdViewMainReportInExcel.Image"), System.Drawing.Image)
        Me.cmdViewMainReportInExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdViewMainReportInExcel.Location = New System.Drawing.Point(576, 48)
        Me.cmdViewMainReportInExcel.Name = "cmdViewMainReportInExcel"
        Me.cmdViewMainReportInExcel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdViewMainReportInExcel.Size = New System.Drawing.Size(120, 56)
        Me.cmdViewMainReportInExcel.TabIndex = 15
        Me.cmdViewMainReportInExcel.Text = "View in Excel"
        Me.cmdViewMainReportInExcel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdViewMainReportInExcel.UseVisualStyleBackColor = False
        Me.cmdViewMainReportInExcel.Visible = False
        '
        'txtMainReportsInfo
        '
        Me.txtMainReportsInfo.AcceptsReturn = True
        Me.txtMainReportsInfo.BackColor = System.Drawing.SystemColors.Window
        Me.txtMainReportsInfo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMainReportsInfo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMainReportsInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMainReportsInfo.Location = New System.Drawing.Point(440, 112)
        Me.txtMainReportsInfo.MaxLength = 0
        Me.txtMainReportsInfo.Multiline = True
        Me.txtMainReportsInfo.Name = "txtMainReportsInfo"
        Me.txtMainReportsInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMainReportsInfo.Size = New System.Drawing.Size(257, 248)
        Me.txtMainReportsInfo.TabIndex = 6
        Me.txtMainReportsInfo.Visible = False
        '
        'lstMainReports
        '
        Me.lstMainReports.BackColor = System.Drawing.SystemColors.Window
        Me.lstMainReports.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstMainReports.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMainReports.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstMainReports.ItemHeight = 18
        Me.lstMainReports.Location = New System.Drawing.Point(24, 48)
        Me.lstMainReports.Name = "lstMainReports"
        Me.lstMainReports.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstMainReports.Size = New System.Drawing.Size(408, 310)
        Me.lstMainReports.TabIndex = 5
        '
        'lblProject
        '
        Me.lblProject.BackColor = System.Drawing.SystemColors.Control
        Me.lblProject.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProject.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProject.Location = New System.Drawing.Point(24, 24)
        Me.lblProject.Name = "lblProject"
        Me.lblProject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProject.Size = New System.Drawing.Size(536, 17)
        Me.lblProject.TabIndex = 4
        Me.lblProject.Text = "Available reports (these all ignore the project options): click for more informat" & _
            "ion"
        '
        'tabPajekMatricesForSites
        '
        Me.tabPajekMatricesForSites.Controls.Add(Me.Label10)
        Me.tabPajekMatricesForSites.Controls.Add(Me.optNetworkSiteLoadNotepad)
        Me.tabPajekMatricesForSites.Controls.Add(Me.optNetworkSiteLoadSocSciBot)
        Me.tabPajekMatricesForSites.Controls.Add(Me.optNetworkSiteLoadPajek)
        Me.tabPajekMatricesForSites.Controls.Add(Me.Label7)
        Me.tabPajekMatricesForSites.Controls.Add(Me.cmdCalculatePajekMatrices)
        Me.tabPajekMatricesForSites.Controls.Add(Me.lstPajekMatrices)
        Me.tabPajekMatricesForSites.Location = New System.Drawing.Point(4, 22)
        Me.tabPajekMatricesForSites.Name = "tabPajekMatricesForSites"
        Me.tabPajekMatricesForSites.Size = New System.Drawing.Size(864, 374)
        Me.tabPajekMatricesForSites.TabIndex = 5
        Me.tabPajekMatricesForSites.Text = "Network Diagrams for Individual Sites"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(520, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(328, 104)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "To see different *types* of links - e.g., including/excluding links between pages" & _
            " of the crawled sites, links to sites not crawled - change the Link Type Options" & _
            " using the menu above."
        '
        'optNetworkSiteLoadNotepad
        '
        Me.optNetworkSiteLoadNotepad.Location = New System.Drawing.Point(552, 312)
        Me.optNetworkSiteLoadNotepad.Name = "optNetworkSiteLoadNotepad"
        Me.optNetworkSiteLoadNotepad.Size = New System.Drawing.Size(192, 24)
        Me.optNetworkSiteLoadNotepad.TabIndex = 23
        Me.optNetworkSiteLoadNotepad.Text = "Load Network in Notepad"
        '
        'optNetworkSiteLoadSocSciBot
        '
        Me.optNetworkSiteLoadSocSciBot.Checked = True
        Me.optNetworkSiteLoadSocSciBot.Location = New System.Drawing.Point(552, 288)
        Me.optNetworkSiteLoadSocSciBot.Name = "optNetworkSiteLoadSocSciBot"
        Me.optNetworkSiteLoadSocSciBot.Size = New System.Drawing.Size(240, 24)
        Me.optNetworkSiteLoadSocSciBot.TabIndex = 22
        Me.optNetworkSiteLoadSocSciBot.TabStop = True
        Me.optNetworkSiteLoadSocSciBot.Text = "View Network in SocSciBot Network"
        '
        'optNetworkSiteLoadPajek
        '
        Me.optNetworkSiteLoadPajek.Location = New System.Drawing.Point(552, 264)
        Me.optNetworkSiteLoadPajek.Name = "optNetworkSiteLoadPajek"
        Me.optNetworkSiteLoadPajek.Size = New System.Drawing.Size(192, 24)
        Me.optNetworkSiteLoadPajek.TabIndex = 21
        Me.optNetworkSiteLoadPajek.Text = "Load Network in Pajek"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(520, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(328, 48)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "These are networks (Pajek files) for each site crawled, using current link type o" & _
            "ptions."
        '
        'cmdCalculatePajekMatrices
        '
        Me.cmdCalculatePajekMatrices.Image = CType(resources.GetObject("cmdCalculatePajekMatrices.Image"), System.Drawing.Image)
        Me.cmdCalculatePajekMatrices.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCalculatePajekMatrices.Location = New System.Drawing.Point(616, 208)
        Me.cmdCalculatePajekMatrices.Name = "cmdCalculatePajekMatrices"
        Me.cmdCalculatePajekMatrices.Size = New System.Drawing.Size(160, 40)
        Me.cmdCalculatePajekMatrices.TabIndex = 17
        Me.cmdCalculatePajekMatrices.Text = "Re/Calculate Networks"
        Me.cmdCalculatePajekMatrices.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstPajekMatrices
        '
        Me.lstPajekMatrices.BackColor = System.Drawing.SystemColors.Window
        Me.lstPajekMatrices.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPajekMatrices.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPajekMatrices.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPajekMatrices.ItemHeight = 18
        Me.lstPajekMatrices.Location = New System.Drawing.Point(16, 16)
        Me.lstPajekMatrices.Name = "lstPajekMatrices"
        Me.lstPajekMatrices.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPajekMatrices.Size = New System.Drawing.Size(489, 346)
        Me.lstPajekMatrices.TabIndex = 15
        '
        'tabPajekMatrix
        '
        Me.tabPajekMatrix.Controls.Add(Me.Label9)
        Me.tabPajekMatrix.Controls.Add(Me.optNetworkWholeLoadNotepad)
        Me.tabPajekMatrix.Controls.Add(Me.optNetworkWholeLoadSocSciBot)
        Me.tabPajekMatrix.Controls.Add(Me.optNetworkWholeLoadPajek)
        Me.tabPajekMatrix.Controls.Add(Me.Label6)
        Me.tabPajekMatrix.Controls.Add(Me.Label2)
        Me.tabPajekMatrix.Controls.Add(Me.cmdCalculatePajekProjectMatrix)
        Me.tabPajekMatrix.Controls.Add(Me.lstPajekMatrix)
        Me.tabPajekMatrix.Location = New System.Drawing.Point(4, 22)
        Me.tabPajekMatrix.Name = "tabPajekMatrix"
        Me.tabPajekMatrix.Size = New System.Drawing.Size(864, 374)
        Me.tabPajekMatrix.TabIndex = 4
        Me.tabPajekMatrix.Text = "Network Diagram for Whole Project"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(520, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(328, 104)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = resources.GetString("Label9.Text")
        '
        'optNetworkWholeLoadNotepad
        '
        Me.optNetworkWholeLoadNotepad.Location = New System.Drawing.Point(16, 144)
        Me.optNetworkWholeLoadNotepad.Name = "optNetworkWholeLoadNotepad"
        Me.optNetworkWholeLoadNotepad.Size = New System.Drawing.Size(256, 24)
        Me.optNetworkWholeLoadNotepad.TabIndex = 22
        Me.optNetworkWholeLoadNotepad.Text = "Load Network in Notepad"
        '
        'optNetworkWholeLoadSocSciBot
        '
        Me.optNetworkWholeLoadSocSciBot.Checked = True
        Me.optNetworkWholeLoadSocSciBot.Location = New System.Drawing.Point(16, 120)
        Me.optNetworkWholeLoadSocSciBot.Name = "optNetworkWholeLoadSocSciBot"
        Me.optNetworkWholeLoadSocSciBot.Size = New System.Drawing.Size(272, 24)
        Me.optNetworkWholeLoadSocSciBot.TabIndex = 21
        Me.optNetworkWholeLoadSocSciBot.TabStop = True
        Me.optNetworkWholeLoadSocSciBot.Text = "View Network in SocSciBot Network"
        '
        'optNetworkWholeLoadPajek
        '
        Me.optNetworkWholeLoadPajek.Location = New System.Drawing.Point(16, 96)
        Me.optNetworkWholeLoadPajek.Name = "optNetworkWholeLoadPajek"
        Me.optNetworkWholeLoadPajek.Size = New System.Drawing.Size(192, 24)
        Me.optNetworkWholeLoadPajek.TabIndex = 20
        Me.optNetworkWholeLoadPajek.Text = "Load Network in Pajek"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(520, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(328, 48)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "This is a network (Pajek file) for the whole project, with current link options. " & _
            ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(516, 183)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 32)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "If you have a big project then creating the network may take hours!!"
        '
        'cmdCalculatePajekProjectMatrix
        '
        Me.cmdCalculatePajekProjectMatrix.Image = CType(resources.GetObject("cmdCalculatePajekProjectMatrix.Image"), System.Drawing.Image)
        Me.cmdCalculatePajekProjectMatrix.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCalculatePajekProjectMatrix.Location = New System.Drawing.Point(524, 215)
        Me.cmdCalculatePajekProjectMatrix.Name = "cmdCalculatePajekProjectMatrix"
        Me.cmdCalculatePajekProjectMatrix.Size = New System.Drawing.Size(160, 48)
        Me.cmdCalculatePajekProjectMatrix.TabIndex = 17
        Me.cmdCalculatePajekProjectMatrix.Text = "Re/Calculate Network"
        Me.cmdCalculatePajekProjectMatrix.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstPajekMatrix
        '
        Me.lstPajekMatrix.BackColor = System.Drawing.SystemColors.Window
        Me.lstPajekMatrix.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPajekMatrix.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPajekMatrix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPajekMatrix.ItemHeight = 18
        Me.lstPajekMatrix.Location = New System.Drawing.Point(16, 8)
        Me.lstPajekMatrix.Name = "lstPajekMatrix"
        Me.lstPajekMatrix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPajekMatrix.Size = New System.Drawing.Size(489, 76)
        Me.lstPajekMatrix.TabIndex = 15
        '
        'tabReportsWithOptions
        '
        Me.tabReportsWithOptions.Controls.Add(Me.txtExtraReportsInfo)
        Me.tabReportsWithOptions.Controls.Add(Me.cmdViewExtraAsHTML)
        Me.tabReportsWithOptions.Controls.Add(Me.cmdViewExtraReportInExcel)
        Me.tabReportsWithOptions.Controls.Add(Me.cmdViewExtraReport)
        Me.tabReportsWithOptions.Controls.Add(Me.Label5)
        Me.tabReportsWithOptions.Controls.Add(Me.lstReportsWithCurrentOptions)
        Me.tabReportsWithOptions.Location = New System.Drawing.Point(4, 22)
        Me.tabReportsWithOptions.Name = "tabReportsWithOptions"
        Me.tabReportsWithOptions.Size = New System.Drawing.Size(864, 374)
        Me.tabReportsWithOptions.TabIndex = 3
        Me.tabReportsWithOptions.Text = "Extra Reports from Link Options"
        '
        'txtExtraReportsInfo
        '
        Me.txtExtraReportsInfo.AcceptsReturn = True
        Me.txtExtraReportsInfo.BackColor = System.Drawing.SystemColors.Window
        Me.txtExtraReportsInfo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtExtraReportsInfo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExtraReportsInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExtraReportsInfo.Location = New System.Drawing.Point(392, 88)
        Me.txtExtraReportsInfo.MaxLength = 0
        Me.txtExtraReportsInfo.Multiline = True
        Me.txtExtraReportsInfo.Name = "txtExtraReportsInfo"
        Me.txtExtraReportsInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExtraReportsInfo.Size = New System.Drawing.Size(257, 248)
        Me.txtExtraReportsInfo.TabIndex = 22
        Me.txtExtraReportsInfo.Visible = False
        '
        'cmdViewExtraAsHTML
        '
        Me.cmdViewExtraAsHTML.Image = CType(resources.GetObject("cmdViewExtraAsHTML.Image"), System.Drawing.Image)
        Me.cmdViewExtraAsHTML.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdViewExtraAsHTML.Location = New System.Drawing.Point(664, 24)
        Me.cmdViewExtraAsHTML.Name = "cmdViewExtraAsHTML"
        Me.cmdViewExtraAsHTML.Size = New System.Drawing.Size(136, 56)
        Me.cmdViewExtraAsHTML.TabIndex = 21
        Me.cmdViewExtraAsHTML.Text = "  View in Internet Explorer"
        Me.cmdViewExtraAsHTML.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdViewExtraAsHTML.Visible = False
        '
        'cmdViewExtraReportInExcel
        '
        Me.cmdViewExtraReportInExcel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdViewExtraReportInExcel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdViewExtraReportInExcel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewExtraReportInExcel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdViewExtraReportInExcel.Image = CType(resources.GetObject("cmdViewExtraReportInExcel.Image"), System.Drawing.Image)
        Me.cmdViewExtraReportInExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdViewExtraReportInExcel.Location = New System.Drawing.Point(528, 24)
        Me.cmdViewExtraReportInExcel.Name = "cmdViewExtraReportInExcel"
        Me.cmdViewExtraReportInExcel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdViewExtraReportInExcel.Size = New System.Drawing.Size(120, 56)
        Me.cmdViewExtraReportInExcel.TabIndex = 20
        Me.cmdViewExtraReportInExcel.Text = "View in Excel"
        Me.cmdViewExtraReportInExcel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdViewExtraReportInExcel.UseVisualStyleBackColor = False
        Me.cmdViewExtraReportInExcel.Visible = False
        '
        'cmdViewExtraReport
        '
        Me.cmdViewExtraReport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdViewExtraReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdViewExtraReport.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewExtraReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdViewExtraReport.Image = CType(resources.GetObject("cmdViewExtraReport.Image"), System.Drawing.Image)
        Me.cmdViewExtraReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdViewExtraReport.Location = New System.Drawing.Point(392, 24)
        Me.cmdViewExtraReport.Name = "cmdViewExtraReport"
        Me.cmdViewExtraReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdViewExtraReport.Size = New System.Drawing.Size(121, 56)
        Me.cmdViewExtraReport.TabIndex = 18
        Me.cmdViewExtraReport.Text = "View report"
        Me.cmdViewExtraReport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdViewExtraReport.UseVisualStyleBackColor = False
        Me.cmdViewExtraReport.Visible = False
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(656, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 80)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "These reports are all calculated using the current link type options "
        '
        'lstReportsWithCurrentOptions
        '
        Me.lstReportsWithCurrentOptions.BackColor = System.Drawing.SystemColors.Window
        Me.lstReportsWithCurrentOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstReportsWithCurrentOptions.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstReportsWithCurrentOptions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstReportsWithCurrentOptions.ItemHeight = 18
        Me.lstReportsWithCurrentOptions.Location = New System.Drawing.Point(16, 16)
        Me.lstReportsWithCurrentOptions.Name = "lstReportsWithCurrentOptions"
        Me.lstReportsWithCurrentOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstReportsWithCurrentOptions.Size = New System.Drawing.Size(368, 310)
        Me.lstReportsWithCurrentOptions.TabIndex = 16
        '
        'tabLinkStructureFilesWithCurrentOptions
        '
        Me.tabLinkStructureFilesWithCurrentOptions.Controls.Add(Me.Label4)
        Me.tabLinkStructureFilesWithCurrentOptions.Controls.Add(Me.lstProcessedLinkStructureFiles)
        Me.tabLinkStructureFilesWithCurrentOptions.Location = New System.Drawing.Point(4, 22)
        Me.tabLinkStructureFilesWithCurrentOptions.Name = "tabLinkStructureFilesWithCurrentOptions"
        Me.tabLinkStructureFilesWithCurrentOptions.Size = New System.Drawing.Size(864, 374)
        Me.tabLinkStructureFilesWithCurrentOptions.TabIndex = 2
        Me.tabLinkStructureFilesWithCurrentOptions.Text = "Raw Data From Current Options"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(528, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(288, 336)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "These are the result of filtering the raw data files using the current selected l" & _
            "ink type options (default=ignore all links except those between pairs of crawled " & _
            "sites)."
        '
        'lstProcessedLinkStructureFiles
        '
        Me.lstProcessedLinkStructureFiles.BackColor = System.Drawing.SystemColors.Window
        Me.lstProcessedLinkStructureFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstProcessedLinkStructureFiles.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstProcessedLinkStructureFiles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstProcessedLinkStructureFiles.ItemHeight = 18
        Me.lstProcessedLinkStructureFiles.Location = New System.Drawing.Point(16, 16)
        Me.lstProcessedLinkStructureFiles.Name = "lstProcessedLinkStructureFiles"
        Me.lstProcessedLinkStructureFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstProcessedLinkStructureFiles.Size = New System.Drawing.Size(489, 328)
        Me.lstProcessedLinkStructureFiles.TabIndex = 15
        '
        'tabRawDataFiles
        '
        Me.tabRawDataFiles.Controls.Add(Me.Label3)
        Me.tabRawDataFiles.Controls.Add(Me.lstRawLinkStructureFiles)
        Me.tabRawDataFiles.Location = New System.Drawing.Point(4, 22)
        Me.tabRawDataFiles.Name = "tabRawDataFiles"
        Me.tabRawDataFiles.Size = New System.Drawing.Size(864, 374)
        Me.tabRawDataFiles.TabIndex = 1
        Me.tabRawDataFiles.Text = "Raw Data"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(528, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(272, 328)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'lstRawLinkStructureFiles
        '
        Me.lstRawLinkStructureFiles.BackColor = System.Drawing.SystemColors.Window
        Me.lstRawLinkStructureFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstRawLinkStructureFiles.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstRawLinkStructureFiles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstRawLinkStructureFiles.ItemHeight = 18
        Me.lstRawLinkStructureFiles.Location = New System.Drawing.Point(16, 16)
        Me.lstRawLinkStructureFiles.Name = "lstRawLinkStructureFiles"
        Me.lstRawLinkStructureFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstRawLinkStructureFiles.Size = New System.Drawing.Size(489, 328)
        Me.lstRawLinkStructureFiles.TabIndex = 15
        '
        'lblSubProject
        '
        Me.lblSubProject.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSubProject.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSubProject.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSubProject.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubProject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSubProject.Location = New System.Drawing.Point(392, 24)
        Me.lblSubProject.Name = "lblSubProject"
        Me.lblSubProject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSubProject.Size = New System.Drawing.Size(488, 152)
        Me.lblSubProject.TabIndex = 12
        Me.lblSubProject.Text = "Project options and sub-project options"
        Me.ttToolTip.SetToolTip(Me.lblSubProject, "The settings used to process the data to get the main reports. To analyse differe" & _
                "nt parts of the data use the Link Type Options menu.")
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(16, 16)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(352, 80)
        Me.lblTitle.TabIndex = 13
        Me.lblTitle.Text = "title"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mnuTools
        '
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.MenuItem1, Me.MenuItem3, Me.MenuItem2, Me.MenuItem6})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuProgramLocations, Me.MenuItem5, Me.mnuLoadBlankNetwork, Me.MenuItem7, Me.mnuRecalculateLinkReports, Me.MenuItem8, Me.mnuExit})
        Me.mnuFile.Text = "File"
        '
        'mnuProgramLocations
        '
        Me.mnuProgramLocations.Index = 0
        Me.mnuProgramLocations.Text = "Pajek and Excel program locations"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        Me.MenuItem5.Text = "-"
        '
        'mnuLoadBlankNetwork
        '
        Me.mnuLoadBlankNetwork.Index = 2
        Me.mnuLoadBlankNetwork.Text = "Load SocSciBot Network With Test Data"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 3
        Me.MenuItem7.Text = "-"
        '
        'mnuRecalculateLinkReports
        '
        Me.mnuRecalculateLinkReports.Index = 4
        Me.mnuRecalculateLinkReports.Text = "Recalculate all link analysis reports - only do this in an emergency - due to cra" & _
            "sh or error on previous calculation"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 5
        Me.MenuItem8.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 6
        Me.mnuExit.Text = "Exit"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSelectTypeOfLinksToIncludeInReports})
        Me.MenuItem1.Text = "Link Type Options"
        '
        'mnuSelectTypeOfLinksToIncludeInReports
        '
        Me.mnuSelectTypeOfLinksToIncludeInReports.Index = 0
        Me.mnuSelectTypeOfLinksToIncludeInReports.Text = "Select types of links to include in reports"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddBanned, Me.MenuItem4, Me.mnuSplitProjectIntoTwoByLinks})
        Me.MenuItem3.Text = "Banned"
        '
        'mnuAddBanned
        '
        Me.mnuAddBanned.Index = 0
        Me.mnuAddBanned.Text = "Add Extra Banned Pages"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.Text = "-"
        '
        'mnuSplitProjectIntoTwoByLinks
        '
        Me.mnuSplitProjectIntoTwoByLinks.Index = 2
        Me.mnuSplitProjectIntoTwoByLinks.Text = "Split the project into TWO different projects after excluding unwanted LINKS"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuGoToMySpacePofiles})
        Me.MenuItem2.Text = "GoTo"
        '
        'mnuGoToMySpacePofiles
        '
        Me.mnuGoToMySpacePofiles.Index = 0
        Me.mnuGoToMySpacePofiles.Text = "MySpace Profile Parsing"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 4
        Me.MenuItem6.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOnlineHelp, Me.MenuItem9, Me.mnuAboutCrawl, Me.MenuItem10, Me.mnuAboutSocSciBot})
        Me.MenuItem6.Text = "Help"
        '
        'mnuOnlineHelp
        '
        Me.mnuOnlineHelp.Index = 0
        Me.mnuOnlineHelp.Text = "Online tutorials and help"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.Text = "-"
        '
        'mnuAboutCrawl
        '
        Me.mnuAboutCrawl.Index = 2
        Me.mnuAboutCrawl.Text = "Crawl log and info"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 3
        Me.MenuItem10.Text = "-"
        '
        'mnuAboutSocSciBot
        '
        Me.mnuAboutSocSciBot.Index = 4
        Me.mnuAboutSocSciBot.Text = "About"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(392, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(464, 24)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Link Types - Use Link Type Options Menu to Change"
        '
        'lblProjectName
        '
        Me.lblProjectName.BackColor = System.Drawing.SystemColors.Control
        Me.lblProjectName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProjectName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProjectName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProjectName.Location = New System.Drawing.Point(8, 128)
        Me.lblProjectName.Name = "lblProjectName"
        Me.lblProjectName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProjectName.Size = New System.Drawing.Size(360, 17)
        Me.lblProjectName.TabIndex = 16
        Me.lblProjectName.Text = "Project Name"
        Me.lblProjectName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'prgProgress
        '
        Me.prgProgress.Location = New System.Drawing.Point(16, 584)
        Me.prgProgress.Name = "prgProgress"
        Me.prgProgress.Size = New System.Drawing.Size(872, 16)
        Me.prgProgress.TabIndex = 17
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(708, 249)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(148, 60)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "For site-based duplicate-sensitive networks (if sites overlap, i.e., one is a subs" & _
            "ite of another)"
        '
        'cmdShowPajekSiteNetwork
        '
        Me.cmdShowPajekSiteNetwork.Image = CType(resources.GetObject("cmdShowPajekSiteNetwork.Image"), System.Drawing.Image)
        Me.cmdShowPajekSiteNetwork.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdShowPajekSiteNetwork.Location = New System.Drawing.Point(708, 312)
        Me.cmdShowPajekSiteNetwork.Name = "cmdShowPajekSiteNetwork"
        Me.cmdShowPajekSiteNetwork.Size = New System.Drawing.Size(148, 48)
        Me.cmdShowPajekSiteNetwork.TabIndex = 26
        Me.cmdShowPajekSiteNetwork.Text = "Show site network"
        Me.cmdShowPajekSiteNetwork.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmNewBasicToolsInterface
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(896, 609)
        Me.Controls.Add(Me.prgProgress)
        Me.Controls.Add(Me.lblProjectName)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblSubProject)
        Me.Controls.Add(Me.tclMainTabSet)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuTools
        Me.Name = "frmNewBasicToolsInterface"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SocSciBot Tools"
        Me.tclMainTabSet.ResumeLayout(False)
        Me.tabMainReports.ResumeLayout(False)
        Me.tabPajekMatricesForSites.ResumeLayout(False)
        Me.tabPajekMatrix.ResumeLayout(False)
        Me.tabReportsWithOptions.ResumeLayout(False)
        Me.tabLinkStructureFilesWithCurrentOptions.ResumeLayout(False)
        Me.tabRawDataFiles.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
