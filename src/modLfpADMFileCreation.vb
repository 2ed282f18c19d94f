Option Explicit On

Imports System.IO
Imports System.Net

Module modLfpADMFileCreation

    '    The link structure files produced by SocSciBot (File mode), after
    '    flattening, contain all the external links between the files. In these
    '    files the links are listed alphabetically, first under the URL alphabetically, and
    '    then each link from the URL also listed alphabetically.

    '    This module contains routines that
    '      (1) create a filtered (canonical root site based) directory link structure for each file
    '      (2) create both a filtered and revised after filtering file model for each file
    '      (3) create both a filtered and revised after filtering domain model for each file
    '      (4) create both a filtered and revised after filtering site model for each file
    '    Areas to ignore and redundant links are all summed when duplicate links are amalgamated.
    '    For example, in a standardised directory model if the same directory occurs twice 
    '    from the same parent directory, the different file level links to the child directory
    '    are summed. Another example is file links in a file model... if the same link occurs
    '    twice, the different file level links to the child directory are summed in one link
    '      (5) create a summary inter-site link count where:
    '           [x,1]=from
    '           [x,2]=to
    '           [x,3]=type
    '           [x,4]=link count
    '    Because this is a static module all the variables must be set and reset correctly
    '    (e.g. arrays must be reset after last use). All these variables are module level private variables.

    ' Main control function... 1. Initialises various data structures
    '                          2. Calls other functions to do the actual work
    Public Const COUNT_BY_FILE As Short = 0
    ''' <summary>
    ''' These values are also the first index of igLinkCount and the iType values of
    ''' ConvertTextFileToHTML.
    ''' </summary>
    Public Const COUNT_BY_DIRECTORY As Short = 1
    Public Const COUNT_BY_DOMAIN As Short = 2
    Public Const COUNT_BY_SITE As Short = 3

    ''' <summary>
    ''' Empty means no staff data. A non-empty value adds the staff and RAE columns and the WIFWUF
    ''' file.
    ''' </summary>
    Private sgUniData As String
    Private sgOriginalDataFileName As String
    ''' <summary>
    ''' Indexed by record type (0 to 3, as the COUNT_BY constants), then from site number, then to
    ''' site number. Site numbers must stay within 1000. The counts are cleared when the arrays are
    ''' loaded at the start of each run and accumulate over its files.
    ''' </summary>
    Private igLinkCount(3, 1000, 1000) As Int32
    ' [0] from file number, [1] to file site (by number), [2] to file site (by number)
    '                         [0] = type, [1] from site sequence number, [2] to site sequence number
    ' Files
    Private igCurrentInputFileSite As Int32
    Private swgAllExternalLinks As StreamWriter
    Private swgKnownExternalLinks As StreamWriter
    Private swgUnknownExternalLinks As StreamWriter

    ' Page environment (the URLs from the current page only) 
    Private sgPageURL() As String  ' Working array with just the pages and targets (pages in page list, targets not screened etc)
    Private fgPageURLZip() As Single
    Private igIgnoreURL() As Int32    ' 0 = count it, 1 = ignore it
    Private igPageURLCount As Int32

    ' Target URLs
    Private sgTargetURL() As String  ' All targets found on a page (page number can be checked in igTargeURLPageNumber)
    Private fgTargetURLZip() As Single
    Private igTargetURLSite() As Int32
    Private igTargetURLCount As Int32
    Private igTargetURLPageNumber() As Int32

    ' Variables that can be controlled by options
    Private igMaxPageURLs As Int32 = 1000000
    Private igMaxTargetURLs As Int32 = 1000000

    '    This is a little complex, because it reads in the files in order, and because
    '    links from one file occur sequentially, the data in the arrays is already
    '    arranged exactly as it should be in the output file.

    '    Because the link structure file is flattened, this module does not have to sort
    '    lines. It merely has to keep track of the last line to see if there is a repeat
    '    or redundant link - in which case a merge has to happen

    '********************************************************************************************************
    '********************* Overall House keeping and file based operations*********************
    '********************************************************************************************************

    'Main controlling function... through other functions in this module
    'Can take some time to execute.
    Public Sub ProcessAllFilesForADMsAndSummaryStatistics(sSourceRawLinkStructureFilesFolder As String, sTargetProcessedLinkStructureDirectoryWithOptionsPath As String,
                                                          sInfoDirectoryWithOptions As String, Optional sUniDataStatisticsFile As String = "")
        Dim sAllFiles() As String, sFileName As String, sTargetFileName As String

        'Ensure info directory exists
        SafeMakeFolder(sInfoDirectoryWithOptions)
        ' File names are appended directly, so a trailing backslash is required: "C:\info" becomes
        ' "C:\info\".
        If Mid(sInfoDirectoryWithOptions, Len(sInfoDirectoryWithOptions)) <> "\" Then sInfoDirectoryWithOptions = sInfoDirectoryWithOptions & "\"

        ' Prepare output files for all external links, selected links and unknown links
        Try
            swgAllExternalLinks = New StreamWriter(sInfoDirectoryWithOptions & "All external links.txt", False)
            swgKnownExternalLinks = New StreamWriter(sInfoDirectoryWithOptions & "Selected external links.txt", False)
            swgUnknownExternalLinks = New StreamWriter(sInfoDirectoryWithOptions & "Unselected external links.txt", False)
        Catch ex As Exception
            MsgBox("Error trying to open files to list external links to them" & vbCrLf & ex.Message & vbCrLf & _
                   "Please close SocSciBot, delete ALL files in the folder " & sInfoDirectoryWithOptions & " and try again", MsgBoxStyle.Critical, "ProcessAllFilesForADMsAndSummaryStatistics")
            If swgAllExternalLinks IsNot Nothing Then swgAllExternalLinks.Close()
            If swgKnownExternalLinks IsNot Nothing Then swgKnownExternalLinks.Close()
            Exit Sub
        End Try

        ' Ensure that the standardising array of domain and site names is populated
        ' possibly overkill, but just in case it hasn't already been done...
        LoadDomainNames()
        LoadSiteNames()

        ' Ensure target path exists
        SafeMakeFolder(sTargetProcessedLinkStructureDirectoryWithOptionsPath)
        ' Same trailing backslash rule for the model folders.
        If InStrRev(sTargetProcessedLinkStructureDirectoryWithOptionsPath, "\") <> Len(sTargetProcessedLinkStructureDirectoryWithOptionsPath) Then sTargetProcessedLinkStructureDirectoryWithOptionsPath = sTargetProcessedLinkStructureDirectoryWithOptionsPath & "\"

        'Initialise working arrays and counters
        ' Must run before the first file, because loading fills these arrays up to the current
        ' capacities.
        LoadOrDestroyModuleArrays(True)

        ' Get a file listing of input (link structure) files
        sAllFiles = Directory.GetFiles(sSourceRawLinkStructureFilesFolder, "*.txt")

        ' process each input file
        For Each sFileName In sAllFiles
            ' Work out a filename (strip off path) for output files
            sTargetFileName = (Mid(sFileName, InStrRev(Replace(sFileName, "/", "\"), "\") + 1))

            ' Also sets igCurrentInputFileSite, which the lines below rely on.
            ProcessFileToMakeADMFiles(sTargetFileName, sSourceRawLinkStructureFilesFolder, sTargetProcessedLinkStructureDirectoryWithOptionsPath)

            ' write an entry with just the "from" page.. this ensures that all pages have an entry in the output link list files
            Try
                ' The "site<tab>1" line closes this file's block of target lines, matching the
                ' link structure layout. It is written even for a site with no external links.
                swgAllExternalLinks.WriteLine(sgDomainNames(igCurrentInputFileSite, 1) & vbTab & "1")
                swgKnownExternalLinks.WriteLine(sgDomainNames(igCurrentInputFileSite, 1) & vbTab & "1")
                swgUnknownExternalLinks.WriteLine(sgDomainNames(igCurrentInputFileSite, 1) & vbTab & "1")
                System.Windows.Forms.Application.DoEvents()
            Catch ex As Exception
            End Try
        Next sFileName

        ' Destroy module wide variables.
        ' The summary reads only igLinkCount and the name and staff tables, so the large arrays
        ' can be released first.
        LoadOrDestroyModuleArrays(False)

        ' Close the external link list files
        Try
            swgAllExternalLinks.Close()
            swgKnownExternalLinks.Close()
            swgUnknownExternalLinks.Close()
        Catch ex As Exception
            MsgBox("Error trying to close external link list files - some may be missing" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "ProcessAllFilesForADMsAndSummaryStatistics")
        End Try

        ' load unidata file if possible
        sgUniData = sUniDataStatisticsFile
        ' On failure sgUniData is cleared. Every summary file is then written without staff and
        ' RAE columns, and WIFWUF.txt is skipped.
        If sgUniData <> "" AndAlso Not b_LoadUniData(sgUniData) Then
            MsgBox("Can't load uni data so ignoring it: " & sgUniData)
            sgUniData = ""
        End If

        ProduceSummaryStatisticsFiles(sInfoDirectoryWithOptions)

    End Sub

    ''' <summary>
    ''' Writes four link matrices with one row per ordered pair of different sites, then per-site
    ''' totals, and per-staff ratios when staff data is loaded. igSites must not exceed 1000, the
    ''' bound of igLinkCount and the local arrays.
    ''' </summary>
    Private Sub ProduceSummaryStatisticsFiles(ByRef sSaveDirectory As String)
        Dim iLoop As Int32
        Dim iColumn As Int32  ' used for inlinks and outlinks
        Dim iLoop1 As Int32
        Dim iLoop2 As Int32
        Dim iSiteInlinks(3, 1000) As Int32
        ' [0] = From site in sequence
        ' [1] = type of link (0 = page, 1 = directory, 2 = domain  3 = site
        Dim iSiteOutlinks(3, 1000) As Int32
        ' Prepare output files all external links, selected links and unknown links
        Dim swgPageMatrix As StreamWriter
        Dim swgDirMatrix As StreamWriter
        Dim swgDomainMatrix As StreamWriter
        Dim swgSiteMatrix As StreamWriter
        Dim ofList As StreamWriter

        swgPageMatrix = New StreamWriter(sSaveDirectory & "file interlinking.txt", False)
        swgDirMatrix = New StreamWriter(sSaveDirectory & "directory interlinking.txt", False)
        swgDomainMatrix = New StreamWriter(sSaveDirectory & "domain interlinking.txt", False)
        swgSiteMatrix = New StreamWriter(sSaveDirectory & "site interlinking.txt", False)
        If sgUniData <> "" Then
            swgPageMatrix.WriteLine("From" & vbTab & "To" & vbTab & "FromStaff" & vbTab & "FromRAE" & vbTab & "ToStaff" & vbTab & "ToRAE" & vbTab & "FileLinks")
            swgDirMatrix.WriteLine("From" & vbTab & "To" & vbTab & "FromStaff" & vbTab & "FromRAE" & vbTab & "ToStaff" & vbTab & "ToRAE" & vbTab & "DirectoryLinks")
            swgDomainMatrix.WriteLine("From" & vbTab & "To" & vbTab & "FromStaff" & vbTab & "FromRAE" & vbTab & "ToStaff" & vbTab & "ToRAE" & vbTab & "DomainLinks")
            swgSiteMatrix.WriteLine("From" & vbTab & "To" & vbTab & "FromStaff" & vbTab & "FromRAE" & vbTab & "ToStaff" & vbTab & "ToRAE" & vbTab & "SiteLinks")
        Else
            swgPageMatrix.WriteLine("From" & vbTab & "To" & vbTab & "FileLinks")
            swgDirMatrix.WriteLine("From" & vbTab & "To" & vbTab & "DirectoryLinks")
            swgDomainMatrix.WriteLine("From" & vbTab & "To" & vbTab & "DomainLinks")
            swgSiteMatrix.WriteLine("From" & vbTab & "To" & vbTab & "SiteLinks")
        End If

        'Needed to produce lists of inlinks and outlinks
        'Initialise summary page count for each site
        For iLoop1 = 1 To igSites
            For iLoop2 = 1 To igSites
                ' Self pairs are skipped, so self links never reach the matrices or totals. Site 0
                ' is outside the loop range too.
                If iLoop1 <> iLoop2 Then
                    If sgUniData <> "" Then
                        swgPageMatrix.WriteLine(sgDomainNames(iLoop1, 1) & vbTab & sgDomainNames(iLoop2, 1) & vbTab & Format(fgSiteStaff(iLoop1), "#.##") & vbTab & Format(fgSiteRAE(iLoop1), "#.#") & vbTab & Format(fgSiteStaff(iLoop2), "#.##") & vbTab & Format(fgSiteRAE(iLoop2), "#.#") & vbTab & Format(igLinkCount(0, iLoop1, iLoop2), ""))
                        swgDirMatrix.WriteLine(sgDomainNames(iLoop1, 1) & vbTab & sgDomainNames(iLoop2, 1) & vbTab & Format(fgSiteStaff(iLoop1), "#.##") & vbTab & Format(fgSiteRAE(iLoop1), "#.#") & vbTab & Format(fgSiteStaff(iLoop2), "#.##") & vbTab & Format(fgSiteRAE(iLoop2), "#.#") & vbTab & Format(igLinkCount(1, iLoop1, iLoop2), ""))
                        swgDomainMatrix.WriteLine(sgDomainNames(iLoop1, 1) & vbTab & sgDomainNames(iLoop2, 1) & vbTab & Format(fgSiteStaff(iLoop1), "#.##") & vbTab & Format(fgSiteRAE(iLoop1), "#.#") & vbTab & Format(fgSiteStaff(iLoop2), "#.##") & vbTab & Format(fgSiteRAE(iLoop2), "#.#") & vbTab & Format(igLinkCount(2, iLoop1, iLoop2), ""))
                        swgSiteMatrix.WriteLine(sgDomainNames(iLoop1, 1) & vbTab & sgDomainNames(iLoop2, 1) & vbTab & Format(fgSiteStaff(iLoop1), "#.##") & vbTab & Format(fgSiteRAE(iLoop1), "#.#") & vbTab & Format(fgSiteStaff(iLoop2), "#.##") & vbTab & Format(fgSiteRAE(iLoop2), "#.#") & vbTab & Format(igLinkCount(3, iLoop1, iLoop2), ""))
                    Else
                        swgPageMatrix.WriteLine(sgDomainNames(iLoop1, 1) & vbTab & sgDomainNames(iLoop2, 1) & vbTab & Format(igLinkCount(0, iLoop1, iLoop2), ""))
                        swgDirMatrix.WriteLine(sgDomainNames(iLoop1, 1) & vbTab & sgDomainNames(iLoop2, 1) & vbTab & Format(igLinkCount(1, iLoop1, iLoop2), ""))
                        swgDomainMatrix.WriteLine(sgDomainNames(iLoop1, 1) & vbTab & sgDomainNames(iLoop2, 1) & vbTab & Format(igLinkCount(2, iLoop1, iLoop2), ""))
                        swgSiteMatrix.WriteLine(sgDomainNames(iLoop1, 1) & vbTab & sgDomainNames(iLoop2, 1) & vbTab & Format(igLinkCount(3, iLoop1, iLoop2), ""))
                    End If
                    ' inlinks to the target site
                    iSiteInlinks(0, iLoop2) = iSiteInlinks(0, iLoop2) + igLinkCount(0, iLoop1, iLoop2)
                    iSiteInlinks(1, iLoop2) = iSiteInlinks(1, iLoop2) + igLinkCount(1, iLoop1, iLoop2)
                    iSiteInlinks(2, iLoop2) = iSiteInlinks(2, iLoop2) + igLinkCount(2, iLoop1, iLoop2)
                    iSiteInlinks(3, iLoop2) = iSiteInlinks(3, iLoop2) + igLinkCount(3, iLoop1, iLoop2)
                    ' outlinks from the source site
                    iSiteOutlinks(0, iLoop1) = iSiteOutlinks(0, iLoop1) + igLinkCount(0, iLoop1, iLoop2)
                    iSiteOutlinks(1, iLoop1) = iSiteOutlinks(1, iLoop1) + igLinkCount(1, iLoop1, iLoop2)
                    iSiteOutlinks(2, iLoop1) = iSiteOutlinks(2, iLoop1) + igLinkCount(2, iLoop1, iLoop2)
                    iSiteOutlinks(3, iLoop1) = iSiteOutlinks(3, iLoop1) + igLinkCount(3, iLoop1, iLoop2)
                End If
            Next iLoop2
        Next iLoop1
        swgPageMatrix.Close()
        swgDirMatrix.Close()
        swgDomainMatrix.Close()
        swgSiteMatrix.Close()

        ofList = New StreamWriter(sSaveDirectory & "ADM count summary.txt", False)
        If sgUniData <> "" Then
            ' Headers and rows each end with a tab, so the columns line up: Name, optional staff
            ' and RAE, four inlink columns, then four outlink columns.
            ofList.WriteLine("Name" & vbTab & "staff" & vbTab & "RAE" & vbTab & "Page inlinks" & vbTab & "Directory inlinks" & vbTab & "Domain inlinks" & vbTab & "Site inlinks" & vbTab & "Page outlinks" & vbTab & "Directory outlinks" & vbTab & "Domain outlinks" & vbTab & "Site outlinks" & vbTab)
        Else
            ofList.WriteLine("Name" & vbTab & "Page inlinks" & vbTab & "Directory inlinks" & vbTab & "Domain inlinks" & vbTab & "Site inlinks" & vbTab & "Page outlinks" & vbTab & "Directory outlinks" & vbTab & "Domain outlinks" & vbTab & "Site outlinks" & vbTab)
        End If
        For iLoop = 1 To igSites
            If sgUniData <> "" Then
                ofList.Write(sgDomainNames(iLoop, 1) & vbTab & Format(fgSiteStaff(iLoop), "#.##") & vbTab & Format(fgSiteRAE(iLoop), "#.#") & vbTab) 'staff & RAE
            Else
                ofList.Write(sgDomainNames(iLoop, 1) & vbTab)
            End If
            For iColumn = 0 To 3
                ofList.Write(Format(iSiteInlinks(iColumn, iLoop), "") & vbTab)
            Next iColumn
            For iColumn = 0 To 3
                ofList.Write(Format(iSiteOutlinks(iColumn, iLoop), "") & vbTab)
            Next iColumn
            ofList.WriteLine()
        Next iLoop
        ofList.Close()

        If sgUniData <> "" Then
            ofList = New StreamWriter(sSaveDirectory & "WIFWUF.txt", False)
            ofList.WriteLine("Name" & vbTab & "f-WIF" & vbTab & "dir-WIF" & vbTab & "dom-WIF" & vbTab & "site-WIF" & vbTab & "f-WUF" & vbTab & "dir-WUF" & vbTab & "dom-WUF" & vbTab & "site-WUF" & vbTab)
            For iLoop = 1 To igSites
                ofList.Write(sgDomainNames(iLoop, 1) & vbTab)
                For iColumn = 0 To 3
                    ' Totals are divided by staff: 120 inlinks with 40 staff give 3. Zero staff
                    ' writes "nostaff" instead of an infinite ratio.
                    If fgSiteStaff(iLoop) <> 0 Then
                        ofList.Write(Format(iSiteInlinks(iColumn, iLoop) / fgSiteStaff(iLoop), "#.####") & vbTab)
                    Else
                        ofList.Write("nostaff" & vbTab)
                    End If
                Next iColumn
                For iColumn = 0 To 3
                    If fgSiteStaff(iLoop) <> 0 Then
                        ofList.Write(Format(iSiteOutlinks(iColumn, iLoop) / fgSiteStaff(iLoop), "#.####") & vbTab)
                    Else
                        ofList.Write("nostaff" & vbTab)
                    End If
                Next iColumn
                ofList.WriteLine()
            Next iLoop
            ofList.Close()
        End If

    End Sub

    ' Main ADM processing function, controlling one processing cycle for one inputfile and
    ' producing all four ADMs
    Private Sub ProcessFileToMakeADMFiles(ByRef sSourceFileName As String, ByRef sSourcePath As String, ByRef sTargetPath As String)

        ' First some preliminaries.... The file name is used to identify the domain name of the current
        ' file, and an estimate is developed of the sophistication of a domain (number of dots present)
        igCurrentSite = i_LookupDomainNameOrSiteNameFromFileName(sSourceFileName)

        ' Create a temporary standardised directory model for this file
        ' Standardise all sites to their canonical roots (e.g. www.slackhattingham.ac.uk)
        ' Create a temporary standardised file structure for this file
        ' Both directory and file structures are both needed for all other models
        LoadStandardisedDirectoryModelAndPrintFileModel(sSourceFileName, sSourcePath, sTargetPath)
        System.Windows.Forms.Application.DoEvents()
        ' Create a directory model
        ' Identify level of each directory, and associate each file with that directory
        PrintPageStructureWithLinkRedundancyChecksAndDuplicateAmalgamation(sSourceFileName, sTargetPath, COUNT_BY_DIRECTORY)

        ' Create a domain model
        ConvertDirectoryOrFileModelToDomainModel()
        PrintPageStructureWithLinkRedundancyChecksAndDuplicateAmalgamation(sSourceFileName, sTargetPath, COUNT_BY_DOMAIN)
        System.Windows.Forms.Application.DoEvents()

        ' Also with current version a domain model which lists all site names as domains
        ' e.g.  www.HuddersfieldU.ac.uk = http://www.HuddersfieldU.ac.uk/index.htm
        ConvertAnyADMToSiteADM()
        PrintPageStructureWithLinkRedundancyChecksAndDuplicateAmalgamation(sSourceFileName, sTargetPath, COUNT_BY_SITE)
        System.Windows.Forms.Application.DoEvents()

    End Sub

    'Reads the original link structure files and writes one file listing, for each site,
    'the known sites that it links to, followed by a line naming the site itself
    Public Sub ConvertSetOfLinkStructureFilesToSiteADMKnownInterSiteLinkStructureFile(ByRef sSourceFileDirectory As String, ByRef sTargetFile As String)
        Dim sAllFiles() As String, sFileName As String, sData As String
        Dim iLoop As Int32, iLoop2 As Int32, iSiteNumber As Int32, iTabPos As Int32
        Dim sr As StreamReader
        Dim OutputFile As StreamWriter
        Dim bKnownDestinationSite() As Boolean

        '1 Index site names, and eliminates duplicate more general names in the list
        ListDuplicateFirstSiteNames()

        ' Get a file listing of input (link structure) files
        sAllFiles = Directory.GetFiles(sSourceFileDirectory, "*.txt")
        OutputFile = New StreamWriter(sTargetFile, False)

        ReDim bKnownDestinationSite(igSites)

        'For each input file (a link structure file for one site)...
        For Each sFileName In sAllFiles

            ' record which site pages are being picked up from
            iSiteNumber = i_LookupDomainNameOrSiteNameFromFileName(EliminateBannedPages.s_GetFileName(sFileName))  '4 Advanced name finder

            ' initialise this current list of successful links.
            For iLoop = 1 To igSites
                bKnownDestinationSite(iLoop) = False
            Next iLoop

            ' 3. Find out which destination sites are represented
            sr = New StreamReader(sFileName)
            sData = sr.ReadLine
            Do Until sData Is Nothing
                ' IndexOf is zero based, so 0 means the line starts with a tab, which marks a
                ' target.
                iTabPos = sData.IndexOf(vbTab)  ' vbTab indicates blank URL which explains destination

                If iTabPos = 0 Then
                    ' find target site number from URL and note it
                    bKnownDestinationSite(i_FindBestMatchingFirstSiteNamePickingLongestWhenDuplicate(sData.Substring(1), iSiteNumber)) = True
                End If
                sData = sr.ReadLine
            Loop
            sr.Close()

            ' Produce output (flattening the data is already done in the saved files)
            For iLoop2 = 1 To igSites
                If bKnownDestinationSite(iLoop2) = True Then
                    OutputFile.WriteLine(vbTab & sgDomainNames(iLoop2, 1))

                End If
            Next iLoop2

            ' Add line to show this siteNumber. This ensures that every site is represented in the output file
            OutputFile.WriteLine(sgDomainNames(iSiteNumber, 1) & vbTab & "1")
        Next sFileName

        OutputFile.Close()
    End Sub
    '********************************************************************************************************
    '*************************** Final Overall House keeping & file operations ******************************
    '********************************************************************************************************

    '    Now set up for the next cycle
    'According to input options this determines what should happen with certain links
    '------------------------------------------------------------------------------------
    'Creates a complete and canonicalised (i.e. all URL are made canonical and pointing to
    't he canonical version of the original website (i.e. www.sheffield.ac.uk)) directory model 
    't hat has retained domains and sites. One line for each file link
    'Firstly, links are standardised to the canonical root site;
    'This is necessary because at this level one file in the source web can have multiple
    'URL addresses e.g. www.sheffield.ac.uk = www.shef.ac.uk 
    'Also, all links are assigned a domain site number (where in the linked web the 
    'link originated). The directory model differed from the file model in that links 
    'are not assigned a page number because in the directory model one or more pages 
    'can be assumed to be represented by a directory. The standardised directory
    'model also has domain and sites retained (not than makes no difference at this
    ' level as subdirectories do not cross domains or sites).
    Private Sub LoadStandardisedDirectoryModelAndPrintFileModel(ByRef sSourceFileName As String, ByRef sSourcePath As String, ByRef sTargetPath As String,
                                                               Optional ByRef sAreaToIgnore As String = "")

        ' Code insures that the size of the model changes by a multiple of iModelSize. This ensures the 
        ' best time performance.
        ' Model stores all targets of URLs
        ' The page URL stores the URL that created the target
        ' The zipped page and target URLs are there to facilitate sorting
        ' At the moment sorting is done as a series of unzipped text items, but the zipped data
        ' is ready to enable fast sorting by simple integer array sorting
        Const iModelSize As Int32 = 100000  ' Code insures that the size of the model changes by a multiple of 500. This ensures the best time performance.
        Dim iTempTargetCount As Int32  ' Number of targets collected for the current page
        Dim sr As StreamReader
        Dim ocTempTarget As StreamWriter
        Dim ocFileOut As StreamWriter
        Dim sData As String
        Dim bValidated As Boolean
        Dim iSiteNumber As Int32
        Dim iModelSectionSize As Int32 = iModelSize
        Dim bIncludeSelfLinks As Boolean  'Used to work out if self links must always be included
        Dim iFirstSlashPos As Int32 ' Used to remove bogus slashes
        Dim iLoop1 As Int32
        Dim iTabPos As Int32
        Dim iZipLen As Int32
        Dim sTargetFile As String
        Dim sInputPart2 As String
        Dim sTempTargetURL(iModelSectionSize) As String
        Dim iTempTargetSite(iModelSectionSize) As Int32
        Dim fTempTargetURLZip(iModelSectionSize) As Single

        ' Redimension model ... need to dimension them from 0 even though they won't start to record 
        ' anything until 1
        InitialiseStringList(sgTargetURL, igTargetURLCount)
        InitialiseStringList(sgPageURL, igPageURLCount)
        ' True only when self links are the sole link type selected.
        If (bgIncludeSiteSelfLinks = True) And (bgIncludeUnknownIntersiteLinks = False) And (bgIncludeKnownIntersiteLinks = False) Then
            bIncludeSelfLinks = True
        Else
            bIncludeSelfLinks = False
        End If

        ' Make and open temporary output file
        ' Make and open final output file
        Try
            ' Open the input file (should exist!)
            sr = New StreamReader(sSourcePath & sSourceFileName)
            sTargetFile = sTargetPath & "external unstandardised file"
            SafeMakeFolder(sTargetFile)
            ocTempTarget = New StreamWriter(sTargetPath & "external unstandardised file\" & sSourceFileName, False)
            sTargetFile = sTargetPath & "file"
            SafeMakeFolder(sTargetFile)
        Catch ex As Exception
            MsgBox("Fatal error - can't make calculations, sorry" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "LoadStandardisedDirectoryModelAndPrintFileModel")
            End
        End Try

        ' Must be set before the read loop, because self links are recognised by comparing against
        ' it.
        igCurrentInputFileSite = i_LookupDomainNameOrSiteNameFromFileName(sSourceFileName)
        ' A value of 0 puts this file's counts in row 0 of igLinkCount, which the matrices and
        ' summaries never print.
        If igCurrentInputFileSite = 0 Then
            MsgBox("Problem, can't idenfity site for: " & sSourceFileName & " will continue anyway.")
        End If

        ocFileOut = New StreamWriter(sTargetPath & "file\" & sSourceFileName, False)


        ' Main BIG loop which reads in all lines
        sData = sr.ReadLine
        Do Until sData Is Nothing
            ' Find a tab
            iTabPos = InStr(sData, vbTab)  ' vbTab indicates blank URL which explains destination
            If iTabPos > 0 Then
                ' Test to see if the initial slash position of the URL is zero
                ' It is only zero at the beginning of a line if this line has a start URL
                If iTabPos = 1 Then
                    ' Actually doesn't do subdomains/ - yet
                    sData = Mid(sData, 2)

                    ' Remove leading http:// etc
                    If Len(sData) >= 10 Then
                        If Mid(sData, 1, 7) = "http://" Then
                            sData = Mid(sData, 8)
                            ' now remove www. from start
                            If Mid(sData, 1, 4) = "www." Then
                                sData = Mid(sData, 4)
                            End If
                        End If
                    End If

                    ' ensure URL is not 0 length!
                    If Len(sData) > 0 Then
                        bValidated = True
                    Else
                        bValidated = False
                    End If

                    ' validate any exclusion area, if there is one
                    ' i.e. the date doesn't start with the exclusion area
                    If sAreaToIgnore <> "" Then
                        ' The area matches anywhere in the domain, not only at its start.
                        If InStr(s_Domain(sData), sAreaToIgnore) > 0 Then
                            bValidated = False
                        End If
                    End If

                    ' identify target site from the site name given in the URL
                    iSiteNumber = i_IdentifyTargetSite(sData, bIncludeSelfLinks)

                    ' Now check on target links
                    If iSiteNumber = 0 Then
                        ' this is an unknown link 
                        ' (BOTH OF THE SETTINGS BELOW)
                        ' Is this an unknown link? and if so do we want to include unknown links in this model?
                        If bgIncludeUnknownIntersiteLinks = False Then
                            bValidated = False
                        End If
                    ElseIf iSiteNumber = igCurrentInputFileSite Then
                        ' This is a self link
                        ' Do we want self links?
                        If bgIncludeSiteSelfLinks = False Then
                            bValidated = False
                        End If
                    Else
                        ' This is a known link 
                        ' Do we want known links?
                        If bgIncludeKnownIntersiteLinks = False Then
                            bValidated = False
                        End If
                    End If

                    ' Read same modules..we want to ignore pages which are common index pages
                    ' The easiest way to identify these is to find out which pages are identified
                    ' as "home" pages
                    If (bValidated = True) And (bgIgnoreSiteHomePages = True) Then
                        ' Establish if any home indexes need to be excluded.
                        ' File should not contain "index." and should not contain "home.htm
                        ' Better approach is to look for a page with just a subdirectory or no subdirectory 
                        iFirstSlashPos = InStr(sData, "/")
                        If iFirstSlashPos = 0 Then
                            ' Anomaly/warning - The line began with a tab !!
                            ' Reject it but ignore it.
                            bValidated = False
                        ElseIf iFirstSlashPos = Len(sData) Then
                            ' Is a link to the root of a server. Very annoying... why do some
                            ' people leave in these links to the root of the current server ??
                            ' Anyway, reject it.. I don't like to see this !!
                            bValidated = False
                        ElseIf InStr(iFirstSlashPos + 1, sData, "/") < 1 Then
                            ' This site is actually a root - ie only one slash!
                            ' This is almost the same as a home page... so see if it is a home page
                            sTargetFile = Mid(sData, iFirstSlashPos + 1)
                            Select Case sTargetFile
                                Case "home.htm"
                                    ' Most common, and home.htm seems to be one of the most common
                                    ' default home pages. So exclude it!
                                    bValidated = False
                                Case Else
                                    ' Is index the first item on the strippedPage ?
                                    If InStr(sTargetFile, "index.") > 0 Then
                                        bValidated = False
                                    End If
                            End Select
                        End If
                    End If

                    If bValidated = True Then
                        ' If we get here then a perfectly reasonable and validated link needs to be saved
                        igLinkCount(0, igCurrentInputFileSite, iSiteNumber) = igLinkCount(0, igCurrentInputFileSite, iSiteNumber) + 1
                        swgKnownExternalLinks.WriteLine(vbTab & sData)
                        swgAllExternalLinks.WriteLine(vbTab & sData)
                        ocTempTarget.WriteLine(vbTab & sData)

                        iTempTargetCount = iTempTargetCount + 1
                        ' The arrays run from 0 to iModelSectionSize, so growing when the count
                        ' reaches the bound keeps the slot written below in range. The size starts
                        ' at 100000 and doubles: 200000, 400000 and so on.
                        If iTempTargetCount = iModelSectionSize Then
                            Try
                                iModelSectionSize = iModelSectionSize * 2
                                ReDim Preserve sTempTargetURL(iModelSectionSize)
                                ReDim Preserve iTempTargetSite(iModelSectionSize)
                                ReDim Preserve fTempTargetURLZip(iModelSectionSize)
                            Catch ex As Exception
                                MsgBox("Too many links per Directory to process (> " & iModelSectionSize / 2 & "). Please avoid directory calculations for this data set in future." & vbCrLf & ex.Message,
                                       MsgBoxStyle.OkOnly, "LoadStandardisedDirectoryModelAndPrintFileModel")
                                End
                            End Try
                        End If

                        ' Lowercased and standardised only after the raw form was written to the
                        ' three link lists and the temp file, so those keep the original spelling.
                        sData = LCase(s_StandardiseSiteLeavePathAlone(sData, iSiteNumber))
                        ocFileOut.WriteLine(vbTab & sData)
                        sTempTargetURL(iTempTargetCount) = s_DirectoryDocument(sData, iSiteNumber)
                        iTempTargetSite(iTempTargetCount) = iSiteNumber

                        ' Directory specific stuff
                        ' This calculates and stores a zipped version of the data 
                        ' - used in sorting and finding duplicates)
                        iZipLen = Len(sTempTargetURL(iTempTargetCount))
                        ' Strings shorter than 3 use their length alone. This also stops the Mid
                        ' start from rounding to 0 for a one character string.
                        If iZipLen < 3 Then
                            fTempTargetURLZip(iTempTargetCount) = iZipLen
                        Else
                            ' Cheap comparison key: the length, plus the code of the character
                            ' near 40% of the string divided by 200, plus the code of the
                            ' character near 80% divided by 40000. For the 10 character URL
                            ' "abcdefghij", positions 4 and 8 give 10 + 100/200 + 104/40000 =
                            ' 10.5026. Equal strings always give equal keys, so a key mismatch
                            ' skips the string compare. Equal keys still need the full compare.
                            fTempTargetURLZip(iTempTargetCount) = iZipLen _
                                                                  + Asc(Mid(sTempTargetURL(iTempTargetCount), iZipLen * 0.4)) / 200 _
                                                                  + Asc(Mid(sTempTargetURL(iTempTargetCount), iZipLen * 0.8)) / 40000

                        End If

                        ' Now for CLEVER because links are flattened we can exploit the sequential fact
                        For iLoop1 = 1 To iTempTargetCount - 1
                            If (fTempTargetURLZip(iLoop1) = fTempTargetURLZip(iTempTargetCount)) AndAlso (sTempTargetURL(iLoop1) = sTempTargetURL(iTempTargetCount)) Then
                                ' Output file and page file and target file must be behind by one extra line
                                ' ocTempTarget not used here because the directory is the important thing
                                'Then reduce the counter and get out of this loop
                                iTempTargetCount = iTempTargetCount - 1
                                Exit For
                            End If
                        Next iLoop1
                    Else
                        If (bgIncludeKnownIntersiteLinks = True) AndAlso (iSiteNumber = 0) Then
                            ' Add to the link list of unknown URLs 
                            swgUnknownExternalLinks.WriteLine(vbTab & sData)
                            swgAllExternalLinks.WriteLine(vbTab & sData)
                        End If
                        ' Others are ignored
                    End If
                Else
                    ' Find page name and print it
                    If iTempTargetCount > 0 Then
                        ocTempTarget.WriteLine(sData)
                        igPageURLCount = igPageURLCount + 1

                        ' igMaxPageURLs is module wide and is never reduced, so a larger bound
                        ' carries over to later files and later runs.
                        If igPageURLCount = igMaxPageURLs Then
                            Try
                                igMaxPageURLs = igMaxPageURLs * 2
                                ReDim Preserve sgPageURL(igMaxPageURLs)
                                ReDim Preserve fgPageURLZip(igMaxPageURLs)
                                ReDim Preserve igIgnoreURL(igMaxPageURLs)
                            Catch ex As Exception
                                MsgBox("Too many pages to process (> " & igMaxPageURLs / 2 & "). Please avoid directory calculations for this data set in future." & vbCrLf & ex.Message,
                                       MsgBoxStyle.OkOnly, "LoadStandardisedDirectoryModelAndPrintFileModel")
                                End
                            End Try
                        End If

                        ' Read in all directory links

                        For iLoop1 = 1 To iTempTargetCount
                            igTargetURLCount = igTargetURLCount + 1
                            If igTargetURLCount = igMaxTargetURLs Then
                                Try
                                    igMaxTargetURLs = igMaxTargetURLs * 2
                                    ReDim Preserve sgTargetURL(igMaxTargetURLs)
                                    ReDim Preserve fgTargetURLZip(igMaxTargetURLs)
                                    ReDim Preserve igTargetURLSite(igMaxTargetURLs)
                                    ReDim Preserve igTargetURLPageNumber(igMaxTargetURLs)
                                Catch ex As Exception
                                    MsgBox("Too many links in total to process (> " & igMaxTargetURLs / 2 & "). Please avoid directory calculations for this data set in future." & vbCrLf & ex.Message,
                                           MsgBoxStyle.OkOnly, "LoadStandardisedDirectoryModelAndPrintFileModel")
                                    End
                                End Try
                            End If
                            sgTargetURL(igTargetURLCount) = sTempTargetURL(iLoop1)
                            fgTargetURLZip(igTargetURLCount) = fTempTargetURLZip(iLoop1)
                            igTargetURLSite(igTargetURLCount) = iTempTargetSite(iLoop1)
                            igTargetURLPageNumber(igTargetURLCount) = igPageURLCount
                        Next iLoop1
                        iTempTargetCount = 0


                        ' Show it in this format.... with actual byte values  [1] = 34 char   [n] = 3 bytes
                        ' link  &  number
                        sInputPart2 = Mid(sData, iTabPos) ' don't send target on to file
                        sData = Mid(sData, 1, iTabPos - 1)

                        'Actually doesn't do subdomains/ - yet
                        sData = LCase(s_StandardiseSiteLeavePathAlone(sData, igCurrentInputFileSite))
                        ocFileOut.WriteLine(sData & sInputPart2)

                        sgPageURL(igPageURLCount) = s_DirectoryDocument(sData, igCurrentInputFileSite)

                        ' Directory specific stuff
                        ' This calculates and stores a zipped version of the data 
                        ' - used in sorting and finding duplicates)
                        iZipLen = Len(sgPageURL(igPageURLCount))
                        If iZipLen < 3 Then
                            fgPageURLZip(igPageURLCount) = iZipLen
                        Else
                            fgPageURLZip(igPageURLCount) = iZipLen _
                                            + Asc(Mid(sgPageURL(igPageURLCount), iZipLen * 0.4)) / 200 _
                                            + Asc(Mid(sgPageURL(igPageURLCount), iZipLen * 0.8)) / 40000
                        End If
                    End If
                End If
            End If

            ' Move onto the next line of data
            sData = sr.ReadLine
        Loop
        sr.Close()

        ' Close the target file and the temp file 
        ocTempTarget.Close()
        ocFileOut.Close()
    End Sub
    ''' <summary>
    ''' Blanks entries 0 to iLastEntry and sets the count to 0. Only the string array is cleared;
    ''' the parallel key, site and page number arrays are overwritten as the count grows again.
    ''' </summary>
    Private Sub InitialiseStringList(ByRef sArray() As String, ByRef iLastEntry As Int32)

        ' A count beyond the upper bound is clamped so the loop stays in range.
        If iLastEntry > UBound(sArray) Then
            MsgBox("Error! trying to initialise string too long", MsgBoxStyle.OkOnly, "InitialiseStringList")
            iLastEntry = UBound(sArray)
        End If

        Dim iLoop As Int32
        For iLoop = 0 To iLastEntry
            sArray(iLoop) = ""
        Next iLoop
        iLastEntry = 0


    End Sub

    ' Takes the standardised directory model and converts into a standardised domain model
    ' suppresses site level information therefore standardising name to a
    ' "slimmed down" version of the original input data as a canonicalised (i.e. unambiguous, www.sheffielduniversity.ac.uk)
    'standardised domain model (file or directory based)
    Private Sub ConvertDirectoryOrFileModelToDomainModel()

        Dim iSlashPos As Int32
        Dim iPosOfFirstDotAfterDomain As Int32
        ' Model stores all targets of URLs
        ' The page URL stores the URL that created the target
        ' The zipped page and target URLs are there to facilitate sorting
        ' At the moment sorting is done as a series of unzipped text items, but the zipped data
        Dim iZipLen As Int32
        ' is ready to enable fast sorting by simple integer array sorting
        Dim bSuppressingFile As Boolean
        Dim iLoop As Int32
        'iTargetModelSize is the number of lines in the model
        Dim iTargetModelSize As Int32

        ' Iteratively say "for each target, if the site root is present, then strip the path
        ' from the domain root, and output a standard file"  

        'Remove subdirectories from all targets
        iTargetModelSize = igTargetURLCount
        For iLoop = 1 To iTargetModelSize

            ' Develop a pattern that expresses how much the domain is like slash-bearing
            If igTargetURLSite(iLoop) > 0 Then
                If bgDomainContainsSlash(igTargetURLSite(iLoop)) = True Then
                    'Domain name contains a slash char
                    'Exclude the first part of the domain name from analysis
                    iPosOfFirstDotAfterDomain = InStr(sgTargetURL(iLoop), sgDomainNames(igTargetURLSite(iLoop), 1))
                    If iPosOfFirstDotAfterDomain = 0 Then
                        MsgBox("Error! Site " & sgDomainNames(igTargetURLSite(iLoop), 1) & " not found in URL: " & sgTargetURL(iLoop) & " (ConvertDirectoryOrFileModelToDomainModel)")
                    End If
                    iPosOfFirstDotAfterDomain = iPosOfFirstDotAfterDomain + Len(sgDomainNames(igTargetURLSite(iLoop), 1))
                    ' Find the slash AFTER the domain name (previous processing will ensure that domain name ends with a slash!
                    iSlashPos = InStr(iPosOfFirstDotAfterDomain, sgTargetURL(iLoop), "/")
                    ' With no further slash, the cut falls just after the domain name, which
                    ' leaves the name itself.
                    If iSlashPos = 0 Then
                        ' No slash after the site name, so limit position of first dot
                        iSlashPos = iPosOfFirstDotAfterDomain
                    End If
                Else
                    'Domain does not contain a slash char
                    iSlashPos = InStr(sgTargetURL(iLoop), "/")
                End If
            Else
                iSlashPos = InStr(sgTargetURL(iLoop), "/")
            End If

            If iSlashPos > 0 Then
                'Get rid of the subdirectory
                sgTargetURL(iLoop) = Mid(sgTargetURL(iLoop), 1, iSlashPos - 1)
                iZipLen = Len(sgTargetURL(iLoop))
                If iZipLen > 0 Then
                    ' Removes a final dot left before the slash, so "abc.ac.uk./x" and
                    ' "abc.ac.uk/x" give the same domain.
                    If Mid(sgTargetURL(iLoop), Len(sgTargetURL(iLoop))) = "." Then
                        ' Get rid of the leading dot if one is present
                        sgTargetURL(iLoop) = Mid(sgTargetURL(iLoop), 1, Len(sgTargetURL(iLoop)) - 1)
                        iZipLen = iZipLen - 1
                        ' V1.38 change
                    End If
                End If
                If iZipLen < 3 Then
                    fgTargetURLZip(iLoop) = iZipLen
                Else
                    fgTargetURLZip(iLoop) = iZipLen _
                                                 + Asc(Mid(sgTargetURL(iLoop), iZipLen * 0.4)) / 200 _
                                                 + Asc(Mid(sgTargetURL(iLoop), iZipLen * 0.8)) / 40000
                End If
            Else
                ' There is no domain on targets without a slash, so nothing more is added 
                ' to the page count
                If Len(sgTargetURL(iLoop)) > 0 Then
                    If Mid(sgTargetURL(iLoop), Len(sgTargetURL(iLoop))) = "." Then
                        ' Get rid of the leading dot if one is present
                        sgTargetURL(iLoop) = Mid(sgTargetURL(iLoop), 1, Len(sgTargetURL(iLoop)) - 1)
                        iZipLen = Len(sgTargetURL(iLoop))
                        ' V1.38 change
                        If iZipLen < 3 Then
                            fgTargetURLZip(iLoop) = iZipLen
                        Else
                            fgTargetURLZip(iLoop) = iZipLen _
                                         + Asc(Mid(sgTargetURL(iLoop), iZipLen * 0.4)) / 200 _
                                         + Asc(Mid(sgTargetURL(iLoop), iZipLen * 0.8)) / 40000
                        End If
                        ' End v1.38 change
                    End If
                End If
            End If

        Next iLoop

        For iLoop = 1 To igPageURLCount


            bSuppressingFile = False

            ' Develop a pattern that expresses how much the domain is like slash-bearing
            If bgDomainContainsSlash(igCurrentInputFileSite) = True Then
                'Domain name contains a slash char
                'Exclude the first part of the domain name from analysis
                iPosOfFirstDotAfterDomain = InStr(sgPageURL(iLoop), sgDomainNames(igCurrentInputFileSite, 1))
                If iPosOfFirstDotAfterDomain = 0 Then
                    MsgBox("Error! Site " & sgDomainNames(igCurrentInputFileSite, 1) & " not found in URL: " & sgPageURL(iLoop), MsgBoxStyle.OkOnly, "ConvertDirectoryOrFileModelToDomainModel")
                    ' A page URL that lacks its site's domain name is left unchanged rather than
                    ' cut at an unrelated position.
                    bSuppressingFile = True
                End If
                iPosOfFirstDotAfterDomain = iPosOfFirstDotAfterDomain + Len(sgDomainNames(igCurrentInputFileSite, 1))
                ' Find the slash AFTER the domain name (previous processing will ensure that domain name ends with a slash!
                iSlashPos = InStr(iPosOfFirstDotAfterDomain, sgPageURL(iLoop), "/")
                If iSlashPos = 0 Then
                    ' No slash after the site name, so limit position of first dot
                    iSlashPos = iPosOfFirstDotAfterDomain
                End If
            Else
                'Domain does not contain a slash char
                iSlashPos = InStr(sgPageURL(iLoop), "/")
            End If

            If bSuppressingFile = False Then
                ' Only treat the pages as output files if the domain is present and correct !
                If iSlashPos > 0 Then
                    ' Subdirectory present 
                    'Get rid of the subdirectory
                    sgPageURL(iLoop) = Mid(sgPageURL(iLoop), 1, iSlashPos - 1)
                    iZipLen = Len(sgPageURL(iLoop))
                    If iZipLen > 0 Then
                        If Mid(sgPageURL(iLoop), Len(sgPageURL(iLoop))) = "." Then
                            ' Get rid of the leading dot if one is present
                            sgPageURL(iLoop) = Mid(sgPageURL(iLoop), 1, Len(sgPageURL(iLoop)) - 1)
                            iZipLen = iZipLen - 1
                        End If
                    End If
                    If iZipLen < 3 Then
                        fgPageURLZip(iLoop) = iZipLen
                    Else

                        fgPageURLZip(iLoop) = iZipLen _
                             + Asc(Mid(sgPageURL(iLoop), iZipLen * 0.4)) / 200 _
                             + Asc(Mid(sgPageURL(iLoop), iZipLen * 0.8)) / 40000
                    End If
                Else
                    ' No subdirectory present
                    ' There is no domain on targets without a slash, so nothing more is added 
                    If Len(sgPageURL(iLoop)) > 0 Then
                        If Mid(sgPageURL(iLoop), Len(sgPageURL(iLoop))) = "." Then
                            ' Get rid of the leading dot if one is present
                            sgPageURL(iLoop) = Mid(sgPageURL(iLoop), 1, Len(sgPageURL(iLoop)) - 1)
                            iZipLen = Len(sgPageURL(iLoop))
                            If iZipLen < 3 Then
                                fgPageURLZip(iLoop) = iZipLen
                            Else
                                fgPageURLZip(iLoop) = iZipLen _
                                     + Asc(Mid(sgPageURL(iLoop), iZipLen * 0.4)) / 200 _
                                     + Asc(Mid(sgPageURL(iLoop), iZipLen * 0.8)) / 40000
                            End If
                        End If
                    End If
                End If
            End If
        Next iLoop

    End Sub
    ' Converts any ADM to a Site ADM, by finding every ADMs canonical root site
    ' and leaving all paths as is
    Private Sub ConvertAnyADMToSiteADM()
        Dim iLoop As Int32
        Dim iZipLen As Int32
        Dim iTargetModelSize As Int32

        'Remove subdirectories from all targets
        iTargetModelSize = igTargetURLCount
        ' Keys are recomputed for every entry because the duplicate checks compare keys before
        ' strings. A stale key would let a repeated URL through.
        For iLoop = 1 To iTargetModelSize
            sgTargetURL(iLoop) = s_CanonicalRootSite(sgTargetURL(iLoop), igTargetURLSite(iLoop))

            iZipLen = Len(sgTargetURL(iLoop))
            If iZipLen < 3 Then
                fgTargetURLZip(iLoop) = iZipLen
            Else
                fgTargetURLZip(iLoop) = iZipLen _
                + Asc(Mid(sgTargetURL(iLoop), iZipLen * 0.4)) / 200 _
                + Asc(Mid(sgTargetURL(iLoop), iZipLen * 0.8)) / 40000
            End If
        Next iLoop

        'And do the same for file model
        For iLoop = 1 To igPageURLCount
            ' All pages belong to the current input file, so they all use its site number.
            sgPageURL(iLoop) = s_CanonicalRootSite(sgPageURL(iLoop), igCurrentInputFileSite)


            iZipLen = Len(sgPageURL(iLoop))
            If iZipLen < 3 Then
                fgPageURLZip(iLoop) = iZipLen
            Else
                fgPageURLZip(iLoop) = iZipLen _
                     + Asc(Mid(sgPageURL(iLoop), iZipLen * 0.4)) / 200 _
                     + Asc(Mid(sgPageURL(iLoop), iZipLen * 0.8)) / 40000
            End If
        Next iLoop

    End Sub


    ''' <summary>
    ''' Writes one model file for the current input file. For each kept page it writes that page's
    ''' distinct targets with a leading tab, then the line "page&lt;tab&gt;1", and adds one to
    ''' igLinkCount for each distinct target. iRecordType must be COUNT_BY_DIRECTORY,
    ''' COUNT_BY_DOMAIN or COUNT_BY_SITE; COUNT_BY_FILE opens no output file.
    ''' </summary>
    Private Sub PrintPageStructureWithLinkRedundancyChecksAndDuplicateAmalgamation(ByRef sSourceFileName As String, ByRef sTargetPath As String, ByRef iRecordType As Int32)

        ' Code insures that the size of the model changes by a multiple of iModelSize. This ensures the 
        ' best time performance.
        ' Model stores all targets of URLs
        ' The page URL stores the URL that created the target
        ' The zipped page and target URLs are there to facilitate sorting
        ' At the moment sorting is done as a series of unzipped text items, but the zipped data
        ' is ready to enable fast sorting by simple integer array sorting
        Const iModelSize As Int32 = 100000  ' Code insures that the size of the model changes by a multiple of 500. This ensures the best time performance.
        Dim ocFileOut As StreamWriter
        Dim iModelSectionSize As Int32 = iModelSize
        Dim iLoop1 As Int32
        Dim iLoop2 As Int32
        Dim iLoop3 As Int32
        Dim sTargetFile As String
        Dim iFirst As Int32
        Dim bBanned As Boolean
        Dim sTempTargetURL(iModelSectionSize) As String
        Dim fTempTargetURLZip(iModelSectionSize) As Single

        ' Make and open final output file
        Try
            Select Case iRecordType
                Case COUNT_BY_DIRECTORY
                    sTargetFile = sTargetPath & "dir"
                    SafeMakeFolder(sTargetFile)
                    ocFileOut = New StreamWriter(sTargetPath & "dir\" & sSourceFileName, False)
                Case COUNT_BY_DOMAIN
                    sTargetFile = sTargetPath & "dom"
                    SafeMakeFolder(sTargetFile)
                    ocFileOut = New StreamWriter(sTargetPath & "dom\" & sSourceFileName, False)
                Case COUNT_BY_SITE
                    sTargetFile = sTargetPath & "site"
                    SafeMakeFolder(sTargetFile)
                    ocFileOut = New StreamWriter(sTargetPath & "site\" & sSourceFileName, False)
            End Select

        Catch ex As Exception
            MsgBox("Fatal error - can't make calculations, sorry" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "PrintPageStructureWithLinkRedundancyChecksAndDuplicateAmalgamation")
            End
        End Try

        ' 1 For each URL examine against all prior values (if any)
        For iLoop1 = 1 To igPageURLCount
            ' assume initially that this is new and not banned
            bBanned = False

            For iLoop2 = 1 To iLoop1 - 1  ' examine all previous links
                If fgPageURLZip(iLoop1) = fgPageURLZip(iLoop2) Then
                    ' if both length AND url string are equal then say so, and drop out of the checking loop
                    If (sgPageURL(iLoop1) = sgPageURL(iLoop2)) Then
                        ' essentially redundant
                        bBanned = True
                        Exit For 'drop out of the loop
                    End If
                End If
            Next iLoop2
            If bBanned = True Then
                igIgnoreURL(iLoop1) = 1
                For iLoop3 = 1 To igTargetURLCount
                    'Reindexes all pages with target URLs banned on iLoop
                    'Note this won't be possible if the iLoop2 was also pre-banned!!
                    If igTargetURLPageNumber(iLoop3) = iLoop1 Then
                        ' iLoop2 still holds the earlier matching page, because the search was
                        ' left by Exit For. The search starts at page 1, so this is the first page
                        ' with that URL, and that page is never banned itself. Targets therefore
                        ' always move to a kept page.
                        igTargetURLPageNumber(iLoop3) = iLoop2
                    End If
                Next iLoop3
            Else
                igIgnoreURL(iLoop1) = 0
            End If
        Next iLoop1

        ' Now take each page, and for each target URL, store them .. if they are not redundant
        'ie. if the same target is not already present, then make one

        '2 For each URL examine against all prior values (if any)
        For iLoop1 = 1 To igPageURLCount
            ' Has this page been banned
            If igIgnoreURL(iLoop1) <> 1 Then
                ' identify the number of targets from this page
                iFirst = 0

                ' for each target check for redundancy against previous targets
                ' Use zipped values to speed up comparisons
                For iLoop2 = 1 To igTargetURLCount  ' Iterate through all prior items..
                    If igTargetURLPageNumber(iLoop2) = iLoop1 Then
                        ' Has this one has been banned in a previous iLoop?
                        ' So... iFirst starts off as 0, so the first item always gets in but iFirst then
                        ' gets set to 1 so that next time around no other undistinguished (zip value = 0)
                        ' item will ever get in.
                        ' This ensures that only one example from a 1..2 letter combination gets in, because it always reports
                        ' the iFirst test
                        bBanned = False
                        ' iFirst counts the distinct targets kept so far for this page, and only
                        ' those are compared.
                        For iLoop3 = 1 To iFirst

                            If fgTargetURLZip(iLoop2) = fTempTargetURLZip(iLoop3) Then
                                'Higher probability and more sorably true (as checking length may make sort more efficient)
                                'Check for equality of zipped values first
                                If (sgTargetURL(iLoop2) = sTempTargetURL(iLoop3)) Then
                                    ' Both !bBanned and zipped values are identical. So give up testing
                                    bBanned = True
                                    ' Stashes the site number in a currently spare part of the 
                                    ' screening array. It WON'T be re-used until 
                                    igTargetURLPageNumber(iLoop2) = 0
                                    Exit For ' Drop out of the loop to save time
                                End If
                            End If
                        Next iLoop3
                        If bBanned = False Then
                            'This is a new file and site not met for this page before
                            iFirst = iFirst + 1

                            ' Same growth rule as loading: double when the count reaches the
                            ' bound.
                            If iFirst = iModelSectionSize Then
                                iModelSectionSize = iModelSectionSize * 2
                                ReDim Preserve sTempTargetURL(iModelSectionSize)
                                ReDim Preserve fTempTargetURLZip(iModelSectionSize)
                            End If
                            sTempTargetURL(iFirst) = sgTargetURL(iLoop2)
                            fTempTargetURLZip(iFirst) = fgTargetURLZip(iLoop2)

                            ' A target of an unidentified site is counted in column 0, which the
                            ' matrices never print.
                            igLinkCount(iRecordType, igCurrentInputFileSite, igTargetURLSite(iLoop2)) = 1 + igLinkCount(iRecordType, igCurrentInputFileSite, igTargetURLSite(iLoop2))

                            ocFileOut.WriteLine(vbTab & sgTargetURL(iLoop2))
                        End If
                    End If
                Next iLoop2

                ' Written after its targets, matching the layout read during loading. It is
                ' written even when every target was a repeat.
                ocFileOut.WriteLine(sgPageURL(iLoop1) & vbTab & "1")

            End If
        Next iLoop1
        ' Close all files
        ocFileOut.Close()
    End Sub


    '********************************************************************************************************
    '*************************************** Data structure operations **************************************
    '********************************************************************************************************

    ' load or unload or expand data structures
    Private Sub LoadOrDestroyModuleArrays(ByRef bLoadArrays As Boolean)

        If bLoadArrays = True Then
            ReDim igLinkCount(3, 1000, 1000)
            'Based on igMaxTargets, this stores the total number of targets
            ReDim sgPageURL(igMaxPageURLs)
            ReDim fgPageURLZip(igMaxPageURLs)
            ReDim igIgnoreURL(igMaxPageURLs)

            ReDim sgTargetURL(igMaxTargetURLs)
            ReDim fgTargetURLZip(igMaxTargetURLs)
            ReDim igTargetURLSite(igMaxTargetURLs)
            ReDim igTargetURLPageNumber(igMaxTargetURLs)
        Else

            sgPageURL = Nothing
            fgPageURLZip = Nothing
            igIgnoreURL = Nothing

            sgTargetURL = Nothing
            fgTargetURLZip = Nothing
            igTargetURLSite = Nothing
            igTargetURLPageNumber = Nothing
        End If
    End Sub


    '********************************************************************************************************
    ' Utility files, printing and data structure operations 
    ' *******************************************************************************************************

    ' reads existing file flattened link file and then produces a summary list
    ' of page counts, and inlink and outlink counts for each site in the collection.
    Public Sub ReportPageCountsAndOutlinkCountsForEachSite(ByRef sLinkFilesFullPath As String, ByRef sTargetFileNameAndPath As String)
        Dim ofMyFile As StreamWriter
        Dim sData As String
        Dim sFileNameOnly As String
        Dim iPageCount As Int32
        Dim iOutlinkCount As Int32

        Dim sr As StreamReader
        Dim sSiteName As String
        Dim sFileNames() As String  ' Array of filenames to be processed
        Dim sFileName As String

        ofMyFile = New StreamWriter(sTargetFileNameAndPath, False)
        ' Write headings
        ofMyFile.WriteLine("Site" & vbTab & "Pages" & vbTab & "Outlinks")


        ' Get a file listing of input (link structure) files
        sFileNames = Directory.GetFiles(sLinkFilesFullPath, "*.txt")

        ' process each input file
        For Each sFileName In sFileNames
            ' Work out a filename (strip off path) for output files
            sFileNameOnly = (Mid(sFileName, InStrRev(Replace(sFileName, "/", "\"), "\") + 1))
            sSiteName = s_LookupDomainNameOrSiteNameFromFileName(sFileNameOnly)
            ' The fallback name comes from the file name: the text before "-link", else the text
            ' before the last "-", else the whole name with its extension. Example:
            ' "abc.ac.uk-links.txt" gives "abc.ac.uk".
            If sSiteName = "" Then
                If InStr(sFileNameOnly, "-link") > 0 Then
                    sSiteName = Left(sFileNameOnly, InStr(sFileNameOnly, "-link") - 1)
                ElseIf InStr(sFileNameOnly, "-") > 0 Then
                    sSiteName = Left(sFileNameOnly, InStrRev(sFileNameOnly, "-") - 1)
                Else
                    sSiteName = sFileNameOnly
                End If
            End If

            iOutlinkCount = 0
            iPageCount = 0
            sr = New StreamReader(sLinkFilesFullPath & "\" & sFileNameOnly)
            sData = sr.ReadLine
            Do Until sData Is Nothing
                ' Non-empty lines starting with a tab are outlinks; other non-empty lines are
                ' pages.
                If sData <> "" Then
                    If Left(sData, 1) = vbTab Then
                        iOutlinkCount = iOutlinkCount + 1
                    Else
                        iPageCount = iPageCount + 1
                    End If
                End If
                sData = sr.ReadLine
            Loop
            sr.Close()
            ofMyFile.WriteLine(sSiteName & vbTab & Format(iPageCount, "") & vbTab & Format(iOutlinkCount, ""))

        Next sFileName

        ofMyFile.Close()

    End Sub

    ''' <summary>
    ''' iType picks the layout. COUNT_BY_DIRECTORY is for link structure files, where tab-led
    ''' targets are followed by their page line. COUNT_BY_DOMAIN is for count and URL pairs. Any
    ''' other value gives a page with only the heading and info. If a file cannot be opened, the
    ''' routine returns after a message.
    ''' </summary>
    Public Sub ConvertTextFileToHTML(ByRef sSourceTextFile As String, ByRef sFileToLoad As String, ByRef sHeading As String, ByVal iType As Int32,
                                      Optional ByRef sInfo As String = "")
        ' Reads in a text file and produces a nice looking HTML file
        ' Expects directory list with leading tabs
        ' Either a list of targets from a page, which should be listed as a "ul" list
        ' Or a list of pages with a list of "n th targets from page-x", which should be organised as a table
        Dim sr As StreamReader
        Dim ow As StreamWriter

        Try
            sr = New StreamReader(sSourceTextFile)
            ow = New StreamWriter(sFileToLoad)
        Catch ex As Exception
            MsgBox("can't open " & sSourceTextFile & " or " & sFileToLoad & vbCrLf & ex.Message)
            Exit Sub
        End Try

        'Write preamble text for HTML file
        ow.WriteLine("<html><head><title>Report on file " & sFileToLoad & "</title></head><body>")
        ow.WriteLine("<h1>" & sHeading & "</h1>")
        If sInfo <> "" Then
            ow.WriteLine("<pre>" & vbCrLf & sInfo & vbCrLf & "</pre>")
        End If

        Select Case iType
            Case COUNT_BY_DIRECTORY
                PrintLinkStructureFileToHTML(sr, ow)
            Case COUNT_BY_DOMAIN
                PrintLinkAndCountFileToHTML(sr, ow)
            Case Else
                ' never happens
        End Select

        sr.Close()
        ow.WriteLine("</body></html>")
        ow.Close()
    End Sub

    Private Sub PrintLinkAndCountFileToHTML(ByRef srTextFile As StreamReader, ByRef swHTMLFile As StreamWriter)
        Dim sData As String
        Dim iLinkCount As Int32
        Dim iTableCount As Int32
        Dim bInTable As Boolean
        Dim sArray() As String
        Dim sURL As String

        bInTable = False

        sData = srTextFile.ReadLine
        Do Until sData Is Nothing
            sArray = Split(sData, vbTab)
            ' Only lines with exactly two fields are used. Blank lines and lines with extra tabs
            ' are skipped.
            If UBound(sArray) = 1 Then
                ' Val gives 0 for a first field that does not start with a number, so such a line
                ' starts a new table for that page. A count of 0 also reads as a heading.
                If Val(sArray(0)) = 0 Then
                    ' new head page
                    If bInTable = True Then
                        ' close off previous table and link count
                        swHTMLFile.WriteLine("</table>")
                        ' The "No data found" note is checked only when a table is closed by the
                        ' next heading.
                        If iLinkCount = 0 Then
                            swHTMLFile.WriteLine("<p>No data found!</p>")
                        End If
                    End If
                    iTableCount = iTableCount + 1
                    swHTMLFile.WriteLine("<h2>" & "Table" & Str(iTableCount) & " Links from " & WebUtility.HtmlEncode(sArray(0)) & "</h2>")
                    swHTMLFile.WriteLine("<table border=1>")
                    swHTMLFile.WriteLine("<tr><th>Links</th><th>URL</th></tr>")
                    iLinkCount = 0
                    bInTable = True
                Else
                    ' write out a row in the table of links
                    iLinkCount = iLinkCount + 1
                    sURL = WebUtility.HtmlEncode(zPARSEURL.s_GetFullURL(sArray(1)))
                    swHTMLFile.WriteLine("<tr><td>" & WebUtility.HtmlEncode(sArray(0)) & "</td>" & "<td><a href=" & Chr(34) & sURL & Chr(34) & ">" & sURL & "</a></td></tr>")
                End If
            Else
                ' ignore this text: it's bogus, blank lines
            End If
            sData = srTextFile.ReadLine
        Loop

        If bInTable = True Then
            swHTMLFile.WriteLine("</table>")
        End If

    End Sub

    Private Sub PrintLinkStructureFileToHTML(ByRef srLinkStructureFile As StreamReader, ByRef swHTMLFile As StreamWriter)
        Dim sData As String
        Dim iLinkCount As Int32
        Dim sURL As String
        Dim bInTable As Boolean
        Dim sArray() As String

        ' Never cleared, so the list opened before the loop is always closed at the end.
        bInTable = True

        sData = srLinkStructureFile.ReadLine
        swHTMLFile.WriteLine("<ul>")

        Do Until sData Is Nothing
            sArray = Split(sData, vbTab)
            If UBound(sArray) = 1 Then
                ' An empty first field means the line began with a tab, so it is a target. Any
                ' other two-field line is the page those preceding targets belong to, so its
                ' heading comes after its list.
                If sArray(0) = "" Then
                    ' is a line containing a URL
                    sURL = WebUtility.HtmlEncode(zPARSEURL.s_GetFullURL(sArray(1)))
                    swHTMLFile.WriteLine("<li>==> <a href=" & Chr(34) & sURL _
                            & Chr(34) & ">" & sURL & "</a></li>")
                    iLinkCount = iLinkCount + 1
                Else
                    ' start a new area if a target URL
                    swHTMLFile.WriteLine("</ul>")
                    If iLinkCount > 0 Then
                        swHTMLFile.WriteLine("<h2>The above" & Str(iLinkCount) & " links are from: " & WebUtility.HtmlEncode(sArray(0)) & "</h2>")
                    Else
                        swHTMLFile.WriteLine("<h2>No links were found in: " & WebUtility.HtmlEncode(sArray(0)) & "</h2>")
                    End If
                    swHTMLFile.WriteLine("<ul>")
                    iLinkCount = 0
                End If
            Else
                ' ignore this text: it's bogus, blank lines
            End If
            sData = srLinkStructureFile.ReadLine
        Loop

        If bInTable = True Then
            swHTMLFile.WriteLine("</ul>")
        End If
    End Sub


    '==============================================================================================
    ' Experimental code to enable all of the links in files to be listed together in a summary
    ' This is a list of file links in a pretty finished state, but not finshed.
    ' In flattened lists of links contained in a directory link structure file 
    '==============================================================================================
    Public Sub ListAllLinksInFiles(ByRef sSourceFolder As String, ByRef sTargetFilename As String)
        ' Lists in text format all links in all files in one textfile
        ' Basically removes page structure and just lists all of one type 
        ' e.g. file or directory based model
        Dim sr As StreamReader
        Dim swMyFile As StreamWriter

        Dim sAllFiles() As String, sFileName As String, sData As String
        Dim sFileNameOnly As String, sBasename As String

        swMyFile = New StreamWriter(sTargetFilename, False)

        ' Get a file listing of input (link structure) files
        sAllFiles = Directory.GetFiles(sSourceFolder, "*.txt")

        ' process each input file
        For Each sFileName In sAllFiles
            ' Work out a filename (strip off path) for output files
            sFileNameOnly = (Mid(sFileName, InStrRev(Replace(sFileName, "/", "\"), "\") + 1))
            If InStr(sFileNameOnly, "-link") > 0 Then
                sBasename = Left(sFileNameOnly, InStr(sFileNameOnly, "-link") - 1)
            ElseIf InStr(sFileNameOnly, "-") > 0 Then
                sBasename = Left(sFileNameOnly, InStrRev(sFileNameOnly, "-") - 1)
            Else
                sBasename = sFileNameOnly
            End If


            sr = New StreamReader(sSourceFolder & "\" & sFileNameOnly)
            sData = sr.ReadLine
            Do Until sData Is Nothing
                If sData <> "" Then
                    ' Target lines keep their leading tab, so each file's block ends with its site
                    ' line, the same layout as the link structure files.
                    If Left(sData, 1) = vbTab Then
                        swMyFile.WriteLine(sData)
                    End If
                End If
                sData = sr.ReadLine
            Loop
            sr.Close()
            ' Denote which site these all came from by adding a siteline to the link
            swMyFile.WriteLine(sBasename & vbTab & "1")
        Next sFileName

        swMyFile.Close()
    End Sub

End Module
