' Builds per-node degree tables and text matrices from the loaded network, and edits the network
' held in the form's shared arrays. Nodes and arrows are numbered from 1: sgNodeName, cgNodeFill
' and bgNodeSelected are indexed by node, and igArrowSource, igArrowTarget and fgArrowWidth by
' arrow. Each node's sgNodeName entry holds a URL part and a name part separated by a tab. The URL
' and TLD commands rewrite those entries in place. Colour merging selects one colour group at a
' time, merges it, and only then removes the leftover duplicates in a single pass.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports Microsoft.Win32

Partial Public Class Network
    Inherits System.Windows.Forms.Form

#Region " Centrality calculations "
    ''' <summary>
    ''' Writes one tab-separated row per node to sCentralityResultsFile. The first pass over the
    ''' arrows gives weighted and binary in- and out-degree. A second pass over the arrows in sorted
    ''' order treats an arrow and its reverse as one undirected tie, which gives the Min, Max, Total
    ''' and binary undirected degrees and the tie count used for density.
    ''' </summary>
    Private Sub CalculateCentralitiesForNetwork(ByRef sNodeName() As String, ByRef fNodeSize() As Single, ByRef iNodeCount As Integer, _
            ByRef iArrowSource() As Integer, ByRef iArrowTarget() As Integer, ByRef fArrowWidth() As Single, ByRef iArrowCount As Integer, _
            ByRef sCentralityResultsFile As String)


        ' --
        Dim fDensity As Single, fDirectedDensity As Single, iUndirectedTies As Integer

        ' --
        Dim fStrengthIn(iNodeCount + 2) As Single
        Dim fStrengthOut(iNodeCount + 2) As Single
        Dim fDegreeMin(iNodeCount + 2) As Single
        Dim fDegreeMax(iNodeCount + 2) As Single
        Dim fDegreeTotal(iNodeCount + 2) As Single
        Dim iDegreeIn(iNodeCount + 2) As Integer
        Dim iDegreeOut(iNodeCount + 2) As Integer
        Dim iDegree(iNodeCount + 2) As Integer

        ' --
        Dim srWriteFile As StreamWriter
        Dim iArrow As Integer
        Dim iNode As Integer

        ' Put in size-median for multiple links between node pairs
        Dim iSmallerEnd(iArrowCount + 2) As Integer
        Dim iEndSum(iArrowCount + 2) As Integer
        Dim iIndex() As Integer

        ' Sum node strengths
        For iArrow = 1 To iArrowCount
            ' Weighted degree adds the arrow width at each end. Binary degree counts one per arrow
            ' at each end.
            fStrengthOut(iArrowSource(iArrow)) = fStrengthOut(iArrowSource(iArrow)) + fArrowWidth(iArrow)
            fStrengthIn(iArrowTarget(iArrow)) = fStrengthIn(iArrowTarget(iArrow)) + fArrowWidth(iArrow)
            iDegreeOut(iArrowSource(iArrow)) = iDegreeOut(iArrowSource(iArrow)) + 1
            iDegreeIn(iArrowTarget(iArrow)) = iDegreeIn(iArrowTarget(iArrow)) + 1
        Next iArrow

        ' Combine multiple ties after sorting
        For iArrow = 1 To iArrowCount
            ' For example, arrows 3->5 and 5->3 both get iEndSum 8 and iSmallerEnd 3.
            iEndSum(iArrow) = iArrowSource(iArrow) + iArrowTarget(iArrow)
            iSmallerEnd(iArrow) = Math.Min(iArrowSource(iArrow), iArrowTarget(iArrow))
        Next iArrow
        ' Fills iIndex so that iIndex(1..iArrowCount) lists arrow numbers in key order. The loop
        ' below reads arrows only through iIndex and never changes the arrow arrays.
        Sort.MakeIndexFor2NumbersSorted(iEndSum, iSmallerEnd, iIndex, 1, iArrowCount)
        iArrow = 1
        ' Each pass uses either one arrow or two neighbouring arrows in sorted order. Only the
        ' next arrow is compared, so a reversed pair counts as one tie only when the two arrows
        ' sit next to each other.
        Do While iArrow <= iArrowCount
            ' If next row has same source and target then combine links
            If iArrow < iArrowCount AndAlso iArrowSource(iIndex(iArrow)) = iArrowTarget(iIndex(iArrow + 1)) AndAlso iArrowTarget(iIndex(iArrow)) = iArrowSource(iIndex(iArrow + 1)) Then
                ' The current arrow and the next one run between the same two nodes in opposite
                ' directions, so they are scored as one tie.
                Dim fLargerWidth As Single, fSmallerWidth As Single, fTotal As Single
                fTotal = fArrowWidth(iIndex(iArrow)) + fArrowWidth(iIndex(iArrow + 1))
                ' Equal widths give both the same value. Widths 2 and 5 give fSmallerWidth 2,
                ' fLargerWidth 5 and fTotal 7.
                If fArrowWidth(iIndex(iArrow)) > fArrowWidth(iIndex(iArrow + 1)) Then
                    fSmallerWidth = fArrowWidth(iIndex(iArrow + 1))
                    fLargerWidth = fArrowWidth(iIndex(iArrow))
                Else
                    fLargerWidth = fArrowWidth(iIndex(iArrow + 1))
                    fSmallerWidth = fArrowWidth(iIndex(iArrow))
                End If
                ' Both ends get the same credit. With widths 2 and 5, nodes 3 and 5 each gain
                ' DegreeMin 2, DegreeMax 5, DegreeTotal 7 and binary degree 1. Their weighted
                ' in-degrees from the first pass gain 5 and 2.
                fDegreeMin(iArrowSource(iIndex(iArrow))) = fDegreeMin(iArrowSource(iIndex(iArrow))) + fSmallerWidth
                fDegreeMin(iArrowTarget(iIndex(iArrow))) = fDegreeMin(iArrowTarget(iIndex(iArrow))) + fSmallerWidth

                fDegreeMax(iArrowSource(iIndex(iArrow))) = fDegreeMax(iArrowSource(iIndex(iArrow))) + fLargerWidth
                fDegreeMax(iArrowTarget(iIndex(iArrow))) = fDegreeMax(iArrowTarget(iIndex(iArrow))) + fLargerWidth

                fDegreeTotal(iArrowSource(iIndex(iArrow))) = fDegreeTotal(iArrowSource(iIndex(iArrow))) + fTotal
                fDegreeTotal(iArrowTarget(iIndex(iArrow))) = fDegreeTotal(iArrowTarget(iIndex(iArrow))) + fTotal

                iDegree(iArrowSource(iIndex(iArrow))) = iDegree(iArrowSource(iIndex(iArrow))) + 1
                iDegree(iArrowTarget(iIndex(iArrow))) = iDegree(iArrowTarget(iIndex(iArrow))) + 1

                ' Get past next one
                iArrow = iArrow + 2
            Else
                ' A tie with no reverse arrow next to it adds its one width to Min, Max and Total
                ' at both ends.
                fDegreeMin(iArrowSource(iIndex(iArrow))) = fDegreeMin(iArrowSource(iIndex(iArrow))) + fArrowWidth(iIndex(iArrow))
                fDegreeMin(iArrowTarget(iIndex(iArrow))) = fDegreeMin(iArrowTarget(iIndex(iArrow))) + fArrowWidth(iIndex(iArrow))

                fDegreeMax(iArrowSource(iIndex(iArrow))) = fDegreeMax(iArrowSource(iIndex(iArrow))) + fArrowWidth(iIndex(iArrow))
                fDegreeMax(iArrowTarget(iIndex(iArrow))) = fDegreeMax(iArrowTarget(iIndex(iArrow))) + fArrowWidth(iIndex(iArrow))

                fDegreeTotal(iArrowSource(iIndex(iArrow))) = fDegreeTotal(iArrowSource(iIndex(iArrow))) + fArrowWidth(iIndex(iArrow))
                fDegreeTotal(iArrowTarget(iIndex(iArrow))) = fDegreeTotal(iArrowTarget(iIndex(iArrow))) + fArrowWidth(iIndex(iArrow))

                iDegree(iArrowSource(iIndex(iArrow))) = iDegree(iArrowSource(iIndex(iArrow))) + 1
                iDegree(iArrowTarget(iIndex(iArrow))) = iDegree(iArrowTarget(iIndex(iArrow))) + 1

                iArrow = iArrow + 1
            End If
            ' One tie per pass, whether the pass used one arrow or a reversed pair.
            iUndirectedTies = iUndirectedTies + 1
        Loop

        ' Density statistics
        fDensity = ((2 * iUndirectedTies) / ((iNodeCount * iNodeCount) - iNodeCount))
        ' Both densities divide by n*n-n, the number of ordered node pairs. For example, 4 nodes
        ' with 3 undirected ties give 2*3/12 = 0.5 for density. Six arrows among the same 4 nodes
        ' give 6/12 = 0.5 for directed density.
        fDirectedDensity = (iArrowCount / ((iNodeCount * iNodeCount) - iNodeCount))

        ' Output information
        srWriteFile = New System.IO.StreamWriter(sCentralityResultsFile)
        ' The densities appear only in the first header cell. The header and rows share one column
        ' order.
        srWriteFile.WriteLine("Name [Density=" & Format(fDensity, "0.0000") & ", directed density = " _
                    & Format(fDirectedDensity, "0.0000") _
                    & "]" & vbTab _
                    & "Indegree" & vbTab _
                    & "Outdegree" & vbTab _
                    & "DegreeMin" & vbTab _
                    & "DegreeMax" & vbTab _
                    & "DegreeTotal" & vbTab _
                    & "IndegreeBinary" & vbTab _
                    & "OutdegreeBinary" & vbTab _
                    & "DegreeBinary")
        For iNode = 1 To iNodeCount
            ' A tab would add an extra column and shift every value after it. The tab between a
            ' node's URL and name parts therefore becomes a space.
            If sNodeName(iNode).IndexOf(vbTab) >= 0 Then
                srWriteFile.Write(sNodeName(iNode).Replace(vbTab, " "))
            Else
                srWriteFile.Write(sNodeName(iNode))
            End If
            ' The weighted columns come from the Single arrays with three decimals. The last three
            ' columns are the integer binary counts.
            srWriteFile.WriteLine(vbTab _
                    & Format(fStrengthIn(iNode), "0.000") & vbTab _
                    & Format(fStrengthOut(iNode), "0.000") & vbTab _
                    & Format(fDegreeMin(iNode), "0.000") & vbTab _
                    & Format(fDegreeMax(iNode), "0.000") & vbTab _
                    & Format(fDegreeTotal(iNode), "0.000") & vbTab _
                    & iDegreeIn(iNode) & vbTab _
                    & iDegreeOut(iNode) & vbTab _
                    & iDegree(iNode))
        Next iNode
        srWriteFile.Close()
    End Sub

    ''' <summary>
    ''' Runs the calculation on the arrays of the network currently loaded and writes the table to a
    ''' file the user chooses.
    ''' </summary>
    Private Sub mnuCalculateCentralitiesForLoadedNetwork_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalculateCentralitiesForLoadedNetwork.Click

        ' The filter is saved before the dialog and restored afterwards, so other users of sfdSave
        ' keep their own filter.
        Dim sFilter As String = sfdSave.Filter
        sfdSave.Filter = "Text (*.txt)|*.txt|Any (*.*)|*.*"
        sfdSave.Title = "Filename for saved centralities."
        ' The suggested name is the loaded Pajek file's name with its extension removed and
        ' "_table.txt" added.
        sfdSave.FileName = s_ChopFileNameExtension(sgPajekFileToLoad) & "_table.txt"
        If sfdSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CalculateCentralitiesForNetwork(sgNodeName, fgNodeSize, igNodeCount, igArrowSource, igArrowTarget, fgArrowWidth, igArrowCount, sfdSave.FileName)
        End If
        sfdSave.Filter = sFilter
    End Sub

    ''' <summary>
    ''' Processes every Pajek file in one folder without loading them into the display.
    ''' </summary>
    Private Sub mnuCalculateCentralitiesForNetworksInFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalculateCentralitiesForNetworksInFolder.Click
        ' Run centrality calculations on files in folder

        Dim sFilename As String

        fbdFolders.Description = "Folder containing Pajek files"
        If (fbdFolders.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            ' Each "*.net" file gets its output written beside it, under the same base name with
            ' "_cent.txt" added.
            For Each sFilename In Directory.GetFiles(fbdFolders.SelectedPath, "*.net")
                CalculateCentralitiesForSavedPajekNetwork(sFilename, s_ChopFileNameExtension(sFilename) & "_cent.txt")
            Next
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Asks for a target file and writes the loaded network as a node-by-node matrix of arrow
    ''' widths.
    ''' </summary>
    Private Sub mnuExportNetworkToTextMatrix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExportNetworkToTextMatrix.Click
        Dim sFilter As String = sfdSave.Filter
        sfdSave.Filter = "Text (*.txt)|*.txt|Any (*.*)|*.*"
        sfdSave.Title = "Filename for saved matrix."
        sfdSave.FileName = s_ChopFileNameExtension(sgPajekFileToLoad) & "_cent.txt"
        If sfdSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ExportNetworkToTextMatrix(sgNodeName, fgNodeSize, igNodeCount, igArrowSource, igArrowTarget, fgArrowWidth, igArrowCount, sfdSave.FileName)
        End If
        sfdSave.Filter = sFilter
    End Sub

    ''' <summary>
    ''' Writes a square tab-separated matrix. Row A, column B holds the width of the arrow from node
    ''' A to node B, or 0.000 if there is no such arrow.
    ''' </summary>
    Private Sub ExportNetworkToTextMatrix( _
            ByRef sNodeName() As String, _
            ByRef fNodeSize() As Single, _
            ByRef iNodeCount As Integer, _
            ByRef iArrowSource() As Integer, _
            ByRef iArrowTarget() As Integer, _
            ByRef fArrowWidth() As Single, _
            ByRef iArrowCount As Integer, _
            ByRef sTextMatrixFile As String)

        ' Indexed [source, target] by node number. New arrays start at zero, so missing arrows
        ' print as 0.
        Dim fLinks(iNodeCount + 2, iNodeCount + 2) As Single
        Dim srWriteFile As StreamWriter
        Dim iNodeA As Integer
        Dim iNodeB As Integer
        Dim iArrow As Integer

        ' Set matrix
        For iArrow = 1 To iArrowCount
            ' If several arrows share the same source and target, the later arrow's width replaces
            ' the earlier one rather than adding to it.
            fLinks(iArrowSource(iArrow), iArrowTarget(iArrow)) = fArrowWidth(iArrow)
        Next iArrow

        ' Output information
        srWriteFile = New System.IO.StreamWriter(sTextMatrixFile)
        ' The header row starts with an empty cell so that the column names line up above the
        ' matrix values.
        For iNodeB = 1 To iNodeCount
            srWriteFile.Write(vbTab & sNodeName(iNodeB).Replace(vbTab, " "))
        Next iNodeB
        srWriteFile.WriteLine()
        For iNodeA = 1 To iNodeCount
            ' Tabs inside names become spaces so that each row keeps exactly iNodeCount+1 cells.
            srWriteFile.Write(sNodeName(iNodeA).Replace(vbTab, " "))
            For iNodeB = 1 To iNodeCount
                srWriteFile.Write(vbTab & Format(fLinks(iNodeA, iNodeB), "0.000"))
            Next iNodeB
            srWriteFile.WriteLine()
        Next iNodeA
        srWriteFile.Close()
    End Sub

    ' -----------------------------------------------------------------------
    ' Node merging
    ' -----------------------------------------------------------------------
    Private Sub mnuMergeSelectedNodes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMergeSelectedNodes.Click
        MergeSelectedNodes()
    End Sub

    ''' <summary>
    ''' Only a Yes answer merges. No and Cancel leave the network untouched.
    ''' </summary>
    Private Sub MergeSelectedNodes()
        If MsgBox("Are you sure you want to merge the selected nodes? This operation can't be undone!", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
            ' Help halt rendering behind MsgBox
            Cursor = Cursors.WaitCursor

            ' Merge nodes
            MergeSelectedNodesAndArrows(True)

            ' Display
            UnselectAllNodes()
            Invalidate()
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' After a Yes answer, selection is cleared before merging and again after it, so no selection
    ''' survives the operation.
    ''' </summary>
    Private Sub mnuMergeAllSameColourNodes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMergeAllSameColourNodes.Click
        If MsgBox("Are you sure you want to merge all nodes nodes sharing a colour? This operation can't be undone!", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
            ' Help halt rendering behind MsgBox
            Cursor = Cursors.WaitCursor

            ' Merge
            UnselectAllNodes()
            MergeNodesWithSameColour()
            UnselectAllNodes()

            ' Display
            Invalidate()
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Gives each distinct fill and boundary pair a colour id. It then merges each colour group in
    ''' turn and finally deletes every node except the first of each colour. The method returns at
    ''' once with fewer than two nodes.
    ''' </summary>
    Private Sub MergeNodesWithSameColour()
        ' Identify nodes with identical colours
        Dim iNodeColourId() As Integer
        Dim cColourFill() As Color
        Dim cColourBoundary() As Color
        Dim iNode As Integer
        Dim iColourIndex As Integer, iColourCount As Integer

        ' Error checking
        If igNodeCount < 2 Then Exit Sub

        ' Code
        ReDim iNodeColourId(igNodeCount)
        ReDim cColourFill(igNodeCount)
        ReDim cColourBoundary(igNodeCount)
        ' Colour ids are handed out in order of first appearance. For example, fills red, blue,
        ' red with equal boundaries give ids 1, 2, 1 and iColourCount 2.
        iColourCount = 1
        cColourFill(1) = cgNodeFill(1)
        cColourBoundary(1) = cgNodeBoundary(1)
        iNodeColourId(1) = iColourCount
        ' A node matches a known colour only when both fill and boundary are equal.
        For iNode = 2 To igNodeCount
            For iColourIndex = 1 To iColourCount
                If cgNodeFill(iNode) = cColourFill(iColourIndex) AndAlso cgNodeBoundary(iNode) = cColourBoundary(iColourIndex) Then
                    iNodeColourId(iNode) = iColourIndex
                    Exit For
                End If
            Next iColourIndex
            ' A VB For loop that finishes without Exit For leaves its counter one past the end.
            ' This value therefore means no known colour matched, and a new id is created.
            If iColourIndex = iColourCount + 1 Then
                iColourCount = iColourCount + 1
                cColourFill(iColourCount) = cgNodeFill(iNode)
                cColourBoundary(iColourCount) = cgNodeBoundary(iNode)
                iNodeColourId(iNode) = iColourCount
            End If
        Next iNode

        ' Iteratively select nodes having same colour and merge
        Dim iNodeA As Integer

        ' For each colour, exactly the nodes with that id are selected, so each merge sees a
        ' single colour group.
        For iColourIndex = 1 To iColourCount

            ' Select nodes of same colour
            For iNodeA = 1 To igNodeCount
                If iNodeColourId(iNodeA) = iColourIndex Then
                    bgNodeSelected(iNodeA) = True
                Else
                    bgNodeSelected(iNodeA) = False
                End If
            Next iNodeA

            ' Merges the current selection. The argument passed here differs from the one passed
            ' by the single-selection merge.
            MergeSelectedNodesAndArrows(False)
        Next iColourIndex

        ' Remove duplicate nodes, keeping the first of each colour
        Dim bDone() As Boolean
        ' iNodeColourId is indexed by node position, so this relies on the merges above leaving node
        ' positions unchanged. Removal happens only here, after every merge.
        ReDim bDone(iColourCount + 1)
        ' bDone is indexed by colour id 1..iColourCount. The first node seen with each id stays
        ' unselected, and every later node of that id is selected for removal.
        For iNodeA = 1 To igNodeCount
            If bDone(iNodeColourId(iNodeA)) Then
                bgNodeSelected(iNodeA) = True
            Else
                bgNodeSelected(iNodeA) = False
                bDone(iNodeColourId(iNodeA)) = True
            End If
        Next iNodeA
        ' Removes the nodes selected above.
        RemoveSelectedOrphanNodes()

        ' Unselect
        UnselectAllNodes()
    End Sub

    ' -----------------------------------------------------------------------
    ' Replacement of URLs with TLDs
    ' -----------------------------------------------------------------------
    Private Sub mnuReplaceURLsWithTLDs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReplaceURLsWithTLDs.Click
        ' Type 0 is offered as cancel. Any number outside 1-4 matches no Case in
        ' ReplaceURLsWithTLDs, so the chosen part is written back unchanged.
        Dim sSiteType As String = InputBox("What do you want to replace URL with? TLD=4 (e.g., .uk), STLD=3 (e.g., .ac.uk), Site=2 (e.g., univ.example), Domain=1 (e.g., www.univ.example), cancel=0, ", "Automatic node colouring", "0")
        ' A cancelled InputBox returns an empty string, which is not numeric, so nothing happens.
        If Not IsNumeric(sSiteType) Then Exit Sub
        Dim iSiteType As Integer = CInt(sSiteType)
        Select Case MsgBox("Replace URLs in Names rather than URLs?", MsgBoxStyle.YesNoCancel)
            Case MsgBoxResult.Yes
                ReplaceURLsWithTLDs(1, igNodeCount, True, iSiteType)
                Invalidate()
            Case MsgBoxResult.No
                ReplaceURLsWithTLDs(1, igNodeCount, False, iSiteType)
                Invalidate()
        End Select
    End Sub

    ''' <summary>
    ''' Reads either the name part or the URL part of each node entry, shortens it to the chosen
    ''' level, and rebuilds the entry as URL, tab, name with the other part kept.
    ''' </summary>
    Public Sub ReplaceURLsWithTLDs(ByVal iFirstNode As Integer, ByVal iLastNode As Integer, ByVal bUseNodeNames As Boolean, ByVal iSiteType As Integer)
        ' Replace the URLs of all nodes with indices of iFirstNode to iLastNode
        ' with TLDs / STLDs / sites / domains. Can work with URLs or names.

        ' Code
        Dim iNode As Integer
        Dim sURL As String
        For iNode = iFirstNode To iLastNode
            If bUseNodeNames Then
                sURL = s_NodeNameOnly(iNode)
            Else
                sURL = s_NodeURLOnly(iNode)
            End If
            ' Nodes whose chosen part is empty are skipped and keep their entry exactly as it was.
            If sURL <> "" Then
                Select Case iSiteType
                    Case 1
                        sURL = s_GetDomainNameFromURL(sURL)
                    Case 2
                        sURL = s_GetSiteFromURL(sURL)
                    Case 3
                        sURL = s_GetSTLDFromURL(sURL)
                    Case 4
                        sURL = s_GetTLDFromURL(sURL)
                End Select
                ' Name mode keeps the URL part and replaces the name part. URL mode replaces the
                ' URL part and keeps the name part.
                If bUseNodeNames Then
                    sgNodeName(iNode) = s_NodeURLOnly(iNode) + vbTab + sURL
                Else
                    sgNodeName(iNode) = sURL + vbTab + s_NodeNameOnly(iNode)
                End If
            End If
        Next iNode
    End Sub

    ''' <summary>
    ''' Replaces the TLD held in the chosen part with the text that TLDs.s_NameTLD returns for it.
    ''' Entries whose chosen part is empty are skipped.
    ''' </summary>
    Public Sub ReplaceTLDsWithNames(ByVal iFirstNode As Integer, ByVal iLastNode As Integer, ByVal bUseNodeNames As Boolean)
        ' Replace the TLDs of all nodes with indices of iFirstNode to iLastNode
        ' with full Names.

        ' Code
        Dim iNode As Integer
        Dim sURL As String
        For iNode = iFirstNode To iLastNode
            If bUseNodeNames Then
                sURL = s_NodeNameOnly(iNode)
            Else
                sURL = s_NodeURLOnly(iNode)
            End If
            If sURL <> "" Then
                If bUseNodeNames Then
                    sgNodeName(iNode) = s_NodeURLOnly(iNode) + vbTab + TLDs.s_NameTLD(sURL)
                Else
                    ' In URL mode the entry becomes an empty URL part followed by the looked-up
                    ' name. A second run in URL mode then finds an empty URL and skips the node.
                    sgNodeName(iNode) = vbTab + TLDs.s_NameTLD(sURL)
                End If
            End If
        Next iNode
    End Sub

    Private Sub mnuReplaceTLDsWithCountryNames_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReplaceTLDsWithCountryNames.Click
        Select Case MsgBox("Change TLDs in Names rather than URLs?", MsgBoxStyle.YesNoCancel)
            Case MsgBoxResult.Yes
                ReplaceTLDsWithNames(1, igNodeCount, True)
                Invalidate()
            Case MsgBoxResult.No
                ReplaceTLDsWithNames(1, igNodeCount, False)
                Invalidate()
        End Select
    End Sub

    ''' <summary>
    ''' Informational entries are stored after the network nodes, at igNodeCount+1 up to
    ''' igNodeCount+igInformationalNodes.
    ''' </summary>
    Private Sub mnuKeyReplaceTLDsWithNames_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuKeyReplaceTLDsWithNames.Click
        Dim iFirstNode As Integer
        If bgUseTitle Then
            ' When bgUseTitle is set, the first informational slot is not converted.
            iFirstNode = igNodeCount + 2
        Else
            iFirstNode = igNodeCount + 1
        End If
        ' Key entries hold their TLD as the whole name, with no tab, so it is read as the URL part.
        ReplaceTLDsWithNames(iFirstNode, igNodeCount + igInformationalNodes, False)
        Invalidate()
    End Sub

    ' -----------------------------------------------------------------------
    '   Labelling
    ' -----------------------------------------------------------------------
    Private Sub mnuLabelSelectedNodesOnly_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLabelSelectedNodesOnly.Click
        ' Turning this option on switches off both URL and name labels. Turning it off does not
        ' switch them back on.
        mnuLabelSelectedNodesOnly.Checked = Not mnuLabelSelectedNodesOnly.Checked
        If mnuLabelSelectedNodesOnly.Checked Then
            mnuDrawNodeURLs.Checked = False
            mnuDrawNodeNames.Checked = False
        End If
    End Sub

    ' -----------------------------------------------------------------------
    '   Estimate TLDs from generic URLs
    ' -----------------------------------------------------------------------
    Private Sub mnuEstimateTLDsOfGenericNames_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEstimateTLDsOfGenericNames.Click
        ' Estimate TLDs from generic URLs
        MsgBox(i_ReplaceNodeURLsWithTLDThenURL() & " TLD replacements made.")
    End Sub

    ''' <summary>
    ''' Returns how many nodes were rewritten. Only URLs whose TLD is one of the listed generic,
    ''' "to" or "tv" endings are tried, and a node counts only when its estimator returns a
    ''' non-empty TLD.
    ''' </summary>
    Private Function i_ReplaceNodeURLsWithTLDThenURL() As Integer
        Dim iNode As Integer, iCount As Integer
        Dim sTLD As String, sURL As String
        For iNode = 1 To igNodeCount
            sURL = s_NodeURLOnly(iNode)
            If sURL <> "" Then
                sTLD = s_GetTLDFromURL(sURL)
                ' Each case tests the exact text that s_GetTLDFromURL returns against the listed
                ' strings.
                Select Case sTLD
                    Case "com", "net", "org", "info", "name"

                        ' Generic name
                        If b_ReplaceGenericTLDNodeURLWithTLDThenURL(iNode, sURL) Then
                            iCount = iCount + 1
                        End If

                    Case "to"

                        ' TO name
                        If b_ReplaceToTLDNodeURLWithTLDThenURL(iNode, sURL) Then
                            iCount = iCount + 1
                        End If

                    Case "tv"

                        ' TV name
                        If b_ReplaceTvTLDNodeURLWithTLDThenURL(iNode, sURL) Then
                            iCount = iCount + 1
                        End If
                End Select
            End If
        Next iNode
        Return iCount
    End Function

    Private Function b_ReplaceGenericTLDNodeURLWithTLDThenURL(ByVal iNode As Integer, ByRef sURL As String) As Boolean
        Dim sTLD As String
        sTLD = TLDs.s_EstimateTLDFromGenericURL(sURL)
        If sTLD <> "" Then
            If s_NodeNameOnly(iNode) <> "" Then
                ' The name is read again here, before sgNodeName is overwritten, so the existing
                ' name survives the rewrite.
                sgNodeName(iNode) = "www." + sTLD + "/./" + sURL + vbTab + s_NodeNameOnly(iNode)
            Else
                sgNodeName(iNode) = "www." + sTLD + "/./" + sURL
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Builds the new entry in the same way as the generic case, using the estimator for "to" URLs.
    ''' </summary>
    Private Function b_ReplaceToTLDNodeURLWithTLDThenURL(ByVal iNode As Integer, ByRef sURL As String) As Boolean
        Dim sTLD As String
        sTLD = TLDs.s_EstimateTLDFromToURL(sURL)
        If sTLD <> "" Then
            If s_NodeNameOnly(iNode) <> "" Then
                sgNodeName(iNode) = "www." + sTLD + "/./" + sURL + vbTab + s_NodeNameOnly(iNode)
            Else
                sgNodeName(iNode) = "www." + sTLD + "/./" + sURL
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Builds the new entry in the same way as the generic case, using the estimator for "tv" URLs.
    ''' </summary>
    Private Function b_ReplaceTvTLDNodeURLWithTLDThenURL(ByVal iNode As Integer, ByRef sURL As String) As Boolean
        Dim sTLD As String
        sTLD = TLDs.s_EstimateTLDFromTvURL(sURL)
        If sTLD <> "" Then
            If s_NodeNameOnly(iNode) <> "" Then
                sgNodeName(iNode) = "www." + sTLD + "/./" + sURL + vbTab + s_NodeNameOnly(iNode)
            Else
                sgNodeName(iNode) = "www." + sTLD + "/./" + sURL
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ' -----------------------------------------------------------------------
    '   Show information when clicking on an arrow
    ' -----------------------------------------------------------------------
    Private Sub mnuShowInfoOnClickedArrows_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShowInfoOnClickedArrows.Click
        mnuShowInfoOnClickedArrows.Checked = Not mnuShowInfoOnClickedArrows.Checked
    End Sub

    ' -----------------------------------------------------------------------
    ' divides strength of all arrows by no of arrows
    ' -----------------------------------------------------------------------
    Private Sub mnuDivideArrowStrengthsByArrowCount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDivideArrowStrengthsByArrowCount.Click
        If mnuDrawArrowsOnLines.Checked Then
            If MsgBox("Arrows beteween nodes - only source nodes will be counted", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
        Else
            If MsgBox("Lines beteween nodes - source AND target nodes will be counted", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
        End If
        DivideArrowStrengthsByArrowCount()
        Invalidate()
    End Sub

    ''' <summary>
    ''' Scales every arrow width by how many arrows touch its ends. In arrow mode only source ends
    ''' are counted, and in line mode both source and target ends are counted.
    ''' </summary>
    Private Sub DivideArrowStrengthsByArrowCount()
        ' DivideS arrow strength by number of arrows

        Dim iSourceCount(igNodeCount + 2) As Integer
        Dim iArrow As Integer
        For iArrow = 1 To igArrowCount
            ' Each arrow counts toward its own source, so the divisor for that source is at least
            ' 1. In line mode a self-loop adds two to its node.
            iSourceCount(igArrowSource(iArrow)) += +1
            If Not mnuDrawArrowsOnLines.Checked Then
                iSourceCount(igArrowTarget(iArrow)) += +1
            End If
        Next iArrow
        For iArrow = 1 To igArrowCount
            ' Arrow mode: node 1 with two outgoing arrows of width 6 gives each arrow 3. Line
            ' mode: arrow 1->2 of width 6, where node 1 touches 3 arrows and node 2 touches 2,
            ' gives 6/3/2 = 1.
            fgArrowWidth(iArrow) = fgArrowWidth(iArrow) / iSourceCount(igArrowSource(iArrow))
            If Not mnuDrawArrowsOnLines.Checked Then
                fgArrowWidth(iArrow) = fgArrowWidth(iArrow) / iSourceCount(igArrowTarget(iArrow))
            End If
        Next iArrow
    End Sub



End Class
