Option Strict On
Imports System.IO

Partial Public Class Network
    Inherits System.Windows.Forms.Form

    ' ''' array holding fonts for nodes



    '''' save the network to disk as a Pajek file
    ''' <param name="sFileName">name of the file to save the Pajek file to (pass by ref)</param>
    ''' <param name="sNodeName">array holding names (labels) of nodes (pass by ref)</param> 
    ''' <param name="iNodeX">array holding x-coordinates of nodes (pass by ref)</param>
    ''' <param name="iNodeY">array holding y-coordinates of nodes (pass by ref)</param>
    ''' <param name="fNodeSize">array holding sizes of nodes (pass by ref)</param> 
    ''' <param name="cNodeFill">array holding color of fill for each node (pass by ref)</param>
    ''' <param name="cNodeBoundary">array holding color of boundary line for each node (pass by ref)</param> 
    ''' <param name="sNodeShape">array holding shapes of nodes (pass by ref)</param> 
    ''' <param name="iNodeCount">number of nodes in the graph</param> 
    ''' <param name="iArrowSource">array holding source of arrows/edges (pass by ref)</param>
    ''' <param name="iArrowTarget">array holding target of arrows/edges (pass by ref)</param> 
    ''' <param name="fArrowWidth">arrow width (pass by ref)</param>
    ''' <param name="iArrowCount">number of arrows/edges in the graph</param>
    ''' <param name="bArrows">if false, don't write directional arcs</param> 
    ''' <param name="bSaveAsWebNetwork">if true, also write information including URLs</param>
    ''' <param name="bSaveKey">if true, also save additional nodes as the key</param>
    ''' <history>
    ''' 09/06/2004 Added title
    ''' </history>
    Public Sub SaveMatrixAsPajekFileF(ByRef sFileName As String,
      ByRef sNodeName() As String,
      ByRef iNodeX() As Integer,
      ByRef iNodeY() As Integer,
      ByRef fNodeSize() As Single,
      ByRef cNodeFill() As Color,
      ByRef cNodeBoundary() As Color,
      ByRef sNodeShape() As String,
      ByRef iNodeCount As Integer,
      ByRef iArrowSource() As Integer,
      ByRef iArrowTarget() As Integer,
      ByRef fArrowWidth() As Single,
      ByRef iArrowCount As Integer, ByVal bArrows As Boolean,
      Optional ByVal bSaveAsWebNetwork As Boolean = False,
      Optional ByVal bSaveKey As Boolean = False)

        Dim iMinScreenX, iMaxScreenX, iMinScreenY, iMaxScreenY As Integer
        ' This screen extent is the frame for the 0 to 1 positions written below.
        Call Me.GetScreenDimensions(iMinScreenX, iMinScreenY, iMaxScreenX, iMaxScreenY, False)
        Dim iScreenWidth As Integer = iMaxScreenX - iMinScreenX
        Dim iScreenHeight As Integer = iMaxScreenY - iMinScreenY

        '''' number of items in the key - and hence informational nodes
        Dim iKeyInformationalNodes As Integer

        ' Without bSaveKey no key or title nodes are written, so the vertex count and loop cover
        ' only the ordinary nodes.
        If bSaveKey = True Then
            iKeyInformationalNodes = igInformationalNodes
        End If
        '''' temporary variable
        Dim I As Integer

        '''' creates a new text file, whether the file path exists or not:
        Dim swPajekFile As New StreamWriter(sFileName, False)


        '''''''''''''''''''''''''''''''''''''''''''''''''''
        ' sort out nodes
        '''''''''''''''''''''''''''''''''''''''''''''''''''
        '''' Vertices section - includes node details
        swPajekFile.WriteLine("*Vertices" & Str(iNodeCount + iKeyInformationalNodes))

        Dim sNodeText, sNodeShapeText As String

        '
        ' format for nodes is:
        '      d_nodeid "d_nodelabel" ellipse [or box] bc Color_Name x_fact d.dddd y_fact d.dddd x d.dddd y d.dddd
        '
        ' For the moment, I'll ignore things like the border.
        '
        For I = 1 To iNodeCount + iKeyInformationalNodes

            '''' shape of the node (circle/ellipse or square/box)
            If sNodeShape(I) = "Square" Then
                ' The leading quote closes the label opened on the write line. ic introduces the
                ' fill colour and bc the boundary colour.
                sNodeShapeText = """ box ic "
            Else
                sNodeShapeText = """ ellipse ic "
            End If

            '''' text of the node
            If bSaveAsWebNetwork Then
                '''' save node as Web-readable (maybe printer-readable?) - include all info
                sNodeText = sNodeName(I)
            Else
                '''' if label contains a tab character, only save the part after the tab (so the name part of the label)
                If sNodeName(I).IndexOf(vbTab) >= 0 Then
                    ' A label stored as URL, tab, name keeps only the name here. A web network
                    ' keeps the whole label, tab included.
                    sNodeText = sNodeName(I).Substring(sNodeName(I).IndexOf(vbTab) + 1)
                Else
                    sNodeText = sNodeName(I)
                End If
            End If

            ' Key and title nodes sit after the ordinary nodes. The first of them becomes the
            ' title only when bgUseTitle is set, and the rest are tagged as key entries.
            If I > iNodeCount Then
                If I = iNodeCount + 1 AndAlso bgUseTitle Then
                    '''' this is the title node
                    sNodeText = "[TITLE]" & sNodeText
                Else
                    sNodeText = "[KEY]" & sNodeText
                End If
            End If

            ' Each line reads like 3 "label" ellipse ic Red bc Black x_fact 1.5000 and so on. x
            ' and y are the node's share of the screen extent, so with a screen from 100 to 900 a
            ' node at x 500 is written as 0.5000. The screen width and height must be non-zero for
            ' the ratio to be finite.
            swPajekFile.WriteLine(Str(I) & " """ & sNodeText & sNodeShapeText _
                & cNodeFill(I).Name & " bc " & cNodeBoundary(I).Name _
                & " x_fact " & s_ConvertNumberToString(fNodeSize(I), 4) _
                & " y_fact " & s_ConvertNumberToString(fNodeSize(I), 4) _
                & " x " & s_ConvertNumberToString(CSng((iNodeX(I) - iMinScreenX) / iScreenWidth), 4) _
                & " y " & s_ConvertNumberToString(CSng((iNodeY(I) - iMinScreenY) / iScreenHeight), 4) _
                )

        Next

        ' *Arcs marks directed links and *Edges undirected ones. The link lines below are the same
        ' either way.
        If bArrows = True Then
            swPajekFile.WriteLine("*Arcs")
        Else
            swPajekFile.WriteLine("*Edges")
        End If

        For I = 1 To iArrowCount
            ' Str puts a leading space before a non-negative number, so this yields " 3 7" with
            ' the two node numbers already apart. Arrow ends must be node positions as numbered in
            ' the vertices section above.
            swPajekFile.WriteLine(Str(iArrowSource(I)) & Str(iArrowTarget(I)) _
              & " " & s_ConvertNumberToString(fArrowWidth(I), 2) & " c black")
        Next I

        swPajekFile.Close()

    End Sub

    Public Shared Function s_ConvertNumberToString(ByVal fNumber As Single, ByVal iDP As Integer) As String
        '==============================================================
        '''' Given a single variable and number of dp, avoid writing exponential version of number.
        ' outputs as a string
        '==============================================================
        Dim lNumWith0dp As Integer
        Dim sNumWith0dp As String

        ' Int rounds down after adding 0.5, so halves round upwards: 0.5 at 4 dp becomes 5000, and
        ' -2.5 at 0 dp becomes -2. A scaled value outside the Integer range, above about
        ' 214748.3647 at 4 dp, makes CInt throw OverflowException.
        lNumWith0dp = CInt(Int(fNumber * 10 ^ iDP + 0.5))
        sNumWith0dp = lNumWith0dp.ToString
        ' With iDP 0 the result is the rounded whole number with no decimal point.
        If iDP < 1 Then
            '' no extra dp, so just save as string
            Return sNumWith0dp
        Else
            '''' remove minus sign, if any
            If sNumWith0dp.Substring(0, 1) = "-" Then
                sNumWith0dp = sNumWith0dp.Substring(1)

                ' Padding to iDP + 1 digits guarantees at least one digit before the point.
                Do While sNumWith0dp.Length < iDP + 1
                    '''' if too short, prepend with 0s
                    sNumWith0dp = "0" & sNumWith0dp
                Loop

                sNumWith0dp = "-" & sNumWith0dp
            Else
                Do While sNumWith0dp.Length < iDP + 1
                    '''' if too short, prepend with 0s
                    sNumWith0dp = "0" & sNumWith0dp
                Loop
            End If

            ' Worked example: 0.5 at 4 dp gives "5000", padded to "05000", split to "0.5000".
            ' -0.03 at 2 dp gives "-3", then "003", then "-0.03". A value that rounds to zero from
            ' below loses its sign: -0.004 at 2 dp gives "0.00".
            Return sNumWith0dp.Substring(0, sNumWith0dp.Length - iDP) & "." & sNumWith0dp.Substring(sNumWith0dp.Length - iDP)
        End If
    End Function


    '''' when user selects "Pin Node", pin all non-pinned selected nodes 
    Private Sub mnuPinNode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPinNode.Click
        Dim I As Integer
        For I = 1 To igNodeCount
            If bgNodeSelected(I) Then
                If bgPinNode(I) = False Then
                    ' Nodes already pinned are skipped, so lblLastAction names the last node newly
                    ' pinned. If none are pinned, it keeps its old text.
                    bgPinNode(I) = True
                    lblLastAction.Text = "Node pinned: " & sgNodeName(I)
                End If
            End If
        Next
    End Sub


    Private Sub mnuRemoveLinesNarrowerThanNumber_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRemoveLinesNarrowerThanNumber.Click

        ' Val returns 0 for Cancel or for text with no leading number, so nothing is removed
        ' unless some width is negative. Val reads "." as the decimal point whatever the culture.
        Call Me.RemoveLinesNarrowerThanNumber(Val(InputBox("Enter the minimum width of the arrows to draw", , "1")))
        ShowGraphInfo()
        Me.Invalidate()
    End Sub

    Private Sub RemoveLinesNarrowerThanNumber(ByVal fMinArcWidth As Double)
        '==============================================================
        '''' delete lines narrower than fMinArcWidth
        '==============================================================
        Dim I As Integer
        ' Sized 0 to igArrowCount so the 1-based arrow index fits.
        Dim bDelArcs(igArrowCount) As Boolean
        Dim iNumberOfArcsToDeleteTotal As Integer

        '''' flag to delete low-width arcs and count number of arcs to delete
        For I = 1 To igArrowCount
            ' The comparison is strict, so an arrow exactly at the minimum width stays.
            If fgArrowWidth(I) < fMinArcWidth Then
                bDelArcs(I) = True
                iNumberOfArcsToDeleteTotal = iNumberOfArcsToDeleteTotal + 1
            End If
        Next

        ' Only Yes goes on; No and Cancel both leave the arrows as they were. The count is shown
        ' even when it is zero.
        If MsgBox("Are you sure you want to delete these " & iNumberOfArcsToDeleteTotal.ToString & " out of " & igArrowCount.ToString & " arrows?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        '''' delete selected arcs
        Call RemoveSelectedArrows(bDelArcs)

    End Sub

    Private Sub SortArrowsBySourceNodeIfNecessary()
        '==============================================================
        '''' if arrow sources are not sorted in ascending order, sort them
        '==============================================================
        ' requires Sort.vb
        '==============================================================

        If Sort.b_ListIsSortedAscending(igArrowSource, 1, igArrowCount) = False Then
            ' Only the source order is tested before sorting. The target array and each arrow's old
            ' position are sorted with it, and the widths and colours are then taken from the old
            ' positions.
            Dim iOldPosition(igArrowCount) As Integer
            Dim fWidth() As Single = CType(fgArrowWidth.Clone(), Single())
            Dim cColor() As Color = CType(cgArrowColor.Clone(), Color())
            Dim I As Integer
            For I = 1 To igArrowCount
                iOldPosition(I) = I
            Next I
            Call Sort.QuickSortNumbersWith2NumbersAscending(igArrowSource, igArrowTarget, iOldPosition, 1, igArrowCount)
            For I = 1 To igArrowCount
                fgArrowWidth(I) = fWidth(iOldPosition(I))
                cgArrowColor(I) = cColor(iOldPosition(I))
            Next I
        End If

    End Sub

    Private Sub RemoveSelectedArrows(ByRef bDelArrow() As Boolean)
        '==============================================================
        '''' for any arcs where bDelArrow is true, delete from graph.
        '==============================================================
        Dim I As Integer, iNumberOfArcsToDelete As Integer, J As Integer

        J = 0
        ' Kept arrows are compacted to the front in their original order. J never exceeds I, so
        ' each slot is read before it can be overwritten. With flags F,T,F,T, arrows 1 and 3 end
        ' up in slots 1 and 2 and the count becomes 2. bDelArrow needs an entry for every index up
        ' to igArrowCount.
        For I = 1 To igArrowCount
            If bDelArrow(I) = False Then
                J = J + 1
                igArrowSource(J) = igArrowSource(I)
                igArrowTarget(J) = igArrowTarget(I)
                fgArrowWidth(J) = fgArrowWidth(I)
                cgArrowColor(J) = cgArrowColor(I)
            Else
                iNumberOfArcsToDelete = iNumberOfArcsToDelete + 1
            End If
        Next I

        ' Slots beyond the new count keep old values and are ignored from here on.
        igArrowCount = igArrowCount - iNumberOfArcsToDelete

        Call ShowGraphInfo()
    End Sub


    Private Sub RemoveSelectedNodesAndArrows()
        '==============================================================
        '''' remove all selected nodes and arrows (and arrows pointing) to or from those nodes
        '==============================================================
        Dim iNumberOfNodesToDelete As Integer
        Dim bDelArcs(igArrowCount) As Boolean
        Dim I As Integer

        '''' get number of selected nodes 

        For I = 1 To igNodeCount
            If bgNodeSelected(I) Then
                ' Deleted nodes are unpinned first. lblLastAction ends up naming only the last
                ' one.
                If bgPinNode(I) Then
                    bgPinNode(I) = False
                    lblLastAction.Text = "Node unpinned: " & sgNodeName(I)
                End If
                iNumberOfNodesToDelete = iNumberOfNodesToDelete + 1
            End If
        Next I

        ' With nothing selected the graph is left untouched.
        If iNumberOfNodesToDelete = 0 Then Exit Sub

        ' Arrows to or from a selected node must be flagged and removed before the nodes are
        ' compacted. RemoveSelectedOrphanNodes renumbers arrow ends but never removes arrows.
        For I = 1 To igArrowCount
            If (bgNodeSelected(igArrowSource(I)) = True OrElse bgNodeSelected(igArrowTarget(I)) = True) Then
                'Deletes any arrows that point TO or FROM a soon-to-be-deleted node.
                bDelArcs(I) = True
            End If
        Next I

        '''' delete selected arcs
        Call RemoveSelectedArrows(bDelArcs)


        '''' now deal with nodes
        Call RemoveSelectedOrphanNodes()

    End Sub


    ''' <summary>
    ''' merge all selected nodes and arrows (and arrows pointing) to or from those nodes
    ''' </summary>
    ''' <param name="bDeleteNodesAfterMerging">if true, delete the non-primary nodes after combining arrows to/from selected nodes to point to primary node</param>
    Private Sub MergeSelectedNodesAndArrows(Optional ByVal bDeleteNodesAfterMerging As Boolean = True)
        Dim bDelArcs(igArrowCount) As Boolean
        Dim iSelectedNodeCount As Integer

        Dim I As Integer
        Dim iFirstSelectedNodeIndex As Integer

        For I = 1 To igNodeCount
            If bgNodeSelected(I) = True Then
                If bgPinNode(I) Then
                    bgPinNode(I) = False
                    lblLastAction.Text = "Node unpinned: " & sgNodeName(I)
                End If

                iSelectedNodeCount = iSelectedNodeCount + 1
                If iSelectedNodeCount = 1 Then
                    ' The lowest-indexed selected node survives the merge, and its size becomes
                    ' the total of all selected sizes: sizes 2, 3 and 5 give 10.
                    iFirstSelectedNodeIndex = I
                Else
                    fgNodeSize(iFirstSelectedNodeIndex) = fgNodeSize(iFirstSelectedNodeIndex) + fgNodeSize(I)
                End If
            End If
        Next I

        '''' If only 1 (or no) node selected, ignore
        If iSelectedNodeCount < 2 Then Exit Sub

        '''' Unmark the first selected node so that the merge sub doesn't consider IT for merging.
        bgNodeSelected(iFirstSelectedNodeIndex) = False
        '' Now, re-link all arrows that lead to or from any selected node.
        '' Make them instead use the surviving node.

        For I = 1 To igArrowCount
            ' Arrows between two selected nodes become self-links on the survivor here, and
            ' duplicates of existing arrows are combined below. The survivor was deselected above
            ' so that RemoveSelectedOrphanNodes keeps it. Without deletion, the other selected
            ' nodes stay selected but no longer have arrows.
            If bgNodeSelected(igArrowSource(I)) = True Then igArrowSource(I) = iFirstSelectedNodeIndex
            If bgNodeSelected(igArrowTarget(I)) = True Then igArrowTarget(I) = iFirstSelectedNodeIndex
        Next I

        '''' delete other selected nodes
        If bDeleteNodesAfterMerging Then RemoveSelectedOrphanNodes()

        '''' merge any arrows that now repeat
        Call MergeIdenticalArrows(bAddArrowWeights:=True)

        '''' remove any arrows that have same node at each end, 
        '''' and hence are not needed
        Call RemoveArrowSelfLinks()

    End Sub


    Private Sub MergeIdenticalArrows(ByVal bAddArrowWeights As Boolean)
        '==============================================================
        '''' Go through graph and merge similar arcs.
        '' Useful for (a) arcs that repeat in same direction and (b) arcs that repeat and change direction twice 
        ' (eg X points to Y, Y points to X, X points to Y - can just convert to X points to Y).
        ' 2007-1-11 moved to Network.vb from FileFilter.frm, named MergeArcs to
        ' MergeArcs_RemoveDuplicateArcs and exists in FileFilter as well
        '==============================================================
        '''' bDelArcs stores whether the arc repeats (true) or not (false)
        Dim bDelArcs(igArrowCount) As Boolean
        '''' variables to store positions in iArrowSource and iArrowTarget for easy 
        ''''   comparison, and dimensioned to allow loop to go 1 too far
        Dim I As Integer
        ' The sorted order lives only in this index array. The arrow arrays keep their order until
        ' RemoveSelectedArrows compacts them.
        Dim iArrowSortedIndex(igArrowCount + 1) As Integer
        For I = 1 To igArrowCount
            iArrowSortedIndex(I) = I
        Next I
        '' sort by stuff, so when go through, the copies are always together
        Call Sort.QuickSort2NumbersViaIndex(igArrowSource, igArrowTarget, iArrowSortedIndex, 1, igArrowCount)

        '''' get rid of self-links to start with
        If igArrowSource(iArrowSortedIndex(1)) = igArrowTarget(iArrowSortedIndex(1)) Then
            ' With no arrows this reads element 0 of each array. Any flag set there is ignored
            ' because RemoveSelectedArrows starts at 1.
            bDelArcs(iArrowSortedIndex(1)) = True
        End If
        ' Only arrows with the same source and the same target are combined, so X to Y and Y to X
        ' stay separate. Each duplicate adds the width of the one before and flags that one, so
        ' the last copy carries the total: three 2-to-5 arrows of widths 1, 2 and 3 leave one of
        ' width 6.
        For I = 2 To igArrowCount
            If igArrowSource(iArrowSortedIndex(I)) = igArrowTarget(iArrowSortedIndex(I)) Then
                bDelArcs(iArrowSortedIndex(I)) = True
            Else
                '' check if copy - must use 2 * indexed values (so more accurately - iArrowSortedIndex of igArrowSource, iArrowSortedIndex of igArrowTarget
                If igArrowSource(iArrowSortedIndex(I)) = igArrowSource(iArrowSortedIndex(I - 1)) AndAlso _
                  igArrowTarget(iArrowSortedIndex(I)) = igArrowTarget(iArrowSortedIndex(I - 1)) Then
                    fgArrowWidth(iArrowSortedIndex(I)) = fgArrowWidth(iArrowSortedIndex(I)) + fgArrowWidth(iArrowSortedIndex(I - 1))
                    bDelArcs(iArrowSortedIndex(I - 1)) = True
                End If
            End If
        Next I
        '''' delete all selected arrows (including ones deleted by other commands)
        Call RemoveSelectedArrows(bDelArcs)

    End Sub

    Private Sub RemoveArrowSelfLinks()
        '==============================================================
        '''' remove self-linked (self-loop) arrows
        '==============================================================
        Dim I As Integer, bDelArcs(igArrowCount + 1) As Boolean

        '''' get rid of self-links
        For I = 1 To igArrowCount
            If igArrowSource(I) = igArrowTarget(I) Then bDelArcs(I) = True
        Next I

        '''' delete all selected arrows (including ones deleted by other commands)
        Call RemoveSelectedArrows(bDelArcs)

    End Sub


    Private Sub RemoveSelectedOrphanNodes()
        '==============================================================
        '''' delete selected nodes. Does not check if there are any arrows 
        '''' attached to these nodes, so will leave orphan arrows. 
        '''' (So only call after calling RemoveSelectedArrows)
        ' This works by copying the node in position i to the last non-selected
        ' position, so the selected nodes always end up at higher indexes than
        ' the ones that aren't selected.
        '==============================================================
        '''' j is index pointer to arcs
        '''' iLastSavedNodePosition is last saveable point in arrays (ie non-deleted items)
        Dim iLastSavedNodePosition As Integer, I As Integer
        '''' iTotalNumberOfNodesToDelete counts total number of nodes to delete
        Dim iTotalNumberOfNodesToDelete As Integer, J As Integer

        '''' get and delete any orphan nodes
        '' first, shift all non-selected nodes to the beginning of the node arrays
        For I = 1 To igNodeCount + igInformationalNodes
            ' The loop also covers key and title nodes after igNodeCount, so they shift down with
            ' the rest and stay directly after the ordinary nodes.
            If bgNodeSelected(I) = False Then
                iLastSavedNodePosition = iLastSavedNodePosition + 1
                ' Nodes already in place are not copied. Slots past the new count keep stale
                ' copies that later code must not read.
                If iLastSavedNodePosition <> I Then
                    igNodeX(iLastSavedNodePosition) = igNodeX(I)
                    igNodeY(iLastSavedNodePosition) = igNodeY(I)
                    fgNodeSize(iLastSavedNodePosition) = fgNodeSize(I)
                    cgNodeFill(iLastSavedNodePosition) = cgNodeFill(I)
                    cgNodeBoundary(iLastSavedNodePosition) = cgNodeBoundary(I)
                    sgNodeName(iLastSavedNodePosition) = sgNodeName(I)
                    bgPinNode(iLastSavedNodePosition) = bgPinNode(I)
                    sgNodeShape(iLastSavedNodePosition) = sgNodeShape(I)
                    fngNodeFont(iLastSavedNodePosition) = fngNodeFont(I)
                    igNodeBorderWidth(iLastSavedNodePosition) = igNodeBorderWidth(I)
                    bgNodeSelected(iLastSavedNodePosition) = bgNodeSelected(I)
                    sgNodeInfo(iLastSavedNodePosition) = sgNodeInfo(I)

                    For J = 1 To igArrowCount
                        If igArrowSource(J) = I Then igArrowSource(J) = iLastSavedNodePosition
                        If igArrowTarget(J) = I Then igArrowTarget(J) = iLastSavedNodePosition
                    Next
                End If
            Else
                iTotalNumberOfNodesToDelete = iTotalNumberOfNodesToDelete + 1
            End If
        Next

        ' no need to recalculate the number of arcs - this is 
        ' done by the RemoveSelectedArrows sub.

        igNodeCount = igNodeCount - iTotalNumberOfNodesToDelete
        Call ShowGraphInfo()
    End Sub

    Private Sub hsbKModifier_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles hsbKModifier.Scroll
        ' The bar value is scaled down by 10000, so 2500 shows as 0.25, written with the current
        ' culture's decimal separator.
        Me.txtFRvalue.Text = CStr(Me.hsbKModifier.Value / 10000)
    End Sub

    Private Sub mnuSetPrintingOffsets_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSetPrintingOffsets.Click
        ' Val gives 0 for Cancel, so cancelling resets the offset to 0. CInt rounds halves to
        ' even, so 12.5 becomes 12.
        igPrinterOffsetX = CInt(Val(InputBox("Enter a printing offset for X-coordinates - distance from left printing margin. Can be negative.", , igPrinterOffsetX.ToString)))
        igPrinterOffsetY = CInt(Val(InputBox("Enter a printing offset for Y-coordinates - distance from top printing margin. Can be negative.", , igPrinterOffsetY.ToString)))
    End Sub


    ' move nodes right
    Private Sub cmdRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRight.Click
        If Me.optMoveNodes.Checked = True Then
            ' Move mode shifts by whole pixels, while stretch mode passes the typed amount as a
            ' Double. Val gives 0 for text with no leading number, so an empty box moves nothing.
            MoveAllNodes(CInt(Val(Me.txtPixelsToMove.Text)), 0)
        Else
            Me.StretchAllNodes(Val(Me.txtPixelsToMove.Text), 0)
        End If
        Me.Invalidate()
    End Sub

    ' move nodes left
    Private Sub cmdLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLeft.Click
        If Me.optMoveNodes.Checked = True Then
            MoveAllNodes(CInt(-Val(Me.txtPixelsToMove.Text)), 0)
        Else
            Me.StretchAllNodes(-Val(Me.txtPixelsToMove.Text), 0)
        End If
        Me.Invalidate()
    End Sub

    ' move nodes up
    Private Sub cmdUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUp.Click
        If Me.optMoveNodes.Checked = True Then
            ' Screen y grows downward, so up is a negative amount.
            MoveAllNodes(0, CInt(-Val(Me.txtPixelsToMove.Text)))
        Else
            Me.StretchAllNodes(0, -Val(Me.txtPixelsToMove.Text))
        End If
        Me.Invalidate()
    End Sub

    Private Sub cmdDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDown.Click
        If Me.optMoveNodes.Checked = True Then
            MoveAllNodes(0, CInt(Val(Me.txtPixelsToMove.Text)))
        Else
            Me.StretchAllNodes(0, Val(Me.txtPixelsToMove.Text))

        End If
        Me.Invalidate()
    End Sub


    Private Sub MoveAllNodes(ByVal iAmountX As Integer, ByVal iAmountY As Integer)
        Dim I As Integer
        ' Only the ordinary nodes move. Key and title nodes past igNodeCount keep their positions.
        For I = 1 To igNodeCount
            igNodeX(I) = igNodeX(I) + iAmountX
            igNodeY(I) = igNodeY(I) + iAmountY
        Next I
    End Sub

    Private Sub MoveSelectedNodes(ByVal iAmountX As Integer, ByVal iAmountY As Integer, ByVal bInvalidate As Boolean)
        '==============================================================
        '''' move all selected nodes iAmountX right and iAmountY down. -ve numbers reduce the position.
        '==============================================================
        Dim I As Integer
        For I = 1 To igNodeCount
            If bgNodeSelected(I) = True Then
                igNodeX(I) = igNodeX(I) + iAmountX
                igNodeY(I) = igNodeY(I) + iAmountY
            End If
        Next I
        If bInvalidate Then Me.Invalidate()

    End Sub

    Private Sub StretchAllNodes(ByVal fAmountX As Double, ByVal fAmountY As Double)
        '==============================================================
        '''' stretch all nodes fAmountX wider and fAmountY higher
        '''' retain relative shape
        '==============================================================
        Dim iMinRelativeX, iMinRelativeY, iMaxRelativeX, iMaxRelativeY, iScreenWidth, iScreenHeight, I As Integer

        Call Me.GetScreenDimensions(iMinRelativeX, iMinRelativeY, iMaxRelativeX, iMaxRelativeY, True)
        iScreenWidth = iMaxRelativeX - iMinRelativeX
        iScreenHeight = iMaxRelativeY - iMinRelativeY

        For I = 1 To igNodeCount
            ' Growth is proportional to the distance from the left or top edge: a node on that
            ' edge stays put and the far edge moves by the full amount. With a left edge of 100,
            ' width 400 and amount 40, a node at 300 moves to 320. The width and height must be
            ' non-zero.
            igNodeX(I) = CInt(igNodeX(I) + fAmountX / iScreenWidth * (igNodeX(I) - iMinRelativeX))
            igNodeY(I) = CInt(igNodeY(I) + fAmountY / iScreenHeight * (igNodeY(I) - iMinRelativeY))
        Next I
    End Sub

    Private Sub StretchAllNodesAbsolute(ByVal fAmountX As Double, ByVal fAmountY As Double)

        '==============================================================
        '''' stretch all nodes by the factors fAmountX and fAmountY
        '''' retain relative shape
        '==============================================================
        Dim iMinRelativeX, iMinRelativeY, iMaxRelativeX, iMaxRelativeY, I As Integer
        Call Me.GetScreenDimensions(iMinRelativeX, iMinRelativeY, iMaxRelativeX, iMaxRelativeY, True)
        For I = 1 To igNodeCount
            ' Positions are rescaled about the left and top edge, which ends up at 0. With factor
            ' 2 and a left edge of 100, x 300 becomes 400.
            igNodeX(I) = CInt(fAmountX * (igNodeX(I) - iMinRelativeX))
            igNodeY(I) = CInt(fAmountY * (igNodeY(I) - iMinRelativeY))
        Next I
    End Sub

    '''' given upper-left and bottom-right corners in terms of the screen, what are the limits of the actual drawn canvas?
    ''' <param name="iMinRelativeX">minimum x coordinate, relative to screen topleft (pass by ref), excludes text</param>
    ''' <param name="iMinRelativeY">minimum y coordinate, relative to screen topleft (pass by ref), excludes text</param>
    ''' <param name="iMaxRelativeX">maximum x coordinate, relative to screen topleft (pass by ref), excludes text</param>
    ''' <param name="iMaxRelativeY">maximum y coordinate, relative to screen topleft (pass by ref), excludes text</param>
    ''' <param name="iTextOffset">length of longest text, relative x coordinate (pass by ref)</param>
    ''' <history>
    ''' 2007-03-15 generalised to include other errors - changed name from CalculateMinMaxXY to GetNetworkDimensionsRelativeToScreen
    ''' 2008-01-13 incorrect errors displayed (x y reversed)
    ''' </history>
    Private Sub GetNetworkDimensionsRelativeToScreen(ByRef iMinRelativeX As Integer, ByRef iMinRelativeY As Integer, ByRef iMaxRelativeX As Integer, ByRef iMaxRelativeY As Integer, ByRef iTextOffset As Integer)
        Call Me.NetworkDimensions(False, iMinRelativeX, iMinRelativeY, iMaxRelativeX, iMaxRelativeY, iTextOffset)
    End Sub


    Private Sub NetworkDimensions(Optional ByVal bShowMessage As Boolean = True, Optional ByRef iMinX As Integer = 0, Optional ByRef iMinY As Integer = 0, Optional ByRef iMaxX As Integer = 0, Optional ByRef iMaxY As Integer = 0, Optional ByRef iTextOffset As Integer = 0)
        '==============================================================
        '''' given upper-left and bottom-right corners in terms of the screen, what are the limits of the actual drawn canvas?
        ''' <param name="bShowMessage">if True, display a message box showing errors</param>
        ''' <param name="iMinX">minimum x coordinate, relative to screen topleft (pass by ref), excludes text</param>
        ''' <param name="iMinY">minimum y coordinate, relative to screen topleft (pass by ref), excludes text</param>
        ''' <param name="iMaxX">maximum x coordinate, relative to screen topleft (pass by ref), excludes text</param>
        ''' <param name="iMaxY">maximum y coordinate, relative to screen topleft (pass by ref), excludes text</param>
        ''' <param name="iTextOffset">length of longest text, relative x coordinate (pass by ref)</param>
        '==============================================================
        Dim G As Graphics
        Dim siName As SizeF
        Dim I, iNodeRadius, iSpaceFromCentreNode, iRelativeX, iScreenX, iScreenY, iScreenXmax, iScreenYmax, iLineHeight As Integer
        Call Me.GetScreenDimensions(iScreenX, iScreenY, iScreenXmax, iScreenYmax, False)

        G = Me.CreateGraphics()
        ' At least one node must exist: the first label sets the line height, and the first node
        ' seeds the bounds below.
        siName = G.MeasureString(sgNodeName(1), Me.fntgDefaultFont)
        iLineHeight = CInt(siName.Height * 1.25)  '' extra udner line

        iMinX = igNodeX(1)
        iMaxX = igNodeX(1)
        iMinY = igNodeY(1)
        iMaxY = igNodeY(1)
        For I = 1 To igNodeCount
            'Calculate the radius of the node, and (if drawing names), allow room
            ' between the node's centre and the text. This way, the internodal whitespace is constant
            ' with the node radius parameter of Pajek.
            iNodeRadius = CInt(f_NodeRadiusDrawn(I))
            ' With a 20-pixel line, a node of radius 20 gets 40 pixels of room and one of radius
            ' 10 gets 30.
            iSpaceFromCentreNode = (10 + iLineHeight)
            If iSpaceFromCentreNode < (2 * iNodeRadius) Then iSpaceFromCentreNode = 2 * iNodeRadius

            If igNodeX(I) - iNodeRadius < iMinX Then iMinX = igNodeX(I) - iNodeRadius
            If igNodeY(I) - iNodeRadius < iMinY Then iMinY = igNodeY(I) - iNodeRadius
            If igNodeX(I) + iSpaceFromCentreNode > iMaxX Then iMaxX = igNodeX(I) + iSpaceFromCentreNode
            If igNodeX(I) + iSpaceFromCentreNode > iScreenXmax Then iScreenXmax = igNodeX(I) + iSpaceFromCentreNode
            If igNodeY(I) + iSpaceFromCentreNode > iMaxY Then iMaxY = igNodeY(I) + iSpaceFromCentreNode
            If mnuDrawNodeNames.Checked Then
                '''' doesn't deal with multi-line text yet - uses first line name
                siName = G.MeasureString(s_NodeNameOnly(I), Me.fntgDefaultFont)
                ' Label width is counted from half the radius right of the centre, plus a quarter
                ' extra. A 100-pixel label on a node at x 200 with radius 20 reaches 335.
                iRelativeX = CInt(igNodeX(I) + iNodeRadius / 2 + siName.Width * 1.25)
                If iRelativeX > iMaxX Then iMaxX = iRelativeX
            End If
            If mnuDrawNodeURLs.Checked Then
                siName = G.MeasureString(s_NodeURLOnly(I), Me.fntgDefaultFont)
                iRelativeX = CInt(igNodeX(I) + iNodeRadius / 2 + siName.Width * 1.25)
                If iRelativeX > iMaxX Then iMaxX = iRelativeX
            End If
        Next I

        ' Only the X bounds are shifted by the screen origin. The Y bounds keep drawn coordinates.
        iMinX = iMinX - iScreenX
        iMaxX = iMaxX - iScreenX

        If bShowMessage Then
            MsgBox("Dots per inch horizontal (X) " & G.DpiX & vbCrLf & _
                    "Form Width (dots) " & Me.Width & ", Form Width (inches) = " & CStr(Me.Width / (G.DpiX)) & vbCrLf & _
                    "Dots per inch vertical (y) " & G.DpiY & vbCrLf & _
                    "Form Height (dots) " & Me.Height & ", Form Height (inches) = " & CStr(Me.Height / (G.DpiX)) & vbCrLf & _
                    vbCrLf & _
                    "Min x (dots) " & iMinX & ", Min x (inches) = " & CStr(iMinX / (G.DpiX)) & vbCrLf & _
                    "Max x (dots) " & iMaxX & ", Max x (inches) = " & CStr(iMaxX / (G.DpiX)) & vbCrLf & _
                    "Min y (dots) " & iMinY & ", Min y (inches) = " & CStr(iMinY / (G.DpiX)) & vbCrLf & _
                    "Max y (dots) " & iMaxY & ", Max y (inches) = " & CStr(iMaxY / (G.DpiX)) & vbCrLf & _
                    vbCrLf & _
                    "Actual min and max drawn on screen:" & vbCrLf & _
                    "x: " & igMinDrawnX.ToString & "-" & igMaxDrawnX.ToString & " pix (" & (igMaxDrawnX - igMinDrawnX).ToString & ")" & vbCrLf & _
                    "y: " & igMinDrawnY.ToString & "-" & igMaxDrawnY.ToString & " pix (" & (igMaxDrawnY - igMinDrawnY).ToString & ")" & vbCrLf & _
                    "x: " & (igMinDrawnX / G.DpiX).ToString & "-" & (igMaxDrawnX / G.DpiX).ToString & " in (" & ((igMaxDrawnX - igMinDrawnX) / G.DpiX).ToString & " wide)" & vbCrLf & _
                    "y: " & (igMinDrawnY / G.DpiX).ToString & "-" & (igMaxDrawnY / G.DpiX).ToString & " in (" & ((igMaxDrawnY - igMinDrawnY) / G.DpiX).ToString & " high)")
        End If


        ' G is released only after the message, which reads its DPI.
        G.Dispose()
        '''' this is the extra width to allow for text when printing as images onto a page
        iTextOffset = iMaxX - iScreenXmax

    End Sub

    Private Function s_NodeNameOnly(ByVal iNodeID As Integer) As String
        '==============================================================
        '''' find the name part (label) of a node
        '==============================================================
        Dim sNodeParts() As String
        '''' check that the node is defined
        If sgNodeName(iNodeID) = "" Then Return ""
        ' Labels hold the URL and the name separated by a tab, and text after a second tab is
        ' dropped. An empty or Nothing label already returned "" above, since VB compares Nothing
        ' as equal to "". With no tab there is no name part.
        If sgNodeName(iNodeID).IndexOf(vbTab) >= 0 Then
            sNodeParts = sgNodeName(iNodeID).Split(ChrW(9))
            Return sNodeParts(1)
        Else
            Return ""
        End If

    End Function

    Private Function s_NodeURLOnly(ByVal iNodeID As Integer) As String

        '==============================================================
        '''' find the URL part of a node
        '==============================================================
        Dim sNodeParts() As String
        '''' check that the node is defined
        If sgNodeName(iNodeID) = "" Then Return ""
        ' With no tab the whole label counts as the URL.
        If sgNodeName(iNodeID).IndexOf(vbTab) >= 0 Then
            sNodeParts = sgNodeName(iNodeID).Split(ChrW(9))
            Return sNodeParts(0)
        Else
            Return sgNodeName(iNodeID)
        End If

    End Function


    Private Sub mnuPixelsPerInch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPixelsPerInch.Click

        Call Me.NetworkDimensions()
    End Sub


    Private Sub mnuMoveNetworkToTopLeftCorner_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMoveNetworkToTopLeftCorner.Click

        ' This moves the leftmost and topmost drawn pixel to 1, using the extremes recorded at the
        ' last paint. A minimum x of 37 shifts every node 36 left.
        MoveAllNodes(1 - igMinDrawnX, 1 - igMinDrawnY)
        Me.Invalidate()

    End Sub

    Private Sub mnuStretchNetworkToFillScreen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStretchNetworkToFillScreen.Click

        Call StretchNetworkToFillScreen(0, 0)

    End Sub


End Class
