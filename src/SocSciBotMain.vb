' Declares the fields of a Windows Forms main window: tab pages, a URL list view with four
' columns, text boxes, buttons, check boxes, radio buttons, menu items and a save dialog, plus the
' crawl settings and counters the form keeps between calls. Option Compare Text makes string
' comparisons and Like in this file ignore case, so "A" = "a" is True. Option Strict Off permits
' implicit narrowing conversions and late binding. Option Explicit On still requires every
' variable to be declared.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class SocSciBotMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Container that can hold the form's components so they can be disposed together with it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods attach to this control's events through Handles clauses. The same
    ''' applies to every control field below.
    ''' </summary>
    Friend WithEvents mnuMainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents tctlTabSet As System.Windows.Forms.TabControl
    Friend WithEvents tabAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents tabBasic As System.Windows.Forms.TabPage
    Friend WithEvents tabInfo As System.Windows.Forms.TabPage
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtMaxCrawlDepth As System.Windows.Forms.TextBox
    Friend WithEvents optNoMultipleCrawls As System.Windows.Forms.RadioButton
    Friend WithEvents cmdCrawlMultipleSitesOrURLs As System.Windows.Forms.Button
    Friend WithEvents mnuCrawlMultipleSites As System.Windows.Forms.MenuItem
    Friend WithEvents optIndividualURLs As System.Windows.Forms.RadioButton
    Friend WithEvents sfdSaveFile As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' List view whose four column headers are the colURL, colSite, colSite2 and colSite3 fields
    ''' below.
    ''' </summary>
    Friend WithEvents lviURLsAndDomains As System.Windows.Forms.ListView
    Friend WithEvents colURL As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSite As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSite2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSite3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtAddURL As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtSite1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSite2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSite3 As System.Windows.Forms.TextBox
    Friend WithEvents cmdEditURLinList As System.Windows.Forms.Button
    Friend WithEvents cmdSaveControlToFile As System.Windows.Forms.Button
    Friend WithEvents cmdAddURLtoList As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtMaxCrawlDepthMain As System.Windows.Forms.TextBox
    Friend WithEvents cmdDel As System.Windows.Forms.Button
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOnlineTutorialsAndHelp As System.Windows.Forms.MenuItem
    Friend WithEvents lnkEthicsLink As System.Windows.Forms.LinkLabel
    Friend WithEvents chkRedirectOffSite As System.Windows.Forms.CheckBox
    Friend WithEvents cmdLoadURLList As System.Windows.Forms.Button
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents tabKeywords As System.Windows.Forms.TabPage
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cmdQuickCrawl As System.Windows.Forms.Button
    Friend WithEvents chkChopURLsAtHash As System.Windows.Forms.CheckBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtMillisecsDelay As System.Windows.Forms.TextBox
    Friend WithEvents chkOnlyDownloadTextHTMLMimeType As System.Windows.Forms.CheckBox
    Friend WithEvents chkCrawlLinksInDownloadedPages As System.Windows.Forms.CheckBox
    Friend WithEvents chkCrawlStartPage As System.Windows.Forms.CheckBox
    Friend WithEvents chkIgnoreRobotsSlowdown As System.Windows.Forms.CheckBox
    Friend WithEvents chkCrawlURLsMachingSiteAnywhere As System.Windows.Forms.CheckBox
    Friend WithEvents cmdGetKeywordsFromPages As System.Windows.Forms.Button
    ''' <summary>
    ''' Shared fields have one value across every instance of the form, not one per window.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As SocSciBotMain
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Fixed absolute path at the root of the C: drive, so it does not depend on the working
    ''' directory.
    ''' </summary>
    Private Const BANNED_LIST_FILENAME As String = "C:\banned and robots.txt"
    ''' <summary>
    ''' Equal to ALGORITHM_BREADTH_FIRST (1), not ALGORITHM_RANDOM (2), so comparing this setting
    ''' with those constants selects the breadth-first branch.
    ''' </summary>
    Private Const LINK_CRAWLING_ALGORITHM As Short = 1
    Private Const ALGORITHM_BREADTH_FIRST As Short = 1
    Private Const ALGORITHM_RANDOM As Short = 2

    Public sgEmailAddress As String
    Public sgEmailMessage As String
    ''' <summary>
    ''' A field despite its constant-style name, so it starts at 0 until it is assigned.
    ''' </summary>
    Private MAX_ERRORS As Integer
    Private igCurrentLink As Integer
    Private igLinksCrawled As Integer
    Private igTotalLinks As Integer
    Private igOutlinks As Integer
    Private igPreviousFileWasDuplicate As Integer
    Private igWordCountType As Integer
    Private bgDuplicatePage As Boolean
    Private bgLogErrorsAndIssues As Boolean
    Private bgCheckDatabase As Boolean
    Private sgDomainID As String
    ''' <summary>
    ''' These seven Integer fields all start at 0, so they hold equal values until code assigns
    ''' them.
    ''' </summary>
    Private igPageOK As Integer
    Private igPageRedirect As Integer
    Private igPageBanned As Integer
    Private igPageBadPattern As Integer
    Private igPageTempProblem As Integer
    Private igPagePermanentProblem As Integer
    Private igPageDuplicate As Integer
    Private bgIgnoreRobotsTxt As Boolean
    Private bCheckDiskFirst As Boolean
    Public sgCrawlName As String
    Private bgExitOnExternalLink As Boolean
    Private sgExternalLink As String
    ''' <summary>
    ''' Nothing until a writer is created. StreamWriter buffers its output, so written data may not
    ''' reach the file until Flush or Close is called.
    ''' </summary>
    Private swgLinkData As System.IO.StreamWriter
End Class
