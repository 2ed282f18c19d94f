Option Strict Off
Option Explicit On 
Imports System.Drawing.Drawing2D
Partial Public Class Network
    Inherits System.Windows.Forms.Form

    ' Graph variables

#Region " Basic shared data storage"

    ' General data describing graph

    ' Nodes

    ' Arrows


#End Region

    ' Load variables

    ' Drawn extent of the network


#Region " Global graph drawing"

    ''' <summary>
    ''' Offsets each pair of opposite arrows sideways so the two lines do not draw over each other.
    ''' All offsets are zeroed first, so an arrow that has lost its twin is drawn straight again.
    ''' </summary>
    Private Sub CalculateArrowDisplacements()
        ' In the spirit of the Fruchterman-Rheingold algorithm, calculates ideal vertical and horizontal displacement of parallel arrows

        If Not bgArrowTwinsCalculated Then CalculateArrowTwins()

        ' Set ideal displacements at zero
        Dim iArrow As Integer
        For iArrow = 1 To igArrowCount
            igArrowDisplaceX(iArrow) = 0
            igArrowDisplaceY(iArrow) = 0
        Next iArrow

        Dim iArrowDeltaX As Integer
        Dim iArrowDeltaY As Integer
        Dim fArrowLength As Single
        Dim fIdealDisplacement As Single

        For iArrow = 1 To igArrowCount
            ' Each pair is handled once, from its lower-numbered arrow, and the twin gets the
            ' mirrored offset.
            If igArrowTwin(iArrow) > 0 AndAlso iArrow < igArrowTwin(iArrow) Then
                iArrowDeltaX = igNodeX(igArrowSource(iArrow)) - igNodeX(igArrowSource(igArrowTwin(iArrow)))
                iArrowDeltaY = igNodeY(igArrowSource(iArrow)) - igNodeY(igArrowSource(igArrowTwin(iArrow)))
                ' Sources at the same point give no direction to offset along and would divide by
                ' zero, so such pairs keep zero offset.
                If iArrowDeltaX <> 0 OrElse iArrowDeltaY <> 0 Then
                    fIdealDisplacement = ((fgArrowWidth(igArrowTwin(iArrow)) + fgArrowWidth(iArrow)) / 4) + 1
                    fArrowLength = Math.Sqrt(iArrowDeltaX * iArrowDeltaX + iArrowDeltaY * iArrowDeltaY)
                    ' The offset runs at right angles to the line joining the two ends. Example:
                    ' widths 3 and 5 give 8/4+1 = 3. A line of (30,40), length 50, gives X =
                    ' 40*3/50 = 2.4 -> 2 and Y = -30*3/50 = -1.8 -> -2, so the twin gets (-2,2).
                    igArrowDisplaceX(iArrow) = CInt(iArrowDeltaY * fIdealDisplacement / fArrowLength)
                    igArrowDisplaceY(iArrow) = CInt(-iArrowDeltaX * fIdealDisplacement / fArrowLength)
                    igArrowDisplaceX(igArrowTwin(iArrow)) = -igArrowDisplaceX(iArrow)
                    igArrowDisplaceY(igArrowTwin(iArrow)) = -igArrowDisplaceY(iArrow)
                End If
            End If
        Next iArrow
    End Sub

    Private Function i_IdentifyClosestArrow(ByVal iX As Integer, ByVal iY As Integer, ByVal fMinDistance As Single) As Integer
        'Work out which arrow is closest to the point (iX,iY), provided that the 
        'arrow is near enough to it, as judged by fMinDistance. (fMinDistance is therefore
        'the minimum distance between nodes.)   Both line endpoints are calculated as potentially 'closest' - 'i_IdentifyClosestNode' is called first so that are removed in most cases. If closest arrow is found then it's  returned, else return 0.

        'Inspired by http://www.faqs.org/faqs/graphics/algorithms-faq/, section 1.02, "Find the shortest distance from a point to a line."

        Dim fMinSquareDistance As Single
        Dim fSquareDistance As Single
        Dim iArrow As Integer
        Dim iClosestArrow As Integer
        Dim iDeltaX As Integer
        Dim iDeltaY As Integer
        Dim fProportionOfArrowLengthFromNode1 As Single
        Dim iTestX As Integer
        Dim iTestY As Integer
        Dim iArrowSourceX As Integer
        Dim iArrowTargetX As Integer
        Dim iArrowSourceY As Integer
        Dim iArrowTargetY As Integer

        ' Starts above any squared distance on screen, so the first arrow tested always becomes
        ' the candidate.
        fMinSquareDistance = 1000000000.0!

        For iArrow = 1 To igArrowCount
            iArrowSourceX = igNodeX(igArrowSource(iArrow))
            iArrowTargetX = igNodeX(igArrowTarget(iArrow))
            iArrowSourceY = igNodeY(igArrowSource(iArrow))
            iArrowTargetY = igNodeY(igArrowTarget(iArrow))
            ' Only arrows whose bounding box contains the point are tested. For an arrow lying
            ' exactly horizontal or vertical, the point must share its y or x.
            If (iX >= iArrowSourceX And iX <= iArrowTargetX) OrElse (iX <= iArrowSourceX And iX >= iArrowTargetX) Then
                If (iY >= iArrowSourceY And iY <= iArrowTargetY) OrElse (iY <= iArrowSourceY And iY >= iArrowTargetY) Then
                    iDeltaX = iArrowTargetX - iArrowSourceX
                    iDeltaY = iArrowTargetY - iArrowSourceY
                    ' A zero-length arrow has no direction, and the projection would divide by
                    ' zero.
                    If iDeltaX <> 0 OrElse iDeltaY <> 0 Then
                        ' Proportion along the arrow of the foot of the perpendicular from the
                        ' point. Example: for arrow (0,0)-(10,10) and point (6,4), (60+40)/200 =
                        ' 0.5, so the foot is (5,5) and the squared distance is 2.
                        fProportionOfArrowLengthFromNode1 = ((iDeltaX * (iX - iArrowSourceX)) + (iDeltaY * (iY - iArrowSourceY))) / (iDeltaX * iDeltaX + iDeltaY * iDeltaY)
                        iTestX = iArrowSourceX + (fProportionOfArrowLengthFromNode1 * iDeltaX)
                        iTestY = iArrowSourceY + (fProportionOfArrowLengthFromNode1 * iDeltaY)
                        fSquareDistance = (iTestX - iX) ^ 2 + (iTestY - iY) ^ 2
                        If fSquareDistance < fMinSquareDistance Then
                            'Narrower to within this minimum
                            iClosestArrow = iArrow
                            fMinSquareDistance = fSquareDistance
                        End If
                    End If
                End If
            End If
        Next iArrow

        If iClosestArrow = 0 Then
            Return 0 ' No closest arrow found
        Else
            'Check whether the nearest arrow is nearer than or within the nearest
            ' permissible distance (and based on Pythag also square not real distance) as defined 
            ' by f_GetMinimumPermissibleSquareDistanceBetweenNodes()
            fMinDistance *= fMinDistance
            If fMinSquareDistance < fMinDistance Then
                Return iClosestArrow
            Else
                Return 0 ' No closest arrow found
            End If
        End If

    End Function

    Private Sub CalculateArrowTwins()
        'Calculates whether each arrow has a twin.  If the arrow is (say)
        'arrow 2 with source 1 and target 4, then its twin would be
        'arrow 3 with source 4 and target 1.  If it has no twin then the 
        'twin is given 0.  Twins remember each other to save time later 
        'during drawing

        Dim bTwinFound As Boolean
        Dim iArrow1 As Integer
        Dim iArrow2 As Integer

        For iArrow1 = 1 To igArrowCount
            bTwinFound = False
            ' A stored twin is kept while it is still the exact reverse of this arrow.
            If igArrowTwin(iArrow1) > 0 AndAlso (igArrowSource(iArrow1) = igArrowTarget(igArrowTwin(iArrow1)) AndAlso igArrowTarget(iArrow1) = igArrowSource(igArrowTwin(iArrow1))) Then
                bTwinFound = True
            End If
            If Not bTwinFound Then
                ' Only later arrows are searched. An earlier twin would already have written its
                ' number into this arrow through the back-link below, and been accepted by the
                ' check above.
                For iArrow2 = iArrow1 + 1 To igArrowCount
                    If igArrowSource(iArrow1) = igArrowTarget(iArrow2) AndAlso igArrowSource(iArrow2) = igArrowTarget(iArrow1) Then
                        bTwinFound = True
                        igArrowTwin(iArrow1) = iArrow2
                        Exit For
                    End If
                Next iArrow2
            End If
            If Not bTwinFound Then
                ' Clearing here removes twin numbers left from an earlier arrow list.
                igArrowTwin(iArrow1) = 0
            Else
                'Because executed in iArrow1 order anyway, can assume already
                ' done that for earlier nodes
                igArrowTwin(igArrowTwin(iArrow1)) = iArrow1
            End If
        Next iArrow1

        ' Once this flag is set, CalculateArrowDisplacements does not recalculate the twins, so
        ' anything that changes arrow sources, targets or count must clear it first.
        bgArrowTwinsCalculated = True
    End Sub
    ''' <summary>
    ''' Searches both before and after this arrow, because stored twins may not exist yet. Nothing
    ''' is stored.
    ''' </summary>
    Private Function i_GetArrowTwin(ByVal iArrow As Integer) As Integer
        'Assume called upon but not actually calculated already.  Therefore,
        'returns also the twin arrow, if it exists, but also is slower since
        'doesn't save result of its work.

        Dim iArrow2 As Integer
        For iArrow2 = 1 To iArrow - 1
            If igArrowSource(iArrow) = igArrowTarget(iArrow2) AndAlso igArrowSource(iArrow2) = igArrowTarget(iArrow) Then
                'Twinning arrow found
                Return iArrow2
            End If
        Next iArrow2
        For iArrow2 = iArrow + 1 To igArrowCount
            If igArrowSource(iArrow) = igArrowTarget(iArrow2) AndAlso igArrowSource(iArrow2) = igArrowTarget(iArrow) Then
                'Twinning arrow found
                Return iArrow2
            End If
        Next iArrow2

        'No twinning arrow found
        Return 0

    End Function

