' Main reports window for a link-crawl project. When it loads, and again after the link options or
' the banned list change, it checks whether the summary reports and processed link files exist and
' are newer than the raw link files, offers to rebuild them, and then fills six list boxes from
' the files found on disk. The selection and button handlers open the chosen file in Notepad, in
' the program at sgExcelLocation, in the program at sgPajekLocation, in the Network form, or as an
' HTML page. Folder paths and link-inclusion flags come from shared sg/bg globals. Parallel arrays
' map each list position back to its file name.
' ShowAllInformationOnMainReportsTabAndCheckIfMainADMsDone must run before bgMainADMsDone and
' bgMainADMsDoneButNeedUpdating are read.
Imports Microsoft.VisualBasic.ControlChars
Imports System.IO
Imports plcrawl4

Public Class frmNewBasicToolsInterface

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Type codes stored per entry in igMainReportsFilesType. cmdViewMainReport_Click opens a
    ''' NET_REPORT entry as a .net file from the options info folder, and opens any other entry as a
    ''' .txt file.
    ''' </summary>
    Private Const TEXT_REPORT As Short = 1
    Private Const NET_REPORT As Short = 2

    ''' <summary>
    ''' Parallel arrays indexed by position in lstMainReports, each with 21 slots (indexes 0 to 20).
    ''' igMainReportsFilesCount holds the last used index rather than a count, so it is -1 when the
    ''' list is empty.
    ''' </summary>
    Private igMainReportsFilesType(20) As Integer
    Private sgMainReportsFiles(20) As String
    Private igMainReportsFilesCount As Integer

    ''' <summary>
    ''' Set by the main-reports scan. "Done" means at least one recognised report was found in the
    ''' known folder. "NeedUpdating" means one of those reports is older than the newest raw
    ''' subproject link file.
    ''' </summary>
    Private bgMainADMsDone As Boolean
    Private bgMainADMsDoneButNeedUpdating As Boolean
    Private bgSubProjectADMsDone As Boolean
    Private bgSubProjectADMsDoneButNeedUpdating As Boolean

    ''' <summary>
    ''' File stems (without ".net") of the per-site network files, stored at the same index as the
    ''' matching lstPajekMatrices item. This lets the selection handler open the right file even
    ''' though the item shows a site name.
    ''' </summary>
    Private sgPajekFileNamesForIndividualSites(1000) As String

    ''' <summary>
    ''' Runs the basic calculation chain and drives a five-step progress bar. It reads the project's
    ''' raw link files and writes the summary, external-link and random-link reports that the tabs
    ''' of this form later list.
    ''' </summary>
    Public Sub ProduceBasicLinkStatsWithADMs()
        Dim bDoExternalLinkReports As Boolean
        Dim sSubProjectFolder As String

        ' VB's Not binds tighter than And, so this reads (not self-links) and known-intersite and
        ' (not unknown-intersite). The extra external-link reports are built only for that exact
        ' option set.
        If Not bgIncludeSiteSelfLinks And bgIncludeKnownIntersiteLinks And Not bgIncludeUnknownIntersiteLinks Then
            bDoExternalLinkReports = True
        Else
            bDoExternalLinkReports = False
        End If

        sSubProjectFolder = sgProjectMainInfoFolderAndPath & s_SubProjectDirectory(sgSubProjectDirectory, bgIncludeSiteSelfLinks, bgIncludeKnownIntersiteLinks, bgIncludeUnknownIntersiteLinks, bgIgnoreSiteHomePages)

        ' Steps 1 to 5 are shown in turn and the bar is reset to 0 at the end. DoEvents lets the
        ' bar and the wait cursor repaint before each long synchronous call.
        prgProgress.Maximum = 5
        prgProgress.Value = 1
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        ' Runs first because the frequency steps below read "Selected external links.txt" and
        ' "Unselected external links.txt" from the info folder passed here as the third argument.
        ProcessAllFilesForADMsAndSummaryStatistics(sgProjectLinkFileFolderAndPath, sgSubProjectAndOptionsLinkFileFolderAndPath, sgSubProjectAndOptionsInfoFolderAndPath, "")

        If bDoExternalLinkReports Then
            prgProgress.Value = 2
            Application.DoEvents()
            ' Writes the file that the main-reports scan looks for. The same path string,
            ' including the leading backslash, is used wherever this report is opened or
            ' converted, so any change must be made in every one of those places.
            ReportPageCountsAndOutlinkCountsForEachSite(sgProjectLinkFileFolderAndPath, sgProjectMainInfoFolderAndPath & "\page and link counts.txt")

            prgProgress.Value = 3
            Application.DoEvents()
            ' Turns each link list into a twin "... with counts" file in the same folder. The
            ' main-reports list and its description text recognise exactly those names.
            CountSiteOutlinks.PrintOulinkFrequenciesForLinkStructureFile(sgSubProjectAndOptionsInfoFolderAndPath & "Selected external links.txt", sgSubProjectAndOptionsInfoFolderAndPath & "Selected external links with counts.txt", 0, True)

            prgProgress.Value = 4
            Application.DoEvents()
            CountSiteOutlinks.PrintOulinkFrequenciesForLinkStructureFile(sgSubProjectAndOptionsInfoFolderAndPath & "Unselected external links.txt", sgSubProjectAndOptionsInfoFolderAndPath & "Unselected external links with counts.txt", 0, True)
        End If

        prgProgress.Value = 5
        Application.DoEvents()
        ' Writes the random-links report into the ADM info folder.
        ' ShowAllInformationOnReportsWithCurrentOptionsTab checks the same file name for existence
        ' and age.
        RandomLinksAndLinkSelection.AutomaticProcessingOfLinkStructureFilesForRandomLinks(sgSubProjectAndOptionsAndADMLinkFileFolderAndPath, sgSubProjectAndOptionsAndADMInfoFolderAndPath & "random links 20 per site.txt")

        prgProgress.Value = 0
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The form is shown before the report check so that it is visible behind the prompts and the
    ''' long calculation. Reports are listed only once a subproject info folder has been chosen.
    ''' </summary>
    Private Sub NewBasicToolsInterface_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Show()
        lblTitle.Text = Application.ProductName & " Tools Main Reports"
        Text = Text & " Version " & Application.ProductVersion
        If sgSubProjectInfoFolderAndPath <> "" Then ListReportsAndCheckIfBasicReportsDone()
    End Sub

    ''' <summary>
    ''' Central refresh routine. It applies any updated banned list, checks the main reports, offers
    ''' or forces a rebuild, and then refills every tab. bAlwaysRecalculate skips the prompt and
    ''' rebuilds unconditionally.
    ''' </summary>
    Private Sub ListReportsAndCheckIfBasicReportsDone(Optional ByVal bAlwaysRecalculate As Boolean = False)
        ' A Static local keeps its value across calls for the life of the form. The home-page
        ' file-ending cleanup therefore happens only if the very first call ends up calculating; a
        ' later calculation sees a count of 2 or more and skips it.
        Static iTimesCalled As Integer
        Dim bCalculate As Boolean = True

        iTimesCalled += 1
        ' When this file is present, banned pages are removed before the reports are checked, so
        ' the staleness test and any rebuild see the cleaned link data. sgProjectDirectory must
        ' end with a path separator for this path to be valid.
        Dim sBannedFile As String = sgProjectDirectory & "info\banned list updated.txt"
        If File.Exists(sBannedFile) Then EliminateBannedPages.AutomaticallyRemoveBannedPages(sBannedFile, False)

        ' Both flags are cleared first because the scan only ever sets them to True.
        bgMainADMsDone = False
        bgMainADMsDoneButNeedUpdating = False
        ShowAllInformationOnMainReportsTabAndCheckIfMainADMsDone()

        ' Rebuild when forced, when no recognised main report exists, or when any of them is older
        ' than the newest raw link file.
        If bAlwaysRecalculate Or Not bgMainADMsDone Or bgMainADMsDoneButNeedUpdating Then
            ' AndAlso skips the prompt entirely on a forced rebuild. No and Cancel both count as
            ' refusal.
            If Not bAlwaysRecalculate AndAlso MsgBox("There is new data or no reports have been calculated. Do you want to re/calculate all reports now? This may take a long time - many hours if you have a hundred thousand pages or more.", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
                bCalculate = False
            End If
            If bCalculate Then
                If iTimesCalled = 1 Then RemoveStandardHomePageFileEndingsIfNecessary()
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                ProduceBasicLinkStatsWithADMs()
                ' Rescanned after the calculation so that the list, the arrays and the flags
                ' reflect the newly written files.
                ShowAllInformationOnMainReportsTabAndCheckIfMainADMsDone()
                Me.Cursor = Cursors.Default
            Else
                ' End stops the whole process at once, so none of the tabs below are filled.
                MsgBox("This program is now terminating - it can't run properly without calculating current results")
                End
            End If
        End If

        ' bCalculate is still True when the reports were already current. The processed-file check
        ' below therefore also runs in that case, and it is skipped only after the user declined a
        ' rebuild.
        ShowAllInformationOnRawLinkFilesTab()
        If bCalculate And b_LinkFilesWithCurrentOptionsNeedToBeCalculated() Then ProduceBasicLinkStatsWithADMs()
        ShowAllInformationOnProcessedLinkFilesTab()
        ShowAllInformationOnPajekMatricesTab()
        ShowAllInformationOnPajekMatrixTab()
        ShowAllInformationOnReportsWithCurrentOptionsTab()
        DescribeProjectOnForm()
    End Sub

    ''' <summary>
    ''' Empties an "old" subfolder of the project link folder and moves every link file into it. It
    ''' then opens the home-page file-name dialog modally, with "old\" as its source and the link
    ''' folder as its target, so the files can be written back into the link folder.
    ''' </summary>
    Private Sub RemoveStandardHomePageFileEndingsIfNecessary()
        SafeMakeFolder(sgProjectLinkFileFolderAndPath & "old")
        Try
            ' Kill raises an error when nothing matches, for example on the first run when "old"
            ' is empty. The empty Catch lets the method continue in that case.
            Kill(sgProjectLinkFileFolderAndPath & "old\*.*")
        Catch ex As Exception
        End Try
        frmHTMLHomePageFileNames.DefInstance.sgSourceLinkListFileOrFolder = sgProjectLinkFileFolderAndPath & "old\"
        frmHTMLHomePageFileNames.DefInstance.sgTargetLinkListFileOrFolder = sgProjectLinkFileFolderAndPath
        frmHTMLHomePageFileNames.DefInstance.MoveAllFilesToNewFolder(sgProjectLinkFileFolderAndPath, sgProjectLinkFileFolderAndPath & "old\")
        frmHTMLHomePageFileNames.DefInstance.ShowDialog()
    End Sub

    ''' <summary>
    ''' Returns True when the processed (options and ADM) link folder is missing or has no .txt
    ''' files, or when any raw project link file is newer than the oldest processed file. After the
    ''' date checks, iFileCount equals the processed-file count minus the raw-file count. For
    ''' example, 3 processed and 2 raw files leave 1, which returns True; 3 processed and 5 raw
    ''' files leave -2, which returns False.
    ''' </summary>
    Private Function b_LinkFilesWithCurrentOptionsNeedToBeCalculated() As Boolean
        Dim dOldestDate As Date
        Dim iFileCount As Integer = 0
        Dim sFile As String
        Dim sFiles() As String

        If Not Directory.Exists(sgSubProjectAndOptionsAndADMLinkFileFolderAndPath) Then
            Return True
        Else
            sFiles = Directory.GetFiles(sgSubProjectAndOptionsAndADMLinkFileFolderAndPath, "*.txt")
            For Each sFile In sFiles
                iFileCount += 1
                ' The first file seeds dOldestDate, and each later file can only lower it.
                If iFileCount = 1 Then
                    dOldestDate = File.GetLastWriteTime(sFile)
                ElseIf dOldestDate > File.GetLastWriteTime(sFile) Then
                    dOldestDate = File.GetLastWriteTime(sFile)
                End If
            Next
            If iFileCount = 0 Then
                Return True
            Else
                sFiles = Directory.GetFiles(sgProjectLinkFileFolderAndPath, "*.txt")
                For Each sFile In sFiles
                    iFileCount -= 1
                    ' This returns at the first raw file that is newer than the oldest processed
                    ' file, before the count comparison is reached.
                    If dOldestDate < File.GetLastWriteTime(sFile) Then Return True
                Next
                If iFileCount <= 0 Then
                    Return False
                Else
                    Return True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Rebuilds lstMainReports and the parallel arrays from the main info folder, and sets the two
    ''' main-report flags. Each slot that stays in use corresponds to one list item at the same
    ''' position.
    ''' </summary>
    Private Sub ShowAllInformationOnMainReportsTabAndCheckIfMainADMsDone()
        lstMainReports.Items.Clear()
        igMainReportsFilesCount = -1

        Dim dLatestLinkFileDate As Date
        Dim sReportName, sFile As String
        Dim sFiles() As String
        ' Newest write time among the raw subproject link files. Any recognised report older than
        ' this is marked as needing an update.
        dLatestLinkFileDate = d_FindMostRecentFileDateInDirectory(sgSubProjectLinkFileFolderAndPath, "*.txt")

        If sgSubProjectInfoFolderAndPath = "" Then
            MsgBox("ShowAllInformationOnMainReportsTab Error!")
        Else
            ' When present, this report always takes index 0.
            If File.Exists(sgProjectMainInfoFolderAndPath & "\page and link counts.txt") Then
                lstMainReports.Items.Add("page and link counts")
                igMainReportsFilesCount = 0
                igMainReportsFilesType(igMainReportsFilesCount) = TEXT_REPORT
                sgMainReportsFiles(igMainReportsFilesCount) = "page and link counts"
            End If

            ' The known folder must exist, because Directory.GetFiles raises an exception when it
            ' does not.
            sFiles = Directory.GetFiles(sgProjectMainInfoFolderAndPath & "known\", "*.txt")
            For Each sFile In sFiles
                ' Slashes are swapped only to locate the last separator. The swap is one character
                ' for one, so the position still fits the original string. For example,
                ' "...\known\site interlinking.txt" becomes "site interlinking.txt", and the next
                ' line drops the last four characters to give "site interlinking".
                sReportName = Mid(sFile, InStrRev(Replace(sFile, "/", "\"), "\") + 1)
                sReportName = Mid(sReportName, 1, Len(sReportName) - 4)
                ' Each file first claims the next slot. Names that are not to be listed give the
                ' slot back with -= 1, which keeps the arrays aligned with the list positions.
                igMainReportsFilesCount += 1
                igMainReportsFilesType(igMainReportsFilesCount) = TEXT_REPORT
                sgMainReportsFiles(igMainReportsFilesCount) = sReportName
                Select Case sReportName
                    ' Finding any one of these reports counts as the main reports having been
                    ' done.
                    Case "All external links", "Selected external links", "Unselected external links", "Selected external links with counts", "Unselected external links with counts", "file interlinking", "directory interlinking", "domain interlinking", "site interlinking", "ADM count summary"
                        bgMainADMsDone = True
                        If FileDateTime(sgProjectMainInfoFolderAndPath & "known\" & sReportName & ".txt") < dLatestLinkFileDate Then bgMainADMsDoneButNeedUpdating = True
                        lstMainReports.Items.Add(sReportName)
                    Case "intersite link counts", "links files source page stats", "summary of known link targets", "summary stats site known inlink and outlink counts"
                        igMainReportsFilesCount -= 1
                    Case "random between site links 20 per site"
                        lstMainReports.Items.Add(sReportName)
                    Case "domain_names"
                        lstMainReports.Items.Add(sReportName)
                    Case "banned", "single combined stats"
                        igMainReportsFilesCount -= 1
                    Case Else
                        ' The list shows a prefix for unknown files, but the array keeps the bare
                        ' name, so the selection handler falls through to its "Unknown text file"
                        ' text.
                        lstMainReports.Items.Add("Unknown file! " & sReportName)
                End Select
            Next
            ' The view button stays hidden until an entry is selected.
            cmdViewMainReport.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Lists every per-site .net file in the ADM info folder, except the combined network. Each
    ''' entry is labelled with its looked-up site or domain name, and falls back to the file stem
    ''' when the lookup returns "". The stem is stored at the same index in both cases.
    ''' </summary>
    Private Sub ShowAllInformationOnPajekMatricesTab()
        Dim dLatestNetworkDate As Date
        Dim iSiteCount As Integer
        lstPajekMatrices.Items.Clear()

        Dim dNetworkDate, dLatestLinkFileDate As Date
        Dim sNetworkName, sFile As String
        Dim sFiles() As String
        Dim sSiteName As String
        dLatestLinkFileDate = d_FindMostRecentFileDateInDirectory(sgSubProjectLinkFileFolderAndPath, "*.txt")

        sFiles = Directory.GetFiles(sgSubProjectAndOptionsAndADMInfoFolderAndPath, "*.net")
        For Each sFile In sFiles
            sNetworkName = Mid(sFile, InStrRev(Replace(sFile, "/", "\"), "\") + 1)
            sNetworkName = Mid(sNetworkName, 1, Len(sNetworkName) - 4)
            If Not sNetworkName = "single combined.full" Then
                ' The lookup is given the stem plus ".txt", which is the name of the link file
                ' that the network was built from.
                sSiteName = s_LookupDomainNameOrSiteNameFromFileName(sNetworkName & ".txt")
                If Not sSiteName = "" Then
                    sgPajekFileNamesForIndividualSites(iSiteCount) = sNetworkName
                    lstPajekMatrices.Items.Add(sSiteName)
                Else
                    sgPajekFileNamesForIndividualSites(iSiteCount) = sNetworkName
                    lstPajekMatrices.Items.Add(sNetworkName)
                End If
                dNetworkDate = d_GetDateOfFile(sgSubProjectAndOptionsAndADMInfoFolderAndPath & sNetworkName & ".net")
                If dNetworkDate > dLatestNetworkDate Then dLatestNetworkDate = dNetworkDate
                iSiteCount += 1
            End If
        Next
        ' The bracketed placeholder is filtered out by the selection handler, which ignores any
        ' path containing "[".
        If lstPajekMatrices.Items.Count = 0 Then lstPajekMatrices.Items.Add("[Click on the button below right to create the networks]")
    End Sub

    ''' <summary>
    ''' Shows the combined "single combined.full" network. If the network is older than the newest
    ''' raw subproject link file, the user is offered a rebuild; only Yes rebuilds it. The item is
    ''' listed either way.
    ''' </summary>
    Private Sub ShowAllInformationOnPajekMatrixTab()
        lstPajekMatrix.Items.Clear()
        Dim dLatestLinkFileDate As Date
        Dim sNetworkFile As String = sgSubProjectAndOptionsAndADMInfoFolderAndPath & "single combined.full.net"
        If File.Exists(sNetworkFile) Then
            dLatestLinkFileDate = d_FindMostRecentFileDateInDirectory(sgSubProjectLinkFileFolderAndPath, "*.txt")
            If d_GetDateOfFile(sNetworkFile) < dLatestLinkFileDate Then
                If MsgBox("New crawls seem to have been added since the Pajek project matrix was last calculated! Would you like to recalculate it with the new data?", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                    ConvertSetOfLinkListFilesToSparsePajekMatrix(sgSubProjectAndOptionsAndADMLinkFileFolderAndPath, sgSubProjectAndOptionsAndADMInfoFolderAndPath, "single combined.full", True)
                End If
            End If
            lstPajekMatrix.Items.Add("single combined.full")
        Else
            lstPajekMatrix.Items.Add("[Click on the button below right to create the network]")
        End If
    End Sub

    ''' <summary>
    ''' Lists the stems of the processed link files for the current options, and marks the
    ''' subproject as done once at least one such file exists.
    ''' </summary>
    Private Sub ShowAllInformationOnProcessedLinkFilesTab()
        lstProcessedLinkStructureFiles.Items.Clear()
        Dim sFileName, sFile As String
        Dim sFiles() As String
        If Directory.Exists(sgSubProjectAndOptionsAndADMLinkFileFolderAndPath) Then
            sFiles = Directory.GetFiles(sgSubProjectAndOptionsAndADMLinkFileFolderAndPath, "*.txt")
            For Each sFile In sFiles
                sFileName = Mid(sFile, InStrRev(Replace(sFile, "/", "\"), "\") + 1)
                lstProcessedLinkStructureFiles.Items.Add(Mid(sFileName, 1, Len(sFileName) - 4))
                bgSubProjectADMsDone = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' Lists the stems of the raw subproject link files. Selecting one opens it in Notepad.
    ''' </summary>
    Private Sub ShowAllInformationOnRawLinkFilesTab()
        lstRawLinkStructureFiles.Items.Clear()
        Dim sFileName, sFile As String
        Dim sFiles() As String
        If Directory.Exists(sgSubProjectLinkFileFolderAndPath) Then
            sFiles = Directory.GetFiles(sgSubProjectLinkFileFolderAndPath, "*.txt")
            For Each sFile In sFiles
                sFileName = Mid(sFile, InStrRev(Replace(sFile, "/", "\"), "\") + 1)
                lstRawLinkStructureFiles.Items.Add(Mid(sFileName, 1, Len(sFileName) - 4))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the three current-options reports exist and are not older than the newest
    ''' processed link file, rebuilding all three if any fails. It then lists only those that exist.
    ''' </summary>
    Private Sub ShowAllInformationOnReportsWithCurrentOptionsTab()
        Dim bRecalculate As Boolean
        Dim dLatestLinkFileDate As Date
        dLatestLinkFileDate = d_FindLatestFileDateInDirectory(sgSubProjectAndOptionsAndADMLinkFileFolderAndPath, "*.txt")
        bRecalculate = False

        txtExtraReportsInfo.Visible = False
        cmdViewExtraReportInExcel.Visible = False
        cmdViewExtraReport.Visible = False
        cmdViewExtraAsHTML.Visible = False
        lstReportsWithCurrentOptions.Items.Clear()

        ' If any of the three files is missing, the date test is skipped, because FileDateTime
        ' raises an exception for a missing file.
        If Not File.Exists(sgSubProjectAndOptionsAndADMInfoFolderAndPath & "random links 20 per site.txt") Or Not File.Exists(sgSubProjectAndOptionsAndADMInfoFolderAndPath & "all links.txt") Or Not File.Exists(sgSubProjectAndOptionsAndADMInfoFolderAndPath & "all links with counts.txt") Then
            bRecalculate = True
        ElseIf FileDateTime(sgSubProjectAndOptionsAndADMInfoFolderAndPath & "random links 20 per site.txt") < dLatestLinkFileDate Or FileDateTime(sgSubProjectAndOptionsAndADMInfoFolderAndPath & "all links.txt") < dLatestLinkFileDate Or FileDateTime(sgSubProjectAndOptionsAndADMInfoFolderAndPath & "all links with counts.txt") < dLatestLinkFileDate Then
            bRecalculate = True
        End If

        If bRecalculate Then
            ' Order matters: "all links with counts" is built from "all links.txt", so
            ' ListAllLinksInFiles must run before the frequency count.
            RandomLinksAndLinkSelection.AutomaticProcessingOfLinkStructureFilesForRandomLinks(sgSubProjectAndOptionsAndADMLinkFileFolderAndPath, sgSubProjectAndOptionsAndADMInfoFolderAndPath & "random links 20 per site.txt")
            ListAllLinksInFiles(sgSubProjectAndOptionsAndADMLinkFileFolderAndPath, sgSubProjectAndOptionsAndADMInfoFolderAndPath & "all links.txt")
            CountSiteOutlinks.PrintOulinkFrequenciesForLinkStructureFile(sgSubProjectAndOptionsAndADMInfoFolderAndPath & "all links.txt", sgSubProjectAndOptionsAndADMInfoFolderAndPath & "all links with counts.txt", 0, True)
        End If

        If File.Exists(sgSubProjectAndOptionsAndADMInfoFolderAndPath & "random links 20 per site.txt") Then lstReportsWithCurrentOptions.Items.Add("random links 20 per site")
        If File.Exists(sgSubProjectAndOptionsAndADMInfoFolderAndPath & "all links.txt") Then lstReportsWithCurrentOptions.Items.Add("all links")
        If File.Exists(sgSubProjectAndOptionsAndADMInfoFolderAndPath & "all links with counts.txt") Then lstReportsWithCurrentOptions.Items.Add("all links with counts")
    End Sub

    ''' <summary>
    ''' Shows the description and the matching view buttons for the selected main report. The name
    ''' comes from sgMainReportsFiles rather than from the list text, so the prefix on unknown
    ''' entries does not affect the match.
    ''' </summary>
    Private Sub lstMainReports_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMainReports.SelectedIndexChanged
        Dim sReportName As String
        If lstMainReports.SelectedIndex < 0 Then
            cmdViewMainReport.Visible = False
        Else
            sReportName = sgMainReportsFiles(lstMainReports.SelectedIndex)
            txtMainReportsInfo.Visible = True
            cmdViewMainReportInExcel.Visible = False
            cmdViewMainReport.Visible = True
            cmdViewAsHTML.Visible = False
            Select Case sReportName
                Case "page and link counts"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "The number of pages and outlinks in each site." & CrLf & "======" & CrLf & "The file format is a tab separated list."
                    ' The spreadsheet button appears only when a spreadsheet program path has been
                    ' set.
                    If Not sgExcelLocation = "" Then cmdViewMainReportInExcel.Visible = True
                Case "All external links"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This lists the site outlinks from each site specified by the current options plus links not to sites crawled." & CrLf & "======" & CrLf & "The file format is for each site a tab-indented list of link URLs followed by the site URL -tab- 1."
                    ' HTML view is offered only for the external-link lists, whose names
                    ' cmdViewAsHTML_Click uses to choose its conversion type.
                    cmdViewAsHTML.Visible = True
                Case "Selected external links"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This lists the site outlinks SPECIFIED BY THE CURRENT PROJECT OPTIONS (default = links to other crawled sites)" & CrLf & "======" & CrLf & "The file format is for each site a tab-indented list of link URLs followed by the site URL -tab- 1."
                    cmdViewAsHTML.Visible = True
                Case "Selected external links with counts"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This lists the site outlinks SPECIFIED BY THE CURRENT PROJECT OPTIONS (default = links to other crawled sites), with frequencies." & CrLf & "======" & CrLf & "The file format is for each site a list of link URLs and frequencies."
                    cmdViewAsHTML.Visible = True
                Case "Unselected external links"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This lists the site outlinks exluding those specified by the current options and excluding links between crawled sites." & CrLf & "======" & CrLf & "The file format is for each site a tab-indented list of link URLs followed by the site URL -tab- 1."
                    cmdViewAsHTML.Visible = True
                Case "Unselected external links with counts"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This lists the site outlinks exluding those specified by the current options and excluding links between crawled sites, with frequencies." & CrLf & "======" & CrLf & "The file format is for each site a list of link URLs and frequencies."
                    cmdViewAsHTML.Visible = True
                Case "file interlinking"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This reports the number of links between pairs of web pages in different sites (one link per pair of pages)." & CrLf & "======" & CrLf & "Each line of the file contains: source -tab- target -tab- counts, which looks ugly in Notepad but can be copied or imported into a spreadsheet or database program."
                    If Not sgExcelLocation = "" Then cmdViewMainReportInExcel.Visible = True
                Case "directory interlinking"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This reports the number of links between pairs of directories in different sites (one link per pair of directories)." & CrLf & "======" & CrLf & "Each line of the file contains: source -tab- target -tab- counts, which looks ugly in Notepad but can be copied or imported into a spreadsheet or database program."
                    If Not sgExcelLocation = "" Then cmdViewMainReportInExcel.Visible = True
                Case "domain interlinking"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This reports the number of links between pairs of domains in different sites (one link per pair of domain names)." & CrLf & "======" & CrLf & "Each line of the file contains: source -tab- target -tab- counts, which looks ugly in Notepad but can be copied or imported into a spreadsheet or database program."
                    If Not sgExcelLocation = "" Then cmdViewMainReportInExcel.Visible = True
                Case "site interlinking"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This reports the number of links between pairs of web sites in different sites (one link per pair of web sites)." & CrLf & "======" & CrLf & "Each line of the file contains: source -tab- target -tab- counts, which looks ugly in Notepad but can be copied or imported into a spreadsheet or database program."
                    If Not sgExcelLocation = "" Then cmdViewMainReportInExcel.Visible = True
                Case "ADM count summary"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This reports the number of links to and from each site, using all four counting methods." & CrLf & "======" & CrLf & "The file format is a tab-separated list, which looks ugly in Notepad but can be copied or imported into a spreadsheet or database program."
                    If Not sgExcelLocation = "" Then cmdViewMainReportInExcel.Visible = True
                Case "intersite link counts"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This reports the counts of links between each pair of sites. Both links and link pages are reported. A link page is a web page containing one or more matching link." & CrLf & "======" & CrLf & "The file format is a tab-separated list, which looks ugly in Notepad but can be copied or imported into a spreadsheet or database program."
                    If Not sgExcelLocation = "" Then cmdViewMainReportInExcel.Visible = True
                Case "links files source page stats"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This reports for each site the number of: HTML pages; non-HTML pages (e.g. PDF); redirected URLs; broken URLs (e.g. missing pages); internal links (to other pages in the same site); external links (to other pages outside of the site); Selected external links (to pages outside of the site but to another crawled site)." & CrLf & "======" & CrLf & "The file format is a tab-separated list, which looks ugly in Notepad but can be copied or imported into a spreadsheet or database program."
                    If Not sgExcelLocation = "" Then cmdViewMainReportInExcel.Visible = True
                Case "summary of known link targets"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This reports on the URLs linked to from each site, excluding links within the same site (unless a different option was selected for processing)." & CrLf & "======" & CrLf & "The file format is a separate list for each site, consisting of a link count followed by the URL targetted (excluding any initial http:// or http://www.)"
                Case "random between site links 20 per site"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This reports 20 randomly selected inter-site links, selecting only from the links between the sites crawled, excluding links within the same site. Links are selected 'with replacement', so the same link may be repeated." & CrLf & "======" & CrLf & "The file format is a list for each site, with links in random order and specified in the form link source: link target (excluding any initial http://)."
                    If Not sgExcelLocation = "" Then cmdViewMainReportInExcel.Visible = True
                Case "summary stats site known inlink and outlink counts"
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "This reports the total number of links to each site (site inlinks) from other crawled sites, and from each site (site outlinks) to other crawled sites. Both links and link pages are reported. A link page is a web page containing one or more matching link." & CrLf & "======" & CrLf & "The file format is a tab-separated list, which looks ugly in Notepad but can be copied or imported into a spreadsheet or database program."
                    If Not sgExcelLocation = "" Then cmdViewMainReportInExcel.Visible = True
                Case Else
                    txtMainReportsInfo.Text = sReportName & CrLf & "======" & CrLf & "Unknown text file."
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected main report in Notepad. The button is visible only while an entry is
    ''' selected, so SelectedIndex is not -1 here. The folder depends on the entry: options info for
    ''' NET_REPORT, the main info folder for page and link counts, and known otherwise.
    ''' </summary>
    Private Sub cmdViewMainReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewMainReport.Click
        If igMainReportsFilesType(lstMainReports.SelectedIndex) = NET_REPORT Then
            Shell("notepad.exe """ & sgSubProjectAndOptionsInfoFolderAndPath & sgMainReportsFiles(lstMainReports.SelectedIndex) & ".net""", AppWinStyle.NormalFocus)
        ElseIf sgMainReportsFiles(lstMainReports.SelectedIndex) = "page and link counts" Then
            Shell("notepad.exe """ & sgProjectMainInfoFolderAndPath & "\page and link counts.txt""", AppWinStyle.NormalFocus)
        Else
            Shell("notepad.exe """ & sgProjectMainInfoFolderAndPath & "known\" & sgMainReportsFiles(lstMainReports.SelectedIndex) & ".txt""", AppWinStyle.NormalFocus)
        End If
    End Sub

    ''' <summary>
    ''' Opens the report with the program at sgExcelLocation. Shell raises an exception when that
    ''' program cannot be started, and the Catch then shows the error and disables the button.
    ''' </summary>
    Private Sub cmdViewMainReportInExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewMainReportInExcel.Click
        Try
            If sgMainReportsFiles(lstMainReports.SelectedIndex) = "page and link counts" Then
                Shell(sgExcelLocation & " """ & sgProjectMainInfoFolderAndPath & "\page and link counts.txt""", AppWinStyle.NormalFocus)
            Else
                Shell(sgExcelLocation & " """ & sgProjectMainInfoFolderAndPath & "known\" & sgMainReportsFiles(lstMainReports.SelectedIndex) & ".txt""", AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception
            MsgBox("Sorry! Can't find Microsoft Excel on your computer. This is probably me just being stupid :-(" & CrLf & Err.Description)
            cmdViewMainReportInExcel.Enabled = False
        End Try
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ' End terminates the process immediately, without closing the forms one by one.
        If MsgBox("Are you sure you want to quit?", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then End
    End Sub

    ''' <summary>
    ''' The Static variable keeps one wizard instance across clicks, so its fields keep their last
    ''' values. After the dialog closes, every tab is rebuilt with the possibly changed options.
    ''' </summary>
    Private Sub mnuSelectTypeOfLinksToIncludeInReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectTypeOfLinksToIncludeInReports.Click
        Static frmSubProjectWizard As frmWizardSubProject
        If frmSubProjectWizard Is Nothing Then frmSubProjectWizard = New frmWizardSubProject
        frmSubProjectWizard.ShowDialog()
        If Not sgSubProjectInfoFolderAndPath = "" Then ListReportsAndCheckIfBasicReportsDone()
    End Sub

    Private Sub lstPajekMatrix_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPajekMatrix.SelectedIndexChanged
        If lstPajekMatrix.SelectedIndex < 0 Then Exit Sub
        ' The path is built from the visible item text. The bracket test skips the placeholder
        ' entry.
        Dim sPajekFile As String = sgSubProjectAndOptionsAndADMInfoFolderAndPath & lstPajekMatrix.Items(lstPajekMatrix.SelectedIndex).ToString & ".net"
        If InStr(sPajekFile, "[") = 0 Then ShowPajekFile(sPajekFile)
    End Sub

    ''' <summary>
    ''' Opens a network file according to the whole-network radio buttons: the program at
    ''' sgPajekLocation, Notepad, or otherwise a new Network form. Any runtime error jumps to the
    ''' handler and its message box.
    ''' </summary>
    Private Sub ShowPajekFile(ByRef sPajekFileLocation As String)
        On Error GoTo ErrorHandler
        If Not File.Exists(sPajekFileLocation) Then
            MsgBox("System error, this file is missing. It seems that there are no links of this kind to view.")
        ElseIf optNetworkWholeLoadPajek.Checked Then
            If Not File.Exists(sgPajekLocation) Then
                ' When the configured program path does not exist, the user can open the options
                ' dialog to set it. Nothing is opened on this call.
                If MsgBox("Error! Can't find Pajek on your computer. I looked at " & sgPajekLocation & " but it was not there!" & CrLf & "Do you have Pajek installed on your computer?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    MsgBox("Please use the File|Options menu to register the correct location of Pajek.")
                    frmFileProgramOptions.DefInstance.ShowDialog()
                End If
            Else
                Shell(sgPajekLocation & " """ & sPajekFileLocation & """", AppWinStyle.NormalFocus)
            End If
        ElseIf optNetworkWholeLoadNotepad.Checked Then
            Shell("Notepad.exe """ & sPajekFileLocation & """", AppWinStyle.NormalFocus)
        Else
            ' Each call creates a separate Network form, so several networks can be open at the
            ' same time.
            Dim frmNetwork As New Network
            frmNetwork.sgPajekFileToLoad = sPajekFileLocation
            frmNetwork.Show()
        End If
        Exit Sub
ErrorHandler:
        MsgBox("There was an error loading the data. Perhaps there are no links of this kind to view.")
    End Sub

    Private Sub lstRawLinkStructureFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstRawLinkStructureFiles.SelectedIndexChanged
        If lstRawLinkStructureFiles.SelectedIndex < 0 Then Exit Sub
        Shell("Notepad.exe """ & sgSubProjectLinkFileFolderAndPath & lstRawLinkStructureFiles.Items(lstRawLinkStructureFiles.SelectedIndex).ToString & ".txt""", AppWinStyle.NormalFocus)
    End Sub

    Private Sub lstProcessedLinkStructureFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProcessedLinkStructureFiles.SelectedIndexChanged
        If lstProcessedLinkStructureFiles.SelectedIndex < 0 Then Exit Sub
        Shell("Notepad.exe """ & sgSubProjectAndOptionsAndADMLinkFileFolderAndPath & lstProcessedLinkStructureFiles.Items(lstProcessedLinkStructureFiles.SelectedIndex).ToString & ".txt""", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' Rebuilds the combined network from the processed link files, then refreshes its tab so the
    ''' placeholder is replaced by the real entry.
    ''' </summary>
    Private Sub cmdCalculatePajekProjectMatrix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCalculatePajekProjectMatrix.Click
        prgProgress.Maximum = 2
        prgProgress.Value = 1
        Application.DoEvents()
        ConvertSetOfLinkListFilesToSparsePajekMatrix(sgSubProjectAndOptionsAndADMLinkFileFolderAndPath, sgSubProjectAndOptionsAndADMInfoFolderAndPath, "single combined.full", True)
        ShowAllInformationOnPajekMatrixTab()
        prgProgress.Value = 0
    End Sub

    ''' <summary>
    ''' Opens the per-site network for the selected entry, using the site radio buttons. A
    ''' SelectedIndex of -1 makes the array access raise an error, which the handler turns into its
    ''' message.
    ''' </summary>
    Private Sub lstPajekMatrices_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPajekMatrices.SelectedIndexChanged
        On Error GoTo ErrorHandler
        Dim sPajekFile As String
        ' Prefers the stored file stem, because the item text may be a site name. The item text is
        ' used only when no stem was stored at that index.
        If sgPajekFileNamesForIndividualSites(lstPajekMatrices.SelectedIndex) <> "" Then
            sPajekFile = sgSubProjectAndOptionsAndADMInfoFolderAndPath & sgPajekFileNamesForIndividualSites(lstPajekMatrices.SelectedIndex) & ".net"
        Else
            sPajekFile = sgSubProjectAndOptionsAndADMInfoFolderAndPath & lstPajekMatrices.Items(lstPajekMatrices.SelectedIndex).ToString & ".net"
        End If
        If InStr(sPajekFile, "[") > 0 Then Exit Sub

        If Not File.Exists(sPajekFile) Then
            MsgBox("Sorry, this file is empty. It seems that there are no links of this kind to view.")
        ElseIf optNetworkSiteLoadPajek.Checked Then
            If Not File.Exists(sgPajekLocation) Then
                If MsgBox("Error! Can't find Pajek on your computer. I looked at " & sgPajekLocation & " but it was not there!" & CrLf & "Do you have Pajek installed on your computer?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    MsgBox("Please use the File|Options menu to register the correct location of Pajek.")
                    frmFileProgramOptions.DefInstance.ShowDialog()
                End If
            Else
                Shell(sgPajekLocation & " """ & sPajekFile & """", AppWinStyle.NormalFocus)
            End If
        ElseIf optNetworkSiteLoadNotepad.Checked Then
            Shell("Notepad.exe """ & sPajekFile & """", AppWinStyle.NormalFocus)
        Else
            Dim frmNetwork As New Network
            frmNetwork.sgPajekFileToLoad = sPajekFile
            frmNetwork.Show()
        End If
        Exit Sub
ErrorHandler:
        MsgBox("There was an error loading the data. Perhaps there are no links of this kind to view.")
    End Sub

    ''' <summary>
    ''' Builds every per-site network and passes the progress bar in for the callee to update. The
    ''' tab is then refilled to list the new files.
    ''' </summary>
    Private Sub cmdCalculatePajekMatrices_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCalculatePajekMatrices.Click
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        ConvertAllLinkListsToSparsePajekMatrices(sgSubProjectAndOptionsAndADMLinkFileFolderAndPath, sgSubProjectAndOptionsAndADMInfoFolderAndPath, prgProgress)
        ShowAllInformationOnPajekMatricesTab()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the help text and the buttons for the selected current-options report. The
    ''' random-links report gets the spreadsheet button instead of HTML view.
    ''' </summary>
    Private Sub lstReportsWithCurrentOptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstReportsWithCurrentOptions.SelectedIndexChanged
        If lstReportsWithCurrentOptions.SelectedIndex < 0 Then Exit Sub
        txtExtraReportsInfo.Visible = True
        cmdViewExtraReportInExcel.Visible = False
        cmdViewExtraReport.Visible = True
        cmdViewExtraAsHTML.Visible = True
        Select Case lstReportsWithCurrentOptions.Items(lstReportsWithCurrentOptions.SelectedIndex).ToString
            Case "random links 20 per site"
                txtExtraReportsInfo.Text = "A list of links selected at random from the ""raw data with current options"" files, 20 links per file. These are intended for random link classification tasks."
                cmdViewExtraAsHTML.Visible = False
                cmdViewExtraReportInExcel.Visible = True
            Case "all links"
                txtExtraReportsInfo.Text = "A list of all links with current options in each site crawled"
            Case "all links with counts"
                txtExtraReportsInfo.Text = "A frequency distribution of all links with current options in each site crawled"
        End Select
    End Sub

    ''' <summary>
    ''' Writes the project name and a summary of the link options into the two labels. The Excluded
    ''' section appears only when at least one link type is off. lblSubProject.Text is also passed
    ''' as extra text to the HTML conversion of the current-options reports.
    ''' </summary>
    Public Sub DescribeProjectOnForm()
        lblProjectName.Text = "Project: " & sgProjectName & CrLf & CrLf
        Dim sADMName As String
        Dim sExcludedLinks As String

        If Not sgSubProjectDirectory = "" Then
            lblSubProject.Text = "SUBPROJECT (if any): " & sgSubProjectDirectory & CrLf
        Else
            lblSubProject.Text = ""
        End If
        lblSubProject.Text &= "Links Included in Networks and Extra Reports: " & CrLf

        If bgIncludeSiteSelfLinks Then
            lblSubProject.Text &= " + links between pages within a web site (site self-links)" & CrLf
        Else
            sExcludedLinks &= " - links between pages within a web site (site self-links)" & CrLf
        End If
        If bgIncludeKnownIntersiteLinks Then
            lblSubProject.Text &= " + links between crawled web sites" & CrLf
        Else
            sExcludedLinks &= " - links between crawled web sites" & CrLf
        End If
        If bgIncludeUnknownIntersiteLinks Then
            lblSubProject.Text &= " + links to non-crawled web sites" & CrLf
        Else
            sExcludedLinks &= " - links to non-crawled web sites" & CrLf
        End If

        ' sExcludedLinks starts as Nothing, and VB treats Nothing as equal to "". With all three
        ' link types included, the Excluded heading is therefore left out.
        If Not sExcludedLinks = "" Then
            lblSubProject.Text &= CrLf & "Links Excluded from Networks and Extra Reports: " & CrLf & sExcludedLinks
        End If

        ' The same counting-method name is shown on both sides of the arrow. An empty name omits
        ' the line.
        sADMName = s_NameADM(igADMSelected)
        If Not sADMName = "" Then
            lblSubProject.Text &= CrLf & "Link Types for Networks and Extra Reports: " & sADMName & " -> " & sADMName
        End If
    End Sub

    ''' <summary>
    ''' Shell returns without waiting for Notepad, so the message box is what pauses the program
    ''' while the user edits and saves banned.txt. Only Yes applies the list and rebuilds the tabs.
    ''' </summary>
    Private Sub mnuAddBanned_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddBanned.Click
        Shell("Notepad """ & sgProjectMainInfoFolderAndPath & "banned.txt""", AppWinStyle.NormalFocus)
        If MsgBox("Edit the loaded file to add the roots of URLs that you want to be banned." & CrLf & "When you have finished, (1) save the file and then (2) click yes to remove the URLs from the link structure data.", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
            EliminateBannedPages.AutomaticallyRemoveBannedPages("", False)
            If Not sgSubProjectInfoFolderAndPath = "" Then ListReportsAndCheckIfBasicReportsDone()
        End If
    End Sub

    Private Sub mnuProgramLocations_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProgramLocations.Click
        frmFileProgramOptions.DefInstance.ShowDialog()
    End Sub

    ''' <summary>
    ''' Converts the selected main report to HTML when the .htm file is missing or older than the
    ''' .txt file, then opens the result with Explorer.exe. Any error, including one raised during
    ''' the conversion, reaches the single message box at the end.
    ''' </summary>
    Private Sub cmdViewAsHTML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewAsHTML.Click
        Dim iFileType As Integer
        Dim sTitle As String
        Dim bConvert As Boolean = False
        On Error GoTo ErrorHandler
        Dim sHTMLFile, sTextFile As String

        If sgMainReportsFiles(lstMainReports.SelectedIndex) = "page and link counts" Then
            sTextFile = sgProjectMainInfoFolderAndPath & "\page and link counts.txt"
            sHTMLFile = sgProjectMainInfoFolderAndPath & "\page and link counts.htm"
            iFileType = 999999
            sTitle = "List of 9999999"
        Else
            sTextFile = sgProjectMainInfoFolderAndPath & "known\" & sgMainReportsFiles(lstMainReports.SelectedIndex) & ".txt"
            sHTMLFile = sgProjectMainInfoFolderAndPath & "known\" & sgMainReportsFiles(lstMainReports.SelectedIndex) & ".htm"
            ' " with counts" is tested first, because those names also contain " links". For
            ' example, "Selected external links with counts" gets type 2, while "Selected external
            ' links" gets type 1. A name with neither phrase leaves the type at 0 and the title
            ' empty.
            If InStr(sgMainReportsFiles(lstMainReports.SelectedIndex), " with counts") > 0 Then
                iFileType = 2
                sTitle = "List of links from each site"
            ElseIf InStr(sgMainReportsFiles(lstMainReports.SelectedIndex), " links") > 0 Then
                sTitle = "List of links from all pages in all sites crawled, listed separately for each site"
                iFileType = 1
            End If
        End If

        If Not File.Exists(sHTMLFile) Then
            bConvert = True
        ElseIf FileDateTime(sTextFile) > FileDateTime(sHTMLFile) Then
            bConvert = True
        End If

        ' Conversion is skipped when the text file is missing. Explorer is still asked to open the
        ' .htm path.
        If bConvert And File.Exists(sTextFile) Then
            ConvertTextFileToHTML(sTextFile, sHTMLFile, sTitle, iFileType, "")
        End If
        Shell("Explorer.exe """ & sHTMLFile & """", AppWinStyle.NormalFocus)
        Exit Sub
ErrorHandler:
        MsgBox("Sorry! Can't find Internet explorer on your computer. This is probably me just being stupid :-(" & CrLf & Err.Description)
    End Sub

    Private Sub mnuGoToMySpacePofiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGoToMySpacePofiles.Click
        Dim frmMySpace As New frmMySpaceProfileParsing
        frmMySpace.Show()
    End Sub

    ''' <summary>
    ''' Opens the selected current-options report in Notepad. The path is built from the visible
    ''' item text, which is the report's file stem.
    ''' </summary>
    Private Sub cmdViewExtraReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewExtraReport.Click
        Shell("Notepad.exe """ & sgSubProjectAndOptionsAndADMInfoFolderAndPath & lstReportsWithCurrentOptions.Items(lstReportsWithCurrentOptions.SelectedIndex).ToString & ".txt""", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' Opens the report with the program at sgExcelLocation. This button is shown only for the
    ''' random-links report.
    ''' </summary>
    Private Sub cmdViewExtraReportInExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewExtraReportInExcel.Click
        Shell(sgExcelLocation & " """ & sgSubProjectAndOptionsAndADMInfoFolderAndPath & lstReportsWithCurrentOptions.Items(lstReportsWithCurrentOptions.SelectedIndex).ToString & ".txt""", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' Same conversion rule as cmdViewAsHTML_Click, applied to the current-options reports. It also
    ''' passes the options summary from lblSubProject as extra text. Only the final Shell call is
    ''' guarded.
    ''' </summary>
    Private Sub cmdViewExtraAsHTML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewExtraAsHTML.Click
        Dim bConvert As Boolean = False
        Dim iFileType As Integer
        Dim sHTMLFile, sTitle As String
        Dim sReportName As String = lstReportsWithCurrentOptions.Items(lstReportsWithCurrentOptions.SelectedIndex).ToString
        Dim sTextFile As String = sgSubProjectAndOptionsAndADMInfoFolderAndPath & sReportName
        sHTMLFile = sTextFile & ".htm"
        sTextFile &= ".txt"

        ' As in the main-reports version, " with counts" is checked before " links", so "all links
        ' with counts" gets type 2 and "all links" gets type 1.
        If InStr(sReportName, " with counts") > 0 Then
            iFileType = 2
            sTitle = "List of links from each site (with current options)"
        ElseIf InStr(sReportName, " links") > 0 Then
            sTitle = "List of links from all pages in all sites crawled (with current options), listed separately for each site"
            iFileType = 1
        End If

        If Not File.Exists(sHTMLFile) Then
            bConvert = True
        ElseIf FileDateTime(sTextFile) > FileDateTime(sHTMLFile) Then
            bConvert = True
        End If

        If bConvert And File.Exists(sTextFile) Then
            ConvertTextFileToHTML(sTextFile, sHTMLFile, sTitle, iFileType, lblSubProject.Text)
        End If
        Try
            Shell("Explorer.exe """ & sHTMLFile & """", AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox("Sorry! Can't find Internet Explorer on your computer. This is probably me just being stupid :-(" & CrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Splits the raw link data into two new projects, one for links that match a list of partial
    ''' URLs and one for those that do not. A blank answer to either name prompt cancels quietly.
    ''' </summary>
    Private Sub mnuSplitProjectIntoTwoByLinks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSplitProjectIntoTwoByLinks.Click
        Dim iURLCount As Integer
        ' Indexes 0 to 10000. The limit passed to ReadPartialURLList below is 10000, and iURLCount
        ' returns how many entries were read.
        Dim sURLs(10000) As String
        Dim sMatchingProject As String = InputBox("This option splits the raw data into two projects based upon a list of links. One project contains all the links matching the list, the other contains all the links not matching the list. To continue, enter a name for the new project containing the matching links.", "", sgProjectName & " matching")
        Dim sNonMatchingProject As String

        If Not sMatchingProject = "" Then
            sNonMatchingProject = InputBox("Enter a name for the new project containing the non-matching links. - or clear the box to give up.", "", sgProjectName & " nonmatching")
            If Not sNonMatchingProject = "" Then
                ofdOpenFile.Filter = "Text (*.txt)|*.txt"
                ofdOpenFile.Title = "Select a plain text file containing a list of parts of URLs to ignore (omitting any initial http:// or http://www). Create this file if you don't already have it, then select it."
                If ofdOpenFile.ShowDialog() <> DialogResult.Cancel AndAlso Not ofdOpenFile.FileName = "" Then
                    ReadPartialURLList(ofdOpenFile.FileName, sURLs, 10000, iURLCount)
                    If iURLCount = 0 Then
                        MsgBox("No links were found! Subprojects will not be created!")
                    Else
                        Me.Cursor = Cursors.WaitCursor
                        ' The new project names are turned into full folders under the crawler
                        ' data folder. The folders are created before the split, so the split has
                        ' output folders to write into.
                        sMatchingProject = sgCrawlerDataFolder & sMatchingProject
                        sNonMatchingProject = sgCrawlerDataFolder & sNonMatchingProject
                        MakeSubProject(sgProjectDirectory, sMatchingProject)
                        MakeSubProject(sgProjectDirectory, sNonMatchingProject)
                        EliminateBannedPages.SplitAllFilesLinkStructureFilesInFolderByLinkTargets(sgProjectDirectory & "\link results", sURLs, iURLCount, sMatchingProject & "\link results", sNonMatchingProject & "\link results")
                        Me.Cursor = Cursors.Default
                        MsgBox("Finished! To analyse these projects, close SocSciBot down and restart, selecting one of the new projects.")
                    End If
                Else
                    MsgBox("Sorry, a file name was needed")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the target project folder and its link, text and info subfolders, then copies
    ''' banned.txt and domain_names.txt when they exist. A failure in either folder step shows a
    ''' message and stops. A copy failure only shows a message.
    ''' </summary>
    Public Sub MakeSubProject(ByRef sSourceProjectDirectory As String, ByRef sTargetProjectDirectory As String)
        Try
            Directory.CreateDirectory(sTargetProjectDirectory)
        Catch ex As Exception
            ' The third MsgBox argument is the window title, so the exception text appears in the
            ' title bar.
            MsgBox("Sorry, could not create folder: " & sTargetProjectDirectory, MsgBoxStyle.Critical, ex.Message)
            Exit Sub
        End Try

        Try
            Directory.CreateDirectory(sTargetProjectDirectory & "\link results")
            Directory.CreateDirectory(sTargetProjectDirectory & "\text results")
            Directory.CreateDirectory(sTargetProjectDirectory & "\info")
        Catch ex As Exception
            MsgBox("Sorry, could not create subfolders in: " & sTargetProjectDirectory, MsgBoxStyle.Critical, ex.Message)
            Exit Sub
        End Try

        Try
            ' File.Copy without the overwrite flag raises an error if the target file already
            ' exists. That error lands in the Catch below.
            If File.Exists(sSourceProjectDirectory & "\info\banned.txt") Then File.Copy(sSourceProjectDirectory & "\info\banned.txt", sTargetProjectDirectory & "\info\banned.txt")
            If File.Exists(sSourceProjectDirectory & "\info\domain_names.txt") Then File.Copy(sSourceProjectDirectory & "\info\domain_names.txt", sTargetProjectDirectory & "\info\domain_names.txt")
        Catch ex As Exception
            MsgBox("Sorry, could not copy files to: " & sTargetProjectDirectory & "\info", MsgBoxStyle.Critical, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the project's About.txt in Notepad when the file exists.
    ''' </summary>
    Private Sub mnuAboutCrawl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAboutCrawl.Click
        If File.Exists(sgCrawlerDataFolder & sgProjectName & "\info\About.txt") Then
            Shell("Notepad.exe """ & sgCrawlerDataFolder & sgProjectName & "\info\About.txt""", AppWinStyle.NormalFocus)
        Else
            MsgBox("No information found, sorry.")
        End If
    End Sub

    Private Sub mnuAboutSocSciBot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAboutSocSciBot.Click
        ' Builds the About text from the assembly's product name and version.
        Dim sAbout As String = Application.ProductName & " version " & Application.ProductVersion
        sAbout &= CrLf & "Full version" & CrLf & CrLf & "This program contains about 30,000 lines of code."
        MsgBox(sAbout)
    End Sub

    ''' <summary>
    ''' Opens an empty Network form with no file to load.
    ''' </summary>
    Private Sub mnuLoadBlankNetwork_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLoadBlankNetwork.Click
        Dim frmNetwork As New Network
        frmNetwork.Show()
    End Sub

    Private Sub mnuOnlineHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOnlineHelp.Click
        Try
            ' Process.Start hands the address to the system's default browser. Any failure is
            ' reported instead of being raised.
            System.Diagnostics.Process.Start("http://help.example/calvolorhelp/tutorial1.htm")
        Catch ex As Exception
            MessageBox.Show("Unable to open help link http://help.example/calvolorhelp/tutorial1.htm")
        End Try
    End Sub

    Private Sub mnuRecalculateLinkReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRecalculateLinkReports.Click
        ' Passing True skips the staleness test and the prompt in
        ' ListReportsAndCheckIfBasicReportsDone and forces a full rebuild.
        If MsgBox("Are you sure you want to recalculate all link reports? Only necessary if a previous calculation crashed", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then ListReportsAndCheckIfBasicReportsDone(True)
    End Sub

    ''' <summary>
    ''' Shows a site-level network built from the raw subproject link files. An existing
    ''' SiteInterlinking.net is reused unless the user asks for a new one. The file opens according
    ''' to the whole-network radio buttons.
    ''' </summary>
    Private Sub cmdShowPajekSiteNetwork_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShowPajekSiteNetwork.Click
        Dim bMakeNewNetwork As Boolean
        Dim sFileStem As String = sgProjectMainInfoFolderAndPath & "\SiteInterlinking."
        bMakeNewNetwork = True
        If File.Exists(sFileStem & "net") AndAlso MsgBox("File exists - make a new version (slow) rather than use the existing one?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            bMakeNewNetwork = False
        End If
        If bMakeNewNetwork Then
            ' Domain names are loaded before the conversion. The text link list is then written,
            ' and the .net file is built from it, so these three calls must stay in this order.
            LoadDomainNames(sgDomainNamesFileNameAndPath)
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            ConvertSetOfLinkStructureFilesToSiteADMKnownInterSiteLinkStructureFile(sgSubProjectLinkFileFolderAndPath, sFileStem & "txt")
            ConvertLinkListToSparsePajekMatrix(sFileStem & "txt", sFileStem & "net")
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        End If
        ShowPajekFile(sFileStem & "net")
    End Sub
End Class
