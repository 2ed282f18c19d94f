Imports System.IO.File
Imports System.IO.Directory

Module EliminateBannedPages
    'banned pages cleaning
    Private Const MAX_ACTIONS As Int16 = 18
    Private Const MAX_SITES As Int16 = 600

    Private Const mtNoAction As Int16 = 0
    Private Const mtBanned As Int16 = 1
    Private Const mtMaxOneLink As Int16 = 2

    ''' <summary>
    ''' Indexed by the numeric action code from a banned list line. A value of mtBanned or
    ''' mtMaxOneLink decides which list the URL joins, and mtNoAction drops it. Codes above 18 or
    ''' below 0 raise an index error.
    ''' </summary>
    Private igNumberAction(MAX_ACTIONS) As Integer
    Private bgExcludeQueryURLSourcePages As Boolean


    Private Const MAX_BANNED As Int16 = 2000
    Private sgBanned(MAX_BANNED) As String
    Private igBannedURLCount As Integer
    Private igBannedIsPatternMatch(MAX_BANNED) As Integer
    Private igBannedLen(MAX_BANNED) As Integer

    Private igBannedSiteCount As Integer 'index of banned sites (y is posstart&end in banned list)
    Private igBannedSiteIsDomainName(MAX_SITES) As Integer 'true if this project bans an entire domain
    Private igBannedSiteNameLength(MAX_SITES) As Integer
    Private sgBannedSiteDomainNameAndPath(MAX_SITES) As String
    Private igBannedSiteStart(MAX_SITES) As Integer
    Private igBannedSiteEnd(MAX_SITES) As Integer

    Private Const MAX_ONE_LINK As Int16 = 2000
    Private sgOneLink(MAX_ONE_LINK) As String
    Private igOneLinkCount As Integer
    Private igOneLinkLen(MAX_ONE_LINK) As Integer
    Private igOneLinkSiteStart(MAX_SITES) As Integer
    Private igOneLinkSiteEnd(MAX_SITES) As Integer

    ''' <summary>
    ''' main routine for automated page removal. Call to 'remove banned page'
    ''' </summary>
    ''' <param name="sBannedPagesFileNameToDelete">An optional file that is
    ''' deleted once the banned pages have been removed</param>
    ''' <remarks></remarks>
    Public Sub AutomaticallyRemoveBannedPages(Optional ByRef sBannedPagesFileNameToDelete As String = "",
                                              Optional ByVal bBanSourceQueryURLs As Boolean = False)
        'Optionally treat source pages with query strings as banned to avoid fake page impacts
        'Automatically eliminate banned URL source pages

        Dim sBannedDirectory As String, sFileProjectShortname As String
        Dim sFilename As String, sOutputFilename As String
        Dim s As String

        ' RemoveBannedSourcesFromOneFile reads this through module state, so it must be set before
        ' that call.
        bgExcludeQueryURLSourcePages = bBanSourceQueryURLs
        ' Kept lines are written to the "banned" subfolder and removed lines to "chucked banned",
        ' which stays as the record of what was taken out.
        RemoveBannedSourcesFromAllFiles("banned")

        'delete the original link files
        For Each sFilename In GetFiles(sgProjectLinkFileFolderAndPath, "*.txt")
            ' Originals must go before the rename loop, since Rename fails when the destination
            ' already exists.
            Kill(sFilename)
        Next sFilename

        For Each sFilename In GetFiles(sgProjectLinkFileFolderAndPath & "banned\", "*.txt")
            'move the file out of the 'banned' folder
            s = Mid(sFilename, InStrRev(Strings.Replace(sFilename, "/", "\"), "\") + 1)
            Rename(sgProjectLinkFileFolderAndPath & "banned\" & s, sgProjectLinkFileFolderAndPath & s)
        Next sFilename
        ' RmDir needs an empty folder. Only .txt files are moved out, so any other file left there
        ' makes it fail.
        RmDir(sgProjectLinkFileFolderAndPath & "banned")
        ' Deleted only after all kept files are back in place.
        If sBannedPagesFileNameToDelete <> "" Then Kill(sBannedPagesFileNameToDelete)
    End Sub

    'remove banned sources into... sBanned
    Public Sub RemoveBannedSourcesFromAllFiles(ByVal sDocumentDirectory As String)
        Dim sDocumentFolder As String, sOutputFolder As String, sFilename As String
        Dim sFileProjectShortname As String
        ' A load failure ends the whole program here. b_LoadBannedList returns False only when the
        ' list file is missing.
        If Not b_LoadBannedList(sgBannedListFileNameAndPath) Then
            MsgBox("Error in banned list!")
            End
        End If

        'assume bannable files are in main link folder

        'Make the destination directories to copy the link files to
        sOutputFolder = sgProjectLinkFileFolderAndPath & "chucked " & sDocumentDirectory & "\"
        sDocumentFolder = sgProjectLinkFileFolderAndPath & sDocumentDirectory & "\"
        SafeMakeFolder(sOutputFolder)
        SafeMakeFolder(sDocumentFolder)

        For Each sFilename In GetFiles(sgProjectLinkFileFolderAndPath, "*.txt")
            sFileProjectShortname = Mid(sFilename, InStrRev(Strings.Replace(sFilename, "/", "\"), "\") + 1)
            ' RemoveBannedSourcesFromOneFile writes by fixed file number: kept lines to #2 and
            ' removed lines to #3. Both must be open before the call.
            FileOpen(2, sDocumentFolder & sFileProjectShortname, OpenMode.Output)
            FileOpen(3, sOutputFolder & sFileProjectShortname, OpenMode.Output)

            RemoveBannedSourcesFromOneFile(sgProjectLinkFileFolderAndPath & sFileProjectShortname)

            FileClose(3)
            FileClose(2)
        Next sFilename
    End Sub

    'read in a file (like dbm6new.txt) and write out a similar file where the first column (of tab-separated fields)
    'contains no urls that match the list of banned urls
    'requires that sBanned be a list of banned urls already loaded into memory (by LoadBannedList)
    Private Sub RemoveBannedSourcesFromOneFile(ByRef sFileName As String)
        Dim sLine As String
        Dim iCount As Integer
        ' One keep (1) or chuck (0) flag per counted source line, from index 1. More than
        ' 1,000,000 source lines in one file overflow it.
        Dim iKeepLine(1000000) As Integer
        Dim i, j As Integer
        Dim sSource As String
        Dim iPos, ipos2 As Integer
        Dim iLen As Integer
        Dim k As Integer
        Dim iSiteNumber As Integer
        Application.DoEvents()

        FileOpen(1, sFileName, OpenMode.Input)
        Do Until EOF(1)
            sLine = LineInput(1) 'read in one line at a time
            If Len(sLine) > 0 Then
                If Mid(sLine, 1, 1) <> vbTab Then 'irrelevance marker
                    iCount += 1 'counter
                    iKeepLine(iCount) = 1 'action = accept
                    ipos2 = InStr(sLine, vbTab) 'find 1st tab
                    If ipos2 > 0 Then
                        sSource = Mid(sLine, 1, ipos2 - 1) 'get first field(the source field)
                        ' Banned entries are lowercased at load, so matching ignores case.
                        sSource = LCase(sSource)
                        If bgExcludeQueryURLSourcePages Then
                            ' A query source is flagged but still runs through the site checks,
                            ' and any hit just sets the same flag.
                            If InStr(sSource, "?") > 0 Then iKeepLine(iCount) = 0
                        End If
                        iLen = Len(sSource)
                        ' Only the entries of the best-matching [site] are tested, so an entry
                        ' listed under one site never bans sources of another. Zero means no site
                        ' matched, and the line is kept unless the query rule flagged it.
                        iSiteNumber = i_IdentifyBannedSiteBestMatchingURL(sSource) 'see if likely one of the banned sites
                        If iSiteNumber <> 0 Then
                            For i = igBannedSiteStart(iSiteNumber) To igBannedSiteEnd(iSiteNumber)
                                'see if first field matches any of the sites on the banned list - if so, act
                                If iLen >= igBannedLen(i) Then
                                    ' Pattern entries (leading % stripped at load) match anywhere
                                    ' in the source, others only as a prefix. Both need the source
                                    ' to be at least as long as the entry.
                                    If igBannedIsPatternMatch(i) Then
                                        If InStr(sSource, sgBanned(i)) > 0 Then
                                            iKeepLine(iCount) = 0
                                            GoTo end_for
                                        End If
                                    ElseIf Mid(sSource, 1, igBannedLen(i)) = sgBanned(i) Then
                                        iKeepLine(iCount) = 0
                                        GoTo end_for
                                    End If
                                End If
                            Next i
                        End If
end_for:
                    Else
                        ' A line without a tab keeps its flag of 1 and is copied to the kept file.
                        MsgBox("No tab in line:" & sLine & ": of file " & sFileName)
                    End If
                End If
            End If
        Loop
        FileClose(1)
        j = iCount
        'now have the list of which lines NOT to put through to the 2nd file, now copy it
        Application.DoEvents()
        ' The file is read a second time and must not change between passes, since flags are
        ' looked up by line order.
        FileOpen(1, sFileName, OpenMode.Input)
        iCount = 1
        Do Until EOF(1)
            sLine = LineInput(1)
            ' The flag index advances only after a source line is written, so tab-led target lines
            ' and blank lines go with the next source line's flag. This pass assumes target lines
            ' come before the source line they belong to, as in the split routine below.
            If iKeepLine(iCount) = 1 Then
                PrintLine(2, sLine) 'put to file handle 2
            Else
                PrintLine(3, sLine) 'put to file handle 3
            End If
            If Len(sLine) > 0 Then
                If Mid(sLine, 1, 1) <> vbTab Then
                    iCount += 1
                End If
            End If
        Loop
        FileClose(1, 2, 3)
    End Sub

    'Load the whole banned list into memory from file bgb.txt (or another).
    ' populate the list of banned sites, and their start and end positions in
    ' the banned list
    Public Function b_LoadBannedList(ByRef sBannedListFileName As String) As Boolean
        Dim bHasWarned As Integer
        Dim bHasWarnedAboutEmptyLine As Boolean
        Dim bHasWarnedAboutOneTab As Boolean
        'warning about no space characters
        Dim sBannedLine As String 'read from the file
        Dim sURL As String 'read from each line of the file
        Dim iWhichAction As Integer 'derived from sURL
        Dim iPos1 As Integer 'position of 1st and 2nd tabs in the line
        Dim iPos2 As Integer
        Dim i As Integer

        'INITIALIZE STATIC VALUES
        ' set all listed (blocked) sites to 'off' basically
        For igBannedSiteCount = 1 To MAX_SITES - 400
            igBannedSiteEnd(igBannedSiteCount) = -1
            igBannedSiteStart(igBannedSiteCount) = 0
        Next

        ' a line without an action code (code 0) bans its URL
        igNumberAction(0) = mtBanned

        ' set all the counters to zeros
        igOneLinkCount = 0
        igBannedURLCount = 0
        igBannedSiteCount = 0

        If Not System.IO.File.Exists(sBannedListFileName) Then
            MsgBox("Error! Can't find banned list " & sBannedListFileName & vbCrLf & vbCrLf &
            "Maybe you deleted it or created the project folder yourself, rather than via SocSciBot?")
            Return False
        End If
        FileOpen(1, sBannedListFileName, OpenMode.Input)

        ' start reading the banned list file
        Do Until EOF(1)
            sBannedLine = LineInput(1) ' read a single line from the file

            If Len(sBannedLine) > 0 Then 'if the line is not empty, else blank line is unprocessed
                'PROCESS THE LINE
                If Mid(sBannedLine, 1, 1) = "[" Then 'found a [sitename] entry?
                    'BANNED SITENAME FOUND
                    ' this is a added to if it appears repeatedly - not good
                    sBannedLine = LCase(sBannedLine)
                    If InStr(sBannedLine, "]") < 1 Then
                        MsgBox("Error in file: " & sBannedListFileName & "unmatched brackets [] at " & sBannedLine)
                    Else
                        'finish off last site
                        igOneLinkSiteEnd(igBannedSiteCount) = igOneLinkCount
                        igBannedSiteEnd(igBannedSiteCount) = igBannedURLCount
                        sURL = Mid(sBannedLine, 2, InStr(sBannedLine, "]") - 2)
                        igBannedSiteCount += 1
                        ' Index MAX_SITES itself is allowed, since the arrays run 0 to MAX_SITES.
                        If igBannedSiteCount > MAX_SITES Then
                            MsgBox("Sorry sir, only" & Str(MAX_SITES) & " sets of banned lists are allowed in " & sBannedListFileName)
                            End
                        End If

                        'Update banned site data here
                        sgBannedSiteDomainNameAndPath(igBannedSiteCount) = sURL
                        ' if contains a path
                        If InStr(sURL, "/") > 0 Then
                            igBannedSiteIsDomainName(igBannedSiteCount) = False
                        Else ' is only a domain name
                            ' get ride of any extra dots in site names, since the urls don't have 2 dots at the start
                            igBannedSiteIsDomainName(igBannedSiteCount) = True
                            ' Only one leading dot is removed, so "[.a.org]" is stored as "a.org".
                            If Mid(sgBannedSiteDomainNameAndPath(igBannedSiteCount), 1, 1) = "." Then
                                sgBannedSiteDomainNameAndPath(igBannedSiteCount) = Mid(sgBannedSiteDomainNameAndPath(igBannedSiteCount), 2)
                            End If
                        End If
                        igBannedSiteNameLength(igBannedSiteCount) = Len(sgBannedSiteDomainNameAndPath(igBannedSiteCount))
                        ' start 1 after the end of the last site, or at zero
                        igOneLinkSiteStart(igBannedSiteCount) = igOneLinkCount + 1
                        ' start 1 after the end of the last site, or at zero
                        igBannedSiteStart(igBannedSiteCount) = igBannedURLCount + 1
                    End If

                Else

                    ' URL lines before the first [site] header are ignored.
                    If igBannedSiteCount > 0 Then
                        ' if got one already
                        If Len(sBannedLine) > 10 Then
                            If Mid(sBannedLine, 1, 11) = "http://www." Then
                                sBannedLine = Mid(sBannedLine, 11)
                            End If
                        End If
                        If Len(sBannedLine) > 7 Then
                            If Mid(sBannedLine, 1, 7) = "http://" Then
                                sBannedLine = Mid(sBannedLine, 8)
                            End If
                        End If
                        iPos1 = InStr(sBannedLine, vbTab) 'Find posn of first tab
                        If iPos1 < 1 Then
                            If Len(sBannedLine) > 3 Then 'ignore very short lines
                                ' A tabless URL line gets a default code appended. This leaves one
                                ' tab, so it triggers the one-tab warning once and takes action 0
                                ' below rather than parsing the "0". Tabless lines of 3 characters
                                ' or fewer are dropped.
                                sBannedLine &= vbTab & "0"
                                iPos1 = InStr(sBannedLine, vbTab)
                            End If
                        End If
                        If iPos1 > 0 Then
                            iPos2 = InStr(iPos1 + 1, sBannedLine, vbTab) 'Find posn of any Second tab
                            If iPos2 = 0 Then
                                If Not bHasWarnedAboutOneTab And bHasWarned = 0 Then
                                    MsgBox("Only one tab in banned list line: line will be processed anyway and subsequent similar warnings suppressed: " & sBannedLine, , "b_LoadBannedList")
                                End If
                                bHasWarnedAboutOneTab = True
                            End If
                            sURL = LCase(Mid(sBannedLine, 1, iPos1 - 1)) 'get,save the banned urls (left of the first tab)
                            If Len(sURL) = 0 Then
                                If Not sBannedLine = "" And Not bHasWarnedAboutEmptyLine Then
                                    MsgBox("No url in line " & sBannedLine & " No more warnings will be given")
                                    bHasWarnedAboutEmptyLine = True
                                End If
                            Else
                                'Code for action type ought to be between 0 and 18: default with no code is 0
                                If iPos2 = 0 Then
                                    iWhichAction = 0 'default = banned pages
                                Else
                                    'code should be numeric after tab string if present!
                                    iWhichAction = Val(Mid(sBannedLine, iPos1 + 1, iPos2 - iPos1 - 1))
                                End If
                                Select Case igNumberAction(iWhichAction)
                                    Case mtBanned
                                        ' There is no bound check, so more than MAX_BANNED entries
                                        ' raise an index error. The same holds for MAX_ONE_LINK
                                        ' below.
                                        igBannedURLCount += 1
                                        sgBanned(igBannedURLCount) = sURL
                                        igBannedLen(igBannedURLCount) = Len(sURL)
                                    Case mtMaxOneLink
                                        igOneLinkCount += 1
                                        sgOneLink(igOneLinkCount) = sURL
                                        igOneLinkLen(igOneLinkCount) = Len(sURL)
                                End Select
                            End If
                        End If
                    End If
                End If
            End If
        Loop

        FileClose(1)
        'finish off last site
        igOneLinkSiteEnd(igBannedSiteCount) = igOneLinkCount
        igBannedSiteEnd(igBannedSiteCount) = igBannedURLCount

        ' initialize whether these urls' match patterns set (!)
        For i = 0 To igBannedURLCount
            If Not sgBanned(i) = "" Then
                ' is a pattern match site
                If Mid(sgBanned(i), 1, 1) = "%" Then
                    ' gets rid of the % if considered a pattern match
                    sgBanned(i) = LCase(Mid(sgBanned(i), 2))
                    ' The length must track the stripped text, because the source-length test and
                    ' the prefix Mid both use it.
                    igBannedLen(i) -= 1
                    igBannedIsPatternMatch(i) = True
                Else
                    sgBanned(i) = LCase(sgBanned(i))
                    igBannedIsPatternMatch(i) = False

                End If
            Else
                igBannedIsPatternMatch(i) = False
            End If
        Next

        Return True 'all OK
    End Function

    ' identify the banned site with the biggest 'size' that matches the string
    Private Function i_IdentifyBannedSiteBestMatchingURL(ByRef sURL As String) As Integer
        Dim iBestSoFar As Integer, iThisChoice As Integer
        Dim i As Integer, delta As Integer, sDomain As String
        Dim iDomainLen As Integer 'set once, used for efficiency

        sDomain = s_Domain(sURL)
        iDomainLen = Len(sDomain)
        For i = 1 To igBannedSiteCount
            If igBannedSiteIsDomainName(i) Then 'If the banned site is a domain name
                If InStr(sDomain, sgBannedSiteDomainNameAndPath(i)) > 0 Then
                    If sDomain = sgBannedSiteDomainNameAndPath(i) Then 'exact match to domain name
                        iThisChoice = i
                    ElseIf iDomainLen > igBannedSiteNameLength(i) Then
                        ' Mid from Len - L keeps the last L + 1 characters, dot included. For
                        ' domain "x.a.org" and site "a.org" (L = 5) it yields ".a.org", which
                        ' matches, while domain "ba.org" yields "ba.org" and does not.
                        If Mid(sDomain, Len(sDomain) - igBannedSiteNameLength(i)) = "." & sgBannedSiteDomainNameAndPath(i) Then
                            'part of domain name
                            iThisChoice = i
                        End If
                    End If
                End If
            Else
                'Note inefficient for banned sites with path
                If InStr(sURL, sgBannedSiteDomainNameAndPath(i)) > 0 Then iThisChoice = i
            End If
            If iThisChoice > 0 Then
                'for efficiency, tries to get biggest but moot if first
                If iBestSoFar = 0 Then
                    iBestSoFar = iThisChoice
                ElseIf igBannedSiteNameLength(iThisChoice) > igBannedSiteNameLength(iBestSoFar) Then
                    iBestSoFar = iThisChoice
                End If
                ' Cleared so the next site is not credited with this match.
                iThisChoice = 0
            End If
        Next

        i_IdentifyBannedSiteBestMatchingURL = iBestSoFar
    End Function

#Region "Split files by link targets"
    ''' <summary>
    ''' Split all files (not link structure files) in the current folder
    ''' </summary>
    ''' <param name="sSourceFolder">The current folder to be processed: splits all .txt files</param>
    ''' <param name="sLinkText">The strings of link source filenames to search for in all link target fields</param>
    ''' <param name="iLinkTextCount">The number of link source filenames</param>
    ''' <param name="sTargetMatchingFolder">The folder to put split files into
    ''' where links ARE present: must differ from the current folder</param>
    ''' <param name="sTargetNonmatchingFolder">The folder to put split files into
    ''' where links are NOT present: optional, if not supplied these are deleted</param>
    ''' <remarks>SplitAllFilesInFolderByLinkTargets was renamed to SplitAllFilesLinkStructureFilesInFolderByLinkTargets. Anyone calling SplitAllFilesInFolderByLinkTargets should see what this does instead.</remarks>
    Public Sub SplitAllFilesLinkStructureFilesInFolderByLinkTargets(ByRef sSourceFolder As String,
                                                                    ByRef sLinkText() As String,
                                                                    iLinkTextCount As Integer,
                                                                    ByRef sTargetMatchingFolder As String,
                                                                    Optional ByRef sTargetNonmatchingFolder As String = "")
        Dim sFilename, sTargetMatching, sTargetNonmatching As String
        Dim sFiles() As String
        'Apply all .txt files
        If Mid(sSourceFolder, Len(sSourceFolder)) = "\" Then
            sFiles = GetFiles(sSourceFolder, "*.txt")
        Else
            sFiles = GetFiles(sSourceFolder & "\", "*.txt")
        End If
        For Each sFilename In sFiles
            sTargetMatching = sTargetMatchingFolder & "\" & s_GetFileName(sFilename)
            If sTargetNonmatchingFolder <> "" Then
                sTargetNonmatching = sTargetNonmatchingFolder & "\" & s_GetFileName(sFilename)
            Else
                ' Without a nonmatching folder, nonmatching lines go to a ".del" file beside the
                ' matching output and are deleted after the split.
                sTargetNonmatching = sTargetMatchingFolder & "\" & s_GetFileName(sFilename) & ".del"
            End If
            SplitFileByLinkTargets(sFilename, sLinkText, iLinkTextCount, sTargetMatching, sTargetNonmatching)
            If sTargetNonmatchingFolder = "" Then Kill(sTargetNonmatching)
        Next sFilename
    End Sub

    ''' <summary>
    ''' Get the filename from a full path, returning everything right of
    ''' the final backslash in the string
    ''' </summary>
    ''' <param name="sFullPath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function s_GetFileName(ByRef sFullPath As String) As String
        Dim r As Integer = Strings.Replace(sFullPath, "/", "\").LastIndexOf("\")
        ' With r > 0, a path whose only backslash is its first character comes back whole.
        If r > 0 Then
            Return sFullPath.Substring(r + 1)
        End If
        Return sFullPath
    End Function


    ''' <summary>
    ''' Split one file into two according to whether the sources
    ''' match a list of link targets or not
    ''' </summary>
    ''' <param name="sSourceLinkStructureFile">The link_structure.txt file
    ''' (the sources) to be read in</param>
    ''' <param name="sLinkText">The link_text (targets) to be searched for
    ''' in the targets</param>
    ''' <param name="sTargetMatchingLinkStructureFile">The link_structure
    ''' file (the sources) containing all the targets</param>
    ''' <param name="sTargetNonmatchingLinkStructureFile">The link_structure
    ''' file (the sources) not containing all the targets</param>
    ''' <remarks></remarks>
    Private Sub SplitFileByLinkTargets(ByRef sSourceLinkStructureFile As String,
                                      ByRef sLinkText() As String, iLinkTextCount As Integer,
                                      ByRef sTargetMatchingLinkStructureFile As String,
                                      ByRef sTargetNonmatchingLinkStructureFile As String)
        Dim SrSource As IO.StreamReader
        Dim SwTargetMatching, SwTargetNonmatching As IO.StreamWriter
        Dim sLine As String
        Dim i As Integer, iMatchThisLinkStructFile, iMatchNotAllThisLinkStructFile As Integer

        Try
        SrSource = New IO.StreamReader(sSourceLinkStructureFile)
        SwTargetMatching = New IO.StreamWriter(sTargetMatchingLinkStructureFile, False) 'don't append
        SwTargetNonmatching = New IO.StreamWriter(sTargetNonmatchingLinkStructureFile, False)

        sLine = SrSource.ReadLine 'read the file
        Do Until sLine Is Nothing
            If sLine <> "" Then
                ' Target lines start with a tab. Each goes to the matching file if it contains any
                ' link text (case-sensitive IndexOf), and to the nonmatching file otherwise.
                If InStr(sLine, vbTab) = 1 Then
                    'Dealing with a target line
                    For i = 1 To iLinkTextCount
                        ' sLinkText is read from index 1, and element 0 is ignored.
                        If sLine.IndexOf(sLinkText(i)) >= 0 Then
                            SwTargetMatching.WriteLine(sLine)
                            iMatchThisLinkStructFile = True
                            Exit For
                        End If
                    Next i
                    ' i passes iLinkTextCount only when no Exit For happened. With a count of 0,
                    ' every target line is nonmatching.
                    If i = iLinkTextCount + 1 Then
                        SwTargetNonmatching.WriteLine(sLine)
                        iMatchNotAllThisLinkStructFile = True
                    End If
                Else
                    ' The source line follows its targets and is copied to each output that
                    ' received at least one of them, so it may appear in both. The flags then
                    ' reset for the next group.
                    If iMatchThisLinkStructFile Then
                        SwTargetMatching.WriteLine(sLine) 'This line is a new source of a link structure with the target
                        iMatchThisLinkStructFile = False
                    End If
                    If iMatchNotAllThisLinkStructFile Then
                        SwTargetNonmatching.WriteLine(sLine)
                        iMatchNotAllThisLinkStructFile = False
                    End If
                End If
            End If
            sLine = SrSource.ReadLine ' read the next line
        Loop

        Finally
            If SrSource IsNot Nothing Then SrSource.Close()
            If SwTargetNonmatching IsNot Nothing Then SwTargetNonmatching.Close()
            If SwTargetMatching IsNot Nothing Then SwTargetMatching.Close()
        End Try
    End Sub
#End Region
End Module
