Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Math


Partial Public Class Network
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fits the drawing to the screen in two passes: shift to the corner, then scale each axis.
    ''' iExtraX and iExtraY hold back that many pixels from the usable width and height.
    ''' </summary>
    Public Sub StretchNetworkToFillScreen(Optional ByVal iExtraX As Integer = 0, Optional ByVal iExtraY As Integer = 0)
        Dim fX As Double
        Dim fY As Double
        Dim iMaxX As Integer
        Dim iMaxY As Integer
        Dim iMinX As Integer
        Dim iMinY As Integer
        Dim iMinScreenX As Integer
        Dim iMinScreenY As Integer
        Dim iMaxScreenX As Integer
        Dim iMaxScreenY As Integer

        Dim iTextOffset As Integer

        GetScreenDimensions(iMinScreenX, iMinScreenY, iMaxScreenX, iMaxScreenY, False)
        Call GetNetworkDimensionsRelativeToScreen(iMinX, iMinY, iMaxX, iMaxY, iTextOffset)

        ' Puts the leftmost and topmost node at (2, 2), so the scaling below starts from a fixed
        ' corner.
        Call MoveAllNodes(2 - iMinX, 2 - iMinY) 'so network fits perfectly in screen

        Call GetNetworkDimensionsRelativeToScreen(iMinX, iMinY, iMaxX, iMaxY, iTextOffset)
        sbpInfo.Text = "(" & iMinX & ", " & iMinY & ") to (" & iMaxX & ", " & iMaxY & ") "

        ' iTextOffset, how far label text reaches past the right-hand limit, is removed from both
        ' the screen and the network, so the labels still fit after stretching.
        fX = (iMaxScreenX - iTextOffset - iMinScreenX - iExtraX) 'screen dimensions

        ' When there is no horizontal spread, a factor of 1 avoids dividing by zero or a negative
        ' span. Example: screen 0 to 1000, text offset 100, network 2 to 202, gives
        ' fX = (1000 - 100 - 10) / (202 - 100 - 2) = 8.9.
        If (iMaxX - iTextOffset) <= iMinX Then
            fX = 1
        Else
            ' The 10 pixels taken off leave a right margin. The vertical factor below has no such
            ' margin.
            fX = (fX - 10) / (iMaxX - iTextOffset - iMinX)
        End If

        fY = (iMaxScreenY - iMinScreenY - iExtraY) 'screen dimensions

        If iMaxY = iMinY Then
            fY = 1
        Else
            fY = fY / (iMaxY - iMinY)
        End If

        Call StretchAllNodesAbsolute(fX, fY)

        Call GetNetworkDimensionsRelativeToScreen(iMinX, iMinY, iMaxX, iMaxY, iTextOffset)
        sbpInfo.Text &= "stretched (" & Format(fX, "0.00") & "," & Format(fY, "0.00") & ") ->(" & iMinX & ", " & iMinY & ") to (" & iMaxX & ", " & iMaxY & ") "
        sbpInfo.Text &= " screen= (" & iMinScreenX & ", " & iMinScreenY & ") to (" & iMaxScreenX & ", " & iMaxScreenY & ") "

        ' The repaint is processed before the final shift, so the stretched layout is drawn first.
        Call Me.Invalidate()
        Call Application.DoEvents()

        ' The second shift moves the drawn minimum to (1, 1).
        Call MoveAllNodes(1 - igMinDrawnX, 1 - igMinDrawnY) 'so network fits perfectly in screen
        Call Me.Invalidate()

    End Sub

    Private Sub mnuUnpinNodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnpinNodes.Click
        Dim iNodeNumber As Integer

        ' Node arrays are indexed from 1 to igNodeCount. Index 0 is not used.
        For iNodeNumber = 1 To igNodeCount
            If bgNodeSelected(iNodeNumber) Then
                If bgPinNode(iNodeNumber) Then
                    bgPinNode(iNodeNumber) = False
                    ' Only the last unpinned node's name stays on the label.
                    lblLastAction.Text = "Node unpinned: " & sgNodeName(iNodeNumber)
                End If
            End If
        Next iNodeNumber
    End Sub

    Private Sub mnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteSelectedNodes.Click
        DeleteSelectedNodes()
    End Sub

    Private Sub DeleteSelectedNodes()
        'delete selected nodes (and any links)

        If MsgBox("Are you sure you want to delete the selected nodes? This operation can't be undone!", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Call RemoveSelectedNodesAndArrows()
            ' Unselecting comes after removal, because the selection marks what is removed.
            Call UnselectAllNodes() 'un-select them in the graphics system

            Call Me.Invalidate()
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub mnuSelectCommunityOfSelectedNode_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectCommunityOfSelectedNode.Click
        Dim iNodeIDs() As Integer
        Dim i As Integer, iReply As Integer, iNumReplyNodes As Integer

        ' Room for every node, indexed from 1, because a community can hold the whole network.
        ReDim iNodeIDs(igNodeCount)

        If i_NodesSelected() <> 1 Then  'return -1 if more than one selected, or zero if no selection
            MsgBox("Sorry, exactly 1 node must be selected for this to work.")
            Exit Sub
        End If

        ' Val returns 0 for text that is not numeric, so K can arrive as 0 or below. The result is
        ' rounded to an Integer.
        iReply = CType(Val(InputBox("Enter a value of K > 0 for the algorthm (larger K => larger community)", _
            "Community identification parameters", "2")), Integer)

        Call SortArrowsBySourceNodeIfNecessary()
        ' The search sorts the arrow lists it is given, so it gets copies of the window's lists.
        Call GSAE.IdentifyCommunityFromSeed( _
            i_SelectedNode(), CType(igArrowSource.Clone(), Integer()), CType(igArrowTarget.Clone(), Integer()), igArrowCount, igNodeCount, _
            iReply, iNodeIDs, iNumReplyNodes)

        ' Found nodes are added to the selection. The seed and any other selected nodes stay
        ' selected.
        For i = 1 To iNumReplyNodes
            bgNodeSelected(iNodeIDs(i)) = True
        Next

        MsgBox(Str(iNumReplyNodes) & " selected")

        Call Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Returns the number of selected nodes, 0 when none are selected.
    ''' </summary>
    Private Function i_NodesSelected() As Integer
        Dim iNumNodesSelected As Integer
        Dim iNodeNumber As Integer

        For iNodeNumber = 1 To igNodeCount
            If bgNodeSelected(iNodeNumber) = True Then
                iNumNodesSelected += 1
            End If
        Next

        Return iNumNodesSelected
    End Function

    ''' <summary>
    ''' Returns the lowest-numbered selected node, or -1 when none is selected.
    ''' </summary>
    Private Function i_SelectedNode() As Integer
        Dim iNodeNumber As Integer

        For iNodeNumber = 1 To igNodeCount
            If bgNodeSelected(iNodeNumber) = True Then
                Return iNodeNumber
            End If
        Next

        Return -1
    End Function

    Private Sub mnuSelectAllReachableNodes_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectAllReachableNodes.Click
        'Selects nodes reachable along arrows from a source node

        Dim i As Integer
        Dim iNodeIDs() As Integer
        Dim iNumReplyNodes As Integer

        ReDim iNodeIDs(igNodeCount)

        If i_NodesSelected() <> 1 Then  'return -1 if more than one selected, or zero if no selection
            MsgBox("Sorry, exactly 1 node must be selected for this to work.")
            Exit Sub
        End If

        Call SortArrowsBySourceNodeIfNecessary()

        ' K here is the node count plus the arrow count instead of a typed value. That is at least
        ' as large as any count this network has.
        ' The search sorts the arrow lists it is given, so it gets copies of the window's lists.
        Call GSAE.IdentifyCommunityFromSeed( _
            i_SelectedNode(), CType(igArrowSource.Clone(), Integer()), CType(igArrowTarget.Clone(), Integer()), igArrowCount, igNodeCount, _
            igNodeCount + igArrowCount, iNodeIDs, iNumReplyNodes)

        For i = 1 To iNumReplyNodes
            bgNodeSelected(iNodeIDs(i)) = True
        Next

        Call MsgBox(Str(iNumReplyNodes) & " reachable (including start node)")

        Call Me.Invalidate()
    End Sub

    Private Sub mnuSelectCommunityOfSelectedNodeSymmetric_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuSelectCommunityOfSelectedNodeSymmetric.Click
        'Selects nodes in an non-directed way (i.e, a node "higher up" in the hierachy
        'will not be selected

        Dim iNodeIDs() As Integer
        Dim iArrowSource2() As Integer
        Dim iArrowTarget2() As Integer
        Dim iArrowCount2 As Integer
        Dim i As Integer, iReply As Integer, iNumReplyNodes As Integer

        ' Room for twice the arrows, plus one, so the symmetric search has space for reversed
        ' copies. The form's own arrow lists are not passed.
        ReDim iArrowSource2(igArrowCount * 2 + 1)
        ReDim iArrowTarget2(igArrowCount * 2 + 1)

        ReDim iNodeIDs(igNodeCount)

        If i_NodesSelected() <> 1 Then  'return -1 if more than one selected, or zero if no selection
            MsgBox("Sorry, exactly 1 node must be selected for this to work.")
            Exit Sub
        End If

        iReply = CType(Val(InputBox("Enter a value of K > 0 for the algorthm (larger K => larger community)", "Community identification parameters", "2")), Integer)

        For i = 1 To igArrowCount
            iArrowSource2(i) = igArrowSource(i)
            iArrowTarget2(i) = igArrowTarget(i)
        Next

        ' A separate count is passed, so igArrowCount is not handed to the call.
        iArrowCount2 = igArrowCount
        Call GSAE.IdentifyCommunityFromSeedSymmetric(i_SelectedNode(), iArrowSource2, _
            iArrowTarget2, iArrowCount2, igNodeCount, iReply, iNodeIDs, iNumReplyNodes)

        For i = 1 To iNumReplyNodes
            bgNodeSelected(iNodeIDs(i)) = True
        Next

        MsgBox(Str(iNumReplyNodes) & " selected")

        Call Me.Invalidate()

    End Sub

    Private Sub mnuMakeSymmetricNetwork_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuMakeSymmetricNetwork.Click
        'takes all existing arrows, reverses them (so arrow from a to b goes from
        'b to a, and adds them to the network, if such an arrow doesn't already exist.
        'Thus makes the network direction agnostic

        Dim bExists As Boolean
        Dim bCounterDone() As Boolean

        Dim iOldEnd As Integer
        Dim iOldStart As Integer
        Dim iArrowNumber As Integer
        Dim iArrowCounterNumber As Integer
        Dim iOldLastArrow As Integer

        ReDim bCounterDone(igArrowCount)

        If MsgBox("This will make the network symmetric by adding arrows in the opposite direction to all existing arrows, where none exist. Is this OK?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then _
            Exit Sub

        Call SortArrowsBySourceNodeIfNecessary()

        ' Capacity for the worst case, in which every existing arrow gets a reverse. The four
        ' arrays must grow together.
        If UBound(igArrowSource) <= (igArrowCount * 2) Then _
            ReDim Preserve igArrowSource(igArrowCount * 2)
        If UBound(igArrowTarget) <= (igArrowCount * 2) Then _
            ReDim Preserve igArrowTarget(igArrowCount * 2)
        If UBound(fgArrowWidth) <= (igArrowCount * 2) Then _
            ReDim Preserve fgArrowWidth(igArrowCount * 2)
        If UBound(cgArrowColor) <= (igArrowCount * 2) Then _
            ReDim Preserve cgArrowColor(igArrowCount * 2)

        ' Only the arrows present before this pass are scanned and reversed. Arrows appended in
        ' the loop are never checked or reversed again.
        iOldLastArrow = igArrowCount

        For iArrowNumber = 1 To iOldLastArrow
            iOldEnd = igArrowTarget(iArrowNumber)
            iOldStart = igArrowSource(iArrowNumber)

            bExists = False
            ' Linear search over all original arrows for every arrow, so the cost grows with the
            ' square of the arrow count. A self-loop (a to a) matches itself and gets no reverse.
            ' A repeated a-to-b arrow with no b-to-a gets one reverse per copy.
            For iArrowCounterNumber = 1 To iOldLastArrow
                If iOldEnd = igArrowSource(iArrowCounterNumber) Then
                    If iOldStart = igArrowTarget(iArrowCounterNumber) Then
                        bExists = True
                        Exit For
                    End If
                End If
            Next iArrowCounterNumber

            If Not bExists Then
                igArrowCount += 1
                igArrowSource(igArrowCount) = iOldEnd
                igArrowTarget(igArrowCount) = iOldStart
                ' The reverse arrow takes the width and colour of the arrow it mirrors.
                fgArrowWidth(igArrowCount) = fgArrowWidth(iArrowNumber)
                cgArrowColor(igArrowCount) = cgArrowColor(iArrowNumber)
            End If
        Next iArrowNumber

        ' New arrows were appended at the end out of source order, so the list is sorted again.
        Call SortArrowsBySourceNodeIfNecessary()

        Call Me.Invalidate()
    End Sub

    ''' <summary>
    ''' iColourID must have entries from 1 to igNodeCount. IDs 0 to 39 map to a fixed palette, and
    ''' any other ID gives black.
    ''' </summary>
    Private Sub ColourNodeBoundaries(ByRef iColourID() As Integer, ByVal iColourCount As Integer)
        'given colour numbers, change the boundary colour of each node

        Dim i As Integer
        ' Only a warning is shown. Colouring still goes ahead.
        If iColourCount > 39 Then MsgBox("Sorry, too many colours! Some colours will be switched to black")

        For i = 1 To igNodeCount
            Select Case iColourID(i)
                Case 0
                    cgNodeBoundary(i) = Color.Black
                Case 1
                    cgNodeBoundary(i) = Color.Blue
                Case 2
                    cgNodeBoundary(i) = Color.Red
                Case 3
                    cgNodeBoundary(i) = Color.Yellow
                Case 4
                    cgNodeBoundary(i) = Color.Green
                Case 5
                    cgNodeBoundary(i) = Color.Orange
                Case 6
                    cgNodeBoundary(i) = Color.Indigo
                Case 7
                    cgNodeBoundary(i) = Color.Violet
                Case 8
                    cgNodeBoundary(i) = Color.White
                Case 9
                    cgNodeBoundary(i) = Color.LightGray

                Case 10
                    cgNodeBoundary(i) = Color.Brown
                Case 11
                    cgNodeBoundary(i) = Color.Aquamarine
                Case 12
                    cgNodeBoundary(i) = Color.Pink
                Case 13
                    cgNodeBoundary(i) = Color.Tan
                Case 14
                    cgNodeBoundary(i) = Color.Crimson
                Case 15
                    cgNodeBoundary(i) = Color.DarkGray
                Case 16
                    cgNodeBoundary(i) = Color.DarkOrchid
                Case 17
                    cgNodeBoundary(i) = Color.DarkTurquoise
                Case 18
                    cgNodeBoundary(i) = Color.DarkViolet
                Case 19
                    cgNodeBoundary(i) = Color.DeepPink

                Case 20
                    cgNodeBoundary(i) = Color.DarkSlateBlue
                Case 21
                    cgNodeBoundary(i) = Color.DarkRed
                Case 22
                    cgNodeBoundary(i) = Color.DarkMagenta
                Case 23
                    cgNodeBoundary(i) = Color.DarkSalmon
                Case 24
                    cgNodeBoundary(i) = Color.DarkSeaGreen
                Case 25
                    cgNodeBoundary(i) = Color.Lavender
                Case 26
                    cgNodeBoundary(i) = Color.LightBlue
                Case 27
                    cgNodeBoundary(i) = Color.LightCoral
                Case 28
                    cgNodeBoundary(i) = Color.LightCyan
                Case 29
                    cgNodeBoundary(i) = Color.LightGoldenrodYellow

                Case 30
                    cgNodeBoundary(i) = Color.Beige
                Case 31
                    cgNodeBoundary(i) = Color.LightGreen
                Case 32
                    cgNodeBoundary(i) = Color.LightPink
                Case 33
                    cgNodeBoundary(i) = Color.LightSalmon
                Case 34
                    cgNodeBoundary(i) = Color.LightSeaGreen
                Case 35
                    cgNodeBoundary(i) = Color.LightSkyBlue
                Case 36
                    cgNodeBoundary(i) = Color.LightSlateGray
                Case 37
                    cgNodeBoundary(i) = Color.LightSteelBlue
                Case 38
                    cgNodeBoundary(i) = Color.LightYellow
                Case 39
                    cgNodeBoundary(i) = Color.BurlyWood

                Case Else
                    cgNodeBoundary(i) = Color.Black
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Sets both fill and boundary. IDs above 39 reuse the same 40-colour palette for the fill and
    ''' tell groups apart by boundary colour. Example: 45 gives a red boundary with fill 6 (Indigo),
    ''' and 80 gives a blue boundary with fill 2 (Red).
    ''' </summary>
    Private Sub ColourNodes(ByRef iColourID() As Integer, ByVal iColourCount As Integer)
        'given colour numbers, change the filled-in colour of each node

        Dim i As Integer, iColourNo As Integer

        ' The warning appears above 39 groups, although up to 117 IDs get distinct combinations.
        If iColourCount > 39 Then MsgBox("Sorry, too many colours! Some colours will be switched to black")

        For i = 1 To igNodeCount
            iColourNo = iColourID(i)

            ' IDs above 117 leave a fill number over 39, which becomes black.
            If iColourNo > 78 Then
                cgNodeBoundary(i) = Color.Blue
                iColourNo = iColourNo - 78
            ElseIf iColourNo > 39 Then
                cgNodeBoundary(i) = Color.Red
                iColourNo = iColourNo - 39
            Else
                cgNodeBoundary(i) = Color.Black
            End If

            Select Case iColourNo
                Case 0
                    cgNodeFill(i) = Color.Black
                Case 1
                    cgNodeFill(i) = Color.Blue
                Case 2
                    cgNodeFill(i) = Color.Red
                Case 3
                    cgNodeFill(i) = Color.Yellow
                Case 4
                    cgNodeFill(i) = Color.Green
                Case 5
                    cgNodeFill(i) = Color.Orange
                Case 6
                    cgNodeFill(i) = Color.Indigo
                Case 7
                    cgNodeFill(i) = Color.Violet
                Case 8
                    cgNodeFill(i) = Color.White
                Case 9
                    cgNodeFill(i) = Color.LightGray

                Case 10
                    cgNodeFill(i) = Color.Brown
                Case 11
                    cgNodeFill(i) = Color.Aquamarine
                Case 12
                    cgNodeFill(i) = Color.Pink
                Case 13
                    cgNodeFill(i) = Color.Tan
                Case 14
                    cgNodeFill(i) = Color.Crimson
                Case 15
                    cgNodeFill(i) = Color.DarkGray
                Case 16
                    cgNodeFill(i) = Color.DarkOrchid
                Case 17
                    cgNodeFill(i) = Color.DarkTurquoise
                Case 18
                    cgNodeFill(i) = Color.DarkViolet
                Case 19
                    cgNodeFill(i) = Color.DeepPink

                Case 20
                    cgNodeFill(i) = Color.DarkSlateBlue
                Case 21
                    cgNodeFill(i) = Color.DarkRed
                Case 22
                    cgNodeFill(i) = Color.DarkMagenta
                Case 23
                    cgNodeFill(i) = Color.DarkSalmon
                Case 24
                    cgNodeFill(i) = Color.DarkSeaGreen
                Case 25
                    cgNodeFill(i) = Color.Lavender
                Case 26
                    cgNodeFill(i) = Color.LightBlue
                Case 27
                    cgNodeFill(i) = Color.LightCoral
                Case 28
                    cgNodeFill(i) = Color.LightCyan
                Case 29
                    cgNodeFill(i) = Color.LightGoldenrodYellow

                Case 30
                    cgNodeFill(i) = Color.Beige
                Case 31
                    cgNodeFill(i) = Color.LightGreen
                Case 32
                    cgNodeFill(i) = Color.LightPink
                Case 33
                    cgNodeFill(i) = Color.LightSalmon
                Case 34
                    cgNodeFill(i) = Color.LightSeaGreen
                Case 35
                    cgNodeFill(i) = Color.LightSkyBlue
                Case 36
                    cgNodeFill(i) = Color.LightSlateGray
                Case 37
                    cgNodeFill(i) = Color.LightSteelBlue
                Case 38
                    cgNodeFill(i) = Color.LightYellow
                Case 39
                    cgNodeFill(i) = Color.BurlyWood

                Case Else
                    cgNodeFill(i) = Color.Black
            End Select
        Next
    End Sub

    Private Sub ShapeNodes(ByRef iShapeID() As Integer, ByVal iShapeCount As Integer)
        'given shape numbers, change the shape of each node

        Dim i As Integer
        Dim iShape As Integer

        ' Only shape ID 1 gives a square. Every other value, including 0 and 2, gives a circle.
        If iShapeCount > 2 Then MsgBox("Sorry, too many shapes! Some shapes will be switched to circle")

        For i = 1 To igNodeCount
            iShape = iShapeID(i)

            If iShape = 1 Then
                sgNodeShape(i) = "Square"
            Else
                sgNodeShape(i) = "Circle"
            End If
        Next
    End Sub

    ''' <summary>
    ''' Partitions the network into communities with the arrows treated as undirected, then colours
    ''' the nodes by community. Every arrow is given a weight of 1.
    ''' </summary>
    Sub NewmanPartition(ByRef iMaxSeparations As Integer, _
        ByVal fMinEigenvalue As Double)
        Dim iCounter As Integer, iCommunityCount As Integer, iSymmetricMatrix(,) As Integer
        Dim iConnectionNumber() As Integer
        Dim iMatrixRow As Integer, iCommunityNumber() As Integer
        Dim bIncludeNode() As Boolean
        Dim iNodes As Integer
        Dim iColour() As Integer

        ReDim iColour(igNodeCount)
        ReDim iConnectionNumber(igArrowCount)

        ReDim bIncludeNode(igNodeCount)

        For iCounter = 1 To igArrowCount
            iConnectionNumber(iCounter) = 1
        Next iCounter

        'make non-hierarchic:
        prgProgress.Visible = True
        ' Three progress stages follow the matrix conversion.
        prgProgress.Maximum = 3 'very few stages apart from conversion to a matrix
        prgProgress.Value = 0
        Call Application.DoEvents() 'show progress bar is visible

        Call GSAE.ConvertLinkListToMatrixIgnoringIsolatedNodes(igArrowSource, _
            igArrowTarget, iConnectionNumber, igArrowCount, igNodeCount, _
            bIncludeNode, iSymmetricMatrix, iNodes)

        ' Sized only after conversion, because iNodes, the count of nodes that are not isolated,
        ' is known only then.
        ReDim iCommunityNumber(iNodes)

        prgProgress.Maximum = 3 'very few stages apart  from matrix
        prgProgress.Value = 1
        Call Application.DoEvents() 'show progress bar is visible

        Call GSAE.MakeSymmetricMatrix(iSymmetricMatrix, iNodes)

        prgProgress.Maximum = 3 'very few stages apart  from matrix
        prgProgress.Value = 2
        Call Application.DoEvents() 'show progress bar is visible

        'made matrix symmetric (not the hierarchy)
        If igNodeCount > 0 Then
            ' Skipped for an empty network. In that case no node is recoloured.
            Call GSAE.MakeNewmanCommunities(iSymmetricMatrix, iNodes, 0.0001, 1000, _
                fMinEigenvalue, iMaxSeparations, iCommunityNumber, iCommunityCount)
            'community number returns a number for each node containing the
            'community id that node is assigned to

            prgProgress.Maximum = 3 'very few stages apart  from matrix
            prgProgress.Value = 3
            Call Application.DoEvents() 'show progress bar is visible

            'write communities to network, to view:
            For iCounter = 1 To igNodeCount
                'add to list of Node IDs
                If bIncludeNode(iCounter) Then
                    ' Included nodes are numbered 1 to iNodes in the same ascending order as the
                    ' matrix rows. This counter turns a node number into its row.
                    iMatrixRow += 1
                    ' Each included node takes its community ID as its colour number. Excluded
                    ' (isolated) nodes get 0, which is drawn black.
                    iColour(iCounter) = iCommunityNumber(iMatrixRow)
                Else
                'add one to an existing community -- easier
                    iColour(iCounter) = 0
                End If
            Next iCounter

            ' iCommunityCount is passed as the colour count, so it only decides whether the
            ' too-many-colours warning appears.
            Call ColourNodes(iColour, iCommunityCount)
        End If

        ' Resets the bar, including when the network was empty.
        prgProgress.Maximum = 0
        prgProgress.Value = 0
        prgProgress.Visible = False

        Call Me.Invalidate()
    End Sub

    Private Sub mnuNewman2_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles mnuNewman2.Click

        ' One separation, which by the prompt for the N option aims at 2^1 = 2 communities. The 4
        ' and 8 options pass 2 and 3.
        Call NewmanPartition(1, 0.0001) 'Min eigenvalue too small, and small eigenvalues seemt to be the irrelevant ones...
    End Sub

    Private Sub mnuNewman4_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles mnuNewman4.Click

        Call NewmanPartition(2, 0.0001) 'Min eigenvalue too small, and small eigenvalues seemt to be the irrelevant ones...
    End Sub

    Private Sub mnuNewman8_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuNewman8.Click

        Call NewmanPartition(3, 0.0001) 'Min eigenvalue too small, and small eigenvalues seemt to be the irrelevant ones...
    End Sub

    Private Sub mnuNewmanN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewmanN.Click
        Dim iSeparations As Integer
        Dim sReply As String
        ' The typed value is the exponent. Text that is not numeric gives 0.
        sReply = InputBox("Enter the power of 2 for the target number of communities (e.g., enter 4 to get 2^4=16 communities", "", "4")
        If sReply = "" Then Exit Sub
        iSeparations = CInt(Val(sReply))

        Call NewmanPartition(iSeparations, 0.0001) 'Min eigenvalue too small, and small eigenvalues seemt to be the irrelevant ones...
    End Sub

    Private Sub mnuNewmanMax_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuNewmanMax.Click

        ' Passing the node count as the separation limit leaves the eigenvalue minimum as the
        ' working stop.
        Call NewmanPartition(igNodeCount, 0.0001) 'Min eigenvalue too small, and small eigenvalues seemt to be the irrelevant ones...
    End Sub

    Private Sub mnuNewmanThreshold_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuNewmanThreshold.Click

        Dim dThreshold As Double
        Dim sReply As String
        ' Cancel stops; other text that is not numeric gives a threshold of 0.
        sReply = InputBox("Enter the minimum threshold >0 for community formation (eigenvalue)", "", "2")
        If sReply = "" Then Exit Sub
        dThreshold = Val(sReply)

        Call NewmanPartition(igNodeCount, dThreshold) 'Min eigenvalue too small, and small eigenvalues seemt to be the irrelevant ones...
    End Sub
End Class
