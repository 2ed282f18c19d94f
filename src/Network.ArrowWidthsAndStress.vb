' Menu handlers and helpers on the network form that reweight arrows, select nodes, tidy the
' layout and measure layout stress. They all work on shared 1-based arrays: node positions, sizes,
' names and selection flags, plus arrow source, target and width, bounded by igNodeCount and
' igArrowCount. Most handlers read a value from an InputBox or file dialog, call a helper that
' changes those arrays in place, then call Invalidate so the form repaints. The stress functions
' add up how far each arrow's drawn length is from an optimal length. That length comes from the
' drawable area, the node count and the FR factor text box, and the minimum-stress search repeats
' the measure over a range of lengths. Key nodes sit after the real nodes, at indexes above
' igNodeCount.
imports Microsoft.VisualBasic.FileIO.FileSystem
imports system.text.regularexpressions
Imports System.Math
Imports system.text
Partial Public class Network
    Inherits System.Windows.Forms.Form

#Region "miscellaneous classes relating to main class"

    ''' <summary>
    ''' Asks for one width and gives it to every arrow, then repaints.
    ''' </summary>
    Private Sub mnuSetAllArrowStrengthsConstant_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSetAllArrowStrengthsConstant.Click
        Dim fConstant As Single
        Try
            ' CSng throws on text that is not a number, including the empty string a cancelled
            ' InputBox returns, so a cancel lands in the Catch and nothing changes.
            fConstant = CSng(InputBox("Enter constant value for all arrows", , "2"))
        Catch ex As Exception
            MsgBox("A valid number is needed" & vbCrLf & ex.Message)
            Exit Sub
        End Try
        SetAllArrowStrengthsConstant(fConstant)
        Invalidate()
    End Sub
    ''' <summary>
    ''' Overwrites every arrow width from index 1 to igArrowCount. Index 0 is not touched, which
    ''' matches the 1-based arrays used throughout.
    ''' </summary>
    Public Sub SetAllArrowStrengthsConstant(ByVal fConstant As Single)
        Dim iArrow As Int32
        For iArrow = 1 To igArrowCount
            fgArrowWidth(iArrow) = fConstant
        Next
    End Sub

    Private Sub mnuRemoveSelfLinks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemoveSelfLinks.Click
        RemoveArrowSelfLinks()
    End Sub
    Private Sub mnuSelectNodesMatchingLinesInFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectNodesMatchingLinesInFile.Click
        ' The file dialog is shared, so its filter is saved here and put back after the dialog
        ' closes, whatever the user chose.
        ofdOpen.Title = "File with node names, one per line"
        Dim sFilter As String = ofdOpen.Filter
        ofdOpen.Filter = "Text (*.txt)|*.txt|All files (*.*)|*.*"
        If ofdOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SelectNodesMatchingLinesInFile(ofdOpen.FileName)
            Invalidate()
        End If
        ofdOpen.Filter = sFilter
    End Sub

    ''' <summary>
    ''' Clears every node selection, then selects each node whose name contains any non-blank line
    ''' of the file. The match is a case-sensitive substring test, so one line can select several
    ''' nodes, and a node matched by several lines stays selected.
    ''' </summary>
    Private Sub SelectNodesMatchingLinesInFile(ByRef sFileName As String)
        Dim sLine As String
        Dim iNode As Int32
        Dim iLine As Int32

        ' make sure no nodes selected
        For iNode = 1 To igNodeCount
            bgNodeSelected(iNode) = False
        Next

        ' open stream
        Dim sr As New System.IO.StreamReader(sFileName)

        ' for each line in file
        sLine = sr.ReadLine()
        Do While Not (sLine Is Nothing)
            ' look for each line in nodes
            If sLine <> "" Then
                For iNode = 1 To igNodeCount
                    If sgNodeName(iNode).IndexOf(sLine) >= 0 Then
                        ' if match for node, then select node
                        bgNodeSelected(iNode) = True
                    End If
                Next iNode
            End If

            ' get next line
            sLine = sr.ReadLine
        Loop

        ' close file 
        sr.Close()

    End Sub

    Private Sub mnuChangeWidthOfArrowsBetweenSelectedNodes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuChangeWidthOfArrowsBetweenSelectedNodes.Click
        Dim fWidthChange As Single
        ' Val returns 0 for text that is not a number, and also for a cancelled box. That 0 then
        ' goes to the confirmation below rather than being rejected outright.
        fWidthChange = CSng(Val(InputBox("Enter multiplier - e.g., 0.1 for 10% of current widths", , "0.1")))
        ' Only an explicit Yes lets a zero multiplier through; No and Cancel both leave the widths
        ' as they are.
        If fWidthChange = 0 Then
            Select Case MsgBox("Are you sure you want to change widths to 0?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If

        ' Negative multipliers are dropped silently. Values above 1 are accepted and widen the
        ' arrows.
        If fWidthChange < 0 Then Exit Sub

        ChangeWidthOfArrowsBetweenSelectedNodes(fWidthChange)
    End Sub
    ''' <summary>
    ''' Scales only arrows whose source and target are both selected. For example, a multiplier of
    ''' 0.1 turns a width of 5 into 0.5, while an arrow with one unselected end keeps its width.
    ''' </summary>
    Private Sub ChangeWidthOfArrowsBetweenSelectedNodes(ByVal fWidthChange As Single)
        Dim iArrow As Int32
        For iArrow = 1 To igArrowCount
            If bgNodeSelected(igArrowSource(iArrow)) AndAlso _
                  bgNodeSelected(igArrowTarget(iArrow)) Then
                fgArrowWidth(iArrow) *= fWidthChange
            End If
        Next
    End Sub

    Private Sub mnuArrangeKeyInTwoColumns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArrangeKeyInTwoColumns.Click
        ' ask for number of columns
        Try
            ' Val turns bad text into 0. A column count of 0 can make ArrangeKeyIntoColumns throw,
            ' which sends control to the message in the Catch.
            igKeyCols = CInt(Val(InputBox("Number of columns for key?", , "2")))

            ' do the work
            ArrangeKeyIntoColumns()

            ' redraw
            Invalidate()
        Catch ex As Exception
            MsgBox("Key columns must be an integer!")
        End Try

        ' A value below 1 is raised to 1 only after the arrangement above has run, so the stored
        ' count is at least 1 for later use.
        If igKeyCols < 1 Then igKeyCols = 1

    End Sub
    ''' <summary>
    ''' Lays the key nodes out column by column, top to bottom: node n of the key, counted from 0,
    ''' goes to row n Mod rows and column n \ rows. It keeps the current vertical gap between the
    ''' first two key nodes.
    ''' </summary>
    Private Sub ArrangeKeyIntoColumns()
        ' cycles through all key nodes and puts into two columns
        Dim iFirstKeyNode, iLastKeyNode, iNodeCount As Int32
        Dim i, iX, iY, iSpacing As Int32
        Dim iRowsPerCol As Int32    ' of nodes
        Dim iNodeNumInCol As Int32
        Dim iNodesPerCol As Int32
        Dim iColWidth As Int32

        ' find where the key starts
        iFirstKeyNode = igNodeCount + 1
        ' The key occupies igInformationalNodes + 1 slots after the real nodes. When a title is
        ' used, the first of those slots is dropped.
        iLastKeyNode = iFirstKeyNode + igInformationalNodes
        If bgUseTitle Then
            ' these are the debugging nodes, so skip
            iFirstKeyNode += 1
        End If
        ' Despite its name, this holds the total number of key nodes, not a per-column count.
        iNodesPerCol = iLastKeyNode + 1 - iFirstKeyNode
        ' At least 4 key nodes are needed; smaller keys are left where they are.
        If iNodesPerCol < 4 Then Exit Sub

        ' spacing
        iSpacing = igNodeY(iFirstKeyNode + 1) - igNodeY(iFirstKeyNode)
        ' Each column is as wide as the current key's X extent, plus a 10 pixel gap.
        iColWidth = igKeyMaxX - igKeyMinX + 10

        ' Rows per column is rounded up, so the nodes fill no more than the requested columns.
        ' For example, 9 nodes in 2 columns gives 5 rows, and the ninth node ends the second
        ' column.
        iRowsPerCol = CInt(Ceiling(iNodesPerCol / igKeyCols))

        ' for each key node...
        For i = iFirstKeyNode To iLastKeyNode
            iNodeNumInCol = i - iFirstKeyNode
            ' With 9 nodes in 5 rows, the node with offset 6 gets row 1 and column 1, so it is
            ' drawn one spacing below igKeyMinY and one column width right of igKeyMinX.
            iY = iNodeNumInCol Mod iRowsPerCol
            iX = CInt(Int(iNodeNumInCol / iRowsPerCol))
            igNodeY(i) = igKeyMinY + iY * iSpacing
            igNodeX(i) = igKeyMinX + iX * iColWidth
        Next

    End Sub
    Private Sub mnuPutUnconnectedNodesInCorners_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPutUnconnectedNodesInCorners.Click
        PutUnconnectedNodesInCorners()
    End Sub

    ''' <summary>
    ''' Moves every disconnected node onto the position of the lowest-numbered connected node, so
    ''' they collapse onto a single point.
    ''' </summary>
    Public Sub MoveDisconnectedNodesToNetworkMiddle()
        ' finds the location of the first connected node, and uses this to put all disconnected nodes
        Dim iFirstConnectedNodeX As Int32
        Dim iFirstConnectedNodeY As Int32
        Dim iNode As Int32
        Dim bNodeDisconnected(igNodeCount + 1) As Boolean

        ' The array is passed to SelectAllDisconnectedNodes and then read as one disconnected flag
        ' per node.
        SelectAllDisconnectedNodes(bNodeDisconnected)

        For iNode = 1 To igNodeCount
            If Not bNodeDisconnected(iNode) Then
                iFirstConnectedNodeX = igNodeX(iNode)
                iFirstConnectedNodeY = igNodeY(iNode)
                Exit For
            End If
        Next iNode

        ' A zero X means no connected node was found, or the first one sits at X = 0. In either
        ' case all the disconnected nodes go to the centre of the drawn area: for example, X
        ' bounds 0 and 801 give Int(400.5) = 400.
        If iFirstConnectedNodeX = 0 Then
            ' no change, so put in middle
            iFirstConnectedNodeX = CInt(Int((igMinDrawnX + igMaxDrawnX) / 2))
            iFirstConnectedNodeY = CInt(Int((igMinDrawnY + igMaxDrawnY) / 2))
        End If

        For iNode = 1 To igNodeCount
            If bNodeDisconnected(iNode) Then
                igNodeX(iNode) = iFirstConnectedNodeX
                igNodeY(iNode) = iFirstConnectedNodeY
            End If
        Next
    End Sub

    ''' <summary>
    ''' Spreads the disconnected nodes round the four corners of the drawn area in turn, building a
    ''' small grid in each corner, 20 pixels apart.
    ''' </summary>
    Private Sub PutUnconnectedNodesInCorners()
        Dim iNodesInCorner, iNodeNum As Int32
        Dim iNodesInCol, iColNum As Int32
        Dim iCorner, iCornerColumn As Int32
        Dim iNode As Int32
        Dim iCornerRow, iPlaceInCorner As Int32
        ' The selection set by this call is read back through bgNodeSelected. The per-corner line
        ' length is then Sqrt(Int(n/4 + 0.9) + 0.99), rounded. For example, 10 nodes give Int(3.4)
        ' = 3, Sqrt(3.99) ≈ 2.0, so 2; zero nodes still give 1, so the later division never has a
        ' zero divisor.
        SelectAllDisconnectedNodes()

        ' count number of disconnected nodes
        For iNode = 1 To igNodeCount
            If bgNodeSelected(iNode) Then iNodesInCorner += 1
        Next iNode

        ' how many nodes in a column i.e., vertical spacing?
        iNodesInCol = CInt(Sqrt(Int(iNodesInCorner / 4# + 0.9) + 0.99))

        ' for each disconnected node...
        For iNode = 1 To igNodeCount
            ' ... allocate a node to a particular quadrant
            If bgNodeSelected(iNode) Then
                ' The counter is incremented before it is used, so the first disconnected node
                ' gets number 1 and goes to corner 1 (max X, min Y), and corner 0 is first used by
                ' the fourth node.
                iNodeNum += 1
                iCorner = iNodeNum Mod 4

                ' work out these node's position in the col
                iPlaceInCorner = CInt(Int(iNodeNum / 4))
                ' iCornerColumn steps along X and iCornerRow steps along Y, 20 pixels
                ' apart and inset 5 from the drawn bounds. For example, with 2 per line, node 7
                ' lands in corner 3 at (maxX - 25, maxY - 5).
                iCornerRow = CInt(Int(iPlaceInCorner / iNodesInCol))

                ' find node's position across the col
                iCornerColumn = iPlaceInCorner - (iCornerRow * iNodesInCol)

                ' Corners 0 and 2 grow rightward from min X, and corners 1 and 3 grow leftward
                ' from max X. Corners 0 and 1 grow from min Y, and corners 2 and 3 grow back from
                ' max Y.
                Select Case iCorner
                    Case 0
                        igNodeX(iNode) = igMinDrawnX + iCornerColumn * 20 + 5
                        igNodeY(iNode) = igMinDrawnY + iCornerRow * 20 + 5
                    Case 1
                        igNodeX(iNode) = igMaxDrawnX - iCornerColumn * 20 - 5
                        igNodeY(iNode) = igMinDrawnY + iCornerRow * 20 + 5
                    Case 2
                        igNodeX(iNode) = igMinDrawnX + iCornerColumn * 20 + 5
                        igNodeY(iNode) = igMaxDrawnY - iCornerRow * 20 - 5
                    Case 3
                        igNodeX(iNode) = igMaxDrawnX - iCornerColumn * 20 - 5
                        igNodeY(iNode) = igMaxDrawnY - iCornerRow * 20 - 5
                End Select
            End If
        Next iNode
    End Sub

    Private Sub mnuFruchtermanReingoldLayoutSelectedNodesOnly_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFruchtermanReingoldLayoutSelectedNodesOnly.Click
        ' The click only flips the check mark.
        mnuFruchtermanReingoldLayoutSelectedNodesOnly.Checked = Not mnuFruchtermanReingoldLayoutSelectedNodesOnly.Checked
    End Sub

    Private Sub mnuFruchtermanReingoldLayoutDisconnectedNodesInCorner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFruchtermanReingoldLayoutDisconnectedNodesInCorner.Click
        mnuFruchtermanReingoldLayoutDisconnectedNodesInCorner.Checked = Not mnuFruchtermanReingoldLayoutDisconnectedNodesInCorner.Checked
    End Sub
    Private Sub mnuCalculateNetworkStress_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalculateNetworkStress.Click
        ' The stress uses the current optimal length from the FR factor box and is shown to three
        ' decimals.
        MsgBox("Network stress (extent to which arrows are not the correct length) is " & Format(f_CalculateNetworkStress(), "0.000") & vbCrLf & _
               "This is unreliable because the network gets stretched to fit the screen after the FR algorithm is applied")
    End Sub
    ''' <summary>
    ''' Searches arrow lengths for the one that gives the lowest stress over all nodes, and returns
    ''' that stress with the winning length in iBestOptimalLength. Length 5 is always tried first.
    ''' The sweep then starts at 10 and has 59 steps under 25 nodes (to 300 by 5), 39 steps under 50
    ''' nodes (to 200 by 5), and 15 steps otherwise (to 150 by 10).
    ''' </summary>
    Private Function f_CalculateMinimumNetworkStress(ByRef iBestOptimalLength As Int32) As Double
        Dim bUseNodes(igNodeCount + 1) As Boolean
        Dim dStressNumber As Double
        Dim dResults As Double
        Dim iStartArrowLength As Int32
        Dim iEndArrowLength As Int32
        Dim iStepArrowLength As Int32
        Dim i As Int32

        ' get all nodes
        For i = 1 To igNodeCount
            bUseNodes(i) = True
        Next

        ' get stress for network length less than average screen size
        If igNodeCount < 25 Then
            ' All three branches use the same baseline; only the end and the step of the sweep
            ' differ.
            dStressNumber = f_CalculateNetworkStress(bUseNodes, 5, chkUseArrowWidthsInFR.Checked)
            iBestOptimalLength = 5
            iStartArrowLength = 10
            iEndArrowLength = 300
            iStepArrowLength = 5
        ElseIf igNodeCount < 50 Then
            dStressNumber = f_CalculateNetworkStress(bUseNodes, 5, chkUseArrowWidthsInFR.Checked)
            iBestOptimalLength = 5
            iStartArrowLength = 10
            iEndArrowLength = 200
            iStepArrowLength = 5
        Else
            dStressNumber = f_CalculateNetworkStress(bUseNodes, 5, chkUseArrowWidthsInFR.Checked)
            iBestOptimalLength = 5
            iStartArrowLength = 10
            iEndArrowLength = 150
            iStepArrowLength = 10
        End If

        ' calculate network stress for longer distances in between nodes
        For i = iStartArrowLength To iEndArrowLength Step iStepArrowLength
            dResults = f_CalculateNetworkStress(bUseNodes, i, chkUseArrowWidthsInFR.Checked)
            ' The test is strictly less than, so on a tie the shorter length found earlier is
            ' kept.
            If dResults < dStressNumber Then
                dStressNumber = dResults
                iBestOptimalLength = i
            End If
        Next

        ' send back stress
        Return dStressNumber
    End Function
    ''' <summary>
    ''' Stress of the whole network at the length derived from the FR factor box, with arrow widths
    ''' used if the FR checkbox asks for them.
    ''' </summary>
    Private Function f_CalculateNetworkStress() As Double
        ' use all nodes
        Dim bUseNodes(igNodeCount + 1) As Boolean
        Dim fOptimalArrowLen As Double
        Dim i As Int32

        fOptimalArrowLen = i_OptimalFRArrowLength()
        For i = 1 To igNodeCount
            bUseNodes(i) = True
        Next

        ' give back assuming user-rquested max arrow width
        Return f_CalculateNetworkStress(bUseNodes, fOptimalArrowLen, chkUseArrowWidthsInFR.Checked)

    End Function
    ''' <summary>
    ''' Sums the absolute difference between each arrow's straight-line length and its target
    ''' length, over arrows whose two ends are both flagged in bUseNode. Without widths the target
    ''' is fOptimalArrowLen for every arrow. With widths it is fOptimalArrowLen × max width / own
    ''' width, so the widest arrow targets the optimal length and thinner arrows target longer ones.
    ''' </summary>
    Private Function f_CalculateNetworkStress(ByRef bUseNode() As Boolean, ByRef fOptimalArrowLen As Double, ByVal bUseArrowWidths As Boolean) As Double
        ' The closer the sum of all these are to 0, the better the network - i.e., all arrow lengths match their optimum length
        ' Gives a measure of network stress
        Dim fDistance As Double
        Dim i, iArrow, iSrc, iTgt As Int32
        Dim fNetworkStress As Double
        Dim iXDiff, iYDiff As Int32
        Dim fMaxArrowWidth As Double

        ' get max arrow width
        If bUseArrowWidths Then
            ' The maximum is taken over all arrows, not only those between the nodes in use. It
            ' stays 0 when widths are not used, and it is only read in that case.
            For i = 1 To igArrowCount
                If fgArrowWidth(i) > fMaxArrowWidth Then fMaxArrowWidth = fgArrowWidth(i)
            Next
        End If

        ' for each arrow
        For iArrow = 1 To igArrowCount
            iSrc = igArrowSource(iArrow)
            iTgt = igArrowTarget(iArrow)
            ' Arrows with either end outside the node set add nothing to the sum.
            If bUseNode(iTgt) AndAlso bUseNode(iSrc) Then
                iXDiff = igNodeX(iSrc) - igNodeX(iTgt)
                iYDiff = igNodeY(iSrc) - igNodeY(iTgt)

                ' calc distance between the two nodes - pythagoras
                fDistance = Sqrt(iXDiff * iXDiff + iYDiff * iYDiff)

                ' work off stress as difference from optimal arrow length
                If bUseArrowWidths Then
                    Try
                        If fgArrowWidth(iArrow) <> 0 Then
                            ' For example, with optimal length 50, maximum width 4 and this width
                            ' 2, the target is 100; a drawn length of 80 adds 20. Arrows of zero
                            ' width are skipped and add nothing.
                            fNetworkStress += Math.Abs(fDistance - ((fOptimalArrowLen * fMaxArrowWidth) / fgArrowWidth(iArrow)))
                        End If
                    Catch ex As Exception
                        ' ignore division by 0 errors
                    End Try
                Else
                    ' With a target of 50, a drawn length of 80 or of 20 adds 30 either way,
                    ' because the absolute value is taken.
                    fNetworkStress += Math.Abs(fDistance - fOptimalArrowLen)
                End If
            End If
        Next iArrow

        Return fNetworkStress
    End Function

    Private Sub txtFRvalue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRvalue.TextChanged
        ' The label is refreshed on each edit of the factor box; with one node or none, the length
        ' is undefined and the label is cleared.
        If igNodeCount > 1 Then
            lblDistApart.Text = i_OptimalFRArrowLength() & "= opt. arrow length"
        Else
            lblDistApart.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Optimal length = Sqrt(area / node count) × factor from txtFRvalue. For example, an 800 × 600
    ''' area with 48 nodes gives Sqrt(10000) = 100, and a factor of 0.5 gives 50. Val makes
    ''' non-numeric factor text 0.
    ''' </summary>
    Private Function i_OptimalFRArrowLength() As Int32
        Dim iMaxX, iMinX, iMaxY, iMinY As Int32
        Dim iArea, iYDist As Int32
        If igNodeCount > 1 Then
            ' work out average distance apart
            Call GetScreenDimensions(iMinX, iMinY, iMaxX, iMaxY, False)

            ' Area of the rectangle returned by GetScreenDimensions, which fills the four bounds
            ' passed by reference.
            iArea = (iMaxX - iMinX) * (iMaxY - iMinY)

            Return CInt(Sqrt(iArea / igNodeCount) * Val(txtFRvalue.Text))
        Else
            Return 0
        End If
    End Function

    Private Sub mnuPutNetworkInCircle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPutNetworkInCircle.Click
        mnuPutNetworkInCircle.Checked = Not mnuPutNetworkInCircle.Checked
    End Sub

    Private Sub mnuCalculateMinimumNetworkStress_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalculateMinimumNetworkStress.Click
        Dim dStress As Double
        Dim iBestOptimalArrowLength As Int32
        ' The winning length comes back through the ByRef argument; the stress is shown with
        ' thousands separators and no decimals.
        dStress = f_CalculateMinimumNetworkStress(iBestOptimalArrowLength)
        MsgBox("Minimum network stress (extent to which arrows are not the correct length) is approx. " & Format(dStress, "#,###") & vbCrLf & _
               "at base arrow length: " & iBestOptimalArrowLength)
    End Sub

    Private Sub mnuShrinkLinesConnectingOthewiseIsolatedNodes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShrinkLinesConnectingOthewiseIsolatedNodes.Click
        Dim iShrinkType As Int32
        Try

            ' CInt throws on a cancelled or non-numeric answer, so the Catch reports that nothing
            ' changed.
            iShrinkType = CInt(InputBox( _
                                    "How would you like to shrink the lines? " & _
                                    "0: to zero; 1: by 50%"))
            ' Any whole number other than 0 or 1 passes through without moving anything, but the
            ' form is still repainted.
            ShrinkLinesConnectingOthewiseIsolatedNodes(iShrinkType)
            Invalidate()
        Catch ex As Exception
            MsgBox("Operation cancelled. No change made.")
        End Try

    End Sub
    ''' <summary>
    ''' Finds arrows that touch a node with degree exactly 1 and pulls the two ends of each such
    ''' arrow together. The nodes stay connected and no arrow is deleted.
    ''' </summary>
    Private Sub ShrinkLinesConnectingOthewiseIsolatedNodes(ByVal iShrinkType As Int32)
        ' for each node that is only attached by a single arrow, remove that arrow and squeeze nodes together
        Dim bSelectNode(igNodeCount + 1) As Boolean
        Dim bSelectArrow(igArrowCount + 1) As Boolean

        ' select all nodes attached to exactly one arrow
        SelectNodesWithExactlyOneArrowAttached(bSelectNode, igNodeCount)

        ' find all arrows attached to these nodes
        SelectAllArrowsAttachedToAnySelectedNode(bSelectNode, igNodeCount, bSelectArrow, igArrowCount)

        ' shrink the selected arrows
        Select Case iShrinkType
            ' Multiplier 0 asks for zero distance, which MoveNodesCloserTogetherIfPossible raises
            ' to the sum of the two drawn radii, so the nodes end up just touching.
            Case 0
                StretchSelectedArrows(bSelectArrow, igArrowCount, 0)
            Case 1
                StretchSelectedArrows(bSelectArrow, igArrowCount, 0.5)
        End Select


    End Sub
    ''' <summary>
    ''' Degree counts each arrow at both ends, incoming or outgoing alike. A self-link adds 2 to its
    ''' node, so that node is never selected by it. Every flag from 1 to iNodeCount is overwritten.
    ''' </summary>
    Private Sub SelectNodesWithExactlyOneArrowAttached(ByRef bSelectNode() As Boolean, ByVal iNodeCount As Int32)
        ' selects all nodes that are attached by exactly one arrow
        Dim iNodeDegree(iNodeCount + 1) As Int32
        Dim iArrow, iNode As Int32

        ' for each arrow
        For iArrow = 1 To igArrowCount
            ' The loop runs over the global igArrowCount; the arrow count is not a parameter here.
            iNodeDegree(igArrowSource(iArrow)) += 1
            iNodeDegree(igArrowTarget(iArrow)) += 1
        Next

        ' for each node
        For iNode = 1 To iNodeCount
            If iNodeDegree(iNode) = 1 Then
                ' single attached arrow
                bSelectNode(iNode) = True
            Else
                bSelectNode(iNode) = False
            End If
        Next

    End Sub
    ''' <summary>
    ''' An arrow is selected when either end is selected. Every flag from 1 to iArrowCount is
    ''' written, so earlier contents of the array do not matter.
    ''' </summary>
    Private Sub SelectAllArrowsAttachedToAnySelectedNode(ByRef bSelectNode() As Boolean, ByVal iNodeCount As Int32, _
                                                         ByRef bSelectArrow() As Boolean, ByVal iArrowCount As Int32)
        ' assume all set to FALSE to start
        Dim iArrow As Int32
        For iArrow = 1 To iArrowCount
            ' arrow is selected if it touches a selected node
            If bSelectNode(igArrowSource(iArrow)) OrElse bSelectNode(igArrowTarget(iArrow)) Then
                bSelectArrow(iArrow) = True
            Else
                bSelectArrow(iArrow) = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Arrows are handled in index order, and each moves one of its end nodes. A node shared by
    ''' several selected arrows can therefore be moved more than once, and the final position
    ''' depends on that order.
    ''' </summary>
    Private Sub StretchSelectedArrows(ByRef bSelectArrow() As Boolean, ByVal iArrowCount As Int32, ByVal fMultiplier As Single)
        Dim iArrow As Int32
        For iArrow = 1 To iArrowCount
            If bSelectArrow(iArrow) Then
                MoveNodesCloserTogetherIfPossible(igArrowSource(iArrow), _
                                                  igArrowTarget(iArrow), _
                                                  fMultiplier)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Scales the distance between two nodes by fMultiplier by moving only the node with the
    ''' smaller drawn radius along the line to the other node. The result never goes below the sum
    ''' of their drawn radii.
    ''' </summary>
    Private Sub MoveNodesCloserTogetherIfPossible(ByVal iNode1 As Int32, ByVal iNode2 As Int32, ByVal fMultiplier As Single)
        ' multipltes distance between n1 and n2 by multiplier
        Dim fCurrentDist, fNewDist As Single
        Dim fRadius As Single
        Dim iSmallerNode As Int32
        Dim iLargerNode As Int32

        ' same place already
        If iNode1 = iNode2 Then Exit Sub

        ' Euclidean distance between the two node centres.
        fCurrentDist = CSng(Sqrt(((igNodeX(iNode1) - igNodeX(iNode2)) ^ 2) + _
                                 ((igNodeY(iNode1) - igNodeY(iNode2)) ^ 2)))
        ' Coincident nodes have no direction to move along, and this check also avoids dividing by
        ' zero below.
        If fCurrentDist = 0 Then Exit Sub

        ' new distance
        fNewDist = fCurrentDist * fMultiplier

        ' is this going to overlap?
        fRadius = f_NodeRadiusDrawn(iNode1) + f_NodeRadiusDrawn(iNode2)
        ' If the nodes already overlap, the clamped distance is larger than the current one, and
        ' the smaller node is pushed away until they just touch. A result equal to the current
        ' distance ends the method without a move.
        If fNewDist < fRadius Then
            fNewDist = fRadius
        End If

        ' can't fit any closer
        If fCurrentDist = fNewDist Then Exit Sub

        ' if n1 is a larger node than n2, then swap, so n2 is is bigger
        If f_NodeRadiusDrawn(iNode1) < f_NodeRadiusDrawn(iNode2) Then
            ' With equal radii, iNode2 is the node that moves. For example, iNode1 at (0,0) with
            ' radius 10 and iNode2 at (100,0) with radius 5, multiplier 0.5: the distance 100
            ' becomes 50, so iNode2 moves by (0 − 100) × 50 / 100 = −50 and ends at X = 50.
            iSmallerNode = iNode1
            iLargerNode = iNode2
        Else
            iSmallerNode = iNode2
            iLargerNode = iNode1
        End If

        ' otherwise, draw closer together
        igNodeX(iSmallerNode) += ((igNodeX(iLargerNode) - igNodeX(iSmallerNode)) * (fCurrentDist - fNewDist)) / fCurrentDist
        ' Y uses the same fraction as X, so the node moves along the straight line between the
        ' centres.
        igNodeY(iSmallerNode) += ((igNodeY(iLargerNode) - igNodeY(iSmallerNode)) * (fCurrentDist - fNewDist)) / fCurrentDist
    End Sub

    Private Sub mnuColourURLsByNameSiteOrTLD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuColourURLsByNameSiteOrTLD.Click
        Dim iCoords As Int32
        Dim iNode As Int32
        Dim iNodeRef() As Int32
        Dim iTrieNumber As Int32
        Dim iNameLessPtr() As Int32
        Dim iNameMorePtr() As Int32
        Dim iNextAvailableId As Int32
        Dim sName() As String
        Dim iLevelIn As Int32
        Dim sLink As String
        Dim sInput As String
        ' Only answers 1 to 4 do anything. Non-numeric text, including a cancelled box, exits at
        ' once, and 0 or negative numbers skip all the work.
        sInput = InputBox("What do you want to colour by? TLD=4 (e.g., .uk), STLD=3 (e.g., .ac.uk), Site=2 (e.g., daltevik.ac.uk), Domain=1 (e.g., www.daltevik.ac.uk), cancel=0, ", _
                                      "Automatic node colouring", "0")
        If Not IsNumeric(sInput) Then Exit Sub
        iLevelIn = CInt(sInput)

        ' do we have something to do?
        If iLevelIn > 0 Then

            ' calcnodes
            ReDim iNodeRef(igNodeCount)

            ' set up tries
            ReDim sName(igNodeCount)
            ' The name and pointer arrays are shared by every node's lookup and are sized to one
            ' slot per node. Each node's returned position is stored in iNodeRef for ColourNodes.
            ReDim iNameLessPtr(igNodeCount)
            ReDim iNameMorePtr(igNodeCount)

            If bgUseTitle Then
                iCoords = igNodeCount + 2
            Else
                iCoords = igNodeCount + 1
            End If

            ' cycle through all required nodes, getting domain name etc from URL
            For iNode = 1 To igNodeCount
                ' Nodes without a URL keep reference 0.
                sLink = s_NodeURLOnly(iNode)
                If sLink <> "" Then
                    ' The answer is shifted down by one: 1 is domain, 2 is site, 3 is STLD and 4
                    ' is TLD. An answer above 4 matches no case, so every reference stays 0, yet
                    ' ColourNodes still runs.
                    Select Case iLevelIn - 1
                        Case 0
                            iNodeRef(iNode) = Trie.i_GetTriePositionForString(s_GetDomainNameFromURL(sLink), sName, iNameLessPtr, iNameMorePtr, iNextAvailableId, True)
                        Case 1
                            iNodeRef(iNode) = Trie.i_GetTriePositionForString(s_GetSiteFromURL(sLink), sName, iNameLessPtr, iNameMorePtr, iNextAvailableId, True)
                        Case 2
                            iNodeRef(iNode) = Trie.i_GetTriePositionForString(s_GetSTLDFromURL(sLink), sName, iNameLessPtr, iNameMorePtr, iNextAvailableId, True)
                        Case 3
                            iNodeRef(iNode) = Trie.i_GetTriePositionForString(s_GetTLDFromURL(sLink), sName, iNameLessPtr, iNameMorePtr, iNextAvailableId, True)
                    End Select
                End If
            Next

            ' colour nodes, adding key if requesteod
            ColourNodes(iNodeRef, iNextAvailableId)
            ' A key is offered only for TLD colouring, and only Yes adds it.
            If iLevelIn = 4 AndAlso _
               (MsgBox("Do you want to add a TLD key? This will override any existing key.", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes) Then
                ' move informational nodes along to compensate for existing debugging nodes
                If bgUseTitle Then
                    ' Setting this before AddKey makes the new key start one slot later when a
                    ' title is in use.
                    igInformationalNodes = 1
                Else
                    igInformationalNodes = 0
                End If

                AddKey(True)
            End If

            Invalidate()
        End If

    End Sub

    Private Sub mnuMultiplyNodeWidths_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMultiplyNodeWidths.Click
        Dim fMultiplier As Single
        Dim iNode As Int32
        Dim sInput As String
        sInput = InputBox("Enter node size multiplier (<1 to reduce size, 1 for no change)", , "0.1")
        If Not IsNumeric(sInput) Then Exit Sub
        fMultiplier = CSng(sInput)
        ' Zero, negative and 1 are ignored, so sizes never become zero or change sign here.
        If fMultiplier > 0 AndAlso fMultiplier <> 1 Then
            For iNode = 1 To igNodeCount
                fgNodeSize(iNode) *= fMultiplier
            Next
            Invalidate()
        End If
    End Sub

    Private Sub mnuMultiplyArrowWidths_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMultiplyArrowWidths.Click
        Dim fMultiplier As Single
        Dim iArrow As Int32
        Dim sInput As String
        sInput = InputBox("Enter arrow width multiplier (<1 to reduce width, 1 for no change)", , "0.1")
        If Not IsNumeric(sInput) Then Exit Sub
        fMultiplier = CSng(sInput)
        ' The same rules as for node sizes apply: zero, negative and 1 leave every arrow width
        ' unchanged, and there is no repaint.
        If fMultiplier > 0 AndAlso fMultiplier <> 1 Then
            For iArrow = 1 To igArrowCount
                fgArrowWidth(iArrow) *= fMultiplier
            Next
            Invalidate()
        End If
    End Sub

#End Region

End Class
