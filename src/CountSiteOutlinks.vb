''' <summary>
''' Counts how often each outlink target URL appears in link-structure text files and writes the
''' targets with their counts to an output file, largest first. In these files, lines starting with
''' a tab are targets and other lines are page headers. The public subs fill four parallel
''' module-level arrays (URL text, count, and less/more links of a search tree) through one of the
''' loader subs, hand them to the frequency printer, then reset the totals and release the arrays.
''' Because the arrays and counters are shared module state, one load-and-print run must finish
''' before another starts.
''' </summary>
Module CountSiteOutlinks

    ''' <summary>
    ''' Starting upper bound for the four parallel arrays; each holds bound+1 slots and doubles when
    ''' full.
    ''' </summary>
    Private Const INITIAL_MAX_URLS As Integer = 1000000
Private igCurrentMaxURLs As Integer
Private sgTargetURL() As String
    Private igLessPtr() As Integer
    Private igMorePtr() As Integer
    Private igTargetURLCount() As Integer
    ''' <summary>
    ''' Count of stored entries, compared with igCurrentMaxURLs to decide when the arrays must grow.
    ''' </summary>
    Private igURLTotal As Integer




    ''' <summary>
    ''' Writes target frequencies for one file, either as a single total (default) or page by page
    ''' when bPrintPagesSeparately is set; iMinLinkFreqToPrint is passed to the printer as its
    ''' cutoff.
    ''' </summary>
    Public Sub PrintOulinkFrequenciesForLinkStructureFile(ByRef sLinkStructureFileAndPath As String, ByRef sOutputFileAndPath As String, Optional ByRef iMinLinkFreqToPrint As Integer = 0, Optional ByVal bPrintPagesSeparately As Boolean = False)


        Dim swOutFile As System.IO.StreamWriter = New System.IO.StreamWriter(sOutputFileAndPath, False)
        Try
        If bPrintPagesSeparately = True Then
            ' if printing by separate pages

            Dim sr As System.IO.StreamReader = New System.IO.StreamReader(sLinkStructureFileAndPath)

            Dim sLine As String = sr.ReadLine
            Dim sTemp As String = sOutputFileAndPath & ".temp"
            ' Per-page mode copies lines into a temp file beside the output, so each block can be
            ' re-read by the same loader used for whole files.
            Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(sTemp, False)
            While sLine IsNot Nothing
                ' for each line in the file

                sw.WriteLine(sLine)
                If sLine <> "" Then
                    ' A non-empty line without a leading tab is a page header: it closes the temp
                    ' file, counts the tab lines collected in it, writes the header and then those
                    ' counts, and reopens a fresh temp file. Empty lines are copied but never
                    ' trigger this.
                    If Left(sLine, 1) <> Chr(9) Then

                        sw.Close()
                        LoadTargetsIntoTrieAndCountFrequencies(sTemp)
                        swOutFile.WriteLine(sLine)
                        PrintStringFrequencyArrayLargestFirstStreamWriter(swOutFile, sgTargetURL, igTargetURLCount, igURLTotal, iMinLinkFreqToPrint)
                        igURLTotal = 0
                        igCurrentMaxURLs = 0
                        sw = New System.IO.StreamWriter(sTemp, False)
                    End If
                End If
                sLine = sr.ReadLine
            End While

            sr.Close()
            sw.Close()
            ' The temp file is only scratch space and is removed once the input is exhausted.
            System.IO.File.Delete(sTemp)
        Else
            'printing all together
            LoadTargetsIntoTrieAndCountFrequencies(sLinkStructureFileAndPath)
            PrintStringFrequencyArrayLargestFirstStreamWriter(swOutFile, sgTargetURL, igTargetURLCount, igURLTotal, iMinLinkFreqToPrint)
            igURLTotal = 0
            igCurrentMaxURLs = 0
        End If
        Finally
            ' The Finally block closes the output file even if reading or printing throws.
            swOutFile.Close()
        End Try

        ' Releasing the arrays frees memory that can reach millions of entries between runs.
        sgTargetURL = Nothing
        igLessPtr = Nothing
        igMorePtr = Nothing
        igTargetURLCount = Nothing

    End Sub


    ''' <summary>
    ''' Like the whole-file mode, but pools target counts across every .txt file in a folder.
    ''' </summary>
    Public Sub PrintOulinkFrequenciesForAllLinkStructureFiles(ByRef sLinkStructureFolderAndPath As String, ByRef sOutputFileAndPath As String, Optional ByRef iMinLinkFreqToPrint As Integer = 0)
        LoadTargetsIntoTrieAndCountFrequencies_MultipleFiles(sLinkStructureFolderAndPath)
        Dim swOutFile As System.IO.StreamWriter = New System.IO.StreamWriter(sOutputFileAndPath, False)
        PrintStringFrequencyArrayLargestFirstStreamWriter(swOutFile, sgTargetURL, igTargetURLCount, igURLTotal, iMinLinkFreqToPrint)
        swOutFile.Close()
        igURLTotal = 0
        igCurrentMaxURLs = 0
        sgTargetURL = Nothing
        igLessPtr = Nothing
        igMorePtr = Nothing
        igTargetURLCount = Nothing

    End Sub

    Private Sub LoadTargetsIntoTrieAndCountFrequencies_MultipleFiles(ByRef sLinkStructureFolderName As String)


        igURLTotal = 0
        igCurrentMaxURLs = INITIAL_MAX_URLS

        ReDim sgTargetURL(0 To igCurrentMaxURLs)
        ReDim igLessPtr(0 To igCurrentMaxURLs)
        ReDim igMorePtr(0 To igCurrentMaxURLs)
        ReDim igTargetURLCount(0 To igCurrentMaxURLs)

        Dim sFile As String
        Dim sShortName As String
        For Each sFile In System.IO.Directory.GetFiles(sLinkStructureFolderName, "*.txt")
            ' The short name is taken after the last slash, treating / and \ alike. It is used to
            ' skip files containing target_frequencies.txt so that earlier output is not
            ' re-counted.
            sShortName = Mid(sFile, InStrRev(Replace(sFile, "/", "\"), "\") + 1)
            If InStr(sShortName, "target_frequencies.txt") < 1 Then
                Dim srLinkStructureFile As System.IO.StreamReader = New System.IO.StreamReader(sLinkStructureFolderName & "\" & sShortName)
                Dim sLine As String = srLinkStructureFile.ReadLine
                While Not sLine Is Nothing
                    If InStr(sLine, Chr(9)) = 1 Then
                        ' Before each insertion, when the stored count reaches the bound, all four
                        ' arrays double together (for example, 1,000,000 to 2,000,000) so their
                        ' indices keep matching.
                        If igURLTotal = igCurrentMaxURLs Then
                            igCurrentMaxURLs *= 2
                            ReDim Preserve sgTargetURL(0 To igCurrentMaxURLs)
                            ReDim Preserve igLessPtr(0 To igCurrentMaxURLs)
                            ReDim Preserve igMorePtr(0 To igCurrentMaxURLs)
                            ReDim Preserve igTargetURLCount(0 To igCurrentMaxURLs)
                        End If
                        ' Mid(sLine, 2) drops the leading tab, so only the URL text is stored and
                        ' counted.
                        Call i_GetTriePositionForStringAndRecordCount(Mid(sLine, 2), 1, sgTargetURL, igTargetURLCount, igLessPtr, igMorePtr, igURLTotal)
                    End If
                    sLine = srLinkStructureFile.ReadLine
                End While
                srLinkStructureFile.Close()
            End If
        Next

    End Sub
    ''' <summary>
    ''' Rebuilds the arrays from scratch on each call, so counts from any earlier load are
    ''' discarded.
    ''' </summary>
    Private Sub LoadTargetsIntoTrieAndCountFrequencies(ByRef sLinkStructureFileName As String)

        igURLTotal = 0
        igCurrentMaxURLs = INITIAL_MAX_URLS

        ReDim sgTargetURL(0 To igCurrentMaxURLs)
        ReDim igLessPtr(0 To igCurrentMaxURLs)
        ReDim igMorePtr(0 To igCurrentMaxURLs)
        ReDim igTargetURLCount(0 To igCurrentMaxURLs)

        Dim srLinkStructureFile As System.IO.StreamReader = New System.IO.StreamReader(sLinkStructureFileName)

        Dim sLine As String = srLinkStructureFile.ReadLine

        While Not sLine Is Nothing

            ' InStr returns 1 only when the tab is the first character; empty lines give 0, and
            ' header lines are skipped.
            If InStr(sLine, Chr(9)) = 1 Then
                ' if line begins with a tab (i.e., is a linked to bit
                If igURLTotal = igCurrentMaxURLs Then
                    igCurrentMaxURLs *= 2
                    ReDim Preserve sgTargetURL(0 To igCurrentMaxURLs)
                    ReDim Preserve igLessPtr(0 To igCurrentMaxURLs)
                    ReDim Preserve igMorePtr(0 To igCurrentMaxURLs)
                    ReDim Preserve igTargetURLCount(0 To igCurrentMaxURLs)
                End If
                Call i_GetTriePositionForStringAndRecordCount(Mid(sLine, 2), 1, sgTargetURL, igTargetURLCount, igLessPtr, igMorePtr, igURLTotal)
            End If
            sLine = srLinkStructureFile.ReadLine
        End While
        srLinkStructureFile.Close()

    End Sub
End Module