#End Region

#Region " Layout algorithm"

    ''' <summary>
    ''' Runs exactly 50 passes. Nodes with bUseNode false neither move nor push others. Arrays are
    ''' indexed from 1 to the counts.
    ''' </summary>
    Private Sub MakeFruchtermanReingoldLayout(ByRef iNodeX() As Integer, ByRef iNodeY() As Integer, ByRef bPinNode() As Boolean, ByRef bUseNode() As Boolean, ByRef iNodeCount As Integer, ByRef iArrowSource() As Integer, ByRef iArrowTarget() As Integer, ByRef fArrowWidth() As Single, ByRef iArrowCount As Integer, ByVal iMinX As Integer, ByVal iMinY As Integer, ByVal iMaxX As Integer, ByVal iMaxY As Integer, ByVal fKModifier As Single, ByVal bBoundNetworkByCircle As Boolean)
        'Lays out the graph using the Fruchterman-Rheingold layout described in
        '"Graph drawing by force-directed placement"
        ' by Thomas M. J. Fruchterman and Edward M. Reingold, Software-Practice and Experience, Vol. 21(11), 1991, 1129-1164
        ' fKModifier allows k to be increased
        ' COMPARE WITH CalculateArrowDisplacements

        'The algorithm works well on the whole, but is biased such that
        'evenly distributed points around nodes look a little sqeezed into square
        'at bit of RH side.

        ' Check that there's at least two nodes
        If iNodeCount < 2 Then
            Exit Sub
        End If

        Dim fDisplaceX() As Single
        Dim fDisplaceY() As Single
        Dim fDistance As Single
        Dim fArrowLength As Single
        Dim fDisplacementLength As Single
        Dim iAreaSide As Integer
        Dim iMaxMovement As Integer
        Dim i As Integer
        Dim iArrow As Integer
        Dim iNode1 As Integer
        Dim iNode2 As Integer
        Dim iX As Integer
        Dim iY As Integer
        Dim iCentreX As Integer
        Dim iCentreY As Integer
        Dim fCircleRadius As Single
        Dim fCircleDistance As Single
        Dim iIteration As Integer
        Dim fK As Single
        Dim fKSquared As Single
        Dim fC As Single
        Dim iArea As Integer
        Dim fSourceWidth As Single
        Dim fMaxArrowWidth As Single

        ReDim fDisplaceX(iNodeCount)
        ReDim fDisplaceY(iNodeCount)

        iArea = (iMaxX - iMinX) * (iMaxY - iMinY)

        iCentreX = CInt((iMinX + iMaxX) / 2)
        iCentreY = CInt((iMinY + iMaxY) / 2)

        fCircleRadius = CSng(Math.Min(iMaxX - iMinX, iMaxY - iMinY) / 2)

        'Calculate the optimal amount that the number should move by
        'each iteration
        fK = CSng(Math.Sqrt(iArea / iNodeCount) * fKModifier)
        fKSquared = fK * fK
        fC = CSng(1 / fK)

        ' Find maximum arrow width
        For iArrow = 1 To iArrowCount
            If fMaxArrowWidth < fArrowWidth(iArrow) Then
                fMaxArrowWidth = fArrowWidth(iArrow)
            End If
        Next iArrow
        ' Guards the width division below when every width is 0 or less.
        If fMaxArrowWidth <= 0 Then
            fMaxArrowWidth = 1
        End If

        'Start iterating
        iAreaSide = CInt(Math.Sqrt(iArea))
        iIteration = 1
        'Iterate 50 times
        Do
            'Limit how far a node may move, shrinking as the iterations proceed
            iMaxMovement = CInt(1 + iAreaSide / iIteration)

            'Calculate the repulsive force.  The repulsive fource is
            'only adjusted at the end of the complete iteration.
            For iNode1 = 1 To iNodeCount
                If Not bPinNode(iNode1) Then
                    ' Only unpinned nodes are reset. A pinned node still repels others, but its
                    ' own totals are never applied below.
                    fDisplaceX(iNode1) = 0
                    fDisplaceY(iNode1) = 0
                    For iNode2 = 1 To iNodeCount
                        If iNode1 <> iNode2 AndAlso bUseNode(iNode2) AndAlso bUseNode(iNode1) Then
                            'Work out the distance from the current node to every other node
                            iX = iNodeX(iNode1) - iNodeX(iNode2)
                            iY = iNodeY(iNode1) - iNodeY(iNode2)
                            fDistance = CSng(Math.Sqrt(iX * iX + iY * iY))
                            If fDistance = 0 Then
                                fDistance = 1
                            End If

                            ' fArrowLength is still 0 until the arrow loop below has run, so on
                            ' the first pass each pair adds random jitter between -5 and 5 instead
                            ' of repulsion. This also separates nodes that start on the same
                            ' point.
                            If fArrowLength > 0 Then
                                ' Repulsion of k squared over distance, along the unit vector away
                                ' from the other node.
                                fDisplaceX(iNode1) += iX / fDistance * fKSquared / fDistance
                                fDisplaceY(iNode1) += iY / fDistance * fKSquared / fDistance
                            Else
                                fDisplaceX(iNode1) += Rnd() * 10 - 5
                                fDisplaceY(iNode1) += Rnd() * 10 - 5
                            End If
                        End If
                    Next iNode2
                End If
            Next iNode1

            For iArrow = 1 To iArrowCount
                iNode1 = iArrowSource(iArrow)
                iNode2 = iArrowTarget(iArrow)
                If Not bUseNode(iNode2) OrElse Not bUseNode(iNode1) Then Continue For
                iX = iNodeX(iNode1) - iNodeX(iNode2)
                iY = iNodeY(iNode1) - iNodeY(iNode2)
                fArrowLength = CSng(Math.Sqrt(iX * iX + iY * iY))

                If chkUseArrowWidthsInFR.Checked Then
                    ' Example: widths 2 and 8 with a maximum of 8 give factors 0.25 and 1, so
                    ' heavier links pull harder.
                    fSourceWidth = fArrowWidth(iArrow) / fMaxArrowWidth
                Else
                    fSourceWidth = 1
                End If
                ' Attraction of distance squared over k, equal and opposite on both ends,
                ' whichever way the arrow points.
                fDisplaceX(iNode1) -= iX * fArrowLength * fC * fSourceWidth
                fDisplaceY(iNode1) -= iY * fArrowLength * fC * fSourceWidth
                fDisplaceX(iNode2) += iX * fArrowLength * fC * fSourceWidth
                fDisplaceY(iNode2) += iY * fArrowLength * fC * fSourceWidth

            Next iArrow

            'Read information into array only limiting that nodes are not moved
            'too far and are excluded from the movement if they are defined as 
            'nodes to be ignored by the display
            For i = 1 To iNodeCount
                If bUseNode(i) AndAlso Not bPinNode(i) Then
                    fDisplacementLength = CSng(Math.Sqrt(fDisplaceX(i) * fDisplaceX(i) + fDisplaceY(i) * fDisplaceY(i)))
                    ' Short moves are applied whole. Longer ones are scaled down to the cap in the
                    ' same direction.
                    If fDisplacementLength < iMaxMovement Then
                        iNodeX(i) += fDisplaceX(i)
                        iNodeY(i) += fDisplaceY(i)
                    Else
                        iNodeX(i) = CInt(iNodeX(i) + fDisplaceX(i) / fDisplacementLength * iMaxMovement)
                        iNodeY(i) = CInt(iNodeY(i) + fDisplaceY(i) / fDisplacementLength * iMaxMovement)
                    End If

                    'Work out whether new position exceeds circular boundary (if
                    'specified)
                    If bBoundNetworkByCircle Then
                        'Work out distance from centre
                        fCircleDistance = CSng(Math.Sqrt((iNodeX(i) - iCentreX) ^ 2 + (iNodeY(i) - iCentreY) ^ 2))
                        ' A node outside the circle is pulled back onto it along the line from the
                        ' centre.
                        If fCircleDistance > fCircleRadius Then
                            iNodeX(i) = CInt(iCentreX + (((iNodeX(i) - iCentreX) * fCircleRadius) / fCircleDistance))
                            iNodeY(i) = CInt(iCentreY + (((iNodeY(i) - iCentreY) * fCircleRadius) / fCircleDistance))
                        End If
                    End If
                End If
            Next i
            ' Lets the window repaint and handle events between passes. Event handlers can run
            ' here while the node arrays are only partly updated.
            System.Windows.Forms.Application.DoEvents()
            iIteration += 1
        Loop While iIteration <= 50
    End Sub

    Private Sub MakeCircularLayout(ByRef iNodeX() As Integer, ByRef iNodeY() As Integer, ByRef bPinNode() As Boolean, ByVal iNodeCount As Integer, ByVal iMinX As Integer, ByVal iMinY As Integer, ByVal iMaxX As Integer, ByVal iMaxY As Integer)
        'Makes purely circular layout.  

        Dim fRadius As Single
        Dim fPerimeterRadius As Single
        Dim iCentreX As Integer
        Dim iCentreY As Integer
        Dim iNode As Integer

        iCentreX = CInt((iMinX + iMaxX) / 2)
        iCentreY = CInt((iMinY + iMaxY) / 2)

        fRadius = CSng(Math.Min(iMaxX - iMinX, iMaxY - iMinY) / 2)
        fPerimeterRadius = CSng((Math.Sqrt((iMaxX - iMinX) ^ 2 + (iMaxY - iMinY) ^ 2)) / 4)
        If fPerimeterRadius < fRadius Then fRadius = fPerimeterRadius

        For iNode = 1 To iNodeCount
            If Not bPinNode(iNode) Then
                ' Node i sits at angle 2*pi*i/N, so node N lands at angle 0, straight below the
                ' centre in screen coordinates. Pinned nodes keep their place and leave their slot
                ' empty.
                iNodeX(iNode) = CInt(iCentreX + fRadius * Math.Sin(2 * Math.PI * iNode / iNodeCount))
                iNodeY(iNode) = CInt(iCentreY + fRadius * Math.Cos(2 * Math.PI * iNode / iNodeCount))
            End If
        Next iNode
    End Sub
    Private Sub MakeRandomLayout(ByRef iNodeX() As Integer, ByRef iNodeY() As Integer, ByRef bPinNode() As Boolean, ByVal iNodeCount As Integer, ByVal iMinX As Integer, ByVal iMinY As Integer, ByVal iMaxX As Integer, ByVal iMaxY As Integer)
        'Makes purely random layout
        Dim iNode As Integer
        For iNode = 1 To iNodeCount
            If Not bPinNode(iNode) Then
                ' Rnd is below 1, but CInt can round up, so positions cover iMin to iMax
                ' inclusive.
                iNodeX(iNode) = CInt(iMinX + Rnd() * (iMaxX - iMinX))
                iNodeY(iNode) = CInt(iMinY + Rnd() * (iMaxY - iMinY))
            End If
        Next
    End Sub

