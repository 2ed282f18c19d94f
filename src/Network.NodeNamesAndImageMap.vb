' Manages the network form's node records and bulk edits to them. The shared 1-based arrays are
' used from index 1 up to igNodeCount and igArrowCount: sgNodeName (URL, optionally a tab and a
' label), bgNodeSelected, igNodeX/igNodeY and igArrowSource/igArrowTarget. The tidying routines
' clear the selection, flag nodes whose record contains a known site substring, and pass the flags
' to RemoveSelectedNodesAndArrows; the menu handlers then call Invalidate so the form repaints.
' The same arrays feed the HTML image map export, the degree and density measures, and the node
' info loader, which matches names through a trie.
Option Strict On

Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D

Partial Public Class Network
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code " 'Network

#End Region

#Region "Node and arrow data"
    'NodeName records contain URL, a tab char, then page label (if known) or other node info
#End Region

#Region "Node Names"

    ''' <summary>
    ''' Writes the node edit boxes back into the record of the node whose number is shown in
    ''' lblNodeID, using the URL-tab-label layout that the other routines split apart again.
    ''' </summary>
    Private Sub UpdateNodeNameAndURL()
        Dim iNode As Integer = CInt(Val(lblNodeID.Text))
        ' Val returns 0 for empty or non-numeric text, so when no node is shown the routine exits
        ' without writing; "12" gives node 12.
        If iNode < 1 Then Exit Sub
        If txtNodeName.Text = "" Then
            ' With no label, the record is just the URL, with no trailing tab.
            sgNodeName(iNode) = txtNodeURL.Text
        Else
            sgNodeName(iNode) = txtNodeURL.Text & vbTab & txtNodeName.Text
        End If
        Invalidate()
    End Sub

    ''' <summary>
    ''' Only the lowest-numbered selected node is looked up. The loop exits after the first match,
    ''' so any other selected nodes are left unchanged.
    ''' </summary>
    Private Sub mnuGetNodeNameFromHomePage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGetNodeNameFromHomePage.Click
        For I As Integer = 1 To igNodeCount
            If bgNodeSelected(I) Then
                GetLabelFromNodeFromWebPage(I, True)
                Invalidate()
                Exit Sub
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Cleans a page title in place for use as a node label. Titles under 6 characters are left
    ''' alone. All the word removals are case-sensitive. "Welcome to" is removed before "Welcome" so
    ''' that a stray "to" is not left behind. Example: "Acme Home Page -" becomes "Acme   -" after
    ''' the word removals, "Acme -" after the two space-collapsing passes, and "Acme" after the
    ''' trailing trim.
    ''' </summary>
    Private Sub PrunePageTitle(ByRef sTitle As String)
        If sTitle Is Nothing OrElse sTitle.Length < 6 Then Exit Sub
        Dim sPossibleEnd As String
        'prune it
        If sTitle.IndexOf("Front") >= 0 Then sTitle = sTitle.Replace("Front", "")
        If sTitle.IndexOf("home") >= 0 Then sTitle = sTitle.Replace("home", "")
        If sTitle.IndexOf("Home") >= 0 Then sTitle = sTitle.Replace("Home", "")
        If sTitle.IndexOf("page") >= 0 Then sTitle = sTitle.Replace("page", "")
        If sTitle.IndexOf("Page") >= 0 Then sTitle = sTitle.Replace("Page", "")
        If sTitle.IndexOf("Welcome to") >= 0 Then sTitle = sTitle.Replace("Welcome to", "")
        If sTitle.IndexOf("Welcome") >= 0 Then sTitle = sTitle.Replace("Welcome", "")
        If sTitle.IndexOf("|") >= 0 Then sTitle = sTitle.Replace("|", " ")
        ' Two Replace passes fully collapse a run of up to four spaces. A longer run can still
        ' leave a double space.
        If sTitle.IndexOf("  ") >= 0 Then
            sTitle = sTitle.Replace("  ", " ")
            If sTitle.IndexOf("  ") >= 0 Then sTitle = sTitle.Replace("  ", " ")
        End If
        ' Strips trailing space and punctuation one character at a time, but never shortens the
        ' title below 3 characters. Leading spaces left by the removals are kept.
        Do While sTitle.Length > 2
            sPossibleEnd = sTitle.Substring(sTitle.Length - 1)
            If sPossibleEnd = " " OrElse _
                    sPossibleEnd = "," OrElse _
                    sPossibleEnd = "." OrElse _
                    sPossibleEnd = ":" OrElse _
                    sPossibleEnd = ";" OrElse _
                    sPossibleEnd = "-" Then
                sTitle = sTitle.Substring(0, sTitle.Length - 1)
            Else
                Exit Sub
            End If
        Loop
    End Sub

#End Region

#Region "Draw Image Map of Nodes"

    ''' <summary>
    ''' Swaps in an HTML-only filter for this save and puts the previous filter back afterwards, so
    ''' other save actions sharing sfdSave keep their own filter.
    ''' </summary>
    Private Sub mnuSaveHTMLImageMap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveHTMLImageMap.Click
        sfdSave.Title = "Enter HTML file name for ImageMap page"
        Dim sOldFilter As String = sfdSave.Filter
        sfdSave.Filter = "Web page (*.htm)|*.htm"
        If sfdSave.ShowDialog = Windows.Forms.DialogResult.OK AndAlso sfdSave.FileName <> "" Then
            Cursor = Cursors.WaitCursor
            MakeImageMap(sfdSave.FileName)
            Cursor = Cursors.Default
        End If
        sfdSave.Filter = sOldFilter
    End Sub

    ''' <summary>
    ''' Writes an XHTML page holding a client-side image map with one clickable circle per node. If
    ''' the file cannot be opened, the exception text is shown as the message box title and nothing
    ''' is written.
    ''' </summary>
    Private Sub MakeImageMap(ByRef sSaveFileName As String)
        Dim sw As StreamWriter
        Try
            sw = New StreamWriter(sSaveFileName)
        Catch ex As Exception
            MsgBox("Can't save web page! " & vbNewLine & sSaveFileName, MsgBoxStyle.Critical, ex.Message)
            Exit Sub
        End Try
        'output html header
        sw.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbNewLine & _
            "<html xmlns=""http://www.w3.org/1999/xhtml"" xml:lang=""en"" lang=""en"" dir=""ltr"">" & vbNewLine & _
            "<head>" & vbNewLine & _
            "<title>Image map example from Webometric Analyst Network</title>" & vbNewLine & _
            "<body>" & vbNewLine)
        'output map
        sw.WriteLine("<map name=""Network_1"">" & vbNewLine)
        Dim iNodeRadius As Integer
        Dim sURL As String
        Dim sName As String
        For I As Integer = 1 To igNodeCount
            ' Uses the node's label as the hover text, falling back to its URL when the node has
            ' no label.
            sName = s_NodeNameOnly(I)
            sURL = s_NodeURLOnly(I)
            If sName = "" Then sName = sURL
            sURL = zPARSEURL.s_GetFullURL(sURL)
            ' The drawn radius is truncated and then raised to at least 10 pixels so that small
            ' nodes stay clickable. For example, 6.7 becomes 10 and 23.9 becomes 23.
            iNodeRadius = CInt(Int(f_NodeRadiusDrawn(I)))
            If iNodeRadius < 10 Then iNodeRadius = 10
            ' Each area is centred on the node's drawing coordinates. The href, alt and title
            ' values are HTML-encoded so that quotes or ampersands in URLs and labels cannot break
            ' the attributes.
            sw.WriteLine("<area href=""" & System.Net.WebUtility.HtmlEncode(sURL) & """ shape=""circle"" coords=""" & _
               igNodeX(I) & "," & igNodeY(I) & "," & iNodeRadius & """ alt=""" & System.Net.WebUtility.HtmlEncode(sName) & _
                """ title=""" & System.Net.WebUtility.HtmlEncode(sName) & """ />")
        Next I
        sw.WriteLine("</map>" & vbNewLine)
        ' The image reference is the fixed name network.jpg, so the network picture has to sit
        ' beside the page under that name for the map to line up.
        sw.WriteLine("<img src=""network.jpg"" usemap=""#Network_1"" />" & vbNewLine)
        sw.WriteLine(modLfpDomainNames.sgBingBottomPageDisclaimer & _
                     "</body>" & vbNewLine & "</html>")
        sw.Close()
    End Sub

#End Region

    Private Sub mnuDeletePopularSearchEnginesStats_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeletePopularSearchEnginesStats.Click
        DeletePopularSearchEnginesStats()
        Invalidate()
    End Sub

    ''' <summary>
    ''' Matches anywhere in the whole record, including the label, and the matching is
    ''' case-sensitive. Clearing the selection first means only nodes matched here are removed, not
    ''' anything the user had selected before.
    ''' </summary>
    Private Sub DeletePopularSearchEnginesStats()
        Dim bTest As Boolean = False
        UnselectAllNodes()
        For I As Integer = 1 To igNodeCount
            'select popular sites
            If sgNodeName(I).IndexOf("google.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("yahoo.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("dmoz.or") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("webcrawler.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("lycos.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("bing.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("technorati.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("blogcatalog.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("feedburner.") >= 0 OrElse sgNodeName(I).IndexOf("feedproxy.") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf(".bp.blogspot.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("validator.w3.org") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("jigsaw.w3.org") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("quantcast.com") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("statcounter.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("creativecommons.org") >= 0 Then bgNodeSelected(I) = True
        Next I
        'delete selected sites
        RemoveSelectedNodesAndArrows()
    End Sub

    Private Sub mnuDeletePopularBlogsSocialNetworks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeletePopularBlogsSocialNetworks.Click
        DeletePopularBlogsSocialNetworks()
        Invalidate()
    End Sub

    Private Sub DeletePopularBlogsSocialNetworks()
        Dim bTest As Boolean = False
        UnselectAllNodes()
        For I As Integer = 1 To igNodeCount
            'select popular sites
            If sgNodeName(I).IndexOf("blogger.co") = 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("wordpress.org") = 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("myspace.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("facebook.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("geocities.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("twitter.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("newsgator.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("bloglines.co") = 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("blogspot.co") = 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("flickr.co") = 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("youtube.co") = 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("stumbleupon.co") = 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("del.icio.us") = 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("reddit.co") = 0 Then bgNodeSelected(I) = True
        Next I
        'delete selected sites
        RemoveSelectedNodesAndArrows()
    End Sub

    Private Sub mnuDeleteNewsSites_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteNewsSites.Click
        DeleteNewsSites()
        Invalidate()
    End Sub

    Private Sub DeleteNewsSites()
        Dim bTest As Boolean = False
        UnselectAllNodes()
        For I As Integer = 1 To igNodeCount
            'select popular sites
            If sgNodeName(I).ToLower.IndexOf("digg.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("nytimes.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("bbc.co") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("guardian.co.uk") >= 0 Then bgNodeSelected(I) = True
            If sgNodeName(I).IndexOf("cnn.com") >= 0 Then bgNodeSelected(I) = True
        Next I
        'delete selected sites
        RemoveSelectedNodesAndArrows()
    End Sub

    Private Sub mnuNamePopularSites_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNamePopularSites.Click
        NamePopularSites()
        Invalidate()
    End Sub

    ''' <summary>
    ''' Replaces the label of each recognised site with a fixed one, keeping the URL. Each test
    ''' reads the record as left by the tests before it, so a later match replaces an earlier label.
    ''' Clearing the selection leaves no nodes selected afterwards.
    ''' </summary>
    Private Sub NamePopularSites()
        UnselectAllNodes()
        For I As Integer = 1 To igNodeCount
            'name popular sites
            If sgNodeName(I).IndexOf("google.co") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Google"
            If sgNodeName(I).IndexOf("facebook.co") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Facebook"
            ' The more specific news.bbc pattern is tested before plain bbc. Otherwise every BBC
            ' News node would be labelled just "BBC". The Yahoo pair below follows the same order.
            If sgNodeName(I).IndexOf("news.bbc.co") >= 0 Then
                sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "BBC News"
            ElseIf sgNodeName(I).IndexOf("bbc.co") >= 0 Then
                sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "BBC"
            End If
            If sgNodeName(I).IndexOf("my.yahoo.co") >= 0 Then
                sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "My Yahoo!"
            ElseIf sgNodeName(I).IndexOf("yahoo.co") >= 0 Then
                sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Yahoo!"
            End If
            If sgNodeName(I).IndexOf("wikipedia.") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Wikipedia"
            If sgNodeName(I).IndexOf("flickr.co") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Flickr - Pictures"
            If sgNodeName(I).IndexOf("youtube.co") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "YouTube"
            If sgNodeName(I).IndexOf("guardian.co.uk") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "The Guardian"
            If sgNodeName(I).IndexOf("nytimes.com") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "New York Times"
            If sgNodeName(I).IndexOf("digg.com") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Digg - News"
            ' These "= 0" tests only label records that begin with the domain.
            If sgNodeName(I).IndexOf("del.icio.us") = 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "del.icio.us - Bookmarks"
            If sgNodeName(I).IndexOf("stumbleupon.com") = 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "StumbleUpon - Bookmarks"
            If sgNodeName(I).IndexOf("amazon.co") = 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Amazon"
            If sgNodeName(I).IndexOf("archive.org") = 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Internet Archive"
            If sgNodeName(I).IndexOf("linkedin") = 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "LinkedIn"
            If sgNodeName(I).IndexOf("twitter.com") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Twitter"
            If sgNodeName(I).IndexOf("berr.gov.uk") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Business, Enterprise and Regulatory Reform"
            If sgNodeName(I).IndexOf("dti") = 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "DTI"
            If sgNodeName(I).IndexOf("blogger.com") = 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Blogger"
            If sgNodeName(I).IndexOf("britishcouncil.org") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "British Council"
            If sgNodeName(I).IndexOf("businesslink") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Business Link"
            If sgNodeName(I).IndexOf("awardsforall") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Awards For All"
            If sgNodeName(I).IndexOf("hlf.org.uk") >= 0 Then sgNodeName(I) = s_NodeURLOnly(I) & vbTab & "Heritage Lottery Fund"
        Next I
    End Sub

    Private Sub frmNetwork_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Only file drops are accepted; any other dragged data shows the no-drop cursor.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub frmNetwork_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        ' Only the first dropped file is considered. Any exception, including one raised while
        ' loading, is caught and ignored with no message.
        Dim sDrop() As String = DirectCast(e.Data.GetData("FileDrop", False), String())
        Try
            ' The path must contain ".net" somewhere after its first character. The confirmation
            ' is needed because loading replaces the current network; choosing No or Cancel leaves
            ' everything unchanged.
            If sDrop(0).IndexOf(".net") > 0 Then
                If MsgBox("Are you sure you want to load " & sDrop(0) & "? All current work will be lost.", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                    LoadPajekOrWebNetworkFromFile(sDrop(0))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuAllGraphTidying_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllGraphTidying.Click
        'Option to run them all
        DeleteNewsSites()
        DeletePopularBlogsSocialNetworks()
        DeletePopularSearchEnginesStats()
        NamePopularSites()
        Invalidate()
    End Sub

    Private Sub mnuSelectAllDisconnectedNodes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectAllDisconnectedNodes.Click
        SelectAllDisconnectedNodes()
        Invalidate()
    End Sub

    Private Sub SelectAllDisconnectedNodes()
        SelectAllDisconnectedNodes(bgNodeSelected)
    End Sub

    ''' <summary>
    ''' Overwrites the whole selection passed in: every node ends up selected unless it has an arrow
    ''' to or from another node. For example, arrow 3→3 leaves node 3 selected, while arrow 2→5
    ''' deselects both 2 and 5.
    ''' </summary>
    Private Sub SelectAllDisconnectedNodes(ByRef bNodeSelected() As Boolean)
        For I As Integer = 1 To igNodeCount
            'First select all nodes whether selected or not
            bNodeSelected(I) = True
        Next I
        For I As Integer = 1 To igArrowCount
            'Now unselect all nodes that participate in an arrow, ignoring loops (node = node)
            If igArrowSource(I) = igArrowTarget(I) Then
            Else
                bNodeSelected(igArrowSource(I)) = False
                bNodeSelected(igArrowTarget(I)) = False
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Gives the exact opposite result: only nodes with an arrow to a different node end up
    ''' selected, and any previous selection is discarded.
    ''' </summary>
    Private Sub SelectAllConnectedNodes(ByRef bNodeSelected() As Boolean)
        For I As Integer = 1 To igNodeCount
            'First unselect all nodes whether selected or not
            bNodeSelected(I) = False
        Next I
        For I As Integer = 1 To igArrowCount
            'Now select all nodes that participate in an arrow, ignoring loops (node = node)
            If igArrowSource(I) = igArrowTarget(I) Then
            Else
                bNodeSelected(igArrowSource(I)) = True
                bNodeSelected(igArrowTarget(I)) = True
            End If
        Next I
    End Sub

    Private Sub frmNetwork_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    End Sub

    Private Sub frmNetwork_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' While either edit box has focus, Delete and the arrow keys are left to the text box, so
        ' typing cannot delete or move nodes.
        If ActiveControl Is txtNodeURL Then Exit Sub
        If ActiveControl Is txtNodeName Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Delete
                DeleteSelectedNodes()
            Case Keys.Left
                MoveSelectedNodes(-1, 0, True)
            Case Keys.Right
                MoveSelectedNodes(1, 0, True)
            Case Keys.Up
                MoveSelectedNodes(0, -1, True)
            Case Keys.Down
                MoveSelectedNodes(0, 1, True)
        End Select
    End Sub

    ''' <summary>
    ''' Counts distinct neighbours rather than arrows, so repeated arrows count once and self-loops
    ''' never count. Degree counts each neighbour linked in either direction once. For node 1 with
    ''' arrows 1→2, 1→2, 2→1, 1→3 and 1→1, the results are out 2 (nodes 2 and 3), in 1 (node 2) and
    ''' degree 2.
    ''' </summary>
    Private Sub NodeDegrees(ByVal iSelectedNode As Integer, ByRef iInDegree As Integer, ByRef iOutDegree As Integer, ByRef iDegree As Integer)
        ' The arrays are indexed by neighbour node number; VB gives them bounds 0..igNodeCount.
        Dim bOutwardArrow(igNodeCount) As Boolean
        Dim bInwardArrow(igNodeCount) As Boolean
        For I As Integer = 1 To igArrowCount
            If igArrowSource(I) = iSelectedNode Then
                'out link
                If igArrowTarget(I) <> iSelectedNode Then bOutwardArrow(igArrowTarget(I)) = True
            ElseIf igArrowTarget(I) = iSelectedNode Then
                bInwardArrow(igArrowSource(I)) = True
            End If
        Next I
        iInDegree = 0
        iOutDegree = 0
        iDegree = 0
        For I As Integer = 1 To igNodeCount
            If bOutwardArrow(I) Then iOutDegree += 1
            If bInwardArrow(I) Then iInDegree += 1
            If bOutwardArrow(I) OrElse bInwardArrow(I) Then iDegree += 1
        Next
    End Sub

    ''' <summary>
    ''' Directed density is arrows divided by n(n−1), using igArrowCount as it stands. For 4 nodes
    ''' there are 12 possible arrows, so 6 arrows give 0.5. With 0 or 1 node the possible count is
    ''' 0, and the result is 0.
    ''' </summary>
    Private Function f_DirectedNetworkDensity() As Double
        Dim iPossibleArrowCount As Integer = igNodeCount * igNodeCount - igNodeCount   'Number of possible arrows
        If iPossibleArrowCount = 0 Then Return 0
        Return igArrowCount / iPossibleArrowCount
    End Function

    ''' <summary>
    ''' Undirected density counts each unordered node pair once. Each arrow is reoriented from the
    ''' smaller to the larger node number, the pairs are sorted together, and changes between
    ''' neighbouring pairs are counted. With 4 nodes there are 6 possible edges; arrows 1→2, 2→1 and
    ''' 3→4 give pairs (1,2), (1,2) and (3,4), which is 2 edges, or about 0.333.
    ''' </summary>
    Private Function f_UndirectedNetworkDensity() As Double
        Dim iPossibleEdgeCount As Integer = CInt((igNodeCount * igNodeCount - igNodeCount) / 2)    'Number of possible edges
        If iPossibleEdgeCount = 0 OrElse igArrowCount = 0 Then Return 0
        Dim iArrowSource(igArrowCount) As Integer
        Dim iArrowTarget(igArrowCount) As Integer
        For I As Integer = 1 To igArrowCount
            If igArrowSource(I) < igArrowTarget(I) Then
                iArrowSource(I) = igArrowSource(I)
                iArrowTarget(I) = igArrowTarget(I)
            Else
                iArrowSource(I) = igArrowTarget(I)
                iArrowTarget(I) = igArrowSource(I)
            End If
        Next I
        Dim iEdgeCount As Integer
        ' The count below relies on equal pairs ending up next to each other after this sort.
        Sort.QuickSortNumbersWithNumbers(iArrowSource, iArrowTarget, 1, igArrowCount)
        ' Starts at 1 because the first pair is always a new edge. The early return guarantees
        ' that at least one arrow exists here.
        iEdgeCount = 1
        For I As Integer = 2 To igArrowCount
            If iArrowSource(I) = iArrowSource(I - 1) AndAlso iArrowTarget(I) = iArrowTarget(I - 1) Then
            Else
                iEdgeCount += 1
            End If
        Next I
        Return iEdgeCount / iPossibleEdgeCount
    End Function

#Region "load node info"

    ''' <summary>
    ''' Reads a tab-separated file in which each line holds a node name, a tab, then info text. Each
    ''' name is looked up in a trie built from the current node names, and the info is stored in
    ''' sgNodeInfo at the returned position. Lines that are empty or have no tab are skipped, fields
    ''' after the second are ignored, and a later line for the same name overwrites an earlier one.
    ''' </summary>
    Private Sub LoadNodeInfo(ByRef sNodeInfoFile As String)
        'Just look up node names in file and stuff into info array
        If Not File.Exists(sNodeInfoFile) Then Exit Sub
        Dim iNodeTrieLefts() As Integer
        Dim iNodeTrieRights() As Integer
        Dim iTrieNodeCount As Integer
        Dim iTriePosition As Integer
        Dim sTrieSortedNodeNames() As String
        LoadNodeNamesIntoTrie(sTrieSortedNodeNames, iNodeTrieLefts, iNodeTrieRights, iTrieNodeCount)
        Dim srIn As New StreamReader(sNodeInfoFile)
        Dim sLine As String = srIn.ReadLine
        Dim sData() As String
        Do Until sLine Is Nothing
            If sLine <> "" AndAlso sLine.IndexOf(vbTab) >= 0 Then
                sData = sLine.Split(CChar(vbTab))
                iTriePosition = Trie.i_GetTriePositionForString(sData(0), sTrieSortedNodeNames, iNodeTrieLefts, iNodeTrieRights, iTrieNodeCount, True)
                ' A lookup position of 0 or less means the name was not found. Empty info text is
                ' not stored, so it never clears an existing entry.
                If iTriePosition > 0 AndAlso sData(1) <> "" Then
                    sgNodeInfo(iTriePosition) = sData(1)
                End If
            End If
            sLine = srIn.ReadLine
        Loop
        srIn.Close()
    End Sub

#End Region

End Class
