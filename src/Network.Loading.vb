Partial Public Class Network
    Inherits System.Windows.Forms.Form


    ' Nodes loaded from net file in form [TITLE] Name or [KEY] Name


    ' bgUseTitle global boolean is TRUE if net file is in form:
    ' *Vertices 2
    ' 1 "[TITLE]Some subject"
    ' Otherwise, [KEY] is used in top left corner

    ' arrow variables



    ' pos of where to print picture


    ' gets a net or web net from file
    Private Sub LoadPajekOrWebNetworkFromFile(ByVal sFileName As String)
        Dim lbDrawArrows As Boolean
        Dim lbLoadWebNetwork As Boolean, iScreenMaxX As Integer, iScreenMaxY As Integer, iScreenMinX As Integer, iScreenMinY As Integer


        GetScreenDimensions(iScreenMinX, iScreenMinY, iScreenMaxX, iScreenMaxY)

        ' show the hour glass, as this can take a long time
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' This holds when the name ends in ".web" in lower case; ".WEB" is read as a plain network
        ' file.
        If sFileName.LastIndexOf(".web") = sFileName.Length - 4 Then
            lbLoadWebNetwork = True
        End If

        ' this makes sure a layout is generated if the file holds none.
        igNodeX(1) = 0
        ' Drawing info is loaded, so fill, border, shape and position arrays are written as well
        ' as names and arrows.
        LoadNetworkFromPajekFileF(sFileName, sgNodeName, igNodeX, igNodeY, fgNodeSize, cgNodeFill, cgNodeBoundary, sgNodeShape, igNodeCount, igArrowSource, igArrowTarget, fgArrowWidth, cgArrowColor, igArrowCount, lbDrawArrows, bgUseTitle, igInformationalNodes, lbLoadWebNetwork, True)

        mnuDrawArrowsOnLines.Checked = lbDrawArrows
        sgGraphName = sFileName

        ' The loader only writes an x coordinate when the file gives one, so if node 1 still has 0
        ' here the file held no layout and a random one is made.
        If igNodeX(1) = 0 Then
            MakeRandomLayout(igNodeX, igNodeY, bgPinNode, igNodeCount, iScreenMinX, iScreenMinY, iScreenMaxX, iScreenMaxY)
        End If

        ' disable large network menu options
        mnuLoadRandomGraph.Enabled = False
        mnuLoadSmallishNetwork.Enabled = False
        mnuLoadSmallNetwork.Enabled = False

        ' label net nodes with titles of web sites
        If mnuAutoGetNodeNames.Checked = True AndAlso b_NodeNamesAreWebAddresses() = True AndAlso b_NoLabelsExist() = True Then
            ' Only Yes fetches titles; No and Cancel both keep the current labels.
            If MsgBox("Do you wish to look check for the names of each web site online (slow process)", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                GetLabelsForNodesFromWebPageTitles(False, False)
            End If
        End If

        ' These files are found next to the network file by replacing its extension, and are read
        ' after any online name lookup.
        LoadNodeInfo(s_ChopFileNameExtension(sFileName) & ".NodeInfo.txt")
        LoadArrowInfo(s_ChopFileNameExtension(sFileName) & ".ArrowInfo.txt", mnuAssumeSymmetricNetworkForArrowColours.Checked)

        ShowGraphInfo()
        Me.Invalidate()
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ' Used by Action Builder to load network into database
    Public Sub LoadPajekNetworkNodesAndArrowsFromFile(ByRef sPajekFile As String, ByRef sNodeName() As String, ByRef fNodeSize() As Single, ByRef iNodeCount As Integer, ByRef iArrowSource() As Integer, ByRef iArrowTarget() As Integer, ByRef fArrowWidth() As Single, ByRef iArrowCount As Integer)


        ' these require bUseTitle - an internal variable used by this class only
        LoadNetworkFromPajekFileF(sPajekFile, sNodeName, Nothing, Nothing, fNodeSize, Nothing, Nothing, Nothing, iNodeCount, iArrowSource, iArrowTarget, fArrowWidth, Nothing, iArrowCount, True, True, Nothing, True, False)

    End Sub

    ' loads a net file (either Pajek Matrix or .net) into memory
    ' most variables above should be packaged into 1 class for greater clarity, but there are so many...............
    ' NB bUseTitle is TRUE if net file is in form:
    ' *Vertices 2
    ' 1 "[TITLE]Some subject"
    ' Otherwise, [KEY] is used in top left corner
    Private Sub LoadNetworkFromPajekFileF(ByRef sFileName As String, ByRef sNodeName() As String, ByRef iNodeX() As Integer, ByRef iNodeY() As Integer, ByRef fNodeSize() As Single, ByRef cNodeFill() As System.Drawing.Color, ByRef cNodeBoundary() As System.Drawing.Color, ByRef sNodeShape() As String, ByRef iNodeCount As Integer, ByRef iArrowSource() As Integer, ByRef iArrowTarget() As Integer, ByRef fArrowWidth() As Single, ByRef cArrowColor() As System.Drawing.Color, ByRef iArrowCount As Integer, ByRef bArrows As Boolean, ByRef bUseTitle As Boolean, ByRef iInformationalNodes As Integer, ByVal bLoadWebNetwork As Boolean, Optional ByVal bLoadDrawingInfo As Boolean = True)

        Dim i As Integer, iNodeLineNo As Integer

        Dim fWidth As Single, iCharPos As Integer, localScreenMinX As Integer, localScreenMinY As Integer, localScreenMaxX As Integer, localScreenMaxY As Integer, screenWidth As Integer, screenHeight As Integer

        On Error GoTo error_Renamed

        ' CLEAR INFORMATIONAL NODES COUNT OTHERWISE THIS GO-ROUND WILL BE ACCUMULATED INTO THE EXISTING TOTAL
        iInformationalNodes = 0
        ' Only a [TITLE] node sets this back to True during the load.
        bUseTitle = False


        ' if loading drawing info, get the screen size
        If bLoadDrawingInfo = True Then

            ' get size of form
            GetScreenDimensions(localScreenMinX, localScreenMinY, localScreenMaxX, localScreenMaxY)

            ' screen minus margin for show the net graph
            screenWidth = localScreenMaxX - localScreenMinX
            screenHeight = localScreenMaxY - localScreenMinY

        End If
        ' open Network file
        Dim objStreamReader As New System.IO.StreamReader(sFileName)
        Dim sLine As String = objStreamReader.ReadLine()

        If sLine Is Nothing Then
            MsgBox("This Pajek Matrix seems to be empty, sorry!")
            objStreamReader.Close()
            Exit Sub
        End If
        iArrowCount = 0

        Dim sLineParts() As String = Nothing, iSourceNode As Integer, iTargetNode As Integer, sNodeNum As String, sEntity As String

        If InStr(sLine, "*Vertices") > 0 Then
            ' Mid from position 11 skips the ten characters of "*Vertices " and Val reads the
            ' leading number, so "*Vertices 25" gives 25. A missing count reads as 0 and is
            ' stopped by the zero check below.
            iNodeCount = CInt(Val(Mid(sLine, 11)))
            If iNodeCount > MAX_NODES Then
                MsgBox("Sorry, the maximum number of nodes is:" & Str(MAX_NODES))
                objStreamReader.Close()
                Exit Sub
            ElseIf iNodeCount = 0 Then
                MsgBox("Sorry, no nodes in Pajek network")
                objStreamReader.Close()
                Exit Sub
            End If

            sLine = objStreamReader.ReadLine()

            ' The node section ends at the first *Arcs, *Edges or *Matrix line or at the end of
            ' the file.
            Do Until sLine Is Nothing OrElse InStr(sLine, "*Arcs") >= 1 OrElse InStr(sLine, "*Edges") >= 1 OrElse InStr(sLine, "*Matrix") >= 1
                ' Lines of two characters or fewer, such as blank lines, are skipped.
                If Len(sLine) > 2 Then
                    ' Counts the bare numbers after the name: the first is x, the second y, the
                    ' third is ignored, and any more ask the user whether to give up.
                    iNodeLineNo = 0
                    iCharPos = 1
                    sNodeNum = s_GetNextEntityInLine(sLine, iCharPos)

                    i = CInt(Val(sNodeNum))

                    ' The node number must index both arrays. No other bound is checked, and 0 is
                    ' accepted.
                    If i < 0 OrElse i > UBound(sNodeName) OrElse i > UBound(fNodeSize) Then
                        MsgBox("Sorry, node number out of range in line: " & sLine)
                        objStreamReader.Close()
                        Exit Sub
                    End If

                    'node ID number
                    If bLoadDrawingInfo = True Then
                        'red node
                        cNodeFill(i) = Color.Red
                        'black border
                        cNodeBoundary(i) = Color.Black
                        igNodeBorderWidth(i) = 1
                        bgPinNode(i) = False
                    End If

                    'node size
                    fNodeSize(i) = 10
                    'node name 
                    sNodeName(i) = s_GetNextEntityInLine(sLine, iCharPos)
                    ' Strips a [TITLE] or [KEY] prefix from the name in place and counts the node
                    ' as informational.
                    CheckIfNodeIsKeyEntry(sNodeName(i), iInformationalNodes, bUseTitle)

                    ' s_GetNextEntityInLine leaves iCharPos on the space after an unquoted item or
                    ' just past a closing quote, so the loop ends once the position reaches the
                    ' end of the line.
                    Do While iCharPos < Len(sLine)
                        sEntity = s_GetNextEntityInLine(sLine, iCharPos)

                        Select Case sEntity
                            Case "box"
                                If bLoadDrawingInfo = True Then sNodeShape(i) = "Square"
                            Case "ellipse"
                                If bLoadDrawingInfo = True Then sNodeShape(i) = "Circle"
                            Case "bc"
                                'border colour 
                                If bLoadDrawingInfo = True Then
                                    sNodeNum = s_GetNextEntityInLine(sLine, iCharPos)
                                    cNodeBoundary(i) = c_GetColorFromNameOrHex(sNodeNum)
                                End If
                            Case "ic"
                                'background colour 
                                If bLoadDrawingInfo = True Then
                                    sNodeNum = s_GetNextEntityInLine(sLine, iCharPos)
                                    cNodeFill(i) = c_GetColorFromNameOrHex(sNodeNum)
                                End If
                            ' Both factors set the same size, so whichever comes later on the line
                            ' wins. This is written even without drawing info, because both
                            ' callers pass a size array.
                            Case "x_fact", "y_fact"
                                sNodeNum = s_GetNextEntityInLine(sLine, iCharPos)
                                fNodeSize(i) = CSng(Val(sNodeNum))
                            Case "x"
                                'x coord
                                If bLoadDrawingInfo = True Then
                                    sNodeNum = s_GetNextEntityInLine(sLine, iCharPos)
                                    ' File coordinates are fractions of the drawing area, so with
                                    ' minimum X 20, width 600 and x 0.5 the node lands at 320.
                                    iNodeX(i) = CInt(localScreenMinX + screenWidth * Val(sNodeNum))
                                End If
                            Case "y"
                                'y coord
                                If bLoadDrawingInfo = True Then
                                    sNodeNum = s_GetNextEntityInLine(sLine, iCharPos)
                                    iNodeY(i) = CInt(localScreenMinY + screenHeight * Val(sNodeNum))
                                End If
                            Case "z"
                                If bLoadDrawingInfo = True Then
                                    ' The z value is read and dropped so it is not taken as an
                                    ' unknown command.
                                    sNodeNum = s_GetNextEntityInLine(sLine, iCharPos)
                                End If

                            Case Else
                                If bLoadDrawingInfo = True Then
                                    ' A minus sign is not accepted as part of a number here, so
                                    ' negative coordinates go to the unknown-command prompt.
                                    If b_IsNumberString(sEntity) Then

                                        Select Case iNodeLineNo
                                            Case 0
                                                ' leftmost x coordinate in line 
                                                iNodeX(i) = CInt(localScreenMinX + screenWidth * Val(sEntity))
                                            Case 1
                                                ' next y coordinate in line
                                                iNodeY(i) = CInt(localScreenMinY + screenHeight * Val(sEntity))
                                            Case 2
                                                ' ignore 3rd. coordinate
                                            Case Else
                                                ' Answering No drops this number and carries on with
                                                ' the rest of the line.
                                                If MsgBox("Unknown command in line: " & sLine & vbNewLine & "Do you wish to give up?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                                    ' exit whole sub if can't parse line.
                                                    objStreamReader.Close()
                                                    Exit Sub
                                                End If
                                        End Select

                                        iNodeLineNo = iNodeLineNo + 1
                                    Else
                                        If MsgBox("Unknown command in line: " & sLine & vbNewLine & "Do you wish to give up?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                            ' exit whole sub if can't parse line.
                                            objStreamReader.Close()
                                            Exit Sub
                                        End If
                                    End If
                                End If
                        End Select

                    Loop 'iCharPos
                End If
                sLine = objStreamReader.ReadLine()
            Loop

            ' QUICKER THAN KEEPING A RUNNING TOTAL
            iNodeCount = iNodeCount - iInformationalNodes

            ' Arrowheads are turned off only for an *Edges section; *Arcs and matrix files keep
            ' them.
            If sLine.IndexOf("*Edges") < 0 Then
                bArrows = True
            Else
                bArrows = False
            End If
            ' now have a Pajek list
            If InStr(sLine, "*Arcs") > 0 Or InStr(sLine, "*Edges") > 0 Then
                sLine = objStreamReader.ReadLine()
                ' read *Arcs or *edge network line
                Do While sLine IsNot Nothing

                    sLineParts = Split(sLine, " ")

                    ' Only lines that split into at least two pieces are read, so "1 2 1" and "1 2"
                    ' are taken. Repeated spaces add empty pieces, which the loop below skips.
                    If UBound(sLineParts) > 0 Then


                        iCharPos = 0
                        iSourceNode = 0
                        iTargetNode = 0
                        fWidth = 0

                        ' The first non-empty piece is the source, the second the target, the
                        ' third the width, and the loop stops once a non-zero width is found. A
                        ' piece reading 0 leaves its slot unset, so the next piece fills it.
                        Do While iCharPos <= UBound(sLineParts) AndAlso fWidth = 0
                            If sLineParts(iCharPos) <> "" Then
                                If iSourceNode = 0 Then
                                    iSourceNode = CInt(Val(sLineParts(iCharPos)))
                                ElseIf iTargetNode = 0 Then
                                    iTargetNode = CInt(Val(sLineParts(iCharPos)))
                                ElseIf fWidth = 0 Then
                                    fWidth = CSng(Val(sLineParts(iCharPos)))
                                End If
                            End If
                            iCharPos = iCharPos + 1
                        Loop
                        iArrowCount = iArrowCount + 1

                        ' The count is checked after the increment and before any array write, so
                        ' no arrow beyond MAX_ARROWS is stored.
                        If iArrowCount > MAX_ARROWS Then
                            MsgBox("Sorry, too many arrows loaded: " & iArrowCount & ".")
                            objStreamReader.Close()
                            Exit Sub
                        End If

                        ' A missing or zero width becomes 1, so every stored arrow has a visible
                        ' width.
                        If fWidth = 0 Then
                            fWidth = 1
                        End If
                        ' This only warns; the arrow is still stored with the zero node number.
                        If iSourceNode = 0 Or iTargetNode = 0 Then
                            MsgBox("Error! Zero source or target node for arrow! " & vbNewLine & sLine)
                        End If

                        iArrowSource(iArrowCount) = iSourceNode
                        iArrowTarget(iArrowCount) = iTargetNode
                        fArrowWidth(iArrowCount) = fWidth

                        If bLoadDrawingInfo = True Then cArrowColor(iArrowCount) = cgDefaultArrowColour
                    End If
                    sLine = objStreamReader.ReadLine

                Loop

                ' no edge or arc commands, therefore do matrix thing:
                ' which probably isn't right. Deals with files starting *matrix 5 rather than 
                ' can't really deal with matrix with vertices on a page 
            Else
                sLine = objStreamReader.ReadLine
                Do While sLine IsNot Nothing

                    ' weird things going on with tabs!

                    If InStr(sLine, vbTab) > 0 Then
                        ' If a line holds any tab, only tabs separate its cells; otherwise single
                        ' spaces do.
                        sLineParts = Split(sLine, vbTab)
                    Else
                        sLineParts = Split(sLine, " ")
                    End If

                    ' any line with arrow(s)
                    If UBound(sLineParts) > 0 Then

                        ' iSourceNode is still 0 from its declaration, because the node section
                        ' never sets it, so the first matrix row becomes node 1.
                        iSourceNode = iSourceNode + 1
                        ' loop through line containing all arrows and convert to string
                        ' order of arrows is target: 1 then 1st column, source: 1 2nd then 2nd. col
                        For iTargetNode = 0 To UBound(sLineParts)
                            fWidth = CSng(Val(sLineParts(iTargetNode)))

                            ' Zero cells make no arrow. The target is the column number, so a
                            ' second row of "3 0 0" stores an arrow from 2 to 1 with width 3.
                            If fWidth <> 0 Then
                                iArrowCount = iArrowCount + 1

                                If iArrowCount > MAX_ARROWS Then
                                    MsgBox("Sorry, too many arrows loaded: " & iArrowCount & ".")
                                    objStreamReader.Close()
                                    Exit Sub
                                End If

                                iArrowSource(iArrowCount) = iSourceNode
                                iArrowTarget(iArrowCount) = iTargetNode + 1
                                fArrowWidth(iArrowCount) = fWidth

                                If bLoadDrawingInfo = True Then cArrowColor(iArrowCount) = cgDefaultArrowColour
                            End If
                        Next
                    End If
                    sLine = objStreamReader.ReadLine
                Loop

            End If


            ' not a pajek net file
        Else
            MsgBox("Cannot process this type of Pajek Matrix or file error, sorry!")
        End If

        objStreamReader.Close()

        Exit Sub
error_Renamed:
        MsgBox("Pajek file empty or network too large?", , Err.Description)
        ' Resume Next goes back to the statement after the one that raised the error, so the user
        ' sees the message and parsing carries on with the rest of the file.
        Resume Next
        objStreamReader.Close()
    End Sub

    Private Sub CheckIfNodeIsKeyEntry(ByRef sNodeName As String, ByRef iInformationalNodes As Integer, ByRef bUseTitle As Boolean)

        If sNodeName = "" Then
            Return

        ElseIf sNodeName.IndexOf("[TITLE]") = 0 Then
            ' check for title - use [KEY] for key network
            bUseTitle = True
            iInformationalNodes = iInformationalNodes + 1
            ' "[TITLE]" is 7 characters and "[KEY]" is 5. A prefix counts only at the very start
            ' of the name, and [TITLE] is tested first, so a name with both prefixes loses only
            ' [TITLE].
            sNodeName = sNodeName.Substring(7)

            ' is it a title node marking which nodes to use as a key?
        ElseIf sNodeName.IndexOf("[KEY]") = 0 Then

            iInformationalNodes = iInformationalNodes + 1
            sNodeName = sNodeName.Substring(5)
        End If

    End Sub


    ' returns a Color from a string which could be a name or hex value
    Public Function c_GetColorFromNameOrHex(ByRef sColorName As String) As System.Drawing.Color

        Dim iTemp As Integer, clrTemp As System.Drawing.Color
        Try
            clrTemp = Color.FromName(sColorName)

            ' Color.FromName gives a colour that is not a known colour for an unrecognised name,
            ' and the text is then read as hex. The top byte is alpha, so "FFFF0000" is opaque
            ' red.
            If Not clrTemp.IsKnownColor Then
                iTemp = Convert.ToInt32(sColorName, 16)
                clrTemp = Color.FromArgb(iTemp)
            End If
            Return clrTemp

        Catch ex As Exception
            MsgBox("Problem reading colour: " & sColorName & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)

            ' A colour that cannot be read becomes white after the message, so loading continues.
            Return Color.White
        End Try
    End Function

    ' if char is number or "." return true, else false
    Private Function b_IsNumberString(ByRef sText As String) As Boolean

        Dim t As Integer, sCharAtPos As String

        For t = 0 To sText.Length - 1

            sCharAtPos = sText.Substring(t, 1)
            ' Spaces count as number characters as well as digits and dots.
            If (sCharAtPos >= "0" AndAlso sCharAtPos <= "9") OrElse sCharAtPos = "." OrElse sCharAtPos = " " Then
                ' number
            Else
                ' not a number
                Return False
            End If
        Next
        ' An empty string also returns True, because the loop never runs.
        Return True

    End Function

    ' gets a string from the next space or quote onwards
    Private Function s_GetNextEntityInLine(ByRef sLine As String, ByRef iCharPos As Integer) As String

        Dim t As Integer, i As Integer, iTxt_Len As Integer

        iTxt_Len = Len(sLine)

        ' since charpos could == text len, use > to detect end of file
        If iCharPos > iTxt_Len Then
            Return ""
        End If

        ' iCharPos should point to start of next name, which may start with a quote
        For t = iCharPos To iTxt_Len

            If Mid(sLine, t, 1) <> " " Then
                Exit For
            End If
        Next

        ' Only spaces were left on the line.
        If t > iTxt_Len Then
            iCharPos = iTxt_Len + 1
            Return ""
        End If


        ' get contents until next space or quote
        If Mid(sLine, t, 1) <> """" Then

            For i = t To iTxt_Len
                If Mid(sLine, i, 1) = " " Then
                    iCharPos = i
                    Return Mid(sLine, t, i - t)
                End If
            Next
            iCharPos = iTxt_Len + 1
            Return Mid(sLine, t)

        Else
            t = t + 1
            For i = t To iTxt_Len
                If Mid(sLine, i, 1) = """" Then
                    iCharPos = i + 1
                    Return Mid(sLine, t, i - t)
                End If
            Next
            iCharPos = iTxt_Len + 1
            ' An opening quote with no closing quote returns the rest of the line.
            Return Mid(sLine, t)
        End If

    End Function


    'change node size
    Private Sub hsbNodeSize_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles hsbNodeSize.Scroll

        Me.Invalidate()
    End Sub


    'set new max node size
    Private Sub mnuSetMaximumNodeWidth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSetMaximumNodeWidth.Click

        hsbNodeSize.Maximum = CInt(Val(InputBox("Enter maximum node size - must be a whole number", , Format(hsbNodeSize.Maximum))))

    End Sub


    ' change arrow widths to scroll bar value
    Private Sub hsbArrowWidth_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles hsbArrowWidth.Scroll

        Me.Invalidate()
    End Sub


    ' Runs the Fruchterman Reingold graph layout algo
    Private Sub mnuFruchtermanReingoldLayout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFruchtermanReingoldLayout.Click
        RunFruchtermanReingoldLayoutOnCurrentGraph(mnuFruchtermanReingoldLayoutDisconnectedNodesInCorner.Checked, mnuFruchtermanReingoldLayoutSelectedNodesOnly.Checked, mnuPutNetworkInCircle.Checked)

        ' otherwise it tends to spin away into infinity
        MoveDisconnectedNodesToNetworkMiddle()
        ' This runs after the disconnected nodes are pulled in, so the whole network is scaled
        ' together, and the corner placement comes last.
        StretchNetworkToFillScreen(0, 0)
        If mnuFruchtermanReingoldLayoutDisconnectedNodesInCorner.Checked = True Then PutUnconnectedNodesInCorners()


    End Sub


    ' runs Fruchterman Reingold algorithm on current graph. 
    ' bIgnoreDisconnectedNodes = whether to run FR algo on disconnected nodes
    ' bSelectedNodesOnly = whether to run FR algo on selected nodes only
    ' bPutNetworkInCircle = whether to run FR algo on network with initial placement of nodes in circles
    Public Sub RunFruchtermanReingoldLayoutOnCurrentGraph(ByVal bIgnoreDisconnectedNodes As Boolean, ByVal bSelectedNodesOnly As Boolean, ByVal bPutNetworkInCircle As Boolean)

        ' only do FR layout on connected nodes
        Dim lb_nodes_to_layout(igNodeCount + 1) As Boolean
        Dim i As Integer, iMinX As Integer, iMinY As Integer, iMaxX As Integer, iMaxY As Integer
        ' True = a node to be laid out, False = a node to be ignored

        If bIgnoreDisconnectedNodes Then
            ' get all connected nodes and set them to TRUE
            SelectAllConnectedNodes(lb_nodes_to_layout)
        Else
            ' otherwise select all nodes and set them to TRUE
            For i = 1 To igNodeCount
                lb_nodes_to_layout(i) = True
            Next
        End If

        ' now strip out unselected nodes from graph layout if bSelectedNodesOnly is true
        If bSelectedNodesOnly Then
            For i = 1 To igNodeCount
                ' OK - a mnemonic would be better - TRUE = not ignore, FALSE = ignore
                If Not bgNodeSelected(i) Then
                    lb_nodes_to_layout(i) = False
                End If
            Next i

        End If


        ' funnily enough the rest is straight forward, so I've left it all in the function call
        GetScreenDimensions(iMinX, iMinY, iMaxX, iMaxY)
        ' Text in txtFRvalue that does not start with a number reads as 0.
        MakeFruchtermanReingoldLayout(igNodeX, igNodeY, bgPinNode, lb_nodes_to_layout, igNodeCount, igArrowSource, igArrowTarget, fgArrowWidth, igArrowCount, iMinX, iMinY, iMaxX, iMaxY, CSng(Val(txtFRvalue.Text)), bPutNetworkInCircle)


        sbpInfo.Text = "Fruchterman-Reingold finished"
    End Sub


    ' prepare for printing
    Private Sub mnuPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrint.Click

        Try
            ' The document is attached before the dialog is shown, so the printer chosen there is
            ' used by Print.
            pdgPrint.Document = prdPrintDocument
            If pdgPrint.ShowDialog() = Windows.Forms.DialogResult.OK Then
                prdPrintDocument.Print()
            End If
        Catch ex As Exception

            MsgBox("Error printing!" & vbNewLine & ex.Message)
        End Try
    End Sub


    ' print network
    Private Sub prdPrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles prdPrintDocument.PrintPage

        ' Arrows are drawn before nodes so the nodes paint over the line ends.
        DrawArrows(e.Graphics, igPrinterOffsetX, igPrinterOffsetY)
        DrawNodes(e.Graphics, igPrinterOffsetX, igPrinterOffsetY)


    End Sub


    ' does a random layout with no repositioning
    Private Sub mnuRandomLayout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRandomLayout.Click
        Dim iMinY As Integer, iMaxY As Integer, iMinX As Integer, iMaxX As Integer

        GetScreenDimensions(iMinX, iMinY, iMaxX, iMaxY)


        MakeRandomLayout(igNodeX, igNodeY, bgPinNode, igNodeCount, iMinX, iMinY, iMaxX, iMaxY)
        Me.Invalidate()

    End Sub


    ' does a circlar layout of the network
    Private Sub mnuCircular_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCircular.Click

        Dim iMinY As Integer, iMaxY As Integer, iMinX As Integer, iMaxX As Integer

        GetScreenDimensions(iMinX, iMinY, iMaxX, iMaxY)

        MakeCircularLayout(igNodeX, igNodeY, bgPinNode, igNodeCount, iMinX, iMinY, iMaxX, iMaxY)
        Me.Invalidate()
    End Sub

    Private Sub GetScreenDimensions(ByRef iMinX As Integer, ByRef iMinY As Integer, ByRef iMaxX As Integer, ByRef iMaxY As Integer, Optional ByVal bIgnoreMargins As Boolean = False)

        If bIgnoreMargins = True Then
            If tctlTabs.Visible = True Then
                ' The tab control on the right is taken off the usable width only while it is
                ' shown.
                iMaxX = Me.Width - tctlTabs.Width - 1
            Else : iMaxX = Me.Width - 1
            End If
            iMinY = 1
            iMinX = 1
            iMaxY = Me.Height - 63 - stbStatusBar.Height
        Else
            If tctlTabs.Visible = True Then
                iMaxX = Me.Width - tctlTabs.Width - hsbHorizontalMargin.Value - 1
            Else : iMaxX = Me.Width - hsbHorizontalMargin.Value - 1
            End If
            iMinY = hsbVerticalMargin.Value
            iMinX = hsbHorizontalMargin.Value
            ' Margins shrink the area on every side; with width 800, tabs 200 and margin 20, X
            ' runs from 20 to 579.
            iMaxY = Me.Height - hsbVerticalMargin.Value - 63 - stbStatusBar.Height
        End If

    End Sub


    ' load a small network
    Private Sub mnuLoadSmallishNetwork_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLoadSmallishNetwork.Click
        LoadMediumNetwork()

        Me.Invalidate()

    End Sub


    Private Sub mnuSaveGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveGraph.Click

        MsgBox("Not done yet")

    End Sub


    ' Save as Pajek file
    Private Sub mnuSaveAsPajek_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveAsPajek.Click

        Dim bSaveTitleAndKey As Boolean

        sfdSave.Title = "Enter Pajek file name to save"
        sfdSave.Filter = "Pajek Files (*.net)|*.net"
        ' A blank file name is treated like a cancelled dialog.
        If sfdSave.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso sfdSave.FileName <> "" Then

            ' CHECK IF TITLE NODES WANTED
            bSaveTitleAndKey = False
            ' The user is asked only when the loaded file had title or key nodes.
            If igInformationalNodes > 0 AndAlso MsgBox("Save key and/or title with network?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                bSaveTitleAndKey = True
            End If


            SaveMatrixAsPajekFileF(sfdSave.FileName, sgNodeName, igNodeX, igNodeY, fgNodeSize, cgNodeFill, cgNodeBoundary, sgNodeShape, igNodeCount, igArrowSource, igArrowTarget, fgArrowWidth, igArrowCount, mnuDrawArrowsOnLines.Checked, False, bSaveTitleAndKey)

        End If

    End Sub


    ' Save as web network file: a Pajek file whose node labels keep their URLs
    Private Sub mnuSaveAsSocSciBotNetwork_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveAsSocSciBotNetwork.Click

        sfdSave.Title = "Enter web network file name to save"
        sfdSave.Filter = "Web Network (*.web)|*.web"
        If sfdSave.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso sfdSave.FileName <> "" Then
            SaveMatrixAsPajekFileF(sfdSave.FileName, sgNodeName, igNodeX, igNodeY, fgNodeSize, cgNodeFill, cgNodeBoundary, sgNodeShape, igNodeCount, igArrowSource, igArrowTarget, fgArrowWidth, igArrowCount, mnuDrawArrowsOnLines.Checked, True, igInformationalNodes > 0 AndAlso MsgBox("Save key and/or title with network?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes)
        End If

    End Sub


    ' Hsb for dragging nodes etc. Requires scroll bar change
    Private Sub frmNetwork_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        ' Each margin may be at most half the free width or height, so two equal margins never
        ' cross.
        hsbHorizontalMargin.Maximum = CInt((Me.Width - tctlTabs.Width) / 2)
        hsbVerticalMargin.Maximum = CInt(Me.Height / 2)


        Dim pt As System.Drawing.Point
        ' Keeps the tab control flush with the right edge after a resize.
        pt.X = Me.Width - tctlTabs.Width
        pt.Y = 0
        tctlTabs.Location = pt

    End Sub


    ' change the colour of all nodes
    Private Sub mnuChangeAllNodeColours_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuChangeAllNodeColours.Click
        Dim i As Integer

        cdgColor.AnyColor = False
        ' Any result other than Cancel applies the colour, and only the fill changes while borders
        ' keep their colours.
        If cdgColor.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then

            For i = 1 To igNodeCount
                cgNodeFill(i) = cdgColor.Color
            Next

            Me.Invalidate()

        End If
    End Sub

End Class
