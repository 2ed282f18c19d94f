' Handles the node and arrow menus of the network drawing form. Most handlers ask for a value
' through InputBox, MsgBox or the colour dialog, change the shared node and arrow arrays (names,
' positions, colours, sizes, selection flags), and then call Invalidate so the form repaints.
' Nodes 1 to igNodeCount form the network, and informational nodes are stored after them up to
' igNodeCount + igInformationalNodes. Selection and colour searches cover only the network nodes,
' while style and position changes also reach selected informational nodes. Web handlers build a
' full URL with zPARSEURL and fetch it through WebDownload, then either add the page's links as
' new nodes and arrows, level by level, or use its title as the node's label. Other handlers apply
' a partition file as colours or shapes, and write tables of arrow counts and densities between
' node colours.
#Region "Imports"

Imports System.Text
Imports System.IO

#End Region ' Imports

Partial Public Class Network
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "Local Variables - Data ACCESSED Globally"

    ' node arrow starts from
    ' node arrow travels to

#End Region ' Local Variables - Data ACCESSED Globally

#Region "Local methods"

    Private Function s_NodeShortURL(ByVal iNode As Integer) As String
        Dim iPoint As Integer
        Dim sURL As String
        If sgNodeName(iNode) = "" Then
            s_NodeShortURL = ""
            Exit Function
        Else
            If sgNodeName(iNode).IndexOf(vbTab) >= 0 Then
                ' cut off any terminal TAB AND Comment
                sURL = sgNodeName(iNode).Substring(0, sgNodeName(iNode).IndexOf(vbTab))
            Else
                sURL = sgNodeName(iNode)
            End If
            ' cut off www. and everything before it, or all before http://
            iPoint = sURL.IndexOf("http://www.")
            If (iPoint >= 0) Then
                s_NodeShortURL = sURL.Substring(iPoint + 10)
                Exit Function
            End If
            iPoint = sURL.IndexOf("http://")
            If (iPoint >= 0) Then
                s_NodeShortURL = sURL.Substring(iPoint + 7)
                Exit Function
            End If
            If sURL.IndexOf(".") >= 0 AndAlso sURL.IndexOf(". ") < 0 Then
                ' This test looks at the whole stored name, which starts the same way as sURL.
                ' Substring(3) drops "www" but keeps the dot after it.
                If sgNodeName(iNode).IndexOf("www.") = 0 Then
                    s_NodeShortURL = sURL.Substring(3)
                Else
                    s_NodeShortURL = sURL
                End If
            Else
                s_NodeShortURL = ""
            End If
        End If
    End Function

    Private Sub mnuDownloadSelectedNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDownloadSelectedNode.Click
        ' Depth 1 fetches only the selected nodes' own pages, and the two empty filters let every
        ' link through.
        DownloadSelectedNodes(1, "", "")
        ShowGraphInfo()
    End Sub

    Private Sub mnuDownloadSelectedNodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDownloadSelectedNodes.Click
        ' Val gives 0 for Cancel or text, and a depth below 1 downloads nothing.
        Dim iDepth As Integer = CInt(Val(InputBox("How many levels of links to crawl from the selected node(s)?", , "2")))
        If iDepth < 1 Then Exit Sub
        ' With the default 2, the pages of nodes added at level 1 are fetched too, and links found
        ' on them become nodes without being fetched.
        DownloadSelectedNodes(iDepth, "", "")
        ShowGraphInfo()
    End Sub

    Private Sub mnuVisitWebPageOfOneSelectedNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVisitWebPageOfOneSelectedNode.Click
        ' i_NodesSelected counts the selected nodes, so both no selection and several selected
        ' nodes are refused.
        If i_NodesSelected() <> 1 Then
            MsgBox("Sorry, exactly 1 node must be selected for this to work.")
            Exit Sub
        End If
        ' The full URL is wrapped in quotes so that one with spaces reaches explorer as a single
        ' argument.
        Shell("explorer " & """" & zPARSEURL.s_GetFullURL(s_NodeURLOnly(i_SelectedNode())) & """", AppWinStyle.NormalFocus)
    End Sub

    Private Sub mnuAddNewNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddNewNode.Click
        Dim iMinX, iMinY, iMaxX, iMaxY As Integer
        ' Cancel returns "", so no node is added.
        Dim sName As String = InputBox("Enter the URL or name of the new node")
        If sName = "" Then Exit Sub
        ' The new node is centred in the area returned here: with iMinX 0 and iMaxX 800 it gets x
        ' = 400, and y is worked out the same way.
        GetScreenDimensions(iMinX, iMinY, iMaxX, iMaxY)
        ' InsertNode puts a node after the network nodes among the informational ones, so the
        ' counts are moved to make it a network node. It starts in the middle of the drawing area.
        InsertNode(igNodeCount + 1, sName, 10, CInt((iMinX + iMaxX) / 2), CInt((iMinY + iMaxY) / 2), Color.Red, 1, Color.Black)
        igInformationalNodes -= 1
        igNodeCount += 1
        ShowGraphInfo()
        Me.Invalidate()
    End Sub

    Private Sub mnuAddNewArrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddNewArrow.Click
        Dim iSource, iTarget As Integer
        ' Node numbers are shown on the Info tab for the last clicked node. The first selected node
        ' is offered as the source.
        iSource = CInt(Val(InputBox("Enter source node number of the new arrow", , CStr(i_SelectedNode()))))
        ' Val turns Cancel or non-numeric text into 0, which fails this range check, so no arrow
        ' is made. Only network nodes 1 to igNodeCount may be arrow ends.
        If iSource < 1 Or iSource > igNodeCount Then Exit Sub
        iTarget = CInt(Val(InputBox("Enter target node number of the new arrow")))
        If iTarget < 1 Or iTarget > igNodeCount Then Exit Sub
        ' The arrow takes the next free slot with width 1 and the current default arrow colour,
        ' the same defaults DownloadSelectedNodes gives.
        igArrowCount += 1
        igArrowSource(igArrowCount) = iSource
        igArrowTarget(igArrowCount) = iTarget
        fgArrowWidth(igArrowCount) = 1
        cgArrowColor(igArrowCount) = cgDefaultArrowColour
        ' Like the arrow removal and DownloadSelectedNodes, this clears bgArrowTwinsCalculated
        ' after the arrow list changes.
        bgArrowTwinsCalculated = False
        ShowGraphInfo()
        Me.Invalidate()
    End Sub

    Private Sub mnuRemoveArrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveArrow.Click
        ' The last clicked arrow is removed (clicks find arrows under Show Info On Clicked Arrows).
        If igSelectedArrow < 1 OrElse igSelectedArrow > igArrowCount Then Exit Sub
        ' RemoveSelectedArrows takes one flag per arrow. This array has indices 0 to igArrowCount,
        ' and only the chosen arrow is flagged.
        Dim bDelArrow(igArrowCount) As Boolean
        bDelArrow(igSelectedArrow) = True
        RemoveSelectedArrows(bDelArrow)
        ' Resetting igSelectedArrow to 0 makes a repeat of this menu do nothing until another
        ' arrow is clicked.
        igSelectedArrow = 0
        bgArrowTwinsCalculated = False
        Me.Invalidate()
    End Sub

    Private Sub mnuRenameNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRenameNode.Click
        If i_NodesSelected() <> 1 Then
            MsgBox("Sorry, exactly 1 node must be selected for this to work.")
            Exit Sub
        End If
        Dim iNode As Integer = i_SelectedNode()
        ' The prompt shows the URL and offers the current label as the default, so pressing OK
        ' without editing keeps the same label.
        Dim sName As String = InputBox("Enter new name for " & s_NodeURLOnly(iNode), , s_NodeNameOnly(iNode))
        ' Cancel gives "", which keeps the old name.
        If sName = "" Then Exit Sub
        ' The node number, URL and new name go into the Info tab fields. UpdateNodeNameAndURL
        ' takes no arguments and is also called from those fields by the Enter key and
        ' cmdChangeNodeProperties.
        lblNodeID.Text = CStr(iNode)
        txtNodeURL.Text = s_NodeURLOnly(iNode)
        txtNodeName.Text = sName
        UpdateNodeNameAndURL()
    End Sub

    Private Sub mnuSelectAllNodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAllNodes.Click
        ' Only network nodes are selected, and informational nodes after igNodeCount keep their
        ' flags.
        For iNode = 1 To igNodeCount
            bgNodeSelected(iNode) = True
        Next iNode
        Me.Invalidate()
    End Sub

    Private Sub mnuSelectNodesMatchingText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectNodesMatchingText.Click
        ' Every network node's flag is rewritten, so the previous selection is replaced. Cancel
        ' gives "", which leaves no node selected.
        SelectNodesMatchingText(InputBox("Enter text to find in node descriptions (e.g. a web site domain name)"))
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Selects just the nodes whose name (URL and label) contains sText, case sensitive as in
    ''' SelectNodesMatchingLinesInFile. Empty text selects none.
    ''' </summary>
    Private Sub SelectNodesMatchingText(ByVal sText As String)
        For iNode = 1 To igNodeCount
            bgNodeSelected(iNode) = sText <> "" AndAlso InStr(sgNodeName(iNode), sText) > 0
        Next iNode
    End Sub

    ''' <summary>
    ''' Selects the nodes matching the text that the user gives, makes the change to the selected
    ''' nodes when there are any, then leaves no node selected.
    ''' </summary>
    Private Sub ChangeNodesMatchingText(ByVal ehChangeSelectedNodes As EventHandler)
        SelectNodesMatchingText(InputBox("Enter text to find in node descriptions (e.g. a web site domain name)"))
        ' The handler is called as if its menu item were clicked, with no sender, and works on the
        ' nodes just selected. When nothing matches it is not called, so its dialog never appears.
        If i_NodesSelected() > 0 Then ehChangeSelectedNodes(Nothing, EventArgs.Empty)
        ' Clearing the selection afterwards means the user's earlier selection is lost rather than
        ' restored.
        UnselectAllNodes()
        Me.Invalidate()
    End Sub

    Private Sub mnuColourAllNodesMatchingText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColourAllNodesMatchingText.Click
        ' The fill colour change is passed as an EventHandler, so it runs on exactly the nodes
        ' matching the text.
        ChangeNodesMatchingText(AddressOf mnuChangeColour_Click)
    End Sub

    Private Sub mnuColourBordersOfAllNodesMatchingText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColourBordersOfAllNodesMatchingText.Click
        ChangeNodesMatchingText(AddressOf mnuChangeBorderColours_Click)
    End Sub

    Private Sub mnuResizeBorderOfAllNodesMatchingText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResizeBorderOfAllNodesMatchingText.Click
        ChangeNodesMatchingText(AddressOf mnuChangeBorderWidthOfSelectedNodes_Click)
    End Sub

    Private Sub mnuChangeBorderColours_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeBorderColours.Click
        ' With AnyColor False the dialog offers only its basic colour set.
        cdgColor.AnyColor = False
        If cdgColor.ShowDialog = DialogResult.OK Then
            ' The loop runs to igNodeCount + igInformationalNodes, so selected informational nodes
            ' change as well.
            For iNode = 1 To igNodeCount + igInformationalNodes
                If bgNodeSelected(iNode) Then cgNodeBoundary(iNode) = cdgColor.Color
            Next iNode
            Me.Invalidate()
        End If
    End Sub

    Private Sub mnuChangeBorderWidthOfSelectedNodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeBorderWidthOfSelectedNodes.Click
        Dim sWidth As String = InputBox("Enter new border width (pixels) for the selected nodes", , "2")
        ' Cancel gives "", which changes nothing.
        If sWidth = "" Then Exit Sub
        For iNode = 1 To igNodeCount + igInformationalNodes
            ' Val reads the leading number, so "3px" gives 3 and text with no number gives 0. All
            ' selected nodes get the same width.
            If bgNodeSelected(iNode) Then igNodeBorderWidth(iNode) = CInt(Val(sWidth))
        Next iNode
        Me.Invalidate()
    End Sub

    Private Sub mnuChangeSizesOfSelectedNodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeSizesOfSelectedNodes.Click
        ' The size is stored in fgNodeSize as a Single, so "12.5" keeps its fraction.
        Dim sSize As String = InputBox("Enter new size for the selected nodes (drawn when nodes can have different sizes)", , "10")
        ' Cancel returns "", which leaves the sizes unchanged.
        If sSize = "" Then Exit Sub
        For iNode = 1 To igNodeCount + igInformationalNodes
            If bgNodeSelected(iNode) Then fgNodeSize(iNode) = CSng(Val(sSize))
        Next iNode
        Me.Invalidate()
    End Sub

    Private Sub mnuChangeNodeShape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeNodeShape.Click
        Dim sShape As String
        ' Nodes are drawn as squares or circles.
        Select Case MsgBox("Make the selected nodes squares? (No makes them circles)", MsgBoxStyle.YesNoCancel)
            Case MsgBoxResult.Yes
                sShape = "Square"
            Case MsgBoxResult.No
                sShape = "Circle"
            ' Cancel, or closing the box, leaves every shape as it was.
            Case Else
                Exit Sub
        End Select
        For iNode = 1 To igNodeCount + igInformationalNodes
            If bgNodeSelected(iNode) Then sgNodeShape(iNode) = sShape
        Next iNode
        Me.Invalidate()
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        ' ProductName and ProductVersion are read from the assembly's attributes.
        MsgBox("Network drawing and analysis" & vbCrLf & Application.ProductName & " version " & Application.ProductVersion & vbCrLf & vbCrLf & _
               "Draws Pajek (.net) and web network (.web) files, lays them out, colours communities and calculates centralities.")
    End Sub

    Private Sub mnuHelpQuick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpQuick.Click
        MsgBox("Quick help" & vbCrLf & vbCrLf & _
               "File: load a Pajek (.net) or web network (.web) file, or drop a .net file on the window; save, export and print." & vbCrLf & _
               "Click a node to select it and see it on the Info tab; drag a box to select several nodes." & vbCrLf & _
               "Press on a node and release the mouse elsewhere to move it; the arrow keys move and Delete deletes the selected nodes." & vbCrLf & _
               "Right click for changes to the selected nodes, and to download their web pages." & vbCrLf & _
               "Layout arranges the network (see the F-R tab), Partition colours nodes by group and Info gives statistics.")
    End Sub

    ''' <summary>
    ''' Downloads the page of each selected node and adds each link on it as a node (a node with
    ''' the same URL is reused, a new one is placed beside the page's node) and an arrow from the
    ''' page's node. The nodes added are downloaded in turn, down to iDepth levels. Links are
    ''' added only if they contain sURLMustContain and not sURLMustNotContain, when these are given.
    ''' </summary>
    Private Sub DownloadSelectedNodes(ByVal iDepth As Integer, ByVal sURLMustContain As String, ByVal sURLMustNotContain As String)
        ' bDownload marks the nodes whose page is still to be fetched. It starts as a copy of the
        ' selection of network nodes, and it has a slot for every node number up to MAX_NODES.
        Dim bDownload(MAX_NODES) As Boolean
        Dim iLevel, iNode, iLastNode, iLink, iTarget As Integer
        Dim sFullURL, sLinkURL As String

        For iNode = 1 To igNodeCount
            bDownload(iNode) = bgNodeSelected(iNode)
        Next iNode
        ' Each pass of iLevel is one level of the crawl. Example: at depth 2, one selected page
        ' linking to 3 new pages means 1 fetch at level 1 and those 3 at level 2, and links found
        ' at level 2 become nodes without being fetched.
        For iLevel = 1 To iDepth
            ' iLastNode is fixed at the start of the level. Nodes added during the level have
            ' numbers above it, so they are fetched only in the next level.
            iLastNode = igNodeCount
            For iNode = 1 To iLastNode
                ' Nodes with no URL are passed over. A node's flag is cleared before its download,
                ' so no page is fetched twice.
                If bDownload(iNode) AndAlso s_NodeURLOnly(iNode) <> "" Then
                    bDownload(iNode) = False
                    sFullURL = zPARSEURL.s_GetFullURL(s_NodeURLOnly(iNode))
                    WebDownload.Download(sFullURL)
                    ' ListLinks takes the HTML in httpClass.sgHTML together with the page's URL
                    ' and fills WebDownload.sgLink from 1 to LinkCount, so Download has to run
                    ' first.
                    WebDownload.ListLinks(httpClass.sgHTML, sFullURL)
                    For iLink = 1 To WebDownload.LinkCount
                        sLinkURL = WebDownload.sgLink(iLink)
                        ' Both filters compare with CompareMethod.Text, so case is ignored, and an
                        ' empty filter lets every link through.
                        If (sURLMustContain = "" OrElse InStr(sLinkURL, sURLMustContain, CompareMethod.Text) > 0) AndAlso _
                           (sURLMustNotContain = "" OrElse InStr(sLinkURL, sURLMustNotContain, CompareMethod.Text) = 0) Then
                            ' Existing nodes are matched on the full URL in lower case. When none
                            ' matches, the loop ends with iTarget = igNodeCount + 1, which is the
                            ' number the new node is inserted at.
                            For iTarget = 1 To igNodeCount
                                If LCase(zPARSEURL.s_GetFullURL(s_NodeURLOnly(iTarget))) = LCase(sLinkURL) Then Exit For
                            Next iTarget
                            If iTarget > igNodeCount Then
                                ' When the node arrays are full, Exit For leaves the link loop,
                                ' and the rest of this page's links are dropped.
                                If igNodeCount + igInformationalNodes >= MAX_NODES Then Exit For
                                If Mid(sLinkURL, 1, 7) = "http://" Then sLinkURL = Mid(sLinkURL, 8)
                                ' InsertNode puts a node after the network nodes among the
                                ' informational ones, so the counts are moved to make it a network node.
                                InsertNode(iTarget, sLinkURL, 10, igNodeX(iNode) + CInt(Rnd() * 100) - 50, igNodeY(iNode) + CInt(Rnd() * 100) - 50, Color.Red, 1, Color.Black)
                                igInformationalNodes -= 1
                                igNodeCount += 1
                                ' Flagging the new node queues it for download in the next level.
                                bDownload(iTarget) = True
                            End If
                            ' An arrow from the page's node to the link's node is added only when
                            ' i_FindArrow gives 0 and there is room below MAX_ARROWS. So a link
                            ' that appears twice on a page still gives one arrow.
                            If i_FindArrow(iNode, iTarget) = 0 AndAlso igArrowCount < MAX_ARROWS Then
                                igArrowCount += 1
                                igArrowSource(igArrowCount) = iNode
                                igArrowTarget(igArrowCount) = iTarget
                                fgArrowWidth(igArrowCount) = 1
                                cgArrowColor(igArrowCount) = cgDefaultArrowColour
                            End If
                        End If
                    Next iLink
                End If
            Next iNode
        Next iLevel
        ' The arrow flag is cleared once, after all levels, rather than after each new arrow.
        bgArrowTwinsCalculated = False
        Me.Invalidate()
    End Sub

    Private Sub mnuSelectAllNodesOfAColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAllNodesOfAColour.Click
        ' Select all nodes of a particular colour
        cdgColor.AnyColor = False
        ' Each network node is selected exactly when its fill colour name equals the chosen
        ' colour's name. Because Color.Name is compared, a named colour such as Red and the same
        ' colour built from ARGB numbers have different names and do not match.
        If cdgColor.ShowDialog = DialogResult.OK Then
            For iNode = 1 To igNodeCount
                If cgNodeFill(iNode).Name = cdgColor.Color.Name Then
                    bgNodeSelected(iNode) = True
                Else
                    bgNodeSelected(iNode) = False
                End If
            Next iNode
            Me.Invalidate()
        End If
    End Sub

    Private Sub mnuSelectAllNodesWithSameColourAsSelectedNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAllNodesWithSameColourAsSelectedNode.Click
        ' Select all nodes of same colour as a selected node
        Dim sWantColour As String
        ' The lowest-numbered selected network node sets the colour to look for.
        For iNode = 1 To igNodeCount
            If bgNodeSelected(iNode) Then
                sWantColour = cgNodeFill(iNode).Name
                Exit For
            End If
        Next iNode
        ' With no node selected, sWantColour is still Nothing, which VB compares as equal to "",
        ' so nothing changes.
        If sWantColour <> "" Then
            For iNode = 1 To igNodeCount
                If cgNodeFill(iNode).Name = sWantColour Then
                    bgNodeSelected(iNode) = True
                Else
                    bgNodeSelected(iNode) = False
                End If
            Next iNode
            Me.Invalidate()
        End If
    End Sub

    Private Sub mnuArrowsHaveDifferentWidths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArrowsHaveDifferentWidths.Click
        ' Toggles the tick, and the repaint below redraws the network with the new setting.
        If mnuArrowsHaveDifferentWidths.Checked Then
            mnuArrowsHaveDifferentWidths.Checked = False
        Else
            mnuArrowsHaveDifferentWidths.Checked = True
        End If
        Me.Invalidate()
    End Sub

    Private Sub mnuChangeArrowColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeArrowColour.Click
        If cdgColor.ShowDialog() = DialogResult.OK Then
            ' Only the default changes here. Arrows made afterwards by the add-arrow menu and by
            ' DownloadSelectedNodes take this colour into cgArrowColor.
            cgDefaultArrowColour = cdgColor.Color
            Me.Invalidate()
        End If
    End Sub

    Private Sub mnuSetXCoord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetXCoord.Click
        Dim sXCoord As String
        Dim iXCoord As Integer
        Dim iNode, iNodeCountSelected, iNodeTotalSelectedX As Integer

        ' The sum and count of the selected nodes' x values give the average shown in the prompt.
        ' For x values 100 and 200 the prompt shows av. is 150.
        For iNode = 1 To igNodeCount + igInformationalNodes
            If bgNodeSelected(iNode) Then
                iNodeTotalSelectedX += igNodeX(iNode)
                iNodeCountSelected += 1
            End If
        Next
        If iNodeCountSelected > 0 Then
            sXCoord = InputBox("Enter new X coordinate for ALL selected nodes (av. is " & iNodeTotalSelectedX / iNodeCountSelected & "), or -1 to cancel", , "-1")
        Else
            sXCoord = InputBox("Enter new X coordinate for ALL selected nodes, or -1 to cancel", , "-1")
        End If
        ' The Double from Val is stored in an Integer. The default -1 leaves the nodes where they
        ' are, and any value of 0 or more moves every selected node to that x.
        iXCoord = Val(sXCoord)
        If iXCoord >= 0 Then
            For iNode = 1 To igNodeCount + igInformationalNodes
                If bgNodeSelected(iNode) Then
                    igNodeX(iNode) = iXCoord
                End If
            Next
            Me.Invalidate()
        End If
    End Sub

    Private Sub mnuDeleteWholeNetwork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteWholeNetwork.Click
        ' Only Yes deletes the network; No and Cancel do nothing.
        If MsgBox("Are you sure you want to delete the whole network?" & vbNewLine & vbNewLine & "This will remove all nodes and arrows/arcs between them and leave an empty network!", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
            ' Delete whole network
            For iNode = 1 To igNodeCount
                ' Every network node is selected, so RemoveSelectedNodesAndArrows takes all of
                ' them together with their arrows.
                bgNodeSelected(iNode) = True
            Next
            RemoveSelectedNodesAndArrows()
            ShowGraphInfo()
            Me.Invalidate()
        End If
    End Sub

    Private Sub mnuOnlineHelpManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOnlineHelpManual.Click
        ' Process.Start with a web address opens it in the default browser, and any failure only
        ' shows a message.
        Try
            System.Diagnostics.Process.Start("http://docs.example/networkhelp/")
        Catch mException As Exception
            MessageBox.Show("Unable to open help link http://docs.example/networkhelp/")
        End Try
    End Sub

    Private Sub mnuMoveAllSelectedNodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveAllSelectedNodes.Click
        Dim sMoveHorizontal, sMoveVertical As String
        Dim iNode, iMoveHorizontal, iMoveVertical As Integer
        ' 999 is both the default and the cancel value, so pressing OK in both boxes moves
        ' nothing.
        sMoveHorizontal = InputBox("Enter pixels to move in the x direction (+ve=right), 0 for no move, or 999 to cancel", , "999")
        sMoveVertical = InputBox("Enter pixels to move in the y direction (+ve=down), 0 for no move, or 999 to cancel", , "999")
        iMoveHorizontal = Val(sMoveHorizontal)
        iMoveVertical = Val(sMoveVertical)
        ' Either box left at 999 cancels both moves. Cancel returns "", which Val turns into 0,
        ' meaning no move in that direction. Example: 20 and -10 move each selected node 20 pixels
        ' right and 10 pixels up.
        If iMoveHorizontal <> 999 And iMoveVertical <> 999 Then
            For iNode = 1 To igNodeCount + igInformationalNodes
                If bgNodeSelected(iNode) Then
                    igNodeX(iNode) += iMoveHorizontal
                    igNodeY(iNode) += iMoveVertical
                End If
            Next
            Me.Invalidate()
        End If
    End Sub

    Private Sub mnuStretchSelectedNodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStretchSelectedNodes.Click
        Dim sStretchHorizontal, sStretchVertical As String
        Dim iNode, iXMin, iYMin, iXMax, iYMax As Integer
        Dim fStretchHorizontal, fStretchVertical As Double
        ' The default -1 cancels, because a horizontal factor must be above 0.
        sStretchHorizontal = InputBox("Enter factor to stretch in the x direction, 1 for no stretch, or -1 to cancel", , "-1")
        sStretchVertical = InputBox("Enter factor to stretch in the y direction, 1 for no stretch, or -1 to cancel", , "-1")
        fStretchHorizontal = Val(sStretchHorizontal)
        fStretchVertical = Val(sStretchVertical)
        ' iXMin and iYMin start at 1000 and the maxima at 0. If iXMin is still 1000 after the
        ' loop, that is taken to mean no node is selected.
        iXMin = 1000 : iYMin = 1000
        ' A vertical factor of 0 is accepted and puts all selected nodes on the line y = iYMin.
        ' The horizontal factor must be above 0.
        If fStretchHorizontal > 0 And fStretchVertical >= 0 Then
            For iNode = 1 To igNodeCount + igInformationalNodes
                If bgNodeSelected(iNode) Then
                    If iXMin > igNodeX(iNode) Then iXMin = igNodeX(iNode)
                    If iYMin > igNodeY(iNode) Then iYMin = igNodeY(iNode)
                    If iXMax < igNodeX(iNode) Then iXMax = igNodeX(iNode)
                    If iYMax < igNodeY(iNode) Then iYMax = igNodeY(iNode)
                End If
            Next
            If iXMin = 1000 Then
                ' no nodes selected!
                Exit Sub
            End If
            ' The far edge after stretching is iXMin + factor * width. With x from 100 to 300 and
            ' factor 2 it is 500, which is compared with the form width less 50.
            If iXMin + fStretchHorizontal * (iXMax - iXMin) > Me.Width - 50 Then
                If MsgBox("The x coordinate of at least one point will cause it to be stretched off the screen! Are you sure you want to continue?", MsgBoxStyle.YesNoCancel, (iXMin + fStretchHorizontal * (iXMax - iXMin)).ToString & "=new height: Screen height=" & (Me.Width - 50).ToString) <> MsgBoxResult.Yes Then
                    ' don't want to stretch!
                    Exit Sub
                End If
            End If
            If iYMin + fStretchVertical * (iYMax - iYMin) > Me.Height - 50 Then
                If MsgBox("The Y coordinate of at least one point will cause it to be stretched off the screen! Are you sure you want to continue?", MsgBoxStyle.YesNoCancel, (iYMin + fStretchVertical * (iYMax - iYMin)).ToString & "=new height: Screen height=" & (Me.Height - 50).ToString) <> MsgBoxResult.Yes Then
                    ' don't want to stretch!
                    Exit Sub
                End If
            End If
            For iNode = 1 To igNodeCount + igInformationalNodes
                If bgNodeSelected(iNode) Then
                    ' Each node's distance from the minimum is scaled, and the Double result is
                    ' rounded into the Integer arrays. With iXMin 100 and factor 2, a node at 300
                    ' moves to 500 and a node at 100 stays where it is.
                    igNodeX(iNode) = iXMin + fStretchHorizontal * (igNodeX(iNode) - iXMin)
                    igNodeY(iNode) = iYMin + fStretchVertical * (igNodeY(iNode) - iYMin)
                End If
            Next
            Me.Invalidate()
        End If
    End Sub

    Private Sub mnuSetNewYCoordSelectedNodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetNewYCoordSelectedNodes.Click
        Dim sYCoord As String
        Dim iYCoord As Integer
        Dim iNode, iNodeCountSelected, iNodeTotalSelectedY As Integer

        ' Works the same way as the X coordinate handler, but averages and sets igNodeY.
        For iNode = 1 To igNodeCount + igInformationalNodes
            If bgNodeSelected(iNode) Then
                iNodeTotalSelectedY += igNodeY(iNode)
                iNodeCountSelected += 1
            End If
        Next
        If iNodeCountSelected > 0 Then
            sYCoord = InputBox("Enter new Y coordinate for ALL selected nodes (av. is " & iNodeTotalSelectedY / iNodeCountSelected & "), or -1 to cancel", , "-1")
        Else
            sYCoord = InputBox("Enter new Y coordinate for ALL selected nodes, or -1 to cancel", , "-1")
        End If
        iYCoord = Val(sYCoord)
        ' As for x, -1 leaves the nodes where they are, and a value of 0 or more becomes every
        ' selected node's y.
        If iYCoord >= 0 Then
            For iNode = 1 To igNodeCount + igInformationalNodes
                If bgNodeSelected(iNode) Then
                    igNodeY(iNode) = iYCoord
                End If
            Next
            Me.Invalidate()
        End If
    End Sub

    Private Sub mnuShowScreenAndNetworkDimensions2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowScreenAndNetworkDimensions2.Click
        Dim iMinXOfNetwork, iMaxXOfNetwork, iMinCurrentX, iMaxCurrentX As Integer
        Dim iMinYOfNetwork, iMaxYOfNetwork, iMinCurrentY, iMaxCurrentY As Integer
        Dim iExtraWidthNeeded As Integer
        ' Both calls fill in the variables passed to them, and the message then shows all of them
        ' side by side.
        GetScreenDimensions(iMinCurrentX, iMinCurrentY, iMaxCurrentX, iMaxCurrentY, False)
        GetNetworkDimensionsRelativeToScreen(iMinXOfNetwork, iMinYOfNetwork, iMaxXOfNetwork, iMaxYOfNetwork, iExtraWidthNeeded)
        MsgBox("Form Width (dots) " & Me.Width & "Form Height (dots) " & Me.Height & vbNewLine & "SCREEN     Min x (dots) " & iMinCurrentX & " Max x (dots) " & iMaxCurrentX & " Min y (dots) " & iMinCurrentY & " Max y (dots) " & iMaxCurrentY & vbNewLine & "NETWORK  Min x (dots) " & iMinXOfNetwork & " Max x (dots) " & iMaxXOfNetwork & " Min y (dots) " & iMinYOfNetwork & " Max y (dots) " & iMaxYOfNetwork & vbNewLine & "WIDTH DUE TO TEXT  Extra x (dots) " & iExtraWidthNeeded)
    End Sub

    Private Sub mnuLoadPajekPartition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoadPajekPartition.Click
        ' Load Partition File
        Dim iPartnNodeLocations(), iNumLinesReadFromFile, iNumOfClusters, iPartitionNodeNumber As Integer
        Dim sPartitionNodeNumber, sOldFilterSetting As String
        Dim srReadFile As StreamReader
        Dim eException As Exception
        ' Partition lines are matched to node numbers 1 upward, so with no nodes loaded there is
        ' nothing to colour.
        If igNodeCount = 0 Then
            MsgBox("A network must be loaded before the cluster file!") : Exit Sub
        End If
        ' iPartnNodeLocations(k) will hold the group number read for node k, for k from 1 to
        ' igNodeCount.
        ReDim iPartnNodeLocations(igNodeCount)
        ofdOpen.Title = "Select Pajek partition to load (automatically coloured by partition)"
        ' The dialog's filter is saved here and put back at LoadClusterFileFinished.
        sOldFilterSetting = ofdOpen.Filter
        ofdOpen.Filter = "Pajek Partition (*.clu)|*.clu"
        If ofdOpen.ShowDialog <> DialogResult.OK OrElse ofdOpen.FileName = "" Then GoTo LoadClusterFileFinished
        Try
            srReadFile = New StreamReader(ofdOpen.FileName)
        Catch eException
            MsgBox("Can't read from file " & ofdOpen.FileName)
            Exit Sub
        End Try
        ' skip first line
        sPartitionNodeNumber = srReadFile.ReadLine
        ' For an empty file the first ReadLine gives Nothing, and the loop below is skipped.
        If Not (sPartitionNodeNumber Is Nothing) Then
            sPartitionNodeNumber = srReadFile.ReadLine
        End If
        ' Each non-empty line whose value is above 0 gives the group of the next node. Blank
        ' lines, 0 and text are passed over without using up a node number. Lines "1", "3", "2"
        ' give nodes 1 to 3 the groups 1, 3 and 2, and set iNumOfClusters to 3.
        While Not (sPartitionNodeNumber Is Nothing)
            If sPartitionNodeNumber <> "" Then
                iPartitionNodeNumber = Val(sPartitionNodeNumber)
                If iPartitionNodeNumber > 0 Then
                    iNumLinesReadFromFile += 1
                    ' A count above igNodeCount stops the load before a write past the end of the
                    ' array.
                    If iNumLinesReadFromFile > igNodeCount Then
                        MsgBox("More nodes in partition than in network! Giving up!") : Exit Sub
                    End If
                    iPartnNodeLocations(iNumLinesReadFromFile) = iPartitionNodeNumber
                    If iPartitionNodeNumber > iNumOfClusters Then iNumOfClusters = iPartitionNodeNumber
                End If
            End If
            sPartitionNodeNumber = srReadFile.ReadLine
        End While
        srReadFile.Close()
        ' The largest group number is taken as the number of groups. Exactly 2 groups can be drawn
        ' as shapes; otherwise colours go to either the fills or the borders.
        If iNumOfClusters <= 1 Then
            MsgBox("Less than 2 partitions, nothing to do!")
        ElseIf iNumOfClusters = 2 AndAlso MsgBox("There are 2 partitions - do you wish to use shapes instead of colours?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ShapeNodes(iPartnNodeLocations, iNumOfClusters)
        Else
            If MsgBox("Do you wish to colour the edges of the nodes instead of the centres?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ColourNodeBoundaries(iPartnNodeLocations, iNumOfClusters)
            Else
                ColourNodes(iPartnNodeLocations, iNumOfClusters)
            End If
        End If
        Me.Invalidate()
' This label is reached by GoTo when the dialog is cancelled and by normal flow, so the old filter
' is restored in both cases.
LoadClusterFileFinished:
        ofdOpen.Filter = sOldFilterSetting
    End Sub

    Private Sub mnuCountArrowsWithinAndBetweenGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCountArrowsWithinAndBetweenGroups.Click
        Dim sOldSetting As String
        sfdSave.Title = "Enter text file name for results"
        sOldSetting = sfdSave.Filter
        sfdSave.Filter = "Text file (*.txt)|*.txt"
        ' Cancel jumps to the label, so the old filter is still restored.
        If sfdSave.ShowDialog <> DialogResult.OK OrElse sfdSave.FileName = "" Then GoTo SaveNodeDegreeFinished
        ' The wait cursor covers the counting and the file write.
        Me.Cursor = Cursors.WaitCursor
        CountArrowsByNodeColour(sfdSave.FileName)
        Me.Cursor = Cursors.Default
SaveNodeDegreeFinished:
        sfdSave.Filter = sOldSetting
    End Sub

    ''' <summary>
    ''' Numbers each distinct fill colour by order of first appearance, then counts arrows for each
    ''' pair of source and target colours and nodes for each colour. It writes three tab-separated
    ''' tables: colours with node counts, raw arrow counts, and densities. Colour numbers start at
    ''' 1, and the arrays hold numbers up to 40.
    ''' </summary>
    Private Sub CountArrowsByNodeColour(ByVal sOutput As String)
        Dim iColour As Integer
        Dim sSourceColour, sTargetColour As String
        Dim iSourceColour, iTargetColour As Integer
        Dim bColourListed As Boolean
        Dim iDifColourNumbers As Integer
        Dim iNumOfNodesOfCol() As Integer
        Dim sDifColours(40) As String
        Dim iArrowTypeCount(,) As Integer
        Dim iCounter As Integer
        Dim srWriteStats As StreamWriter
        Dim eException As Exception
        ReDim iNumOfNodesOfCol(40)
        ReDim iArrowTypeCount(40, 40)
        ' Colours found on arrow ends are numbered first. Colours carried only by nodes with no
        ' arrows get the highest numbers.
        For iArrow = 1 To igArrowCount
            ' work out colour of source
            sSourceColour = cgNodeFill(igArrowSource(iArrow)).Name
            bColourListed = False
            ' Colour names are unique in sDifColours, so at most one entry matches.
            For iCounter = 1 To iDifColourNumbers
                ' When the colour is already listed, iSourceColour takes that colour's number.
                If (sSourceColour = sDifColours(iCounter)) Then
                    iSourceColour = iCounter
                    bColourListed = True
                End If
            Next
            If Not bColourListed Then
                ' add a new colour to count
                iDifColourNumbers += 1
                sDifColours(iDifColourNumbers) = sSourceColour
                iSourceColour = iDifColourNumbers
            End If
            sTargetColour = cgNodeFill(igArrowTarget(iArrow)).Name
            bColourListed = False
            For iCounter = 1 To iDifColourNumbers
                If (sTargetColour = sDifColours(iCounter)) Then
                    iTargetColour = iCounter
                    bColourListed = True
                End If
            Next
            If Not bColourListed Then
                ' add a new colour to count
                iDifColourNumbers += 1
                sDifColours(iDifColourNumbers) = sTargetColour
                iTargetColour = iDifColourNumbers
            End If
            iArrowTypeCount(iSourceColour, iTargetColour) += 1
        Next
        ' number of nodes of colour
        For iCounter = 1 To igNodeCount
            sTargetColour = cgNodeFill(iCounter).Name
            bColourListed = False
            For iColour = 1 To iDifColourNumbers
                If (sTargetColour = sDifColours(iColour)) Then
                    iNumOfNodesOfCol(iColour) += 1
                    bColourListed = True
                End If
            Next
            If Not bColourListed Then
                ' add a new colour to count
                iDifColourNumbers += 1
                sDifColours(iDifColourNumbers) = sTargetColour
                iNumOfNodesOfCol(iDifColourNumbers) += 1
            End If
        Next

        ' open file for writing
        Try
            ' A file that cannot be opened gets only a message, and nothing is written.
            srWriteStats = New StreamWriter(sOutput)
        Catch eException
            MsgBox("Can't write to file! " & sOutput) : Exit Sub
        End Try

        ' Legend is List of colours and number of nodes of each colour
        srWriteStats.WriteLine("Colour" & vbTab & "Nodes")

        ' Each line gives a colour name and its node count, in colour number order.
        For iCounter = 1 To iDifColourNumbers
            srWriteStats.WriteLine(sDifColours(iCounter) & vbTab & iNumOfNodesOfCol(iCounter))
        Next

        srWriteStats.WriteLine()

        ' write header
        srWriteStats.Write("From\To")
        For iColour = 1 To iDifColourNumbers
            srWriteStats.Write(vbTab & sDifColours(iColour))
        Next
        srWriteStats.WriteLine()

        ' outer loop
        For iSourceColour = 1 To iDifColourNumbers
            srWriteStats.Write(sDifColours(iSourceColour))
            For iTargetColour = 1 To iDifColourNumbers
                srWriteStats.Write(vbTab & iArrowTypeCount(iSourceColour, iTargetColour))
            Next
            srWriteStats.WriteLine()
        Next
        srWriteStats.WriteLine()

        ' write header
        srWriteStats.Write("From\To")
        For iColour = 1 To iDifColourNumbers
            srWriteStats.Write(vbTab & sDifColours(iColour))
        Next
        srWriteStats.WriteLine()

        ' outer loop
        For iSourceColour = 1 To iDifColourNumbers
            srWriteStats.Write(sDifColours(iSourceColour))
            For iTargetColour = 1 To iDifColourNumbers
                If iSourceColour <> iTargetColour Then
                    srWriteStats.Write(vbTab & Format(iArrowTypeCount(iSourceColour, iTargetColour) / iNumOfNodesOfCol(iSourceColour) / iNumOfNodesOfCol(iTargetColour), "0.0000"))
                Else
                    srWriteStats.Write(vbTab & Format(iArrowTypeCount(iTargetColour, iTargetColour) / ((iNumOfNodesOfCol(iTargetColour) ^ 2) - iNumOfNodesOfCol(iTargetColour)), "0.0000"))
                End If
            Next
            srWriteStats.WriteLine()
        Next
        srWriteStats.WriteLine()
        srWriteStats.Close()
    End Sub

    ''' <summary>
    ''' Only the tick changes here, with no repaint.
    ''' </summary>
    Private Sub mnuNodesCanHaveDifferentSizes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNodesCanHaveDifferentSizes.Click
        ' sets all nodes to same size depending on the menu item
        mnuNodesCanHaveDifferentSizes.Checked = Not mnuNodesCanHaveDifferentSizes.Checked
    End Sub

    Private Sub cmdChangeNodeProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdChangeNodeProperties.Click
        ' update fields but don't search through web
        UpdateNodeNameAndURL()
    End Sub

    ''' <summary>
    ''' Toggles the tick, then repaints so the drawing follows the new setting.
    ''' </summary>
    Private Sub mnuDrawNodeURLs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDrawNodeURLs.Click
        mnuDrawNodeURLs.Checked = Not mnuDrawNodeURLs.Checked
        Me.Invalidate()
    End Sub

    Private Sub mnuGetLabelsForNodesFromWebPageTitles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGetLabelsForNodesFromWebPageTitles.Click
        ' False, False keeps existing labels, and fetches titles even when some nodes already have
        ' labels.
        GetLabelsForNodesFromWebPageTitles(False, False)
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Fetches a page title as the label for each network node that has a name, showing progress on
    ''' prgProgress. bOverrideCurrentLabel lets titles replace existing labels.
    ''' bDontGetLabelsIfAnyLabelExists stops the whole run if any node already has a label.
    ''' </summary>
    Private Sub GetLabelsForNodesFromWebPageTitles(ByVal bOverrideCurrentLabel As Boolean, ByVal bDontGetLabelsIfAnyLabelExists As Boolean)
        Dim iNode As Integer
        Me.Cursor = Cursors.WaitCursor
        If bDontGetLabelsIfAnyLabelExists Then
            ' Don't do if any label exists
            For iNode = 1 To igNodeCount
                If s_NodeNameOnly(iNode) <> "" Then
                    Exit Sub
                End If
            Next
        End If
        ' The bar goes up by one for each network node, so it reaches Maximum when the loop ends.
        prgProgress.Maximum = igNodeCount
        prgProgress.Value = 0
        prgProgress.Visible = True
        For iNode = 1 To igNodeCount
            If sgNodeName(iNode) <> "" Then
                GetLabelFromNodeFromWebPage(iNode, bOverrideCurrentLabel)
            End If
            prgProgress.Value += 1
            ' DoEvents lets the form repaint and the progress bar move between downloads, which
            ' run on the form's own thread.
            Application.DoEvents()
        Next
        Me.Cursor = Cursors.Default
        prgProgress.Visible = False
    End Sub

    ''' <summary>
    ''' Also returns True for an empty network.
    ''' </summary>
    Private Function b_NoLabelsExist() As Boolean
        ' If all nodes have no labels then b_NoLabelsExist is true
        Dim iNode As Integer
        For iNode = 1 To igNodeCount
            If (s_NodeNameOnly(iNode) <> "") Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' An IndexOf below 1 means there is no dot or the dot comes first. So "host.org" passes, while
    ''' ".org" or a name with no dot makes the result False. An empty network gives True.
    ''' </summary>
    Private Function b_NodeNamesAreWebAddresses() As Boolean
        Dim iNode As Integer
        For iNode = 1 To igNodeCount
            If s_NodeURLOnly(iNode).IndexOf(".") < 1 Then Return False
        Next
        Return True
    End Function

    Private Sub GetLabelFromNodeFromWebPage(ByVal iNode As Integer, ByVal bOverrideCurrentLabel As Boolean)
        Dim sWebPageTitle, sNodeURL, sFullURL As String
        Dim eOldEncoding As System.Text.Encoding
        ' Unless told to override, a node that already has a label is left alone.
        If Not bOverrideCurrentLabel AndAlso s_NodeNameOnly(iNode) <> "" Then Exit Sub
        ' not got a name
        sNodeURL = s_NodeURLOnly(iNode)
        ' Without a URL can't get page title
        If sNodeURL = "" Then Exit Sub
        ' The download text encoding is switched to UTF8 for the title fetch, and the old encoding
        ' is put back on both ways out.
        eOldEncoding = httpClass.egDownloadTextEncoding
        httpClass.egDownloadTextEncoding = System.Text.Encoding.UTF8
        sFullURL = zPARSEURL.s_GetFullURL(sNodeURL)
        WebDownload.Download(sFullURL)
        ' s_PageTitle(50) takes the title of the page just downloaded, and the tidy calls and
        ' PrunePageTitle are applied to it before it is tested.
        sWebPageTitle = WebDownload.s_PageTitle(50)
        zPARSEURL.TidyCharactersInHTML(sWebPageTitle)
        zPARSEURL.TidySpacesInHTML(sWebPageTitle)
        PrunePageTitle(sWebPageTitle)
        If sWebPageTitle <> "" Then
            ' The name is stored as URL, TAB, label, which is the layout s_NodeShortURL cuts at
            ' the TAB. s_CleanTextFromNonASCII is applied to the title first.
            sgNodeName(iNode) = sNodeURL & vbTab & zPARSEURL.s_CleanTextFromNonASCII(sWebPageTitle)
            httpClass.egDownloadTextEncoding = eOldEncoding
            Exit Sub
        End If
        If (sNodeURL.IndexOf("/") < 0) AndAlso (sNodeURL.IndexOf("www.") < 0) Then
            sFullURL = zPARSEURL.s_GetFullURL("www." & sNodeURL)
            WebDownload.Download(sFullURL)
            sWebPageTitle = WebDownload.s_PageTitle(50)
            zPARSEURL.TidyCharactersInHTML(sWebPageTitle)
            zPARSEURL.TidySpacesInHTML(sWebPageTitle)
            PrunePageTitle(sWebPageTitle)
            ' On this second try an empty title leaves the name unchanged.
            If sWebPageTitle <> "" Then sgNodeName(iNode) = sNodeURL & vbTab & zPARSEURL.s_CleanTextFromNonASCII(sWebPageTitle)
        End If
        httpClass.egDownloadTextEncoding = eOldEncoding
    End Sub

    Private Sub mnuChangeNodeNameColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeNodeNameColour.Click
        If (cdgColor.ShowDialog() = DialogResult.OK) Then
            ' Only the default node name colour field is set before the repaint.
            cgDefaultNodeNameColour = cdgColor.Color
            Me.Invalidate()
        End If
    End Sub

    Private Sub mnuChangeURLColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeURLColour.Click
        If (cdgColor.ShowDialog() = DialogResult.OK) Then
            ' Only the default URL colour field is set before the repaint.
            cgDefaultNodeURLColour = cdgColor.Color
            Me.Invalidate()
        End If
    End Sub

    Private Sub mnuAutoGetNodeNames_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAutoGetNodeNames.Click
        ' Only the tick changes here, with no repaint.
        mnuAutoGetNodeNames.Checked = Not mnuAutoGetNodeNames.Checked
    End Sub

    Private Sub txtNodeURL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNodeURL.KeyPress
        ' Key code 13 is Enter, so pressing Enter in either text box applies the Info tab edits.
        If Asc(e.KeyChar) = 13 Then UpdateNodeNameAndURL()
    End Sub

    Private Sub txtNodeName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNodeName.KeyPress
        ' Same as the URL box: Enter applies the edits through UpdateNodeNameAndURL.
        If Asc(e.KeyChar) = 13 Then UpdateNodeNameAndURL()
    End Sub

#End Region

End Class
