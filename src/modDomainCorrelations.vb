' Builds one weighted word vector per domain from per-domain word counts, then compares domains by
' cosine similarity and measures how well given groups of domains hold together.
' MakeNormalisedDomainWordVectorModel chooses the domains, takes the excluded domains out of the
' vocabulary counts, filters the words, and writes a correlation folder. That folder holds a
' vocabulary file, a domain list and two binary files per kept domain. MakeCorrelationMatrix and
' WordSpectralAnalysis later read that folder through LoadAdjustedVocabulary and
' LoadAdjustedDomainData, whose module arrays they share. Cohesion statistics build up in private
' arrays across calls until PrintAllCorrelationsThenClearMemory writes and resets them, and
' sgDomainCorrelationsLogFileName must be set before any step that logs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Module modDomainCorrelations

    ''' <summary>
    ''' Each cohesion run is stored in its own column, numbered 0 up to this value, so the arrays
    ''' hold results from this many runs plus one.
    ''' </summary>
    Private Const MAX_DOMAIN_SIMILARITY_IDS As Short = 20

	'sites
	Public igAdjTotalNumberOfDomains As Integer
	''' <summary>
	''' Filled from the first tab-separated field of each Domain list.txt line, in the order the
	''' domains were written, so index k matches the files numbered k.
	''' </summary>
	Public sgAdjDomainNameList() As String 'domains, defining their serial and domainsite
	Public sgAdjDomainSiteName() As String 'domainsite, same index as domains
	Public igAdjDomainIDInSite() As Integer 'domain domainsiteID, same index as domains
	''' <summary>
	''' Sixth field of Domain list.txt: the domain's position in the full domain set when the folder
	''' was made.
	''' </summary>
	Public igAdjDomainNumberInFullDataSet() As Integer
	''' <summary>
	''' Group number of each adjusted domain, read by i_LoadDomainSublists; a domain missing from
	''' the groups file keeps 0, so group 0 collects the unlisted domains.
	''' </summary>
	Public igAdjDomainNameSublistID() As Integer
	''' <summary>
	''' Highest group number found in the groups file; every group loop runs from 0 up to this
	''' value.
	''' </summary>
	Public igAdjDomainNameSublistIDCount As Integer
	'data itself

    Public sgAdjVocabulary() As String
    ''' <summary>
    ''' Third column of Domain vocabulary.txt, the word's total count over the kept domains only.
    ''' </summary>
    Public igAdjVocabularyCount() As Integer
    ''' <summary>
    ''' Number of data rows in Domain vocabulary.txt, which is also the length of every dense word
    ''' vector loaded from the folder.
    ''' </summary>
    Public igAdjVocabularyTotal As Integer
    ''' <summary>
    ''' Fourth column of Domain vocabulary.txt, the number of kept domains containing the word.
    ''' </summary>
    Public igAdjVocabularyDomainFrequency() As Integer
    ''' <summary>
    ''' Path of the append-only text log written by LogDomainCorrelations; it must be set before any
    ''' method that logs is called.
    ''' </summary>
    Public sgDomainCorrelationsLogFileName As String

    ''' <summary>
    ''' Indexed (group, run): the sum over a group's domains of each domain's scaled in-group
    ''' average, so each cell ends as that group's mean in-group similarity for that run.
    ''' </summary>
    Private fgDomainInGroupSimilarity(,) As Single
    ''' <summary>
    ''' Same layout as fgDomainInGroupSimilarity, holding the mean similarity to domains outside the
    ''' group.
    ''' </summary>
    Private fgDomainOutGroupSimilarity(,) As Single
    ''' <summary>
    ''' Output file name of each run, used as the column heading when all runs are printed.
    ''' </summary>
    Private sgDomainSimilarityIDName() As String
    ''' <summary>
    ''' Column for the next cohesion run; 0 means the arrays above still need allocating.
    ''' </summary>
    Private igDomainSimilarityID As Integer
    ''' <summary>
    ''' Number of adjusted domains in each group, counted once when the arrays are allocated.
    ''' </summary>
    Private igDomainGroupSizeCount() As Integer

    ''' <summary>
    ''' Runs the whole model build in a fixed order: load full-set data, choose domains, remove
    ''' excluded domains from the word counts, choose words, then write the correlation folder.
    ''' Domains are chosen before words because the word filters use the domain counts that remain
    ''' after exclusion.
    ''' </summary>
    Public Sub MakeNormalisedDomainWordVectorModel(ByRef sDataPath As String, ByVal bInTestMode As Boolean, ByVal bIgnoreExtendedStopwords As Boolean, ByRef iMinimumDomainSize As Integer, ByRef iMinimumDomainsToUseWord As Integer, ByRef iMinimumDomainsOutToUseWord As Integer, ByRef sDomainID As String, ByRef sCorrelationID As String, ByRef iTopPercentageOfWordsToIgnore As Integer, ByRef iBottomPercentageOfWordsToIgnore As Integer, ByRef sDomainNamesGroupsFileName As String, ByVal bJustUseDomainsInFile As Boolean)
        'This makes the normalised word-weighted domain vectors

        Dim iLoop As Integer

        ' Every step below reads the full-set vocabulary and domain arrays, so these loads come
        ' first.
        InitialiseSearchEngine(sDataPath & "\")
        LoadDomainNamesForCyclist(sDataPath & "\System Files\")
        LoadDomainVocabularyCounts(sDataPath & "\System Files\")

        'load vocabs
        Dim igAdjVocabularyDomainFrequency(igVocabularyTotal) As Integer
        Dim igAdjVocabularyCount(igVocabularyTotal) As Integer
        For iLoop = 1 To igVocabularyTotal
            igAdjVocabularyDomainFrequency(iLoop) = igVocabularyDomainFrequency(iLoop)
            igAdjVocabularyCount(iLoop) = igVocabularyCount(iLoop)
        Next iLoop

        ' Use flag per full-set domain: -1 (True) keeps the domain and 0 drops it; the choosers
        ' below set the starting values.
        Dim igUseDomain(igTotalNumberOfDomains) As Integer
        System.Windows.Forms.Application.DoEvents()
        ' Either only the domains listed in the groups file are kept, or every domain is kept
        ' except those in the banned list.
        If bJustUseDomainsInFile Then
            ExcludeDomainsNotInListOrWithValueZero(sDomainNamesGroupsFileName, igUseDomain)
        Else
            CheckDomainsToSeeWhichOnesBanned(sDataPath & "\System Files\Excluded Domain Names.txt", igUseDomain)
        End If

        ' This can also drop domains smaller than iMinimumDomainSize, and it subtracts every
        ' dropped domain's words from the local counts.
        CheckDomainsToSeeWhichOnesToBeExcludedAndAdjustDomainWordCountsForAllExcludedDomains(sDataPath, igUseDomain, sDomainID, iMinimumDomainSize, igAdjVocabularyDomainFrequency, igAdjVocabularyCount)

        Dim igUseWord(igVocabularyTotal) As Integer
        Dim iToTalDomainsWithSelectedWords As Integer
        System.Windows.Forms.Application.DoEvents()

        ' Counted after the size check, so the limit on domains per word uses only the domains
        ' that will really be written.
        For iLoop = 1 To igTotalNumberOfDomains
            If igUseDomain(iLoop) Then iToTalDomainsWithSelectedWords = iToTalDomainsWithSelectedWords + 1
        Next iLoop
        ' Sets igUseWord per vocabulary word from the adjusted counts and the optional extended
        ' stopword list.
        CheckWordsInVocabularyToSeeWhichOnesToIndex(bIgnoreExtendedStopwords, sDataPath & "\System Files\extended stopwords.txt", igUseWord, iTopPercentageOfWordsToIgnore, iBottomPercentageOfWordsToIgnore, iMinimumDomainsToUseWord, iMinimumDomainsOutToUseWord, igAdjVocabularyDomainFrequency, igAdjVocabularyCount, iToTalDomainsWithSelectedWords)

        ' Writes the folder that MakeCorrelationMatrix and WordSpectralAnalysis later read.
        MakeDomainCorrelationDirectory(sDataPath, sDomainID, sCorrelationID, igUseDomain, igAdjVocabularyDomainFrequency, igUseWord, igAdjVocabularyCount, iTopPercentageOfWordsToIgnore, iBottomPercentageOfWordsToIgnore, bIgnoreExtendedStopwords, iMinimumDomainSize, iMinimumDomainsToUseWord, iMinimumDomainsOutToUseWord)


    End Sub

    ''' <summary>
    ''' Writes an N by N cosine similarity table between the folder's domains, with a line per
    ''' domain. When a groups file is given, it also writes per-domain and per-group cohesion
    ''' statistics. The folder named by sFullDataPath must come from MakeDomainCorrelationDirectory.
    ''' </summary>
    Public Sub MakeCorrelationMatrix(ByRef frmForm As System.Windows.Forms.Form, ByRef sCorrelationTestFileName As String, ByRef sFullDataPath As String, ByRef sDomainNamesGroupsFileName As String)

        Dim fCorr As Double
        Dim fV1Squared As Double
        Dim fV2Squared As Double
        Dim fVectorProduct As Double
        Dim SimilarityMatrix(,) As Single
        Dim fD1NormalisedWordFrequency() As Double
        Dim iD1Loop As Integer
        Dim iD2Loop As Integer

        ' Loads the vocabulary first, because its size is the length of the dense vector each
        ' domain is expanded into.
        LoadAdjustedVocabulary(sFullDataPath)
        LoadAdjustedDomainData(sFullDataPath & "\Domain list.txt")
        ' Writes a companion file listing domain names in matrix row order, so rows of the numeric
        ' table can be labelled.
        FileOpen(1, sCorrelationTestFileName & ".domain names.txt", OpenMode.Output)
        For iD1Loop = 1 To igAdjTotalNumberOfDomains
            PrintLine(1, sgAdjDomainNameList(iD1Loop))
        Next iD1Loop
        FileClose(1)

        ' Groups are needed only for the cohesion statistics at the end; when loading fails or the
        ' user quits, the matrix is not computed at all.
        If sDomainNamesGroupsFileName <> "" Then
            'Starts to load sublists
            If (i_LoadDomainSublists(sDomainNamesGroupsFileName) = 0) Then
                frmForm.Cursor = System.Windows.Forms.Cursors.Default
                frmForm.Text = "Aborted operation, because couldn't load groups from " & sDomainNamesGroupsFileName
                Exit Sub
            End If
        End If


        ' Kept in memory so the lower triangle can be copied from the upper one instead of being
        ' computed again.
        ReDim SimilarityMatrix(igTotalNumberOfDomains, igTotalNumberOfDomains)


        'main calcs
        ReDim fD1NormalisedWordFrequency(igAdjVocabularyTotal)
        FileOpen(1, sCorrelationTestFileName, OpenMode.Output)
        For iD1Loop = 1 To igAdjTotalNumberOfDomains
            frmForm.Text = Format(iD1Loop, "") & "/" & Format(igAdjTotalNumberOfDomains, "")
            System.Windows.Forms.Application.DoEvents()
            ' The row domain is expanded once per row; each column domain is then streamed against
            ' it without building a second vector.
            LoadDomainNormalisedWordFrequencies(sFullDataPath & "\normalised word frequency" & Format(iD1Loop, "") & ".bin", fD1NormalisedWordFrequency, fV1Squared, igAdjVocabularyTotal)
            For iD2Loop = 1 To igAdjTotalNumberOfDomains
                ' Only pairs with iD1Loop < iD2Loop read a file, so N domains need N + N(N-1)/2
                ' file reads; for N = 4 that is 4 row loads and 6 streamed comparisons.
                If iD1Loop < iD2Loop Then
                    LoadDomainNormalisedWordFrequenciesAndCalculateVectorProductAndNorm(sFullDataPath & "\normalised word frequency" & Format(iD2Loop, "") & ".bin", fD1NormalisedWordFrequency, fV2Squared, fVectorProduct)
                    ' Both stored values are vector lengths (square roots of sums of squares), so
                    ' this is the cosine. For example, weights (1,0,1) and (1,1,0) give product 1
                    ' and lengths 1.414 each, so the cosine is 0.5. A domain with no used words
                    ' has length 0 and scores 0 with every other domain.
                    If fV1Squared * fV2Squared > 0 Then
                        fCorr = fVectorProduct / fV1Squared / fV2Squared
                    Else
                        fCorr = 0
                    End If
                ElseIf iD1Loop = iD2Loop Then
                    ' The diagonal is set to 1 without reading the file, even for a domain whose
                    ' vector is empty.
                    fCorr = 1
                Else
                    ' The cosine is symmetric, and cell (iD2Loop, iD1Loop) was filled on an
                    ' earlier row.
                    fCorr = SimilarityMatrix(iD2Loop, iD1Loop)
                End If
                SimilarityMatrix(iD1Loop, iD2Loop) = fCorr
                ' Each value is followed by a tab, so every row ends with a trailing tab before
                ' the line break.
                Print(1, Format(fCorr, "0.000000000") & vbTab)
                System.Windows.Forms.Application.DoEvents()
            Next iD2Loop
            PrintLine(1)
        Next iD1Loop
        FileClose(1)

        'extra group calcs
        If sDomainNamesGroupsFileName <> "" Then CalculateAndPrintClusterCohesionStatistics(SimilarityMatrix, Left(sCorrelationTestFileName, Len(sCorrelationTestFileName) - 3) & "group corr.txt")

    End Sub

    ''' <summary>
    ''' Takes one similarity matrix and writes, for each domain, its mean similarity to its own
    ''' group and to all other domains. It also writes a per-group summary and stores the group
    ''' results in the next column of the module arrays. Each call uses one column, and
    ''' PrintAllCorrelationsThenClearMemory prints every stored column and resets the counter.
    ''' </summary>
    Public Sub CalculateAndPrintClusterCohesionStatistics(ByRef fCorrelations(,) As Single, ByRef sFilename As String)

        Dim iGroupLoop As Integer
        Dim fSim1 As Single
        Dim fSim2 As Single
        Dim iLoop1 As Integer
        Dim iLoop2 As Integer
        Dim iGroupID As Integer

        ' The arrays and group sizes are set up only on the first call after a reset, so later
        ' calls reuse the group sizes counted here.
        If igDomainSimilarityID = 0 Then 'first time run, so intialise variables..
            ReDim fgDomainInGroupSimilarity(igAdjDomainNameSublistIDCount, MAX_DOMAIN_SIMILARITY_IDS)
            ReDim fgDomainOutGroupSimilarity(igAdjDomainNameSublistIDCount, MAX_DOMAIN_SIMILARITY_IDS)
            ReDim igDomainGroupSizeCount(igAdjDomainNameSublistIDCount)
            ReDim sgDomainSimilarityIDName(MAX_DOMAIN_SIMILARITY_IDS)
            'count numbers in grups..
            For iLoop1 = 1 To igAdjTotalNumberOfDomains
                igDomainGroupSizeCount(igAdjDomainNameSublistID(iLoop1)) = igDomainGroupSizeCount(igAdjDomainNameSublistID(iLoop1)) + 1
            Next iLoop1
        End If

        sgDomainSimilarityIDName(igDomainSimilarityID) = sFilename
        FileOpen(1, sFilename, OpenMode.Output)
        PrintLine(1, "Domain" & vbTab & "GroupID" & vbTab & "InGroupAv" & vbTab & "OutGroupAv" & vbTab & "Difference")
        ' The pair loop skips the diagonal, so a domain is never counted as its own neighbour.
        For iLoop1 = 1 To igAdjTotalNumberOfDomains
            iGroupID = igAdjDomainNameSublistID(iLoop1)
            fSim1 = 0
            fSim2 = 0
            For iLoop2 = 1 To igAdjTotalNumberOfDomains
                If iLoop1 <> iLoop2 Then
                    If iGroupID = igAdjDomainNameSublistID(iLoop2) Then
                        fSim1 = fSim1 + fCorrelations(iLoop1, iLoop2)
                    Else
                        fSim2 = fSim2 + fCorrelations(iLoop1, iLoop2)
                    End If
                End If
            Next iLoop2
            ' The in-group sum covers n-1 neighbours, so dividing by (n-1) gives the domain's mean
            ' and dividing again by n makes the group's members add up to the group mean. For
            ' example, in a group of 3, neighbour similarities 0.4 and 0.6 give 1.0/2/3 = 0.1667
            ' here. A group of one keeps fSim1 at 0.
            If igDomainGroupSizeCount(iGroupID) > 1 Then fSim1 = fSim1 / (igDomainGroupSizeCount(iGroupID) - 1) / igDomainGroupSizeCount(iGroupID)
            ' Same scaling for the N-n domains outside the group. The guard leaves the raw sum
            ' when the group holds every domain (which is then 0) or is empty.
            If igDomainGroupSizeCount(iGroupID) < igAdjTotalNumberOfDomains And igDomainGroupSizeCount(iGroupID) > 0 Then fSim2 = fSim2 / (igAdjTotalNumberOfDomains - igDomainGroupSizeCount(iGroupID)) / igDomainGroupSizeCount(iGroupID)
            PrintLine(1, sgAdjDomainNameList(iLoop1) & vbTab & Format(iGroupID, "") & vbTab & Format(fSim1, "0.000000") & vbTab & Format(fSim2, "0.000000") & vbTab & Format(fSim1 - fSim2, "0.000000"))
            ' Adding each member's scaled value turns the cell into the group's mean in-group
            ' similarity for this run.
            fgDomainInGroupSimilarity(iGroupID, igDomainSimilarityID) = fgDomainInGroupSimilarity(iGroupID, igDomainSimilarityID) + fSim1
            fgDomainOutGroupSimilarity(iGroupID, igDomainSimilarityID) = fgDomainOutGroupSimilarity(iGroupID, igDomainSimilarityID) + fSim2
        Next iLoop1
        FileClose(1)

        ' The per-group summary goes beside the per-domain file: "run.group corr.txt" becomes
        ' "run.group corr.sum.txt".
        FileOpen(1, Left(sFilename, Len(sFilename) - 3) & "sum.txt", OpenMode.Output)
        PrintLine(1, "Group" & vbTab & "Size" & vbTab & "InGroupAvSim" & vbTab & "OutGroupAvSim" & vbTab & "Difference")
        For iGroupLoop = 0 To igAdjDomainNameSublistIDCount
            PrintLine(1, Format(iGroupLoop, "") & vbTab & Format(igDomainGroupSizeCount(iGroupLoop), "") & vbTab & Format(fgDomainInGroupSimilarity(iGroupLoop, igDomainSimilarityID), "0.000000") & vbTab & Format(fgDomainOutGroupSimilarity(iGroupLoop, igDomainSimilarityID), "0.000000") & vbTab & Format(fgDomainInGroupSimilarity(iGroupLoop, igDomainSimilarityID) - fgDomainOutGroupSimilarity(iGroupLoop, igDomainSimilarityID), "0.000000"))
        Next iGroupLoop
        FileClose(1)


        ' Moving to the next column means the next call writes a new run instead of adding to this
        ' one.
        igDomainSimilarityID = igDomainSimilarityID + 1


    End Sub

    ''' <summary>
    ''' Writes three tables whose rows are groups and whose columns are stored runs (in-group mean,
    ''' out-group mean and their difference), then frees the cohesion arrays. The next
    ''' CalculateAndPrintClusterCohesionStatistics call starts again from column 0. The three output
    ''' names come from sFilename with its last three characters replaced.
    ''' </summary>
    Public Sub PrintAllCorrelationsThenClearMemory(ByRef sFilename As String)

        Dim iGroupLoop As Integer
        Dim iLoop1 As Integer

        'in
        FileOpen(1, Left(sFilename, Len(sFilename) - 3) & "all_in.txt", OpenMode.Output)
        Print(1, "Group" & vbTab & "Size")
        ' Column headings are the file names saved for each run, in run order.
        For iLoop1 = 0 To igDomainSimilarityID - 1
            Print(1, vbTab & sgDomainSimilarityIDName(iLoop1))
        Next iLoop1
        PrintLine(1)
        ' Group rows run from 0, so the unlisted domains in group 0 get their own row.
        For iGroupLoop = 0 To igAdjDomainNameSublistIDCount
            Print(1, Format(iGroupLoop, "") & vbTab & Format(igDomainGroupSizeCount(iGroupLoop), ""))
            For iLoop1 = 0 To igDomainSimilarityID - 1
                Print(1, vbTab & Format(fgDomainInGroupSimilarity(iGroupLoop, iLoop1), "0.000000"))
            Next iLoop1
            PrintLine(1)
        Next iGroupLoop
        FileClose(1)

        'out
        FileOpen(1, Left(sFilename, Len(sFilename) - 3) & "all_out.txt", OpenMode.Output)
        Print(1, "Group" & vbTab & "Size")
        For iLoop1 = 0 To igDomainSimilarityID - 1
            Print(1, vbTab & sgDomainSimilarityIDName(iLoop1))
        Next iLoop1
        PrintLine(1)
        For iGroupLoop = 0 To igAdjDomainNameSublistIDCount
            Print(1, Format(iGroupLoop, "") & vbTab & Format(igDomainGroupSizeCount(iGroupLoop), ""))
            For iLoop1 = 0 To igDomainSimilarityID - 1
                Print(1, vbTab & Format(fgDomainOutGroupSimilarity(iGroupLoop, iLoop1), "0.000000"))
            Next iLoop1
            PrintLine(1)
        Next iGroupLoop
        FileClose(1)

        'diff
        FileOpen(1, Left(sFilename, Len(sFilename) - 3) & "all_diff.txt", OpenMode.Output)
        Print(1, "Group" & vbTab & "Size")
        For iLoop1 = 0 To igDomainSimilarityID - 1
            Print(1, vbTab & sgDomainSimilarityIDName(iLoop1))
        Next iLoop1
        PrintLine(1)
        For iGroupLoop = 0 To igAdjDomainNameSublistIDCount
            Print(1, Format(iGroupLoop, "") & vbTab & Format(igDomainGroupSizeCount(iGroupLoop), ""))
            For iLoop1 = 0 To igDomainSimilarityID - 1
                Print(1, vbTab & Format(fgDomainInGroupSimilarity(iGroupLoop, iLoop1) - fgDomainOutGroupSimilarity(iGroupLoop, iLoop1), "0.000000"))
            Next iLoop1
            PrintLine(1)
        Next iGroupLoop
        FileClose(1)

        ' Resetting the counter to 0 is what makes the next cohesion call allocate and count group
        ' sizes again.
        igDomainSimilarityID = 0
        Erase fgDomainInGroupSimilarity
        Erase fgDomainOutGroupSimilarity
        Erase igDomainGroupSizeCount
        Erase sgDomainSimilarityIDName

    End Sub

    ''' <summary>
    ''' Marks each full-set vocabulary word as used (-1) or not (0) from the adjusted counts. A word
    ''' is dropped when it appears in fewer than iMinimumDomainsToUseWord kept domains, or in so
    ''' many that fewer than iMinimumDomainsOutToUseWord kept domains lack it. Words from the
    ''' extended stopword list can then be removed too, and a summary of the counts goes to the log.
    ''' </summary>
    Public Sub CheckWordsInVocabularyToSeeWhichOnesToIndex(ByVal bIgnoreExtendedStopwords As Boolean, ByRef sExtendedStopwords As String, ByRef iUseWord() As Integer, ByRef iTopPercentageToIgnore As Integer, ByRef iBottomPercentageToIgnore As Integer, ByRef iMinimumDomainsToUseWord As Integer, ByRef iMinimumDomainsOutToUseWord As Integer, ByRef iAdjustedVocabularyDomainFrequency() As Integer, ByRef iAdjustedVocabularyCount() As Integer, ByRef iTotalDomainsUsed As Integer)

        Dim sTempWord As String
        Dim iTempWordID As Integer
        Dim iWordLoop As Integer
        Dim iBannedWordsOnExtendedList As Integer
        Dim iWordsInExtendedStopList As Integer
        Dim iBannedDomainsTooOften As Integer
        Dim iTooFewDomains As Integer
        Dim iTooManyDomains As Integer
        Dim iNumberOfStopWords As Integer
        Dim iStopWordLoop As Integer
        Dim sSummaryLine As String
        Dim iTabPos As Integer
        Dim sStopWord As String

        ' Forcing at least 1 means a word found in every kept domain is always dropped; its weight
        ' ln(N/df) would be ln(1) = 0 in every vector anyway.
        If iMinimumDomainsOutToUseWord = 0 Then iMinimumDomainsOutToUseWord = 1

        ' With 100 kept domains and a minimum of 5 domains without the word, this limit is 95, so
        ' a word in 96 domains is dropped and a word in 95 is kept.
        iTooManyDomains = iTotalDomainsUsed - iMinimumDomainsOutToUseWord

        For iWordLoop = 1 To igVocabularyTotal
            ' The two tests are exclusive, so each dropped word falls in exactly one of the
            ' too-few and too-many counts, and both go into the stopped total.
            If iAdjustedVocabularyDomainFrequency(iWordLoop) < iMinimumDomainsToUseWord Then
                iUseWord(iWordLoop) = False
                iBannedWordsOnExtendedList = iBannedWordsOnExtendedList + 1
                iTooFewDomains = iTooFewDomains + 1
            ElseIf iAdjustedVocabularyDomainFrequency(iWordLoop) > iTooManyDomains Then
                iUseWord(iWordLoop) = False
                iBannedWordsOnExtendedList = iBannedWordsOnExtendedList + 1
                iBannedDomainsTooOften = iBannedDomainsTooOften + 1
            Else
                iUseWord(iWordLoop) = True
            End If
        Next iWordLoop


        ' Each stopword line may carry extra tab-separated fields; only the text before the first
        ' tab is looked up.
        If bIgnoreExtendedStopwords Then
            FileOpen(1, sExtendedStopwords, OpenMode.Input)
            Do While Not EOF(1)
                iTempWordID = 0
                iStopWordLoop = iStopWordLoop + 1
                sTempWord = LineInput(1)
                iTabPos = InStr(sTempWord, vbTab)
                If iTabPos > 0 Then
                    sStopWord = Left(sTempWord, iTabPos - 1)
                Else
                    sStopWord = sTempWord
                End If
                ' Looks the word up in the full sorted vocabulary; a result above 0 is its index,
                ' and a word not in the vocabulary is skipped.
                iTempWordID = i_FindStringPositionInSortedArray(sStopWord, sgVocabulary, 1, igVocabularyTotal)
                If iTempWordID > 0 Then
                    ' Words already stopped are not counted again in the total, but every match is
                    ' counted in iWordsInExtendedStopList.
                    If iUseWord(iTempWordID) Then
                        iUseWord(iTempWordID) = False
                        iBannedWordsOnExtendedList = iBannedWordsOnExtendedList + 1
                    End If
                    iWordsInExtendedStopList = iWordsInExtendedStopList + 1
                End If
            Loop
            FileClose(1)
        End If

        If iTopPercentageToIgnore > 0 Then MsgBox("CheckWordsInVocabularyToSeeWhichOnesToIndex\IgnoreTopWords not coded yet")
        If iBottomPercentageToIgnore > 0 Then MsgBox("CheckWordsInVocabularyToSeeWhichOnesToIndex\IgnoreBottomWords not coded yet")

        ' The summary shows the too-many limit both as a count and as the "out of" minimum, so the
        ' log records the thresholds as they were applied.
        sSummaryLine = Format(iBannedWordsOnExtendedList, "###,##0") & " words stopped from vocabulary out of " & Format(igVocabularyTotal, "###,##0") & vbCrLf & Format(iTooFewDomains, "###,##0") & " words were in too few (<" & Format(iMinimumDomainsToUseWord, "") & ") domains " & vbCrLf & Format(iBannedDomainsTooOften, "###,##0") & " words were in too many (>" & Format(iTooManyDomains, "") & ", i.e. out of <" & Str(iMinimumDomainsOutToUseWord) & " from" & Str(iTotalDomainsUsed) & ") domains " & vbCrLf & Format(iWordsInExtendedStopList, "###,##0") & " words were in the extended stoplist (double counting with above categories) out of" & Str(iStopWordLoop) & " stopwords."
        LogDomainCorrelations(sSummaryLine)

    End Sub
    ''' <summary>
    ''' Starts with every full-set domain kept, then drops each domain named in the first field of a
    ''' line in the exclusions file. Names are compared exactly, and only the first matching domain
    ''' is dropped. A missing file is logged and nothing is excluded.
    ''' </summary>
    Private Sub CheckDomainsToSeeWhichOnesBanned(ByRef sExcludedDomainNames As String, ByRef iUseDomain() As Integer)

        Dim iDomLoop1 As Integer
        Dim sDomainSite As String
        Dim sDomain As String
        Dim iBannedCount As Integer
        ' Static, so the warning about unknown names is shown once for the whole program run, not
        ' once per call.
        Static iNotInListFormnamecount As Integer
        Dim sTempString As String

        For iDomLoop1 = 1 To igTotalNumberOfDomains
            ' -1 is VB True, so the later "If iUseDomain(...)" tests treat every domain as kept
            ' until a match sets it to 0.
            iUseDomain(iDomLoop1) = -1
        Next iDomLoop1

        If Not System.IO.File.Exists(sExcludedDomainNames) Then
            sTempString = "No list of excluded domain names at: " & sExcludedDomainNames & " so not using."
            LogDomainCorrelations(sTempString)
            Beep()
        Else
            FileOpen(1, sExcludedDomainNames, OpenMode.Input)
            Do While Not EOF(1)
                sDomain = LineInput(1)
                ' A line with a tab gives the text before it; a blank line gives "" and is
                ' skipped.
                If InStr(sDomain, vbTab) > 0 Then
                    sDomainSite = Left(sDomain, InStr(sDomain, vbTab) - 1)
                ElseIf sDomain <> "" Then
                    sDomainSite = sDomain
                Else
                    sDomainSite = ""
                End If
                If sDomainSite <> "" Then
                    For iDomLoop1 = 1 To igTotalNumberOfDomains
                        ' Clearing sDomainSite after a match is how the check below tells found
                        ' names from unknown ones.
                        If sDomainSite = sgDomainNameList(iDomLoop1) Then
                            iUseDomain(iDomLoop1) = False
                            sDomainSite = ""
                            iBannedCount = iBannedCount + 1
                            Exit For
                        End If
                    Next iDomLoop1
                    If sDomainSite <> "" Then
                        If iNotInListFormnamecount = 0 Then MsgBox("Excluded domain not found in list! <" & sDomainSite & ">. This message will not be given again.")
                        iNotInListFormnamecount = iNotInListFormnamecount + 1
                    End If
                End If
            Loop
            FileClose(1)
            sTempString = Format(iBannedCount, "") & " domains excluded from list at: " & sExcludedDomainNames
            LogDomainCorrelations(sTempString)
        End If

    End Sub

    ''' <summary>
    ''' The opposite of CheckDomainsToSeeWhichOnesBanned: starts with every domain dropped and keeps
    ''' only domains listed in the groups file. A line of the form "name&lt;tab&gt;value" is skipped
    ''' when the value reads as 0. A line with no tab is always used. A missing file ends the whole
    ''' program.
    ''' </summary>
    Private Sub ExcludeDomainsNotInListOrWithValueZero(ByRef sDomainNamesGroupsFileName As String, ByRef iUseDomain() As Integer)

        Dim iDomLoop1 As Integer
        Dim sDomainSite As String
        Dim sDomain As String
        Dim iUsedDomainsCount As Integer
        Static iNotInListFormnamecount As Integer
        Dim sTempString As String
        Dim iVal As Integer

        ' 0 is VB False, so a domain not named in the file stays out of the model.
        For iDomLoop1 = 1 To igTotalNumberOfDomains
            iUseDomain(iDomLoop1) = False
        Next iDomLoop1

        ' End stops the program at once after logging, so no later step runs without a domain
        ' list.
        If Not System.IO.File.Exists(sDomainNamesGroupsFileName) Then
            sTempString = "No list of domain names at: " & sDomainNamesGroupsFileName & " so finishing!"
            LogDomainCorrelations(sTempString)
            Beep()
            End
        End If
        FileOpen(1, sDomainNamesGroupsFileName, OpenMode.Input)
        Do While Not EOF(1)
            sDomain = LineInput(1)
            If InStr(sDomain, vbTab) > 0 Then
                sDomainSite = Left(sDomain, InStr(sDomain, vbTab) - 1)
                ' Val turns non-numeric text into 0, so "siteA<tab>0" and "siteA<tab>x" are both
                ' skipped while "siteA<tab>3" is used.
                If Val(Mid(sDomain, InStr(sDomain, vbTab) + 1)) = 0 Then
                    iVal = 0
                Else
                    iVal = -1
                End If
            ElseIf sDomain <> "" Then
                sDomainSite = sDomain
                iVal = -1
            Else
                sDomainSite = ""
                iVal = -1
            End If
            ' iVal is -1 for every line that should be kept, so only named, non-zero lines are
            ' searched for.
            If sDomainSite <> "" And iVal = -1 Then
                For iDomLoop1 = 1 To igTotalNumberOfDomains
                    If sDomainSite = sgDomainNameList(iDomLoop1) Then
                        iUseDomain(iDomLoop1) = True
                        sDomainSite = ""
                        iUsedDomainsCount = iUsedDomainsCount + 1
                        Exit For
                    End If
                Next iDomLoop1
                If sDomainSite <> "" Then
                    If iNotInListFormnamecount = 0 Then MsgBox("Wanted domain not found in list! <" & sDomainSite & ">. This message will not be given again.")
                    iNotInListFormnamecount = iNotInListFormnamecount + 1
                End If
            End If
        Loop
        FileClose(1)
        sTempString = Format(iUsedDomainsCount, "") & " domains used from list at: " & sDomainNamesGroupsFileName
        LogDomainCorrelations(sTempString)

    End Sub

    ''' <summary>
    ''' Drops kept domains whose loaded size is below iMinimumDomainSize, then subtracts every
    ''' dropped domain's word counts from the adjusted arrays. After it runs, the adjusted domain
    ''' frequency and count of each word cover only the kept domains, which the word filters and the
    ''' weights depend on.
    ''' </summary>
    Private Sub CheckDomainsToSeeWhichOnesToBeExcludedAndAdjustDomainWordCountsForAllExcludedDomains(ByRef sDataRoot As String, ByRef iUseDomain() As Integer, ByRef sDomainID As String, ByRef iMinimumDomainSize As Integer, ByRef iAdjustedVocabularyDomainFrequency() As Integer, ByRef iAdjustedVocabularyCount() As Integer)

        Dim iDomLoop As Integer
        Dim iWordLoop As Integer
        Dim iDomainSize As Integer
        Dim iTempDomainSize As Integer
        Dim igWebLogWordFrequency(igVocabularyTotal) As Integer
        Dim iAlreadyLoaded As Integer

        For iDomLoop = 1 To igTotalNumberOfDomains
            ' iAlreadyLoaded records whether the word counts were already loaded, so an excluded
            ' domain's file is not read twice.
            iAlreadyLoaded = False
            ' The word counts are loaded only to check a domain's size, so domains already dropped
            ' skip this and are loaded once below.
            If iUseDomain(iDomLoop) Then
                iAlreadyLoaded = True
                iTempDomainSize = i_LoadDomainWordFrequency(sDataRoot & "\" & sgDomainSiteName(iDomLoop) & "\domains" & sDomainID & "\domainindex" & Format(igDomainIDInSite(iDomLoop), "") & ".bin", igWebLogWordFrequency)
                ' A domain that fails the size check falls into the block below in the same pass
                ' and is subtracted immediately.
                If iTempDomainSize < iMinimumDomainSize Then iUseDomain(iDomLoop) = False
            End If
            ' A domain dropped before this method and one dropped just above both reach here;
            ' iAlreadyLoaded prevents a second read of the same file.
            If Not iUseDomain(iDomLoop) Then
                If Not iAlreadyLoaded Then iTempDomainSize = i_LoadDomainWordFrequency(sDataRoot & "\" & sgDomainSiteName(iDomLoop) & "\domains" & sDomainID & "\domainindex" & Format(igDomainIDInSite(iDomLoop), "") & ".bin", igWebLogWordFrequency)
                For iWordLoop = 1 To igVocabularyTotal
                    If igWebLogWordFrequency(iWordLoop) > 0 Then
                        ' A word present in the domain loses one domain from its frequency and
                        ' loses the domain's whole count from its total.
                        iAdjustedVocabularyDomainFrequency(iWordLoop) = iAdjustedVocabularyDomainFrequency(iWordLoop) - 1
                        iAdjustedVocabularyCount(iWordLoop) = iAdjustedVocabularyCount(iWordLoop) - igWebLogWordFrequency(iWordLoop)
                    End If
                Next iWordLoop
            End If
        Next iDomLoop

        'check adjusted counts
        For iWordLoop = 1 To igVocabularyTotal
            ' A negative value means the full-set counts and the per-domain files disagree; it is
            ' reported but not corrected.
            If iAdjustedVocabularyDomainFrequency(iWordLoop) < 0 Then MsgBox("Error with less than zero iAdjustedVocabularyDomainFrequency in CheckDomainsToSeeWhichOnesToBeExcludedAndAdjustDomainWordCountsForAllExcludedDomains!")
            If iAdjustedVocabularyCount(iWordLoop) < 0 Then MsgBox("Error with less than zero iAdjustedVocabularyCount in CheckDomainsToSeeWhichOnesToBeExcludedAndAdjustDomainWordCountsForAllExcludedDomains!")
        Next iWordLoop

    End Sub

    ''' <summary>
    ''' Writes the correlation folder: a creation info file, the used vocabulary, a domain list, and
    ''' two binary files per kept domain numbered 1, 2, 3 in kept order. Domain k.bin holds raw
    ''' counts. Normalised word frequency k.bin holds weights tf/maxtf * ln(N/df) with the vector
    ''' length at the end. Word IDs in both files are positions among used words, matching the rows
    ''' of Domain vocabulary.txt.
    ''' </summary>
    Private Sub MakeDomainCorrelationDirectory(ByRef sDataPath As String, ByRef sDomainID As String, ByRef sCorrelationID As String, ByRef iUseDomain() As Integer, ByRef iAdjustedVocabularyDomainFrequency() As Integer, ByRef iUseWord() As Integer, ByRef iAdjustedVocabularyCount() As Integer, ByRef iTopPercentageOfWordsToIgnore As Integer, ByRef iBottomPercentageOfWordsToIgnore As Integer, ByVal bIgnoreExtendedStopwords As Boolean, ByRef iMinimumDomainSize As Integer, ByRef iMinimumDomainsToUseWord As Integer, ByRef iMinimumDomainsOutToUseWord As Integer)

        Dim igWebLogWordFrequency() As Integer
        Dim iTotalWordsUsed As Integer
        Dim iDomLoop As Integer
        Dim sCorrelationPath As String
        Dim fNormalisedWordFrequency As Double
        Dim fNorm As Double
        Dim iTotalDomainsUsed As Integer
        Dim iDomainFileNumber As Integer
        Dim iTempDomainSize As Integer
        Dim iUniqueWordsUsedInDomain As Integer
        Dim iMaxWordVelocity As Integer
        Dim iWordLoop As Integer
        Dim iTotalUniqueWordsUsed As Integer
        Dim iWordSpectrumMap() As Integer
        Dim iDomainWordCount() As Integer

        ' The folder name joins the domain set ID and the correlation ID, so different settings
        ' can sit side by side under System Files.
        sCorrelationPath = sDataPath & "\System Files\domain" & sDomainID & sCorrelationID

        ' Any answer other than Yes ends the program, so an existing folder is never partly
        ' overwritten.
        If System.IO.Directory.Exists(sCorrelationPath) Then
            iTempDomainSize = MsgBox("Directory Exists: " & sCorrelationPath & ". Do you wish to overwrite?", MsgBoxStyle.YesNoCancel)
            If iTempDomainSize <> MsgBoxResult.Yes Then End
            ' Deleting the old files means every file in the folder comes from this run.
            Kill(sCorrelationPath & "\*.*")
        Else
            System.IO.Directory.CreateDirectory(sCorrelationPath)
        End If


        ' Records the settings used, so a folder can be matched to its parameters later.
        FileOpen(1, sCorrelationPath & "\" & "creation info.txt", OpenMode.Output)
        PrintLine(1, "TopPercentageOfWordsToIgnore" & Str(iTopPercentageOfWordsToIgnore))
        PrintLine(1, "BottomPercentageOfWordsToIgnore" & Str(iBottomPercentageOfWordsToIgnore))
        PrintLine(1, "IgnoreExtendedStopwords " & Str(bIgnoreExtendedStopwords))
        PrintLine(1, "MinimumDomainSize" & Str(iMinimumDomainSize))
        PrintLine(1, "MinimumDomainsToUseWord" & Str(iMinimumDomainsToUseWord))
        PrintLine(1, "MinimumDomainsOutToUseWord" & Str(iMinimumDomainsOutToUseWord))
        PrintLine(1, "Folder " & sDataPath)
        PrintLine(1, "Date " & Format(VB.DateAndTime.Now, "General Date"))
        FileClose(1)

        ' Rows follow full-set vocabulary order and only used words are written, so data row k is
        ' the word with spectrum ID k; LoadAdjustedVocabulary depends on this.
        FileOpen(1, sCorrelationPath & "\" & "Domain vocabulary.txt", OpenMode.Output)
        PrintLine(1, "Word" & vbTab & "Total Freq" & vbTab & "Adjusted Freq" & vbTab & "Domains with word" & vbTab & "ID in main set")
        For iTempDomainSize = 1 To igVocabularyTotal
            If iUseWord(iTempDomainSize) Then
                PrintLine(1, sgVocabulary(iTempDomainSize) & vbTab & Format(igVocabularyCount(iTempDomainSize), "") & vbTab & Format(iAdjustedVocabularyCount(iTempDomainSize), "") & vbTab & Format(iAdjustedVocabularyDomainFrequency(iTempDomainSize), "") & vbTab & Format(iTempDomainSize, ""))
            End If
        Next iTempDomainSize
        FileClose(1)

        For iDomLoop = 1 To igTotalNumberOfDomains
            If iUseDomain(iDomLoop) Then
                iTotalDomainsUsed = iTotalDomainsUsed + 1
            End If
        Next iDomLoop

        'initialise
        ReDim igWebLogWordFrequency(igVocabularyTotal)
        ' Dense per-word arrays over the full vocabulary; iDomainWordCount is allocated here but
        ' nothing below reads it.
        ReDim iWordSpectrumMap(igVocabularyTotal)
        ReDim iDomainWordCount(igVocabularyTotal)

        ' Running count of used words, giving each used word its 1-based position. For use flags
        ' T,F,T,T,F the map is 1,1,2,3,3; the repeated values belong to unused words, which are
        ' never looked up.
        For iWordLoop = 1 To igVocabularyTotal
            If iUseWord(iWordLoop) Then iUniqueWordsUsedInDomain = iUniqueWordsUsedInDomain + 1
            iWordSpectrumMap(iWordLoop) = iUniqueWordsUsedInDomain
        Next iWordLoop

        ' File number 3 stays open across the domain loop so one line per kept domain can be
        ' added, while numbers 1 and 2 are opened and closed per domain.
        FileOpen(3, sCorrelationPath & "\" & "Domain list.txt", OpenMode.Output)
        For iDomLoop = 1 To igTotalNumberOfDomains
            If iUseDomain(iDomLoop) Then
                iDomainFileNumber = iDomainFileNumber + 1


                'get web log word frequency
                iTempDomainSize = i_LoadDomainWordFrequency(sDataPath & "\" & sgDomainSiteName(iDomLoop) & "\domains" & sDomainID & "\domainindex" & Format(igDomainIDInSite(iDomLoop), "") & ".bin", igWebLogWordFrequency)

                ' These totals count only used words, so a domain's size here can be smaller than
                ' the size checked earlier.
                iTotalUniqueWordsUsed = 0
                iTotalWordsUsed = 0
                iMaxWordVelocity = 0
                For iWordLoop = 1 To igVocabularyTotal
                    If iUseWord(iWordLoop) Then
                        If igWebLogWordFrequency(iWordLoop) > 0 Then
                            iTotalUniqueWordsUsed = iTotalUniqueWordsUsed + 1
                            iTotalWordsUsed = iTotalWordsUsed + igWebLogWordFrequency(iWordLoop)
                            If igWebLogWordFrequency(iWordLoop) > iMaxWordVelocity Then iMaxWordVelocity = igWebLogWordFrequency(iWordLoop)
                        End If
                    End If
                Next iWordLoop

                ' Line k of Domain list.txt: the domain, its used unique and total words (as in the
                ' header of file k), its site, its ID in the site and its number in the full set.
                PrintLine(3, sgDomainNameList(iDomLoop) & vbTab & Format(iTotalUniqueWordsUsed, "") & vbTab & Format(iTotalWordsUsed, "") & vbTab & sgDomainSiteName(iDomLoop) & vbTab & Format(igDomainIDInSite(iDomLoop), "") & vbTab & Format(iDomLoop, ""))

                'normalise by domain with MAXIMUM word frequency
                If iMaxWordVelocity = 0 Then iMaxWordVelocity = 1

                ' Both per-domain files take the number of the domain's kept position, not its
                ' full-set index, so file k matches line k of Domain list.txt.
                FileOpen(1, sCorrelationPath & "\" & "Domain" & Format(iDomainFileNumber, "") & ".bin", OpenMode.Binary, OpenAccess.Write)
                FileOpen(2, sCorrelationPath & "\" & "normalised word frequency" & Format(iDomainFileNumber, "") & ".bin", OpenMode.Binary, OpenAccess.Write)
                ' Both files start with the same three Integers: used unique words, used total
                ' words, and the largest used word count. Readers use the first as the number of
                ' pairs that follow.
                FilePut(1, iTotalUniqueWordsUsed)
                FilePut(1, iTotalWordsUsed)
                FilePut(1, iMaxWordVelocity)
                FilePut(2, iTotalUniqueWordsUsed)
                FilePut(2, iTotalWordsUsed)
                FilePut(2, iMaxWordVelocity)

                fNorm = 0
                For iWordLoop = 1 To igVocabularyTotal
                    If iUseWord(iWordLoop) Then
                        If igWebLogWordFrequency(iWordLoop) > 0 Then
                            ' One pair per used word with a nonzero count: its spectrum ID and, in
                            ' this file, its raw count as an Integer.
                            FilePut(1, iWordSpectrumMap(iWordLoop))

                            'raw word count frequency
                            FilePut(1, igWebLogWordFrequency(iWordLoop))

                            'normalised word count frequency
                            fNormalisedWordFrequency = igWebLogWordFrequency(iWordLoop) / iMaxWordVelocity * Math.Log(iTotalDomainsUsed / iAdjustedVocabularyDomainFrequency(iWordLoop))

                            'sum squares of freq for the norm vector PER DOMAIN!
                            fNorm = fNorm + fNormalisedWordFrequency * fNormalisedWordFrequency

                            ' The weight is tf divided by the domain's largest count, times
                            ' ln(kept domains / domains with the word). For example, a count of 6
                            ' with a maximum of 12 and a word in 10 of 100 domains gives 0.5 *
                            ' 2.302585 = 1.151293.
                            FilePut(2, iWordSpectrumMap(iWordLoop))
                            FilePut(2, fNormalisedWordFrequency)
                        End If
                    End If
                Next iWordLoop

                'norm of vector
                fNorm = Math.Sqrt(fNorm)

                'save norm
                FilePut(2, fNorm)
                ' The square root of the summed squares was written just before closing, so the
                ' file ends with the vector length after the pairs.
                FileClose(2)

                FileClose(1)

            End If 'If iUseDomain(iDomLoop) Then
        Next iDomLoop
        ' Closed only after every kept domain has its line.
        FileClose(3)

    End Sub

    ''' <summary>
    ''' Reads Domain list.txt into the sgAdj/igAdj domain arrays. The file is skipped if it is the
    ''' same one read on the last call, since the static name keeps the previous load valid.
    ''' </summary>
    Public Sub LoadAdjustedDomainData(ByRef sDomainListFileName As String)

        Dim sTemp As String
        Dim iTab As Integer
        Dim iTab2 As Integer
        Dim icounter As Integer
        Static sLastDomainListFilename As String

        ' StrComp gives a nonzero result when the names differ (including the first call, when the
        ' static is still empty), so equal names skip the reload.
        If VB.StrComp(sLastDomainListFilename, sDomainListFileName) Then
            igAdjTotalNumberOfDomains = 0
            FileOpen(1, sDomainListFileName, OpenMode.Input)
            Do While Not EOF(1)
                sTemp = LineInput(1)
                If sTemp <> "" Then
                    igAdjTotalNumberOfDomains = igAdjTotalNumberOfDomains + 1
                End If
            Loop
            FileClose(1)

            ' A first pass counts non-empty lines and the second reads that many lines from the
            ' top, which depends on the lines being written without blank lines between them, as
            ' MakeDomainCorrelationDirectory writes them.
            ReDim sgAdjDomainNameList(igAdjTotalNumberOfDomains)
            ReDim sgAdjDomainSiteName(igAdjTotalNumberOfDomains)
            ReDim igAdjDomainIDInSite(igAdjTotalNumberOfDomains)
            ReDim igAdjDomainNumberInFullDataSet(igAdjTotalNumberOfDomains)
            ReDim igAdjVocabularyDomainFrequency(igAdjTotalNumberOfDomains)
            FileOpen(1, sDomainListFileName, OpenMode.Input)
            For icounter = 1 To igAdjTotalNumberOfDomains
                sTemp = LineInput(1)
                iTab = InStr(sTemp, vbTab)
                ' Each line splits on tabs: name, unique words, total words, site, ID in site,
                ' full-set number. The third field is stepped over.
                sgAdjDomainNameList(icounter) = Left(sTemp, iTab - 1)
                iTab2 = InStr(iTab + 1, sTemp, vbTab)
                igAdjVocabularyDomainFrequency(icounter) = Val(Mid(sTemp, iTab + 1, iTab2 - iTab - 1))
                iTab = iTab2
                iTab2 = InStr(iTab + 1, sTemp, vbTab)
                iTab = iTab2
                iTab2 = InStr(iTab + 1, sTemp, vbTab)
                sgAdjDomainSiteName(icounter) = Mid(sTemp, iTab + 1, iTab2 - iTab - 1)
                iTab = iTab2
                iTab2 = InStr(iTab + 1, sTemp, vbTab)
                igAdjDomainIDInSite(icounter) = Val(Mid(sTemp, iTab + 1, iTab2 - iTab - 1))
                ' The last field has no tab after it, so it is taken from the final tab to the end
                ' of the line.
                igAdjDomainNumberInFullDataSet(icounter) = Val(Mid(sTemp, iTab2 + 1))
            Next icounter
            FileClose(1)
            sLastDomainListFilename = sDomainListFileName
        End If

    End Sub

    ''' <summary>
    ''' Expands one normalised frequency file into a dense vector indexed by spectrum ID and returns
    ''' the stored vector length in fNorm. Words absent from the domain are left as 0, which the
    ''' dot-product streamer uses to skip them.
    ''' </summary>
    Private Sub LoadDomainNormalisedWordFrequencies(ByRef sFilename As String, ByRef fWordFreqNormalised() As Double, ByRef fNorm As Double, ByRef iVectorLength As Integer)

        Dim fWordFreqNorm As Double
        Dim iHoldMaxWordVelocity As Integer
        Dim iHoldUniqueWordsUsedInAllDomains As Integer
        Dim iHoldTotalWordsUsedInDomain As Integer
        Dim iWordSpectrumID As Integer
        Dim iWordLoop As Integer

        'initialise
        For iWordLoop = 1 To iVectorLength
            ' Zeroing first is required because the same array is reused for every domain, and
            ' only words present in this file are overwritten.
            fWordFreqNormalised(iWordLoop) = 0
        Next iWordLoop

        FileOpen(2, sFilename, OpenMode.Binary, OpenAccess.Read)
        FileGet(2, iHoldUniqueWordsUsedInAllDomains)
        FileGet(2, iHoldTotalWordsUsedInDomain)
        FileGet(2, iHoldMaxWordVelocity)
        ' The pair count comes from the file's first Integer; the next two header Integers are
        ' read only to move past them.
        For iWordLoop = 1 To iHoldUniqueWordsUsedInAllDomains
            FileGet(2, iWordSpectrumID)
            FileGet(2, fWordFreqNorm)
            If iWordSpectrumID = 0 Then MsgBox("Error loading " & sFilename & " at word" & Str(iWordLoop) & " out of" & Str(iHoldUniqueWordsUsedInAllDomains))
            ' A spectrum ID of 0 is reported, and the weight still lands in element 0, outside the
            ' 1-based word range.
            fWordFreqNormalised(iWordSpectrumID) = fWordFreqNorm
        Next iWordLoop
        FileGet(2, fNorm)
        FileClose(2)

    End Sub
    ''' <summary>
    ''' Streams a second domain's normalised file against a dense vector filled by
    ''' LoadDomainNormalisedWordFrequencies. It returns the dot product in fVectorProduct and that
    ''' domain's stored length in fNorm. Only the second domain's nonzero words are visited, so the
    ''' cost follows that file's pair count and not the vocabulary size.
    ''' </summary>
    Private Sub LoadDomainNormalisedWordFrequenciesAndCalculateVectorProductAndNorm(ByRef sFilename As String, ByRef fWordFreqNormalised() As Double, ByRef fNorm As Double, ByRef fVectorProduct As Double)

        Dim fWordFreqNorm As Double
        Dim iHoldUniqueWordsUsedInAllDomains As Integer
        Dim iN2 As Integer
        Dim iMaxWordVelocity2 As Integer
        Dim iWordSpectrumID2 As Integer
        Dim iWordLoop2 As Integer

        fVectorProduct = 0
        FileOpen(2, sFilename, OpenMode.Binary, OpenAccess.Read)
        FileGet(2, iHoldUniqueWordsUsedInAllDomains)
        FileGet(2, iN2)
        FileGet(2, iMaxWordVelocity2)
        For iWordLoop2 = 1 To iHoldUniqueWordsUsedInAllDomains
            FileGet(2, iWordSpectrumID2)
            FileGet(2, fWordFreqNorm)
            If iWordSpectrumID2 = 0 Then MsgBox("Error loading " & sFilename & " at word" & Str(iWordLoop2) & " out of" & Str(iHoldUniqueWordsUsedInAllDomains))
            ' Skipping words that are zero in the dense vector gives the same sum with fewer
            ' multiplications.
            If fWordFreqNormalised(iWordSpectrumID2) <> 0 Then fVectorProduct = fVectorProduct + (fWordFreqNormalised(iWordSpectrumID2) * fWordFreqNorm)
        Next iWordLoop2
        ' The length is the Double written after the last pair, so all pairs must be read before
        ' it.
        FileGet(2, fNorm)
        FileClose(2)

    End Sub
    ''' <summary>
    ''' Builds, for each group and word, the mean of that word's weight over the group's domains
    ''' after each domain vector is scaled to length 1. The table is written to sResultsFileName.
    ''' When iDoCMI is nonzero, it also writes per-group contrast scores (.CMI.txt), those scores
    ''' times domain frequency less one (.CDI.txt), and their summed absolute values (.CDF.txt). The
    ''' adjusted vocabulary, domain list and groups must already be loaded.
    ''' </summary>
    Public Sub WordSpectralAnalysis(ByRef sSystemDomainSubdirectory As String, ByRef sResultsFileName As String, ByRef iDoCMI As Integer)

        Dim fNorm As Double
        Dim iTotal As Integer
        Dim iD As Integer
        Dim iD2 As Integer
        Dim iDomLoop As Integer
        Dim fOtherGroupsSum As Double
        Dim ifreq() As Double
        Dim fD(,) As Double
        Dim iDomainsInDataset() As Integer
        Dim iGroupLoop As Integer

        ' Rows are groups 0 up to the highest group ID, and columns are adjusted word IDs.
        ReDim fD(igAdjDomainNameSublistIDCount, igAdjVocabularyTotal)
        'array to get current domain word frequencies into
        ReDim ifreq(igAdjVocabularyTotal)
        ReDim iDomainsInDataset(igAdjDomainNameSublistIDCount)

        ' Files are read in domain order 1 to N, the same numbering used for the group IDs loaded
        ' from Domain list.txt.
        For iDomLoop = 1 To igAdjTotalNumberOfDomains

            'load frequencies
            LoadDomainNormalisedWordFrequencies(sSystemDomainSubdirectory & "\normalised word frequency" & Format(iDomLoop, "") & ".bin", ifreq, fNorm, igAdjVocabularyTotal)
            'count the domains in each group
            iDomainsInDataset(igAdjDomainNameSublistID(iDomLoop)) = iDomainsInDataset(igAdjDomainNameSublistID(iDomLoop)) + 1
            'sum the norm-weighted word frequencies for each group
            For iD2 = 1 To igAdjVocabularyTotal
                ' Weights are never negative, and the > 0 test means a domain with length 0 (no
                ' positive weights) is never divided by.
                If ifreq(iD2) > 0 Then
                    fD(igAdjDomainNameSublistID(iDomLoop), iD2) = fD(igAdjDomainNameSublistID(iDomLoop), iD2) + ifreq(iD2) / fNorm
                End If
            Next iD2

        Next iDomLoop
        ' Dividing the summed unit-length weights by the group size turns each sum into the group
        ' mean; empty groups are skipped and stay at 0.
        For iGroupLoop = 0 To igAdjDomainNameSublistIDCount
            If iDomainsInDataset(iGroupLoop) > 0 Then
                For iD2 = 1 To igAdjVocabularyTotal
                    If fD(iGroupLoop, iD2) > 0 Then
                        fD(iGroupLoop, iD2) = fD(iGroupLoop, iD2) / iDomainsInDataset(iGroupLoop)
                    End If
                Next iD2
            End If
        Next iGroupLoop


        ' One row per adjusted word: word, adjusted count, domain frequency, then the mean weight
        ' for each group.
        FileOpen(1, sResultsFileName, OpenMode.Output)
        Print(1, "Word" & vbTab & "Freq" & vbTab & "Domains")
        For iGroupLoop = 0 To igAdjDomainNameSublistIDCount
            Print(1, vbTab & "Gp" & Format(iGroupLoop, "") & "(" & Format(iDomainsInDataset(iGroupLoop), "") & ")")
        Next iGroupLoop
        PrintLine(1)
        For iD2 = 1 To igAdjVocabularyTotal
            Print(1, sgAdjVocabulary(iD2) & vbTab & Format(igAdjVocabularyCount(iD2), "") & vbTab & Format(igAdjVocabularyDomainFrequency(iD2), ""))
            For iD = 0 To igAdjDomainNameSublistIDCount
                Print(1, vbTab & Format(fD(iD, iD2), "0.000000000"))
            Next iD
            PrintLine(1)
        Next iD2
        FileClose(1)


        ' fCDF adds up over all words, so each group ends with a single total.
        If iDoCMI Then
            Dim fCMI() As Double
            Dim fCDI() As Double
            Dim fCDF() As Double
            ReDim fCMI(igAdjDomainNameSublistIDCount)
            ReDim fCDI(igAdjDomainNameSublistIDCount)
            ReDim fCDF(igAdjDomainNameSublistIDCount)
            FileOpen(1, sResultsFileName & ".CMI.txt", OpenMode.Output)
            FileOpen(2, sResultsFileName & ".CDI.txt", OpenMode.Output)
            Print(1, "Word" & vbTab & "Freq" & vbTab & "Domains")
            Print(2, "Word" & vbTab & "Freq" & vbTab & "Domains")
            For iGroupLoop = 0 To igAdjDomainNameSublistIDCount
                Print(1, vbTab & "Gp" & Format(iGroupLoop, "") & "(" & Format(iDomainsInDataset(iGroupLoop), "") & ")")
                Print(2, vbTab & "Gp" & Format(iGroupLoop, "") & "(" & Format(iDomainsInDataset(iGroupLoop), "") & ")")
            Next iGroupLoop
            PrintLine(1)
            PrintLine(2)
            For iD2 = 1 To igAdjVocabularyTotal
                Print(1, sgAdjVocabulary(iD2) & vbTab & Format(igAdjVocabularyCount(iD2), "") & vbTab & Format(igAdjVocabularyDomainFrequency(iD2), ""))
                Print(2, sgAdjVocabulary(iD2) & vbTab & Format(igAdjVocabularyCount(iD2), "") & vbTab & Format(igAdjVocabularyDomainFrequency(iD2), ""))
                For iGroupLoop = 0 To igAdjDomainNameSublistIDCount
                    ' The other groups' means are summed without weighting by group size.
                    fOtherGroupsSum = 0
                    For iD = 0 To igAdjDomainNameSublistIDCount
                        If iD <> iGroupLoop Then fOtherGroupsSum = fOtherGroupsSum + fD(iD, iD2)
                    Next iD
                    ' Takes this group's mean divided by its size, minus the other groups' summed
                    ' means divided by the number of domains outside the group. For an empty group
                    ' the value from the previous word is kept, or 0 for the first word.
                    If iDomainsInDataset(iGroupLoop) > 0 Then fCMI(iGroupLoop) = fD(iGroupLoop, iD2) / iDomainsInDataset(iGroupLoop) - fOtherGroupsSum / (igAdjTotalNumberOfDomains - iDomainsInDataset(iGroupLoop))
                    Print(1, vbTab & Format(fCMI(iGroupLoop), "0.000000000"))
                    ' A word found in only one domain has domain frequency 1, so its CDI is 0
                    ' whatever its CMI.
                    fCDI(iGroupLoop) = fCMI(iGroupLoop) * (igAdjVocabularyDomainFrequency(iD2) - 1)
                    Print(2, vbTab & Format(fCDI(iGroupLoop), "0.000000000"))
                    ' The absolute value lets positive and negative contributions both add to a
                    ' group's total.
                    fCDF(iGroupLoop) = fCDF(iGroupLoop) + Math.Abs(fCDI(iGroupLoop))
                Next iGroupLoop
                PrintLine(1)
                PrintLine(2)
            Next iD2
            FileClose(2)
            FileClose(1)

            ' One heading row of groups and one row of totals, in the same group order as the
            ' other files.
            FileOpen(1, sResultsFileName & ".CDF.txt", OpenMode.Output)
            For iGroupLoop = 0 To igAdjDomainNameSublistIDCount
                Print(1, vbTab & "Gp" & Format(iGroupLoop, "") & "(" & Format(iDomainsInDataset(iGroupLoop), "") & ")")
            Next iGroupLoop
            PrintLine(1)
            For iGroupLoop = 0 To igAdjDomainNameSublistIDCount
                Print(1, vbTab & Format(fCDF(iGroupLoop), "0.000000000"))
            Next iGroupLoop
            PrintLine(1)
            FileClose(1)
        End If


    End Sub

    ''' <summary>
    ''' Reads a groups file with lines "domain&lt;tab&gt;group" or just "domain", giving group 1
    ''' when no tab is present. Each named domain's group goes into igAdjDomainNameSublistID, and
    ''' the highest group number is tracked. Returns -1 on success and 0 when the user chooses to
    ''' quit after an unknown domain.
    ''' </summary>
    Public Function i_LoadDomainSublists(ByRef sDomainSublistFileName As String) As Integer

        Dim iDomLoop As Integer
        Dim iTab As Integer
        Dim iTempID As Integer
        Dim sDomain As String
        Dim iResponse As Integer
        Static iNotInListFormnamecount As Integer

        ' ReDim clears every group to 0, so domains not named in the file stay in group 0 and any
        ' groups from a previous call are discarded.
        ReDim igAdjDomainNameSublistID(igAdjTotalNumberOfDomains)
        FileOpen(1, sDomainSublistFileName, OpenMode.Input)
        igAdjDomainNameSublistIDCount = 0
        Do While Not EOF(1)
            sDomain = LineInput(1)
            If sDomain <> "" Then
                iTab = InStr(sDomain, vbTab)
                If iTab > 0 Then
                    ' Val reads the number after the tab, so a non-numeric group gives 0 and joins
                    ' the unlisted domains.
                    iTempID = Val(Mid(sDomain, iTab + 1))
                    sDomain = Left(sDomain, iTab - 1)
                Else
                    iTempID = 1
                End If
                For iDomLoop = 1 To igAdjTotalNumberOfDomains
                    If sDomain = sgAdjDomainNameList(iDomLoop) Then
                        igAdjDomainNameSublistID(iDomLoop) = iTempID
                        If iTempID > igAdjDomainNameSublistIDCount Then igAdjDomainNameSublistIDCount = iTempID
                        ' Setting the loop variable to -1 before Exit For marks a match; a loop
                        ' that runs out leaves it at igAdjTotalNumberOfDomains + 1.
                        iDomLoop = -1
                        Exit For
                    End If
                Next iDomLoop
                ' Static counter, so the quit question is asked only for the first unknown domain
                ' in the program run, and later ones are just counted.
                If iDomLoop <> -1 Then
                    If iNotInListFormnamecount = 0 Then
                        iResponse = MsgBox(" Subset domain not found:" & sDomain & " from " & sDomainSublistFileName & ". It may be an excluded domain. Do you wish to quit??", MsgBoxStyle.YesNoCancel)
                        ' Yes jumps to the error exit, which returns the Integer default 0; No or
                        ' Cancel keeps reading.
                        If iResponse = MsgBoxResult.Yes Then GoTo PROGRAM_CLOSE_ERROR
                    End If
                    iNotInListFormnamecount = iNotInListFormnamecount + 1
                End If
            End If
        Loop
        FileClose(1)
        ' This only warns and continues, because the cohesion and spectral arrays grow with the
        ' number of groups.
        If igAdjDomainNameSublistIDCount > 100 Then MsgBox(Format(igAdjDomainNameSublistIDCount, "") & "groups found - this will take a lot of memory. Are you sure you want to use go ahead??")
        ' -1 is what MakeCorrelationMatrix checks against 0 to decide whether to continue.
        i_LoadDomainSublists = -1
        Exit Function

' Reached only from the quit answer; the file is closed and the function returns without setting a
' value.
PROGRAM_CLOSE_ERROR:
        FileClose(1)
        Exit Function

    End Function

    ''' <summary>
    ''' Reads Domain vocabulary.txt into the sgAdj/igAdj vocabulary arrays in two passes, first
    ''' counting data rows and then parsing them. The first line is a header and is skipped both
    ''' times.
    ''' </summary>
    Public Sub LoadAdjustedVocabulary(ByRef sSystemDomainSubfolder As String)

        Dim sTempString As String
        Dim iTab As Integer
        Dim iTab2 As Integer

        ' The first pass counts every line after the header, including blank ones, so the arrays
        ' are sized to the row count.
        igAdjVocabularyTotal = 0
        FileOpen(1, sSystemDomainSubfolder & "\Domain vocabulary.txt", OpenMode.Input)
        sTempString = LineInput(1)
        Do While Not EOF(1)
            sTempString = LineInput(1)
            igAdjVocabularyTotal = igAdjVocabularyTotal + 1
        Loop
        FileClose(1)
        ReDim sgAdjVocabulary(igAdjVocabularyTotal)
        ReDim igAdjVocabularyCount(igAdjVocabularyTotal)
        ReDim igAdjVocabularyDomainFrequency(igAdjVocabularyTotal)
        ' Reset so the second pass can use the same counter as its write index.
        igAdjVocabularyTotal = 0
        FileOpen(1, sSystemDomainSubfolder & "\Domain vocabulary.txt", OpenMode.Input)
        sTempString = LineInput(1)
        Do While Not EOF(1)
            sTempString = LineInput(1)
            igAdjVocabularyTotal = igAdjVocabularyTotal + 1

            iTab = InStr(sTempString, vbTab)
            ' Columns are word, total frequency, adjusted frequency, domains with word, and ID in
            ' main set; the total frequency column is stepped over.
            sgAdjVocabulary(igAdjVocabularyTotal) = Left(sTempString, iTab - 1)
            iTab2 = InStr(iTab + 1, sTempString, vbTab)
            iTab = iTab2
            iTab2 = InStr(iTab + 1, sTempString, vbTab)
            ' The third column, the count over kept domains only, is stored as the word's count.
            igAdjVocabularyCount(igAdjVocabularyTotal) = Val(Mid(sTempString, iTab + 1, iTab2 - iTab - 1))
            iTab = iTab2
            iTab2 = InStr(iTab + 1, sTempString, vbTab)
            igAdjVocabularyDomainFrequency(igAdjVocabularyTotal) = Val(Mid(sTempString, iTab + 1, iTab2 - iTab - 1))
        Loop
        FileClose(1)

    End Sub


    ''' <summary>
    ''' Appends one line to the log file, opening and closing it on each call so every entry is
    ''' saved at once, even if the program later stops with End.
    ''' </summary>
    Public Sub LogDomainCorrelations(ByRef sText As String)

        Dim iFileNumber As Integer

        ' FreeFile picks a number not in use, so logging does not clash with the numbers 1 to 3
        ' that callers keep open.
        iFileNumber = FreeFile()
        If sgDomainCorrelationsLogFileName = "" Then MsgBox("Programming error! Not set sgDomainCorrelationsLogFileName")
        ' Append mode adds to the end of the file and creates it if it does not exist yet.
        FileOpen(iFileNumber, sgDomainCorrelationsLogFileName, OpenMode.Append)
        PrintLine(iFileNumber, sText)
        FileClose(iFileNumber)

    End Sub
End Module
