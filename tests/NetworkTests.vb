Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports CalvoLor
Imports Xunit

''' <summary>The network drawing window's jobs, through its menus on networks written here.</summary>
Public Class NetworkTests

    ' Four sites: a triangle plus one link out, with a key entry
    Private Const sSmallNet As String = "*Vertices 5" & vbCrLf &
        "1 ""www.alpha.ac.uk" & vbTab & "Alpha"" ellipse ic Red bc Black x_fact 4 y_fact 4 x 0.1 y 0.2" & vbCrLf &
        "2 ""www.beta.de" & vbTab & "Beta"" box ic Blue bc Black x 0.5 y 0.5" & vbCrLf &
        "3 ""www.gamma.com""" & vbCrLf &
        "4 ""www.delta.ac.uk""" & vbCrLf &
        "5 ""[KEY]Universities""" & vbCrLf &
        "*Arcs" & vbCrLf & "1 2 1" & vbCrLf & "2 3 2" & vbCrLf & "3 1 1" & vbCrLf & "3 4 3" & vbCrLf

    ''' <summary>
    ''' Joins folder and name by plain concatenation, so sFolder must already end with a path
    ''' separator. Any existing file is overwritten, and the full path is returned so it can be used
    ''' directly in an Open= or Save= answer.
    ''' </summary>
    Private Shared Function s_Write(ByVal sFolder As String, ByVal sName As String, ByVal sText As String) As String
        File.WriteAllText(sFolder & sName, sText)
        Return sFolder & sName
    End Function

    ''' <summary>A shown network window with a file loaded through File|Load (the first answer opens it).</summary>
    Private Shared Function frm_Loaded() As Network
        Dim frmNet As New Network
        frmNet.Show()
        ' The private File|Load handler is called by name with Nothing as sender. Each run that
        ' uses this helper must therefore start its trailing answers with the Open= path of the
        ' network to load.
        o_Call(frmNet, "mnuLoadPajekOrWebNetwork_Click", Nothing, EventArgs.Empty)
        Return frmNet
    End Function

    Private Shared Function s_Names(ByVal frmNet As Network) As String()
        ' Node arrays are read from index 1 upward in every check here. With the sample network,
        ' entries 1 to 4 are the sites and entry 5 is the key entry, stored with its [KEY] prefix
        ' removed.
        Return CType(o_Field(frmNet, "sgNodeName"), String())
    End Function

    ''' <summary>
    ''' The answers are used in order. The first Open= feeds frm_Loaded, the second feeds the menu
    ''' reload, and "Yes" confirms the drag-and-drop load. The final window, built with a file path
    ''' already set, needs no answer.
    ''' </summary>
    <Fact>
    Public Sub N1_LoadsPajekAndWebNetworksFromTheFileMenu()
        Dim sFolder As String = s_NewFolder("net-load")
        Dim sNet As String = s_Write(sFolder, "sites.net", sSmallNet)
        Dim sWeb As String = s_Write(sFolder, "sites.web", "*Vertices 2" & vbCrLf & "1 ""www.alpha.ac.uk" & vbTab & "Alpha University""" & vbCrLf &
                                     "2 ""www.beta.de" & vbTab & "Beta""" & vbCrLf & "*Edges" & vbCrLf & "1 2 1" & vbCrLf)
        File.WriteAllText(sFolder & "sites.NodeInfo.txt", "Beta" & vbTab & "A German site" & vbCrLf)
        Dim lShown = Ui.Run(Sub()
                                Dim frmNet As Network = frm_Loaded()
                                ' Five vertices are written, but the [KEY] line counts as an
                                ' informational node. So igNodeCount is 4 and igInformationalNodes
                                ' is 1, and the key entry sits after the real nodes at index 5.
                                Assert.Equal(4, frmNet.igNodeCount)
                                Assert.Equal(4, frmNet.igArrowCount)
                                Assert.Equal(1, o_Field(frmNet, "igInformationalNodes"))
                                Assert.Equal("Universities", s_Names(frmNet)(5))
                                ' Node 2's "box" keyword becomes the shape "Square" and its "ic
                                ' Blue" becomes the fill. ToArgb is compared because a named Color
                                ' and an unnamed one with the same ARGB value are not Equal.
                                Assert.Equal(Color.Blue.ToArgb(), CType(o_Field(frmNet, "cgNodeFill"), Color())(2).ToArgb())
                                Assert.Equal("Square", CType(o_Field(frmNet, "sgNodeShape"), String())(2))
                                Assert.Contains("4 nodes, 4 arrows", frmNet.lblAbout.Text)
                                ' Loading again replaces the whole network. The .web file has two
                                ' vertices and one *Edges line, so the counts drop to 2 nodes and
                                ' 1 arrow.
                                o_Call(frmNet, "mnuLoadPajekOrWebNetwork_Click", Nothing, EventArgs.Empty)
                                Assert.Equal(2, frmNet.igNodeCount)
                                Assert.Equal(1, frmNet.igArrowCount)
                                Assert.Equal("www.beta.de" & vbTab & "Beta", s_Names(frmNet)(2))
                                ' A network given as undirected *Edges leaves arrowheads switched
                                ' off.
                                Assert.False(frmNet.mnuDrawArrowsOnLines.Checked)
                                ' The info file sites.NodeInfo.txt shares the base name of
                                ' sites.web. It is matched on the label "Beta", the text after the
                                ' tab, so its text lands in sgNodeInfo(2).
                                Assert.Equal("A German site", CType(o_Field(frmNet, "sgNodeInfo"), String())(2))
                                ' A dropped file goes through the same confirmation question as a
                                ' menu load. The "Yes" answer lets sNet replace the web network,
                                ' and that question is the last shown message checked after the
                                ' run.
                                o_Call(frmNet, "frmNetwork_DragDrop", Nothing, New DragEventArgs(New DataObject(DataFormats.FileDrop, {sNet}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
                                Assert.Equal(4, frmNet.igNodeCount)
                                frmNet.Dispose()
                                ' as the link tools hand a network file over
                                frmNet = New Network With {.sgPajekFileToLoad = sWeb}
                                frmNet.Show()
                                Assert.Equal(2, frmNet.igNodeCount)
                                Assert.Equal(sWeb, frmNet.sgGraphName)
                                frmNet.Dispose()
                            End Sub, "Open=" & sNet, "Open=" & sWeb, "Yes")
        Assert.Equal("Are you sure you want to load " & sNet & "? All current work will be lost.", lShown.Last())
    End Sub

    ''' <summary>
    ''' Answers in order: Open; Save copy.net, then Yes; Save copy.web, then No; the matrix and
    ''' image-map paths; then printing offsets 100 for X and 50 for Y.
    ''' </summary>
    <Fact>
    Public Sub N2_SavesAsPajekAndWebNetworkExportsMatrixAndImageMapAndPrintsAtTheOffsets()
        Dim sFolder As String = s_NewFolder("net-save")
        Dim sNet As String = s_Write(sFolder, "sites.net", sSmallNet)
        Ui.Run(Sub()
                   Dim frmNet As Network = frm_Loaded()
                   o_Call(frmNet, "mnuSaveAsPajek_Click", Nothing, EventArgs.Empty)
                   o_Call(frmNet, "mnuSaveAsSocSciBotNetwork_Click", Nothing, EventArgs.Empty)
                   o_Call(frmNet, "mnuExportNetworkToTextMatrix_Click", Nothing, EventArgs.Empty)
                   o_Call(frmNet, "mnuSaveHTMLImageMap_Click", Nothing, EventArgs.Empty)
                   o_Call(frmNet, "mnuSetPrintingOffsets_Click", Nothing, EventArgs.Empty)
                   ' iX and iY are node 1's stored drawing position. They are read after the
                   ' offsets are set, so the offsets are not folded into them.
                   Dim iX As Integer = CType(o_Field(frmNet, "igNodeX"), Integer())(1)
                   Dim iY As Integer = CType(o_Field(frmNet, "igNodeY"), Integer())(1)
                   ' The page bitmap is 200 pixels larger than node 1's position on each axis.
                   ' This keeps the point shifted by the 100 and 50 offsets inside the image.
                   Using bmpPage As New Bitmap(iX + 200, iY + 200), g As Graphics = Graphics.FromImage(bmpPage)
                       Dim rPage As New Rectangle(0, 0, bmpPage.Width, bmpPage.Height)
                       o_Call(frmNet, "prdPrintDocument_PrintPage", Nothing, New Printing.PrintPageEventArgs(g, rPage, rPage, Nothing))
                       ' With X offset 100 and Y offset 50, node 1's red fill is expected at
                       ' (iX+100, iY+50). For example, a node stored at (120, 80) is sampled at
                       ' (220, 130).
                       Assert.Equal(Color.Red.ToArgb(), bmpPage.GetPixel(iX + 100, iY + 50).ToArgb())
                   End Using
                   frmNet.Dispose()
               End Sub, "Open=" & sNet, "Save=" & sFolder & "copy.net", "Yes", "Save=" & sFolder & "copy.web", "No",
               "Save=" & sFolder & "matrix.txt", "Save=" & sFolder & "map.htm", "OK=100", "OK=50")
        Dim sCopy() As String = File.ReadAllLines(sFolder & "copy.net")
        Assert.Equal("*Vertices 5", sCopy(0))
        ' The Pajek copy keeps only the label after the tab ("Alpha", not the URL) and writes
        ' x_fact with four decimals.
        Assert.StartsWith(" 1 ""Alpha"" ellipse ic Red bc Black x_fact 4.0000", sCopy(1))
        Assert.StartsWith(" 5 ""[KEY]Universities""", sCopy(5))
        ' Arcs are written in file order, each width with two decimals followed by "c black".
        Assert.Equal({"*Arcs", " 1 2 1.00 c black", " 2 3 2.00 c black", " 3 1 1.00 c black", " 3 4 3.00 c black"}, sCopy.Skip(6).ToArray())
        Dim sWeb() As String = File.ReadAllLines(sFolder & "copy.web")
        ' The .web copy leaves out the key entry, so it has four vertices. It keeps node 2's full
        ' "URL, tab, label" name along with its shape and colour.
        Assert.Equal("*Vertices 4", sWeb(0))
        Assert.StartsWith(" 2 ""www.beta.de" & vbTab & "Beta"" box ic Blue", sWeb(2))
        Dim sMatrix() As String = File.ReadAllLines(sFolder & "matrix.txt")
        Assert.Equal("www.gamma.com" & vbTab & "1.000" & vbTab & "0.000" & vbTab & "0.000" & vbTab & "3.000", sMatrix(3))
        ' The area for delta, which had no shape keyword in the file, is written as a circle whose
        ' link adds a scheme to the bare site name.
        Assert.Contains("<area href=""http://www.delta.ac.uk"" shape=""circle""", File.ReadAllText(sFolder & "map.htm"))
        ' Loading the web copy back shows that it keeps the URLs the Pajek copy dropped, together
        ' with all four nodes and arrows.
        Ui.Run(Sub()
                   Dim frmNet As Network = frm_Loaded()
                   Assert.Equal(4, frmNet.igNodeCount)
                   Assert.Equal(4, frmNet.igArrowCount)
                   Assert.Equal("www.alpha.ac.uk" & vbTab & "Alpha", s_Names(frmNet)(1))
                   frmNet.Dispose()
               End Sub, "Open=" & sFolder & "copy.web")
    End Sub

    ''' <summary>
    ''' Each of the three layouts must move the loaded nodes and keep every one within the drawing
    ''' area.
    ''' </summary>
    <Fact>
    Public Sub N3_LayoutsPlaceTheNodesInsideTheDrawingArea()
        Dim sNet As String = s_Write(s_NewFolder("net-layout"), "sites.net", sSmallNet)
        Ui.Run(Sub()
                   Dim frmNet As Network = frm_Loaded()
                   ' GetScreenDimensions fills its arguments by reference. oArea(2) and oArea(3)
                   ' are then used as the upper bounds for X and Y.
                   Dim oArea() As Object = {0, 0, 0, 0, False}
                   o_Call(frmNet, "GetScreenDimensions", oArea)
                   ' The arrays are fetched once, before any layout runs. The loop sees new
                   ' positions only because the layouts write into these same arrays rather than
                   ' replacing them.
                   Dim iX() As Integer = o_Field(frmNet, "igNodeX")
                   Dim iY() As Integer = o_Field(frmNet, "igNodeY")
                   ' This snapshots the loaded positions of nodes 1 to 4. Each layout is compared
                   ' against this original state, not against the layout run before it.
                   Dim sBefore As String = String.Join(" ", Enumerable.Range(1, 4).Select(Function(i) iX(i) & "," & iY(i)))
                   For Each sLayout In {"mnuFruchtermanReingoldLayout_Click", "mnuCircular_Click", "mnuRandomLayout_Click"}
                       o_Call(frmNet, sLayout, Nothing, EventArgs.Empty)
                       Assert.NotEqual(sBefore, String.Join(" ", Enumerable.Range(1, 4).Select(Function(i) iX(i) & "," & iY(i))))
                       For iNode As Integer = 1 To 4
                           Assert.InRange(iX(iNode), 0, CInt(oArea(2)))
                           Assert.InRange(iY(iNode), 0, CInt(oArea(3)))
                       Next
                   Next
                   frmNet.Dispose()
               End Sub, "Open=" & sNet)
    End Sub

    ''' <summary>Each arrow as "source>target width colour".</summary>
    Private Shared Function s_Arrows(ByVal frmNet As Network) As String()
        ' Arrays are read from 1 to igArrowCount. Widths print through Single's ToString, so 1
        ' gives "1", and Color.Name gives names such as "Silver" for known colours.
        Dim iSource() As Integer = o_Field(frmNet, "igArrowSource")
        Dim iTarget() As Integer = o_Field(frmNet, "igArrowTarget")
        Dim fWidth() As Single = o_Field(frmNet, "fgArrowWidth")
        Dim cArrow() As Color = o_Field(frmNet, "cgArrowColor")
        Return Enumerable.Range(1, frmNet.igArrowCount).Select(Function(i) iSource(i) & ">" & iTarget(i) & " " & fWidth(i) & " " & cArrow(i).Name).ToArray()
    End Function

    ''' <summary>
    ''' Answers in order: Open; "ac.uk" twice (select, then colour) with "OK" for the colour dialog;
    ''' "beta" and "OK" for borders; "gamma" and 5 for border width; "No" for shape; 25; 3; the new
    ''' label; the new node's URL; and "OK" for the final refusal.
    ''' </summary>
    <Fact>
    Public Sub N4_NodeMenusSelectColourReshapeRenameAndAddNodes()
        Dim sNet As String = s_Write(s_NewFolder("net-nodes"), "sites.net", sSmallNet)
        Dim lShown = Ui.Run(Sub()
                                Dim frmNet As Network = frm_Loaded()
                                Dim bSelected() As Boolean = o_Field(frmNet, "bgNodeSelected")
                                Dim cFill() As Color = o_Field(frmNet, "cgNodeFill")
                                Dim cBorder() As Color = o_Field(frmNet, "cgNodeBoundary")
                                o_Call(frmNet, "mnuSelectNodesMatchingText_Click", Nothing, EventArgs.Empty)
                                ' "ac.uk" matches only alpha and delta, nodes 1 and 4.
                                Assert.Equal({True, False, False, True}, bSelected.Skip(1).Take(4).ToArray())
                                o_Call(frmNet, "mnuSelectAllNodes_Click", Nothing, EventArgs.Empty)
                                ' bSelected is the window's live array, so each count reflects the
                                ' last handler. Selecting all marks the four real nodes and not
                                ' the key entry.
                                Assert.Equal(4, bSelected.Count(Function(b) b))
                                frmNet.cdgColor.Color = Color.Green
                                o_Call(frmNet, "mnuColourAllNodesMatchingText_Click", Nothing, EventArgs.Empty)
                                ' Only nodes 1 and 4 turn green. Node 2 keeps the Blue from its
                                ' file line, and node 3 keeps the red it had with no colour given.
                                Assert.Equal({Color.Green, Color.Blue, Color.Red, Color.Green}, cFill.Skip(1).Take(4).ToArray())
                                frmNet.cdgColor.Color = Color.Orange
                                o_Call(frmNet, "mnuColourBordersOfAllNodesMatchingText_Click", Nothing, EventArgs.Empty)
                                Assert.Equal({Color.Black, Color.Orange, Color.Black, Color.Black}, cBorder.Skip(1).Take(4).ToArray())
                                o_Call(frmNet, "mnuResizeBorderOfAllNodesMatchingText_Click", Nothing, EventArgs.Empty)
                                ' "gamma" matches node 3 only, so it gets border width 5 while the
                                ' others stay at 1. The next check shows that this handler leaves
                                ' no node selected.
                                Assert.Equal({1, 1, 5, 1}, CType(o_Field(frmNet, "igNodeBorderWidth"), Integer()).Skip(1).Take(4).ToArray())
                                Assert.Equal(0, bSelected.Count(Function(b) b))
                                ' Marking node 2 by hand makes it the single target of the four
                                ' selected-node handlers that follow.
                                bSelected(2) = True
                                o_Call(frmNet, "mnuChangeNodeShape_Click", Nothing, EventArgs.Empty)
                                o_Call(frmNet, "mnuChangeSizesOfSelectedNodes_Click", Nothing, EventArgs.Empty)
                                o_Call(frmNet, "mnuChangeBorderWidthOfSelectedNodes_Click", Nothing, EventArgs.Empty)
                                o_Call(frmNet, "mnuRenameNode_Click", Nothing, EventArgs.Empty)
                                ' After the "No" answer to the shape question, node 2, which
                                ' loaded as a Square, is a Circle. Size 25 and border width 3 come
                                ' from the next two answers.
                                Assert.Equal("Circle", CType(o_Field(frmNet, "sgNodeShape"), String())(2))
                                Assert.Equal(25.0F, CType(o_Field(frmNet, "fgNodeSize"), Single())(2))
                                Assert.Equal(3, CType(o_Field(frmNet, "igNodeBorderWidth"), Integer())(2))
                                ' Renaming replaces the label after the tab and keeps the URL
                                ' before it.
                                Assert.Equal("www.beta.de" & vbTab & "Beta University", s_Names(frmNet)(2))
                                o_Call(frmNet, "mnuAddNewNode_Click", Nothing, EventArgs.Empty)
                                Assert.Equal(5, frmNet.igNodeCount)
                                ' The new node takes index 5 and pushes the key entry up to index
                                ' 6. The informational count stays at 1.
                                Assert.Equal({"www.epsilon.org", "Universities"}, s_Names(frmNet).Skip(5).Take(2).ToArray())
                                Assert.Equal(1, o_Field(frmNet, "igInformationalNodes"))
                                Dim cArrow() As Color = o_Field(frmNet, "cgArrowColor")
                                ' Arrow 3 (3>1) is recoloured first. The later listing then shows
                                ' that selecting reachable nodes leaves arrow colours and widths
                                ' alone.
                                cArrow(3) = Color.Crimson
                                Array.Clear(bSelected, 0, bSelected.Length)
                                bSelected(1) = True
                                ' From node 1, arcs 1>2, 2>3 and 3>4 reach all four original
                                ' nodes. The new node 5 has no arrows and stays unselected, giving
                                ' a count of 4.
                                o_Call(frmNet, "mnuSelectAllReachableNodes_Click", Nothing, EventArgs.Empty)
                                Assert.Equal(4, bSelected.Count(Function(b) b))
                                Assert.Equal({"1>2 1 Silver", "2>3 2 Silver", "3>1 1 Crimson", "3>4 3 Silver"}, s_Arrows(frmNet))
                                o_Call(frmNet, "mnuSelectAllNodes_Click", Nothing, EventArgs.Empty)
                                ' With all five nodes selected, renaming is refused. Its apology
                                ' is the last shown message, dismissed by the final "OK".
                                o_Call(frmNet, "mnuRenameNode_Click", Nothing, EventArgs.Empty)
                                frmNet.Dispose()
                            End Sub, "Open=" & sNet, "OK=ac.uk", "OK=ac.uk", "OK", "OK=beta", "OK", "OK=gamma", "OK=5",
                            "No", "OK=25", "OK=3", "OK=Beta University", "OK=www.epsilon.org", "OK")
        Assert.Equal("Sorry, exactly 1 node must be selected for this to work.", lShown.Last())
    End Sub

    ''' <summary>
    ''' Answers in order: Open; 4 and 1 for a new arrow; "OK" for the colour dialog; threshold 2 and
    ''' "Yes"; 4 and 3 for a second arrow; and "Yes" to make the network symmetric.
    ''' </summary>
    <Fact>
    Public Sub N5_ArrowMenusAddRemoveRemoveNarrowAndMakeSymmetricKeepingColours()
        Dim sNet As String = s_Write(s_NewFolder("net-arrows"), "sites.net", sSmallNet)
        Dim lShown = Ui.Run(Sub()
                                Dim frmNet As Network = frm_Loaded()
                                Dim iX() As Integer = o_Field(frmNet, "igNodeX")
                                Dim iY() As Integer = o_Field(frmNet, "igNodeY")
                                Dim iSource() As Integer = o_Field(frmNet, "igArrowSource")
                                Dim iTarget() As Integer = o_Field(frmNet, "igArrowTarget")
                                Dim cArrow() As Color = o_Field(frmNet, "cgArrowColor")
                                ' Right-clicking at the integer midpoint of two nodes hits the
                                ' arrow between them. For example, nodes at (100, 40) and (300,
                                ' 41) give the point (200, 40).
                                Dim RightClickArrowBetween = Sub(iA As Integer, iB As Integer) o_Call(frmNet, "frmNetwork_MouseDown", Nothing,
                                    New MouseEventArgs(MouseButtons.Right, 1, (iX(iA) + iX(iB)) \ 2, (iY(iA) + iY(iB)) \ 2, 0))
                                o_Call(frmNet, "mnuShowInfoOnClickedArrows_Click", Nothing, EventArgs.Empty)
                                ' Answers 4 and 1 add arrow 4>1 at the end of the list, as arrow
                                ' 5.
                                o_Call(frmNet, "mnuAddNewArrow_Click", Nothing, EventArgs.Empty)
                                Assert.Equal(5, frmNet.igArrowCount)
                                Assert.Equal("4>1", iSource(5) & ">" & iTarget(5))
                                RightClickArrowBetween(2, 3)
                                frmNet.cdgColor.Color = Color.Crimson
                                o_Call(frmNet, "mnuArrowChangeColour_Click", Nothing, EventArgs.Empty)
                                RightClickArrowBetween(1, 2)
                                ' Arrow 1>2 is removed and the later arrows shift down one slot,
                                ' each carrying its own colour. So crimson 2>3 moves from slot 2
                                ' to slot 1.
                                o_Call(frmNet, "mnuRemoveArrow_Click", Nothing, EventArgs.Empty)
                                Assert.Equal({"2>3", "3>1", "3>4", "4>1"}, Enumerable.Range(1, 4).Select(Function(i) iSource(i) & ">" & iTarget(i)).ToArray())
                                Assert.Equal(Color.Crimson, cArrow(1))
                                Assert.NotEqual(Color.Crimson, cArrow(2))
                                ' With threshold 2, arrows 3>1 and 4>1 (width 1) are removed,
                                ' while 2>3 (width 2) and 3>4 (width 3) stay. That is the "2 out
                                ' of 4" in the confirmation question.
                                o_Call(frmNet, "mnuRemoveLinesNarrowerThanNumber_Click", Nothing, EventArgs.Empty)
                                Assert.Equal({"2>3", "3>4"}, Enumerable.Range(1, frmNet.igArrowCount).Select(Function(i) iSource(i) & ">" & iTarget(i)).ToArray())
                                Assert.Equal(Color.Crimson, cArrow(1))
                                ' Answers 4 and 3 add arrow 4>3, which the later listing shows
                                ' with width 1 and colour silver.
                                o_Call(frmNet, "mnuAddNewArrow_Click", Nothing, EventArgs.Empty)
                                o_Call(frmNet, "mnuMakeSymmetricNetwork_Click", Nothing, EventArgs.Empty)
                                ' Making the network symmetric adds 3>2 with the width and colour
                                ' of 2>3. The pair 3>4 and 4>3 already run both ways and get no
                                ' copy, so four arrows result.
                                Assert.Equal({"2>3 2 Crimson", "3>2 2 Crimson", "3>4 3 Silver", "4>3 1 Silver"}, s_Arrows(frmNet))
                                frmNet.Dispose()
                            End Sub, "Open=" & sNet, "OK=4", "OK=1", "OK", "OK=2", "Yes", "OK=4", "OK=3", "Yes")
        Assert.Contains("Are you sure you want to delete these 2 out of 4 arrows?", lShown)
    End Sub

    ''' <summary>
    ''' Answers in order: Open; the title text; "Yes" at the key prompt; two key entries "1" and
    ''' "2"; the save path; and a final "Yes".
    ''' </summary>
    <Fact>
    Public Sub N6_TitleAndKeyAreAddedAndSavedWithTheNetwork()
        Dim sFolder As String = s_NewFolder("net-key")
        Dim sNet As String = s_Write(sFolder, "sites.net", sSmallNet)
        Ui.Run(Sub()
                   Dim frmNet As Network = frm_Loaded()
                   o_Call(frmNet, "mnuAddTitle_Click", Nothing, EventArgs.Empty)
                   o_Call(frmNet, "mnuAddKey_Click", Nothing, EventArgs.Empty)
                   ' The new key replaces the loaded one and keeps the title
                   Assert.Equal({"Links between sites", "1", "2"}, s_Names(frmNet).Skip(5).Take(3).ToArray())
                   Assert.Equal(3, o_Field(frmNet, "igInformationalNodes"))
                   ' Stretching selected key entries moves them
                   Dim bSelected() As Boolean = o_Field(frmNet, "bgNodeSelected")
                   bSelected(6) = True
                   bSelected(7) = True
                   o_Call(frmNet, "mnuStretchSelectedNodes_Click", Nothing, EventArgs.Empty)
                   ' Stretching the two selected key entries leaves entry 7 at Y = 75.
                   Assert.Equal(75, CType(o_Field(frmNet, "igNodeY"), Integer())(7))
                   ' The selection is cleared before saving, and the last answer, "Yes", answers
                   ' the save's own question.
                   Array.Clear(bSelected, 0, bSelected.Length)
                   o_Call(frmNet, "mnuSaveAsPajek_Click", Nothing, EventArgs.Empty)
                   frmNet.Dispose()
               End Sub, "Open=" & sNet, "OK=Links between sites", "Yes", "OK=1", "OK=2", "Save=" & sFolder & "keyed.net", "Yes")
        Dim sSaved() As String = File.ReadAllLines(sFolder & "keyed.net")
        ' Four nodes plus the title and two key entries make seven vertices. The informational
        ' entries are written with their [TITLE] and [KEY] prefixes put back.
        Assert.Equal("*Vertices 7", sSaved(0))
        Assert.StartsWith(" 5 ""[TITLE]Links between sites""", sSaved(5))
        Assert.StartsWith(" 7 ""[KEY]2"" ellipse ic Blue", sSaved(7))
    End Sub

    ''' <summary>
    ''' Six nodes form two triangles, so the split should follow them. Both later prompts are
    ''' cancelled, and the group counts go to the Save= path.
    ''' </summary>
    <Fact>
    Public Sub N7_NewmanSplitsTwoJoinedTrianglesIntoTwoColoursAndCountsArrowsByColour()
        Dim sFolder As String = s_NewFolder("net-newman")
        ' Triangles 1-2-3 and 4-5-6 are joined only by edge 3 4, the single link between the two
        ' expected communities.
        Dim sNet As String = s_Write(sFolder, "triangles.net", "*Vertices 6" & vbCrLf & String.Concat(Enumerable.Range(1, 6).Select(Function(i) i & " ""n" & i & """" & vbCrLf)) &
                                     "*Edges" & vbCrLf & "1 2 1" & vbCrLf & "2 3 1" & vbCrLf & "3 1 1" & vbCrLf & "4 5 1" & vbCrLf & "5 6 1" & vbCrLf & "6 4 1" & vbCrLf & "3 4 1" & vbCrLf)
        Ui.Run(Sub()
                   Dim frmNet As Network = frm_Loaded()
                   o_Call(frmNet, "mnuNewman2_Click", Nothing, EventArgs.Empty)
                   Dim cFill() As Color = o_Field(frmNet, "cgNodeFill")
                   ' Exactly two fill colours appear across the six nodes, and each triangle
                   ' shares one of them.
                   Assert.Equal(2, cFill.Skip(1).Take(6).Distinct().Count())
                   Assert.Equal(cFill(1), cFill(3))
                   Assert.Equal(cFill(4), cFill(6))
                   ' Cancel at the number of communities or at the threshold keeps the colours
                   Dim cBefore() As Color = cFill.Skip(1).Take(6).ToArray()
                   o_Call(frmNet, "mnuNewmanN_Click", Nothing, EventArgs.Empty)
                   o_Call(frmNet, "mnuNewmanThreshold_Click", Nothing, EventArgs.Empty)
                   ' The same six colours are read again after both handlers were cancelled at
                   ' their first prompt.
                   Assert.Equal(cBefore, CType(o_Field(frmNet, "cgNodeFill"), Color()).Skip(1).Take(6))
                   o_Call(frmNet, "mnuCountArrowsWithinAndBetweenGroups_Click", Nothing, EventArgs.Empty)
                   frmNet.Dispose()
               End Sub, "Open=" & sNet, "Cancel", "Cancel", "Save=" & sFolder & "groups.txt")
        ' Blue and red each hold 3 nodes. Edges are counted once, in the direction written: blue
        ' to blue 3, blue to red 1 (edge 3 4), red to blue 0, red to red 3. That totals the seven
        ' edges.
        Assert.Equal({"Colour" & vbTab & "Nodes", "Blue" & vbTab & "3", "Red" & vbTab & "3", "", "From\To" & vbTab & "Blue" & vbTab & "Red",
                      "Blue" & vbTab & "3" & vbTab & "1", "Red" & vbTab & "0" & vbTab & "3"}, File.ReadAllLines(sFolder & "groups.txt").Take(7).ToArray())
    End Sub

    ''' <summary>
    ''' The same centrality table is produced three ways: for the loaded network, for a network
    ''' picked in a file dialog, and for each network in a folder.
    ''' </summary>
    <Fact>
    Public Sub N8_CentralitiesOfTheLoadedNetworkAndOfANetworkFile()
        Dim sFolder As String = s_NewFolder("net-centrality")
        Dim sNet As String = s_Write(sFolder, "sites.net", sSmallNet)
        Ui.Run(Sub()
                   Dim frmNet As Network = frm_Loaded()
                   o_Call(frmNet, "mnuCalculateCentralitiesForLoadedNetwork_Click", Nothing, EventArgs.Empty)
                   o_Call(frmNet, "mnuCalculateCentralitiesForNetworkFromFile_Click", Nothing, EventArgs.Empty)
                   ' The folder dialog's path is set directly instead of answered. The folder
                   ' run's output is named from sites.net as sites_cent.txt, and the final "OK"
                   ' follows it.
                   frmNet.fbdFolders.SelectedPath = sFolder
                   o_Call(frmNet, "mnuCalculateCentralitiesForNetworksInFolder_Click", Nothing, EventArgs.Empty)
                   frmNet.Dispose()
               End Sub, "Open=" & sNet, "Save=" & sFolder & "loaded.txt", "Open=" & sNet, "Save=" & sFolder & "file.txt", "OK")
        Dim sTable() As String = File.ReadAllLines(sFolder & "loaded.txt")
        ' Density counts node pairs: 4 linked pairs (1-2, 2-3, 1-3, 3-4) out of 6 possible gives
        ' 0.6667. Directed density counts 4 arcs out of 12 ordered pairs, giving 0.3333.
        Assert.StartsWith("Name [Density=0.6667, directed density = 0.3333]" & vbTab & "Indegree", sTable(0))
        ' Gamma's 2.000 matches the weight of its one incoming arc "2 3 2", and 4.000 matches the
        ' sum of its outgoing weights 1 and 3.
        Assert.Equal("www.gamma.com" & vbTab & "2.000" & vbTab & "4.000" & vbTab & "6.000" & vbTab & "6.000" & vbTab & "6.000" & vbTab & "1" & vbTab & "2" & vbTab & "3", sTable(3))
        ' Both the loaded copy and the copy read from file give identical tables, line for line.
        Assert.Equal(sTable, File.ReadAllLines(sFolder & "file.txt"))
        Assert.Equal(sTable, File.ReadAllLines(sFolder & "sites_cent.txt"))
    End Sub

    <Fact>
    Public Sub N9_ColoursByTLDWithACountryKeyAndEstimatesTLDsOfGenericNames()
        Dim sNet As String = s_Write(s_NewFolder("net-tld"), "sites.net", sSmallNet)
        Dim lShown = Ui.Run(Sub()
                                Dim frmNet As Network = frm_Loaded()
                                o_Call(frmNet, "mnuAddNewNode_Click", Nothing, EventArgs.Empty)
                                o_Call(frmNet, "mnuEstimateTLDsOfGenericNames_Click", Nothing, EventArgs.Empty)
                                o_Call(frmNet, "mnuColourURLsByNameSiteOrTLD_Click", Nothing, EventArgs.Empty)
                                o_Call(frmNet, "mnuKeyReplaceTLDsWithNames_Click", Nothing, EventArgs.Empty)
                                Dim cFill() As Color = o_Field(frmNet, "cgNodeFill")
                                ' Fills follow the TLD: both uk sites blue, de red, com yellow,
                                ' and the estimated fr green.
                                Assert.Equal({Color.Blue, Color.Red, Color.Yellow, Color.Blue, Color.Green}, cFill.Skip(1).Take(5).ToArray())
                                Assert.Equal({Color.Blue, Color.Red, Color.Yellow, Color.Green}, cFill.Skip(6).Take(4).ToArray())
                                ' Key entries 6 to 9 give country names after an empty URL part.
                                ' com has no country, so it keeps its TLD, and the old
                                ' "Universities" entry is gone, leaving four.
                                Assert.Equal({vbTab & "United Kingdom", vbTab & "Germany", vbTab & "com", vbTab & "France"}, s_Names(frmNet).Skip(6).Take(4).ToArray())
                                Assert.Equal(4, o_Field(frmNet, "igInformationalNodes"))
                                o_Call(frmNet, "mnuReplaceURLsWithTLDs_Click", Nothing, EventArgs.Empty)
                                ' Each URL part is replaced by its TLD while labels after the tab
                                ' stay. So nodes without a label end with a bare tab.
                                Assert.Equal({"uk" & vbTab & "Alpha", "de" & vbTab & "Beta", "com" & vbTab, "uk" & vbTab, "fr" & vbTab}, s_Names(frmNet).Skip(1).Take(5).ToArray())
                                ' Cancel at the question leaves the names
                                o_Call(frmNet, "mnuReplaceURLsWithTLDs_Click", Nothing, EventArgs.Empty)
                                ' The "No" answer leaves node 1 as the previous call changed it.
                                Assert.Equal("uk" & vbTab & "Alpha", s_Names(frmNet)(1))
                                frmNet.Dispose()
                            End Sub, "Open=" & sNet, "OK=www.france-hotels.com", "OK", "OK=4", "Yes", "OK=4", "No")
        Assert.Equal("1 TLD replacements made.", lShown(2))
    End Sub

    ''' <summary>
    ''' Starting from an empty network, this crawls a served site from one node and labels pages
    ''' from their titles. It then deletes search engines and names known sites among added nodes.
    ''' </summary>
    <Fact>
    Public Sub N10_CrawlsFromASelectedNodeNamesNodesFromTitlesVisitsAndTidiesSites()
        Dim dPages As New Dictionary(Of String, String) From {
            {"home.html", "<html><head><title>Alpha Research Group</title></head><body><a href=""a.html"">A</a> <a href=""b.html"">B</a></body></html>"},
            {"a.html", "<html><head><title>Papers</title></head><body><a href=""c.html"">C</a> <a href=""home.html"">Back</a></body></html>"},
            {"b.html", "<html><head><title>Untitled Document</title></head><body>B</body></html>"}, {"c.html", "<html><body>C</body></html>"}}
        Dim sLog As String = s_NewFolder("net-web") & "stub.log"
        ' Opening a page is recorded in the file named by this variable. Its single trimmed line
        ' is checked after the run.
        Environment.SetEnvironmentVariable("CALVOLOR_STUB_LOG", sLog)
        Using site As New LocalSite(dPages)
            Dim sHost As String = site.sgRoot.Substring(7)
            Ui.Run(Sub()
                       Dim frmNet As New Network
                       frmNet.Show()
                       ' "Yes" confirms deleting the starting network, so the crawl begins from
                       ' the one node added next.
                       o_Call(frmNet, "mnuDeleteWholeNetwork_Click", Nothing, EventArgs.Empty)
                       o_Call(frmNet, "mnuAddNewNode_Click", Nothing, EventArgs.Empty)
                       o_Call(frmNet, "mnuSelectAllNodes_Click", Nothing, EventArgs.Empty)
                       ' Crawling home.html adds a.html and b.html as nodes 2 and 3, with arrows
                       ' home>a and home>b.
                       o_Call(frmNet, "mnuDownloadSelectedNode_Click", Nothing, EventArgs.Empty)
                       Assert.Equal({sHost & "home.html", sHost & "a.html", sHost & "b.html"}, s_Names(frmNet).Skip(1).Take(frmNet.igNodeCount).ToArray())
                       Assert.Equal(2, frmNet.igArrowCount)
                       o_Call(frmNet, "mnuSelectNodesMatchingText_Click", Nothing, EventArgs.Empty)
                       ' Only a.html is selected. Its links add c.html as node 4 plus arrows a>c
                       ' and a>home, the latter to an existing node, giving 4 arrows.
                       o_Call(frmNet, "mnuDownloadSelectedNodes_Click", Nothing, EventArgs.Empty)
                       Assert.Equal(sHost & "c.html", s_Names(frmNet)(4))
                       Assert.Equal(4, frmNet.igArrowCount)
                       o_Call(frmNet, "mnuGetLabelsForNodesFromWebPageTitles_Click", Nothing, EventArgs.Empty)
                       ' Titles become labels after a tab. b's "Untitled Document" gives no label,
                       ' and c has no title.
                       Assert.Equal({sHost & "home.html" & vbTab & "Alpha Research Group", sHost & "a.html" & vbTab & "Papers", sHost & "b.html"}, s_Names(frmNet).Skip(1).Take(3).ToArray())
                       ' a.html is still the one selected node, so its page is the one named in
                       ' the logged line.
                       o_Call(frmNet, "mnuVisitWebPageOfOneSelectedNode_Click", Nothing, EventArgs.Empty)
                       o_Call(frmNet, "mnuAddNewNode_Click", Nothing, EventArgs.Empty)
                       o_Call(frmNet, "mnuAddNewNode_Click", Nothing, EventArgs.Empty)
                       o_Call(frmNet, "mnuDeletePopularSearchEnginesStats_Click", Nothing, EventArgs.Empty)
                       ' The node moved into the deleted node's place keeps its own selection
                       Assert.False(CType(o_Field(frmNet, "bgNodeSelected"), Boolean())(5))
                       o_Call(frmNet, "mnuNamePopularSites_Click", Nothing, EventArgs.Empty)
                       ' Naming known sites adds the "BBC News" label. igNodeCount minus 3 reads
                       ' exactly nodes 4 and 5.
                       Assert.Equal({sHost & "c.html", "news.bbc.co.uk" & vbTab & "BBC News"}, s_Names(frmNet).Skip(4).Take(frmNet.igNodeCount - 3).ToArray())
                       frmNet.Dispose()
                   End Sub, "Yes", "OK=" & sHost & "home.html", "OK=a.html", "OK=2", "OK=www.google.com", "OK=news.bbc.co.uk")
            Assert.Equal("Explorer " & site.sgRoot & "a.html", File.ReadAllText(sLog).Trim())
        End Using
    End Sub

    ''' <summary>
    ''' A fresh window with no file loaded. The answers accept the colour, cancel the second colour
    ''' dialog, accept the font, then dismiss three help messages.
    ''' </summary>
    <Fact>
    Public Sub N11_AppearanceTogglesColoursFontAndHelp()
        Dim lShown = Ui.Run(Sub()
                                Dim frmNet As New Network
                                frmNet.Show()
                                o_Call(frmNet, "mnuDrawNodeNames_Click", Nothing, EventArgs.Empty)
                                Assert.False(frmNet.mnuDrawNodeNames.Checked)
                                frmNet.cdgColor.Color = Color.Teal
                                o_Call(frmNet, "mnuChangeAllNodeColours_Click", Nothing, EventArgs.Empty)
                                ' Every node from 1 to igNodeCount is now teal.
                                Assert.All(CType(o_Field(frmNet, "cgNodeFill"), Color()).Skip(1).Take(frmNet.igNodeCount), Sub(c) Assert.Equal(Color.Teal, c))
                                ' Cancel on the colour dialog for the selected nodes keeps their colour
                                CType(o_Field(frmNet, "bgNodeSelected"), Boolean())(1) = True
                                frmNet.cdgColor.Color = Color.Olive
                                ' "Cancel" answers the colour dialog, so Olive is never applied to
                                ' node 1.
                                o_Call(frmNet, "mnuChangeColour_Click", Nothing, EventArgs.Empty)
                                Assert.Equal(Color.Teal, CType(o_Field(frmNet, "cgNodeFill"), Color())(1))
                                frmNet.fdgFont.Font = New Font(FontFamily.GenericSerif, 14)
                                o_Call(frmNet, "mnuChangeDefaultFont_Click", Nothing, EventArgs.Empty)
                                Assert.Equal(14.0F, frmNet.fntgDefaultFont.Size)
                                o_Call(frmNet, "mnuHelpAbout_Click", Nothing, EventArgs.Empty)
                                o_Call(frmNet, "mnuHelpQuick_Click", Nothing, EventArgs.Empty)
                                o_Call(frmNet, "mnuOnlineHelpManual_Click", Nothing, EventArgs.Empty)
                                frmNet.Dispose()
                            End Sub, "OK", "Cancel", "OK", "OK", "OK", "OK")
        ' The about text, quick help and the online link message are read from lShown at positions
        ' 3 to 5.
        Assert.StartsWith("Network drawing and analysis", lShown(3))
        Assert.StartsWith("Quick help", lShown(4))
        Assert.Equal("Unable to open help link http://docs.example/networkhelp/", lShown(5))
    End Sub

    ''' <summary>
    ''' A two-class partition with "Yes" gives class 1 Square and class 2 Circle. A three-class
    ''' partition with "No" colours class 1 blue, class 2 red and class 3 yellow.
    ''' </summary>
    <Fact>
    Public Sub PartitionFileColoursNodesOrGivesTwoPartitionsShapes()
        Dim sFolder As String = s_NewFolder("net-clu")
        Dim sNet As String = s_Write(sFolder, "sites.net", sSmallNet)
        Dim sClu2 As String = s_Write(sFolder, "two.clu", "*Vertices 4" & vbCrLf & "1" & vbCrLf & "2" & vbCrLf & "2" & vbCrLf & "1" & vbCrLf)
        Dim sClu3 As String = s_Write(sFolder, "three.clu", "*Vertices 4" & vbCrLf & "1" & vbCrLf & "2" & vbCrLf & "3" & vbCrLf & "1" & vbCrLf)
        Ui.Run(Sub()
                   Dim frmNet As Network = frm_Loaded()
                   o_Call(frmNet, "mnuLoadPajekPartition_Click", Nothing, EventArgs.Empty)
                   ' Node 2 loaded as a Square, but as a class 2 node it becomes a Circle.
                   Assert.Equal({"Square", "Circle", "Circle", "Square"}, CType(o_Field(frmNet, "sgNodeShape"), String()).Skip(1).Take(4).ToArray())
                   o_Call(frmNet, "mnuLoadPajekPartition_Click", Nothing, EventArgs.Empty)
                   ' Nodes 1 and 4 share class 1 and so share blue.
                   Assert.Equal({Color.Blue, Color.Red, Color.Yellow, Color.Blue}, CType(o_Field(frmNet, "cgNodeFill"), Color()).Skip(1).Take(4).ToArray())
                   frmNet.Dispose()
               End Sub, "Open=" & sNet, "Open=" & sClu2, "Yes", "Open=" & sClu3, "No")
    End Sub

    ''' <summary>
    ''' Answers open the matrix network, the network without widths, and the malformed file in turn.
    ''' </summary>
    <Fact>
    Public Sub LoaderReadsMatrixAndRefusesOtherFiles()
        Dim sFolder As String = s_NewFolder("net-rules")
        ' The *Matrix cell at row i, column j is the weight of arrow i>j, and zeros give no arrow.
        ' So the rows give 1>2 with weight 2, 2>3 with 1, and 3>1 with 1.
        Dim sMatrix As String = s_Write(sFolder, "matrix.net", "*Vertices 3" & vbCrLf & "1 ""a""" & vbCrLf & "2 ""b""" & vbCrLf & "3 ""c""" & vbCrLf &
                                        "*Matrix" & vbCrLf & "0 2 0" & vbCrLf & "0 0 1" & vbCrLf & "1 0 0" & vbCrLf)
        Dim sNoWidths As String = s_Write(sFolder, "nowidths.net", "*Vertices 3" & vbCrLf & "1 ""a""" & vbCrLf & "2 ""b""" & vbCrLf & "3 ""c""" & vbCrLf & "*Arcs" & vbCrLf & "1 2" & vbCrLf & "2 3" & vbCrLf)
        ' bad.net has no *Vertices line. Its refusal message is the last shown message checked
        ' after the run.
        Dim sBad As String = s_Write(sFolder, "bad.net", "Nodes 3" & vbCrLf & "1 2" & vbCrLf)
        Dim lShown = Ui.Run(Sub()
                                Dim frmNet As Network = frm_Loaded()
                                Assert.Equal(3, frmNet.igArrowCount)
                                Dim iSource() As Integer = o_Field(frmNet, "igArrowSource")
                                Dim iTarget() As Integer = o_Field(frmNet, "igArrowTarget")
                                Dim fWidth() As Single = o_Field(frmNet, "fgArrowWidth")
                                Assert.Equal({"1>2:2", "2>3:1", "3>1:1"}, Enumerable.Range(1, 3).Select(Function(i) iSource(i) & ">" & iTarget(i) & ":" & fWidth(i)).ToArray())
                                ' Arcs without a width have width 1
                                o_Call(frmNet, "mnuLoadPajekOrWebNetwork_Click", Nothing, EventArgs.Empty)
                                ' The first five characters, for example "1>2 1", hold source,
                                ' target and width.
                                Assert.Equal({"1>2 1", "2>3 1"}, s_Arrows(frmNet).Select(Function(s) s.Substring(0, 5)))
                                o_Call(frmNet, "mnuLoadPajekOrWebNetwork_Click", Nothing, EventArgs.Empty)
                                frmNet.Dispose()
                            End Sub, "Open=" & sMatrix, "Open=" & sNoWidths, "Open=" & sBad)
        Assert.Equal("Cannot process this type of Pajek Matrix or file error, sorry!", lShown.Last())
        ' The analysis loader reads arc values as written, so a saved copy keeps them
        Dim sArcs As String = s_Write(sFolder, "arcs.net", "*Vertices 2" & vbCrLf & "1 ""a""" & vbCrLf & "2 ""b""" & vbCrLf & "*Arcs" & vbCrLf & "1 2 3" & vbCrLf)
        ' The analysis loader is called on a new window's GSAE member with fresh dialogs and a
        ' progress bar. The answers open arcs.net, save copy.net, and confirm with "Yes".
        Ui.Run(Sub() Call New Network().GSAE.LoadMatrixFileAndSaveInNewFormat(New OpenFileDialog, New SaveFileDialog, "", New ProgressBar),
               "Open=" & sArcs, "Save=" & sFolder & "copy.net", "Yes")
        ' The arc value 3 is written back unchanged in the last line.
        Assert.Equal(" 1 2 3", File.ReadAllLines(sFolder & "copy.net").Last())
    End Sub
End Class
