Class GraphStructureAnalysisEnvironment

    ''' <summary>
    ''' In-memory matrix form of the network, indexed (source, target) from 1 to igNodeCount; a cell
    ''' holds the link value and 0 means no link. LoadMatrixFileAndSaveInMemory and
    ''' LoadMatrixFromFile fill it, and CalculateInlinkAndOutlinkCountsForMatrix and the matrix
    ''' branch of the memory loaders read it.
    ''' </summary>
    Public igLinkMatrix(,) As Integer
    ''' <summary>
    ''' Starting size for arrays in two places: LoadPajekFile caps its first arc capacity with it,
    ''' and ConvertBinaryToLinkStructureFile sizes its label array with it and doubles this field
    ''' itself when the key file grows, so a larger value carries over into later calls on the same
    ''' instance.
    ''' </summary>
    Dim igGsaeDefaultMaxNodes As Integer = 10000
    ''' <summary>
    ''' Initial capacity of the link arrays in LoadSourceTargetFile; they double from there whenever
    ''' the count reaches the top index.
    ''' </summary>
    Dim igGsaeDefaultLinkListSize As Integer = 40000
    Dim igGsaeDefaultMatrixSize As Integer = 1000
    ''' <summary>
    ''' In-memory link list: entry k, from 1 to igLinkCount, is an arrow from igLinkSource(k) to
    ''' igLinkTarget(k) with weight igLinkValue(k). The arrays can be longer than igLinkCount, so
    ''' every loop over them must stop at the count, not at the array bound.
    ''' </summary>
    Dim igLinkSource() As Integer
    Dim igLinkTarget() As Integer
    Dim igLinkValue() As Integer
    ''' <summary>
    ''' A value above 0 is what makes the memory loaders choose this link list over the stored
    ''' matrix.
    ''' </summary>
    Dim igLinkCount As Integer
    'New added 8 August 2012 for storing a target list
    Dim igLinkTargetList() As Integer
    ''' <summary>
    ''' Target-list form: the targets and their values sit with all arrows of one source side by
    ''' side, and for node n its arrows run from igNodeLinkTargetsStart(n) to
    ''' igNodeLinkTargetsEnd(n). A node with no arrows has start 0 and end -1, so a For loop from
    ''' start to end runs zero times for it.
    ''' </summary>
    Dim igLinkTargetListValue() As Integer
    Dim igNodeLinkTargetsStart() As Integer
    Dim igNodeLinkTargetsEnd() As Integer
    ''' <summary>
    ''' Tested first by every LoadNetworkFromFileOrMemoryInto* routine: when above 0 the stored
    ''' target list wins over both the link list and the matrix.
    ''' </summary>
    Dim igLinkTargetListCount As Integer
    'End new added 8 August 2012 for storing a target list
    Public sgNodeLabels() As String
    ''' <summary>
    ''' Number of nodes and the upper index for the matrix and label arrays. When it is above 0 but
    ''' no link list or target list is stored, the memory loaders take igLinkMatrix as the network.
    ''' </summary>
    Public igNodeCount As Integer
    ''' <summary>
    ''' The source-target and link-structure readers set this to the full path of the file read; the
    ''' .net reader leaves it as it was.
    ''' </summary>
    Public sgNetworkName As String

    ''' <summary>
    ''' Filled by CalculateInlinkAndOutlinkCountsForMatrix and indexed by node: igInlinkCount and
    ''' igOutlinkCount add up link values, while igInlinkingNodes and igOutlinkedNodes count
    ''' neighbours joined by a positive value.
    ''' </summary>
    Public igInlinkCount() As Integer
    Public igOutlinkCount() As Integer
    Public igInlinkingNodes() As Integer
    Public igOutlinkedNodes() As Integer

    ''' <summary>
    ''' Converts one file into another format without touching the stored network:
    ''' LoadNetworkFromFile fills local arrays and the same locals go to SaveNetworkToFile, which
    ''' picks the output format from the save name's extension. The progress bar only marks the
    ''' three stages.
    ''' </summary>
    Public Sub LoadMatrixFileAndSaveInNewFormat(ByRef ofdOpen As System.Windows.Forms.OpenFileDialog, ByRef sfdSave As System.Windows.Forms.SaveFileDialog,
                                               ByRef sFormCaption As String, ByRef prgProgress As System.Windows.Forms.ProgressBar)
        Dim iArrowSource() As Integer
        Dim iArrowTarget() As Integer
        Dim iArrowValue() As Integer
        Dim iArrowCount As Integer
        Dim sNodeLabels() As String
        Dim iNodeCount As Integer
        Dim sNetworkName As String
        Dim iMatrix(,) As Integer
        Dim iProg As Integer

        prgProgress.Maximum = 3 : prgProgress.Value = 1
        Call LoadNetworkFromFile(ofdOpen, iMatrix, iArrowSource, iArrowTarget, iArrowValue, iArrowCount, sNodeLabels, iNodeCount, sNetworkName, sFormCaption)
        prgProgress.Maximum = 3 : prgProgress.Value = 2
        ' Whichever form the reader filled is passed on (the matrix for a *Matrix .net file, the
        ' link list for every other readable file), and SaveNetworkToFile converts it to what the
        ' output format needs.
        Call SaveNetworkToFile(sfdSave, iMatrix, iArrowSource, iArrowTarget, iArrowValue, iArrowCount, sNodeLabels, iNodeCount, sNetworkName, sFormCaption, prgProgress)
        prgProgress.Maximum = 3 : prgProgress.Value = 3
    End Sub

    ''' <summary>
    ''' Reads only igLinkMatrix and igNodeCount, so a matrix must be stored first. Rows are sources
    ''' and columns targets: cell (2,5)=3 adds 3 to igOutlinkCount(2) and igInlinkCount(5) and adds
    ''' 1 to igOutlinkedNodes(2) and igInlinkingNodes(5).
    ''' </summary>
    Public Sub CalculateInlinkAndOutlinkCountsForMatrix()
        Dim iFrom As Integer
        Dim iTo As Integer
        Dim iCount As Integer

        ' With no nodes it returns before the ReDim, so the four count arrays keep whatever they
        ' held before.
        If igNodeCount < 1 Then Exit Sub
        ' ReDim without Preserve hands back zeroed arrays, so counts restart from 0 on every call
        ' instead of adding to the last run.
        ReDim igInlinkCount(igNodeCount), igOutlinkCount(igNodeCount), igInlinkingNodes(igNodeCount), igOutlinkedNodes(igNodeCount)

        For iFrom = 1 To igNodeCount
            For iTo = 1 To igNodeCount
                ' Diagonal cells are self-links and are left out of all four counts.
                If iFrom <> iTo Then
                    ' A negative cell lowers the value sums but fails the > 0 tests, so it is not
                    ' counted as a neighbour.
                    igInlinkCount(iTo) += igLinkMatrix(iFrom, iTo)
                    If igLinkMatrix(iFrom, iTo) > 0 Then igInlinkingNodes(iTo) += 1
                    igOutlinkCount(iFrom) += igLinkMatrix(iFrom, iTo)
                    If igLinkMatrix(iFrom, iTo) > 0 Then igOutlinkedNodes(iFrom) += 1
                End If
            Next iTo
        Next iFrom
    End Sub


    ''' <summary>
    ''' Clears the matrix, link list, labels, node count and name, so later memory loaders with no
    ''' target list stored fall through to reading a file. The target-list fields and the in/out
    ''' count arrays are not reset here.
    ''' </summary>
    Public Sub EraseNetworkFromMemory()

        igLinkMatrix = Nothing
        igLinkSource = Nothing
        igLinkTarget = Nothing
        igLinkValue = Nothing
        igLinkCount = 0
        igNodeCount = 0
        sgNodeLabels = Nothing
        sgNetworkName = ""
    End Sub

    ''' <summary>
    ''' Reads a file straight into the instance fields, making it the network the memory loaders
    ''' reuse. Despite the name, a .dat, .txt or arc-style .net file fills the igLink* link list
    ''' fields, and only a *Matrix .net file fills igLinkMatrix.
    ''' </summary>
    Public Sub LoadMatrixFileAndSaveInMemory(ByRef ofdOpen As System.Windows.Forms.OpenFileDialog, ByRef sFormCaption As String, ByRef prgProgress As System.Windows.Forms.ProgressBar)

        prgProgress.Maximum = 2 : prgProgress.Value = 1
        Call LoadNetworkFromFile(ofdOpen, igLinkMatrix, igLinkSource, igLinkTarget, igLinkValue, igLinkCount, sgNodeLabels, igNodeCount, sgNetworkName, sFormCaption)
        prgProgress.Maximum = 2 : prgProgress.Value = 2

    End Sub

    ''' <summary>
    ''' Returns the network as a matrix in iMatrix. The first block picks the source by priority
    ''' (stored target list, stored link list, stored matrix, then a file) and copies its pieces
    ''' into locals; the second block converts whichever form was picked. When the stored matrix is
    ''' used, iMatrix and igLinkMatrix name the same array, so changes the caller makes to iMatrix
    ''' also change the stored network.
    ''' </summary>
    Public Sub LoadNetworkFromFileOrMemoryIntoMatrix(ByRef ofdOpen As System.Windows.Forms.OpenFileDialog, ByRef iMatrix(,) As Integer, ByRef sNodeLabels() As String, ByRef iNodeCount As Integer,
                                                     ByRef sNetworkName As String, ByRef sFormCaption As String, ByRef prgProgress As System.Windows.Forms.ProgressBar, Optional ByRef sFileName As String = "")
        Dim iArrowSource() As Integer
        Dim iArrowTarget() As Integer
        Dim iArrowValue() As Integer
        Dim iArrowCount As Integer

        Dim iLinkTargetList() As Integer
        Dim iLinkTargetListValue() As Integer
        Dim iNodeLinkTargetsStart() As Integer
        Dim iNodeLinkTargetsEnd() As Integer
        Dim iLinkTargetListCount As Integer

        If igLinkTargetListCount > 0 Then
            iLinkTargetList = igLinkTargetList
            iLinkTargetListValue = igLinkTargetListValue
            iNodeLinkTargetsStart = igNodeLinkTargetsStart
            iNodeLinkTargetsEnd = igNodeLinkTargetsEnd
            iLinkTargetListCount = igLinkTargetListCount
            iNodeCount = igNodeCount
            sNodeLabels = sgNodeLabels

        ElseIf igLinkCount > 0 Then
            iNodeCount = igNodeCount
            sNodeLabels = sgNodeLabels
            iArrowSource = igLinkSource
            iArrowTarget = igLinkTarget
            iArrowValue = igLinkValue
            iArrowCount = igLinkCount

        ElseIf igNodeCount > 0 Then
            iNodeCount = igNodeCount
            sNodeLabels = sgNodeLabels
            iMatrix = igLinkMatrix

        Else
            ' Only this branch sets sNetworkName; the reader fills either iMatrix directly or the
            ' arrow arrays, and the tests below sort out which.
            Call LoadNetworkFromFile(ofdOpen, iMatrix, iArrowSource, iArrowTarget, iArrowValue, iArrowCount, sNodeLabels, iNodeCount, sNetworkName, sFormCaption)
        End If

        ' The counts tested here were set only by the branch taken above, so at most one
        ' conversion runs. A matrix that is already in iMatrix needs none and returns; with
        ' nothing at all loaded, for example after a cancelled dialog, the error box is shown.
        If iLinkTargetListCount > 0 Then
            ConvertTargetListToMatrix(iNodeCount, iLinkTargetList, iLinkTargetListValue, iLinkTargetListCount, iNodeLinkTargetsStart, iNodeLinkTargetsEnd, iMatrix)
        ElseIf iArrowCount > 0 Then
            Call ConvertLinkListToMatrix(iArrowSource, iArrowTarget, iArrowValue, iArrowCount, iNodeCount, iMatrix)
        ElseIf iNodeCount > 0 Then
            Exit Sub
        Else
            MsgBox("Error, unable to load data!")
        End If


    End Sub


    ''' <summary>
    ''' Reads the named file, or asks for one when sFileName is empty, into igLinkMatrix,
    ''' sgNodeLabels, igNodeCount and sgNetworkName, converting a link list into the matrix. The
    ''' link list itself stays in locals, and igLinkCount is left as it was even though the memory
    ''' loaders test it before the matrix.
    ''' </summary>
    Public Sub LoadMatrixFromFile(ByRef sFileName As String, ByRef ofdOpen As System.Windows.Forms.OpenFileDialog, ByRef sFormCaption As String)
        Dim iLinkListI() As Integer
        Dim iLinkListJ() As Integer
        Dim iLinkListValue() As Integer
        Dim iLinkListCount As Integer


        Call LoadNetworkFromFile(ofdOpen, igLinkMatrix, iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, sgNodeLabels, igNodeCount, sgNetworkName, sFormCaption, sFileName)


        Dim iLinkTargetList() As Integer
        Dim iLinkTargetListValue() As Integer
        Dim iNodeLinkTargetsStart() As Integer
        Dim iNodeLinkTargetsEnd() As Integer
        Dim iLinkTargetListCount As Integer

        If iLinkTargetListCount > 0 Then
            ConvertTargetListToMatrix(igNodeCount, iLinkTargetList, iLinkTargetListValue, iLinkTargetListCount, iNodeLinkTargetsStart, iNodeLinkTargetsEnd, igLinkMatrix)
        ElseIf iLinkListCount > 0 Then
            ' ConvertLinkListToMatrix ReDims igLinkMatrix to igNodeCount square, so any matrix
            ' stored before this call is replaced.
            Call ConvertLinkListToMatrix(iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, igNodeCount, igLinkMatrix)
        ElseIf igNodeCount > 0 Then
            Exit Sub
        Else
            MsgBox("Error, unable to load matrix data!")
        End If


    End Sub

    ''' <summary>
    ''' Same source priority as the matrix version, but the result is a link list in iLinkListI,
    ''' iLinkListJ and iLinkListValue with iLinkListCount entries. A stored link list is handed back
    ''' as the very arrays held in the igLink* fields, and a file reader fills the output parameters
    ''' directly; in both cases no conversion is needed and the routine returns early.
    ''' </summary>
    Public Sub LoadNetworkFromFileOrMemoryIntoLinkList(ByRef ofdOpen As System.Windows.Forms.OpenFileDialog, ByRef iLinkListI() As Integer,
                                                       ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, ByRef iLinkListCount As Integer,
                                                       ByRef sNodeLabels() As String, ByRef iNodeCount As Integer, ByRef sNetworkName As String,
                                                       ByRef sFormCaption As String, ByRef prgProgress As System.Windows.Forms.ProgressBar, Optional ByRef sFileName As String = "")
        Dim iArrowSource() As Integer
        Dim iArrowTarget() As Integer
        Dim iArrowValue() As Integer
        Dim iArrowCount As Integer

        Dim iLinkTargetList() As Integer
        Dim iLinkTargetListValue() As Integer
        Dim iNodeLinkTargetsStart() As Integer
        Dim iNodeLinkTargetsEnd() As Integer
        Dim iLinkTargetListCount As Integer

        Dim iMatrix(,) As Integer


        If igLinkTargetListCount > 0 Then
            iLinkTargetList = igLinkTargetList
            iLinkTargetListValue = igLinkTargetListValue
            iNodeLinkTargetsStart = igNodeLinkTargetsStart
            iNodeLinkTargetsEnd = igNodeLinkTargetsEnd
            iLinkTargetListCount = igLinkTargetListCount
            iNodeCount = igNodeCount
            sNodeLabels = sgNodeLabels

        ElseIf igLinkCount > 0 Then
            iNodeCount = igNodeCount
            sNodeLabels = sgNodeLabels
            iLinkListI = igLinkSource
            iLinkListJ = igLinkTarget
            iLinkListValue = igLinkValue
            iLinkListCount = igLinkCount

        ElseIf igNodeCount > 0 Then
            iNodeCount = igNodeCount
            sNodeLabels = sgNodeLabels
            iMatrix = igLinkMatrix

        Else
            ' The reader writes straight into the output parameters; a *Matrix .net file leaves
            ' the count at 0 and fills iMatrix instead, which the matrix branch below converts.
            Call LoadNetworkFromFile(ofdOpen, iMatrix, iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, sNodeLabels, iNodeCount, sNetworkName, sFormCaption)
        End If

        ' A target list becomes a link list by filling in each arrow's source from the pointers. A
        ' matrix is scanned row by row, so its links come out ordered by source and then by
        ' target.
        If iLinkTargetListCount > 0 Then
            ConvertTargetListToLinkList(iNodeCount, iLinkTargetList, iLinkTargetListValue, iLinkTargetListCount, iNodeLinkTargetsStart, iNodeLinkTargetsEnd, iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount)
        ElseIf iLinkListCount > 0 Then
            Exit Sub
        ElseIf iNodeCount > 0 Then
            ConvertMatrixToLinkList(iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, iNodeCount, iMatrix)
        Else
            MsgBox("Error, unable to load data!")
        End If


    End Sub


    ''' <summary>
    ''' Same source priority again, producing the pointer form: targets and values, their count, and
    ''' per-node start and end positions. A matrix goes through a temporary link list on the way.
    ''' LoadDataAndSummariseInLinksAndOutlinks uses this to get its input.
    ''' </summary>
    Public Sub LoadNetworkFromFileOrMemoryIntoTargetList(ByRef ofdOpen As System.Windows.Forms.OpenFileDialog, ByRef iLinkTargetList() As Integer, ByRef iLinkTargetListValue() As Integer,
                                                         ByRef iNodeLinkTargetsStart() As Integer, ByRef iNodeLinkTargetsEnd() As Integer, ByRef iLinkTargetListCount As Integer,
                                                         ByRef sNodeLabels() As String, ByRef iNodeCount As Integer, ByRef sNetworkName As String, ByRef sFormCaption As String,
                                                         ByRef prgProgress As System.Windows.Forms.ProgressBar, Optional ByRef sFileName As String = "")
        Dim iArrowSource() As Integer
        Dim iArrowTarget() As Integer
        Dim iArrowValue() As Integer
        Dim iArrowCount As Integer

        Dim iMatrix(,) As Integer


        If igLinkTargetListCount > 0 Then
            iLinkTargetList = igLinkTargetList
            iLinkTargetListValue = igLinkTargetListValue
            iNodeLinkTargetsStart = igNodeLinkTargetsStart
            iNodeLinkTargetsEnd = igNodeLinkTargetsEnd
            iLinkTargetListCount = igLinkTargetListCount
            iNodeCount = igNodeCount
            sNodeLabels = sgNodeLabels

        ElseIf igLinkCount > 0 Then
            iNodeCount = igNodeCount
            sNodeLabels = sgNodeLabels
            iArrowSource = igLinkSource
            iArrowTarget = igLinkTarget
            iArrowValue = igLinkValue
            iArrowCount = igLinkCount

        ElseIf igNodeCount > 0 Then
            iNodeCount = igNodeCount
            sNodeLabels = sgNodeLabels
            iMatrix = igLinkMatrix

        Else
            Call LoadNetworkFromFile(ofdOpen, iMatrix, iArrowSource, iArrowTarget, iArrowValue, iArrowCount, sNodeLabels, iNodeCount, sNetworkName, sFormCaption)
        End If

        ' A stored target list needs nothing more, hence the empty branch. A link list is ordered
        ' by source and indexed; a matrix is first listed row by row and then indexed the same
        ' way.
        If iLinkTargetListCount > 0 Then
        ElseIf iArrowCount > 0 Then
            ConvertLinkListToTargetList(iArrowSource, iArrowTarget, iArrowValue, iArrowCount, iNodeCount, iLinkTargetList, iLinkTargetListValue, iLinkTargetListCount, iNodeLinkTargetsStart, iNodeLinkTargetsEnd)
        ElseIf iNodeCount > 0 Then
            ' convert matrix to link list then link list to target list
            ConvertMatrixToTargetList(iMatrix, iNodeCount, iLinkTargetList, iLinkTargetListValue, iLinkTargetListCount, iNodeLinkTargetsStart, iNodeLinkTargetsEnd)
        Else
            MsgBox("Error, unable to load data!")
        End If


    End Sub


    ''' <summary>
    ''' The reader that every load path ends in. With sFileName empty it sets up and shows the open
    ''' dialog; with a name given no dialog appears and that file is read. The text after the last
    ''' dot picks the reader: dat for binary source and target pairs with a .numkey.txt label file
    ''' beside it, net for the *Vertices text format, txt for the link-structure format. A cancelled
    ''' dialog, or OK with a blank name, returns with every output unchanged.
    ''' </summary>
    Public Sub LoadNetworkFromFile(ByRef ofdOpen As System.Windows.Forms.OpenFileDialog, ByRef iMatrix(,) As Integer, ByRef iLinkListI() As Integer, _
    ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, ByRef iLinkListCount As Integer, ByRef sNodeLabels() As String, _
    ByRef iNodeCount As Integer, ByRef sNetworkName As String, ByRef sFormCaption As String, Optional ByRef sFileName As String = "")
        Dim sFileNameExtension As String
        Dim sOperation As String
        Dim sNumKey As String

        If sFileName = "" Then ofdOpen.Filter = "Pajek network (*.net)|*.net|Key and matrix - select matrix file (*.mat)|*.mat|" _
         & "Binary source-target file; link values set to 1 (*.dat)|*.dat|Link structure file; link values set to 1 (*.txt)|*.txt"
        If sFileName = "" Then ofdOpen.Title = "Please select the filename. The file name extension will be used to determine the file type."
        If sFileName = "" Then
            If ofdOpen.ShowDialog() <> Windows.Forms.DialogResult.OK OrElse ofdOpen.FileName = "" Then Exit Sub
        End If
        Try
            If sFileName = "" Then sFileName = ofdOpen.FileName
            ' With no dot in the name, LastIndexOf gives -1, so the whole name becomes the
            ' extension and normally falls to Case Else: a file called graph with no extension
            ' gets the cannot-read message.
            sFileNameExtension = sFileName.Substring(sFileName.LastIndexOf(".") + 1)
            ' The match is case-sensitive, so NET or Dat fall to the cannot-read message as well.
            Select Case sFileNameExtension
            Case "dat"
                Dim sNumKeyFileName As String
                ' The key name is built by the same expression SaveNetworkToFile uses, so a
                ' network saved as .dat loads back with its labels.
                sNumKeyFileName = modFileOperations.s_ChopFileNameExtension(sFileName) & ".numkey.txt"
                Call LoadSourceTargetFile(sFileName, sNumKeyFileName, iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, sNodeLabels, iNodeCount, sNetworkName)
                sOperation = "Loaded Source-Target file with"
            Case "net"
                Call LoadPajekFile(sFileName, iMatrix, iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, sNodeLabels, iNodeCount, sNetworkName)
                sOperation = "Loaded Pajek file with "
            Case "txt"
                Call LoadLinkListFromLinkStructureFile(sFileName, iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, sNodeLabels, iNodeCount, sNetworkName)
                sOperation = "Loaded Link Structure file with "

            Case Else
                MsgBox("Sorry, cannot read this type of file." & vbCrLf & sFileNameExtension & vbCrLf & sFileName)
            End Select
        Catch ex As Exception
            ' Any exception thrown by a reader lands here, not only a missing extension, so a
            ' malformed file or a missing key file is reported with this same message.
            MsgBox("Sorry, cannot identify file type - a file name extension is needed to match the file type" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
        ' sOperation stays empty when the extension is unknown or a reader threw, and then the
        ' caption is not touched. Str puts a space before a non-negative number, so 120 links and
        ' 35 nodes from a .dat file give the caption Loaded Source-Target file with 120 links and
        ' 35 nodes.
        If sOperation <> "" Then
            If iLinkListCount > 0 Then sOperation = sOperation & Str(iLinkListCount) & " links and"
            sFormCaption = sOperation & Str(iNodeCount) & " nodes"
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Writes the network in the format named by the extension of sFileName or, when that is empty,
    ''' of the name chosen in the save dialog; the filter and title are set even when no dialog is
    ''' shown. Each branch first makes the form it writes: .net needs a matrix, while .dat and .txt
    ''' need a link list. A '&gt;Saved ...' suffix is appended to the caption only after a write
    ''' returns normally.
    ''' </summary>
    Public Sub SaveNetworkToFile(ByRef sfdSave As System.Windows.Forms.SaveFileDialog, ByRef iMatrix(,) As Integer, _
    ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, ByRef iLinkListCount As Integer, _
    ByRef sNodeLabels() As String, ByRef iNodeCount As Integer, ByRef sNetworkName As String, ByRef sFormCaption As String, ByRef prgProgress As System.Windows.Forms.ProgressBar, Optional ByRef sFileName As String = "")
        Dim sFileNameExtension As String
        Dim sNumKeyFileName As String

        sfdSave.Filter = "Pajek network (*.net)|*.net|Link structure file (*.txt)|*.txt|" & _
        "Binary source-target list file all link values set to 1 (*.dat)|*.dat"
        sfdSave.Title = "Please enter a filename to save. The file name extension will be used to determine the file type."
        If sFileName = "" Then
            If sfdSave.ShowDialog() <> Windows.Forms.DialogResult.OK OrElse sfdSave.FileName = "" Then Exit Sub
        End If
        Try
            If sFileName = "" Then sFileName = sfdSave.FileName
            sFileNameExtension = sFileName.Substring(sFileName.LastIndexOf(".") + 1)
            Select Case sFileNameExtension

                Case "net" 'save as pajek sparse matrix or full matrix
                    ' The .net output is written from a matrix, so a link list given here is
                    ' turned into iMatrix first, replacing any matrix the caller passed in.
                    If iLinkListCount > 0 Then
                        Call ConvertLinkListToMatrix(iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, iNodeCount, iMatrix)
                    End If
                    ' In sparse mode SaveMatrixAsPajekFile also drops nodes that have no links and
                    ' renumbers the rest, and it may change the output name.
                    If MsgBox("Would you like to save as a sparse matrix? Click yes uless you are sure that the majority of possible connections/arrows are present", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Call SaveMatrixAsPajekFile(sFileName, iMatrix, sNodeLabels, iNodeCount, True)
                        sFormCaption = sFormCaption & ">Saved Pajek (sparse)"
                    Else
                        Call SaveMatrixAsPajekFile(sFileName, iMatrix, sNodeLabels, iNodeCount, False)
                        sFormCaption = sFormCaption & ">Saved Pajek (matrix)"
                    End If

                Case "dat" 'save as binary link source and target list
                    ' The binary file holds only source and target numbers, so link values are
                    ' lost on this route and load back as 1.
                    If iLinkListCount < 1 Then Call ConvertMatrixToLinkList(iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, iNodeCount, iMatrix)
                    sNumKeyFileName = modFileOperations.s_ChopFileNameExtension(sFileName) & ".numkey.txt"
                    Call SaveLinkListAsBinary(iLinkListI, iLinkListJ, iLinkListCount, sNodeLabels, iNodeCount, sFileName, sNumKeyFileName)
                    sFormCaption = sFormCaption & ">Saved binary"

                Case "txt" 'save as link structure file
                    ' The link-structure writer starts a new block each time the source changes,
                    ' so a source whose links are not next to each other in the list gets more
                    ' than one block; ConvertMatrixToLinkList always produces them grouped.
                    If iLinkListCount < 1 Then Call ConvertMatrixToLinkList(iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, iNodeCount, iMatrix)
                    Call SaveLinkListAsLinkStructure(iLinkListI, iLinkListJ, iLinkListCount, sNodeLabels, iNodeCount, sFileName)
                    sFormCaption = sFormCaption & ">Saved link structure"
                Case Else
                    MsgBox("Sorry, cannot save to this type of file." & vbCrLf & sFileNameExtension & vbCrLf & sFileName)
            End Select
        Catch ex As Exception
            MsgBox("Sorry, cannot identify file type or other error (a file name extension is needed to match the file type)" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Writes two files: a text key with one 'number&lt;TAB&gt;label' line per node, and a binary
    ''' file of source and target pairs. Each half has its own Try, so a failure writing the key
    ''' still lets the link file be attempted. LoadSourceTargetFile reads both back.
    ''' </summary>
    Private Sub SaveLinkListAsBinary(ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByVal iLinkListCount As Integer, _
    ByRef sNodeLabels() As String, ByVal iNodeCount As Integer, ByRef sBinaryFileName As String, ByRef sKeyFileName As String)
        Dim iLinkListIndex As Integer
        Dim iNodeIndex As Integer
        Dim swOutfile As System.IO.StreamWriter

        Try
            swOutfile = New IO.StreamWriter(sKeyFileName)
            For iNodeIndex = 1 To iNodeCount
                swOutfile.WriteLine(CStr(iNodeIndex) & vbTab & sNodeLabels(iNodeIndex))
            Next iNodeIndex
            swOutfile.Close()
        Catch e As Exception
            MsgBox("Sorry, can't save node list!" & vbCrLf & e.Message)
        End Try

        Try
            ' Deleting an existing file first means the output holds only the pairs written below.
            If System.IO.File.Exists(sBinaryFileName) Then Kill(sBinaryFileName)
            ' File number 1 is fixed, so this must not run while another routine in the program
            ' holds file number 1 open.
            Call FileOpen(1, sBinaryFileName, OpenMode.Binary, OpenAccess.Write)
            For iLinkListIndex = 1 To iLinkListCount
                ' Each Integer goes out as 4 bytes, source then target, so every link takes 8
                ' bytes: link (3,7) writes 3 and then 7.
                FilePut(1, iLinkListI(iLinkListIndex))
                FilePut(1, iLinkListJ(iLinkListIndex))
            Next iLinkListIndex
            Call FileClose(1)
        Catch e As Exception
            MsgBox("Sorry, can't save binary link list file!" & vbCrLf & e.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Writes each source as a block: its targets as lines starting with a tab, then a closing line
    ''' 'sourceLabel&lt;TAB&gt;1'. Link values are not written. Example: links (1,2), (1,3), (2,3)
    ''' with labels A, B, C give tab B, tab C, A tab 1, tab C, B tab 1, which is the layout
    ''' LoadLinkListFromLinkStructureFile reads.
    ''' </summary>
    Private Sub SaveLinkListAsLinkStructure(ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByVal iLinkListCount As Integer, _
    ByRef sNodeLabels() As String, ByVal iNodeCount As Integer, ByRef sLinkStructureFileName As String)
        Dim iSourceNode As Integer
        Dim iLinkListIndex As Integer
        Dim swOutfile As System.IO.StreamWriter

        ' Seeding the current source with the first entry's source stops a closing line from being
        ' written before the first target.
        If iLinkListCount > 0 Then iSourceNode = iLinkListI(1)

        Try
            swOutfile = New System.IO.StreamWriter(sLinkStructureFileName)
            For iLinkListIndex = 1 To iLinkListCount
                If iLinkListI(iLinkListIndex) <> iSourceNode Then
                    swOutfile.WriteLine(sNodeLabels(iSourceNode) & vbTab & 1)
                    iSourceNode = iLinkListI(iLinkListIndex)
                End If
                swOutfile.WriteLine(vbTab & sNodeLabels(iLinkListJ(iLinkListIndex)))
            Next iLinkListIndex
            ' Closes the last block; skipped for an empty list, which leaves an empty file.
            If iLinkListCount > 0 Then swOutfile.WriteLine(sNodeLabels(iSourceNode) & vbTab & 1)
            swOutfile.Close()
        Catch e As Exception
            MsgBox("Sorry, can't save link structure file!" & vbCrLf & e.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a fresh, zeroed matrix of iNodeCount+1 square and copies each entry's value into cell
    ''' (source, target). A node number above iNodeCount throws and shows the same message box as
    ''' running out of memory.
    ''' </summary>
    Public Sub ConvertLinkListToMatrix(ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, _
    ByRef iLinkListCount As Integer, ByVal iNodeCount As Integer, ByRef iMatrix(,) As Integer)
        Dim iLinkListIndex As Integer


        Try
            ReDim iMatrix(iNodeCount, iNodeCount)

            For iLinkListIndex = 1 To iLinkListCount
                ' A later entry for the same pair overwrites an earlier one rather than adding to
                ' it, so duplicate links keep only the last value.
                iMatrix(iLinkListI(iLinkListIndex), iLinkListJ(iLinkListIndex)) = iLinkListValue(iLinkListIndex)
            Next iLinkListIndex
        Catch e As Exception
            MsgBox("Sorry, could not convert link list to matrix! Probably the matrix is too big to fit in memory." & vbCrLf & e.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Like ConvertLinkListToMatrix, but keeps only nodes that appear in at least one link and
    ''' renumbers them in their original order. bNodeConnected must arrive sized to at least
    ''' iNodeCount and all False, since it is only ever set to True here. iNodesSelected returns the
    ''' size of the new matrix.
    ''' </summary>
    Public Sub ConvertLinkListToMatrixIgnoringIsolatedNodes(ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, _
ByRef iLinkListCount As Integer, ByVal iNodeCount As Integer, ByRef bNodeConnected() As Boolean, ByRef iMatrix(,) As Integer, ByRef iNodesSelected As Integer)

        ' work out which nodes are connected to links
        Dim iLinkListIndex As Integer
        For iLinkListIndex = 1 To iLinkListCount
            bNodeConnected(iLinkListI(iLinkListIndex)) = True
            bNodeConnected(iLinkListJ(iLinkListIndex)) = True
        Next iLinkListIndex

        ' add up number of connected nodes
        iNodesSelected = 0
        Dim iSelectionId(iNodeCount) As Integer
        Dim iNodeIndex As Integer
        For iNodeIndex = 1 To iNodeCount
            If bNodeConnected(iNodeIndex) Then iNodesSelected += 1
            ' Example: nodes 1 to 5 where 2 and 4 have no links give iSelectionId 1, 1, 2, 2, 3,
            ' so nodes 1, 3 and 5 become rows 1, 2 and 3; the ids held for 2 and 4 are never
            ' looked up because no link names them.
            iSelectionId(iNodeIndex) = iNodesSelected
            ' to translate a link list index into a matrix index, do MatrixIndex(LinkListIndex) = SelectionId(LinkListIndex)
        Next iNodeIndex

        ' create matrix
        Try
            ReDim iMatrix(iNodesSelected, iNodesSelected)

            For iLinkListIndex = 1 To iLinkListCount
                iMatrix(iSelectionId(iLinkListI(iLinkListIndex)), iSelectionId(iLinkListJ(iLinkListIndex))) = iLinkListValue(iLinkListIndex)
            Next iLinkListIndex
        Catch e As Exception
            MsgBox("Sorry, could not convert link list to matrix! Probably the matrix is too big to fit in memory." & vbCrLf & e.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Rebuilds the source column from the pointers: every position from a node's start to its end
    ''' gets that node as its source. The target and value columns are not copied: iLinkListJ and
    ''' iLinkListValue become the same arrays as the target list, so writing to one form changes the
    ''' other.
    ''' </summary>
    Private Sub ConvertTargetListToLinkList(ByVal iNodeCount As Integer, ByRef iLinkTargetList() As Integer, ByRef iLinkTargetListValue() As Integer, ByRef iLinkTargetListCount As Integer,
                                            ByRef iNodeLinksStart() As Integer, ByRef iNodeLinksEnd() As Integer,
                                            ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, ByRef iLinkListCount As Integer)
        Dim iNodeIndex As Integer
        Dim iLink As Integer

        Try
            ReDim iLinkListI(iLinkTargetListCount)
            iLinkListCount = iLinkTargetListCount
            iLinkListJ = iLinkTargetList
            iLinkListValue = iLinkTargetListValue

            For iNodeIndex = 1 To iNodeCount
                ' A node without arrows has start 0 and end -1, so this loop runs zero times for
                ' it.
                For iLink = iNodeLinksStart(iNodeIndex) To iNodeLinksEnd(iNodeIndex)
                    iLinkListI(iLink) = iNodeIndex
                Next
            Next
        Catch ex As Exception
            MsgBox("Sorry, could not convert link target list to link list! Perhaps the data is too big to fit in memory." & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a fresh matrix of iNodeCount+1 square one row per node: for node n, each arrow from
    ''' its start to its end position sets cell (n, target) to that arrow's value. Nodes with no
    ''' arrows keep an all-zero row.
    ''' </summary>
    Private Sub ConvertTargetListToMatrix(ByVal iNodeCount As Integer, _
ByRef iLinkTargetList() As Integer, ByRef iLinkTargetListValue() As Integer, ByRef iLinkTargetListCount As Integer, _
ByRef iNodeLinksStart() As Integer, ByRef iNodeLinksEnd() As Integer, _
ByRef iMatrix(,) As Integer)
        Dim iNodeIndex As Integer
        Dim iLink As Integer


        Try
            ReDim iMatrix(iNodeCount, iNodeCount)

            For iNodeIndex = 1 To iNodeCount
                For iLink = iNodeLinksStart(iNodeIndex) To iNodeLinksEnd(iNodeIndex)
                    iMatrix(iNodeIndex, iLinkTargetList(iLink)) = iLinkTargetListValue(iLink)
                Next
            Next
        Catch e As Exception
            MsgBox("Sorry, could not convert link target list to matrix! Probably the matrix is too big to fit in memory." & vbCrLf & e.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Two-step conversion through a temporary link list; the target and value arrays returned are
    ''' that temporary list's arrays, which nothing else keeps after the call.
    ''' </summary>
    Private Sub ConvertMatrixToTargetList(ByRef iMatrix(,) As Integer, ByVal iNodeCount As Integer, _
ByRef iLinkTargetList() As Integer, ByRef iLinkTargetListValue() As Integer, ByRef iLinkTargetListCount As Integer, _
ByRef iNodeLinksStart() As Integer, ByRef iNodeLinksEnd() As Integer)
        Dim iLinkListI() As Integer
        Dim iLinkListJ() As Integer
        Dim iLinkListValue() As Integer
        Dim iLinkListCount As Integer


        Call ConvertMatrixToLinkList(iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, iNodeCount, iMatrix)
        Call ConvertLinkListToTargetList(iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, iNodeCount, _
        iLinkTargetList, iLinkTargetListValue, iLinkTargetListCount, iNodeLinksStart, iNodeLinksEnd)


    End Sub


    ''' <summary>
    ''' Has the link list ordered by source with pointers built, then returns its target and value
    ''' arrays as the target list, so afterwards the caller's link list and the target list share
    ''' those arrays. The link list is left in place for the caller to keep or drop.
    ''' </summary>
    Private Sub ConvertLinkListToTargetList(ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, _
ByRef iLinkListCount As Integer, ByVal iNodeCount As Integer, _
ByRef iLinkTargetList() As Integer, ByRef iLinkTargetListValue() As Integer, ByRef iLinkTargetListCount As Integer, _
ByRef iNodeLinksStart() As Integer, ByRef iNodeLinksEnd() As Integer)
        Dim iLink As Integer

        Try
            ReDim iNodeLinksStart(iNodeCount)
            ReDim iNodeLinksEnd(iNodeCount)

            ' sort link list by source node and create node link index pointers
            Call SortLinkListBySourceNodeAndMakeStartAndEndPointers(iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, iNodeLinksStart, iNodeLinksEnd, _
            iNodeCount)

            ' copy the linklist target list structure to a separate group of variables
            iLinkTargetList = iLinkListJ
            iLinkTargetListValue = iLinkListValue
            iLinkTargetListCount = iLinkListCount

            ' don't erase the links - leave it up to caller to decide whether or not to do this

        Catch e As Exception
            MsgBox("Sorry, could not convert link list to target list! Perhaps the data is too big to fit in memory." & vbCrLf & e.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Two passes over the matrix: the first counts non-zero cells so the arrays are sized exactly
    ''' once, the second fills them row by row, so the list comes out ordered by source then target.
    ''' Negative cells count as links. Example: a 2-node matrix with (1,2)=4 and (2,1)=1 gives
    ''' entries (1,2,4) and then (2,1,1).
    ''' </summary>
    Private Sub ConvertMatrixToLinkList(ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, _
    ByRef iLinkListCount As Integer, ByVal iNodeCount As Integer, ByRef iMatrix(,) As Integer)
        Dim iNodeI As Integer
        Dim iNodeJ As Integer


        iLinkListCount = 0

        For iNodeI = 1 To iNodeCount
            For iNodeJ = 1 To iNodeCount
                If iMatrix(iNodeI, iNodeJ) <> 0 Then iLinkListCount = iLinkListCount + 1
            Next iNodeJ
        Next iNodeI

        Try
            ReDim iLinkListI(iLinkListCount)
            ReDim iLinkListJ(iLinkListCount)
            ReDim iLinkListValue(iLinkListCount)

            ' Reset so the second pass can use the count as its write position; it ends equal to
            ' the first pass's total.
            iLinkListCount = 0
            For iNodeI = 1 To iNodeCount
                For iNodeJ = 1 To iNodeCount
                    If iMatrix(iNodeI, iNodeJ) <> 0 Then
                        iLinkListCount = iLinkListCount + 1
                        iLinkListI(iLinkListCount) = iNodeI
                        iLinkListJ(iLinkListCount) = iNodeJ
                        iLinkListValue(iLinkListCount) = iMatrix(iNodeI, iNodeJ)
                    End If
                Next iNodeJ
            Next iNodeI
        Catch e As Exception
            MsgBox("Sorry, could not convert matrix to link list! Probably the link list is too big to fit in memory." & vbCrLf & e.Message)
        End Try


    End Sub


    ''' <summary>
    ''' Fills in missing reverse links in place: for each pair above the diagonal, a zero on one
    ''' side is copied from the other side. When both sides are non-zero they are left as they are,
    ''' so the result is symmetric in which cells are set but not always in value. Example: (1,2)=3
    ''' with (2,1)=0 gives (2,1)=3, while (1,2)=3 with (2,1)=5 stays unchanged.
    ''' </summary>
    Public Sub MakeSymmetricMatrix(ByRef iMatrix(,) As Integer, ByVal iNodes As Integer)
        Dim I As Integer
        Dim J As Integer


        For j = 1 To iNodes
            For i = j + 1 To iNodes
                If iMatrix(j, i) = 0 Then
                    iMatrix(j, i) = iMatrix(i, j)
                ElseIf iMatrix(i, j) = 0 Then
                    iMatrix(i, j) = iMatrix(j, i)
                End If
            Next i
        Next j
    End Sub


    Private Sub MakeSymmetricNetwork(ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, _
    ByRef iLinkListCount As Integer, ByVal iNodeCount As Integer)
        Dim iLinkListIndex As Integer
        Dim iLinkListIndex2 As Integer
        Dim iLinkListIndex3 As Integer
        Dim iNodeI As Integer
        Dim iNodeJ As Integer
        Dim bForwardLinkFound As Boolean
        Dim iLinkListStart(iNodeCount) As Integer
        Dim iLinkListEnd(iNodeCount) As Integer

        ' need some more space in the link list arrays in order to fill in the gaps
        If UBound(iLinkListI) <= 2 * iLinkListCount Then ReDim Preserve iLinkListI(iLinkListCount * 2)
        If UBound(iLinkListJ) <= 2 * iLinkListCount Then ReDim Preserve iLinkListJ(iLinkListCount * 2)
        If UBound(iLinkListValue) <= 2 * iLinkListCount Then ReDim Preserve iLinkListValue(iLinkListCount * 2)

        ' sort link list by source node and create node link index pointers
        Call SortLinkListBySourceNodeAndMakeStartAndEndPointers(iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, iLinkListStart, iLinkListEnd, _
        iNodeCount)

        ' search for any missing "backward links" (node J pointing to node I) in order to add them
        iLinkListIndex2 = iLinkListCount
        ' The bound was copied before any append, so reverse entries added during the loop are not
        ' checked again. Two identical links with no reverse each add their own reverse entry.
        For iLinkListIndex = 1 To iLinkListIndex2
            iNodeJ = iLinkListJ(iLinkListIndex)
            iNodeI = iLinkListI(iLinkListIndex)
            bForwardLinkFound = False
            ' Only node J's own arrows are searched, through the pointers built before any append;
            ' a node with none has start 0 and end -1, so its reverse counts as missing.
            For iLinkListIndex3 = iLinkListStart(iNodeJ) To iLinkListEnd(iNodeJ)
                If iLinkListJ(iLinkListIndex3) = iNodeI Then
                    bForwardLinkFound = True
                    Exit For
                End If
            Next iLinkListIndex3
            If bForwardLinkFound = False Then
                iLinkListCount = iLinkListCount + 1
                iLinkListI(iLinkListCount) = iNodeJ
                iLinkListJ(iLinkListCount) = iNodeI
                iLinkListValue(iLinkListCount) = iLinkListValue(iLinkListIndex)
            End If

        Next iLinkListIndex
    End Sub

    ''' <summary>
    ''' Same reverse-link filling as MakeSymmetricNetwork, but the pointers go back to the caller,
    ''' so the list is ordered and indexed a second time after the appends to make the pointers
    ''' match the final order.
    ''' </summary>
    Private Sub MakeSymmetricNetworkAndMakeStartAndEndPointers(ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, _
    ByRef iLinkListCount As Integer, ByRef iNodeLinksStart() As Integer, ByRef iNodeLinksEnd() As Integer, ByVal iNodeCount As Integer)
        Dim iLinkListIndex As Integer
        Dim iLinkListIndex2 As Integer
        Dim iLinkListIndex3 As Integer
        Dim iNodeI As Integer
        Dim iNodeJ As Integer
        Dim bForwardLinkFound As Boolean

        ReDim iNodeLinksStart(iNodeCount)
        ReDim iNodeLinksEnd(iNodeCount)

        ' need some more space in the link list arrays in order to fill in the gaps
        If UBound(iLinkListI) <= 2 * iLinkListCount Then ReDim Preserve iLinkListI(iLinkListCount * 2)
        If UBound(iLinkListJ) <= 2 * iLinkListCount Then ReDim Preserve iLinkListJ(iLinkListCount * 2)
        If UBound(iLinkListValue) <= 2 * iLinkListCount Then ReDim Preserve iLinkListValue(iLinkListCount * 2)

        ' sort link list by source node and create node link index pointers
        Call SortLinkListBySourceNodeAndMakeStartAndEndPointers(iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, iNodeLinksStart, iNodeLinksEnd, _
        iNodeCount)

        ' search for any missing "backward links" (node J pointing to node I) in order to add them
        iLinkListIndex2 = iLinkListCount
        For iLinkListIndex = 1 To iLinkListIndex2
            iNodeJ = iLinkListJ(iLinkListIndex)
            iNodeI = iLinkListI(iLinkListIndex)
            bForwardLinkFound = False
            For iLinkListIndex3 = iNodeLinksStart(iNodeJ) To iNodeLinksEnd(iNodeJ)
                If iLinkListJ(iLinkListIndex3) = iNodeI Then
                    bForwardLinkFound = True
                    Exit For
                End If
            Next iLinkListIndex3
            If bForwardLinkFound = False Then
                iLinkListCount = iLinkListCount + 1
                iLinkListI(iLinkListCount) = iNodeJ
                iLinkListJ(iLinkListCount) = iNodeI
                iLinkListValue(iLinkListCount) = iLinkListValue(iLinkListIndex)
            End If

        Next iLinkListIndex

        ' Without this second pass, appended reverse entries would sit outside every node's start
        ' and end range and be missed by anything walking the pointers.
        Call SortLinkListBySourceNodeAndMakeStartAndEndPointers(iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, iNodeLinksStart, iNodeLinksEnd, _
        iNodeCount)
    End Sub


    ''' <summary>
    ''' Orders the three parallel arrays over positions 1 to iLinkListCount with the Sort routine,
    ''' then scans once to record for each node the first and last position of its run of entries.
    ''' Example: sources 1, 1, 3 give node 1 positions 1 to 2, node 2 start 0 and end -1, and node 3
    ''' positions 3 to 3.
    ''' </summary>
    Public Sub SortLinkListBySourceNodeAndMakeStartAndEndPointers(ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, ByVal iLinkListCount As Integer, _
    ByRef iNodeLinksStart() As Integer, ByRef iNodeLinksEnd() As Integer, ByVal iNodeCount As Integer)
        Dim iLowerIndex As Integer
        Dim iLinkListIndex As Integer
        Dim iNodeIndex As Integer

        ReDim iNodeLinksStart(iNodeCount)
        ReDim iNodeLinksEnd(iNodeCount)

        ' This must be the FIRST thing that is done, in order for the link indexing to work properly
        Call Sort.QuickSortNumbersWith2NumbersAscending(iLinkListI, iLinkListJ, iLinkListValue, 1, iLinkListCount)

        iLowerIndex = 1

        ' Explicit defaults: end -1 rather than the 0 that ReDim leaves makes empty runs loop zero
        ' times from start 0.
        For iNodeIndex = 1 To iNodeCount
            iNodeLinksStart(iNodeIndex) = 0
            iNodeLinksEnd(iNodeIndex) = -1
        Next iNodeIndex

        ' The scan records a run only where the source value changes, so it depends on the sort
        ' above leaving equal sources together; a source split into two runs would keep only the
        ' later run's bounds.
        For iLinkListIndex = 2 To iLinkListCount

            If iLinkListI(iLinkListIndex) <> iLinkListI(iLinkListIndex - 1) Then
                iNodeLinksStart(iLinkListI(iLinkListIndex - 1)) = iLowerIndex
                iNodeLinksEnd(iLinkListI(iLinkListIndex - 1)) = iLinkListIndex - 1
                iLowerIndex = iLinkListIndex
            End If
        Next iLinkListIndex

        ' Handle the ending for the last array entry
        If iLinkListCount > 0 Then
            ' The last run has no later change to close it, so it is recorded here; an empty list
            ' skips this and leaves every node empty.
            iNodeLinksStart(iLinkListI(iLinkListCount)) = iLowerIndex
            iNodeLinksEnd(iLinkListI(iLinkListCount)) = iLinkListCount
        End If

    End Sub


    ''' <summary>
    ''' Writes the matrix as a text network: a *Vertices line with the node count, one 'number
    ''' "label"' line per kept node, then either *Arcs lines of 'from to value' when bCondense is
    ''' True or a *Matrix block of tab-separated rows. In sparse mode only nodes on a non-zero cell
    ''' are kept and renumbered from 1; in full mode every node keeps its own number. LoadPajekFile
    ''' reads both layouts.
    ''' </summary>
    Public Sub SaveMatrixAsPajekFile(ByRef sFileName As String, ByRef iMatrix(,) As Integer, ByRef sNodeLabels() As String, ByVal iNodeCount As Integer, ByRef bCondense As Boolean)
        Dim iNodeI As Integer
        Dim iNodeJ As Integer
        ' iNewNodeNumber first flags nodes on a non-zero cell, then holds each kept node's new number.
        ' Example: nodes 1 to 4 with only node 2 isolated map to 1, 0, 2, 3.
        Dim iNewNodeNumber(iNodeCount) As Integer
        Dim iConnectedNodes As Integer
        Dim iDotCount As Integer
        Dim swOutfile As System.IO.StreamWriter
        Dim bFirst As Boolean

        If bCondense = True Then
            For iNodeI = 1 To iNodeCount
                For iNodeJ = 1 To iNodeCount
                    If iMatrix(iNodeI, iNodeJ) <> 0 Then
                        iNewNodeNumber(iNodeI) = 1
                        iNewNodeNumber(iNodeJ) = 1
                    End If
                Next iNodeJ
            Next iNodeI

            iConnectedNodes = 0
            For iNodeI = 1 To iNodeCount
                If iNewNodeNumber(iNodeI) <> 0 Then
                    iConnectedNodes = iConnectedNodes + 1
                    iNewNodeNumber(iNodeI) = iConnectedNodes
                    ' iDotCount ends as the number of kept nodes and becomes the count on the
                    ' *Vertices line.
                    iDotCount = iDotCount + 1
                End If
            Next iNodeI

        Else
            For iNodeI = 1 To iNodeCount
                iNewNodeNumber(iNodeI) = iNodeI
            Next iNodeI

            iDotCount = iNodeCount
        End If

        ' In sparse mode the output name is derived: data.mat becomes data.net, a .net name is kept,
        ' and any other name gets .net appended.
        If bCondense = True Then
            ' The test is case-sensitive, so a name ending .MAT is not matched and gets .net
            ' appended, as in data.MAT.net.
            If Right(sFileName, 4) = ".mat" Then
                swOutfile = New System.IO.StreamWriter(Mid(sFileName, 1, Len(sFileName) - 3) & "net", False)
            ElseIf Right(sFileName, 4) = ".net" Then
                swOutfile = New System.IO.StreamWriter(sFileName, False)
            Else
                swOutfile = New System.IO.StreamWriter(sFileName & ".net", False)
            End If
        Else
            swOutfile = New System.IO.StreamWriter(sFileName, False)
        End If
        ' Str adds a leading space, so 12 nodes give '*Vertices 12', and LoadPajekFile reads the
        ' count from character 11, just after that space.
        swOutfile.WriteLine("*Vertices" & Str(iDotCount))
        For iNodeI = 1 To iNodeCount
            ' With Str's leading space a line reads ' 3 "Hub"'; LoadPajekFile drops the last
            ' character and starts the label two characters after the first space, which gets back
            ' Hub.
            If iNewNodeNumber(iNodeI) > 0 Then swOutfile.WriteLine(Str(iNewNodeNumber(iNodeI)) & " """ & sNodeLabels(iNodeI) & """")
        Next iNodeI

        If bCondense = True Then
            swOutfile.WriteLine("*Arcs")
            For iNodeI = 1 To iNodeCount
                If iNewNodeNumber(iNodeI) > 0 Then
                    For iNodeJ = 1 To iNodeCount
                        If iNewNodeNumber(iNodeJ) > 0 Then
                            ' Only positive cells become arcs, while the node filter counted any
                            ' non-zero cell, so a node joined only by negative values is listed on
                            ' a vertex line but has no arc. Str joins the numbers with spaces: arc
                            ' 1 to 2 with value 5 is written ' 1 2 5'.
                            If iMatrix(iNodeI, iNodeJ) > 0 Then swOutfile.WriteLine(Str(iNewNodeNumber(iNodeI)) & Str(iNewNodeNumber(iNodeJ)) & Str(iMatrix(iNodeI, iNodeJ)))
                        End If
                    Next iNodeJ
                End If
            Next iNodeI
        Else
            swOutfile.WriteLine("*Matrix")
            For iNodeI = 1 To iNodeCount
                If iNewNodeNumber(iNodeI) > 0 Then
                    ' bFirst turns True once the first value of a row is written, so every later
                    ' value gets a tab before it and no tab leads or trails the row.
                    bFirst = False
                    For iNodeJ = 1 To iNodeCount
                        If iNewNodeNumber(iNodeJ) > 0 Then
                            If bFirst Then
                                swOutfile.Write(vbTab & Format(iMatrix(iNodeI, iNodeJ), ""))
                            Else
                                swOutfile.Write(Format(iMatrix(iNodeI, iNodeJ), ""))
                                bFirst = True
                            End If

                        End If
                    Next iNodeJ
                    swOutfile.WriteLine()
                End If
            Next iNodeI
        End If
        swOutfile.Close()

    End Sub

    ''' <summary>
    ''' Reads 4-byte Integer pairs (source, target) as SaveLinkListAsBinary writes them, giving a
    ''' link list in which every value is 1. Pairs with a number of 0 or below are skipped, and a
    ''' single Integer left over at the end is ignored. iNodeCount first tracks the largest node
    ''' number only to size sNodeLabels, then is recounted from the key file.
    ''' </summary>
    Public Sub LoadSourceTargetFile(ByRef sSourceFileName As String, ByRef sNumAndKeyFileName As String, ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, _
    ByRef iLinkListCount As Integer, ByRef sNodeLabels() As String, ByRef iNodeCount As Integer, ByRef sNetworkName As String)
        Dim iSource As Integer
        Dim iDestination As Integer
        Dim sBufferString As String
        Dim iMaxLinks As Integer
        Dim iMaxNodes As Integer
        Dim swNumKeyFile As System.IO.StreamReader
        Dim iNodeIndex As Integer

        iMaxNodes = igGsaeDefaultMaxNodes
        iMaxLinks = igGsaeDefaultLinkListSize

        ReDim iLinkListI(iMaxLinks)
        ReDim iLinkListJ(iMaxLinks)
        ReDim iLinkListValue(iMaxLinks)
        iLinkListCount = 0
        iNodeCount = 0

        Call FileOpen(1, sSourceFileName, OpenMode.Binary, OpenAccess.Read)
        Do While Not EOF(1)
            FileGet(1, iSource)
            If Not EOF(1) Then
                FileGet(1, iDestination)
                If iSource > 0 And iDestination > 0 Then
                    iLinkListCount = iLinkListCount + 1
                    ' The arrays double when the count reaches the top index, before the write, so
                    ' the write always fits: with 40000 slots the 40000th link triggers a resize
                    ' to 80000 and is then stored.
                    If iLinkListCount = iMaxLinks Then
                        ' no space left in link arrays - need to increase their size
                        iMaxLinks = iMaxLinks * 2
                        ReDim Preserve iLinkListI(iMaxLinks)
                        ReDim Preserve iLinkListJ(iMaxLinks)
                        ReDim Preserve iLinkListValue(iMaxLinks)
                    End If
                    iLinkListI(iLinkListCount) = iSource
                    iLinkListJ(iLinkListCount) = iDestination
                    iLinkListValue(iLinkListCount) = 1
                    If iNodeCount < iSource Then iNodeCount = iSource
                    If iNodeCount < iDestination Then iNodeCount = iDestination
                End If
            End If
        Loop
        Call FileClose(1)
        ' Labels are first sized from the largest node number seen; if the key file has more
        ' lines, the array is extended one slot at a time.
        ReDim sNodeLabels(iNodeCount)
        ' From here iNodeCount counts key lines, so the final node count comes from the key file,
        ' not from the link data; an empty key file gives 0 nodes whatever links were read.
        iNodeCount = 0

        If sNumAndKeyFileName <> "" Then
            swNumKeyFile = New System.IO.StreamReader(sNumAndKeyFileName)
            sBufferString = swNumKeyFile.ReadLine()
            Do While Not sBufferString Is Nothing
                ' Labels are taken in line order: the text after the first tab becomes the next
                ' node's label, the number before the tab is not read, and a line without a tab is
                ' skipped without using up a number.
                If sBufferString.IndexOf(vbTab) >= 0 Then
                    iNodeCount = iNodeCount + 1
                    If iNodeCount > UBound(sNodeLabels) Then ReDim Preserve sNodeLabels(iNodeCount)
                    sNodeLabels(iNodeCount) = sBufferString.Substring(sBufferString.IndexOf(vbTab) + 1)
                End If
                sBufferString = swNumKeyFile.ReadLine()
            Loop
            swNumKeyFile.Close()
        End If
        ' The network name is the full path of the binary file.
        sNetworkName = sSourceFileName
    End Sub

    ''' <summary>
    ''' Parses a text network whose first line must hold *Vertices with the node count from
    ''' character 11. Lines up to the first *Arcs, *Edges or *Matrix line are read as 'number
    ''' "label"' entries. *Arcs and *Edges both fill the link list as one-way links; *Matrix fills
    ''' iMatrix and leaves iLinkListCount 0, which is how callers tell the two apart. sNetworkName
    ''' is not set here.
    ''' </summary>
    Public Sub LoadPajekFile(ByRef sFileName As String, ByRef iMatrix(,) As Integer, ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, _
    ByRef iLinkListCount As Integer, ByRef sNodeLabels() As String, ByRef iNodeCount As Integer, ByRef sNetworkName As String)
        Dim sBufferString As String
        Dim swPajekFile As System.IO.StreamReader
        Dim iFirstSpacePosition As Integer
        Dim iSpacePosition As Integer
        Dim sThisLabel As String
        Dim iFirstValueIndex As Integer
        Dim iSecondValueIndex As Integer
        Dim iLinkValue As Integer
        Dim iMaxSizeLinkList As Integer
        Dim sSplitLine() As String
        Dim iNodeJ As Integer
        Dim iNodeI As Integer

        ' Any runtime error from here on jumps to EndOfFile, which reports it and closes the
        ' reader; whatever was filled before the error is kept.
        On Error GoTo EndOfFile
        swPajekFile = New System.IO.StreamReader(sFileName)
        sBufferString = swPajekFile.ReadLine()
        If sBufferString Is Nothing Then
            MsgBox("This Pajek Matrix seems to be empty, sorry!")
            swPajekFile.Close()
            Exit Sub
        End If
        If InStr(sBufferString, "*Vertices") > 0 Then
            ' Val reads the leading number and stops at the first character that is not part of
            ' one, so '*Vertices 35' gives 35.
            iNodeCount = Val(Mid(sBufferString, 11))
            ReDim sNodeLabels(iNodeCount)
            ' The *Vertices line itself also passes through the label step: its number part parses
            ' as 0, so it only writes slot 0 of sNodeLabels.
            Do While InStr(sBufferString, "*Arcs") < 1 And InStr(sBufferString, "*Matrix") < 1 And InStr(sBufferString, "*Edges") < 1
                If Len(sBufferString) > 2 Then
                    iFirstSpacePosition = InStr(2, sBufferString, " ")
                    If iFirstSpacePosition > 0 Then
                        ' Dropping the last character removes the closing quote, and starting two
                        ' characters after the first space skips the opening quote: '3 "Hub"'
                        ' stores Hub as label 3.
                        sBufferString = Left(sBufferString, Len(sBufferString) - 1)
                        sNodeLabels(Val(Left(sBufferString, iFirstSpacePosition - 1))) = Mid(sBufferString, iFirstSpacePosition + 2)
                    End If
                End If
                sBufferString = swPajekFile.ReadLine()
                If sBufferString Is Nothing Then
                    MsgBox("Can't find *Edges or *Arcs or *Matrix in Pajek file!" & vbCrLf & sFileName)
                    swPajekFile.Close()
                    Exit Sub
                End If
            Loop
            If InStr(sBufferString, "*Arcs") > 0 Or InStr(sBufferString, "*Edges") > 0 Then
                ' First capacity is the node count squared, capped at igGsaeDefaultMaxNodes: 35
                ' nodes give 1225 slots. A count above 46340 makes the square overflow Integer,
                ' which raises an error handled at EndOfFile.
                iMaxSizeLinkList = iNodeCount * iNodeCount
                If igGsaeDefaultMaxNodes < iMaxSizeLinkList Then iMaxSizeLinkList = igGsaeDefaultMaxNodes
                ReDim iLinkListI(iMaxSizeLinkList)
                ReDim iLinkListJ(iMaxSizeLinkList)
                ReDim iLinkListValue(iMaxSizeLinkList)
                iLinkListCount = 0
                sBufferString = swPajekFile.ReadLine()

                Do While Not sBufferString Is Nothing
                    sSplitLine = Split(sBufferString, " ")
                    ' A line counts as an arc when it has at least two space-separated fields. A
                    ' leading space gives an empty first field, so the numbers are then read one
                    ' field later: ' 1 2 5' gives 1 to 2 with value 5, and '1 2' gives value 1.
                    If UBound(sSplitLine) > 1 OrElse (UBound(sSplitLine) = 1 AndAlso sSplitLine(0) <> "") Then
                        If sSplitLine(0) <> "" Then
                            iNodeI = CInt(Val(sSplitLine(0)))
                            iNodeJ = CInt(Val(sSplitLine(1)))
                            ' Values are read as written, as in the *Matrix branch below and as
                            ' SaveMatrixAsPajekFile writes them. An arc without one has value 1.
                            If UBound(sSplitLine) > 1 Then iLinkValue = CInt(Val(sSplitLine(2))) Else iLinkValue = 1
                        Else
                            iNodeI = CInt(Val(sSplitLine(1)))
                            iNodeJ = CInt(Val(sSplitLine(2)))
                            If UBound(sSplitLine) > 2 Then iLinkValue = CInt(Val(sSplitLine(3))) Else iLinkValue = 1
                        End If
                        iLinkListCount += 1
                        ' Same growth rule as the other readers: the arrays double when the count
                        ' reaches the top index, before the write.
                        If iLinkListCount = iMaxSizeLinkList Then
                            iMaxSizeLinkList *= 2
                            ReDim Preserve iLinkListI(iMaxSizeLinkList)
                            ReDim Preserve iLinkListJ(iMaxSizeLinkList)
                            ReDim Preserve iLinkListValue(iMaxSizeLinkList)
                        End If
                        iLinkListI(iLinkListCount) = iNodeI
                        iLinkListJ(iLinkListCount) = iNodeJ
                        iLinkListValue(iLinkListCount) = iLinkValue
                    End If
                    sBufferString = swPajekFile.ReadLine()
                Loop
            Else
                ' Rows are split on tabs when the line has one, otherwise on single spaces. iNodeI
                ' starts at 0, so each line with two or more fields becomes the next row from row
                ' 1, its fields filling columns 1 upward; a one-field line, as in a one-node
                ' network, is skipped. More rows or columns than iNodeCount raise an error handled
                ' at EndOfFile.
                ReDim iMatrix(iNodeCount, iNodeCount)
                iLinkListCount = 0
                sBufferString = swPajekFile.ReadLine()
                Do While Not sBufferString Is Nothing
                    If InStr(sBufferString, vbTab) > 0 Then
                        sSplitLine = Split(sBufferString, vbTab)
                    Else
                        sSplitLine = Split(sBufferString, " ")
                    End If
                    If UBound(sSplitLine) > 0 Then
                        iNodeI += 1
                        For iNodeJ = 0 To UBound(sSplitLine)
                            iLinkValue = CInt(Val(sSplitLine(iNodeJ)))
                            iMatrix(iNodeI, iNodeJ + 1) = iLinkValue
                        Next iNodeJ
                    End If
                    sBufferString = swPajekFile.ReadLine()
                Loop
            End If
        Else
            MsgBox("Cannot process this type of Pajek Matrix or file error, sorry!")
        End If
        swPajekFile.Close()

        Exit Sub
' Reached from any runtime error after On Error, not only at the end of the file; the message
' gives the file name and the error text, and the reader opened above is closed here too.
EndOfFile:
        MsgBox("[LoadMatrixFromPajekFile]Error in Pajek file? " & sFileName & vbCrLf & Err.Description)
        swPajekFile.Close()
    End Sub


    ''' <summary>
    ''' Reads a file, adds missing reverse links in whichever form was read (MakeSymmetricNetwork
    ''' for a link list, MakeSymmetricMatrix for a matrix) and saves through SaveNetworkToFile.
    ''' After a cancelled open the node count is 0, so MakeSymmetricMatrix loops zero times.
    ''' </summary>
    Public Sub LoadFileAndSaveAsSymmetricNetwork(ByRef ofdOpen As System.Windows.Forms.OpenFileDialog, ByRef sfdSave As System.Windows.Forms.SaveFileDialog, _
    ByRef sFormCaption As String, ByRef prgProgress As System.Windows.Forms.ProgressBar)
        Dim iLinkListI() As Integer
        Dim iLinkListJ() As Integer
        Dim iLinkListValue() As Integer
        Dim iLinkListCount As Integer
        Dim sNodeLabels() As String
        Dim iMatrix(,) As Integer
        Dim iNodeCount As Integer
        Dim sNetworkName As String

        Call LoadNetworkFromFile(ofdOpen, iMatrix, iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, sNodeLabels, iNodeCount, sNetworkName, sFormCaption)
        If iLinkListCount > 0 Then
            Call MakeSymmetricNetwork(iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, iNodeCount)
        Else
            Call MakeSymmetricMatrix(iMatrix, iNodeCount)
        End If
        Call SaveNetworkToFile(sfdSave, iMatrix, iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, sNodeLabels, iNodeCount, sNetworkName, sFormCaption, prgProgress)
    End Sub

    ''' <summary>
    ''' Same pipeline as the symmetric version, but every link is reversed: source and target swap
    ''' in a link list, or the matrix is transposed.
    ''' </summary>
    Public Sub LoadFileThenInvertAndSave(ByRef ofdOpen As System.Windows.Forms.OpenFileDialog, ByRef sfdSave As System.Windows.Forms.SaveFileDialog, _
    ByRef sFormCaption As String, ByRef prgProgress As System.Windows.Forms.ProgressBar)
        Dim iLinkListI() As Integer
        Dim iLinkListJ() As Integer
        Dim iLinkListValue() As Integer
        Dim iLinkListCount As Integer
        Dim sNodeLabels() As String
        Dim iMatrix(,) As Integer
        Dim iNodeCount As Integer
        Dim sNetworkName As String

        Call LoadNetworkFromFile(ofdOpen, iMatrix, iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, sNodeLabels, iNodeCount, sNetworkName, sFormCaption)
        If iLinkListCount > 0 Then
            Call InvertLinkList(iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount)
        Else
            Call InvertMatrix(iMatrix, iNodeCount)
        End If
        Call SaveNetworkToFile(sfdSave, iMatrix, iLinkListI, iLinkListJ, iLinkListValue, iLinkListCount, sNodeLabels, iNodeCount, sNetworkName, sFormCaption, prgProgress)
    End Sub

    ''' <summary>
    ''' Swaps each entry's source and target, keeping its value with it, then passes the three
    ''' columns over positions 1 to iLinkListCount to the Sort routine.
    ''' </summary>
    Public Sub InvertLinkList(ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, ByRef iLinkListCount As Integer)
        Dim iLinkListIndex As Integer
        Dim iTempNumber As Integer

        For iLinkListIndex = 1 To iLinkListCount
            iTempNumber = iLinkListI(iLinkListIndex)
            iLinkListI(iLinkListIndex) = iLinkListJ(iLinkListIndex)
            iLinkListJ(iLinkListIndex) = iTempNumber
        Next iLinkListIndex
        Call Sort.QuickSortNumbersWith2NumbersAscending(iLinkListI, iLinkListJ, iLinkListValue, 1, iLinkListCount)
    End Sub

    ''' <summary>
    ''' Despite the name this is a transpose, not a matrix inverse: each pair above the diagonal is
    ''' swapped with its mirror and the diagonal stays. Example: (1,2)=4 and (2,1)=0 become (1,2)=0
    ''' and (2,1)=4.
    ''' </summary>
    Public Sub InvertMatrix(ByRef iMatrix(,) As Integer, ByVal iNodes As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim iMatrixTemp As Integer

        For I = 1 To iNodes
            For j = I + 1 To iNodes
                iMatrixTemp = iMatrix(I, j)
                iMatrix(I, j) = iMatrix(j, I)
                iMatrix(j, I) = iMatrixTemp
            Next j
        Next I
    End Sub


    ''' <summary>
    ''' Asks for a number (default 2), then a save name, then a network file, and writes the
    ''' communities found from every seed. Only files that load as a link list are accepted. The
    ''' number typed is passed down as iFlowK to the community search.
    ''' </summary>
    Public Sub LoadFileAndFindAllCommunities(ByRef ofdOpen As System.Windows.Forms.OpenFileDialog, ByRef sfdSave As System.Windows.Forms.SaveFileDialog, _
    ByRef sFormCaption As String, ByRef prgProgress As System.Windows.Forms.ProgressBar)
        Dim iK As Integer

        ' CInt(Val(...)) turns '3' into 3 and non-numeric text into 0; cancelling the box gives an
        ' empty string, which also becomes 0.
        iK = CInt(Val(InputBox("Enter a value of K for the algorthm", "Community identification parameters", "2")))

        sfdSave.Title = "Please enter a text file name in which to SAVE the communities"
        sfdSave.Filter = "Text file (*.txt)|*.txt"
        ' The save dialog comes before any loading, so cancelling it returns without reading a
        ' file.
        If sfdSave.ShowDialog <> Windows.Forms.DialogResult.OK OrElse sfdSave.FileName = "" Then Exit Sub
        Dim iArrowSource() As Integer
        Dim iArrowTarget() As Integer
        Dim iArrowValue() As Integer
        Dim iArrowCount As Integer
        Dim sNodeLabels() As String
        Dim iMatrix(,) As Integer
        Dim iNodeCount As Integer
        Dim sNetworkName As String


        Call LoadNetworkFromFile(ofdOpen, iMatrix, iArrowSource, iArrowTarget, iArrowValue, iArrowCount, sNodeLabels, iNodeCount, sNetworkName, sFormCaption)
        ' A *Matrix .net file leaves the arrow count at 0 and is rejected here.
        If iArrowCount = 0 Then
            MsgBox("Sorry, the input must be a link list/sparse matrix for the GSAE")
            Exit Sub
        End If
        Dim iNodeLinksStart() As Integer
        Dim iNodeLinksEnd() As Integer
        ' The main IdentifyCommunityFromSeed overload needs arrows grouped by source with start
        ' and end pointers; this builds them once for every seed.
        Call SortLinkListBySourceNodeAndMakeStartAndEndPointers(iArrowSource, iArrowTarget, iArrowValue, iArrowCount, iNodeLinksStart, iNodeLinksEnd, iNodeCount)
        Call FindAllCommunities(iArrowSource, iArrowTarget, iArrowCount, iNodeLinksStart, iNodeLinksEnd, iNodeCount, iK, sfdSave.FileName)
    End Sub

    ''' <summary>
    ''' Runs the seed search once from each node and writes each result with more than one member as
    ''' one line of node numbers, each with Str's leading space, for example ' 4 7 9'.
    ''' iCommunityList is reused for every seed and needs indexes up to iNodeCount.
    ''' </summary>
    Public Sub FindAllCommunities(ByRef iArrowSource() As Integer, ByRef iArrowTarget() As Integer, ByVal iArrowCount As Integer, _
    ByRef iNodeLinksStart() As Integer, ByRef iNodeLinksEnd() As Integer, ByVal iNodeCount As Integer, _
    ByVal iK As Integer, ByRef sOutputFile As String)
        Dim iCommunitySize As Integer
        Dim iNodeIndex As Integer
        Dim iMemberIndex As Integer
        Dim iCommunityList() As Integer
        Dim iCommunityCount As Integer
        Dim swOutfile As System.IO.StreamWriter

        ReDim iCommunityList(iNodeCount)
        swOutfile = New System.IO.StreamWriter(sOutputFile, False)
        For iNodeIndex = 1 To iNodeCount
            Call IdentifyCommunityFromSeed(iNodeIndex, iArrowSource, iArrowTarget, iArrowCount, iNodeLinksStart, iNodeLinksEnd, iNodeCount, iK, iCommunityList, iCommunitySize)
            ' A result that holds only the seed is not written.
            If iCommunitySize > 1 Then
                For iMemberIndex = 1 To iCommunitySize
                    swOutfile.Write(Str(iCommunityList(iMemberIndex)))
                Next iMemberIndex
                swOutfile.WriteLine()
            End If
            iCommunityCount += 1
        Next iNodeIndex

        swOutfile.Close()

    End Sub

    ''' <summary>
    ''' Overload for a bare arrow list: it builds a value column of 1s so the arrows can be grouped
    ''' by source with pointers, then runs the main overload. The caller's own source and target
    ''' arrays, not copies, go to the sort.
    ''' </summary>
    Public Sub IdentifyCommunityFromSeed(ByVal iStartNode As Integer, ByRef iArrowSource() As Integer, ByRef iArrowTarget() As Integer, ByVal iArrowCount As Integer, _
    ByVal iNodeCount As Integer, ByVal iFlowK As Integer, ByRef iBFSQueue() As Integer, ByRef iBFSQueueCount As Integer)

        Dim iArrowList() As Integer
        Dim iArrowIndex As Integer

        ReDim iArrowList(iArrowCount)
        For iArrowIndex = 1 To iArrowCount
            iArrowList(iArrowIndex) = 1
        Next iArrowIndex
        Dim iNodeLinksStart() As Integer
        Dim iNodeLinksEnd() As Integer
        Call SortLinkListBySourceNodeAndMakeStartAndEndPointers(iArrowSource, iArrowTarget, iArrowList, iArrowCount, iNodeLinksStart, iNodeLinksEnd, iNodeCount)

        Call IdentifyCommunityFromSeed(iStartNode, iArrowSource, iArrowTarget, iArrowCount, iNodeLinksStart, iNodeLinksEnd, iNodeCount, iFlowK, iBFSQueue, iBFSQueueCount)

    End Sub


    ''' <summary>
    ''' Like the overload above, but first adds any missing reverse arrows. iArrowCount is ByRef
    ''' because it comes back larger when arrows were added, and the caller's arrays are grown and
    ''' re-sorted to hold them.
    ''' </summary>
    Public Sub IdentifyCommunityFromSeedSymmetric(ByVal iStartNode As Integer, ByRef iArrowSource() As Integer, ByRef iArrowTarget() As Integer, _
    ByRef iArrowCount As Integer, ByVal iNodeCount As Integer, ByVal iFlowK As Integer, ByRef iBFSQueue() As Integer, ByRef iBFSQueueCount As Integer)
        Dim iArrowList() As Integer
        Dim iArrowIndex As Integer

        ReDim iArrowList(iArrowCount)
        For iArrowIndex = 1 To iArrowCount
            iArrowList(iArrowIndex) = 1
        Next iArrowIndex

        Dim iNodeLinksStart() As Integer
        Dim iNodeLinksEnd() As Integer

        Call MakeSymmetricNetworkAndMakeStartAndEndPointers(iArrowSource, iArrowTarget, iArrowList, iArrowCount, iNodeLinksStart, iNodeLinksEnd, _
        iNodeCount)

        Call IdentifyCommunityFromSeed(iStartNode, iArrowSource, iArrowTarget, iArrowCount, _
        iNodeLinksStart, iNodeLinksEnd, iNodeCount, iFlowK, iBFSQueue, iBFSQueueCount)

    End Sub

    ''' <summary>
    ''' Grows a community outward from iStartNode in rounds. Each round gives iFlowK units of flow
    ''' to arrows leaving the community and the nodes one step out, queues nodes up to two steps out
    ''' as candidates, then keeps finding a chain of arrows with flow from the community to a
    ''' waiting candidate and takes one unit off it. When no waiting candidate can be reached, every
    ''' node the last search reached joins. The pointers must match the arrow order, and iBFSQueue
    ''' needs indexes up to iNodeCount.
    ''' </summary>
    Public Sub IdentifyCommunityFromSeed(ByVal iStartNode As Integer, ByRef iArrowSource() As Integer, ByRef iArrowTarget() As Integer, ByVal iArrowCount As Integer, _
    ByRef iNodeArrowsStart() As Integer, ByRef iNodeArrowsEnd() As Integer, ByVal iNodeCount As Integer, ByVal iFlowK As Integer, ByRef iBFSQueue() As Integer, ByRef iBFSQueueCount As Integer)
        'NodeArrowsStart and NodeArrowsEnd are pointers which give the array index of the first arrow and last arrow leading out of each node
        Dim iPreviousCommunitySize As Integer
        Dim iQueueIndex As Integer
        Dim iArrowIndex As Integer
        ' Remaining flow per arrow position, fresh and zero on each call, so separate seeds do not
        ' share flow.
        Dim iFlow(iArrowCount) As Integer
        Dim iLastArrowIndex As Integer
        Dim iFirstArrowIndex As Integer
        Dim iNextNode As Integer
        Dim iBFSSearchEnd As Integer
        Dim iBFSSearchStart As Integer
        Dim iNodeIndex As Integer
        Dim iMatchNode As Integer
        Dim iCandidateCount As Integer
        Dim iCommunitySize As Integer
        Dim iFirstLevelEnd As Integer
        Dim iLowestFlow As Integer
        Dim iChainNode As Integer
        Dim iFoundInQueue As Integer
        ' iBFSPred and iBFSPredArrow record the node and the arrow each search step came through,
        ' so a found chain can be walked back.
        Dim iBFSPredArrow(iNodeCount) As Integer
        ' Node status: 0 not yet seen, 2 queued as a candidate in this or an earlier round, 1
        ' community member. Walking a chain back stops at status 1.
        Dim iBFSAlreadyInQueue(iNodeCount) As Integer
        ' Level: -1 for community members, 1 for a candidate still waiting for a chain, 0 for a
        ' candidate already reached by one.
        Dim iBFSLevel(iNodeCount) As Integer
        Dim iBFSPred(iNodeCount) As Integer
        Dim iFlowChainLength As Integer
        Dim iNodeNow As Integer

        ' the start node is the first member of the community
        iCommunitySize = 1
        iBFSQueue(iCommunitySize) = iStartNode
        iBFSAlreadyInQueue(iStartNode) = 1

        ' Each pass of this loop is one round; it ends when a round adds no member. A seed with no
        ' outgoing arrows ends after one round as a community of one.
        Do While iPreviousCommunitySize < iCommunitySize
            ' give flow to every arrow leaving the community and queue the nodes that these arrows reach
            iCandidateCount = iCommunitySize
            For iNodeIndex = 1 To iCommunitySize
                iFirstArrowIndex = iNodeArrowsStart(iBFSQueue(iNodeIndex))
                iLastArrowIndex = iNodeArrowsEnd(iBFSQueue(iNodeIndex))
                For iArrowIndex = iFirstArrowIndex To iLastArrowIndex
                    iFlow(iArrowIndex) = iFlowK
                    iNextNode = iArrowTarget(iArrowIndex)
                    ' Status 2 stops a node from being queued twice in this round, and also in
                    ' later rounds if it does not join.
                    If iBFSAlreadyInQueue(iNextNode) = 0 Then
                        iCandidateCount += 1
                        iBFSQueue(iCandidateCount) = iNextNode
                        iBFSAlreadyInQueue(iNextNode) = 2
                    End If
                Next iArrowIndex
            Next iNodeIndex

            ' do the same for the arrows leaving the newly queued nodes
            iFirstLevelEnd = iCandidateCount
            For iNodeIndex = iCommunitySize + 1 To iFirstLevelEnd
                iFirstArrowIndex = iNodeArrowsStart(iBFSQueue(iNodeIndex))
                iLastArrowIndex = iNodeArrowsEnd(iBFSQueue(iNodeIndex))
                For iArrowIndex = iFirstArrowIndex To iLastArrowIndex
                    iFlow(iArrowIndex) = iFlowK
                    iNextNode = iArrowTarget(iArrowIndex)
                    If iBFSAlreadyInQueue(iNextNode) = 0 Then
                        iCandidateCount += 1
                        iBFSQueue(iCandidateCount) = iNextNode
                        iBFSAlreadyInQueue(iNextNode) = 2
                    End If
                Next iArrowIndex
            Next iNodeIndex

            ' arrows from the last level to nodes outside the queue carry no flow
            For iNodeIndex = iFirstLevelEnd + 1 To iCandidateCount
                iFirstArrowIndex = iNodeArrowsStart(iBFSQueue(iNodeIndex))
                iLastArrowIndex = iNodeArrowsEnd(iBFSQueue(iNodeIndex))
                For iArrowIndex = iFirstArrowIndex To iLastArrowIndex
                    iNextNode = iArrowTarget(iArrowIndex)
                    ' Arrows between queued nodes keep whatever flow they already have, so only
                    ' arrows leaving the queued set are cleared here.
                    If iBFSAlreadyInQueue(iNextNode) = 0 Then iFlow(iArrowIndex) = 0
                Next iArrowIndex
            Next iNodeIndex

            ' mark the community nodes and the candidate nodes
            For iNodeIndex = 1 To iCommunitySize
                ' The search below reuses iBFSQueue past the community and overwrites the
                ' candidate positions, so each candidate's status is recorded in iBFSLevel before
                ' that happens.
                iBFSLevel(iBFSQueue(iNodeIndex)) = -1
            Next iNodeIndex
            For iNodeIndex = iCommunitySize + 1 To iCandidateCount
                iBFSLevel(iBFSQueue(iNodeIndex)) = 1
            Next iNodeIndex

            ' repeatedly find a chain of arrows with flow from the community to a candidate node and take flow off it
            iFlowChainLength = 1
            ' Each pass is a breadth-first search from the community along arrows that still have
            ' flow; it stops at a candidate whose level is still 1, and the loop ends once a pass
            ' finds none.
            Do While iFlowChainLength > 0
                iBFSSearchEnd = 0
                iMatchNode = 0
                ' Every pass starts with only the community queued, dropping the nodes reached by
                ' the previous pass.
                iBFSQueueCount = iCommunitySize
                ' The search runs level by level: iBFSSearchStart to iBFSSearchEnd is the level
                ' being expanded, and the loop ends when a level adds nothing or a candidate has
                ' been matched.
                Do While iBFSSearchEnd < iBFSQueueCount And iMatchNode = 0
                    iBFSSearchStart = iBFSSearchEnd + 1
                    iBFSSearchEnd = iBFSQueueCount
                    For iNodeIndex = iBFSSearchStart To iBFSSearchEnd
                        iNodeNow = iBFSQueue(iNodeIndex)
                        iFirstArrowIndex = iNodeArrowsStart(iNodeNow)
                        iLastArrowIndex = iNodeArrowsEnd(iNodeNow)
                        For iArrowIndex = iFirstArrowIndex To iLastArrowIndex
                            If iFlow(iArrowIndex) > 0 Then
                                iNextNode = iArrowTarget(iArrowIndex)
                                iFoundInQueue = 0
                                ' Whether a node was already reached is decided by a linear scan
                                ' of the queue, so each arrow followed costs up to the current
                                ' queue length.
                                For iQueueIndex = 1 To iBFSQueueCount
                                    If iNextNode = iBFSQueue(iQueueIndex) Then
                                        iFoundInQueue = 1
                                        Exit For
                                    End If
                                Next iQueueIndex
                                If iFoundInQueue = 0 Then
                                    iBFSQueueCount += 1
                                    iBFSQueue(iBFSQueueCount) = iNextNode
                                    iBFSPred(iNextNode) = iNodeNow
                                    iBFSPredArrow(iNextNode) = iArrowIndex
                                    If iBFSLevel(iNextNode) > 0 Then
                                        iMatchNode = iNextNode
                                        ' Exit For leaves only the arrow loop; the rest of this
                                        ' level is still expanded, a later waiting candidate found
                                        ' there replaces iMatchNode, and the level loop stops
                                        ' after that.
                                        Exit For
                                    End If
                                End If
                            End If
                        Next iArrowIndex
                    Next iNodeIndex
                Loop

                If iMatchNode > 0 Then
                    ' find the lowest flow along the chain back to the community
                    iChainNode = iMatchNode
                    ' iLowestFlow starts at 1 and every arrow on the chain has flow above 0, so
                    ' with whole numbers it always stays 1: each chain takes exactly one unit off
                    ' each of its arrows, and with iFlowK = 2 an arrow can lie on two chains
                    ' before it is used up.
                    iLowestFlow = 1
                    iFlowChainLength = 0
                    ' Walks back through predecessors to the community member the chain started
                    ' from; the seed and every earlier member have status 1.
                    Do While iBFSAlreadyInQueue(iChainNode) <> 1
                        If iFlow(iBFSPredArrow(iChainNode)) < iLowestFlow Then iLowestFlow = iFlow(iBFSPredArrow(iChainNode))
                        iChainNode = iBFSPred(iChainNode)
                        iFlowChainLength += 1
                    Loop

                    ' take this flow off every arrow in the chain
                    iChainNode = iMatchNode
                    ' Level 0 stops later passes from ending on this candidate again, though their
                    ' chains may still pass through it.
                    iBFSLevel(iMatchNode) = 0
                    Do While iBFSAlreadyInQueue(iChainNode) <> 1
                        iFlow(iBFSPredArrow(iChainNode)) = iFlow(iBFSPredArrow(iChainNode)) - iLowestFlow
                        iChainNode = iBFSPred(iChainNode)
                    Loop
                Else
                    ' No waiting candidate was reachable, which ends the pass loop and leaves
                    ' iBFSQueue holding the community followed by every node this last search
                    ' reached.
                    iFlowChainLength = 0
                End If
            Loop

            ' every node reached by the last search joins the community
            For iChainNode = iCommunitySize + 1 To iBFSQueueCount
                ' Status 1 makes the new members starting points of chains walked back in later
                ' rounds.
                iBFSAlreadyInQueue(iBFSQueue(iChainNode)) = 1
            Next iChainNode
            iPreviousCommunitySize = iCommunitySize
            iCommunitySize = iBFSQueueCount
        Loop
        ' On return iBFSQueue(1) to iBFSQueue(iBFSQueueCount) lists the community, seed first.
        iBFSQueueCount = iCommunitySize

    End Sub


    ''' <summary>
    ''' Turns a link-structure text file into two text files: sNumFile with one 'from&lt;TAB&gt;to'
    ''' line per link, and sNumAndKeyFile with one 'number&lt;TAB&gt;label' line for each label,
    ''' numbered in the order first seen. Target lines, which start with a tab, are held until the
    ''' source line that closes their block. Numbers come from a linear search of labels seen so
    ''' far, and at most 200000 labels fit.
    ''' </summary>
    Public Sub CreateNumericalFileFromLinkStructureFile(ByRef sLinkStructureFile As String, ByRef sNumFile As String, ByRef sNumAndKeyFile As String)
        Dim sFromNodeIDs(200000) As String
        Dim sLinkLines() As String
        Dim iLinkLineCount As Integer
        Dim iFrom As Integer
        Dim iInstanceCounter As Integer
        Dim iNodeIDCounter As Integer
        Dim iTargetLine As Integer
        Dim sFromNodeBuffer As String
        Dim sToNodeBuffer As String
        Dim iTo As Integer

        ' A block, its target lines plus its source line, must fit in 40000 slots.
        ReDim sLinkLines(40000)
        ' Open link structure file
        FileOpen(1, sLinkStructureFile, OpenMode.Input)
        'open files for saving the numerical links and the node numbers with names
        FileOpen(2, sNumFile, OpenMode.Output)
        ' File numbers 1, 2 and 3 are fixed, so none of them may be open elsewhere while this
        ' runs.
        FileOpen(3, sNumAndKeyFile, OpenMode.Output)

        Do While Not EOF(1)
            iLinkLineCount = iLinkLineCount + 1
            sLinkLines(iLinkLineCount) = LineInput(1)
            ' Blank lines take no slot and do not end a block.
            If Len(sLinkLines(iLinkLineCount)) = 0 Then
                'blank line - ignore it
                iLinkLineCount = iLinkLineCount - 1
            Else
                If Left(sLinkLines(iLinkLineCount), 1) <> vbTab Then
                    'this is a from node line, which ends the list of target lines above it
                    If iLinkLineCount > 1 Then
                        'find if this is a new ID or already has a key
                        iFrom = 0
                        ' The source label is the text before the first tab, so a source line must
                        ' contain a tab.
                        sFromNodeBuffer = Left(sLinkLines(iLinkLineCount), InStr(sLinkLines(iLinkLineCount), vbTab) - 1)
                        For iNodeIDCounter = 1 To iInstanceCounter
                            'find the numerical equivalent of this from node
                            If sFromNodeBuffer = sFromNodeIDs(iNodeIDCounter) Then
                                iFrom = iNodeIDCounter 'save the numeric equivalent
                                Exit For
                            End If
                        Next iNodeIDCounter
                        If iFrom = 0 Then
                            'create a new key for this from node as it is not yet keyed
                            iInstanceCounter = iInstanceCounter + 1
                            iFrom = iInstanceCounter
                            sFromNodeIDs(iFrom) = sFromNodeBuffer
                            ' Each new label gets the next number and its key line at once, so the
                            ' key file lists labels in order of first appearance, a source before
                            ' its targets.
                            PrintLine(3, Format(iInstanceCounter, "") & vbTab & sFromNodeBuffer)
                        End If
                        'Process all the link entries associated with this from node; each target line contains one link entry
                        For iTargetLine = 1 To iLinkLineCount - 1
                            iTo = 0
                            sToNodeBuffer = Mid(sLinkLines(iTargetLine), 2)
                            'find if this is a new ID or already has a key
                            For iNodeIDCounter = 1 To iInstanceCounter
                                'find the numerical equivalent of this to node
                                If sToNodeBuffer = sFromNodeIDs(iNodeIDCounter) Then
                                    iTo = iNodeIDCounter
                                    Exit For
                                End If
                            Next iNodeIDCounter
                            If iTo = 0 Then
                                'create a new node key for this node
                                iInstanceCounter = iInstanceCounter + 1
                                iTo = iInstanceCounter
                                sFromNodeIDs(iTo) = sToNodeBuffer
                                PrintLine(3, Format(iInstanceCounter, "") & vbTab & sToNodeBuffer)
                            End If
                            'save a link in the numerical file
                            PrintLine(2, Format(iFrom, "") & vbTab & Format(iTo, ""))
                        Next iTargetLine
                    End If
                    ' Any source line ends the block, even one with no targets above it; such a
                    ' source gets no number unless its label appears elsewhere.
                    iLinkLineCount = 0
                End If
            End If
        Loop
        FileClose(1, 2, 3)
    End Sub

    ''' <summary>
    ''' Reads the link-structure format, where a block of tab-indented target lines is closed by a
    ''' source line 'label&lt;TAB&gt;...', into a link list with every value 1. The Trie routine
    ''' turns each label into the position used as its node number; it is given sNodeLabels and
    ''' iNodeCount, which nothing else here changes. A source line with no targets above it adds no
    ''' links.
    ''' </summary>
    Public Sub LoadLinkListFromLinkStructureFile(ByRef sLinkStructureFile As String, ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, _
    ByRef iLinkListCount As Integer, ByRef sNodeLabels() As String, ByRef iNodeCount As Integer, ByRef sNetworkName As String)
        ' Note: this program has no provision for verifying node labels in the link structure file (no translation file)

        Dim iLastNode As Integer
        Dim bMissingNodeLabels As Boolean
        Dim iArrayExtensions As Integer
        Dim iNodeLabelMax As Integer = 20000
        Dim iExtendableNodeArraysSize As Integer
        Dim iLocalNodeLinks() As Integer
        Dim iTrieLessPointer() As Integer
        Dim iTrieMorePointer() As Integer
        Dim iLinkListIndex As Integer
        Dim sBufferString As String
        Dim srLinkStructureFile As System.IO.StreamReader
        Dim iNodeI As Integer
        Dim iNodeJ As Integer

        ReDim sNodeLabels(iNodeLabelMax)

        iExtendableNodeArraysSize = 40000
        ReDim iLinkListI(iExtendableNodeArraysSize)
        ReDim iLinkListJ(iExtendableNodeArraysSize)
        ReDim iLinkListValue(iExtendableNodeArraysSize)
        ReDim iTrieLessPointer(iNodeLabelMax)
        ReDim iTrieMorePointer(iNodeLabelMax)
        ReDim iLocalNodeLinks(iNodeLabelMax)

        iLinkListCount = 0
        iNodeCount = 0

        srLinkStructureFile = New System.IO.StreamReader(sLinkStructureFile)
        sBufferString = srLinkStructureFile.ReadLine()
        Do While Not sBufferString Is Nothing
            If sBufferString <> "" Then
                If sBufferString.Substring(0, 1) = vbTab Then
                    iLastNode += 1
                    ' Targets are numbered as they are read and held in iLocalNodeLinks until the
                    ' source line arrives; that array keeps its first size of 20000, so one block
                    ' cannot hold more targets than that.
                    iLocalNodeLinks(iLastNode) = Trie.i_GetTriePositionForString(sBufferString.Substring(1), sNodeLabels, iTrieLessPointer, iTrieMorePointer, iNodeCount, True)
                Else
                    If iLastNode > 0 Then
                        ' sNodeLabels doubles once the node count reaches its top index, before
                        ' the source label is looked up.
                        If iNodeCount = iNodeLabelMax Then
                            iNodeLabelMax *= 2
                            ReDim Preserve sNodeLabels(iNodeLabelMax)
                        End If
                        ' The source label is the text before the first tab, so a source line
                        ' without a tab throws here.
                        iNodeI = Trie.i_GetTriePositionForString(sBufferString.Substring(0, sBufferString.IndexOf(vbTab)), sNodeLabels, iTrieLessPointer, iTrieMorePointer, iNodeCount, True)
                        ' Capacity is checked for the whole block at once, and the arrays double
                        ' when the count plus the block size reaches the top index.
                        If iExtendableNodeArraysSize <= iLinkListCount + iLastNode Then
                            iExtendableNodeArraysSize *= 2
                            ReDim Preserve iLinkListI(iExtendableNodeArraysSize)
                            ReDim Preserve iLinkListJ(iExtendableNodeArraysSize)
                            ReDim Preserve iLinkListValue(iExtendableNodeArraysSize)
                        End If
                        For iNodeJ = 1 To iLastNode
                            iLinkListCount += 1
                            iLinkListI(iLinkListCount) = iNodeI
                            iLinkListJ(iLinkListCount) = iLocalNodeLinks(iNodeJ)
                            iLinkListValue(iLinkListCount) = 1
                        Next
                    End If
                    ' Any non-tab line ends the block, whether or not it produced links.
                    iLastNode = 0
                End If
            End If
            sBufferString = srLinkStructureFile.ReadLine()
        Loop

        srLinkStructureFile.Close()

        sNetworkName = sLinkStructureFile
    End Sub


    ''' <summary>
    ''' Converts a numerical text link file into the binary pair format LoadSourceTargetFile reads,
    ''' shifting every node number down by an offset taken from the first line. The first line picks
    ''' the layout: target lists closed by a source line, or one 'from&lt;TAB&gt;to' pair per line.
    ''' The target layout holds its targets in a fixed buffer of 1000000 entries.
    ''' </summary>
    Public Sub ConvertNumericalToBinaryFileFormat(ByRef sNumericalSourceFile As String, ByRef sBinaryTargetFile As String)
        Dim iLastNode As Integer
        Dim bMissingNodeLabels As Boolean
        Dim iArrayExtensions As Integer
        Dim iBuffer(1000000) As Integer
        Dim iArrayIndex As Integer
        Dim iOffset As Integer
        Dim iFromNode As Integer
        Dim iToNode As Integer
        Dim sBufferString As String
        Dim iPos As Integer
        Dim iTabPos As Integer
        Dim iTargetListCounter As Integer

        FileOpen(1, sNumericalSourceFile, OpenMode.Input)
        If System.IO.File.Exists(sBinaryTargetFile) Then Kill(sBinaryTargetFile)
        FileOpen(2, sBinaryTargetFile, OpenMode.Binary, OpenAccess.Write)

        ' An empty input file has no line to read here and throws.
        sBufferString = LineInput(1)
        iPos = InStr(sBufferString, vbTab)
        ' A first line starting with a tab, or whose second field equals 3, selects the
        ' target-list layout with offset one below the first number; any other first line selects
        ' the pair layout. Example: a first line tab 51 gives offset 50.
        If iPos = 1 Then
            iBuffer(1) = CInt(Val(Mid(sBufferString, 2)))
            iOffset = iBuffer(1) - 1
            bMissingNodeLabels = False
        Else
            iBuffer(1) = CInt(Val(Left(sBufferString, iPos - 1)))
            If Val(Mid(sBufferString, iPos + 1)) = 3 Then
                bMissingNodeLabels = False
                iOffset = iBuffer(1) - 1
            Else
                bMissingNodeLabels = True
            End If
        End If


        If Not bMissingNodeLabels Then
            iTargetListCounter = 1
            If Left(sBufferString, 1) = vbTab Then
                iBuffer(1) = CInt(Val(Mid(sBufferString, 2)))
            Else
                iBuffer(1) = CInt(Val(Left(sBufferString, InStr(sBufferString, vbTab) - 1)))
            End If
            ' Tab-led lines are buffered as targets; a line with a tab after its first character
            ' is a source, and each buffered target is written with it as a shifted pair before
            ' the buffer empties. Lines with no tab are ignored.
            Do While Not EOF(1)
                sBufferString = LineInput(1)
                iPos = InStr(sBufferString, vbTab)
                If iPos = 1 Then
                    iTargetListCounter += 1
                    iBuffer(iTargetListCounter) = CInt(Val(Mid(sBufferString, 2)))
                End If
                If iPos > 1 Then
                    iFromNode = CInt(Val(Left(sBufferString, iPos - 1)))
                    If iFromNode - iOffset < 1 Then MsgBox("Error: Offset too big!")
                    For iArrayIndex = 1 To iTargetListCounter
                        If iBuffer(iArrayIndex) - iOffset < 1 Then MsgBox("Error: Offset too big!")
                        FilePut(2, iFromNode - iOffset)
                        FilePut(2, iBuffer(iArrayIndex) - iOffset)
                    Next iArrayIndex
                    iTargetListCounter = 0
                End If
            Loop

        Else
            iTabPos = InStr(sBufferString, vbTab)
            iFromNode = CInt(Val(Left(sBufferString, iTabPos - 1)))
            iToNode = CInt(Val(Mid(sBufferString, iTabPos + 1)))
            If iFromNode > iToNode Then
                iOffset = iToNode - 1
            Else
                iOffset = iFromNode - 1
            End If
            FilePut(2, iFromNode - iOffset)
            FilePut(2, iToNode - iOffset)
            Do While Not EOF(1)
                sBufferString = LineInput(1)
                iTabPos = InStr(sBufferString, vbTab)
                If iTabPos > 0 Then
                    iFromNode = CInt(Val(Left(sBufferString, iTabPos - 1)))
                    iToNode = CInt(Val(Mid(sBufferString, iTabPos + 1)))
                    ' A pair that would fall below 1 after shifting is reported and skipped; lines
                    ' without a tab are ignored.
                    If iFromNode - iOffset < 1 Then
                        MsgBox("Error: Offset too big/from node too small - ignoring!")
                    ElseIf iToNode - iOffset < 1 Then
                        MsgBox("Error: Offset too big/to node too small - ignoring!")
                    Else
                        FilePut(2, iFromNode - iOffset)
                        FilePut(2, iToNode - iOffset)
                    End If
                End If
            Loop
        End If

        FileClose(2, 1)

    End Sub

    ''' <summary>
    ''' Unlike LoadSourceTargetFile, nothing here is resized: sNodeLabels, iLinkListI and iLinkListJ
    ''' must already be large enough, whole key lines including the number and tab become labels,
    ''' and iLinkListValue is left as it was. Pairs with a number of 0 or below are skipped.
    ''' </summary>
    Public Sub LoadBinaryFileNotNeeded(ByRef sBinaryInputFileName As String, ByRef sNumAndKeyFileName As String, ByRef iLinkListI() As Integer, ByRef iLinkListJ() As Integer, ByRef iLinkListValue() As Integer, _
    ByRef iLinkListCount As Integer, ByRef sNodeLabels() As String, ByRef iNodeCount As Integer, ByRef sNetworkName As String)
        Dim iMaxLinks As Integer = 100000
        Dim sBufferString As String
        Dim swNumKeyFile As System.IO.StreamReader
        Dim iFromNode As Integer
        Dim iToNode As Integer
        Dim iNew As Integer
        Dim iOffset As Integer

        iNodeCount = 0
        swNumKeyFile = New System.IO.StreamReader(sNumAndKeyFileName)
        sBufferString = swNumKeyFile.ReadLine()
        Do While Not sBufferString Is Nothing
            iNodeCount = iNodeCount + 1
            sNodeLabels(iNodeCount) = sBufferString
            sBufferString = swNumKeyFile.ReadLine()
        Loop
        swNumKeyFile.Close()

        iLinkListCount = 0

        Call FileOpen(1, sBinaryInputFileName, OpenMode.Binary, OpenAccess.Read)

        Do While Not EOF(1)
            FileGet(1, iFromNode)
            If Not EOF(1) Then
                If iOffset = 0 Then iOffset = iFromNode
                FileGet(1, iToNode)
                If iFromNode > 0 And iToNode > 0 Then

                    iLinkListCount = iLinkListCount + 1
                    iLinkListI(iLinkListCount) = iFromNode
                    iLinkListJ(iLinkListCount) = iToNode

                End If
            End If
        Loop

        Call FileClose(1)

        ' The name drops the last four characters, so graph.dat gives graph.
        sNetworkName = Mid(sBinaryInputFileName, 1, Len(sBinaryInputFileName) - 4)

    End Sub


    ''' <summary>
    ''' Rewrites a binary pair file as a link-structure text file, taking labels from the key file
    ''' in line order. For each valid pair a target line is written, and a closing source line is
    ''' written whenever the source changes and once more at the end. Example: pairs (1,2), (1,3),
    ''' (2,3) with labels A, B, C give tab B, tab C, A tab 1, tab C, B tab 1.
    ''' </summary>
    Public Sub ConvertBinaryToLinkStructureFile(ByRef sSourceBinaryFile As String, ByRef sSourceKeyFile As String, ByRef sTargetLinkStructureFile As String)
        Dim iFromNode As Integer
        Dim iToNode As Integer
        Dim iLineCount As Integer
        Dim iCurrentFromNode As Integer
        Dim sBufferString As String
        Dim sNodeLabel() As String

        ReDim sNodeLabel(igGsaeDefaultMaxNodes)

        Call FileOpen(1, sSourceKeyFile, OpenMode.Input)
        Do While Not EOF(1)
            sBufferString = LineInput(1)
            ' Len used as a condition skips empty lines, so they take no node number.
            If Len(sBufferString) Then
                iLineCount = iLineCount + 1
                ' This doubles the shared field, not a local, so the larger size stays for later
                ' calls on this instance, including LoadPajekFile's arc cap.
                If iLineCount = igGsaeDefaultMaxNodes Then
                    igGsaeDefaultMaxNodes *= 2
                    ReDim Preserve sNodeLabel(igGsaeDefaultMaxNodes)
                End If
                ' The label is the text after the first tab; a line with no tab gives InStr 0, so
                ' the whole line becomes the label.
                sNodeLabel(iLineCount) = Mid(sBufferString, InStr(sBufferString, vbTab) + 1)
            End If
        Loop
        Call FileClose(1)
        System.Windows.Forms.Application.DoEvents()

        Call FileOpen(1, sSourceBinaryFile, OpenMode.Binary, OpenAccess.Read)
        Call FileOpen(2, sTargetLinkStructureFile, OpenMode.Output)

        Do While Not EOF(1)
            FileGet(1, iFromNode)
            If Not EOF(1) Then
                FileGet(1, iToNode)
                If iFromNode > 0 And iToNode > 0 Then
                    ' A source change closes the previous block before this target is written;
                    ' iCurrentFromNode 0 means no block is open yet.
                    If iCurrentFromNode > 0 And iFromNode <> iCurrentFromNode Then PrintLine(2, sNodeLabel(iCurrentFromNode) & vbTab & "1")
                    PrintLine(2, vbTab & sNodeLabel(iToNode))
                    iCurrentFromNode = iFromNode
                End If
            End If
        Loop

        ' With no valid pairs iCurrentFromNode is still 0, so this line is written with the label
        ' held in slot 0.
        PrintLine(2, sNodeLabel(iCurrentFromNode) & vbTab & "1")

        Call FileClose(2, 1)

    End Sub

    ''' <summary>
    ''' Classifies every node from the pointer form: a node has outlinks when its end position is
    ''' above -1, and each target of its arrows is marked as having inlinks; each node then counts
    ''' once as both, in only, out only or none. Example: arrows 1 to 2 and 2 to 2 over 3 nodes give
    ''' node 1 out only, node 2 both through its self-link, and node 3 none. The counters are added
    ''' to, not reset, so callers must start them at 0.
    ''' </summary>
    Public Sub SummariseInLinksAndOutlinks(ByVal iNodeCount As Integer, ByVal iNodeArrowsStart() As Integer, ByVal iNodeArrowsEnd() As Integer,
                                           ByRef iArrowTarget() As Integer, ByRef iBoth As Integer, ByRef iIn As Integer, ByRef iOut As Integer, ByRef iNone As Integer, _
                                           ByRef iHasInlinks() As Integer, ByRef iHasOutlinks() As Integer)
        Dim iArrowIndex As Integer
        Dim iNodeI As Integer

        ReDim iHasInlinks(iNodeCount)
        ReDim iHasOutlinks(iNodeCount)

        For iNodeI = 1 To iNodeCount
            If iNodeArrowsEnd(iNodeI) > -1 Then
                iHasOutlinks(iNodeI) = 1
                For iArrowIndex = iNodeArrowsStart(iNodeI) To iNodeArrowsEnd(iNodeI)
                    iHasInlinks(iArrowTarget(iArrowIndex)) = 1
                Next iArrowIndex
            End If
        Next iNodeI

        For iNodeI = 1 To iNodeCount
            If iHasInlinks(iNodeI) = 1 Then
                If iHasOutlinks(iNodeI) = 1 Then
                    iBoth += 1
                Else
                    iIn += 1
                End If
            Else
                If iHasOutlinks(iNodeI) = 1 Then
                    iOut += 1
                Else
                    iNone += 1
                End If
            End If
        Next iNodeI

    End Sub

    ''' <summary>
    ''' Gets a target list from memory or a file and shows the four node counts in a message box. If
    ''' nothing loads, the node count stays 0, so after the load error box the summary shows all
    ''' zeros.
    ''' </summary>
    Public Sub LoadDataAndSummariseInLinksAndOutlinks(ByRef ofdOpen As System.Windows.Forms.OpenFileDialog, ByRef sFormCaption As String, ByRef prgProgress As System.Windows.Forms.ProgressBar)
        Dim iBoth As Integer
        Dim iIn As Integer
        Dim iOut As Integer
        Dim iNone As Integer
        Dim iHasInlinks() As Integer
        Dim iHasOutlinks() As Integer
        Dim iNodeCount As Integer

        Dim iArrowSource() As Integer
        Dim iArrowTarget() As Integer
        Dim iArrowValue() As Integer
        Dim iArrowCount As Integer

        Dim iLinkTargetList() As Integer
        Dim iLinkTargetListValue() As Integer
        Dim iNodeLinkTargetsStart() As Integer
        Dim iNodeLinkTargetsEnd() As Integer
        Dim iLinkTargetListCount As Integer

        Dim iMatrix(,) As Integer
        Dim sNodeLabels() As String
        Dim sNetworkName As String

        Call LoadNetworkFromFileOrMemoryIntoTargetList(ofdOpen, iLinkTargetList, iLinkTargetListValue, iNodeLinkTargetsStart, iNodeLinkTargetsEnd, iLinkTargetListCount, _
                                                       sNodeLabels, iNodeCount, sNetworkName, sFormCaption, prgProgress)

        Call SummariseInLinksAndOutlinks(iNodeCount, iNodeLinkTargetsStart, iNodeLinkTargetsEnd, _
        iLinkTargetList, iBoth, iIn, iOut, iNone, iHasInlinks, iHasOutlinks)

        MsgBox("Inlinks only: " & iIn.ToString & " Outlinks only: " & iOut.ToString & " Both: " & iBoth.ToString & " None: " & iNone.ToString)
    End Sub

    ''' <summary>
    ''' Recursively splits a symmetric matrix by the signs in the leading eigenvector of a modified
    ''' matrix, each cell minus degree(i)*degree(j)/iSum, where a degree counts the non-zero cells
    ''' in a row. A part stops splitting when its eigenvalue is at or below
    ''' fMinEigenvalueToSeparateCommunities; at the split limit the last cut is kept as two final
    ''' communities. iCommunityCount runs across the whole recursion, and iCommunityID(i) receives
    ''' each node's final community number.
    ''' </summary>
    Public Sub MakeNewmanCommunities(ByRef iSymmetricMatrix(,) As Integer, ByVal iDim As Integer, ByVal fTollerance As Double, ByRef iMaxIterations As Integer, _
                                     ByVal fMinEigenvalueToSeparateCommunities As Double, ByVal iMaxCommunitySeparations As Integer, ByRef iCommunityID() As Integer, ByRef iCommunityCount As Integer)
        ' "Comunity Identification via Eigenvalues"


        Dim fModifiedMatrix(iDim, iDim) As Double
        Dim fMainEigenVector(iDim) As Double
        Dim fEigenvalue As Double

        Dim iSum As Integer                ' total links in network
        Dim I As Integer, J As Integer    ' row and column indexes, also node numbers
        Dim iDegree(iDim) As Integer    ' Number of connections of each vertice
        Dim iK As Integer                ' size of sub-network 1
        Dim iL As Integer                ' size of sub-network 2
        Dim iCommunity1(iDim) As Integer    ' list of nodes in sub-network 1
        Dim iCommunity2(iDim) As Integer    ' list of nodes in sub-network 2
        Dim iSubmatrix(iDim, iDim) As Integer    ' submatrix of the links within one sub-network
        ' sum all links in the network
        For I = 1 To iDim
            For J = 1 To iDim
                If iSymmetricMatrix(I, J) <> 0 Then iDegree(I) += 1
            Next J
            ' iSum adds up non-zero cells, so in a symmetric matrix each link counts twice: one
            ' link between nodes 1 and 2 gives iSum 2.
            iSum += iDegree(I)
        Next I

        ' A part with no links returns without numbering its nodes, so they keep ID 0 in the list
        ' the caller passed.
        If iSum = 0 Then
            ' This is a termination condition - a zero dimension submatrix
            Exit Sub
        End If

        ' create modified adjacency matrix
        For I = 1 To iDim
            For J = 1 To iDim
                ' Example: degrees 2 and 3 with iSum 10 give a correction of 0.6, so a linked cell
                ' holding 1 becomes 0.4 and an empty cell becomes -0.6.
                fModifiedMatrix(I, J) = iSymmetricMatrix(I, J) - CDbl((iDegree(I) * iDegree(J))) / CDbl(iSum)
            Next J
        Next I

        ' extract most positive eigenvector and eigenvalue from modified matrix
        Call GSAE_Matrices.ExtractMostPositiveEigenvector(fModifiedMatrix, iDim, fTollerance, iMaxIterations, fMainEigenVector, fEigenvalue)

        ' No worthwhile split: every node of this part gets one new community number.
        If fEigenvalue <= fMinEigenvalueToSeparateCommunities Then
            ' return values back up tree (back up stack)

            iCommunityCount += 1
            For I = 1 To iDim
                iCommunityID(I) = iCommunityCount
            Next I
        ElseIf iMaxCommunitySeparations <= 1 Then
            ' If the maximum number of separations specified by the user have been made (ie 1 or less, including at least 1), simply create communities by sector.

            iCommunityCount += 2
            ' Both halves get new numbers at once: with the counter at 3 it becomes 5, nodes at or
            ' above the tolerance get 5 and nodes below minus the tolerance get 4.
            AllocateNodesToCommunityByEigenVectorValue(iSymmetricMatrix, fMainEigenVector, iDim, iCommunityCount, iCommunityCount - 1, fTollerance, iCommunityID)
        Else
            ' Add any nodes with sufficient difference from 0 eigenvector centrality to either group and allocate them
            AllocateNodesToCommunityByEigenVectorValue(iSymmetricMatrix, fMainEigenVector, iDim, 1, 2, fTollerance, iCommunity1, iK, iL)

            ' iCommunity1 now labels each node 1 or 2 and iK and iL are the half sizes. Each half
            ' is rebuilt as iSubmatrix and split further with one separation fewer; its results
            ' come back in iCommunity2 in the half's node order, and
            ' CopyValuesInSubListToMainListWhenMember maps them onto the nodes labelled for that
            ' half.
            If iK > 0 Then
                ' expand community 1 with nodes that look like community 1
                Call GSAE_Matrices.MakeSubmatrix(iSymmetricMatrix, iDim, iCommunity1, 1, iSubmatrix)
                Call MakeNewmanCommunities(iSubmatrix, iK, fTollerance, iMaxIterations, fMinEigenvalueToSeparateCommunities, iMaxCommunitySeparations - 1, iCommunity2, iCommunityCount)
                ' iSubmatrix and iCommunity2 are reused for the second half, which works because
                ' the copy just made clears every iCommunity2 entry it used.
                Call CopyValuesInSubListToMainListWhenMember(iCommunity2, iCommunity1, 1, iDim, iCommunityID)
            End If
            If iL > 0 Then
                ' expand community 2 with nodes that look like community 2
                Call GSAE_Matrices.MakeSubmatrix(iSymmetricMatrix, iDim, iCommunity1, 2, iSubmatrix)
                Call MakeNewmanCommunities(iSubmatrix, iL, fTollerance, iMaxIterations, fMinEigenvalueToSeparateCommunities, iMaxCommunitySeparations - 1, iCommunity2, iCommunityCount)
                Call CopyValuesInSubListToMainListWhenMember(iCommunity2, iCommunity1, 2, iDim, iCommunityID)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Labels each node from its eigenvector entry: at least fToll gives iID1, below -fToll gives
    ''' iID2, anything in between is left undecided. Undecided nodes then take the label of the
    ''' first already-labelled node they are linked to, repeated while that makes progress, and any
    ''' still unlabelled join iID1. Entries 1 to iDim of iCommunityID must be 0 on entry, since 0
    ''' means unlabelled; the size counters are added to, not reset.
    ''' </summary>
    Private Sub AllocateNodesToCommunityByEigenVectorValue(ByRef iSymmetricMatrix(,) As Integer, ByRef fMainEigenVector() As Double, ByVal iDim As Integer, _
                                                           ByVal iID1 As Integer, ByVal iID2 As Integer, ByVal fToll As Double, ByRef iCommunityID() As Integer, _
                                                           Optional ByRef iCommSize1 As Integer = 0, Optional ByRef iCommSize2 As Integer = 0)
        Dim bAddedNodes As Boolean
        Dim bClean As Boolean
        Dim bListsAlreadyCleaned As Boolean
        Dim I As Integer
        Dim J As Integer

        ' Example with fToll 0.0001: entries 0.3, -0.2 and 0.00005 give iID1, iID2 and undecided,
        ' which clears bClean and starts the linking passes.
        bClean = True

        ' obtain the nodes list by checking the eigenvector values for each node
        For I = 1 To iDim
            ' add node to community 1
            If fMainEigenVector(I) >= fToll Then
                iCommunityID(I) = iID1 : iCommSize1 += 1
                ' add node to community 2
            ElseIf fMainEigenVector(I) < -fToll Then
                iCommunityID(I) = iID2 : iCommSize2 += 1
            Else
                ' An entry between -fToll and fToll leaves the node at 0 for the linking passes
                ' below.
                bClean = False
            End If
        Next I

        If bClean Then Exit Sub
        Do
            bAddedNodes = False : bClean = True
            ' Try again to add nodes to a sub-community by comparing them to nodes already in that sub-community
            For I = 1 To iDim
                ' If I is not in a community, yet, then
                If iCommunityID(I) = 0 Then
                    For J = 1 To iDim
                        ' If J is in a community and there is a link between I and J then
                        If iSymmetricMatrix(I, J) <> 0 AndAlso iCommunityID(J) <> 0 Then
                            ' A label given earlier in the same pass already counts here, so a
                            ' chain of undecided nodes can be settled in one pass when it is
                            ' visited in index order.
                            iCommunityID(I) = iCommunityID(J)    ' add I to community of J
                            If iCommunityID(J) = iID1 Then iCommSize1 += 1 Else iCommSize2 += 1
                            bAddedNodes = True
                            Exit For
                        End If
                    Next J
                    ' check if every node was added successfully
                    If iCommunityID(I) = 0 Then bClean = False
                End If
            Next I
        Loop Until bClean Or Not bAddedNodes

        ' Nodes with no link to any labelled node, for example an isolated node, end up here in
        ' the first community.
        If Not bClean Then
            ' Add nodes without a clear community label to the first community
            For I = 1 To iDim
                If iCommunityID(I) = 0 Then iCommunityID(I) = iID1 : iCommSize1 += 1
            Next I
        End If
    End Sub

    ''' <summary>
    ''' Walks nodes 1 to iDim and, for the n-th node whose iMemberID equals iMemberIDToUse, copies
    ''' iSubList(n) into iMainList at that node's position. Example: iMemberID 1, 2, 1 with label 1
    ''' and iSubList 7, 8 gives iMainList(1)=7 and iMainList(3)=8.
    ''' </summary>
    Public Sub CopyValuesInSubListToMainListWhenMember(ByRef iSubList() As Integer, ByRef iMemberID() As Integer, ByVal iMemberIDToUse As Integer, _
                                                       ByVal iDim As Integer, ByRef iMainList() As Integer)
        Dim iSubListPosition As Integer
        Dim I As Integer

        For I = 1 To iDim
            If iMemberID(I) = iMemberIDToUse Then
                iSubListPosition += 1
                iMainList(I) = iSubList(iSubListPosition)
                ' Zeroing the used entry lets the same sub-list array go into the next recursive
                ' call, where AllocateNodesToCommunityByEigenVectorValue takes 0 to mean not yet
                ' labelled.
                iSubList(iSubListPosition) = 0
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Loads a matrix from memory or a file, fills in missing reverse links, splits it with
    ''' MakeNewmanCommunities and lists every node as 'label (number) community' in one message box,
    ''' with the progress bar marking each stage.
    ''' </summary>
    Public Sub GsaeLoadFileAndMakeNewmanPartition(ByRef ofdOpen As System.Windows.Forms.OpenFileDialog, ByRef sFormCaption As String, ByRef prgProgress As System.Windows.Forms.ProgressBar)
        Dim iCommunityCount As Integer
        Dim iCommunityIDList() As Integer
        Dim iMatrix(,) As Integer
        Dim iNodes As Integer
        Dim sNetworkName As String
        Dim sNodeLabels() As String
        Dim iNodeIndex As Integer
        Dim sReport As String

        prgProgress.Maximum = 3 : prgProgress.Value = 0
        System.Windows.Forms.Application.DoEvents()

        Call LoadNetworkFromFileOrMemoryIntoMatrix(ofdOpen, iMatrix, sNodeLabels, iNodes, sNetworkName, sFormCaption, prgProgress)

        prgProgress.Maximum = 3 : prgProgress.Value = 1
        System.Windows.Forms.Application.DoEvents()
        ' When the matrix came from memory, iMatrix and igLinkMatrix are one array, so the reverse
        ' links added here also change the stored network.
        Call MakeSymmetricMatrix(iMatrix, iNodes)

        prgProgress.Maximum = 3 : prgProgress.Value = 2
        System.Windows.Forms.Application.DoEvents()
        ' With nothing loaded the node count is 0 and no partition is attempted.
        If iNodes > 0 Then
            ReDim iCommunityIDList(iNodes)
            ' iCommunityCount starts at 0 and is the running community counter. Allowing iNodes
            ' separations leaves the eigenvalue test and link-free sub-networks as the stopping
            ' points in practice.
            Call MakeNewmanCommunities(iMatrix, iNodes, 0.0001, 1000, 0, iNodes, iCommunityIDList, iCommunityCount)

            prgProgress.Maximum = 3 : prgProgress.Value = 3
            System.Windows.Forms.Application.DoEvents()

            ' Example entry: node 4 labelled Hub in community 2 adds 'Hub (4) 2 ' to the report.
            For iNodeIndex = 1 To iNodes
                sReport &= sNodeLabels(iNodeIndex) & " (" & iNodeIndex.ToString & ") " & iCommunityIDList(iNodeIndex).ToString & " "
            Next iNodeIndex

            MsgBox(sReport)
        End If
        prgProgress.Maximum = 0 : prgProgress.Value = 0
    End Sub

End Class
