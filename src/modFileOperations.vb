' Helper routines for the file system and tab-delimited text: clearing folder trees under guarded
' paths, finding the newest file date in a folder, building option-based folder names and a report
' of the active options, splitting paths and extensions, testing write access, counting lines,
' merging two tab-delimited files on a shared key column, and reading a list of partial URLs.
' Module state is limited to the error counter used while clearing folders; the report also reads
' the global project name. s_SubProjectDirectory builds its name through s_OptionsDirectory, and
' the merge sizes its arrays with i_CountLinesInFile and matches keys through an external Trie
' lookup. Several routines use classic VB error handlers to return a fallback value instead of
' raising.
Option Strict Off
Option Explicit On

Imports System.IO

Module modFileOperations

    Private iEmergencyBrake As Integer
    ''' <summary>
    ''' Empties a folder tree and removes its subfolders, but only when the path, with forward
    ''' slashes read as backslashes, contains a savedir or crawler_data folder segment; any other
    ''' path returns without touching the disk. The folder named by sPath itself is kept. The
    ''' handler below skips a failing statement, so one locked file does not stop the rest of the
    ''' tree from being cleared.
    ''' </summary>
    Public Sub KillDirectoryContents(ByRef sPath As String)
        'Code is in case of an error
        'Kill all the files at the top level of the folder tree
        On Error GoTo EndProc
        iEmergencyBrake = 0
        Dim sFolder As String
        Dim sSubFolders() As String
        sFolder = sPath
        ' The trailing backslash lets the segment test match a path that ends in the guarded
        ' folder, and gives the Kill pattern and GetDirectories a proper folder to work from.
        If Right(sFolder, 1) <> "\" Then
            sFolder = sFolder & "\"
        End If
        If InStr(Replace(sFolder, "/", "\"), "\savedir\") = 0 And InStr(Replace(sFolder, "/", "\"), "\crawler_data\") = 0 Then
            Exit Sub
        End If
        Kill(sFolder & "*.*")
        sSubFolders = Directory.GetDirectories(sFolder, "*.*")
        ' Each subfolder is emptied by the recursive call before Directory.Delete, which removes
        ' only an empty folder.
        For Each sFolder In sSubFolders
            KillDirectoryContents((sFolder))
            Directory.Delete((sFolder))
            ' Lets the window process pending messages between subfolders so a long delete does
            ' not freeze the interface.
            System.Windows.Forms.Application.DoEvents()
        Next sFolder
        Exit Sub
EndProc:
        ' This counter is module-wide and reset when each call starts. Once 1000 errors have
        ' occurred, any further error ends the current call instead of skipping the failing
        ' statement.
        iEmergencyBrake = iEmergencyBrake + 1
        If iEmergencyBrake > 1000 Then
            Exit Sub
        End If
        Resume Next
    End Sub
    ''' <summary>
    ''' Returns the newest modification date among the files in sFolder, optionally limited to names
    ''' ending in a suffix given as "*suffix". An empty pattern or "*.*" takes every file. With no
    ''' matching files the result is the default Date value; any error returns the OLE zero date
    ''' instead.
    ''' </summary>
    Public Function d_FindMostRecentFileDateInDirectory(ByRef sFolder As String, ByRef sPartialPattern As String) As Date
        'Code is in case of error
        On Error GoTo Trap
        Dim sFolderAndFileName As String
        Dim sFileName As String
        Dim sTrailingPattern As String
        Dim dFileDate As Date
        Dim dMostRecentDate As Date
        If Len(sPartialPattern) > 0 Then
            If sPartialPattern <> "*.*" Then
                ' For "*.log" the suffix becomes ".log". A pattern without a leading star shows a
                ' message and then carries on with an empty suffix, so every file long enough
                ' passes the filter.
                If Left(sPartialPattern, 1) = "*" Then
                    sTrailingPattern = Mid(sPartialPattern, 2)
                Else
                    MsgBox("FindMostRecentFileDateInDirectory| Unrecognised pattern!" & sPartialPattern)
                End If
            End If
        End If
        Dim sFiles() As String
        sFiles = Directory.GetFiles(sFolder)
        For Each sFolderAndFileName In sFiles
            sFileName = Mid(sFolderAndFileName, InStrRev(Replace(sFolderAndFileName, "/", "\"), "\") + 1)
            If sPartialPattern <> "" Then
                ' Names shorter than the whole pattern are dropped before the suffix test; for
                ' "*.log", "a.log" (5 characters) is kept and compared on its last four
                ' characters.
                If Len(sFileName) < Len(sPartialPattern) Then
                    sFileName = ""
                ElseIf Mid(sFileName, Len(sFileName) - Len(sTrailingPattern) + 1) <> sTrailingPattern Then
                    sFileName = ""
                End If
            End If
            If sFileName <> "" Then
                dFileDate = FileDateTime(sFolderAndFileName)
                If dMostRecentDate < dFileDate Then
                    dMostRecentDate = dFileDate
                End If
            End If
        Next sFolderAndFileName
        d_FindMostRecentFileDateInDirectory = dMostRecentDate
        Exit Function
Trap:
        d_FindMostRecentFileDateInDirectory = Date.FromOADate(0)
        Exit Function
    End Function
    ''' <summary>
    ''' Like the routine above, but the pattern goes straight to Directory.GetFiles, so it uses the
    ''' framework's wildcard rules rather than a suffix test. An empty folder or no match gives the
    ''' default Date value, and an error gives the OLE zero date.
    ''' </summary>
    Public Function d_FindLatestFileDateInDirectory(ByRef sFolder As String, ByRef sPartialPattern As String) As Date
        'Code is in case of error
        On Error GoTo Trap
        Dim sFolderAndFileName As String
        Dim sFileName As String
        Dim dFileDate As Date
        Dim dMostRecentDate As Date
        Dim iFilesFound As Integer
        Dim sFiles() As String
        sFiles = Directory.GetFiles(sFolder, sPartialPattern)
        For Each sFolderAndFileName In sFiles
            iFilesFound = iFilesFound + 1
            sFileName = Mid(sFolderAndFileName, InStrRev(Replace(sFolderAndFileName, "/", "\"), "\") + 1)
            dFileDate = FileDateTime(sFolderAndFileName)
            If iFilesFound = 1 Then
                dMostRecentDate = dFileDate
            Else
                ' Keeps the larger date, so the result is the newest matching file. The first
                ' file seeds the value so the default date cannot win.
                If dMostRecentDate < dFileDate Then
                    dMostRecentDate = dFileDate
                End If
            End If
        Next sFolderAndFileName
        d_FindLatestFileDateInDirectory = dMostRecentDate
        Exit Function
Trap:
        d_FindLatestFileDateInDirectory = Date.FromOADate(0)
        Exit Function
    End Function

    ''' <summary>
    ''' Returns the file's last modified time; there is no handler, so a missing file raises to the
    ''' caller.
    ''' </summary>
    Public Function d_GetDateOfFile(ByRef sFolderAndFileName As String) As Date

        d_GetDateOfFile = FileDateTime(sFolderAndFileName)

    End Function
    ''' <summary>
    ''' Maps the four link options to a folder name. With all link types on and home pages kept, the
    ''' name is the sub-project or "all"; otherwise it is the sub-project plus a backslash, followed
    ''' by the option words from s_OptionsDirectory.
    ''' </summary>
    Public Function s_SubProjectDirectory(ByRef sSubProjectName As String, ByRef bIncludeSiteSelfLinks As Boolean, ByRef bIncludeKnownLinks As Boolean, ByRef bIncludeUnknownLinks As Boolean, ByRef bIgnoreSiteHomePages As Boolean) As String

        Dim sPrefix As String
        Dim iIncludeSiteSelfLinks, iIncludeKnownLinks, iIncludeUnknownLinks, iIgnoreSiteHomePages As Integer

        If sSubProjectName <> "" Then
            sPrefix = sSubProjectName & "\"
        End If

        If bIncludeSiteSelfLinks And bIncludeKnownLinks And bIncludeUnknownLinks And Not bIgnoreSiteHomePages Then
            If sSubProjectName <> "" Then
                ' With every link type on and home pages kept, the folder is the sub-project name,
                ' or "all".
                s_SubProjectDirectory = sSubProjectName
            Else
                s_SubProjectDirectory = "all"
            End If
            Exit Function
        End If

        ' CInt turns True into -1 and False into 0, the values s_OptionsDirectory tests as truth
        ' values.
        iIncludeSiteSelfLinks = CInt(bIncludeSiteSelfLinks)
        iIncludeKnownLinks = CInt(bIncludeKnownLinks)
        iIncludeUnknownLinks = CInt(bIncludeUnknownLinks)
        iIgnoreSiteHomePages = CInt(bIgnoreSiteHomePages)

        s_SubProjectDirectory = sPrefix & s_OptionsDirectory((iIncludeSiteSelfLinks), (iIncludeKnownLinks), (iIncludeUnknownLinks), (iIgnoreSiteHomePages))

        ' Converting back leaves each flag as it was, since the values are passed to
        ' s_OptionsDirectory in parentheses as copies.
        bIgnoreSiteHomePages = CBool(iIgnoreSiteHomePages)
        bIncludeUnknownLinks = CBool(iIncludeUnknownLinks)
        bIncludeKnownLinks = CBool(iIncludeKnownLinks)
        bIncludeSiteSelfLinks = CBool(iIncludeSiteSelfLinks)

    End Function

    ''' <summary>
    ''' Joins a word for each nonzero flag, in a fixed order, with single spaces; the final Mid
    ''' drops the trailing space. Example: self -1, known 0, unknown -1, ignoreHome 0 gives "self
    ''' unknown".
    ''' </summary>
    Public Function s_OptionsDirectory(ByRef iSelfLinks As Integer, ByRef iKnownLinks As Integer, ByRef iUnknownLinks As Integer, ByRef iIgnoreSiteHomePages As Integer) As String

        Dim sTemp As String

        If iSelfLinks Then _
        sTemp = "self "
        If iKnownLinks Then _
        sTemp = sTemp & "known "
        If iUnknownLinks Then _
        sTemp = sTemp & "unknown "
        If iIgnoreSiteHomePages Then _
        sTemp = sTemp & "ignoreHome "

        s_OptionsDirectory = Mid(sTemp, 1, Len(sTemp) - 1)

    End Function


    ''' <summary>
    ''' Builds a multi-line summary of the global project name, the sub-project, the link options
    ''' and the chosen ADM, one item per line separated by CR LF.
    ''' </summary>
    Public Function s_ReportProjectAndSubProjectInformation(ByRef sSubProjectName As String, ByRef iADMSelected As Integer, ByRef iSelfLinks As Integer, ByRef iKnownLinks As Integer, ByRef iUnknownLinks As Integer, ByRef iIgnoreSiteHomePages As Integer) As String

        s_ReportProjectAndSubProjectInformation = "Project: " & sgProjectName

        If sSubProjectName <> "" Then _
            s_ReportProjectAndSubProjectInformation = s_ReportProjectAndSubProjectInformation & vbCrLf & "Sub-project: " & sSubProjectName

        ' The flags are combined bitwise, so this matches the Boolean test in
        ' s_SubProjectDirectory when every flag is 0 or -1, the values CInt gives for False and
        ' True.
        If iSelfLinks And iKnownLinks And iUnknownLinks And Not iIgnoreSiteHomePages Then
            s_ReportProjectAndSubProjectInformation = s_ReportProjectAndSubProjectInformation & vbCrLf & "All known links are being used."
        Else
            If iSelfLinks Then _
            s_ReportProjectAndSubProjectInformation = s_ReportProjectAndSubProjectInformation & vbCrLf & "Selflinks are being used"
            If iKnownLinks Then _
            s_ReportProjectAndSubProjectInformation = s_ReportProjectAndSubProjectInformation & vbCrLf & "Links to other sites in this project are being used"
            If iUnknownLinks Then _
            s_ReportProjectAndSubProjectInformation = s_ReportProjectAndSubProjectInformation & vbCrLf & "Links to sites outside this project are being used"
            If iIgnoreSiteHomePages Then _
                s_ReportProjectAndSubProjectInformation = s_ReportProjectAndSubProjectInformation & vbCrLf & "Links to and from home pages are being ignored"
        End If

        ' A value other than the three ADM constants adds no ADM line.
        Select Case iADMSelected
            Case ADM_DIR
                s_ReportProjectAndSubProjectInformation = s_ReportProjectAndSubProjectInformation & vbCrLf & "The directory/folder ADM is being used"
            Case ADM_DOM
                s_ReportProjectAndSubProjectInformation = s_ReportProjectAndSubProjectInformation & vbCrLf & "The domain ADM is being used"
            Case ADM_SITE
                s_ReportProjectAndSubProjectInformation = s_ReportProjectAndSubProjectInformation & vbCrLf & "The site ADM is being used"
        End Select

    End Function

    ''' <summary>
    ''' Creates the folder, with any missing parent folders, if it does not already exist; an empty
    ''' name does nothing. Failures are shown in a message box rather than raised, so callers carry
    ''' on either way.
    ''' </summary>
    Public Sub SafeMakeFolder(ByRef sFolder As String)

        Dim sTidyName As String

        'Create the specified folder, if it doesn't already exist
        If sFolder = "" Then
        Else
            ' Only one trailing backslash is removed before the existence test.
            If Right(sFolder, 1) = "\" Then
                sTidyName = Left(sFolder, Len(sFolder) - 1)
            Else
                sTidyName = sFolder
            End If
            Try
                If Not Directory.Exists(sTidyName) Then Directory.CreateDirectory(sTidyName)
            Catch ex As Exception
                MsgBox("SafeMakeFolder - Strange Error - please report to Sam!" & vbCrLf & "Trying to make folder: " & sTidyName & vbCrLf & Err.Description)
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Returns the text up to and including the last backslash, searching back no further than the
    ''' third character, so for "C:\a\b.txt" it returns "C:\a\". Forward slashes are not treated as
    ''' separators, and with no backslash from position 3 on the result is empty.
    ''' </summary>
    Public Function s_ExtractFolderName(ByRef sFileName As String) As String

        Dim i As Integer

        For i = Len(sFileName) To 3 Step -1
            If Mid(sFileName, i, 1) = "\" Then
                s_ExtractFolderName = Left(sFileName, i)
                Exit Function
            End If
        Next i

        s_ExtractFolderName = ""


    End Function

    ''' <summary>
    ''' Returns the text after the last slash of either kind. A separator only at the first
    ''' character, or none at all, gives an empty string.
    ''' </summary>
    Public Function s_ExtractFilename(ByRef sFileNameAndPath As String) As String

        Dim i As Integer

        i = Replace(sFileNameAndPath, "/", "\").LastIndexOf("\")
        If i > 0 Then
            s_ExtractFilename = sFileNameAndPath.Substring(i + 1)
        Else
            s_ExtractFilename = ""
        End If

    End Function


    Public Function s_FileNameExtension(ByRef sURL As String) As String

        Dim iPos, iStartPos, iEndPos As Integer

        s_FileNameExtension = ""
        iPos = InStr(sURL, "/")
        If iPos > 0 Then

            ' Walks forward through every "/" so iStartPos ends just after the last one.
            Do While iPos > 0
                iStartPos = iPos + 1
                iPos = InStr(iStartPos, sURL, "/")
            Loop

            iEndPos = InStr(iStartPos, sURL, "?")
            If iEndPos = 0 Then iEndPos = Len(sURL) + 1
            iPos = InStr(iStartPos, sURL, ".")
            If iPos > 0 And iPos < iEndPos Then

                ' Moves past each dot that lies before the query marker, leaving iStartPos just
                ' after the final dot of the segment.
                Do While iPos > 0 And iPos < iEndPos
                    iStartPos = iPos + 1
                    iPos = InStr(iStartPos, sURL, ".")
                Loop

                ' The end is recomputed from the new start so the extension stops before the "?"
                ' when one follows.
                If InStr(iStartPos, sURL, "?") > 0 Then
                    iEndPos = InStr(iStartPos, sURL, "?") - 1
                Else
                    iEndPos = Len(sURL)
                End If

                s_FileNameExtension = LCase(Mid(sURL, iStartPos, iEndPos - iStartPos + 1))

            End If

        End If


    End Function


    ''' <summary>
    ''' The last dot anywhere in the string is used, so with "dir.v2\readme" everything from ".v2"
    ''' on is cut.
    ''' </summary>
    Public Function s_ChopFileNameExtension(ByRef sFileName As String) As String

        'Remove any file extension from a given file name and return the result
        Dim iPos As Integer

        iPos = InStrRev(sFileName, ".")
        If iPos > 0 Then
            s_ChopFileNameExtension = Left(sFileName, iPos - 1)
        Else
            s_ChopFileNameExtension = sFileName
        End If

    End Function
    ''' <summary>
    ''' Tests write access by creating and then deleting a probe file in the folder. Any failure, or
    ''' a folder name shorter than two characters, returns False. A probe file left by an earlier
    ''' test is deleted first so File.Create starts from nothing.
    ''' </summary>
    Public Function b_CanWriteToFolder(ByRef sFolder As String) As Boolean

        'Code is in case of error
        On Error GoTo Trap

        Dim ff As FileStream
        Dim sPath As String

        ' Jumping to the handler label reuses its False result.
        If Len(sFolder) < 2 Then
            GoTo Trap
        End If
        If Right(sFolder, 1) = "\" Then
            sPath = sFolder & "poiuaasd12345345oiu.txt"
        Else
            sPath = sFolder & "\poiuaasd12345345oiu.txt"
        End If

        If File.Exists(sPath) Then _
            Kill((sPath))


        ff = File.Create(sPath)
        ff.Close()

        If File.Exists(sPath) Then
            Kill((sPath))
            b_CanWriteToFolder = True
        End If

        Exit Function

Trap:
        b_CanWriteToFolder = False

    End Function
    ''' <summary>
    ''' Counts the lines that ReadLine returns; a final line without a line break still counts, and
    ''' an empty file gives 0.
    ''' </summary>
    Public Function i_CountLinesInFile(ByRef sFileName As String) As Integer

        Dim sFileContent As String
        Dim iNumberOfLinesInFile As Integer
        Dim objFileReader As New System.IO.StreamReader(sFileName)

        sFileContent = objFileReader.ReadLine
        While Not sFileContent Is Nothing
            iNumberOfLinesInFile = iNumberOfLinesInFile + 1
            sFileContent = objFileReader.ReadLine
        End While
        objFileReader.Close()

        i_CountLinesInFile = iNumberOfLinesInFile

    End Function

    ''' <summary>
    ''' Joins two tab-delimited files on a key column given as a 1-based number. Each file 2 row is
    ''' written followed by its matching file 1 row, or blank columns when there is no match; file 1
    ''' rows that no file 2 row matched are then written after blank file 2 columns. Rows with too
    ''' few columns for the key are skipped. Fixed file numbers 1 and 2 are used, and a message
    ''' reports repeated file 1 keys.
    ''' </summary>
    Public Sub MergeTwoFilesWithCommonColumn(ByRef sFile1Name As String, ByRef sFile2Name As String, ByRef iFile1HasHeadingRow As Integer, ByRef iFile2HasHeadingRow As Integer, ByVal iFile1ComColNo As Integer, ByVal iFile2ComColNo As Integer, ByRef sResultsFileName As String)

        Dim sFile1EmptyLine, sFile1Line, sFile2Line, sFile1HeadingLine, sFile2HeadingLine As String
        Dim sLineVals() As String
        Dim i, j, iResultsWordCount, iLineNo, iEndOfFile1LinesPos, iDuplicatesCount As Integer
        Dim sResultsWords() As String
        Dim iLeftArray() As Integer
        Dim iRightArray() As Integer
        Dim iQueuedArray() As Integer
        Dim sResultsLines() As String
        Dim iTotalLineCount As Integer

        ' The key arrays are shared by both files' lookups, so they are sized for every line of
        ' both files.
        iTotalLineCount = i_CountLinesInFile(sFile1Name) + i_CountLinesInFile(sFile2Name)
        ReDim sResultsLines(iTotalLineCount)
        ReDim iQueuedArray(iTotalLineCount)
        ReDim sResultsWords(iTotalLineCount)
        ReDim iLeftArray(iTotalLineCount)
        ReDim iRightArray(iTotalLineCount)

        ' Converts the key column numbers to the 0-based indexes used with Split.
        iFile1ComColNo = iFile1ComColNo - 1
        iFile2ComColNo = iFile2ComColNo - 1

        FileOpen(1, sFile1Name, OpenMode.Input)

        If iFile1HasHeadingRow Then
            sFile1HeadingLine = LineInput(1)
        End If

        Do While Not EOF(1) ' Loop until end of file.
            sFile1Line = LineInput(1) ' Read line into variable.
            If sFile1Line <> "" Then
                Dim sFile1LineVal() As String = Split(sFile1Line, vbTab) 'tabdelimited
                If UBound(sFile1LineVal) >= iFile1ComColNo Then
                    ' Positions are 1-based. A returned position that differs from the running
                    ' word count is treated as a key already seen; the later row then replaces the
                    ' earlier one at that position and is counted as a duplicate.
                    iLineNo = Trie.i_GetTriePositionForString(sFile1LineVal(iFile1ComColNo), sResultsWords, iLeftArray, iRightArray, iResultsWordCount, True)
                    sResultsLines(iLineNo) = sFile1Line
                    If iLineNo <> iResultsWordCount Then
                        iDuplicatesCount = iDuplicatesCount + 1
                    End If
                End If
            End If
        Loop
        FileClose(1)
        ' The file 1 padding has one tab fewer than the column count of the first stored row, so
        ' it fills the same columns as a real file 1 row.
        If iResultsWordCount > 0 Then
            j = UBound(Split((sResultsLines(1)), vbTab)) + 1
            For i = 2 To j
                sFile1EmptyLine = sFile1EmptyLine & vbTab
            Next
        End If

        If sFile1HeadingLine = "" Then sFile1HeadingLine = sFile1EmptyLine
        ' Keys added after this position come only from file 2, so a lookup beyond it means no
        ' file 1 row has that key.
        iEndOfFile1LinesPos = iResultsWordCount

        FileOpen(1, sFile2Name, OpenMode.Input)
        FileOpen(2, sResultsFileName, OpenMode.Output)

        ' The results file is already open for output here, so an empty file 2 still leaves an
        ' empty results file.
        If EOF(1) Then
            MsgBox("File 2 is empty! Nothing to do!")
            FileClose(1, 2)
            Exit Sub
        End If

        ' The first line's column count sets the width of the blank file 2 padding; without a
        ' heading row the file is reopened so that line is read again as data, and the padding
        ' stands in as the heading.
        sFile2Line = LineInput(1)
        j = UBound(Split(sFile2Line, vbTab)) + 1
        For i = 2 To j
            sFile2HeadingLine = sFile2HeadingLine & vbTab
        Next
        If Not iFile2HasHeadingRow Then
            FileClose(1)
            FileOpen(1, sFile2Name, OpenMode.Input)
            sFile2Line = sFile2HeadingLine
        End If
        PrintLine(2, sFile2Line & vbTab & sFile1HeadingLine)

        Do While Not EOF(1) ' Loop until end of file.
            sFile2Line = LineInput(1) ' Read line into variable.
            If sFile2Line <> "" Then

                sLineVals = Split(sFile2Line, vbTab) 'tabdelimited
                If UBound(sLineVals) >= iFile2ComColNo Then
                    j = Trie.i_GetTriePositionForString(sLineVals(iFile2ComColNo), sResultsWords, iLeftArray, iRightArray, iResultsWordCount, True)
                    ' Example: with 3 distinct file 1 keys, a file 2 key returned at position 4 is
                    ' new, so blank file 1 columns are written.
                    If j > iEndOfFile1LinesPos Then
                        PrintLine(2, sFile2Line & vbTab & sFile1EmptyLine)
                    Else
                        PrintLine(2, sFile2Line & vbTab & (sResultsLines(j)))
                        ' Marks the file 1 row as used; -1 is True, so the final loop skips it.
                        iQueuedArray(j) = -1
                    End If
                End If
            End If
        Loop

        FileClose(1)

        ' Not 0 is -1 and counts as True, so only rows never marked are written here.
        For i = 1 To iEndOfFile1LinesPos
            If Not iQueuedArray(i) Then PrintLine(2, sFile2HeadingLine & vbTab & sResultsLines(i))
        Next
        FileClose(2)
        If iDuplicatesCount > 0 Then
            MsgBox("Multiple identical rows:" & Str(iDuplicatesCount) & " altogether")
        End If

    End Sub

    ''' <summary>
    ''' Returns the text up to and including the last slash of either kind, keeping the original
    ''' slash character; with no slash it returns "".
    ''' </summary>
    Public Function s_CutFileNameToDirectoryWithSlash(ByRef sFileName As String) As String

        Dim i As Integer

        For i = Len(sFileName) To 1 Step -1
            If Mid(Replace(sFileName, "/", "\"), i, 1) = "\" Then
                s_CutFileNameToDirectoryWithSlash = Left(sFileName, i)
                Exit Function
            End If
        Next i

        s_CutFileNameToDirectoryWithSlash = ""

    End Function


    ''' <summary>
    ''' Trims the string in place through ByRef, first from the front, then from the back, one
    ''' character per pass; an empty string returns at once.
    ''' </summary>
    Public Sub StripLeadingAndTrailingWhitespace(ByRef sText As String)

        'Consumes leading and trailing space, tab, carriage return or line feed characters from a string

        Dim iFinished As Integer
        Dim sChar As String

        Do
            If Len(sText) = 0 Then
                Exit Sub
            Else
                sChar = Left(sText, 1)
                If sChar = " " OrElse sChar = vbTab OrElse sChar = vbCrLf OrElse sChar = vbCr OrElse sChar = vbLf Then
                    sText = Mid(sText, 2)
                Else
                    iFinished = True
                End If
            End If
        Loop Until iFinished

        ' The flag is cleared so the second loop runs after the first one ended it.
        iFinished = 0
        Do
            If Len(sText) = 0 Then
                Exit Sub
            Else
                sChar = Right(sText, 1)
                If sChar = " " OrElse sChar = vbTab OrElse sChar = vbCrLf OrElse sChar = vbCr OrElse sChar = vbLf Then
                    sText = Left(sText, Len(sText) - 1)
                Else
                    iFinished = True
                End If
            End If
        Loop Until iFinished

    End Sub

    ''' <summary>
    ''' Appends each non-blank, trimmed line of the file to sMatchingLinks from position
    ''' iMatchingLinksCount + 1, so existing entries are kept and the count is left at the new
    ''' total. The caller's array must already have an upper bound of at least iInitalMaxLinks.
    ''' </summary>
    Public Sub ReadPartialURLList(ByRef sFileName As String, ByRef sMatchingLinks() As String, ByVal iInitalMaxLinks As Integer, ByRef iMatchingLinksCount As Integer)

        Dim sPartialURL As String

        Dim objFileReader As New System.IO.StreamReader(sFileName)

        sPartialURL = objFileReader.ReadLine
        While Not sPartialURL Is Nothing
            StripLeadingAndTrailingWhitespace(sPartialURL)
            If sPartialURL <> "" Then

                iMatchingLinksCount = iMatchingLinksCount + 1
                If iMatchingLinksCount > iInitalMaxLinks Then
                    'We've run out of room in the sMatchingLinks array
                    iInitalMaxLinks = iInitalMaxLinks * 2
                    ' Doubling keeps resizes rare; because the limit is passed ByVal, the larger
                    ' size is tracked only inside this call, and the caller sees it through the
                    ' array's new bound.
                    ReDim Preserve sMatchingLinks(iInitalMaxLinks)
                End If
                sMatchingLinks(iMatchingLinksCount) = sPartialURL
            End If
            sPartialURL = objFileReader.ReadLine
        End While
        objFileReader.Close()

    End Sub

End Module
