' Draws the network onto a Graphics surface and handles the mouse and menu actions that change
' what is drawn. DrawNodes paints every node, including the informational key nodes stored after
' the first igNodeCount entries, and draws their text. As it goes it widens the drawn-area bounds
' and the key bounds, then calls DrawKeyBox to frame the key. DrawArrows trims each line so that
' it runs from rim to rim, using the same node radius as DrawNodes. MouseDown stores the press
' point, and MouseUp reuses it to move a node or to select a box of nodes; menu handlers change
' the shared arrays or check marks and then call Invalidate to request a repaint.
Option Strict On
Partial Public Class Network
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Upper limit checked when a random graph is requested; KeyDimensionsInitialise also uses it
    ''' as the starting minimum for the key bounds.
    ''' </summary>
    Private Const MAX_NODES As Integer = 10000
    ''' <summary>
    ''' Upper limit on arrows checked when a random graph is requested.
    ''' </summary>
    Private Const MAX_ARROWS As Integer = 50000

    ''global network draw settings

    ''Global Network Variables

    'used to adjust the size of the displayed key rectangle

    'Arrow Mouse Over informational text

    'Mouse for select

    'used to expand the drawn area to fit a whole Pajek network

    'For arrow mouse event

    'use file title as title of graph

    ''' <summary>
    ''' Draws all the arrows into the offscreen bitmap
    ''' </summary>
    ''' <param name="iOffsetX">x offset (zero gives a best fit, usually fine, but for applets it is good to specify both offsets,
    ''' as you might be printing off a subsection of the graph.</param>
    ''' <param name="ioffsetY">y offset</param>
    Public Sub DrawArrows(ByRef g As Graphics, Optional ByVal iOffsetX As Integer = 0, Optional ByVal ioffsetY As Integer = 0)

        Dim ptArrowStart As Point
        Dim ptArrowEnd As Point
        ' Caps are stored at indexes 1 to 6, and index 0 stays empty. A cap's size is a multiple
        ' of the pen width, so i_ArrowHeadChoice gives a smaller multiple to a wider pen to keep
        ' arrowheads readable.
        Dim arrowArray(6) As Drawing2D.AdjustableArrowCap

        For i As Integer = 1 To 6
            ' Cap i is i pen-widths wide and high, drawn as an unfilled arrowhead.
            arrowArray(i) = New Drawing2D.AdjustableArrowCap(i, i, False)
        Next

        Dim arrowPen = New Pen(cgDefaultArrowColour)

        ' The slider is in tenths of a pixel; for example, a value of 30 gives a 3-pixel pen, for
        ' which i_ArrowHeadChoice picks cap 5.
        arrowPen.Width = (CSng(hsbArrowWidth.Value / 10))

        If mnuDrawArrowsOnLines.Checked Then
            arrowPen.EndCap = Drawing2D.LineCap.Custom
            ' This cap is used for every arrow unless per-arrow widths are on; in that case it is
            ' chosen again for each arrow.
            arrowPen.CustomEndCap = arrowArray(i_ArrowHeadChoice(arrowPen.Width))
        End If

        Dim iArrowSourceX As Integer
        Dim iArrowSourceY As Integer

        Dim iArrowTargetX As Integer
        Dim iArrowTargetY As Integer

        For iArrow As Integer = 1 To igArrowCount
            Try
                ' If the colour lookup throws, the default colour is used for this arrow instead.
                If mnuArrowsCanHaveDifferentColors.Checked = True Then arrowPen.Color = cgArrowColor(iArrow)
            Catch ex As Exception
                ' This catches possible errors in loading a Pajek file and reading the arrow colour
                arrowPen.Color = cgDefaultArrowColour
            End Try

            ' The same per-arrow displacement is added to both ends, so the whole line is shifted
            ' without being rotated.
            iArrowSourceX = igNodeX(igArrowSource(iArrow)) + igArrowDisplaceX(iArrow)
            iArrowSourceY = igNodeY(igArrowSource(iArrow)) + igArrowDisplaceY(iArrow)

            iArrowTargetX = igNodeX(igArrowTarget(iArrow)) + igArrowDisplaceX(iArrow)
            iArrowTargetY = igNodeY(igArrowTarget(iArrow)) + igArrowDisplaceY(iArrow)

            Dim fVectorLength As Single = CSng(Math.Sqrt((iArrowSourceX - iArrowTargetX) * (iArrowSourceX - iArrowTargetX) + (iArrowSourceY - iArrowTargetY) * (iArrowSourceY - iArrowTargetY)))

            ' Coincident endpoints would divide by zero below; with a length of 1 the trim terms
            ' become radius times zero, so the line collapses to a point.
            If fVectorLength = 0 Then fVectorLength = 1

            ' Moves the start point from the source centre toward the target by the source radius
            ' along the unit vector. For example, with source (0,0), target (30,40), length 50 and
            ' radius 10, the start is (6,8).
            ptArrowStart.X = CInt(iOffsetX + iArrowSourceX + (f_NodeRadiusDrawn(igArrowSource(iArrow)) / fVectorLength) * (iArrowTargetX - iArrowSourceX))
            ptArrowStart.Y = CInt(ioffsetY + iArrowSourceY + (f_NodeRadiusDrawn(igArrowSource(iArrow)) / fVectorLength) * (iArrowTargetY - iArrowSourceY))

            ' Pulls the end point back from the target centre by the target radius. Continuing the
            ' example with a target radius of 5, the end is (27,36), so the arrowhead touches the
            ' node's rim and is not hidden under its fill.
            ptArrowEnd.X = CInt(iOffsetX + iArrowTargetX - (f_NodeRadiusDrawn(igArrowTarget(iArrow)) / fVectorLength) * (iArrowTargetX - iArrowSourceX))
            ptArrowEnd.Y = CInt(ioffsetY + iArrowTargetY - (f_NodeRadiusDrawn(igArrowTarget(iArrow)) / fVectorLength) * (iArrowTargetY - iArrowSourceY))

            If mnuArrowsHaveDifferentWidths.Checked = True Then
                ' The per-arrow factor scales the slider width; for example, a slider of 30 and a
                ' factor of 2 give a 6-pixel pen and cap 4.
                arrowPen.Width = (CSng(hsbArrowWidth.Value * fgArrowWidth(iArrow) / 10))
                If mnuDrawArrowsOnLines.Checked = True Then
                    arrowPen.CustomEndCap = arrowArray(i_ArrowHeadChoice(arrowPen.Width))

                End If
            End If
            g.DrawLine(arrowPen, ptArrowStart, ptArrowEnd)
        Next

        ' The pen is disposed before the caps it referenced.
        arrowPen.Dispose()
        For i As Integer = 1 To 6
            arrowArray(i).Dispose()
        Next
    End Sub

    Private Sub DrawKeyBox(ByRef g As Graphics)

        ' Nothing is drawn unless the menu option is on.
        If mnuDrawBoxAroundKey.Checked = False Then Exit Sub

        ' When a title is used, the first informational node is the title and is excluded from the
        ' key bounds, so a single informational node leaves no key to frame.
        If igInformationalNodes = 0 OrElse (igInformationalNodes = 1 And bgUseTitle = True) Then Exit Sub

        Dim penBlack As Pen = New Pen(Color.Black)

        ' Pads the bounds recorded by DrawNodes: 20 pixels on the left, 10 on the right, 10 above
        ' and 1 below.
        Dim iKeyMinX As Integer = igKeyMinX - 20
        Dim iKeyMaxX As Integer = igKeyMaxX + 10
        Dim iKeyMinY As Integer = igKeyMinY - 10
        Dim iKeyMaxY As Integer = igKeyMaxY + 1

        Dim ptStart As Point
        Dim ptEnd As Point

        ptStart.X = iKeyMinX
        ptStart.Y = iKeyMinY
        ptEnd.X = iKeyMinX
        ptEnd.Y = iKeyMaxY

        ' Left edge.
        g.DrawLine(penBlack, ptStart, ptEnd)

        ptStart.X = iKeyMinX
        ptStart.Y = iKeyMinY
        ptEnd.X = iKeyMaxX
        ptEnd.Y = iKeyMinY

        ' Top edge.
        g.DrawLine(penBlack, ptStart, ptEnd)

        ptStart.X = iKeyMaxX
        ptStart.Y = iKeyMaxY
        ptEnd.X = iKeyMinX
        ptEnd.Y = iKeyMaxY

        ' Bottom edge.
        g.DrawLine(penBlack, ptStart, ptEnd)

        ptStart.X = iKeyMaxX
        ptStart.Y = iKeyMaxY
        ptEnd.X = iKeyMaxX
        ptEnd.Y = iKeyMinY
        ' Right edge.
        g.DrawLine(penBlack, ptStart, ptEnd)
        penBlack.Dispose()

    End Sub


    ''' <summary>
    ''' Maps a pen width to a cap index, where thinner pens get the larger multiples. Widths below 3
    ''' give 6, below 5 give 5, below 10 give 4, below 15 give 3, below 20 give 2, and anything else
    ''' gives 1; for example, a width of 12 gives 3.
    ''' </summary>
    Private Function i_ArrowHeadChoice(ByRef fWidth As Single) As Integer
        If fWidth < 3 Then
            Return 6
        ElseIf fWidth < 5 Then
            Return 5
        ElseIf fWidth < 10 Then
            Return 4
        ElseIf fWidth < 15 Then
            Return 3
        ElseIf fWidth < 20 Then
            Return 2
        Else
            Return 1
        End If
    End Function

    ''given a node number, returns the radius of that node as drawn on the screen
    ''which depends on the global node size and individual node size
    ''work on settings of the form
    Private Function f_NodeRadiusDrawn(ByVal iNode As Integer) As Single
        If mnuNodesCanHaveDifferentSizes.Checked Then
            ' The radius grows with the square root of the node's size, so the drawn area grows in
            ' proportion to the size; for example, a size of 4 with a slider of 20 gives a radius
            ' of 4.
            Return CSng(Math.Sqrt(fgNodeSize(iNode)) * hsbNodeSize.Value / 10)
        End If

        ' Without per-node sizes, the slider value itself is the radius for every node.
        Return hsbNodeSize.Value
    End Function

    '''<summary>
    ''' Draws all the nodes into the offscreen bitmap
    ''' </summary>
    ''' <param name="iOffsetX">x offset (zero gives a best fit, usually fine, but for applets it is good to specify both offsets,
    ''' as you might be printing off a subsection of the graph.</param>
    ''' <param name="ioffsetY">y offset</param>
    Public Sub DrawNodes(ByRef g As Graphics, Optional ByVal iOffsetX As Integer = 0, Optional ByVal ioffsetY As Integer = 0)

        Dim rectFront As RectangleF
        Dim rectShapeBack As Rectangle
        Dim urlBrush As Brush
        Dim nameBrush As Brush
        Dim fillBrush As Brush
        Dim nodeFont As Font
        Dim fNodeHalfWidth As Single
        Dim nodePen As Pen
        Dim sArray As String()

        'Draw the nodes
        Dim szFrontSize As SizeF
        Dim sDrawURL As String
        Dim sDrawLabel As String

        'initialise informational node boundaries
        KeyDimensionsInitialise()

        ' The drawn bounds are seeded from node 1 so that the min and max comparisons below only
        ' ever widen them; with no nodes they keep their previous values.
        If igNodeCount > 0 Then
            igMinDrawnX = igNodeX(1)
            igMaxDrawnX = igNodeX(1)
            igMinDrawnY = igNodeY(1)
            igMaxDrawnY = igNodeY(1)
        End If

        nodePen = New Pen(Color.Black)
        nameBrush = New SolidBrush(cgDefaultNodeNameColour)
        urlBrush = New SolidBrush(cgDefaultNodeURLColour)
        ' Real nodes occupy indexes 1 to igNodeCount, and informational (key) nodes follow them.
        For iNode As Integer = 1 To igNodeCount + igInformationalNodes

            fNodeHalfWidth = f_NodeRadiusDrawn(iNode)
            ' The fill rectangle is centred on the node's coordinates, with sides of twice the
            ' radius.
            rectFront.X = iOffsetX + igNodeX(iNode) - fNodeHalfWidth  '* Method for drawing nodes with Pajek co-ordinates
            rectFront.Width = (2 * fNodeHalfWidth)
            rectFront.Y = ioffsetY + igNodeY(iNode) - fNodeHalfWidth
            rectFront.Height = rectFront.Width

            ' Informational nodes are nudged left a bit
            If iNode > igNodeCount Then rectFront.X = rectFront.X - 8

            ' Selected nodes are highlighted by a lime fill in place of their own colour.
            If bgNodeSelected(iNode) Then
                fillBrush = New SolidBrush(Color.Lime)
            Else
                fillBrush = New SolidBrush(cgNodeFill(iNode))
            End If
            nodePen.Color = cgNodeBoundary(iNode)
            nodePen.Width = igNodeBorderWidth(iNode)

            ' Only the exact text "Square" gives a square, and any other shape name, including an
            ' empty one, is drawn as a circle. The outline uses a rounded integer rectangle, while
            ' the fill uses the float one.
            If sgNodeShape(iNode) = "Square" Then
                rectShapeBack.X = CInt(iOffsetX + igNodeX(iNode) - fNodeHalfWidth)
                rectShapeBack.Width = CInt(2 * fNodeHalfWidth)
                rectShapeBack.Y = CInt(ioffsetY + igNodeY(iNode) - fNodeHalfWidth)
                rectShapeBack.Height = CInt(rectFront.Width)

                g.FillRectangle(fillBrush, rectFront)

                g.DrawRectangle(nodePen, rectShapeBack)
            Else

                g.FillEllipse(fillBrush, rectFront)
                g.DrawEllipse(nodePen, rectFront)
            End If
            fillBrush.Dispose()

            ' The drawn bounds use node coordinates without the offsets and grow by the radius on
            ' each side.
            If igMinDrawnX > igNodeX(iNode) - fNodeHalfWidth Then igMinDrawnX = CInt(igNodeX(iNode) - fNodeHalfWidth)

            If igMaxDrawnX < igNodeX(iNode) + fNodeHalfWidth Then igMaxDrawnX = CInt(igNodeX(iNode) + fNodeHalfWidth)


            If igMinDrawnY > igNodeY(iNode) - fNodeHalfWidth Then igMinDrawnY = CInt(igNodeY(iNode) - fNodeHalfWidth)

            If igMaxDrawnY < igNodeY(iNode) + fNodeHalfWidth Then igMaxDrawnY = CInt(igNodeY(iNode) + fNodeHalfWidth)

            ' Text is considered when names or URLs are shown, for every informational node, or
            ' for selected nodes when label-selected-only is on.
            If (mnuDrawNodeNames.Checked OrElse mnuDrawNodeURLs.Checked) OrElse iNode > igNodeCount _
                OrElse (mnuLabelSelectedNodesOnly.Checked = True AndAlso bgNodeSelected(iNode)) Then

                ' A node name has the form URL, tab, label: part 0 is drawn at the node position
                ' and part 1 above it. A name without a tab is treated wholly as the URL, with no
                ' label.
                If sgNodeName(iNode).IndexOf(vbTab) >= 0 Then
                    sArray = sgNodeName(iNode).Split(ControlChars.Tab)
                    sDrawLabel = sArray(1)
                    sDrawURL = sArray(0)
                Else
                    sDrawLabel = ""
                    sDrawURL = sgNodeName(iNode)
                End If

                ' The node's own font is used if it has one; otherwise the global default font is
                ' used.
                If Not fngNodeFont(iNode) Is Nothing Then
                    nodeFont = fngNodeFont(iNode)
                Else
                    nodeFont = fntgDefaultFont
                End If

                If (mnuDrawNodeURLs.Checked OrElse iNode > igNodeCount OrElse (mnuLabelSelectedNodesOnly.Checked = True AndAlso bgNodeSelected(iNode))) _
                    AndAlso sDrawURL <> "" Then

                    szFrontSize = g.MeasureString(sDrawURL, nodeFont)

                    ' Text starts at the node centre and extends right and down, so only the max
                    ' bounds grow here.
                    If igMaxDrawnX < igNodeX(iNode) + szFrontSize.Width Then igMaxDrawnX = CInt(igNodeX(iNode) + szFrontSize.Width)

                    If igMaxDrawnY < igNodeY(iNode) + szFrontSize.Height Then igMaxDrawnY = CInt(igNodeY(iNode) + szFrontSize.Height)

                    ' The rectangle is computed whenever the white-background option is on, and
                    ' always for informational nodes, because it also feeds the key bounds.
                    If mnuUseWhiteTextBackround.Checked = True OrElse iNode > igNodeCount Then

                        rectFront.X = CSng(iOffsetX + igNodeX(iNode))
                        rectFront.Width = szFrontSize.Width
                        rectFront.Y = CSng(ioffsetY + igNodeY(iNode))
                        rectFront.Height = szFrontSize.Height

                        If mnuUseWhiteTextBackround.Checked = True Then
                            Dim whiteBrush As New SolidBrush(Color.White)
                            g.FillRectangle(whiteBrush, rectFront)
                            whiteBrush.Dispose()
                        End If

                        ' True only for informational nodes other than the title node (igNodeCount
                        ' + 1 when bgUseTitle is set), so the title stays outside the key box.
                        If Not (iNode <= igNodeCount OrElse (iNode = igNodeCount + 1 And bgUseTitle = True)) Then
                            KeyDimensionsRecord(CInt(rectFront.X), CInt(rectFront.Y), CInt(rectFront.X + szFrontSize.Width), CInt(rectFront.Y + szFrontSize.Height))
                        End If

                    End If

                    g.DrawString(sDrawURL, nodeFont, urlBrush, CSng(igNodeX(iNode) + iOffsetX), CSng(igNodeY(iNode) + ioffsetY))

                End If
                ' The label is drawn one font height plus 2 pixels above the node centre.
                If sDrawLabel <> "" AndAlso (mnuDrawNodeNames.Checked OrElse iNode > igNodeCount _
                    OrElse (mnuLabelSelectedNodesOnly.Checked = True AndAlso bgNodeSelected(iNode))) Then

                    szFrontSize = g.MeasureString(sDrawLabel, nodeFont)

                    If igMaxDrawnX < igNodeX(iNode) + szFrontSize.Width Then igMaxDrawnX = CInt(igNodeX(iNode) + szFrontSize.Width)

                    If igMaxDrawnY < igNodeY(iNode) + szFrontSize.Height Then igMaxDrawnY = CInt(igNodeY(iNode) + szFrontSize.Height)

                    If mnuUseWhiteTextBackround.Checked = True OrElse iNode > igNodeCount Then

                        rectFront.X = CSng(iOffsetX + igNodeX(iNode))
                        rectFront.Width = szFrontSize.Width
                        rectFront.Y = CSng(ioffsetY + igNodeY(iNode))
                        rectFront.Height = szFrontSize.Height

                        If mnuUseWhiteTextBackround.Checked = True Then
                            Dim whiteBrush As New SolidBrush(Color.White)
                            g.FillRectangle(whiteBrush, rectFront)
                            whiteBrush.Dispose()
                        End If

                        If Not (iNode <= igNodeCount OrElse (iNode = igNodeCount + 1 And bgUseTitle = True)) Then
                            KeyDimensionsRecord(CInt(rectFront.X), CInt(rectFront.Y), CInt(rectFront.X + szFrontSize.Width), CInt(rectFront.Y + szFrontSize.Height))
                        End If

                    End If

                    ' The label is above the node, so the top bound is raised to include it.
                    If igMinDrawnY > igNodeY(iNode) - nodeFont.Height - 2 Then igMinDrawnY = igNodeY(iNode) - nodeFont.Height - 2
                    g.DrawString(sDrawLabel, nodeFont, nameBrush, CSng(igNodeX(iNode) + iOffsetX), CSng(igNodeY(iNode) + ioffsetY - nodeFont.Height - 2))
                End If
            End If
        Next
        nodePen.Dispose()
        nameBrush.Dispose()
        urlBrush.Dispose()

        ' Runs after the loop, because it needs the key bounds recorded during the loop.
        DrawKeyBox(g)

    End Sub

    ''' <summary>
    ''' Grows the key bounding box to include the given rectangle.
    ''' </summary>
    Private Sub KeyDimensionsRecord(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        If x1 < igKeyMinX Then igKeyMinX = x1
        If y1 < igKeyMinY Then igKeyMinY = y1
        If x2 > igKeyMaxX Then igKeyMaxX = x2
        If y2 > igKeyMaxY Then igKeyMaxY = y2
    End Sub

    ''' <summary>
    ''' Starts with the minimum at MAX_NODES and the maximum at -1, so the first KeyDimensionsRecord
    ''' call sets all four values.
    ''' </summary>
    Private Sub KeyDimensionsInitialise()
        igKeyMinX = MAX_NODES
        igKeyMinY = MAX_NODES
        igKeyMaxX = -1
        igKeyMaxY = -1
    End Sub

    ''' <summary>
    ''' Handles mouse down over the picture.
    ''' Selects the nearest node, or reports on a clicked arrow
    ''' </summary>
    Private Sub frmNetwork_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Stored so that MouseUp can find the node that was under the press point.
        igMouseDownX = e.X
        igMouseDownY = e.Y

        Dim iNearestMouseDownNode As Integer = i_GetNearestNode(igMouseDownX, igMouseDownY)

        ' Clicking on or near a node makes it the only selected node.
        If iNearestMouseDownNode > 0 Then

            ' Mouse down within a node
            UnselectAllNodes()
            bgNodeSelected(iNearestMouseDownNode) = True

        Else
            'not in a node, so if can display info on clicked arrow:
            If mnuShowInfoOnClickedArrows.Checked Then
                ' The arrow index is kept in igSelectedArrow; a result of 0 shows no message
                ' below.
                igSelectedArrow = i_IdentifyClosestArrow(igMouseDownX, igMouseDownY, 2)
                ' A right click leaves the current node selection unchanged.
                If e.Button = System.Windows.Forms.MouseButtons.Right Then
                    ' if it was a right button click, we are done
                Else
                    UnselectAllNodes()
                    ' Any exception from the colour lookup is ignored, so the click simply shows
                    ' no message.
                    Try
                        If igSelectedArrow > 0 Then
                            MsgBox("Arrow " & igSelectedArrow & " clicked " & cgArrowColor(igSelectedArrow).ToString)
                        End If

                    Catch ex As Exception
                    End Try


                End If
            End If
        End If
        ' Shows the click position in the status bar.
        sbpPanelMouseXY.Text = "X=" & e.X.ToString() & " Y=" & e.Y.ToString()
    End Sub


    ''' <summary>
    ''' Handles moving a node or selecting the nodes in a dragged area.
    ''' When you finish moving a node, information about it is shown
    ''' </summary>
    Private Sub frmNetwork_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp


        igMouseUpX = e.X
        igMouseUpY = e.Y

        Dim iNearestMouseDownNode As Integer
        Dim iNodeDegree As Integer
        Dim iNodeOutdegree As Integer
        Dim iNodeIndegree As Integer

        Dim sFont As String
        Dim sShape As String
        Dim sName As String
        Dim sNameParts As String()

        ' The node is looked up at the press point, not at the release point, so pressing on a
        ' node and releasing elsewhere moves that node.
        iNearestMouseDownNode = i_GetNearestNode(igMouseDownX, igMouseDownY)

        ' Any node found here was selected by MouseDown.
        If iNearestMouseDownNode > 0 Then   'Mouse up within a node - which must have previously been moved

            'MouseDown had just selected the node
            'Mouseup moves the node to where you clicked
            If igMouseDownX <> 0 And igMouseDownY <> 0 AndAlso e.Button = System.Windows.Forms.MouseButtons.Left Then
                ' The node is moved only on a left button release, and only when neither press
                ' coordinate is zero; its centre is placed at the release point.
                igNodeX(iNearestMouseDownNode) = e.X
                igNodeY(iNearestMouseDownNode) = e.Y
                UnselectAllNodes()

                Me.Invalidate()
            End If

            ' Get node font
            If Not fngNodeFont(iNearestMouseDownNode) Is Nothing Then
                sFont = fngNodeFont(iNearestMouseDownNode).ToString
            Else
                sFont = ""
            End If

            If sgNodeShape(iNearestMouseDownNode) <> "" Then
                sShape = sgNodeShape(iNearestMouseDownNode)
            Else
                sShape = "Circle"
            End If

            NodeDegrees(iNearestMouseDownNode, iNodeIndegree, iNodeOutdegree, iNodeDegree)

            ' For display, the tab between URL and label is replaced by a line break.
            If sgNodeName(iNearestMouseDownNode).IndexOf(vbTab) > 0 Then
                sName = sgNodeName(iNearestMouseDownNode).Replace(vbTab, vbCrLf)
            Else
                sName = sgNodeName(iNearestMouseDownNode)
            End If

            ' Builds the multi-line details panel from the node's stored properties and its
            ' degrees as filled in by NodeDegrees.
            lblNodeInfo.Text = "About last clicked node #" & Format(iNearestMouseDownNode, "") & vbCrLf _
                & sName & vbCrLf _
                & cgNodeFill(iNearestMouseDownNode).ToString & vbCrLf _
                & cgNodeBoundary(iNearestMouseDownNode).ToString & " (border)" & vbCrLf _
                & "Size: " & Format(fgNodeSize(iNearestMouseDownNode), "0.00") & vbCrLf _
                & "Shape: " & sShape & vbCrLf _
                & "Co-ords: " & igNodeX(iNearestMouseDownNode).ToString & " " & igNodeY(iNearestMouseDownNode).ToString & vbCrLf _
                & "Indegree: " & iNodeIndegree.ToString & "; " & "outdegree: " & iNodeOutdegree.ToString & vbCrLf _
                 & "Degree: " & iNodeDegree.ToString & vbCrLf _
                 & sgNodeInfo(iNearestMouseDownNode) & vbCrLf _
                 & sFont

            lblNodeID.Text = CStr(iNearestMouseDownNode)

            SetToolTipForNode(iNearestMouseDownNode)

            ' Fills the edit boxes in the same URL-tab-label format that DrawNodes uses.
            If sgNodeName(iNearestMouseDownNode).IndexOf(vbTab) < 0 Then
                txtNodeName.Text = ""
                txtNodeURL.Text = sgNodeName(iNearestMouseDownNode)
            Else
                sNameParts = sgNodeName(iNearestMouseDownNode).Split(ControlChars.Tab)
                txtNodeName.Text = sNameParts(1)
                txtNodeURL.Text = sNameParts(0)
            End If

        Else    'Mouse up not on a node: If not right click select all the nodes in the area
            ' A release away from any node hides the extra-text box.
            txtNodeInfo.Text = ""
            txtNodeInfo.Visible = False
            If e.Button = System.Windows.Forms.MouseButtons.Right Then Exit Sub
            ' Selects by the rectangle between the press and release points, replacing the
            ' previous selection.
            SelectAllNodesInArea(igMouseDownX, igMouseUpX, igMouseDownY, igMouseUpY, bgNodeSelected)

            Me.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Shows added extra text in info box for a node tool tip
    ''' </summary>
    ''' <param name="iNearestMouseDownNode">Node being examined</param>
    Public Sub SetToolTipForNode(ByVal iNearestMouseDownNode As Integer)
        ' Lists every info arrow that starts or ends at the node, one entry per arrow in the form
        ' "source -> target: text", each followed by a blank line.
        If mnuShowExtraTextOnNodeClick.Checked = True Then

            Dim sbTooltip As New System.Text.StringBuilder(1000)
            Dim sSourceName As String
            Dim sTargetName As String

            For iArrow As Integer = 1 To igArrowInfoCount

                If igArrowInfoSource(iArrow) = iNearestMouseDownNode OrElse igArrowInfoTarget(iArrow) = iNearestMouseDownNode Then

                    sSourceName = s_NodeNameOnly(igArrowInfoSource(iArrow))
                    sTargetName = s_NodeNameOnly(igArrowInfoTarget(iArrow))


                    sbTooltip.Append(sSourceName & " -> " & sTargetName & ": " & sgArrowInfo(iArrow) & vbCrLf & vbCrLf)
                End If
            Next

            txtNodeInfo.Text = sbTooltip.ToString
        Else
            txtNodeInfo.Text = ""
        End If

        ' The box is shown only when there is text to show.
        If txtNodeInfo.Text <> "" Then
            txtNodeInfo.Visible = True
        Else
            txtNodeInfo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' End stops the whole application immediately.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        End
    End Sub

    ''' <summary>
    ''' Count how many nodes currently selected
    ''' </summary>
    Private Function i_CountSelectedNodes() As Integer

        ' The function's return variable starts at 0. Only real nodes are counted, not
        ' informational ones.
        For i As Integer = 1 To igNodeCount
            If bgNodeSelected(i) Then i_CountSelectedNodes = i_CountSelectedNodes + 1
        Next

    End Function

    ''' <summary>
    ''' Returns the nearest node to a selected point
    ''' </summary>
    Private Function i_GetNearestNode(ByVal x As Integer, ByVal y As Integer) As Integer

        Dim dSquaredDistance As Double
        ' Starting value larger than any expected squared distance, so the first node compared
        ' always replaces it.
        Dim dDistance As Double = 10 ^ 8
        Try
            For iNode As Integer = 1 To igNodeCount + igInformationalNodes
                ' Squared distances are compared directly, so no square root is needed.
                dSquaredDistance = (x - igNodeX(iNode)) * (x - igNodeX(iNode)) + (y - igNodeY(iNode)) * (y - igNodeY(iNode))

                If dSquaredDistance < dDistance Then
                    dDistance = dSquaredDistance
                    i_GetNearestNode = iNode
                End If
            Next
        Catch ex As Exception
            ' An exception in the scan reports an error; the node found before it, if within
            ' range, is still returned.
            MsgBox("Error finding nearest node! " _
                   & "Perhaps the coordinates in a loaded Pajek file were too great?", _
                   , ex.Message)
        End Try
        ' The threshold applies to squared distance, so a node counts as hit only within about 8.9
        ' pixels (the square root of 80) of its centre; otherwise 0 means no node.
        If dDistance < 80 Then
            Return i_GetNearestNode

        End If
        Return 0

    End Function


    ''' <summary>
    ''' Unselects all nodes
    ''' </summary>
    Private Sub UnselectAllNodes()
        ' Covers informational nodes as well as real ones.
        For iNode As Integer = 1 To igNodeCount + igInformationalNodes
            bgNodeSelected(iNode) = False
        Next
    End Sub

    ''' <summary>
    ''' When the mouse button is lifted, as part of selecting a whole section of the image
    ''' with the mouse, this finds all the nodes within that box and selects them
    ''' </summary>
    ''' <param name="x1">the mouse down x coordinate</param>
    ''' <param name="x2">the mouse up x coordinate</param>
    ''' <param name="y1">the mouse down y coordinate</param>
    ''' <param name="y2">the mouse up y coordinate</param>
    ''' <param name="bNodeSelected">ByRef array of boolean values so nodes can be selected</param>
    Private Sub SelectAllNodesInArea(ByVal x1 As Integer, ByVal x2 As Integer, ByVal y1 As Integer, ByVal y2 As Integer, ByRef bNodeSelected() As Boolean)
        Dim temp As Integer
        Dim iNode As Integer

        ' Swaps the values so that x1 is no greater than x2 and y1 no greater than y2, which lets
        ' a drag start from any corner.
        If x1 > x2 Then
            temp = x1
            x1 = x2
            x2 = temp
        End If

        If y1 > y2 Then
            temp = y1
            y1 = y2
            y2 = temp
        End If

        For iNode = 1 To igNodeCount + igInformationalNodes
            ' The box edges are inclusive, and only node centres are tested. Every node outside
            ' the box is deselected.
            If igNodeX(iNode) >= x1 AndAlso igNodeX(iNode) <= x2 AndAlso igNodeY(iNode) >= y1 AndAlso igNodeY(iNode) <= y2 Then
                bNodeSelected(iNode) = True
            Else
                bNodeSelected(iNode) = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Unlike UnselectAllNodes followed by a single assignment, this does both steps in one call.
    ''' </summary>
    Private Sub SelectNode(ByVal iNode As Integer)
        'makes one node the only one which is selected
        For i As Integer = 1 To igNodeCount + igInformationalNodes
            bgNodeSelected(i) = False
        Next
        bgNodeSelected(iNode) = True
    End Sub


    ''' <summary>
    ''' Handles choice in menu to draw arrows as lines or arrow-heads.
    ''' The rest is automatic
    ''' </summary>
    Private Sub mnuDrawArrowsOnLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDrawArrowsOnLines.Click
        mnuDrawArrowsOnLines.Checked = Not mnuDrawArrowsOnLines.Checked
        Me.Invalidate()
    End Sub

    Private Sub mnuHideTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHideTab.Click
        ' Toggles the check mark and sets the tab control's visibility to the opposite state.
        If mnuHideTab.Checked = True Then
            mnuHideTab.Checked = False
            tctlTabs.Visible = True
        Else
            mnuHideTab.Checked = True
            tctlTabs.Visible = False
        End If
        Me.Invalidate()
    End Sub

    Private Sub mnuLoadSmallNetwork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoadSmallNetwork.Click
        LoadSmallNetwork()
        Me.Invalidate()
    End Sub

    Private Sub mnuChangeColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeColour.Click
        Dim iNode As Integer
        cdgColor.AnyColor = False
        ' Only selected nodes are recoloured, including selected informational nodes; cancelling
        ' the dialog changes nothing.
        If cdgColor.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            For iNode = 1 To igNodeCount + igInformationalNodes
                If bgNodeSelected(iNode) Then cgNodeFill(iNode) = cdgColor.Color
            Next
            Me.Invalidate()
        End If
    End Sub

    Private Sub mnuDrawNodeNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDrawNodeNames.Click
        mnuDrawNodeNames.Checked = Not (mnuDrawNodeNames.Checked)
        Me.Invalidate()
    End Sub


    Private Sub mnuChangeNodeFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeNodeFont.Click
        Dim iNode As Integer
        If fdgFont.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            For iNode = 1 To igNodeCount + igInformationalNodes
                ' Each selected node gets the chosen font, which DrawNodes then prefers over the
                ' default.
                If bgNodeSelected(iNode) Then fngNodeFont(iNode) = fdgFont.Font
            Next
            Me.Invalidate()
        End If
    End Sub

    Private Sub mnuChangeDefaultFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeDefaultFont.Click
        If fdgFont.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            fntgDefaultFont = fdgFont.Font
        End If

        ' Repaints even when the dialog was cancelled.
        Me.Invalidate()
    End Sub


    Private Sub mnuLoadRandomGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoadRandomGraph.Click
        ' Val turns empty or non-numeric input into 0, and only the upper limit is checked here.
        Dim iNodeCount As Integer = CInt(Val(InputBox("how many nodes?", "Make Random Graph", "50")))
        If iNodeCount > MAX_NODES Then
            MsgBox("Sorry, the maximum number of nodes is:" & Str(MAX_NODES))
            Exit Sub
        End If

        Dim iArrowCount As Integer = CInt(Val(InputBox("how many arrows?", "Make Random Graph", "50")))
        If iArrowCount > MAX_ARROWS Then
            MsgBox("Sorry, the maximum number of arrows is:" & Str(MAX_ARROWS))
            Exit Sub
        End If

        ' Clearing the informational nodes and the title means the random graph is drawn with no
        ' key or title.
        igInformationalNodes = 0

        bgUseTitle = False

        LoadRandomGraph(iNodeCount, iArrowCount)
        Me.Invalidate()

    End Sub

    Private Sub mnuUseWhiteTextBackround_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUseWhiteTextBackround.Click
        ' Toggles the white text background used behind node text in DrawNodes.
        If mnuUseWhiteTextBackround.Checked = True Then
            mnuUseWhiteTextBackround.Checked = False
        Else : mnuUseWhiteTextBackround.Checked = True
        End If
        Me.Invalidate()
    End Sub

    Private Sub mnuLoadPajekOrWebNetwork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoadPajekOrWebNetwork.Click
        ofdOpen.Title = "Select Pajek graph or Web network to load"
        If ofdOpen.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The dialog's Title is set before showing it, so the prompt names both accepted
            ' formats.
            LoadPajekOrWebNetworkFromFile(ofdOpen.FileName)
        End If
    End Sub

End Class
