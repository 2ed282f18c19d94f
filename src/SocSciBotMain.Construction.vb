Imports System
Imports system.Threading
Imports System.net
Imports System.text
Imports HTMLTags
Imports PluginBase
Imports AgiLibrary
Imports System.ComponentModel
Imports Htmlentities
Imports Microsoft.Win32
Imports DotNetSpider
Imports System.Threading.Thread
Imports System.Collections.Generic
Imports System.Web


Partial Class SocSciBotMain
    Inherits System.Windows.Forms.Form

    'a copy of version numbers for domains
    Dim sgDomainVersion(50000, 10) As String
    'number of entries in domainVersions
    Dim igDomainVersions(50000) As Integer
    'names and folder of saved documents
    Dim sgSaveFile(50000) As String
    'The current crawl cycle we are in, normally 1 but updated for updates
    Dim igCrawls As Integer = 1

    'lists of links found while processing a page
    Dim sgLinks(1000000) As String 'the URL
    ''' <summary>
    ''' These arrays share sgLinks' upper bound of 1000000, giving 1,000,001 slots (0 to 1000000),
    ''' so one index can address the same link in each.
    ''' </summary>
    Dim igLinkOrder(1000000) As Integer 'the order we found it on this page
    ''' <summary>
    ''' The five Integer arrays add about 4 MB each, roughly 20 MB together, also allocated up
    ''' front.
    ''' </summary>
    Dim igLinkSaveID(1000000) As Integer ' the save id if any of this link in this folder (from the database)
    Dim igLinkCrawl(1000000) As Integer ' the crawl id it was given (same as above)
    Dim igLinkLevel(1000000) As Integer 'crawl level
    ''' <summary>
    ''' The six Double arrays take about 8 MB each (8 bytes x 1,000,001), roughly 48 MB together,
    ''' allocated when the form is constructed.
    ''' </summary>
    Dim fgLinkCheck(1000000) As Double 'a highly weak check on whether the Link has changed (size, date and ETag)
    Dim fgHTMLCheck1(1000000) As Double 'weak check on whether the HTML has changed, doesn't consider any scripts
    Dim fgHTMLCheck2(1000000) As Double 'weak check on whether the HTML has changed, not including any script tags
    Dim sgETag(1000000) As String 'ETag and size in storage here
    Dim igSize(1000000) As Integer 'ETag and size in storage here
    'strong check on whether the HTML has changed, any change will have an affect (a, a whole page checksum)
    Dim fgHTMLCheck(1000000) As Double
    Dim fgHTMLCheckPart1(1000000) As Double
    Dim fgHTMLCheckPart2(1000000) As Double

    Dim igMaxCrawlDepth As String = -1
    Dim bgQuickCrawl As Boolean = False 'whether we should crawl links quickly or obey the 2-second-per-URL rule
    Dim igQuickCrawlMaxSeconds As Integer = 0 'the number of seconds we are setting for quick crawl operations

    Public Sub New()
        MyBase.New()
        ' Only the first instance created becomes the default instance; later instances never
        ' replace it.
        If m_vb6FormDefInstance Is Nothing Then
            ' While the default instance is itself being built, this object is taken as the
            ' default without checking the entry point.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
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
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False when called from a finalizer, where other managed objects may already
        ' be finalized, so components are released only on an explicit Dispose.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base form must be disposed on both paths, or its window handle and resources stay
        ' alive.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' Like every WithEvents control field below, this is Nothing until assigned, so no handler or
    ''' code should touch it before InitializeComponent has run in New.
    ''' </summary>
    Public WithEvents ttToolTips As System.Windows.Forms.ToolTip
    Public WithEvents txtTextResultsFolder As System.Windows.Forms.TextBox
    Public WithEvents txtLinkResultsFolder As System.Windows.Forms.TextBox
    Public WithEvents txtDomainNames As System.Windows.Forms.TextBox
    Public WithEvents chkLocalSaveHTML As System.Windows.Forms.CheckBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents chkRedirection As System.Windows.Forms.CheckBox
    Public WithEvents chkIni As System.Windows.Forms.CheckBox
    Public WithEvents txtMaxErrors As System.Windows.Forms.TextBox
    Public WithEvents _Label1_4 As System.Windows.Forms.Label
    Public WithEvents chkUseAugmentedCrawl As System.Windows.Forms.CheckBox
    Public WithEvents chkSaveAllPageText As System.Windows.Forms.CheckBox
    Public WithEvents chkReportAdditionalInformation As System.Windows.Forms.CheckBox
    Public WithEvents chkSaveCSV As System.Windows.Forms.CheckBox
    Public WithEvents txtArea As System.Windows.Forms.TextBox
    Public WithEvents chkArea As System.Windows.Forms.CheckBox
    Public WithEvents lblINIFileName As System.Windows.Forms.Label
    Public WithEvents _Line1_0 As System.Windows.Forms.Label
    Public WithEvents txtMinPercentSame As System.Windows.Forms.TextBox
    Public WithEvents Line10 As System.Windows.Forms.Label
    Public WithEvents Line9 As System.Windows.Forms.Label
    Public WithEvents _Label2_6 As System.Windows.Forms.Label
    Public WithEvents chkCompare As System.Windows.Forms.CheckBox
    Public WithEvents chkFilePath As System.Windows.Forms.CheckBox
    Public WithEvents chkSameDir As System.Windows.Forms.CheckBox
    Public WithEvents chkFilePatterns As System.Windows.Forms.CheckBox
    Public WithEvents chkHTMLForFileDuplication As System.Windows.Forms.CheckBox
    Public WithEvents txtTimeout As System.Windows.Forms.TextBox
    Public WithEvents chkEtags As System.Windows.Forms.CheckBox
    Public WithEvents chkHeaders As System.Windows.Forms.CheckBox
    Public WithEvents chkWeakHTML As System.Windows.Forms.CheckBox
    Public WithEvents cboRequest As System.Windows.Forms.ComboBox
    Public WithEvents _Line1_1 As System.Windows.Forms.Label
    Public WithEvents chkDoFriendAnalysisOnAllPages As System.Windows.Forms.CheckBox
    Public WithEvents txtMaxURLs As System.Windows.Forms.TextBox
    Public WithEvents cmdPause As System.Windows.Forms.Button
    Public WithEvents cboMaxURLsPerDay As System.Windows.Forms.ComboBox
    Public WithEvents cmdViewCurrentPage As System.Windows.Forms.Button
    Public WithEvents cmdPauseAndUpdateBannedList As System.Windows.Forms.Button
    Public WithEvents chkIgnoreBBS As System.Windows.Forms.CheckBox
    Public WithEvents chkUseRegularExpressionsForURLChecking As System.Windows.Forms.CheckBox
    Public WithEvents chkIgnoreQuestionMarkURLs As System.Windows.Forms.CheckBox
    Public WithEvents chkLoadStartList As System.Windows.Forms.CheckBox
    Public WithEvents txtINIFileName As System.Windows.Forms.TextBox
    Public WithEvents txtBannedList As System.Windows.Forms.TextBox
    Public WithEvents txtURL As System.Windows.Forms.TextBox
    Public WithEvents cmdCrawl As System.Windows.Forms.Button
    Public WithEvents cmdEnd As System.Windows.Forms.Button
    Public WithEvents chkUpdateBannedList As System.Windows.Forms.CheckBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
End Class
