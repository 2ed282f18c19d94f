Imports System
Imports System.IO
Imports System.Text
Imports System.Data
Imports System.Net.Mail
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Reflection        'for version information
Imports System.Threading         'for multithreading
Imports System.Text.RegularExpressions


Partial Friend Class SocSciBotMain
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SocSciBotMain))
        Me.ttToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtDomainNames = New System.Windows.Forms.TextBox
        Me.chkLocalSaveHTML = New System.Windows.Forms.CheckBox
        Me.chkIni = New System.Windows.Forms.CheckBox
        Me.chkUseAugmentedCrawl = New System.Windows.Forms.CheckBox
        Me.chkReportAdditionalInformation = New System.Windows.Forms.CheckBox
        Me.txtArea = New System.Windows.Forms.TextBox
        Me.chkArea = New System.Windows.Forms.CheckBox
        Me.chkFilePath = New System.Windows.Forms.CheckBox
        Me.chkSameDir = New System.Windows.Forms.CheckBox
        Me.chkFilePatterns = New System.Windows.Forms.CheckBox
        Me.chkHTMLForFileDuplication = New System.Windows.Forms.CheckBox
        Me.chkEtags = New System.Windows.Forms.CheckBox
        Me.chkHeaders = New System.Windows.Forms.CheckBox
        Me.chkWeakHTML = New System.Windows.Forms.CheckBox
        Me.txtMaxURLs = New System.Windows.Forms.TextBox
        Me.chkIgnoreBBS = New System.Windows.Forms.CheckBox
        Me.chkLoadStartList = New System.Windows.Forms.CheckBox
        Me.txtBannedList = New System.Windows.Forms.TextBox
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.chkUpdateBannedList = New System.Windows.Forms.CheckBox
        Me.txtSaveDirectory = New System.Windows.Forms.TextBox
        Me.txtAddURL = New System.Windows.Forms.TextBox
        Me.txtSite1 = New System.Windows.Forms.TextBox
        Me.txtSite2 = New System.Windows.Forms.TextBox
        Me.txtSite3 = New System.Windows.Forms.TextBox
        Me.txtMaxCrawlDepthMain = New System.Windows.Forms.TextBox
        Me.lviURLsAndDomains = New System.Windows.Forms.ListView
        Me.colURL = New System.Windows.Forms.ColumnHeader
        Me.colSite = New System.Windows.Forms.ColumnHeader
        Me.colSite2 = New System.Windows.Forms.ColumnHeader
        Me.colSite3 = New System.Windows.Forms.ColumnHeader
        Me.txtMillisecsDelay = New System.Windows.Forms.TextBox
        Me.chkCrawlStartPage = New System.Windows.Forms.CheckBox
        Me.mnuMainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuStartCrawl = New System.Windows.Forms.MenuItem
        Me.mnuCrawlMultipleSites = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuPauseCrawl = New System.Windows.Forms.MenuItem
        Me.mnuEndCrawl = New System.Windows.Forms.MenuItem
        Me.mnuGoTo = New System.Windows.Forms.MenuItem
        Me.mnuAnalyseHTML = New System.Windows.Forms.MenuItem
        Me.mnuSocSciBotTools = New System.Windows.Forms.MenuItem
        Me.mnuGoToMySpaceParsing = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuInputDomainNamesList = New System.Windows.Forms.MenuItem
        Me.mnuInputBannedList = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuOnlineTutorialsAndHelp = New System.Windows.Forms.MenuItem
        Me.tctlTabSet = New System.Windows.Forms.TabControl
        Me.tabBasic = New System.Windows.Forms.TabPage
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.lnkEthicsLink = New System.Windows.Forms.LinkLabel
        Me.Label33 = New System.Windows.Forms.Label
        Me.grpDataSaveEncoding = New System.Windows.Forms.GroupBox
        Me.chkSpecifyDataSaveEncoding = New System.Windows.Forms.CheckBox
        Me.optBigEndianUnicode = New System.Windows.Forms.RadioButton
        Me.optDefault = New System.Windows.Forms.RadioButton
        Me.optUTF7 = New System.Windows.Forms.RadioButton
        Me.optUTF8 = New System.Windows.Forms.RadioButton
        Me.optUnicode = New System.Windows.Forms.RadioButton
        Me.optASCII = New System.Windows.Forms.RadioButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.cmdPause = New System.Windows.Forms.Button
        Me.cboMaxURLsPerDay = New System.Windows.Forms.ComboBox
        Me.cmdViewCurrentPage = New System.Windows.Forms.Button
        Me.cmdPauseAndUpdateBannedList = New System.Windows.Forms.Button
        Me.chkUseRegularExpressionsForURLChecking = New System.Windows.Forms.CheckBox
        Me.chkIgnoreQuestionMarkURLs = New System.Windows.Forms.CheckBox
        Me.txtINIFileName = New System.Windows.Forms.TextBox
        Me.txtSiteIdentifierString = New System.Windows.Forms.TextBox
        Me.cmdCrawl = New System.Windows.Forms.Button
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me._Label1_3 = New System.Windows.Forms.Label
        Me._Line5_1 = New System.Windows.Forms.Label
        Me._Label1_8 = New System.Windows.Forms.Label
        Me._Label1_5 = New System.Windows.Forms.Label
        Me.lblMaxLinks = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.tabEthical = New System.Windows.Forms.TabPage
        Me.chkIgnoreRobotsSlowdown = New System.Windows.Forms.CheckBox
        Me.chkIgnoreRobotsTxt = New System.Windows.Forms.CheckBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtEthics = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.tabRegularExpressions = New System.Windows.Forms.TabPage
        Me.chkUsePatternChecking = New System.Windows.Forms.CheckBox
        Me.txtBannedFiles = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtPatterns = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtBulletinBoards = New System.Windows.Forms.TextBox
        Me.txtRegularExpressions = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.tabAdvanced = New System.Windows.Forms.TabPage
        Me.chkCrawlLinksInDownloadedPages = New System.Windows.Forms.CheckBox
        Me.chkOnlyDownloadTextHTMLMimeType = New System.Windows.Forms.CheckBox
        Me.chkChopURLsAtHash = New System.Windows.Forms.CheckBox
        Me.chkRedirectOffSite = New System.Windows.Forms.CheckBox
        Me.chkReportBannedList = New System.Windows.Forms.CheckBox
        Me.chkOneBigFile = New System.Windows.Forms.CheckBox
        Me.chkDoFriendAnalysisOnAllPages = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.chkRedirection = New System.Windows.Forms.CheckBox
        Me.txtMaxErrors = New System.Windows.Forms.TextBox
        Me._Label1_4 = New System.Windows.Forms.Label
        Me.chkSaveAllPageText = New System.Windows.Forms.CheckBox
        Me.chkSaveCSV = New System.Windows.Forms.CheckBox
        Me.lblINIFileName = New System.Windows.Forms.Label
        Me._Line1_0 = New System.Windows.Forms.Label
        Me.txtMinPercentSame = New System.Windows.Forms.TextBox
        Me.Line10 = New System.Windows.Forms.Label
        Me.Line9 = New System.Windows.Forms.Label
        Me._Label2_6 = New System.Windows.Forms.Label
        Me.chkCompare = New System.Windows.Forms.CheckBox
        Me.txtTimeout = New System.Windows.Forms.TextBox
        Me.cboRequest = New System.Windows.Forms.ComboBox
        Me._Line1_1 = New System.Windows.Forms.Label
        Me.tabInfo = New System.Windows.Forms.TabPage
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtTextResultsFileName = New System.Windows.Forms.TextBox
        Me.txtLinkResultsFileName = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me._Label1_6 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtLinkResultsFolder = New System.Windows.Forms.TextBox
        Me.txtTextResultsFolder = New System.Windows.Forms.TextBox
        Me.tabBlogs = New System.Windows.Forms.TabPage
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblBlogLinks = New System.Windows.Forms.Label
        Me.lblBannedList = New System.Windows.Forms.Label
        Me.lblBlogInfo2 = New System.Windows.Forms.Label
        Me.lblBlogIntro = New System.Windows.Forms.Label
        Me.tabMultipleSites = New System.Windows.Forms.TabPage
        Me.cmdQuickCrawl = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.cmdLoadURLList = New System.Windows.Forms.Button
        Me.cmdDel = New System.Windows.Forms.Button
        Me.cmdSaveControlToFile = New System.Windows.Forms.Button
        Me.cmdEditURLinList = New System.Windows.Forms.Button
        Me.cmdAddURLtoList = New System.Windows.Forms.Button
        Me.Label32 = New System.Windows.Forms.Label
        Me.cmdCrawlMultipleSitesOrURLs = New System.Windows.Forms.Button
        Me.optNoMultipleCrawls = New System.Windows.Forms.RadioButton
        Me.txtMaxCrawlDepth = New System.Windows.Forms.TextBox
        Me.optMultipleSetDepthCrawls = New System.Windows.Forms.RadioButton
        Me.optMultipleCrawls = New System.Windows.Forms.RadioButton
        Me.optIndividualURLs = New System.Windows.Forms.RadioButton
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.tabKeywords = New System.Windows.Forms.TabPage
        Me.cmdGetKeywordsFromPages = New System.Windows.Forms.Button
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.ofdOpenFile = New System.Windows.Forms.OpenFileDialog
        Me.sfdSaveFile = New System.Windows.Forms.SaveFileDialog
        Me.chkCrawlURLsMachingSiteAnywhere = New System.Windows.Forms.CheckBox
        Me.tctlTabSet.SuspendLayout()
        Me.tabBasic.SuspendLayout()
        Me.grpDataSaveEncoding.SuspendLayout()
        Me.tabEthical.SuspendLayout()
        Me.tabRegularExpressions.SuspendLayout()
        Me.tabAdvanced.SuspendLayout()
        Me.tabInfo.SuspendLayout()
        Me.tabBlogs.SuspendLayout()
        Me.tabMultipleSites.SuspendLayout()
        Me.tabKeywords.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDomainNames
        '
        Me.txtDomainNames.AcceptsReturn = True
        Me.txtDomainNames.BackColor = System.Drawing.SystemColors.Window
        Me.txtDomainNames.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDomainNames.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDomainNames.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDomainNames.Location = New System.Drawing.Point(464, 176)
        Me.txtDomainNames.MaxLength = 0
        Me.txtDomainNames.Name = "txtDomainNames"
        Me.txtDomainNames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDomainNames.Size = New System.Drawing.Size(280, 22)
        Me.txtDomainNames.TabIndex = 125
        Me.txtDomainNames.Text = "txtDomainNames"
        Me.ttToolTips.SetToolTip(Me.txtDomainNames, "File for multiple domain names for the same site - can be URL or filename")
        '
        'chkLocalSaveHTML
        '
        Me.chkLocalSaveHTML.BackColor = System.Drawing.SystemColors.Control
        Me.chkLocalSaveHTML.Checked = True
        Me.chkLocalSaveHTML.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLocalSaveHTML.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLocalSaveHTML.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLocalSaveHTML.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLocalSaveHTML.Location = New System.Drawing.Point(24, 75)
        Me.chkLocalSaveHTML.Name = "chkLocalSaveHTML"
        Me.chkLocalSaveHTML.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLocalSaveHTML.Size = New System.Drawing.Size(184, 21)
        Me.chkLocalSaveHTML.TabIndex = 130
        Me.chkLocalSaveHTML.Text = "Save HTML Locally"
        Me.ttToolTips.SetToolTip(Me.chkLocalSaveHTML, "HTML files saved locally to speed up duplicate checking")
        Me.chkLocalSaveHTML.UseVisualStyleBackColor = False
        Me.chkLocalSaveHTML.Visible = False
        '
        'chkIni
        '
        Me.chkIni.BackColor = System.Drawing.SystemColors.Control
        Me.chkIni.Checked = True
        Me.chkIni.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIni.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIni.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIni.Location = New System.Drawing.Point(24, 43)
        Me.chkIni.Name = "chkIni"
        Me.chkIni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIni.Size = New System.Drawing.Size(136, 29)
        Me.chkIni.TabIndex = 103
        Me.chkIni.Text = "Use Ini File"
        Me.ttToolTips.SetToolTip(Me.chkIni, "Web ini file contains banned pages - ac and edu domians automatically use this, o" & _
                "thers optional. All text after tabs on lines ignored.")
        Me.chkIni.UseVisualStyleBackColor = False
        '
        'chkUseAugmentedCrawl
        '
        Me.chkUseAugmentedCrawl.BackColor = System.Drawing.SystemColors.Control
        Me.chkUseAugmentedCrawl.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUseAugmentedCrawl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseAugmentedCrawl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseAugmentedCrawl.Location = New System.Drawing.Point(24, 102)
        Me.chkUseAugmentedCrawl.Name = "chkUseAugmentedCrawl"
        Me.chkUseAugmentedCrawl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseAugmentedCrawl.Size = New System.Drawing.Size(200, 18)
        Me.chkUseAugmentedCrawl.TabIndex = 129
        Me.chkUseAugmentedCrawl.Text = "Use Augmented Crawl"
        Me.ttToolTips.SetToolTip(Me.chkUseAugmentedCrawl, "I.e. add subpaths to link list for all crawled URLs")
        Me.chkUseAugmentedCrawl.UseVisualStyleBackColor = False
        '
        'chkReportAdditionalInformation
        '
        Me.chkReportAdditionalInformation.BackColor = System.Drawing.SystemColors.Control
        Me.chkReportAdditionalInformation.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReportAdditionalInformation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReportAdditionalInformation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReportAdditionalInformation.Location = New System.Drawing.Point(24, 168)
        Me.chkReportAdditionalInformation.Name = "chkReportAdditionalInformation"
        Me.chkReportAdditionalInformation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReportAdditionalInformation.Size = New System.Drawing.Size(232, 17)
        Me.chkReportAdditionalInformation.TabIndex = 127
        Me.chkReportAdditionalInformation.Text = "Report Additional Information"
        Me.ttToolTips.SetToolTip(Me.chkReportAdditionalInformation, "LogErrors, logissues")
        Me.chkReportAdditionalInformation.UseVisualStyleBackColor = False
        '
        'txtArea
        '
        Me.txtArea.AcceptsReturn = True
        Me.txtArea.BackColor = System.Drawing.SystemColors.Window
        Me.txtArea.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtArea.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtArea.Location = New System.Drawing.Point(273, 212)
        Me.txtArea.MaxLength = 0
        Me.txtArea.Name = "txtArea"
        Me.txtArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtArea.Size = New System.Drawing.Size(128, 22)
        Me.txtArea.TabIndex = 100
        Me.ttToolTips.SetToolTip(Me.txtArea, "If this text box is non-null then the academic check is overriden and this is us" & _
                "ed instead.")
        '
        'chkArea
        '
        Me.chkArea.BackColor = System.Drawing.SystemColors.Control
        Me.chkArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkArea.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkArea.Location = New System.Drawing.Point(24, 191)
        Me.chkArea.Name = "chkArea"
        Me.chkArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkArea.Size = New System.Drawing.Size(267, 48)
        Me.chkArea.TabIndex = 99
        Me.chkArea.Text = "Only count links to academic sites OR use  this text if non-null to override"
        Me.ttToolTips.SetToolTip(Me.chkArea, "Crawl normally but only include links to the sites containing .ac or .edu in the" & _
                " log file.")
        Me.chkArea.UseVisualStyleBackColor = False
        '
        'chkFilePath
        '
        Me.chkFilePath.BackColor = System.Drawing.SystemColors.Control
        Me.chkFilePath.Checked = True
        Me.chkFilePath.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFilePath.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFilePath.Enabled = False
        Me.chkFilePath.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFilePath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFilePath.Location = New System.Drawing.Point(616, 488)
        Me.chkFilePath.Name = "chkFilePath"
        Me.chkFilePath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFilePath.Size = New System.Drawing.Size(120, 16)
        Me.chkFilePath.TabIndex = 117
        Me.chkFilePath.Text = "Check file path too"
        Me.ttToolTips.SetToolTip(Me.chkFilePath, "Files must have identical relative file path (if used in HTML) to be considered t" & _
                "he same")
        Me.chkFilePath.UseVisualStyleBackColor = False
        '
        'chkSameDir
        '
        Me.chkSameDir.BackColor = System.Drawing.SystemColors.Control
        Me.chkSameDir.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSameDir.Enabled = False
        Me.chkSameDir.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSameDir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSameDir.Location = New System.Drawing.Point(376, 440)
        Me.chkSameDir.Name = "chkSameDir"
        Me.chkSameDir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSameDir.Size = New System.Drawing.Size(233, 25)
        Me.chkSameDir.TabIndex = 114
        Me.chkSameDir.Text = "Only compare files in the same directory"
        Me.ttToolTips.SetToolTip(Me.chkSameDir, "Different ETags does not guarantee difference if one is null")
        Me.chkSameDir.UseVisualStyleBackColor = False
        '
        'chkFilePatterns
        '
        Me.chkFilePatterns.BackColor = System.Drawing.SystemColors.Control
        Me.chkFilePatterns.Checked = True
        Me.chkFilePatterns.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFilePatterns.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFilePatterns.Enabled = False
        Me.chkFilePatterns.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFilePatterns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFilePatterns.Location = New System.Drawing.Point(376, 376)
        Me.chkFilePatterns.Name = "chkFilePatterns"
        Me.chkFilePatterns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFilePatterns.Size = New System.Drawing.Size(225, 33)
        Me.chkFilePatterns.TabIndex = 112
        Me.chkFilePatterns.Text = "Assume same with standard name patterns"
        Me.ttToolTips.SetToolTip(Me.chkFilePatterns, "EG / = /index.html if file size the same")
        Me.chkFilePatterns.UseVisualStyleBackColor = False
        '
        'chkHTMLForFileDuplication
        '
        Me.chkHTMLForFileDuplication.BackColor = System.Drawing.SystemColors.Control
        Me.chkHTMLForFileDuplication.Checked = True
        Me.chkHTMLForFileDuplication.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHTMLForFileDuplication.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHTMLForFileDuplication.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHTMLForFileDuplication.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHTMLForFileDuplication.Location = New System.Drawing.Point(376, 488)
        Me.chkHTMLForFileDuplication.Name = "chkHTMLForFileDuplication"
        Me.chkHTMLForFileDuplication.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHTMLForFileDuplication.Size = New System.Drawing.Size(224, 16)
        Me.chkHTMLForFileDuplication.TabIndex = 108
        Me.chkHTMLForFileDuplication.Text = "Check literal HTML for file duplication"
        Me.ttToolTips.SetToolTip(Me.chkHTMLForFileDuplication, "Two files are identical if there are no differences")
        Me.chkHTMLForFileDuplication.UseVisualStyleBackColor = False
        '
        'chkEtags
        '
        Me.chkEtags.BackColor = System.Drawing.SystemColors.Control
        Me.chkEtags.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEtags.Enabled = False
        Me.chkEtags.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEtags.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEtags.Location = New System.Drawing.Point(376, 408)
        Me.chkEtags.Name = "chkEtags"
        Me.chkEtags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEtags.Size = New System.Drawing.Size(233, 25)
        Me.chkEtags.TabIndex = 104
        Me.chkEtags.Text = "Use ETags to check for duplicate files"
        Me.ttToolTips.SetToolTip(Me.chkEtags, "Different ETags does not guarantee difference if one is null")
        Me.chkEtags.UseVisualStyleBackColor = False
        '
        'chkHeaders
        '
        Me.chkHeaders.BackColor = System.Drawing.SystemColors.Control
        Me.chkHeaders.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHeaders.Enabled = False
        Me.chkHeaders.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHeaders.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHeaders.Location = New System.Drawing.Point(24, 392)
        Me.chkHeaders.Name = "chkHeaders"
        Me.chkHeaders.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHeaders.Size = New System.Drawing.Size(216, 32)
        Me.chkHeaders.TabIndex = 119
        Me.chkHeaders.Text = "Always check headers before downloading if only downloading HTML"
        Me.ttToolTips.SetToolTip(Me.chkHeaders, "If this is not selected, use file name endings to guess whether a file is HTML or" & _
                " not")
        Me.chkHeaders.UseVisualStyleBackColor = False
        '
        'chkWeakHTML
        '
        Me.chkWeakHTML.BackColor = System.Drawing.SystemColors.Control
        Me.chkWeakHTML.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWeakHTML.Enabled = False
        Me.chkWeakHTML.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWeakHTML.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWeakHTML.Location = New System.Drawing.Point(376, 504)
        Me.chkWeakHTML.Name = "chkWeakHTML"
        Me.chkWeakHTML.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWeakHTML.Size = New System.Drawing.Size(209, 33)
        Me.chkWeakHTML.TabIndex = 109
        Me.chkWeakHTML.Text = "Weak check HTML for file duplication"
        Me.ttToolTips.SetToolTip(Me.chkWeakHTML, "Two files are identical if there are a small percentage of differences")
        Me.chkWeakHTML.UseVisualStyleBackColor = False
        '
        'txtMaxURLs
        '
        Me.txtMaxURLs.AcceptsReturn = True
        Me.txtMaxURLs.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxURLs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxURLs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxURLs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxURLs.Location = New System.Drawing.Point(16, 248)
        Me.txtMaxURLs.MaxLength = 0
        Me.txtMaxURLs.Name = "txtMaxURLs"
        Me.txtMaxURLs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxURLs.Size = New System.Drawing.Size(88, 22)
        Me.txtMaxURLs.TabIndex = 127
        Me.ttToolTips.SetToolTip(Me.txtMaxURLs, "This is checked in real time so any change has an instant effect")
        '
        'chkIgnoreBBS
        '
        Me.chkIgnoreBBS.BackColor = System.Drawing.SystemColors.Control
        Me.chkIgnoreBBS.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoreBBS.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoreBBS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnoreBBS.Location = New System.Drawing.Point(16, 224)
        Me.chkIgnoreBBS.Name = "chkIgnoreBBS"
        Me.chkIgnoreBBS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoreBBS.Size = New System.Drawing.Size(328, 21)
        Me.chkIgnoreBBS.TabIndex = 117
        Me.chkIgnoreBBS.Text = "Ignore identified bulletin board systems"
        Me.ttToolTips.SetToolTip(Me.chkIgnoreBBS, "Ignore all identified bulletin board systems")
        Me.chkIgnoreBBS.UseVisualStyleBackColor = False
        '
        'chkLoadStartList
        '
        Me.chkLoadStartList.BackColor = System.Drawing.SystemColors.Control
        Me.chkLoadStartList.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLoadStartList.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLoadStartList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLoadStartList.Location = New System.Drawing.Point(552, 280)
        Me.chkLoadStartList.Name = "chkLoadStartList"
        Me.chkLoadStartList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLoadStartList.Size = New System.Drawing.Size(185, 22)
        Me.chkLoadStartList.TabIndex = 112
        Me.chkLoadStartList.Text = "Preload start list (start.txt)"
        Me.ttToolTips.SetToolTip(Me.chkLoadStartList, "Full URLs in file, no tabs, no #; Crawled in a random order." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If no start.txt, will use any .txt file in root folder o" & _
                "f crawl.")
        Me.chkLoadStartList.UseVisualStyleBackColor = False
        '
        'txtBannedList
        '
        Me.txtBannedList.AcceptsReturn = True
        Me.txtBannedList.BackColor = System.Drawing.SystemColors.Window
        Me.txtBannedList.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBannedList.Enabled = False
        Me.txtBannedList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBannedList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBannedList.Location = New System.Drawing.Point(104, 368)
        Me.txtBannedList.MaxLength = 0
        Me.txtBannedList.Name = "txtBannedList"
        Me.txtBannedList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBannedList.Size = New System.Drawing.Size(296, 20)
        Me.txtBannedList.TabIndex = 108
        Me.txtBannedList.Text = "v:\wilf_uk.ini"
        Me.ttToolTips.SetToolTip(Me.txtBannedList, "If this is not blank it should contain the full file name and path of the local ba" & _
                "nned list ini file")
        '
        'txtURL
        '
        Me.txtURL.AcceptsReturn = True
        Me.txtURL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtURL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtURL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtURL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtURL.Location = New System.Drawing.Point(208, 32)
        Me.txtURL.MaxLength = 0
        Me.txtURL.Name = "txtURL"
        Me.txtURL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtURL.Size = New System.Drawing.Size(529, 22)
        Me.txtURL.TabIndex = 94
        Me.txtURL.Text = "http://crawlsite.example/"
        Me.ttToolTips.SetToolTip(Me.txtURL, "This should be the home page URL of the site - if another URL is entered, please " & _
                "check the box below to see that it matches the web site")
        '
        'chkUpdateBannedList
        '
        Me.chkUpdateBannedList.BackColor = System.Drawing.SystemColors.Control
        Me.chkUpdateBannedList.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUpdateBannedList.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUpdateBannedList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUpdateBannedList.Location = New System.Drawing.Point(104, 339)
        Me.chkUpdateBannedList.Name = "chkUpdateBannedList"
        Me.chkUpdateBannedList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUpdateBannedList.Size = New System.Drawing.Size(144, 21)
        Me.chkUpdateBannedList.TabIndex = 111
        Me.chkUpdateBannedList.Text = "Update Banned List"
        Me.ttToolTips.SetToolTip(Me.chkUpdateBannedList, "This causes the banned list to be fetched again and any new banned partial URLs t" & _
                "o be added to the list")
        Me.chkUpdateBannedList.UseVisualStyleBackColor = False
        Me.chkUpdateBannedList.Visible = False
        '
        'txtSaveDirectory
        '
        Me.txtSaveDirectory.AcceptsReturn = True
        Me.txtSaveDirectory.BackColor = System.Drawing.Color.White
        Me.txtSaveDirectory.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSaveDirectory.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaveDirectory.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSaveDirectory.Location = New System.Drawing.Point(160, 48)
        Me.txtSaveDirectory.MaxLength = 0
        Me.txtSaveDirectory.Name = "txtSaveDirectory"
        Me.txtSaveDirectory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSaveDirectory.Size = New System.Drawing.Size(393, 22)
        Me.txtSaveDirectory.TabIndex = 99
        Me.txtSaveDirectory.Text = "c:\savedir_1\"
        Me.ttToolTips.SetToolTip(Me.txtSaveDirectory, "c:\WINNT\temp\ note can contain start.txt")
        '
        'txtAddURL
        '
        Me.txtAddURL.Location = New System.Drawing.Point(8, 208)
        Me.txtAddURL.Name = "txtAddURL"
        Me.txtAddURL.Size = New System.Drawing.Size(488, 22)
        Me.txtAddURL.TabIndex = 14
        Me.txtAddURL.Text = "[Enter the first URL in the site to crawl here]"
        Me.ttToolTips.SetToolTip(Me.txtAddURL, "Enter the URL of the first page to crawl - normally the Web site home page")
        '
        'txtSite1
        '
        Me.txtSite1.Location = New System.Drawing.Point(8, 264)
        Me.txtSite1.Name = "txtSite1"
        Me.txtSite1.Size = New System.Drawing.Size(224, 22)
        Me.txtSite1.TabIndex = 16
        Me.txtSite1.Text = "[domain name or site identifier]"
        Me.ttToolTips.SetToolTip(Me.txtSite1, "This is the part of the URL after the initial http:// or http://www that is uniqu" & _
                "e to the site to be crawled. Any URL matching this may be crawled.")
        '
        'txtSite2
        '
        Me.txtSite2.Location = New System.Drawing.Point(256, 264)
        Me.txtSite2.Name = "txtSite2"
        Me.txtSite2.Size = New System.Drawing.Size(240, 22)
        Me.txtSite2.TabIndex = 17
        Me.ttToolTips.SetToolTip(Me.txtSite2, "This is a second site identifier - this is almost never needed - it may be needed" & _
                " if your web site has two equivalent domain names.")
        '
        'txtSite3
        '
        Me.txtSite3.Location = New System.Drawing.Point(504, 264)
        Me.txtSite3.Name = "txtSite3"
        Me.txtSite3.Size = New System.Drawing.Size(240, 22)
        Me.txtSite3.TabIndex = 18
        Me.ttToolTips.SetToolTip(Me.txtSite3, "This is a third site identifier - this is almost never needed - it may be needed " & _
                "if your web site has three equivalent domain names.")
        '
        'txtMaxCrawlDepthMain
        '
        Me.txtMaxCrawlDepthMain.Location = New System.Drawing.Point(288, 248)
        Me.txtMaxCrawlDepthMain.Name = "txtMaxCrawlDepthMain"
        Me.txtMaxCrawlDepthMain.Size = New System.Drawing.Size(24, 22)
        Me.txtMaxCrawlDepthMain.TabIndex = 139
        Me.ttToolTips.SetToolTip(Me.txtMaxCrawlDepthMain, "Enter 0 for just the home page, 1 for the home page and all pages linked from it " & _
                "etc.")
        '
        'lviURLsAndDomains
        '
        Me.lviURLsAndDomains.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colURL, Me.colSite, Me.colSite2, Me.colSite3})
        Me.lviURLsAndDomains.GridLines = True
        Me.lviURLsAndDomains.LabelEdit = True
        Me.lviURLsAndDomains.Location = New System.Drawing.Point(8, 288)
        Me.lviURLsAndDomains.MultiSelect = False
        Me.lviURLsAndDomains.Name = "lviURLsAndDomains"
        Me.lviURLsAndDomains.Size = New System.Drawing.Size(736, 296)
        Me.lviURLsAndDomains.TabIndex = 12
        Me.ttToolTips.SetToolTip(Me.lviURLsAndDomains, "Click on an URL if you wish to edit or delete it")
        Me.lviURLsAndDomains.UseCompatibleStateImageBehavior = False
        Me.lviURLsAndDomains.View = System.Windows.Forms.View.Details
        '
        'colURL
        '
        Me.colURL.Text = "URL of page to download/1st page to crawl"
        Me.colURL.Width = 488
        '
        'colSite
        '
        Me.colSite.Text = "Site (crawled URLs must match this)"
        Me.colSite.Width = 245
        '
        'colSite2
        '
        Me.colSite2.Text = "Site 2"
        Me.colSite2.Width = 112
        '
        'colSite3
        '
        Me.colSite3.Text = "Site 3"
        Me.colSite3.Width = 113
        '
        'txtMillisecsDelay
        '
        Me.txtMillisecsDelay.Location = New System.Drawing.Point(361, 287)
        Me.txtMillisecsDelay.Name = "txtMillisecsDelay"
        Me.txtMillisecsDelay.Size = New System.Drawing.Size(69, 22)
        Me.txtMillisecsDelay.TabIndex = 142
        Me.ttToolTips.SetToolTip(Me.txtMillisecsDelay, "This is in addition to the Max URLs per day option, which is an average speed lim" & _
                "it")
        '
        'chkCrawlStartPage
        '
        Me.chkCrawlStartPage.AutoSize = True
        Me.chkCrawlStartPage.Checked = True
        Me.chkCrawlStartPage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCrawlStartPage.Location = New System.Drawing.Point(312, 297)
        Me.chkCrawlStartPage.Name = "chkCrawlStartPage"
        Me.chkCrawlStartPage.Size = New System.Drawing.Size(121, 20)
        Me.chkCrawlStartPage.TabIndex = 155
        Me.chkCrawlStartPage.Text = "Crawl start page"
        Me.ttToolTips.SetToolTip(Me.chkCrawlStartPage, "Only use this if you have a start list of pages to crawl instead")
        Me.chkCrawlStartPage.UseVisualStyleBackColor = True
        '
        'mnuMainMenu
        '
        Me.mnuMainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem4, Me.mnuGoTo, Me.MenuItem2, Me.MenuItem5})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExit})
        Me.MenuItem1.Text = "File"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 0
        Me.mnuExit.Text = "Exit"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuStartCrawl, Me.mnuCrawlMultipleSites, Me.MenuItem3, Me.mnuPauseCrawl, Me.mnuEndCrawl})
        Me.MenuItem4.Text = "Crawl"
        '
        'mnuStartCrawl
        '
        Me.mnuStartCrawl.Index = 0
        Me.mnuStartCrawl.Text = "Crawl Site"
        '
        'mnuCrawlMultipleSites
        '
        Me.mnuCrawlMultipleSites.Enabled = False
        Me.mnuCrawlMultipleSites.Index = 1
        Me.mnuCrawlMultipleSites.Text = "Crawl Multiple Sites"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "-"
        '
        'mnuPauseCrawl
        '
        Me.mnuPauseCrawl.Index = 3
        Me.mnuPauseCrawl.Text = "Pause Crawl"
        '
        'mnuEndCrawl
        '
        Me.mnuEndCrawl.Index = 4
        Me.mnuEndCrawl.Text = "Early End Crawl"
        '
        'mnuGoTo
        '
        Me.mnuGoTo.Index = 2
        Me.mnuGoTo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAnalyseHTML, Me.mnuSocSciBotTools, Me.mnuGoToMySpaceParsing})
        Me.mnuGoTo.Text = "Go To"
        '
        'mnuAnalyseHTML
        '
        Me.mnuAnalyseHTML.Index = 0
        Me.mnuAnalyseHTML.Text = "Analyse HTML (super-advanced)"
        '
        'mnuSocSciBotTools
        '
        Me.mnuSocSciBotTools.Enabled = False
        Me.mnuSocSciBotTools.Index = 1
        Me.mnuSocSciBotTools.Text = "SocSciBot Tools (only when crawl has FINISHED!)"
        '
        'mnuGoToMySpaceParsing
        '
        Me.mnuGoToMySpaceParsing.Index = 2
        Me.mnuGoToMySpaceParsing.Text = "MySpace Proflie Parsing (super-advanced - also in Tools)"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuInputDomainNamesList, Me.mnuInputBannedList})
        Me.MenuItem2.Text = "Advanced"
        '
        'mnuInputDomainNamesList
        '
        Me.mnuInputDomainNamesList.Index = 0
        Me.mnuInputDomainNamesList.Text = "Input domain names list to project (Do this before first crawl only)"
        '
        'mnuInputBannedList
        '
        Me.mnuInputBannedList.Index = 1
        Me.mnuInputBannedList.Text = "Input new banned list for whole project"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOnlineTutorialsAndHelp})
        Me.MenuItem5.Text = "Help"
        '
        'mnuOnlineTutorialsAndHelp
        '
        Me.mnuOnlineTutorialsAndHelp.Index = 0
        Me.mnuOnlineTutorialsAndHelp.Text = "Online Tutorials and Help"
        '
        'tctlTabSet
        '
        Me.tctlTabSet.Controls.Add(Me.tabBasic)
        Me.tctlTabSet.Controls.Add(Me.tabEthical)
        Me.tctlTabSet.Controls.Add(Me.tabRegularExpressions)
        Me.tctlTabSet.Controls.Add(Me.tabAdvanced)
        Me.tctlTabSet.Controls.Add(Me.tabInfo)
        Me.tctlTabSet.Controls.Add(Me.tabBlogs)
        Me.tctlTabSet.Controls.Add(Me.tabMultipleSites)
        Me.tctlTabSet.Controls.Add(Me.tabKeywords)
        Me.tctlTabSet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tctlTabSet.Location = New System.Drawing.Point(16, 8)
        Me.tctlTabSet.Name = "tctlTabSet"
        Me.tctlTabSet.SelectedIndex = 0
        Me.tctlTabSet.Size = New System.Drawing.Size(760, 664)
        Me.tctlTabSet.TabIndex = 99
        '
        'tabBasic
        '
        Me.tabBasic.Controls.Add(Me.Label6)
        Me.tabBasic.Controls.Add(Me.Label39)
        Me.tabBasic.Controls.Add(Me.txtMillisecsDelay)
        Me.tabBasic.Controls.Add(Me.lnkEthicsLink)
        Me.tabBasic.Controls.Add(Me.Label33)
        Me.tabBasic.Controls.Add(Me.txtMaxCrawlDepthMain)
        Me.tabBasic.Controls.Add(Me.grpDataSaveEncoding)
        Me.tabBasic.Controls.Add(Me.Label8)
        Me.tabBasic.Controls.Add(Me.Label23)
        Me.tabBasic.Controls.Add(Me.txtMaxURLs)
        Me.tabBasic.Controls.Add(Me.cmdPause)
        Me.tabBasic.Controls.Add(Me.cboMaxURLsPerDay)
        Me.tabBasic.Controls.Add(Me.cmdViewCurrentPage)
        Me.tabBasic.Controls.Add(Me.cmdPauseAndUpdateBannedList)
        Me.tabBasic.Controls.Add(Me.chkIgnoreBBS)
        Me.tabBasic.Controls.Add(Me.chkUseRegularExpressionsForURLChecking)
        Me.tabBasic.Controls.Add(Me.chkIgnoreQuestionMarkURLs)
        Me.tabBasic.Controls.Add(Me.chkLoadStartList)
        Me.tabBasic.Controls.Add(Me.txtINIFileName)
        Me.tabBasic.Controls.Add(Me.txtBannedList)
        Me.tabBasic.Controls.Add(Me.txtSiteIdentifierString)
        Me.tabBasic.Controls.Add(Me.txtURL)
        Me.tabBasic.Controls.Add(Me.cmdCrawl)
        Me.tabBasic.Controls.Add(Me.cmdEnd)
        Me.tabBasic.Controls.Add(Me.chkUpdateBannedList)
        Me.tabBasic.Controls.Add(Me.Label17)
        Me.tabBasic.Controls.Add(Me.Label16)
        Me.tabBasic.Controls.Add(Me.Label15)
        Me.tabBasic.Controls.Add(Me.Label5)
        Me.tabBasic.Controls.Add(Me.Label10)
        Me.tabBasic.Controls.Add(Me._Label1_3)
        Me.tabBasic.Controls.Add(Me._Line5_1)
        Me.tabBasic.Controls.Add(Me._Label1_8)
        Me.tabBasic.Controls.Add(Me._Label1_5)
        Me.tabBasic.Controls.Add(Me.lblMaxLinks)
        Me.tabBasic.Controls.Add(Me.lblVersion)
        Me.tabBasic.Controls.Add(Me.Label7)
        Me.tabBasic.Location = New System.Drawing.Point(4, 25)
        Me.tabBasic.Name = "tabBasic"
        Me.tabBasic.Size = New System.Drawing.Size(752, 635)
        Me.tabBasic.TabIndex = 1
        Me.tabBasic.Text = "Basic"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(8, 312)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(720, 1)
        Me.Label6.TabIndex = 134
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(434, 281)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(94, 32)
        Me.Label39.TabIndex = 143
        Me.Label39.Text = "Millisecs delay" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "between URLs"
        '
        'lnkEthicsLink
        '
        Me.lnkEthicsLink.Location = New System.Drawing.Point(96, 616)
        Me.lnkEthicsLink.Name = "lnkEthicsLink"
        Me.lnkEthicsLink.Size = New System.Drawing.Size(496, 16)
        Me.lnkEthicsLink.TabIndex = 141
        Me.lnkEthicsLink.TabStop = True
        Me.lnkEthicsLink.Text = "Please click to read article on crawling ethics BEFORE starting the crawl"
        Me.lnkEthicsLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(320, 240)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(152, 32)
        Me.Label33.TabIndex = 140
        Me.Label33.Text = "Max Crawl Depth (leave blank for unlimited)"
        '
        'grpDataSaveEncoding
        '
        Me.grpDataSaveEncoding.Controls.Add(Me.chkSpecifyDataSaveEncoding)
        Me.grpDataSaveEncoding.Controls.Add(Me.optBigEndianUnicode)
        Me.grpDataSaveEncoding.Controls.Add(Me.optDefault)
        Me.grpDataSaveEncoding.Controls.Add(Me.optUTF7)
        Me.grpDataSaveEncoding.Controls.Add(Me.optUTF8)
        Me.grpDataSaveEncoding.Controls.Add(Me.optUnicode)
        Me.grpDataSaveEncoding.Controls.Add(Me.optASCII)
        Me.grpDataSaveEncoding.Location = New System.Drawing.Point(304, 128)
        Me.grpDataSaveEncoding.Name = "grpDataSaveEncoding"
        Me.grpDataSaveEncoding.Size = New System.Drawing.Size(432, 72)
        Me.grpDataSaveEncoding.TabIndex = 138
        Me.grpDataSaveEncoding.TabStop = False
        Me.grpDataSaveEncoding.Text = "Encoding to save web pages [can't parse HTML in non-ASCII]"
        '
        'chkSpecifyDataSaveEncoding
        '
        Me.chkSpecifyDataSaveEncoding.Location = New System.Drawing.Point(152, 46)
        Me.chkSpecifyDataSaveEncoding.Name = "chkSpecifyDataSaveEncoding"
        Me.chkSpecifyDataSaveEncoding.Size = New System.Drawing.Size(264, 24)
        Me.chkSpecifyDataSaveEncoding.TabIndex = 6
        Me.chkSpecifyDataSaveEncoding.Text = "Specify Data Save Encoding [link files?]"
        '
        'optBigEndianUnicode
        '
        Me.optBigEndianUnicode.Location = New System.Drawing.Point(280, 24)
        Me.optBigEndianUnicode.Name = "optBigEndianUnicode"
        Me.optBigEndianUnicode.Size = New System.Drawing.Size(144, 24)
        Me.optBigEndianUnicode.TabIndex = 5
        Me.optBigEndianUnicode.Text = "Big Endian Unicode"
        '
        'optDefault
        '
        Me.optDefault.Location = New System.Drawing.Point(16, 46)
        Me.optDefault.Name = "optDefault"
        Me.optDefault.Size = New System.Drawing.Size(128, 24)
        Me.optDefault.TabIndex = 4
        Me.optDefault.Text = "System Default"
        '
        'optUTF7
        '
        Me.optUTF7.Location = New System.Drawing.Point(208, 24)
        Me.optUTF7.Name = "optUTF7"
        Me.optUTF7.Size = New System.Drawing.Size(64, 24)
        Me.optUTF7.TabIndex = 3
        Me.optUTF7.Text = "UTF-7"
        '
        'optUTF8
        '
        Me.optUTF8.Checked = True
        Me.optUTF8.Location = New System.Drawing.Point(152, 24)
        Me.optUTF8.Name = "optUTF8"
        Me.optUTF8.Size = New System.Drawing.Size(64, 24)
        Me.optUTF8.TabIndex = 2
        Me.optUTF8.TabStop = True
        Me.optUTF8.Text = "UTF-8"
        '
        'optUnicode
        '
        Me.optUnicode.Location = New System.Drawing.Point(80, 24)
        Me.optUnicode.Name = "optUnicode"
        Me.optUnicode.Size = New System.Drawing.Size(80, 24)
        Me.optUnicode.TabIndex = 1
        Me.optUnicode.Text = "Unicode"
        '
        'optASCII
        '
        Me.optASCII.Location = New System.Drawing.Point(16, 24)
        Me.optASCII.Name = "optASCII"
        Me.optASCII.Size = New System.Drawing.Size(64, 24)
        Me.optASCII.TabIndex = 0
        Me.optASCII.Text = "ASCII"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(16, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(192, 16)
        Me.Label8.TabIndex = 136
        Me.Label8.Text = "Actions before the crawl"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(8, 320)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(192, 16)
        Me.Label23.TabIndex = 135
        Me.Label23.Text = "Actions during the crawl"
        '
        'cmdPause
        '
        Me.cmdPause.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPause.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPause.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPause.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPause.Location = New System.Drawing.Point(576, 344)
        Me.cmdPause.Name = "cmdPause"
        Me.cmdPause.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPause.Size = New System.Drawing.Size(152, 25)
        Me.cmdPause.TabIndex = 125
        Me.cmdPause.Text = "Pause crawl"
        Me.cmdPause.UseVisualStyleBackColor = False
        '
        'cboMaxURLsPerDay
        '
        Me.cboMaxURLsPerDay.BackColor = System.Drawing.SystemColors.Window
        Me.cboMaxURLsPerDay.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboMaxURLsPerDay.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMaxURLsPerDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboMaxURLsPerDay.Location = New System.Drawing.Point(16, 280)
        Me.cboMaxURLsPerDay.Name = "cboMaxURLsPerDay"
        Me.cboMaxURLsPerDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboMaxURLsPerDay.Size = New System.Drawing.Size(201, 22)
        Me.cboMaxURLsPerDay.TabIndex = 124
        '
        'cmdViewCurrentPage
        '
        Me.cmdViewCurrentPage.BackColor = System.Drawing.SystemColors.Control
        Me.cmdViewCurrentPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdViewCurrentPage.Enabled = False
        Me.cmdViewCurrentPage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdViewCurrentPage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdViewCurrentPage.Location = New System.Drawing.Point(416, 344)
        Me.cmdViewCurrentPage.Name = "cmdViewCurrentPage"
        Me.cmdViewCurrentPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdViewCurrentPage.Size = New System.Drawing.Size(152, 25)
        Me.cmdViewCurrentPage.TabIndex = 120
        Me.cmdViewCurrentPage.Text = "View Current Page"
        Me.cmdViewCurrentPage.UseVisualStyleBackColor = False
        '
        'cmdPauseAndUpdateBannedList
        '
        Me.cmdPauseAndUpdateBannedList.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPauseAndUpdateBannedList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPauseAndUpdateBannedList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPauseAndUpdateBannedList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPauseAndUpdateBannedList.Location = New System.Drawing.Point(416, 376)
        Me.cmdPauseAndUpdateBannedList.Name = "cmdPauseAndUpdateBannedList"
        Me.cmdPauseAndUpdateBannedList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPauseAndUpdateBannedList.Size = New System.Drawing.Size(153, 25)
        Me.cmdPauseAndUpdateBannedList.TabIndex = 119
        Me.cmdPauseAndUpdateBannedList.Text = "Pause and Ban URLs"
        Me.cmdPauseAndUpdateBannedList.UseVisualStyleBackColor = False
        '
        'chkUseRegularExpressionsForURLChecking
        '
        Me.chkUseRegularExpressionsForURLChecking.BackColor = System.Drawing.SystemColors.Control
        Me.chkUseRegularExpressionsForURLChecking.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUseRegularExpressionsForURLChecking.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseRegularExpressionsForURLChecking.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseRegularExpressionsForURLChecking.Location = New System.Drawing.Point(16, 200)
        Me.chkUseRegularExpressionsForURLChecking.Name = "chkUseRegularExpressionsForURLChecking"
        Me.chkUseRegularExpressionsForURLChecking.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseRegularExpressionsForURLChecking.Size = New System.Drawing.Size(512, 24)
        Me.chkUseRegularExpressionsForURLChecking.TabIndex = 116
        Me.chkUseRegularExpressionsForURLChecking.Text = "Ignore URLs matching the list of regular expressions, e.g. containing ""archive"""
        Me.chkUseRegularExpressionsForURLChecking.UseVisualStyleBackColor = False
        '
        'chkIgnoreQuestionMarkURLs
        '
        Me.chkIgnoreQuestionMarkURLs.BackColor = System.Drawing.SystemColors.Control
        Me.chkIgnoreQuestionMarkURLs.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoreQuestionMarkURLs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoreQuestionMarkURLs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnoreQuestionMarkURLs.Location = New System.Drawing.Point(16, 176)
        Me.chkIgnoreQuestionMarkURLs.Name = "chkIgnoreQuestionMarkURLs"
        Me.chkIgnoreQuestionMarkURLs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoreQuestionMarkURLs.Size = New System.Drawing.Size(280, 24)
        Me.chkIgnoreQuestionMarkURLs.TabIndex = 115
        Me.chkIgnoreQuestionMarkURLs.Text = "Ignore URLs containing a question mark"
        Me.chkIgnoreQuestionMarkURLs.UseVisualStyleBackColor = False
        '
        'txtINIFileName
        '
        Me.txtINIFileName.AcceptsReturn = True
        Me.txtINIFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtINIFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtINIFileName.Enabled = False
        Me.txtINIFileName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtINIFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtINIFileName.Location = New System.Drawing.Point(104, 392)
        Me.txtINIFileName.MaxLength = 0
        Me.txtINIFileName.Name = "txtINIFileName"
        Me.txtINIFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtINIFileName.Size = New System.Drawing.Size(296, 20)
        Me.txtINIFileName.TabIndex = 110
        Me.txtINIFileName.Text = "Information about banned pages here"
        '
        'txtSiteIdentifierString
        '
        Me.txtSiteIdentifierString.AcceptsReturn = True
        Me.txtSiteIdentifierString.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSiteIdentifierString.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSiteIdentifierString.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSiteIdentifierString.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSiteIdentifierString.Location = New System.Drawing.Point(264, 72)
        Me.txtSiteIdentifierString.MaxLength = 0
        Me.txtSiteIdentifierString.Name = "txtSiteIdentifierString"
        Me.txtSiteIdentifierString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSiteIdentifierString.Size = New System.Drawing.Size(473, 22)
        Me.txtSiteIdentifierString.TabIndex = 96
        Me.txtSiteIdentifierString.Text = "crawlsite.example"
        '
        'cmdCrawl
        '
        Me.cmdCrawl.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCrawl.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCrawl.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCrawl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCrawl.Location = New System.Drawing.Point(552, 216)
        Me.cmdCrawl.Name = "cmdCrawl"
        Me.cmdCrawl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCrawl.Size = New System.Drawing.Size(184, 49)
        Me.cmdCrawl.TabIndex = 93
        Me.cmdCrawl.Text = "Crawl Site"
        Me.cmdCrawl.UseVisualStyleBackColor = False
        '
        'cmdEnd
        '
        Me.cmdEnd.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEnd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEnd.Location = New System.Drawing.Point(576, 376)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEnd.Size = New System.Drawing.Size(152, 24)
        Me.cmdEnd.TabIndex = 92
        Me.cmdEnd.Text = "Exit/End"
        Me.cmdEnd.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(112, 248)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(160, 16)
        Me.Label17.TabIndex = 126
        Me.Label17.Text = "Maximum pages to crawl"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(224, 280)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(131, 32)
        Me.Label16.TabIndex = 123
        Me.Label16.Text = "Max. URLs per day (blank = full speed)"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(16, 432)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(104, 24)
        Me.Label15.TabIndex = 122
        Me.Label15.Text = "Extra Info"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(280, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(456, 32)
        Me.Label5.TabIndex = 121
        Me.Label5.Text = "The above boxes should not be changed unless you are using advanced features of S" & _
            "ocSciBot"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(16, 160)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(192, 16)
        Me.Label10.TabIndex = 113
        Me.Label10.Text = "URLs to ignore during crawl"
        '
        '_Label1_3
        '
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(8, 368)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(94, 16)
        Me._Label1_3.TabIndex = 109
        Me._Label1_3.Text = "Banned list file"
        '
        '_Line5_1
        '
        Me._Line5_1.BackColor = System.Drawing.SystemColors.WindowText
        Me._Line5_1.Location = New System.Drawing.Point(16, 424)
        Me._Line5_1.Name = "_Line5_1"
        Me._Line5_1.Size = New System.Drawing.Size(720, 1)
        Me._Line5_1.TabIndex = 132
        '
        '_Label1_8
        '
        Me._Label1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_8.Location = New System.Drawing.Point(16, 72)
        Me._Label1_8.Name = "_Label1_8"
        Me._Label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_8.Size = New System.Drawing.Size(248, 85)
        Me._Label1_8.TabIndex = 103
        Me._Label1_8.Text = resources.GetString("_Label1_8.Text")
        '
        '_Label1_5
        '
        Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_5.Location = New System.Drawing.Point(16, 32)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(185, 32)
        Me._Label1_5.TabIndex = 101
        Me._Label1_5.Text = "1. The URL of the home page of the web site to crawl."
        '
        'lblMaxLinks
        '
        Me.lblMaxLinks.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxLinks.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxLinks.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxLinks.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxLinks.Location = New System.Drawing.Point(16, 496)
        Me.lblMaxLinks.Name = "lblMaxLinks"
        Me.lblMaxLinks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxLinks.Size = New System.Drawing.Size(192, 17)
        Me.lblMaxLinks.TabIndex = 100
        Me.lblMaxLinks.Text = "links"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.SystemColors.Control
        Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion.Location = New System.Drawing.Point(224, 496)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.Size = New System.Drawing.Size(505, 17)
        Me.lblVersion.TabIndex = 99
        Me.lblVersion.Text = "Version"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(48, 544)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(664, 64)
        Me.Label7.TabIndex = 97
        Me.Label7.Text = resources.GetString("Label7.Text")
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tabEthical
        '
        Me.tabEthical.Controls.Add(Me.chkIgnoreRobotsSlowdown)
        Me.tabEthical.Controls.Add(Me.chkIgnoreRobotsTxt)
        Me.tabEthical.Controls.Add(Me.Label27)
        Me.tabEthical.Controls.Add(Me.txtEthics)
        Me.tabEthical.Controls.Add(Me.Label26)
        Me.tabEthical.Location = New System.Drawing.Point(4, 25)
        Me.tabEthical.Name = "tabEthical"
        Me.tabEthical.Size = New System.Drawing.Size(752, 635)
        Me.tabEthical.TabIndex = 4
        Me.tabEthical.Text = "Ethical"
        '
        'chkIgnoreRobotsSlowdown
        '
        Me.chkIgnoreRobotsSlowdown.Location = New System.Drawing.Point(35, 390)
        Me.chkIgnoreRobotsSlowdown.Name = "chkIgnoreRobotsSlowdown"
        Me.chkIgnoreRobotsSlowdown.Size = New System.Drawing.Size(653, 63)
        Me.chkIgnoreRobotsSlowdown.TabIndex = 5
        Me.chkIgnoreRobotsSlowdown.Text = resources.GetString("chkIgnoreRobotsSlowdown.Text")
        '
        'chkIgnoreRobotsTxt
        '
        Me.chkIgnoreRobotsTxt.Location = New System.Drawing.Point(40, 344)
        Me.chkIgnoreRobotsTxt.Name = "chkIgnoreRobotsTxt"
        Me.chkIgnoreRobotsTxt.Size = New System.Drawing.Size(648, 40)
        Me.chkIgnoreRobotsTxt.TabIndex = 4
        Me.chkIgnoreRobotsTxt.Text = "Ignore Robots Txt  - only check this if you are downloading lists of pages and wi" & _
            "ll delete them afterwards. Also please consider the ethical implications of usin" & _
            "g this advanced option carefully first."
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(32, 56)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(552, 24)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "SocSciBot uses the following ethical crawling procedures"
        '
        'txtEthics
        '
        Me.txtEthics.Location = New System.Drawing.Point(32, 80)
        Me.txtEthics.Multiline = True
        Me.txtEthics.Name = "txtEthics"
        Me.txtEthics.ReadOnly = True
        Me.txtEthics.Size = New System.Drawing.Size(688, 224)
        Me.txtEthics.TabIndex = 2
        Me.txtEthics.Text = "Ethics"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(80, 24)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(560, 16)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "Please see the statement on the main tab about the ethical conditions for using S" & _
            "ocSciBot"
        '
        'tabRegularExpressions
        '
        Me.tabRegularExpressions.Controls.Add(Me.chkUsePatternChecking)
        Me.tabRegularExpressions.Controls.Add(Me.txtBannedFiles)
        Me.tabRegularExpressions.Controls.Add(Me.Label25)
        Me.tabRegularExpressions.Controls.Add(Me.Label13)
        Me.tabRegularExpressions.Controls.Add(Me.txtPatterns)
        Me.tabRegularExpressions.Controls.Add(Me.Label20)
        Me.tabRegularExpressions.Controls.Add(Me.txtBulletinBoards)
        Me.tabRegularExpressions.Controls.Add(Me.txtRegularExpressions)
        Me.tabRegularExpressions.Controls.Add(Me.Label14)
        Me.tabRegularExpressions.Location = New System.Drawing.Point(4, 25)
        Me.tabRegularExpressions.Name = "tabRegularExpressions"
        Me.tabRegularExpressions.Size = New System.Drawing.Size(752, 635)
        Me.tabRegularExpressions.TabIndex = 3
        Me.tabRegularExpressions.Text = "Regular Expressions"
        '
        'chkUsePatternChecking
        '
        Me.chkUsePatternChecking.Checked = True
        Me.chkUsePatternChecking.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUsePatternChecking.Location = New System.Drawing.Point(456, 104)
        Me.chkUsePatternChecking.Name = "chkUsePatternChecking"
        Me.chkUsePatternChecking.Size = New System.Drawing.Size(240, 24)
        Me.chkUsePatternChecking.TabIndex = 8
        Me.chkUsePatternChecking.Text = "Use the two sets of rules below"
        '
        'txtBannedFiles
        '
        Me.txtBannedFiles.Location = New System.Drawing.Point(456, 480)
        Me.txtBannedFiles.Multiline = True
        Me.txtBannedFiles.Name = "txtBannedFiles"
        Me.txtBannedFiles.ReadOnly = True
        Me.txtBannedFiles.Size = New System.Drawing.Size(280, 104)
        Me.txtBannedFiles.TabIndex = 7
        Me.txtBannedFiles.Text = resources.GetString("txtBannedFiles.Text")
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(456, 456)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(272, 24)
        Me.Label25.TabIndex = 6
        Me.Label25.Text = "The following files are always excluded"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(456, 128)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(272, 48)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Files ending in the following extensions are never downloaded  (and all other non" & _
            "-text files are never downloaded)"
        '
        'txtPatterns
        '
        Me.txtPatterns.Location = New System.Drawing.Point(456, 184)
        Me.txtPatterns.Multiline = True
        Me.txtPatterns.Name = "txtPatterns"
        Me.txtPatterns.ReadOnly = True
        Me.txtPatterns.Size = New System.Drawing.Size(280, 248)
        Me.txtPatterns.TabIndex = 4
        Me.txtPatterns.Text = resources.GetString("txtPatterns.Text")
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(456, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(272, 40)
        Me.Label20.TabIndex = 3
        Me.Label20.Text = "If the bulletin board option is checked, URLs containing the text below are ignor" & _
            "ed"
        '
        'txtBulletinBoards
        '
        Me.txtBulletinBoards.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBulletinBoards.Location = New System.Drawing.Point(456, 56)
        Me.txtBulletinBoards.Name = "txtBulletinBoards"
        Me.txtBulletinBoards.ReadOnly = True
        Me.txtBulletinBoards.Size = New System.Drawing.Size(280, 22)
        Me.txtBulletinBoards.TabIndex = 2
        Me.txtBulletinBoards.Text = "bbs. or wwwboard"
        '
        'txtRegularExpressions
        '
        Me.txtRegularExpressions.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegularExpressions.Location = New System.Drawing.Point(16, 56)
        Me.txtRegularExpressions.Multiline = True
        Me.txtRegularExpressions.Name = "txtRegularExpressions"
        Me.txtRegularExpressions.ReadOnly = True
        Me.txtRegularExpressions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRegularExpressions.Size = New System.Drawing.Size(424, 560)
        Me.txtRegularExpressions.TabIndex = 1
        Me.txtRegularExpressions.Text = "/cgi-bin/"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(16, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(424, 32)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "This is the list of patterns in URLs that causes them to be ignored if the Regular" & _
            " Expressions option is ticked"
        '
        'tabAdvanced
        '
        Me.tabAdvanced.Controls.Add(Me.chkCrawlURLsMachingSiteAnywhere)
        Me.tabAdvanced.Controls.Add(Me.chkCrawlStartPage)
        Me.tabAdvanced.Controls.Add(Me.chkCrawlLinksInDownloadedPages)
        Me.tabAdvanced.Controls.Add(Me.chkOnlyDownloadTextHTMLMimeType)
        Me.tabAdvanced.Controls.Add(Me.chkChopURLsAtHash)
        Me.tabAdvanced.Controls.Add(Me.chkRedirectOffSite)
        Me.tabAdvanced.Controls.Add(Me.chkReportBannedList)
        Me.tabAdvanced.Controls.Add(Me.chkOneBigFile)
        Me.tabAdvanced.Controls.Add(Me.chkDoFriendAnalysisOnAllPages)
        Me.tabAdvanced.Controls.Add(Me.txtDomainNames)
        Me.tabAdvanced.Controls.Add(Me.chkLocalSaveHTML)
        Me.tabAdvanced.Controls.Add(Me.Label12)
        Me.tabAdvanced.Controls.Add(Me.Label11)
        Me.tabAdvanced.Controls.Add(Me.Label22)
        Me.tabAdvanced.Controls.Add(Me.Label21)
        Me.tabAdvanced.Controls.Add(Me.Label19)
        Me.tabAdvanced.Controls.Add(Me.Label18)
        Me.tabAdvanced.Controls.Add(Me.chkRedirection)
        Me.tabAdvanced.Controls.Add(Me.chkIni)
        Me.tabAdvanced.Controls.Add(Me.txtMaxErrors)
        Me.tabAdvanced.Controls.Add(Me._Label1_4)
        Me.tabAdvanced.Controls.Add(Me.chkUseAugmentedCrawl)
        Me.tabAdvanced.Controls.Add(Me.chkSaveAllPageText)
        Me.tabAdvanced.Controls.Add(Me.chkReportAdditionalInformation)
        Me.tabAdvanced.Controls.Add(Me.chkSaveCSV)
        Me.tabAdvanced.Controls.Add(Me.txtArea)
        Me.tabAdvanced.Controls.Add(Me.chkArea)
        Me.tabAdvanced.Controls.Add(Me.lblINIFileName)
        Me.tabAdvanced.Controls.Add(Me._Line1_0)
        Me.tabAdvanced.Controls.Add(Me.txtMinPercentSame)
        Me.tabAdvanced.Controls.Add(Me.Line10)
        Me.tabAdvanced.Controls.Add(Me.Line9)
        Me.tabAdvanced.Controls.Add(Me._Label2_6)
        Me.tabAdvanced.Controls.Add(Me.chkCompare)
        Me.tabAdvanced.Controls.Add(Me.chkFilePath)
        Me.tabAdvanced.Controls.Add(Me.chkSameDir)
        Me.tabAdvanced.Controls.Add(Me.chkFilePatterns)
        Me.tabAdvanced.Controls.Add(Me.chkHTMLForFileDuplication)
        Me.tabAdvanced.Controls.Add(Me.txtTimeout)
        Me.tabAdvanced.Controls.Add(Me.chkEtags)
        Me.tabAdvanced.Controls.Add(Me.chkHeaders)
        Me.tabAdvanced.Controls.Add(Me.chkWeakHTML)
        Me.tabAdvanced.Controls.Add(Me.cboRequest)
        Me.tabAdvanced.Controls.Add(Me._Line1_1)
        Me.tabAdvanced.Location = New System.Drawing.Point(4, 25)
        Me.tabAdvanced.Name = "tabAdvanced"
        Me.tabAdvanced.Size = New System.Drawing.Size(752, 635)
        Me.tabAdvanced.TabIndex = 0
        Me.tabAdvanced.Text = "Experimental"
        '
        'chkCrawlLinksInDownloadedPages
        '
        Me.chkCrawlLinksInDownloadedPages.AutoSize = True
        Me.chkCrawlLinksInDownloadedPages.Checked = True
        Me.chkCrawlLinksInDownloadedPages.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCrawlLinksInDownloadedPages.Location = New System.Drawing.Point(24, 298)
        Me.chkCrawlLinksInDownloadedPages.Name = "chkCrawlLinksInDownloadedPages"
        Me.chkCrawlLinksInDownloadedPages.Size = New System.Drawing.Size(215, 20)
        Me.chkCrawlLinksInDownloadedPages.TabIndex = 154
        Me.chkCrawlLinksInDownloadedPages.Text = "Crawl links in downloaded pages"
        Me.chkCrawlLinksInDownloadedPages.UseVisualStyleBackColor = True
        '
        'chkOnlyDownloadTextHTMLMimeType
        '
        Me.chkOnlyDownloadTextHTMLMimeType.AutoSize = True
        Me.chkOnlyDownloadTextHTMLMimeType.Location = New System.Drawing.Point(422, 228)
        Me.chkOnlyDownloadTextHTMLMimeType.Name = "chkOnlyDownloadTextHTMLMimeType"
        Me.chkOnlyDownloadTextHTMLMimeType.Size = New System.Drawing.Size(300, 20)
        Me.chkOnlyDownloadTextHTMLMimeType.TabIndex = 153
        Me.chkOnlyDownloadTextHTMLMimeType.Text = "Only download pages with text/html MIME type"
        Me.chkOnlyDownloadTextHTMLMimeType.UseVisualStyleBackColor = True
        '
        'chkChopURLsAtHash
        '
        Me.chkChopURLsAtHash.AutoSize = True
        Me.chkChopURLsAtHash.Checked = True
        Me.chkChopURLsAtHash.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkChopURLsAtHash.Location = New System.Drawing.Point(486, 57)
        Me.chkChopURLsAtHash.Name = "chkChopURLsAtHash"
        Me.chkChopURLsAtHash.Size = New System.Drawing.Size(236, 20)
        Me.chkChopURLsAtHash.TabIndex = 152
        Me.chkChopURLsAtHash.Text = "Automatically Chop URLs at Hash #"
        Me.chkChopURLsAtHash.UseVisualStyleBackColor = True
        '
        'chkRedirectOffSite
        '
        Me.chkRedirectOffSite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRedirectOffSite.Location = New System.Drawing.Point(240, 344)
        Me.chkRedirectOffSite.Name = "chkRedirectOffSite"
        Me.chkRedirectOffSite.Size = New System.Drawing.Size(112, 89)
        Me.chkRedirectOffSite.TabIndex = 151
        Me.chkRedirectOffSite.Text = "Redirect off site if necessary. WARNING! Checking this stops the link analysis wo" & _
            "rking properly"
        '
        'chkReportBannedList
        '
        Me.chkReportBannedList.Location = New System.Drawing.Point(24, 263)
        Me.chkReportBannedList.Name = "chkReportBannedList"
        Me.chkReportBannedList.Size = New System.Drawing.Size(232, 24)
        Me.chkReportBannedList.TabIndex = 150
        Me.chkReportBannedList.Text = "Save Banned List to c: drive"
        '
        'chkOneBigFile
        '
        Me.chkOneBigFile.Location = New System.Drawing.Point(336, 144)
        Me.chkOneBigFile.Name = "chkOneBigFile"
        Me.chkOneBigFile.Size = New System.Drawing.Size(128, 24)
        Me.chkOneBigFile.TabIndex = 149
        Me.chkOneBigFile.Text = "Make it 1 big file"
        '
        'chkDoFriendAnalysisOnAllPages
        '
        Me.chkDoFriendAnalysisOnAllPages.BackColor = System.Drawing.SystemColors.Control
        Me.chkDoFriendAnalysisOnAllPages.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDoFriendAnalysisOnAllPages.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoFriendAnalysisOnAllPages.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDoFriendAnalysisOnAllPages.Location = New System.Drawing.Point(24, 240)
        Me.chkDoFriendAnalysisOnAllPages.Name = "chkDoFriendAnalysisOnAllPages"
        Me.chkDoFriendAnalysisOnAllPages.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDoFriendAnalysisOnAllPages.Size = New System.Drawing.Size(376, 26)
        Me.chkDoFriendAnalysisOnAllPages.TabIndex = 148
        Me.chkDoFriendAnalysisOnAllPages.Text = "Do Friend Analysis On All Pages (MySpace crawls only)"
        Me.chkDoFriendAnalysisOnAllPages.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(24, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(680, 24)
        Me.Label12.TabIndex = 132
        Me.Label12.Text = "Please ignore options that are not enabled - and  don't use any options here! "
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(464, 104)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(280, 64)
        Me.Label11.TabIndex = 131
        Me.Label11.Text = "File containing a tab-separated list of known multiple domain names for sites. Ca" & _
            "n be an URL or a full file name, including directory and path."
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(376, 344)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(344, 24)
        Me.Label22.TabIndex = 147
        Me.Label22.Text = "Checking for Duplicate files"
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(24, 344)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(136, 24)
        Me.Label21.TabIndex = 146
        Me.Label21.Text = "Retrieving Files"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(88, 432)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(160, 16)
        Me.Label19.TabIndex = 144
        Me.Label19.Text = "Max time to get file (secs)"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(24, 512)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(296, 16)
        Me.Label18.TabIndex = 143
        Me.Label18.Text = "Results folder"
        '
        'chkRedirection
        '
        Me.chkRedirection.BackColor = System.Drawing.SystemColors.Control
        Me.chkRedirection.Checked = True
        Me.chkRedirection.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRedirection.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRedirection.Enabled = False
        Me.chkRedirection.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRedirection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRedirection.Location = New System.Drawing.Point(24, 376)
        Me.chkRedirection.Name = "chkRedirection"
        Me.chkRedirection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRedirection.Size = New System.Drawing.Size(216, 16)
        Me.chkRedirection.TabIndex = 105
        Me.chkRedirection.Text = "Use Redirection Information for URLs"
        Me.chkRedirection.UseVisualStyleBackColor = False
        '
        'txtMaxErrors
        '
        Me.txtMaxErrors.AcceptsReturn = True
        Me.txtMaxErrors.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxErrors.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxErrors.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxErrors.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxErrors.Location = New System.Drawing.Point(24, 456)
        Me.txtMaxErrors.MaxLength = 0
        Me.txtMaxErrors.Name = "txtMaxErrors"
        Me.txtMaxErrors.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxErrors.Size = New System.Drawing.Size(56, 20)
        Me.txtMaxErrors.TabIndex = 101
        Me.txtMaxErrors.Text = "10"
        '
        '_Label1_4
        '
        Me._Label1_4.AutoSize = True
        Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_4.Location = New System.Drawing.Point(88, 456)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(76, 16)
        Me._Label1_4.TabIndex = 102
        Me._Label1_4.Text = "Max Errors:"
        '
        'chkSaveAllPageText
        '
        Me.chkSaveAllPageText.BackColor = System.Drawing.SystemColors.Control
        Me.chkSaveAllPageText.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaveAllPageText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaveAllPageText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveAllPageText.Location = New System.Drawing.Point(24, 144)
        Me.chkSaveAllPageText.Name = "chkSaveAllPageText"
        Me.chkSaveAllPageText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaveAllPageText.Size = New System.Drawing.Size(296, 24)
        Me.chkSaveAllPageText.TabIndex = 128
        Me.chkSaveAllPageText.Text = "Save all page text to files without HTML tags"
        Me.chkSaveAllPageText.UseVisualStyleBackColor = False
        '
        'chkSaveCSV
        '
        Me.chkSaveCSV.BackColor = System.Drawing.SystemColors.Control
        Me.chkSaveCSV.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaveCSV.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaveCSV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveCSV.Location = New System.Drawing.Point(24, 120)
        Me.chkSaveCSV.Name = "chkSaveCSV"
        Me.chkSaveCSV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaveCSV.Size = New System.Drawing.Size(176, 24)
        Me.chkSaveCSV.TabIndex = 124
        Me.chkSaveCSV.Text = "Save CSV lists"
        Me.chkSaveCSV.UseVisualStyleBackColor = False
        '
        'lblINIFileName
        '
        Me.lblINIFileName.BackColor = System.Drawing.SystemColors.Control
        Me.lblINIFileName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblINIFileName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblINIFileName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblINIFileName.Location = New System.Drawing.Point(104, 56)
        Me.lblINIFileName.Name = "lblINIFileName"
        Me.lblINIFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblINIFileName.Size = New System.Drawing.Size(105, 16)
        Me.lblINIFileName.TabIndex = 123
        Me.lblINIFileName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Line1_0
        '
        Me._Line1_0.BackColor = System.Drawing.SystemColors.WindowText
        Me._Line1_0.Location = New System.Drawing.Point(24, 336)
        Me._Line1_0.Name = "_Line1_0"
        Me._Line1_0.Size = New System.Drawing.Size(728, 1)
        Me._Line1_0.TabIndex = 140
        '
        'txtMinPercentSame
        '
        Me.txtMinPercentSame.AcceptsReturn = True
        Me.txtMinPercentSame.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinPercentSame.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinPercentSame.Enabled = False
        Me.txtMinPercentSame.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinPercentSame.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinPercentSame.Location = New System.Drawing.Point(584, 536)
        Me.txtMinPercentSame.MaxLength = 0
        Me.txtMinPercentSame.Name = "txtMinPercentSame"
        Me.txtMinPercentSame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMinPercentSame.Size = New System.Drawing.Size(33, 20)
        Me.txtMinPercentSame.TabIndex = 110
        Me.txtMinPercentSame.Text = "95"
        '
        'Line10
        '
        Me.Line10.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line10.Location = New System.Drawing.Point(400, 544)
        Me.Line10.Name = "Line10"
        Me.Line10.Size = New System.Drawing.Size(8, 1)
        Me.Line10.TabIndex = 135
        '
        'Line9
        '
        Me.Line9.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line9.Location = New System.Drawing.Point(400, 536)
        Me.Line9.Name = "Line9"
        Me.Line9.Size = New System.Drawing.Size(1, 8)
        Me.Line9.TabIndex = 136
        '
        '_Label2_6
        '
        Me._Label2_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label2_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_6.Location = New System.Drawing.Point(416, 536)
        Me._Label2_6.Name = "_Label2_6"
        Me._Label2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_6.Size = New System.Drawing.Size(169, 17)
        Me._Label2_6.TabIndex = 111
        Me._Label2_6.Text = "Minimum percent the same"
        '
        'chkCompare
        '
        Me.chkCompare.BackColor = System.Drawing.SystemColors.Control
        Me.chkCompare.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCompare.Enabled = False
        Me.chkCompare.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCompare.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCompare.Location = New System.Drawing.Point(624, 400)
        Me.chkCompare.Name = "chkCompare"
        Me.chkCompare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCompare.Size = New System.Drawing.Size(120, 17)
        Me.chkCompare.TabIndex = 118
        Me.chkCompare.Text = "Compare methods"
        Me.chkCompare.UseVisualStyleBackColor = False
        '
        'txtTimeout
        '
        Me.txtTimeout.AcceptsReturn = True
        Me.txtTimeout.BackColor = System.Drawing.SystemColors.Window
        Me.txtTimeout.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTimeout.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTimeout.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTimeout.Location = New System.Drawing.Point(24, 432)
        Me.txtTimeout.MaxLength = 0
        Me.txtTimeout.Name = "txtTimeout"
        Me.txtTimeout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTimeout.Size = New System.Drawing.Size(57, 20)
        Me.txtTimeout.TabIndex = 107
        Me.txtTimeout.Text = "300"
        '
        'cboRequest
        '
        Me.cboRequest.BackColor = System.Drawing.SystemColors.Window
        Me.cboRequest.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboRequest.Enabled = False
        Me.cboRequest.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRequest.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboRequest.Location = New System.Drawing.Point(24, 480)
        Me.cboRequest.Name = "cboRequest"
        Me.cboRequest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboRequest.Size = New System.Drawing.Size(200, 22)
        Me.cboRequest.TabIndex = 106
        Me.cboRequest.Text = "HTTP Request"
        '
        '_Line1_1
        '
        Me._Line1_1.BackColor = System.Drawing.SystemColors.WindowText
        Me._Line1_1.Location = New System.Drawing.Point(360, 336)
        Me._Line1_1.Name = "_Line1_1"
        Me._Line1_1.Size = New System.Drawing.Size(1, 288)
        Me._Line1_1.TabIndex = 139
        '
        'tabInfo
        '
        Me.tabInfo.Controls.Add(Me.Label24)
        Me.tabInfo.Controls.Add(Me.txtTextResultsFileName)
        Me.tabInfo.Controls.Add(Me.txtLinkResultsFileName)
        Me.tabInfo.Controls.Add(Me.Label9)
        Me.tabInfo.Controls.Add(Me._Label1_6)
        Me.tabInfo.Controls.Add(Me.Label2)
        Me.tabInfo.Controls.Add(Me.Label1)
        Me.tabInfo.Controls.Add(Me.txtSaveDirectory)
        Me.tabInfo.Controls.Add(Me.Label4)
        Me.tabInfo.Controls.Add(Me.txtLinkResultsFolder)
        Me.tabInfo.Controls.Add(Me.txtTextResultsFolder)
        Me.tabInfo.Location = New System.Drawing.Point(4, 25)
        Me.tabInfo.Name = "tabInfo"
        Me.tabInfo.Size = New System.Drawing.Size(752, 635)
        Me.tabInfo.TabIndex = 2
        Me.tabInfo.Text = "Info"
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(16, 56)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(136, 16)
        Me.Label24.TabIndex = 119
        Me.Label24.Text = "Base save folder"
        '
        'txtTextResultsFileName
        '
        Me.txtTextResultsFileName.AcceptsReturn = True
        Me.txtTextResultsFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtTextResultsFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTextResultsFileName.Enabled = False
        Me.txtTextResultsFileName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTextResultsFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTextResultsFileName.Location = New System.Drawing.Point(160, 168)
        Me.txtTextResultsFileName.MaxLength = 0
        Me.txtTextResultsFileName.Name = "txtTextResultsFileName"
        Me.txtTextResultsFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTextResultsFileName.Size = New System.Drawing.Size(504, 22)
        Me.txtTextResultsFileName.TabIndex = 118
        Me.txtTextResultsFileName.Text = "c:\WINNT\temp\"
        '
        'txtLinkResultsFileName
        '
        Me.txtLinkResultsFileName.AcceptsReturn = True
        Me.txtLinkResultsFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtLinkResultsFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLinkResultsFileName.Enabled = False
        Me.txtLinkResultsFileName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLinkResultsFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLinkResultsFileName.Location = New System.Drawing.Point(160, 144)
        Me.txtLinkResultsFileName.MaxLength = 0
        Me.txtLinkResultsFileName.Name = "txtLinkResultsFileName"
        Me.txtLinkResultsFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLinkResultsFileName.Size = New System.Drawing.Size(505, 22)
        Me.txtLinkResultsFileName.TabIndex = 115
        Me.txtLinkResultsFileName.Text = "c:\savedir_1\datalog.txt"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(24, 168)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(120, 17)
        Me.Label9.TabIndex = 117
        Me.Label9.Text = "Text data file name:"
        '
        '_Label1_6
        '
        Me._Label1_6.AutoSize = True
        Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_6.Location = New System.Drawing.Point(24, 144)
        Me._Label1_6.Name = "_Label1_6"
        Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_6.Size = New System.Drawing.Size(121, 16)
        Me._Label1_6.TabIndex = 116
        Me._Label1_6.Text = "Link data file name:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 16)
        Me.Label2.TabIndex = 102
        Me.Label2.Text = "The text results folder"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 16)
        Me.Label1.TabIndex = 101
        Me.Label1.Text = "The link results folder"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(160, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(392, 33)
        Me.Label4.TabIndex = 100
        Me.Label4.Text = "The folders below can be changed (not recommended!) but must end with a slash and" & _
            " be an existing folder."
        '
        'txtLinkResultsFolder
        '
        Me.txtLinkResultsFolder.AcceptsReturn = True
        Me.txtLinkResultsFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtLinkResultsFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLinkResultsFolder.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLinkResultsFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLinkResultsFolder.Location = New System.Drawing.Point(160, 80)
        Me.txtLinkResultsFolder.MaxLength = 0
        Me.txtLinkResultsFolder.Name = "txtLinkResultsFolder"
        Me.txtLinkResultsFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLinkResultsFolder.Size = New System.Drawing.Size(392, 22)
        Me.txtLinkResultsFolder.TabIndex = 77
        Me.txtLinkResultsFolder.Text = "c:\savedir_1\"
        '
        'txtTextResultsFolder
        '
        Me.txtTextResultsFolder.AcceptsReturn = True
        Me.txtTextResultsFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtTextResultsFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTextResultsFolder.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTextResultsFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTextResultsFolder.Location = New System.Drawing.Point(160, 104)
        Me.txtTextResultsFolder.MaxLength = 0
        Me.txtTextResultsFolder.Name = "txtTextResultsFolder"
        Me.txtTextResultsFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTextResultsFolder.Size = New System.Drawing.Size(392, 22)
        Me.txtTextResultsFolder.TabIndex = 76
        Me.txtTextResultsFolder.Text = "c:\WINNT\temp\"
        '
        'tabBlogs
        '
        Me.tabBlogs.Controls.Add(Me.Label28)
        Me.tabBlogs.Controls.Add(Me.Label3)
        Me.tabBlogs.Controls.Add(Me.lblBlogLinks)
        Me.tabBlogs.Controls.Add(Me.lblBannedList)
        Me.tabBlogs.Controls.Add(Me.lblBlogInfo2)
        Me.tabBlogs.Controls.Add(Me.lblBlogIntro)
        Me.tabBlogs.Location = New System.Drawing.Point(4, 25)
        Me.tabBlogs.Name = "tabBlogs"
        Me.tabBlogs.Size = New System.Drawing.Size(752, 635)
        Me.tabBlogs.TabIndex = 5
        Me.tabBlogs.Text = "Blogs"
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(184, 256)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(320, 16)
        Me.Label28.TabIndex = 5
        Me.Label28.Text = "Advanced potentially relevant information"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(176, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(400, 120)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'lblBlogLinks
        '
        Me.lblBlogLinks.Location = New System.Drawing.Point(16, 480)
        Me.lblBlogLinks.Name = "lblBlogLinks"
        Me.lblBlogLinks.Size = New System.Drawing.Size(656, 48)
        Me.lblBlogLinks.TabIndex = 3
        Me.lblBlogLinks.Text = resources.GetString("lblBlogLinks.Text")
        '
        'lblBannedList
        '
        Me.lblBannedList.Location = New System.Drawing.Point(24, 424)
        Me.lblBannedList.Name = "lblBannedList"
        Me.lblBannedList.Size = New System.Drawing.Size(712, 32)
        Me.lblBannedList.TabIndex = 2
        Me.lblBannedList.Text = resources.GetString("lblBannedList.Text")
        '
        'lblBlogInfo2
        '
        Me.lblBlogInfo2.Location = New System.Drawing.Point(16, 360)
        Me.lblBlogInfo2.Name = "lblBlogInfo2"
        Me.lblBlogInfo2.Size = New System.Drawing.Size(720, 48)
        Me.lblBlogInfo2.TabIndex = 1
        Me.lblBlogInfo2.Text = resources.GetString("lblBlogInfo2.Text")
        '
        'lblBlogIntro
        '
        Me.lblBlogIntro.Location = New System.Drawing.Point(16, 288)
        Me.lblBlogIntro.Name = "lblBlogIntro"
        Me.lblBlogIntro.Size = New System.Drawing.Size(720, 64)
        Me.lblBlogIntro.TabIndex = 0
        Me.lblBlogIntro.Text = resources.GetString("lblBlogIntro.Text")
        '
        'tabMultipleSites
        '
        Me.tabMultipleSites.Controls.Add(Me.cmdQuickCrawl)
        Me.tabMultipleSites.Controls.Add(Me.Label34)
        Me.tabMultipleSites.Controls.Add(Me.cmdLoadURLList)
        Me.tabMultipleSites.Controls.Add(Me.cmdDel)
        Me.tabMultipleSites.Controls.Add(Me.cmdSaveControlToFile)
        Me.tabMultipleSites.Controls.Add(Me.cmdEditURLinList)
        Me.tabMultipleSites.Controls.Add(Me.cmdAddURLtoList)
        Me.tabMultipleSites.Controls.Add(Me.txtSite3)
        Me.tabMultipleSites.Controls.Add(Me.txtSite2)
        Me.tabMultipleSites.Controls.Add(Me.txtSite1)
        Me.tabMultipleSites.Controls.Add(Me.Label32)
        Me.tabMultipleSites.Controls.Add(Me.txtAddURL)
        Me.tabMultipleSites.Controls.Add(Me.lviURLsAndDomains)
        Me.tabMultipleSites.Controls.Add(Me.cmdCrawlMultipleSitesOrURLs)
        Me.tabMultipleSites.Controls.Add(Me.optNoMultipleCrawls)
        Me.tabMultipleSites.Controls.Add(Me.txtMaxCrawlDepth)
        Me.tabMultipleSites.Controls.Add(Me.optMultipleSetDepthCrawls)
        Me.tabMultipleSites.Controls.Add(Me.optMultipleCrawls)
        Me.tabMultipleSites.Controls.Add(Me.optIndividualURLs)
        Me.tabMultipleSites.Controls.Add(Me.Label31)
        Me.tabMultipleSites.Controls.Add(Me.Label30)
        Me.tabMultipleSites.Controls.Add(Me.Label29)
        Me.tabMultipleSites.Location = New System.Drawing.Point(4, 25)
        Me.tabMultipleSites.Name = "tabMultipleSites"
        Me.tabMultipleSites.Size = New System.Drawing.Size(752, 635)
        Me.tabMultipleSites.TabIndex = 6
        Me.tabMultipleSites.Text = "Multiple Sites"
        '
        'cmdQuickCrawl
        '
        Me.cmdQuickCrawl.Enabled = False
        Me.cmdQuickCrawl.Location = New System.Drawing.Point(403, 592)
        Me.cmdQuickCrawl.Name = "cmdQuickCrawl"
        Me.cmdQuickCrawl.Size = New System.Drawing.Size(146, 31)
        Me.cmdQuickCrawl.TabIndex = 25
        Me.cmdQuickCrawl.Text = "Quick Crawl"
        Me.cmdQuickCrawl.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(8, 240)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(736, 16)
        Me.Label34.TabIndex = 24
        Me.Label34.Text = "3)  For each URL, check the box below right is the domain name of site OR domain " & _
            "name + path of subsite to crawl"
        '
        'cmdLoadURLList
        '
        Me.cmdLoadURLList.Enabled = False
        Me.cmdLoadURLList.Location = New System.Drawing.Point(488, 168)
        Me.cmdLoadURLList.Name = "cmdLoadURLList"
        Me.cmdLoadURLList.Size = New System.Drawing.Size(184, 32)
        Me.cmdLoadURLList.TabIndex = 23
        Me.cmdLoadURLList.Text = "Load list of URLs to crawl"
        '
        'cmdDel
        '
        Me.cmdDel.Location = New System.Drawing.Point(680, 208)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(64, 24)
        Me.cmdDel.TabIndex = 22
        Me.cmdDel.Text = "Delete"
        '
        'cmdSaveControlToFile
        '
        Me.cmdSaveControlToFile.Location = New System.Drawing.Point(8, 592)
        Me.cmdSaveControlToFile.Name = "cmdSaveControlToFile"
        Me.cmdSaveControlToFile.Size = New System.Drawing.Size(208, 32)
        Me.cmdSaveControlToFile.TabIndex = 21
        Me.cmdSaveControlToFile.Text = "Save control to file (temp)"
        Me.cmdSaveControlToFile.Visible = False
        '
        'cmdEditURLinList
        '
        Me.cmdEditURLinList.Location = New System.Drawing.Point(584, 208)
        Me.cmdEditURLinList.Name = "cmdEditURLinList"
        Me.cmdEditURLinList.Size = New System.Drawing.Size(88, 24)
        Me.cmdEditURLinList.TabIndex = 20
        Me.cmdEditURLinList.Text = "Confirm edits"
        '
        'cmdAddURLtoList
        '
        Me.cmdAddURLtoList.Enabled = False
        Me.cmdAddURLtoList.Location = New System.Drawing.Point(504, 208)
        Me.cmdAddURLtoList.Name = "cmdAddURLtoList"
        Me.cmdAddURLtoList.Size = New System.Drawing.Size(72, 24)
        Me.cmdAddURLtoList.TabIndex = 19
        Me.cmdAddURLtoList.Text = "Add URL"
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(8, 176)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(480, 16)
        Me.Label32.TabIndex = 15
        Me.Label32.Text = "2)  Enter URLs to Crawl/Download OR  Select File of URLs >>"
        '
        'cmdCrawlMultipleSitesOrURLs
        '
        Me.cmdCrawlMultipleSitesOrURLs.Enabled = False
        Me.cmdCrawlMultipleSitesOrURLs.Location = New System.Drawing.Point(555, 592)
        Me.cmdCrawlMultipleSitesOrURLs.Name = "cmdCrawlMultipleSitesOrURLs"
        Me.cmdCrawlMultipleSitesOrURLs.Size = New System.Drawing.Size(181, 32)
        Me.cmdCrawlMultipleSitesOrURLs.TabIndex = 9
        Me.cmdCrawlMultipleSitesOrURLs.Text = "Crawl Above Sites/URLs"
        '
        'optNoMultipleCrawls
        '
        Me.optNoMultipleCrawls.Checked = True
        Me.optNoMultipleCrawls.Location = New System.Drawing.Point(584, 56)
        Me.optNoMultipleCrawls.Name = "optNoMultipleCrawls"
        Me.optNoMultipleCrawls.Size = New System.Drawing.Size(152, 40)
        Me.optNoMultipleCrawls.TabIndex = 8
        Me.optNoMultipleCrawls.TabStop = True
        Me.optNoMultipleCrawls.Text = "Just crawl one web site - Go to Basic tab"
        '
        'txtMaxCrawlDepth
        '
        Me.txtMaxCrawlDepth.Location = New System.Drawing.Point(488, 126)
        Me.txtMaxCrawlDepth.Name = "txtMaxCrawlDepth"
        Me.txtMaxCrawlDepth.Size = New System.Drawing.Size(40, 22)
        Me.txtMaxCrawlDepth.TabIndex = 7
        Me.txtMaxCrawlDepth.Text = "1"
        '
        'optMultipleSetDepthCrawls
        '
        Me.optMultipleSetDepthCrawls.Location = New System.Drawing.Point(24, 120)
        Me.optMultipleSetDepthCrawls.Name = "optMultipleSetDepthCrawls"
        Me.optMultipleSetDepthCrawls.Size = New System.Drawing.Size(458, 42)
        Me.optMultipleSetDepthCrawls.TabIndex = 6
        Me.optMultipleSetDepthCrawls.Text = "Crawl web sites to a maximum depth (e.g., 0 downloads just the start page, 1 down" & _
            "loads the start page and all pages in the site linked to by it.)"
        '
        'optMultipleCrawls
        '
        Me.optMultipleCrawls.Location = New System.Drawing.Point(24, 96)
        Me.optMultipleCrawls.Name = "optMultipleCrawls"
        Me.optMultipleCrawls.Size = New System.Drawing.Size(488, 24)
        Me.optMultipleCrawls.TabIndex = 5
        Me.optMultipleCrawls.Text = "Crawl complete web sites"
        '
        'optIndividualURLs
        '
        Me.optIndividualURLs.Location = New System.Drawing.Point(24, 72)
        Me.optIndividualURLs.Name = "optIndividualURLs"
        Me.optIndividualURLs.Size = New System.Drawing.Size(440, 24)
        Me.optIndividualURLs.TabIndex = 4
        Me.optIndividualURLs.Text = "Download URLs (a list of up to 10,000 individual URLs)"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(520, 72)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(48, 16)
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "OR..."
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(8, 56)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(456, 16)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "1)  Select Crawl or Download Type"
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(8, 8)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(728, 31)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "Download Multiple Web Sites or Pages"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabKeywords
        '
        Me.tabKeywords.Controls.Add(Me.cmdGetKeywordsFromPages)
        Me.tabKeywords.Controls.Add(Me.Label38)
        Me.tabKeywords.Controls.Add(Me.Label37)
        Me.tabKeywords.Controls.Add(Me.Label36)
        Me.tabKeywords.Controls.Add(Me.Label35)
        Me.tabKeywords.Location = New System.Drawing.Point(4, 25)
        Me.tabKeywords.Name = "tabKeywords"
        Me.tabKeywords.Size = New System.Drawing.Size(752, 635)
        Me.tabKeywords.TabIndex = 7
        Me.tabKeywords.Text = "Keywords"
        '
        'cmdGetKeywordsFromPages
        '
        Me.cmdGetKeywordsFromPages.Location = New System.Drawing.Point(288, 64)
        Me.cmdGetKeywordsFromPages.Name = "cmdGetKeywordsFromPages"
        Me.cmdGetKeywordsFromPages.Size = New System.Drawing.Size(336, 48)
        Me.cmdGetKeywordsFromPages.TabIndex = 4
        Me.cmdGetKeywordsFromPages.Text = "Get Keywords From Pages - spit multiple URLs with |"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(16, 104)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(200, 32)
        Me.Label38.TabIndex = 3
        Me.Label38.Text = "Output = Table (CSV) of keyword occurrences in sites"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(16, 80)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(153, 16)
        Me.Label37.TabIndex = 2
        Me.Label37.Text = "Input 2 = list of keywords"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(16, 56)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(130, 16)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "Input 1 = list of URLs"
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(16, 16)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(464, 24)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Extract all keywords from a list of URLs"
        '
        'ofdOpenFile
        '
        Me.ofdOpenFile.Filter = "Text files (*.txt)|*.txt"
        '
        'sfdSaveFile
        '
        Me.sfdSaveFile.Filter = "Text files (*.txt)|*.txt"
        '
        'chkCrawlURLsMachingSiteAnywhere
        '
        Me.chkCrawlURLsMachingSiteAnywhere.AutoSize = True
        Me.chkCrawlURLsMachingSiteAnywhere.Location = New System.Drawing.Point(148, 49)
        Me.chkCrawlURLsMachingSiteAnywhere.Name = "chkCrawlURLsMachingSiteAnywhere"
        Me.chkCrawlURLsMachingSiteAnywhere.Size = New System.Drawing.Size(239, 20)
        Me.chkCrawlURLsMachingSiteAnywhere.TabIndex = 156
        Me.chkCrawlURLsMachingSiteAnywhere.Text = " Crawl URLs Maching Site Anywhere"
        Me.chkCrawlURLsMachingSiteAnywhere.UseVisualStyleBackColor = True
        '
        'SocSciBotMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(792, 697)
        Me.Controls.Add(Me.tctlTabSet)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(11, -116)
        Me.Menu = Me.mnuMainMenu
        Me.Name = "SocSciBotMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CalvoLor"
        Me.tctlTabSet.ResumeLayout(False)
        Me.tabBasic.ResumeLayout(False)
        Me.tabBasic.PerformLayout()
        Me.grpDataSaveEncoding.ResumeLayout(False)
        Me.tabEthical.ResumeLayout(False)
        Me.tabEthical.PerformLayout()
        Me.tabRegularExpressions.ResumeLayout(False)
        Me.tabRegularExpressions.PerformLayout()
        Me.tabAdvanced.ResumeLayout(False)
        Me.tabAdvanced.PerformLayout()
        Me.tabInfo.ResumeLayout(False)
        Me.tabInfo.PerformLayout()
        Me.tabBlogs.ResumeLayout(False)
        Me.tabMultipleSites.ResumeLayout(False)
        Me.tabMultipleSites.PerformLayout()
        Me.tabKeywords.ResumeLayout(False)
        Me.tabKeywords.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
