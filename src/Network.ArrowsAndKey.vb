' Handles arrow annotations and the title-and-key area of the network form. LoadArrowInfo reads a
' tab-separated file and resolves node names through a trie built by LoadNodeNamesIntoTrie. It
' stores each line's text for the two-node listing and recolours arrows either directly from a
' colour or by the sign of summed numeric values. The title and key live in the same node arrays
' as the network, as informational nodes after the igNodeCount real nodes: the title, flagged by
' bgUseTitle, takes slot igNodeCount + 1, key entries follow it, and igInformationalNodes counts
' them all. InsertNode shifts these arrays to open a slot, AddKey fills the key from distinct node
' colourings, and the other key menus move, resize, rename or drop those slots, while a separate
' command computes centralities for a network file without touching the loaded one.
Imports System.Math
Imports System.Text
Imports System.IO
Imports System.Drawing.Drawing2D
Partial Public Class Network
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each useful line holds a source name, a target name, some text and an optional fourth field,
    ''' separated by tabs; a fourth field shorter than three characters is read as a number, a
    ''' longer one as a colour.
    ''' </summary>
    Private Sub LoadArrowInfo(ByRef sArrowInfoFile As String, Optional ByVal bSymmetricNetwork As Boolean = True)
        'load arrow info - usually pasted from an input text file from Pajek - and uage it to colour in red or blue, the arrows
        If Not File.Exists(sArrowInfoFile) Then Exit Sub
        ' The line count plus one is only an upper bound for sizing the info arrays; the count is
        ' reset to zero before real entries are stored.
        igArrowInfoCount = modFileOperations.i_CountLinesInFile(sArrowInfoFile) + 1
        Dim iArrowValue(igArrowCount + 1) As Integer 'number of arrow between two nodes, either positive (if you also need how many against)
        Dim iArrowValueNow As Integer 'value now for the arrow added at this timeline
        ' The info arrays are reallocated only when missing or too small; otherwise earlier
        ' contents are overwritten from index 1.
        If Not (Not (sgArrowInfo Is Nothing) AndAlso UBound(sgArrowInfo) >= igArrowInfoCount) Then
            ReDim sgArrowInfo(igArrowInfoCount)
            ReDim igArrowInfoSource(igArrowInfoCount)
            ReDim igArrowInfoTarget(igArrowInfoCount)
        End If

        Dim sName() As String
        Dim iNameLessPtr(), iNameMorePtr(), iNameTrieCount As Integer
        LoadNodeNamesIntoTrie(sName, iNameLessPtr, iNameMorePtr, iNameTrieCount)

        igArrowInfoCount = 0

        Dim s As String
        Dim sSplit() As String
        Dim iSource, iTarget As Integer

        Dim srInfo As New StreamReader(sArrowInfoFile)

        s = srInfo.ReadLine
        Do Until s Is Nothing
            If (s <> "") AndAlso (s.IndexOf(vbTab) >= 0) Then
                sSplit = s.Split(CChar(vbTab))
                If UBound(sSplit) >= 2 Then


                    iSource = i_GetTriePositionForString(sSplit(0), sName, iNameLessPtr, iNameMorePtr, iNameTrieCount, True) 'something screwey here - does not check if source and target are really in network
                    iTarget = i_GetTriePositionForString(sSplit(1), sName, iNameLessPtr, iNameMorePtr, iNameTrieCount, True) 'something screwey here - does not check if source and target are really in network
                    ' A line is kept when at least one name resolves to a positive position; a
                    ' name that does not resolve leaves 0 in its slot, and a stored target of 0
                    ' later matches either node when text is listed.
                    If ((iSource > 0) OrElse (iTarget > 0)) AndAlso (sSplit(2) <> "") Then

                        igArrowInfoCount = igArrowInfoCount + 1

                        igArrowInfoSource(igArrowInfoCount) = iSource
                        igArrowInfoTarget(igArrowInfoCount) = iTarget
                        sgArrowInfo(igArrowInfoCount) = sSplit(2)
                        If UBound(sSplit) >= 3 Then
                            If sSplit(3).Length < 3 Then
                                'try to convert passed value to integer, then adjust the value for any two arrows by that amount
                                Try
                                    iArrowValueNow = CInt(Val(sSplit(3)))
                                    ' i_FindArrow gives 0 when no arrow links the pair, so such
                                    ' values pile up in slot 0, which the final colouring loop
                                    ' skips; Val turns non-numeric text into 0.
                                    iArrowValue(i_FindArrow(iSource, iTarget)) += iArrowValueNow
                                    If bSymmetricNetwork Then
                                        'network is directed but assume all arrows are symmetrical
                                        iArrowValue(i_FindArrow(iTarget, iSource)) += iArrowValueNow
                                    End If
                                Catch ex As Exception

                                End Try
                            Else
                                'try to convert passed value into a color, then colour the network arrow directly 
                                Try
                                    ' Colours are applied at once, arrow by arrow, while numeric
                                    ' values are only summed here and applied after the whole file
                                    ' is read.
                                    ColorArrow(iSource, iTarget, c_GetColorFromNameOrHex(sSplit(3)))
                                    If bSymmetricNetwork Then
                                        'network is directed bu tassume all arrows are symmetrical
                                        ColorArrow(iTarget, iSource, c_GetColorFromNameOrHex(sSplit(3)))
                                    End If

                                Catch ex As Exception

                                End Try
                            End If
                        End If

                    End If
                End If
            End If
            s = srInfo.ReadLine
        Loop

        srInfo.Close()

        Dim i As Integer
        ' Because this runs after all lines, a non-zero total overrides any colour set directly
        ' from a longer fourth field, and a zero total leaves the arrow as it was; for example
        ' values 1 and -1 for one pair sum to 0 and change nothing, while 2 and -1 sum to 1 and
        ' give Crimson.
        For i = 1 To igArrowCount
            If iArrowValue(i) > 0 Then
                cgArrowColor(i) = Color.Crimson
            ElseIf iArrowValue(i) < 0 Then
                cgArrowColor(i) = Color.Black
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Only the first arrow with exactly this source and target is recoloured; with no match
    ''' nothing changes.
    ''' </summary>
    Private Sub ColorArrow(ByVal iSourceNode As Integer, ByVal iTargetNode As Integer, ByRef cColor As Color)
        Dim i As Integer
        For i = 1 To igArrowCount
            If (igArrowSource(i) = iSourceNode) AndAlso (igArrowTarget(i) = iTargetNode) Then
                cgArrowColor(i) = cColor
                Exit Sub
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Linear scan in arrow order; with no match the function ends without Return and so yields 0,
    ''' the Integer default.
    ''' </summary>
    Private Function i_FindArrow(ByVal iSourceNode As Integer, ByVal iTargetNode As Integer) As Integer
        'returns the node number of the existing arrow
        Dim i As Integer
        For i = 1 To igArrowCount
            If (igArrowSource(i) = iSourceNode) AndAlso (igArrowTarget(i) = iTargetNode) Then
                Return i
            End If
        Next i
    End Function
    ''' <summary>
    ''' Nodes are added in node order because LoadArrowInfo stores the positions the trie returns as
    ''' node numbers; the arrays are reused when large enough and the count is reset, so the trie is
    ''' rebuilt on every call.
    ''' </summary>
    Private Sub LoadNodeNamesIntoTrie(ByRef sName() As String, ByRef iNameLessPtr() As Integer, ByRef iNameMorePtr() As Integer, ByRef iNameTrieCount As Integer)
        If Not (sName Is Nothing) AndAlso UBound(sName) >= igNodeCount Then
        Else
            ReDim sName(igNodeCount)
            ReDim iNameLessPtr(igNodeCount)
            ReDim iNameMorePtr(igNodeCount)
        End If

        Dim i As Integer

        iNameTrieCount = 0

        For i = 1 To igNodeCount
            ' A nameless node still gets an entry, using a placeholder suffixed with its node
            ' number so that no two placeholders are alike.
            If sgNodeName(i) = "" Then
                i_GetTriePositionForString("z0z0z" & CStr(i), sName, iNameLessPtr, iNameMorePtr, iNameTrieCount, True)
            Else
                i_GetTriePositionForString(s_NodeNameOnly(i), sName, iNameLessPtr, iNameMorePtr, iNameTrieCount, True)
            End If
        Next i
    End Sub
    Private Sub mnuListTextForTwoNodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListTextForTwoNodes.Click
        'check that some arrow info has been loaded


        If igArrowInfoCount < 1 Then
            MsgBox("Sorry, no information is loaded. [no .ArrowInfo.txt file exists]")
            Exit Sub
        End If

        'have two nodes been selected

        Dim iNode1, iNode2 As Integer
        Dim sArrowInfoCombo As StringBuilder
        Dim i As Integer

        ' Val yields 0 for empty or unreadable input, including Cancel, and the range test then
        ' quits.
        iNode1 = CInt(Val(InputBox("Enter first node number", , "1")))
        If (iNode1 < 1 Or iNode1 > igNodeCount) Then Exit Sub

        iNode2 = CInt(Val(InputBox("Enter second node number", , "2")))
        If (iNode2 < 1 Or iNode2 > igNodeCount) Then Exit Sub

        sArrowInfoCombo = New StringBuilder
        For i = 1 To igArrowInfoCount
            ' Matches entries between the two nodes in either direction, plus entries from either
            ' node whose target did not resolve and was stored as 0.
            If (igArrowInfoSource(i) = iNode1 And (igArrowInfoTarget(i) = iNode2 Or igArrowInfoTarget(i) = 0)) Or (igArrowInfoSource(i) = iNode2 And (igArrowInfoTarget(i) = iNode1 Or igArrowInfoTarget(i) = 0)) Then
                sArrowInfoCombo.Append(s_NodeNameOnly(igArrowInfoSource(i)))
                sArrowInfoCombo.Append("->")
                sArrowInfoCombo.Append(s_NodeNameOnly(igArrowInfoTarget(i)))
                sArrowInfoCombo.Append(": ")
                sArrowInfoCombo.Append(sgArrowInfo(i))
                sArrowInfoCombo.Append(vbNewLine & vbNewLine)
            End If
        Next i

        txtNodeInfo.Text = sArrowInfoCombo.ToString
        ' The text box is hidden when nothing matched.
        If txtNodeInfo.Text <> "" Then
            txtNodeInfo.Visible = True
        Else
            txtNodeInfo.Visible = False
        End If

    End Sub

    Private Sub mnuShowExtraTextOnNodeClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowExtraTextOnNodeClick.Click
        mnuShowExtraTextOnNodeClick.Checked = Not (mnuShowExtraTextOnNodeClick.Checked)

    End Sub

    Private Sub mnuNameNodesAlphabetically_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNameNodesAlphabetically.Click
        Dim i As Integer
        Dim iASCIILetterAOffest As Integer = 65

        If MsgBox("Are you sure you want to label nodes alphabetically? Existing labels will be lost if you save the file with the same name.", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
            'name them...
            Do While i < igNodeCount
                i = i + 1
                ' Nodes 1 to 26 get A to Z; later nodes take a letter from i Mod 26 and the suffix
                ' i \ 26, so node 27 becomes B1, node 52 becomes A2 and node 53 becomes B2.
                If i <= 26 Then
                    sgNodeName(i) = Chr(iASCIILetterAOffest - 1 + i) 'letters: A ... Z
                Else
                    sgNodeName(i) = Chr(iASCIILetterAOffest + (i Mod 26)) & Format(i \ 26, "")
                End If
            Loop

            Invalidate()
        End If
    End Sub

    Private Sub mnuChangePixelsPerInch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangePixelsPerInch.Click
        Dim iOldPxIn As Integer = igPxIn

        Try
            ' Unreadable input becomes 0 and is caught by the positive-value check below; a number
            ' too large for Integer makes CInt throw, and the old value is put back.
            igPxIn = CInt(Val(InputBox("Enter number of pixels per inch", , igPxIn.ToString)))
        Catch ex As Exception
            MsgBox("Sorry, could not change value from " & iOldPxIn & vbCrLf & ex.Message)
            igPxIn = iOldPxIn
        End Try

        If igPxIn <= 0 Then
            'value is not valid
            igPxIn = iOldPxIn
            MsgBox("Sorry, value must be positive. Could not change from " & iOldPxIn)
        End If
    End Sub

    Private Sub mnuArrowsCanHaveDifferentColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArrowsCanHaveDifferentColors.Click
        mnuArrowsCanHaveDifferentColors.Checked = Not (mnuArrowsCanHaveDifferentColors.Checked)

    End Sub

    Private Sub mnuAssumeSymmetricNetworkForArrowColours_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAssumeSymmetricNetworkForArrowColours.Click
        mnuAssumeSymmetricNetworkForArrowColours.Checked = Not (mnuAssumeSymmetricNetworkForArrowColours.Checked)

    End Sub

    Private Sub mnuPreventArrowOverlap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPreventArrowOverlap.Click
        Dim i As Integer

        mnuPreventArrowOverlap.Checked = Not (mnuPreventArrowOverlap.Checked)

        ' Turning the option off clears every arrow's stored displacement; turning it on changes
        ' no values here.
        If Not (mnuPreventArrowOverlap.Checked) Then
            'turn off "displace arrow" values
            For i = 1 To igArrowCount
                igArrowDisplaceX(i) = 0
                igArrowDisplaceY(i) = 0
            Next
        End If

    End Sub

    Private Sub mnuArrowChangeColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArrowChangeColour.Click
        Dim iTwinArrow As Integer

        ' A selected arrow, index 1 or more, is required.
        If igSelectedArrow < 1 Then Exit Sub

        cdgColor.AnyColor = False
        If cdgColor.ShowDialog = DialogResult.OK Then
            cgArrowColor(igSelectedArrow) = cdgColor.Color
            ' The colour is also given to the arrow i_GetArrowTwin returns, when that is positive,
            ' so both arrows of a pair match.
            iTwinArrow = i_GetArrowTwin(igSelectedArrow)
            If iTwinArrow > 0 Then
                cgArrowColor(iTwinArrow) = cdgColor.Color
            End If
            Invalidate()            'redraw
        End If
    End Sub

    Private Sub mnuAddTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddTitle.Click
        'add a title as the first "node" in the network; this is a hack really

        Dim sTitle As String
        Dim iNodeNumber As Integer

        ' The title, when present, is stored as node igNodeCount + 1, the first slot after the
        ' real nodes, with key entries following it.
        If bgUseTitle Then
            'adjust current title
            sTitle = InputBox("Enter new modified title for network", , sgNodeName(igNodeCount + 1))
        Else
            'insert new title
            sTitle = InputBox("Enter new title for network")
        End If
        iNodeNumber = igNodeCount + 1

        ' An empty answer, which Cancel also gives, removes the title.
        If sTitle = "" Then
            'erasing title
            If bgUseTitle Then
                'erase title node - move all informational nodes back...
                If igInformationalNodes > 1 Then
                    'move informational nodes back into real node position
                    igNodeCount = igNodeCount + igInformationalNodes
                    SelectNode(iNodeNumber)
                    RemoveSelectedOrphanNodes()
                    UnselectAllNodes()
                    igNodeCount = igNodeCount - (igInformationalNodes - 1)
                End If
                ' With only a title, lowering the count alone hides the title slot; its contents
                ' stay in the arrays.
                igInformationalNodes = igInformationalNodes - 1
                bgUseTitle = False
            End If
        Else
            'we have a title - insert and setm valuesm and save.
            If bgUseTitle Then
                sgNodeName(igNodeCount + 1) = sTitle
            Else
                ' The title is a zero-size, borderless white node at (1, 7); inserting it at
                ' igNodeCount + 1 moves any existing key entries up one slot so the title comes
                ' first.
                InsertNode(iNodeNumber, sTitle, 0, 1, 7, Color.White, 0, Color.White)
                bgUseTitle = True
            End If
        End If

        Invalidate()
    End Sub
    ''' <summary>
    ''' The node arrays must already have room for one slot past igNodeCount + igInformationalNodes,
    ''' as nothing is resized here.
    ''' </summary>
    Private Sub InsertNode(ByVal iNewNode As Integer, ByRef sNodeName As String, ByVal fNodeSize As Single, ByVal iNodeX As Integer, ByVal iNodeY As Integer, ByVal cNodeFill As Color, ByVal iNodeBorderWidth As Integer, ByVal cNodeBoundary As Color)
        'insert a new node at the given place
        Dim i As Integer

        ' Copying runs from the last used slot downward so each value is moved before it is
        ' overwritten; when iNewNode lies past the last used slot the loop does nothing.
        For i = igNodeCount + igInformationalNodes To iNewNode Step -1
            sgNodeName(i + 1) = sgNodeName(i)
            igNodeX(i + 1) = igNodeX(i)
            igNodeY(i + 1) = igNodeY(i)
            fgNodeSize(i + 1) = fgNodeSize(i)
            cgNodeFill(i + 1) = cgNodeFill(i)
            igNodeBorderWidth(i + 1) = igNodeBorderWidth(i)
            cgNodeBoundary(i + 1) = cgNodeBoundary(i)
        Next i

        sgNodeName(iNewNode) = sNodeName
        igNodeX(iNewNode) = iNodeX
        igNodeY(iNewNode) = iNodeY
        fgNodeSize(iNewNode) = fNodeSize
        cgNodeFill(iNewNode) = cNodeFill
        igNodeBorderWidth(iNewNode) = iNodeBorderWidth
        cgNodeBoundary(iNewNode) = cNodeBoundary
        ' The slot may still hold the selection of a node deleted earlier.
        bgNodeSelected(iNewNode) = False

        ' Example: with 10 real nodes and a title at 11, inserting at 11 moves the title to 12
        ' and, since 11 is above 10, raises igInformationalNodes to 2; inserting at 5 would raise
        ' igNodeCount instead.
        If iNewNode <= igNodeCount Then
            igNodeCount += 1
        Else
            igInformationalNodes += 1
        End If


    End Sub

    Private Sub mnuAddKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddKey.Click
        'adds a key - makes an informational "node" for each different node colouring in the network
        If igNodeCount = 0 Then Exit Sub
        ' A key exists when there are informational slots besides a title.
        If igInformationalNodes > 1 OrElse (igInformationalNodes = 1 AndAlso Not bgUseTitle) Then
            If MsgBox("This will override the current key. Continue anyway?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then Exit Sub
            ' The existing key is dropped, keeping only the title, as Remove Key does.
            If bgUseTitle Then
                ' Lowering the count hides the old entries, and AddKey then writes over those
                ' slots.
                igInformationalNodes = 1
            Else
                igInformationalNodes = 0
            End If
        End If
        AddKey(False)
        Invalidate()
    End Sub

    ''' <summary>
    ''' Makes one key entry per distinct pair of fill and boundary colours among the real nodes, in
    ''' order of first appearance; iNodeInKey(k) holds the node that first showed style k.
    ''' </summary>
    Private Sub AddKey(ByVal bUseTLD As Boolean)

        'builds the key
        Dim iNodeInKey(igNodeCount) As Integer 'max possible size
        Dim iNextKeyNode As Integer
        Dim i, j As Integer

        iNextKeyNode = 1
        iNodeInKey(iNextKeyNode) = 1


        Dim sName As String
        If bUseTLD AndAlso s_NodeURLOnly(1) <> "" Then
            sName = s_GetTLDFromURL(s_NodeURLOnly(1))
        Else
            ' An entry is named by its number unless TLD names are wanted and the representative
            ' node has a URL.
            sName = Format(iNextKeyNode)
        End If
        ' Each entry is appended after all informational slots, at X = igMaxDrawnX + 11 and Y = 15
        ' + 20 times the entry number, so entry 1 sits at 35 and entry 2 at 55.
        InsertNode(igNodeCount + igInformationalNodes + 1, sName, 20, igMaxDrawnX + 11, (15) + 20 * iNextKeyNode, cgNodeFill(iNodeInKey(iNextKeyNode)), 2, cgNodeBoundary(iNodeInKey(iNextKeyNode)))
        For i = 2 To igNodeCount
            For j = 1 To iNextKeyNode
                ' Color.Equals also compares whether a colour is a named one, so a named colour
                ' and the same ARGB value made another way count as different styles.
                If cgNodeFill(i).Equals(cgNodeFill(iNodeInKey(j))) AndAlso (cgNodeBoundary(i).Equals(cgNodeBoundary(iNodeInKey(j)))) Then
                    Exit For
                End If
            Next j
            ' When the inner loop ends without Exit For, j is left at iNextKeyNode + 1, marking an
            ' unseen style; for example nodes 1 and 2 red and node 3 blue give entries from nodes
            ' 1 and 3, named 1 and 2.
            If j = iNextKeyNode + 1 Then
                'example is not in key; new part of the network
                iNextKeyNode = iNextKeyNode + 1
                iNodeInKey(iNextKeyNode) = i
                If bUseTLD AndAlso s_NodeURLOnly(i) <> "" Then
                    sName = s_GetTLDFromURL(s_NodeURLOnly(i))
                Else
                    sName = Format(iNextKeyNode)
                End If
                InsertNode(igNodeCount + igInformationalNodes + 1, sName, 20, igMaxDrawnX + 11, (15) + 20 * iNextKeyNode, cgNodeFill(iNodeInKey(iNextKeyNode)), 2, cgNodeBoundary(iNodeInKey(iNextKeyNode)))
            End If
        Next i


    End Sub
    Private Sub mnuRemoveKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveKey.Click
        'remove all keys but leave titles if any...
        If MsgBox("Are you sure you want to remove the key?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then Exit Sub

        ' Only the count shrinks, keeping the title if any; the old key data stays in the arrays
        ' beyond the count.
        If bgUseTitle Then
            igInformationalNodes = 1
        Else
            igInformationalNodes = 0
        End If

        Invalidate()
    End Sub
    Private Sub mnuEditKeyEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditKeyEntry.Click
        'pick a node to edit

        Try
            Dim iEntryNum As Integer
            iEntryNum = CInt(Val(InputBox("Enter key entry number to edit", , "1")))

            ' Entry 1 maps to the first slot after the title, or after the real nodes when there
            ' is no title; for example with 10 nodes and a title, entry 3 is slot 14 and is
            ' accepted only if igInformationalNodes is at least 4.
            If bgUseTitle Then
                iEntryNum += igNodeCount + 1
            Else
                iEntryNum += igNodeCount
            End If


            If iEntryNum > igNodeCount + igInformationalNodes Then
                MsgBox("There are not this many entries in the key!")
                Exit Sub
            End If

            sgNodeName(iEntryNum) = InputBox("Enter new name for key entry", , sgNodeName(iEntryNum))

            Invalidate()

        Catch ex As Exception
            'invalid entry
        End Try
    End Sub
    Private Sub mnuMoveKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveKey.Click
        Dim iStartKeyEntry, iEndKeyEntry As Integer
        Dim iMoveRight, iMoveDown As Integer

        ' The default horizontal move is igMaxDrawnX; unreadable input counts as 0.
        iMoveRight = CInt(Val(InputBox("How many pixesl right to move key?", , igMaxDrawnX.ToString)))
        iMoveDown = CInt(Val(InputBox("How many pixesl down to move key?", , "0")))

        'move all key entries by this number
        If bgUseTitle Then
            ' Key entries start after the title slot when a title exists.
            iStartKeyEntry = igNodeCount + 2
        Else
            iStartKeyEntry = igNodeCount + 1
        End If
        iEndKeyEntry = iStartKeyEntry + igInformationalNodes
        For iKeyEntry = iStartKeyEntry To iEndKeyEntry
            igNodeX(iKeyEntry) += iMoveRight
            igNodeY(iKeyEntry) += iMoveDown
        Next iKeyEntry

        ' The form is redrawn only when something moved.
        If iMoveRight <> 0 Or iMoveDown <> 0 Then
            Invalidate()
        End If
    End Sub
    Private Sub mnuAddNewKeyEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddNewKeyEntry.Click
        'create a new blank key entry - at the end, 20 units lower

        Try
            ' Cancel returns an empty name, and the entry is still added.
            Dim sName As String = InputBox("Enter name for new key entry", , "New")

            ' The new entry copies the position, fill and boundary of the last used slot and sits
            ' 20 units below it; with no key or title, that slot is the last real node.
            InsertNode(igNodeCount + igInformationalNodes + 1, sName, 20, igNodeX(igNodeCount + igInformationalNodes), igNodeY(igNodeCount + igInformationalNodes) + 20, cgNodeFill(igNodeCount + igInformationalNodes), 2, cgNodeBoundary(igNodeCount + igInformationalNodes))

            Invalidate()
        Catch ex As Exception
            'invalid entry
        End Try
    End Sub

    Private Sub mnuChangeKeyNodeWidths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeKeyNodeWidths.Click
        'change the size of all key entries by this number
        Dim iStartKeyEntry, iEndKeyEntry As Integer
        Dim fRadiusChange As Single

        ' The default is -10; unreadable input gives 0, which skips the redraw.
        fRadiusChange = CSng(Val(InputBox("How many units to increase radius of all key nodes? (negative to shrink radius)", , "-10")))

        If bgUseTitle Then
            iStartKeyEntry = igNodeCount + 2
        Else
            iStartKeyEntry = igNodeCount + 1
        End If
        iEndKeyEntry = iStartKeyEntry + igInformationalNodes
        For iKeyEntry = iStartKeyEntry To iEndKeyEntry
            fgNodeSize(iKeyEntry) += fRadiusChange
        Next iKeyEntry

        If fRadiusChange <> 0 Then
            Invalidate()
        End If
    End Sub
    Private Sub mnuAlignKeyElementsToFirstNodeX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAlignKeyElementsToFirstNodeX.Click
        Dim iStartKeyEntry, iEndKeyEntry As Integer
        Dim iKeyEntry As Integer

        If MsgBox("Are you sure you want to align all key elements to X value of the first Key element? This will give them a lovely alignment.", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then Exit Sub

        If bgUseTitle Then
            iStartKeyEntry = igNodeCount + 2
        Else
            iStartKeyEntry = igNodeCount + 1
        End If

        iEndKeyEntry = iStartKeyEntry + igInformationalNodes
        ' The first key entry stays where it is; each later one takes its X and sits 20 below the
        ' one before, so a first entry at (500, 35) puts the next at (500, 55) and the one after
        ' at (500, 75).
        For iKeyEntry = iStartKeyEntry + 1 To iEndKeyEntry
            igNodeX(iKeyEntry) = igNodeX(iStartKeyEntry)
            igNodeY(iKeyEntry) = igNodeY(iKeyEntry - 1) + 20
        Next iKeyEntry

        Invalidate()
    End Sub
    Private Sub mnuColourURLsByTLD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColourURLsByTLD.Click
        'colour nodes by their top level domain 
        Dim iNodeInKey() As Integer
        Dim i As Integer

        If MsgBox("Are you sure you want to colour nodes by TLD? This will override all existing colours.", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then Exit Sub

        ' iNodeInKey(i) receives the trie position of node i's TLD, so nodes with the same TLD
        ' share a number, and nodes with no URL keep 0.
        ReDim iNodeInKey(igNodeCount)
        Dim sKey(igNodeCount) As String 'max possible size
        Dim iKeyLessPtr(igNodeCount) As Integer
        Dim iKeyMorePtr(igNodeCount) As Integer
        Dim iKeyCount As Integer 'number of key entries
        Dim iStartKeyEntry, iEndKeyEntry As Integer

        If bgUseTitle Then
            iStartKeyEntry = igNodeCount + 2
        Else
            iStartKeyEntry = igNodeCount + 1
        End If

        For i = 1 To igNodeCount 'In array for all nodes
            If s_NodeURLOnly(i) <> "" Then
                iNodeInKey(i) = i_GetTriePositionForString(s_GetTLDFromURL(s_NodeURLOnly(i)), sKey, iKeyLessPtr, iKeyMorePtr, iKeyCount, True)
            End If
        Next i

        ' ColourNodes receives the group number of each node and how many distinct TLDs were
        ' found.
        ColourNodes(iNodeInKey, iKeyCount)

        ' Accepting drops any old key, keeping the title, and builds a new one whose entries are
        ' named by the TLD of each style's first node.
        If MsgBox("Do you want to add a TLD key? This will override any existing key.", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
            If bgUseTitle Then
                igInformationalNodes = 1
            Else
                igInformationalNodes = 0
            End If

            AddKey(True)
        End If

        Invalidate()
    End Sub
    Private Sub mnuDrawBoxAroundKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDrawBoxAroundKey.Click
        mnuDrawBoxAroundKey.Checked = Not (mnuDrawBoxAroundKey.Checked)

    End Sub

    Private Sub mnuCalculateCentralitiesForNetworkFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCalculateCentralitiesForNetworkFromFile.Click
        'read in simple text file pajek graph and calculate node centralities, saving as .txt

        Dim sOldFilter As String = sfdSave.Filter
        ' The save dialog's filter is stored first and put back at the end, whatever the user
        ' chooses; its title is left changed.
        ofdOpen.Title = "Pajek graph or Web network to calculate centrality statistics for"
        If ofdOpen.ShowDialog = DialogResult.OK Then
            sfdSave.Filter = "Text (*.txt)|*.txt|Any (*.*)|*.*"
            sfdSave.Title = "Filename for saved centralities."
            ' The suggested output name is the input name passed through s_ChopFileNameExtension
            ' with _cent.txt appended.
            sfdSave.FileName = modFileOperations.s_ChopFileNameExtension(ofdOpen.FileName) & "_cent.txt"
            If sfdSave.ShowDialog = DialogResult.OK Then CalculateCentralitiesForSavedPajekNetwork(ofdOpen.FileName, sfdSave.FileName)
        End If
        sfdSave.Filter = sOldFilter

    End Sub

    ''' <summary>
    ''' The file is loaded into local arrays sized by MAX_NODES and MAX_ARROWS, so the network shown
    ''' in the form is left alone, and these are then handed on for the centrality calculation and
    ''' the output file.
    ''' </summary>
    Private Sub CalculateCentralitiesForSavedPajekNetwork(ByRef sPajekFile As String, ByRef sCentralityResultsFile As String)
        Dim iNodeCount As Integer
        Dim sNodeName(MAX_NODES) As String
        Dim fNodeSize(MAX_NODES) As Single
        Dim iArrowCount As Integer
        Dim iArrowSource(MAX_ARROWS), iArrowTarget(MAX_ARROWS) As Integer
        Dim fArrowWeight(MAX_ARROWS) As Single
        'load pajek network from file into local arrays
        LoadPajekNetworkNodesAndArrowsFromFile(sPajekFile, sNodeName, fNodeSize, iNodeCount, iArrowSource, iArrowTarget, fArrowWeight, iArrowCount)

        'output centralities to file
        CalculateCentralitiesForNetwork(sNodeName, fNodeSize, iNodeCount, iArrowSource, iArrowTarget, fArrowWeight, iArrowCount, sCentralityResultsFile)
    End Sub

End Class
