Imports System.IO
''' <summary>
''' The arrays are used from index 1, and element 0 is left unused. ReDim x(N) holds N + 1 elements.
''' </summary>
Module RandomLinksAndLinkSelection

#Region "LINK FILES SELECTION"
    Private sgPageCounted() As String  'Contains list of pages encountered in linkfile, hashed to [igPageCounted]. 0 indicates PAGE, 1 indicates LINK
    Private igPageCounted() As Integer 'Record if page has been counted and ID of page (if a link)
    Private igPageCountedTotal As Integer
    Private igLinkCount As Integer
    Private sgLinkFileLine() As String 'Line date stores the link structure of the file as it is loaded
    Private Const LINE_IS_PAGE As Short = 0
    Private Const LINE_IS_LINK As Short = 1
    Private igLinkFileLineType() As Integer 'Line date stores the links in the page loaded as lines as they are loaded
    Private igLinkFileLinesCount As Integer 'This stores the total count of links
    ''' <summary>
    ''' This is not a constant. Reading a larger file doubles it, and the larger size is kept for
    ''' later files and later runs in the same process.
    ''' </summary>
    Private MAX_LINES As Integer = 3000000  'This is the default maximum number of lines (page AND link) in a file use in the initial matrix creation
    Private MAX_PAGES As Integer = 2000000  'This is the default maximum number of pages in a file

    'AutomaticProcessingOfLinkStructureFilesForRandomLinks
    'this function loads all the link structure files in a folder and produces a number of
    'random links from it - writing a list to a random link file
    'Requires 
    'sSourceLinkFileFolder  - this is the folder to process (e.g. c:\myratfiles\linkstructurefiles\
    'sTargetFileName       - this is the file to put the random links in
    Public Sub AutomaticProcessingOfLinkStructureFilesForRandomLinks(ByVal sSourceLinkFileFolder As String, ByVal sTargetFileName As String)
        'Custom variables used in project
        Dim sFileNameAndPath As String
        Dim sFileName As String
        Dim sDocFileList() As String
        ' The target is deleted once. Each *.txt file in the top folder only (no subfolders) then
        ' appends up to 20 page-link pairs to it.
        If System.IO.Directory.Exists(sSourceLinkFileFolder) Then
            ' The arrays must be allocated before any link file is read.
            InitialiseMainGlobalVariables()
            If System.IO.File.Exists(sTargetFileName) Then Kill(sTargetFileName)
            sDocFileList = System.IO.Directory.GetFiles(sSourceLinkFileFolder, "*.txt")
            For Each sFileNameAndPath In sDocFileList
                sFileName = Mid(sFileNameAndPath, InStrRev(Replace(sFileNameAndPath, "/", "\"), "\") + 1)
                ListRandomLinks(sFileNameAndPath, sTargetFileName, 20)
            Next sFileNameAndPath
            EraseMainGlobalVariables()
        Else
            MsgBox("[AutomaticProcessingOfLinkStructureFilesForRandomLinks] Strange error in program! Can't find folder " & vbCrLf & sSourceLinkFileFolder & vbCrLf & "No random link files will be created as a result, sorry. It may be that there is no link data or it was accidentally deleted.")
        End If
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '#BEGIN
    'GetSelectLinkFromPage    [included]    FILE SPECIFIC IN ORIGINAL

    'This subroutine takes in a current file and lists random links for analysis
    'from that CURRENT FILE
    'It appends them to the file specified by sOutputFileNameAndPath
    Private Sub ListRandomLinks(ByRef sInputFileNameAndPath As String, ByRef sOutputFileNameAndPath As String, Optional ByVal iNumLinks As Integer = 20)
        ' Links are picked with replacement, so the same link can be written more than once. Each
        ' output line is the source page, a tab, then the link.
        On Error Resume Next 'If something goes wrong with select link generation, it's not a big deal.
        'Using the file structure of the select link file, choose some random links
        Dim i As Integer
        Dim j As Integer
        Dim iLineRandomLink As Integer     'ID of the line
        Dim iLinePageFrom As Integer  'ID of the line which holds the links ID of the PAGE
        Dim sRandomLink As String     'address of the link
        Dim sPageFrom As String
        Dim l As Integer

        'Load the linkfile's structure into memory
        ReadLinkFileIntoGlobalArrays(sInputFileNameAndPath)
        'reading lazy approach of starting at beginning
        For i = 1 To igLinkFileLinesCount
            ' This only checks that at least one link line exists. When there are none, i ends one
            ' past the last line.
            If igLinkFileLineType(i) = LINE_IS_LINK Then
                Exit For
            End If
        Next i

        'Go to first line
        If (i > igLinkFileLinesCount) Or (igLinkFileLinesCount = 0) Then
            Exit Sub 'No links here, get out
        End If
        'Pick i random links

        Randomize()
        Dim swRandomLinksFileOutput As StreamWriter

        ' Opened in append mode, so every file in the run writes to the same output.
        swRandomLinksFileOutput = New StreamWriter(sOutputFileNameAndPath, True)
        For j = 1 To iNumLinks
            ' Rnd() is in [0,1), so each draw picks a line from 1 to igLinkFileLinesCount. Page
            ' lines are simply redrawn.
            Do
                'FAILSAFE FOR CASES WHERE ALL LINKS ARE = LOCAL LINK
                l += 1
                ' l is not reset for each pick. It caps the total draws for this file at 100,000;
                ' after that the remaining picks are abandoned and the file is closed.
                If l > 100000 Then
                    Exit For
                End If
                'Pick link from random line
                iLineRandomLink = Int(Rnd() * igLinkFileLinesCount) + 1
                'Does random line contain a link?
                If igLinkFileLineType(iLineRandomLink) = LINE_IS_LINK Then  'A link record begins with a tab

                    'Get link text
                    sRandomLink = Mid(sgLinkFileLine(iLineRandomLink), 2)

                    ' Mid(..., 2) above drops the link's leading tab. This call returns 0 when no
                    ' page line comes after the link, which gives "missing".
                    iLinePageFrom = i_GetPageForLink(iLineRandomLink)
                    If iLinePageFrom > 0 Then
                        ' The page address is the text before the first tab on the page line.
                        sPageFrom = Mid(sgLinkFileLine(iLinePageFrom), 1, _
                            InStr(sgLinkFileLine(iLinePageFrom) & vbTab, vbTab) - 1)
                    Else
                        sPageFrom = "missing"
                    End If


                    If Mid(sPageFrom, 1, 1) = "." Then sPageFrom = "www" & sPageFrom
                    If Mid(sRandomLink, 1, 1) = "." Then sRandomLink = "www" & sRandomLink
                    swRandomLinksFileOutput.WriteLine(sPageFrom & vbTab & sRandomLink)

                    Exit Do 'Only exit do loop here when a random link is found
                End If
                'If it isn't, loop around back to
            Loop
        Next j
        'CLOSE FILE

        swRandomLinksFileOutput.Close()
        Exit Sub

    End Sub
    'end GetSelectLinkFromPage
    '''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '#BEGIN
    'GetPageForLink    [missing]    FILE SPECIFIC IN ORIGINAL

    'This function searchs for the nearest page below the given line (downwards), as a page's
    'line follows its links, and returns that page's ID. (Done for Random Link selection algorithm)
    Private Function i_GetPageForLink(ByRef iLineNumber As Integer) As Integer
        ' Scans downwards starting from the given line itself. Returns 0, the default, if no page
        ' line is found.
        Dim i As Integer
        For i = iLineNumber To igLinkFileLinesCount
            If igLinkFileLineType(i) = LINE_IS_PAGE Then
                i_GetPageForLink = i
                Exit Function
            End If
        Next i
    End Function
    'end GetPageForLink
    '''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '#BEGIN
    'ReadLinkFileIntoGlobalArrays    [missing]    FILE SPECIFIC IN ORIGINAL

    'This routine takes in a link file name (a link file is a record made for each crawled file
    'which lists the test form of the page's id, followed by links [the id is denoted by "pe" i.e. "page equals"
    'the link from the page is denoted by the prefix "li" i.e. "link"]
    'When these lines are read in from disk, they are placed into a line data text array
    'and the array igLinkFileLineType() records if they are a page (0) or a link (1)
    'Lines are read in until the file runs out of data or a reasonable amount of data
    Private Sub ReadLinkFileIntoGlobalArrays(ByRef sLinkFileNameAndPath As String)
        ' InitialiseMainGlobalVariables must run first so the arrays exist. Old lines are not
        ' cleared between files; only entries up to igLinkFileLinesCount are valid.
        Dim strLine As String
        igLinkFileLinesCount = 0
        Dim sr As StreamReader
        sr = New StreamReader(sLinkFileNameAndPath)
        strLine = sr.ReadLine()
        Do Until strLine Is Nothing
            'See if we've got too many lines
            If igLinkFileLinesCount >= MAX_LINES Then
                ' Growth happens before the count is incremented, so the index written never
                ' passes the upper bound. The 3,000,001st line read resizes the arrays to
                ' 6,000,000.
                MAX_LINES = MAX_LINES * 2
                ReDim Preserve igLinkFileLineType(MAX_LINES)
                ReDim Preserve sgLinkFileLine(MAX_LINES)
            End If
            igLinkFileLinesCount = igLinkFileLinesCount + 1
            sgLinkFileLine(igLinkFileLinesCount) = strLine
            ' A line that starts with a tab is a link. Anything else, including an empty line, is
            ' a page.
            If InStr(strLine, vbTab) = 1 Then igLinkFileLineType(igLinkFileLinesCount) = LINE_IS_LINK Else igLinkFileLineType(igLinkFileLinesCount) = LINE_IS_PAGE
            strLine = sr.ReadLine()
            'put in a safety value for importing abnormally large files
            'large files are typically 100,000
        Loop
        sr.Close()
    End Sub
    'end ReadLinkFileIntoGlobalArrays
    '''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '#BEGIN
    'InitialiseMainGlobalVariables    [included]    FILE SPECIFIC IN ORIGINAL

    'Sets up the correct global variables BEFORE erasing global variables
    Private Sub InitialiseMainGlobalVariables()

        ' The size comes from the current MAX_LINES, which may already have been doubled.
        ReDim sgPageCounted(MAX_PAGES)
        ReDim igPageCounted(MAX_PAGES)
        ReDim sgLinkFileLine(MAX_LINES)
        ReDim igLinkFileLineType(MAX_LINES)
        igLinkFileLinesCount = 0
        igLinkCount = 0
    End Sub
    'end InitialiseMainGlobalVariables
    '''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '#BEGIN
    'EraseMainGlobalVariables    [included]    FILE SPECIFIC IN ORIGINAL

    'Sets all the main global variables to nothing or zero after a run

    Private Sub EraseMainGlobalVariables()
        ' After this, no link file can be read until InitialiseMainGlobalVariables runs again.
        Erase sgPageCounted
        Erase igPageCounted
        Erase sgLinkFileLine
        Erase igLinkFileLineType
        igLinkFileLinesCount = 0
        igLinkCount = 0
    End Sub
#End Region
End Module
