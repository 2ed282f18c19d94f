Option Explicit On
Imports System.IO
Imports System.Text
Module modSaveAndLoadNumerical

    'Routine for saving pages to disk:
    '
    'Saves the specified path in form:
    ' d:\myfolder\big333\43\12\09.htm
    ' i.e. d:\myfolder\big<Page/1000000>\<PAGE/10000>\<PAGE/100>\<PAGE% 100>
    'Stores the address, then header and web page from the start to the end of the document
    'in an easy to parse form:

    '<DOC>
    '<DOCNO>32956</DOCNO>
    '<DOCDATE>7/6/2003</DOCDATE>
    '<DOCHDR>
    'HTTP/1.1 200 OK
    'Date: Tue, 27 May 2003 07:15:13 GMT
    'Server: Apache/2.0.41 (Unix) Fedora/1.41
    'X-Powered-By: PHP/4.3.2
    'Set-Cookie: PHPSESSID=3a157b31386b0ff80512d9b498f6b3c4; path=/
    'Expires: Thu, 19 Nov 1981 08:52:00 GMT
    'Cache-Control: no-store, no-cache, must-revalidate, post-check=0, pre-check=0
    'Pragma: no-cache
    'Connection: close
    'Content-Type: text/html; charset=utf-8
    '
    '</DOCHDR>
    '<html>
    '<head>
    '
    '
    'This generates a complete index file in the form of:
    'ID, address
    'on one line

    'File constants
    Public igLastSavedFileID As Integer
    'Special page constants
    Public igLastSavedSpecialInformationFileID As Integer
    Public Const SAVE_FILE As Short = 1
    Public Const LOAD_FILE As Short = 2

    Public sgIniProxyURL As String
    Public igIniProxyPort As Integer
    Public igUseProxy As Integer
    'Global constants
    Public Const OVERWRITE_PREVIOUS_FILE As Short = -1
    ''' <summary>
    ''' The root is joined directly to relative file names, so it must end with a backslash.
    ''' </summary>
    Public sgRootSavePath As String 'ByRef, Value is global and specified at any time globally
    'The text for the web page is placed in this global variable so it can be examined after saving
    'It also stores the last loaded page
    'protection is given for saving a page to either storage
    'or memory - 1 is the temp file
    Public Const SAVE_TO_TEMP_FILE As Short = 1
    Public sgTempWebPage As String
    Public sgTempHeader As String
    Public swgIndexFile As StreamWriter
    Public swgDuplicates As StreamWriter
    Public swgSpecialIndex As StreamWriter
    'Save files need encoding specified, otherwise we get rubbish
    Public bgSpecifyDataSaveEncoding As Boolean = True
    Public egDataSaveEncoding As Encoding = Encoding.Default


    'This subroutine sets all the relevant global variables and creates file handles
    'If ID gen is specified, then IDs will be initialised to that value and specified by that
    'value (iStartingID or iStartingSpecialID).
    Public Sub InitialiseSaveModule(ByRef sRootPath As String, Optional ByRef iStartingID As Integer = 0, Optional ByRef iStartingSpecialID As Integer = 0)
        sgRootSavePath = sRootPath
        If iStartingID > 0 Then
            'Most files
            igLastSavedFileID = iStartingID
            'Index - We need two sources so we can expand on our data
            'Note the 'Append' of files, as working with existing file
            Try
                swgIndexFile = New StreamWriter(sgRootSavePath & "index.txt", True)
                swgDuplicates = New StreamWriter(sgRootSavePath & "duplicates.txt", True)
            Catch ex As Exception

            End Try
        Else
            'Most files
            igLastSavedFileID = OVERWRITE_PREVIOUS_FILE
            'Index - We need two sources so we can expand on our data
            'Not the overwite of files as starting new
            swgIndexFile = New StreamWriter(sgRootSavePath & "index.txt", False)
            swgDuplicates = New StreamWriter(sgRootSavePath & "duplicates.txt", False)
        End If

        If iStartingSpecialID > 0 Then
            igLastSavedSpecialInformationFileID = iStartingSpecialID
            'Special files - Append
            swgSpecialIndex = New StreamWriter(sgRootSavePath & "specialindex.txt", True)
        Else
            ' Starting at -1 means the first new save gets ID 0, which makes every folder level
            ' for 0\0\0 get created.
            igLastSavedSpecialInformationFileID = OVERWRITE_PREVIOUS_FILE
            'Special files - Overwrite
            swgSpecialIndex = New StreamWriter(sgRootSavePath & "specialindex.txt", False)
        End If
    End Sub
    Public Sub InitialiseLoadOnlyModule(ByRef sRootPath As String)
        sgRootSavePath = sRootPath
    End Sub

    'Closes files
    Public Sub CloseSaveModule()
        ' Must only be called after InitialiseSaveModule, because all three writers are closed
        ' without checks. StreamWriter buffers its output, so index lines may not be on disk until
        ' this runs.
        swgIndexFile.Close()
        swgDuplicates.Close()
        swgSpecialIndex.Close()
    End Sub

    'Save a page to disk
    'If iSetID = 0 then assumes new save and uses sgCurrentSavePath path to save file.
    'If iSetID = -1 then assumes overwrite of previous save and uses sgCurrentSavePath path to save file.
    'Else existing save, load saved path from file.
    'Optional Parameter for cases when page is existing and we're
    'making a modification to it (e.g. safe sing procedure)
    'Usage:
    'saves current page to disk
    '    Value = i_SaveCurrentPage()
    'saves current page to disk, overwriting previous contents
    '    Value = i_SaveCurrentPage(OVERWRITE_PREVIOUS_FILE)
    'saves current page to disk, to previous position (for warning page)
    '    Value = i_SaveCurrentPage(igLastSavedFileID)
    Public Function i_SaveCurrentPage(Optional ByRef iSetID As Integer = 0) As Integer
        ' Returns the ID used, or -1 if the page file could not be written. With iSetID = 0 the
        ' counter advances even if the save then fails, so that ID is never reused.
        On Error GoTo Err
        Dim iID As Integer
        If iSetID = 0 Then
            ' The counter must advance before SaveURLToIndexFile, because that routine writes
            ' igLastSavedFileID rather than iID.
            igLastSavedFileID += 1
            iID = igLastSavedFileID
        ElseIf iSetID = OVERWRITE_PREVIOUS_FILE Then
            iID = igLastSavedFileID
        Else
            iID = iSetID
        End If
        'Save the URL of the page into the index
        SaveURLToIndexFile()

        ' The ID is split into base-100 digit groups, so 1234567 gives 1\23\45\67.htm. Format with
        ' an empty pattern adds no leading zeros, so ID 5 gives 0\0\0\5.htm.
        Dim iL1 As Integer = Int(iID / 1000000) 'Integral division
        Dim iL2 As Integer = Int((iID Mod 1000000) / 10000) 'Integral division
        Dim iL3 As Integer = Int((iID Mod 10000) / 100) 'Integral division
        Dim iL4 As Integer = (iID Mod 100)
        'Work out save path
        Dim sPath As String = Format(iL1, "") & "\" & Format(iL2, "") & "\" & Format(iL3, "") & "\" & Format(iL4, "") & ".htm"

        'If new directory, make it
        'Save files are numbered from 00->99, 00->99, 00->99
        'This will often result in partial doubling but it shouldn't give us a problem
        'because the desk deep folder fills first and we don't need to go back to
        'the top to add more files

        '4,000,000
        Dim iFileWriter As StreamWriter
        'Only make folder at start if it doesn't exist
        On Error Resume Next
        'First ALWAYS make L2 because L1 MUST exist to be approveable
        'As L2 is 1/100th the number of pages, this should be quick
        If iL4 = 0 Then
            ' Folders are only created when the ID ends in 00. IDs must therefore advance one at a
            ' time from a multiple of 100, or the folder must already exist. Otherwise the writer
            ' below cannot open its path and the save returns -1.
            If iL3 = 0 Then
                If iL2 = 0 Then
                    Directory.CreateDirectory(sgRootSavePath & Format(iL1, "") & "\")
                End If
                Directory.CreateDirectory(sgRootSavePath & Format(iL1, "") & "\" & Format(iL2, "") & "\")
            End If
            Directory.CreateDirectory(sgRootSavePath & Format(iL1, "") & "\" & Format(iL2, "") & "\" & Format(iL3, "") & "\")
        End If

        ' Save the text to the file
        On Error GoTo Err
        ' When the flag is off, StreamWriter falls back to its default UTF-8 encoding.
        If bgSpecifyDataSaveEncoding = True Then
            iFileWriter = New StreamWriter(sgRootSavePath & sPath, False, egDataSaveEncoding)
        Else
            iFileWriter = New StreamWriter(sgRootSavePath & sPath, False)
        End If
        ' i_LoadPage counts CRLF line ends by position, whatever the platform's line end.
        iFileWriter.NewLine = vbCrLf
        iFileWriter.WriteLine("<DOC>")
        iFileWriter.WriteLine("<DOCNO>" & Format(iID, "") & "</DOCNO>")
        ' General date follows the current culture settings, so the date text differs from machine
        ' to machine.
        iFileWriter.WriteLine("<DOCDATE>" & Format(Now(), "General date") & "</DOCDATE>")
        iFileWriter.WriteLine("<DOCHDR>")
        ' The URL is the first line inside DOCHDR, so i_LoadPage returns it as part of the header.
        iFileWriter.WriteLine(httpClass.sgURL)
        iFileWriter.WriteLine(httpClass.sgResponseHeader)
        iFileWriter.WriteLine("</DOCHDR>")
        iFileWriter.WriteLine(httpClass.sgHTML)
        iFileWriter.WriteLine("</DOC>")
        iFileWriter.Close()

        i_SaveCurrentPage = iID
        Exit Function

Err:
        Debug.WriteLine("FILE SAVE ERROR " & httpClass.sgURL)
        i_SaveCurrentPage = -1
    End Function

    'This function loads a page from disk and parses it
    'results are stored in -

    'This function loads a page into sgHTML, and sSearchResponseHeader
    'Pass iID and iDataType =
    '   LOAD_FILE (2) gets the response header in httpClass.sgResponseHeader and httpClass.sgHTML
    '   SAVE_FILE (1) gets the response header in sgTempHeader and sgTempWebPage
    'Returns iID if succesful or -1 otherwise
    Public Function i_LoadPage(ByRef iID As Integer, Optional ByRef iType As Integer = 0) As Integer
        ' An iType of 0 (the default) is handled like LOAD_FILE; only SAVE_FILE fills the temp
        ' globals. Returns -1 if the file cannot be read or its tags are not found.
        Dim L1 As Integer = Int(iID / 1000000)
        Dim L2 As Integer = Int((iID Mod 1000000) / 10000)
        Dim L3 As Integer = Int((iID Mod 10000) / 100)
        Dim L4 As Integer = (iID Mod 100)
        Dim i As Integer, j As Integer, iChevCount As Integer
        Dim sFileName As String
        Dim sContents As String
        Dim tsLoadStream As StreamReader

        'Work out save path
        sFileName = Format(L1, "") & "\" & Format(L2, "") & "\" & Format(L3, "") & "\" & Format(L4, "") & ".htm"

        'Read Contents to memory
        Try
            'Open the file
            tsLoadStream = New StreamReader(sgRootSavePath & sFileName)
            sContents = tsLoadStream.ReadToEnd()
            tsLoadStream.Close()
        Catch ex As Exception
            Debug.WriteLine("FILE ACCESS ERROR" & Str(iID) & " " & ex.Message)
            Return -1
        End Try

        'Parse file
        i = 1
        ' Stops at the sixth '>' in the file, the end of <DOCHDR> after <DOC>, <DOCNO>, </DOCNO>,
        ' <DOCDATE> and </DOCDATE>. A file with fewer than six is rejected as corrupt.
        For i = 1 To Len(sContents)
            If Mid(sContents, i, 1) = ">" Then
                iChevCount += 1
                If iChevCount = 6 Then
                    Exit For
                End If
            End If
        Next i

        'Do some basic anti-error checking
        If iChevCount < 6 Then
            'Contents not recorded - file is corrupted!
            Return -1
        Else

            'We get a URL record because we've moved the URL
            'part to the top line (to simplify processing)

            'Skip last >, return and <DOCHDR>
            i = i + 3
            'Find end of doc header field
            For j = i + 1 To Len(sContents)
                If Mid(sContents, j, 1) = "<" Then
                    If Mid(sContents, j, 9) = "</DOCHDR>" Then
                        Exit For
                    End If
                End If
            Next j

            ' When </DOCHDR> is absent, the loop finishes with j at Len + 1.
            If j >= Len(sContents) Then
                'Contents not recorded - file is corrupted!
                Return -1
            End If

            ' j + 11 skips the 9 characters of </DOCHDR> plus its CRLF. From there to the end is
            ' Len - j - 10 characters; removing the trailing CRLF, </DOC> and CRLF (10 more) gives
            ' Len - j - 20. This relies on the CRLF line endings written by WriteLine.
            If iType = SAVE_FILE Then
                'Copy header to global
                sgTempHeader = Mid(sContents, i, j - i)
                'Copy contents to global
                sgTempWebPage = Mid(sContents, j + 11, Len(sContents) - j - 20)
            Else
                'Copy header to global
                httpClass.sgResponseHeader = Mid(sContents, i, j - i)
                'Copy contents to global
                httpClass.sgHTML = Mid(sContents, j + 11, Len(sContents) - j - 20)
                ' PageSize is only updated when loading into httpClass.
                WebDownload.PageSize = Len(httpClass.sgHTML)
            End If


            'Return successful
            Return iID

        End If

    End Function

    'Saves the currently loaded page's details to the INDEX file
    'Saves a line in the format
    'iID <TAB> URL
    Public Sub SaveURLToIndexFile()
        Try
            ' Uses igLastSavedFileID, so a save to an explicit ID is indexed under the current
            ' counter value. A write failure only shows a message box and the crawl continues.
            swgIndexFile.WriteLine(Format(igLastSavedFileID, "") & vbTab & httpClass.sgURL)
        Catch e As Exception
            MsgBox("Couldn't write to index file! " & e.Message, , "SaveURLToIndexFile")
        End Try

    End Sub

    'Saves the currently loaded page's details to the DUPLICATE INDEX file
    Public Sub SaveIDToDuplicateList()
        ' There is no error handling here, so InitialiseSaveModule must have opened the writer
        ' first.
        swgDuplicates.WriteLine(Format(igLastSavedFileID, "") & vbTab & httpClass.sgURL)
    End Sub

    'Saves the given information to the special index file
    'Line format:
    '<special file index> <tab> <file index> <tab> <information specified>
    '
    Public Sub SaveInfoToSpecialIndexFile(ByRef sInfo As String)
        ' The second field ties the special record to the page saved most recently.
        swgSpecialIndex.WriteLine(Format(igLastSavedSpecialInformationFileID, "") & vbTab & Format(igLastSavedFileID, "") & vbTab & sInfo)
    End Sub

    'Save XML or other information to file
    Public Function i_SaveSpecialInformation(ByRef sInformation As String, ByRef sType As String) As Integer
        Dim sPath As String
        Dim L1 As Integer
        Dim L2 As Integer
        Dim L3 As Integer
        Dim L4 As Integer
        Dim serverFileWriter As StreamWriter
        Dim iID As Integer

        ' Returns the new special ID, or -1 on failure. The counter advances and the special index
        ' line is written before the file, so a failed save still uses up its ID.
        On Error GoTo Err
        'I loaded a special information file with the same ID - we thus need to
        'lookup the original ID of the loaded file and save details ABOUT
        'this file under that file's ID (i.e. make the id of this file the file index
        'of the file that bot loaded to find special information and retrieve)
        'Save details of this special file into the special index
        igLastSavedSpecialInformationFileID += 1
        SaveInfoToSpecialIndexFile(sType)

        iID = igLastSavedSpecialInformationFileID

        ' Uses the same digit split as pages, but under an sp-prefixed top folder: special ID 5
        ' gives sp0\0\0\5.txt.
        L1 = Int(iID / 1000000) 'Integral division
        L2 = Int((iID Mod 1000000) / 10000) 'Integral division
        L3 = Int((iID Mod 10000) / 100) 'Integral division
        L4 = (iID Mod 100)
        'Work out save path
        sPath = "sp" & Format(L1, "") & "\" & Format(L2, "") & "\" & Format(L3, "") & "\" & Format(L4, "") & ".txt"

        'If new directory, make it
        'Save files are numbered from 00->99, 00->99, 00->99
        'This will often result in partial doubling but it shouldn't give us a problem
        'because the desk deep folder fills first and we don't need to go back to
        'the top to add more files

        '4,000,000
        'Only make folder at start if it doesn't exist
        On Error Resume Next
        'First ALWAYS make L2 because L1 MUST exist to be approveable
        'As L2 is 1/100th the number of pages, this should be quick
        If L4 = 0 Then
            ' As with pages, folders are only made for IDs ending in 00.
            If L3 = 0 Then
                If L2 = 0 Then
                    Directory.CreateDirectory(sgRootSavePath & "sp" & Format(L1, "") & "\")
                End If
                Directory.CreateDirectory(sgRootSavePath & "sp" & Format(L1, "") & "\" & Format(L2, "") & "\")
            End If
            Directory.CreateDirectory(sgRootSavePath & "sp" & Format(L1, "") & "\" & Format(L2, "") & "\" & Format(L3, "") & "\")
        End If

        ' Save the text to the file
        ' Create a file
        On Error GoTo Err
        If bgSpecifyDataSaveEncoding = True Then
            serverFileWriter = New StreamWriter(sgRootSavePath & sPath, False, egDataSaveEncoding)
        Else
            serverFileWriter = New StreamWriter(sgRootSavePath & sPath, False)
        End If
        serverFileWriter.WriteLine("<DOC>")
        ' No DOCDATE line is written here, unlike in page files.
        serverFileWriter.WriteLine("<DOCNO>sp" & Format(iID, "") & "</DOCNO>")

        serverFileWriter.WriteLine("<DOCHDR>")
        serverFileWriter.WriteLine(sType)
        serverFileWriter.WriteLine("</DOCHDR>")
        serverFileWriter.WriteLine(sInformation)

        serverFileWriter.WriteLine("</DOC>")
        serverFileWriter.Close()

        i_SaveSpecialInformation = iID
        Exit Function
Err:
        Debug.WriteLine("FILE SAVE ERROR " & httpClass.sgURL)
        i_SaveSpecialInformation = -1
    End Function


End Module