#End Region

#Region " Load dialogues"

    ''' <summary>
    ''' Arrays must already hold iNodes nodes and iArrows arrows, since nothing is resized here.
    ''' </summary>
    Private Sub LoadRandomGraph(ByVal iNodes As Integer, ByVal iArrows As Integer)

        'Loads a randomly drawn graph.  Graph is taken up whole of active screen dimensions.

        Dim iScreenXMax As Integer
        Dim iScreenXMin As Integer
        Dim iScreenYMax As Integer
        Dim iScreenYMin As Integer
        Dim iNode As Integer
        Dim iArrow As Integer

        'Work out screen dimensions
        GetScreenDimensions(iScreenXMin, iScreenYMin, iScreenXMax, iScreenYMax, False)

        sgGraphName = "Random graph"
        igNodeCount = iNodes
        igArrowCount = iArrows

        'Calculate nodes
        Randomize()
        For iNode = 1 To igNodeCount
            igNodeX(iNode) = CInt(iScreenXMin + (Rnd() * (iScreenXMax - iScreenXMin)))
            igNodeY(iNode) = CInt(iScreenYMin + (Rnd() * (iScreenYMax - iScreenYMin)))
            fgNodeSize(iNode) = 50 * Rnd()
            cgNodeFill(iNode) = Color.CornflowerBlue
            cgNodeBoundary(iNode) = Color.Black
            igNodeBorderWidth(iNode) = 1
            sgNodeName(iNode) = iNode.ToString
            bgPinNode(iNode) = False
        Next iNode

        'Calculate arrows
        For iArrow = 1 To iArrows
            ' Rounding makes nodes 1 and N half as likely to be picked as the others. The same
            ' source and target pair may be drawn more than once.
            igArrowSource(iArrow) = CInt(1 + (Rnd() * (igNodeCount - 1)))
            ' Self-loops are rejected by drawing again. With one node every draw is 1 and this
            ' loop never ends, so at least two nodes are needed.
            Do
                igArrowTarget(iArrow) = CInt(1 + (Rnd() * (igNodeCount - 1)))
            Loop While igArrowTarget(iArrow) = igArrowSource(iArrow)

            fgArrowWidth(iArrow) = 1 + (Rnd() * 8)
            cgArrowColor(iArrow) = Color.BurlyWood
        Next iArrow

        ShowGraphInfo()

    End Sub

    Private Sub frmNetwork_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Loads the graph

        Dim iScreenXMin As Integer
        Dim iScreenYMin As Integer
        Dim iScreenXMax As Integer
        Dim iScreenYMax As Integer
        Dim locFix As Point

        'Use different default if in SocSciBot and if network file is being called from the command line in SocSciBot
        If Application.ExecutablePath.IndexOf("socscibot") > 0 Then mnuAutoGetNodeNames.Checked = False

        ' Margin limits are half the width left of the tab control and half the form height.
        hsbHorizontalMargin.Maximum = CInt((Me.Width - tctlTabs.Width) / 2)
        hsbVerticalMargin.Maximum = CInt(Me.Height / 2)

        ' The test network appears only when nothing was loaded before the form opened.
        If igNodeCount = 0 Then
            LoadMediumNetwork()
        End If
        fntgDefaultFont = New Font("San Serif", 10, FontStyle.Bold)

        If sgPajekFileToLoad <> "" Then
            GetScreenDimensions(iScreenXMin, iScreenYMin, iScreenXMax, iScreenYMax, False)


            LoadNetworkFromPajekFileF(sgPajekFileToLoad, sgNodeName, igNodeX, igNodeY, fgNodeSize, cgNodeFill, cgNodeBoundary, sgNodeShape, igNodeCount, igArrowSource, igArrowTarget, fgArrowWidth, cgArrowColor, igArrowCount, mnuDrawArrowsOnLines.Checked, bgUseTitle, igInformationalNodes, False, True)
            sgGraphName = sgPajekFileToLoad
            ' Overwrites every unpinned node position read from the file with a random one within
            ' the screen.
            MakeRandomLayout(igNodeX, igNodeY, bgPinNode, igNodeCount, iScreenXMin, iScreenYMin, iScreenXMax, iScreenYMax)

            If mnuAutoGetNodeNames.Checked AndAlso b_NodeNamesAreWebAddresses() Then
                GetLabelsForNodesFromWebPageTitles(False, True)
            End If

            Invalidate()
        End If

        ShowGraphInfo()

        ' Keeps the tab control against the right edge of the form.
        locFix.X = Me.Width - tctlTabs.Width
        locFix.Y = 0
        tctlTabs.Location = locFix

    End Sub

    Private Sub ShowGraphInfo()
        Dim dDirected As Double
        Dim dUndirected As Double

        dDirected = f_DirectedNetworkDensity()
        dUndirected = f_UndirectedNetworkDensity()
        lblAbout.Text = sgGraphName & vbCrLf & igNodeCount & " nodes, " & igArrowCount & " arrows" & vbCrLf & "Density (directed):" & Format(dDirected, "0.000") & vbCrLf & "Density (undirected):" & Format(dUndirected, "0.000")
    End Sub
    Private Sub OffsetNodesAndArrows_delete()
        'No need for it, as avoided by drawing network

        Dim iNode As Integer
        Dim iOffset As Integer

        If tctlTabs.Visible Then
            iOffset = tctlTabs.Width
        Else
            iOffset = -tctlTabs.Width
        End If
        For iNode = 1 To igNodeCount
            igNodeX(iNode) += iOffset
        Next iNode

    End Sub

    Private Sub LoadSmallNetwork()

        'Loads a small network for test purposes

        igInformationalNodes = 0
        bgUseTitle = False

        sgGraphName = "Small test Network"
        igNodeCount = 3
        igNodeX(1) = 40
        igNodeY(1) = 10
        fgNodeSize(1) = 10
        cgNodeFill(1) = Color.Blue
        igNodeBorderWidth(1) = 1
        ' Node names hold an address, a tab and a display label.
        sgNodeName(1) = "URL1.com" & vbTab & "Node 1"
        igNodeX(2) = 250
        igNodeY(2) = 150
        fgNodeSize(2) = 55
        cgNodeFill(2) = Color.Red
        igNodeBorderWidth(2) = 1
        sgNodeName(2) = "URL2.com" & vbTab & "Node 21"
        igNodeX(3) = 100
        igNodeY(3) = 370
        fgNodeSize(3) = 30
        cgNodeFill(3) = Color.DeepPink
        igNodeBorderWidth(3) = 1
        sgNodeName(3) = "URL3.com" & vbTab & "Node 3"

        igArrowCount = 2
        igArrowSource(1) = 1
        igArrowTarget(1) = 2
        fgArrowWidth(1) = 3
        cgArrowColor(1) = Color.BlueViolet
        igArrowSource(2) = 2
        igArrowTarget(2) = 3
        fgArrowWidth(2) = 5
        cgArrowColor(2) = Color.RosyBrown
    End Sub

    Private Sub LoadMediumNetwork()

        'Loads a medium-sized network for test purposes

        igInformationalNodes = 0
        bgUseTitle = False

        sgGraphName = "Medium test Network"
        igNodeCount = 6
        igNodeX(1) = 50
        igNodeY(1) = 30
        igNodeBorderWidth(1) = 1
        fgNodeSize(1) = 10
        cgNodeFill(1) = Color.Blue
        cgNodeBoundary(1) = Color.Black
        sgNodeName(1) = "groupsite.example" & vbTab & "Research Group"
        igNodeX(2) = 250
        igNodeY(2) = 150
        igNodeBorderWidth(2) = 1
        fgNodeSize(2) = 55
        cgNodeFill(2) = Color.Red
        cgNodeBoundary(2) = Color.Black
        sgNodeName(2) = "searcher.example" & vbTab & "LexiURL Searcher"
        igNodeX(3) = 100
        igNodeY(3) = 370
        igNodeBorderWidth(3) = 1
        fgNodeSize(3) = 30
        cgNodeFill(3) = Color.DeepPink
        cgNodeBoundary(3) = Color.Black
        sgNodeName(3) = "crawler.example" & vbTab & "SocSciBot"
        igNodeX(4) = 140
        igNodeY(4) = 40
        igNodeBorderWidth(4) = 1
        fgNodeSize(4) = 10
        cgNodeFill(4) = Color.Blue
        cgNodeBoundary(4) = Color.Pink
        sgNodeName(4) = "monitor.example" & vbTab & "Mozdeh"
        igNodeX(5) = 450
        igNodeY(5) = 150
        igNodeBorderWidth(5) = 1
        fgNodeSize(5) = 35
        cgNodeFill(5) = Color.Red
        cgNodeBoundary(5) = Color.Blue
        sgNodeName(5) = "www.university.example" & vbTab & "Example University"
        igNodeX(6) = 500
        igNodeY(6) = 370
        igNodeBorderWidth(6) = 1
        fgNodeSize(6) = 20
        cgNodeFill(6) = Color.DeepPink
        cgNodeBoundary(6) = Color.White
        sgNodeName(6) = "www.computing.example" & vbTab & "School of Computing and IT"

        igArrowCount = 4
        igArrowSource(1) = 1
        igArrowTarget(1) = 2
        fgArrowWidth(1) = 3
        cgArrowColor(1) = Color.BlueViolet
        igArrowSource(2) = 2
        igArrowTarget(2) = 3
        fgArrowWidth(2) = 5
        cgArrowColor(2) = Color.RosyBrown
        igArrowSource(3) = 3
        igArrowTarget(3) = 2
        fgArrowWidth(3) = 7
        cgArrowColor(3) = Color.Azure
        igArrowSource(4) = 4
        igArrowTarget(4) = 3
        fgArrowWidth(4) = 2
        cgArrowColor(4) = Color.Black
    End Sub

#End Region

#Region " Rendering colde"
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Repaint screen
        Try
            ' Recalculated on every paint so that offsets follow nodes that have moved.
            If mnuPreventArrowOverlap.Checked Then CalculateArrowDisplacements()
            ' Arrows are drawn first so that node shapes cover the arrow ends.
            DrawArrows(e.Graphics, 0, 0)
            DrawNodes(e.Graphics, 0, 0)

            sbpPrintDimensions.Text = "Print dimensions, x:" & igMinDrawnX.ToString & "-" & igMaxDrawnX.ToString & " pix, y: " & igMinDrawnY.ToString & "-" & igMaxDrawnY.ToString & " px x: " & Format(igMinDrawnX / igPxIn, "0.00") & "-" & Format(igMaxDrawnX / igPxIn, "0.00") & " in, y:" & Format(igMinDrawnY / igPxIn, "0.00") & "-" & Format(igMaxDrawnY / igPxIn, "0.00") & " in"
        Catch ex As Exception
            ' Any drawing error shows a message, and End then stops the whole application.
            MsgBox("System error trying to draw network - please report to Jordan Avery and email network file and explanation of what you were doing." & vbCrLf & vbCrLf & ex.Message)
            End
        End Try

    End Sub


#End Region

End Class
