Partial Public Class Network
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Code that touches the form's controls must come after InitializeComponent.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only dispose the components on an explicit Dispose. On the finalizer path (disposing
        ' False) they may already have been finalized.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This is always called, so the base form releases its own resources even when disposing
        ' is False.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

#End Region


#Region "Supporting objects"
    ' The complete data set of the network, internally and for Pajek output
    Friend WithEvents GSAE As New GraphStructureAnalysisEnvironment

    ' This thing does all the dirty work of analysis
#End Region

#Region "Global constants"
    ' Colours of feedback links used to show things and the like
    Dim cgDefaultArrowColour As Color = Color.Silver
    Dim cgDefaultNodeNameColour As Color = Color.Black
    Dim cgDefaultNodeURLColour As Color = Color.Black
#End Region

#Region "Global variables"
    Dim igMouseDraggedFromX As Integer ' Mouse dragging from X co-ordinates
    Dim igMouseDraggedFromY As Integer ' Mouse dragging from Y co-ordinates

    ' Node details
    Dim igNodeX(MAX_NODES) As Integer ' X position of nodes
    ''' <summary>
    ''' Every node array is indexed by the same node number, so entry i in each array describes one
    ''' node. An upper bound of 10000 gives 10001 slots, indices 0 to 10000.
    ''' </summary>
    Dim igNodeY(MAX_NODES) As Integer ' Y position of nodes

    Dim bgNodeSelected(MAX_NODES) As Boolean ' True if the node is selected
    Dim fgNodeSize(MAX_NODES) As Single ' size of the node, will make this variable later
    Dim igNodeBorderWidth(MAX_NODES) As Integer ' width of node's border
    ''' <summary>
    ''' Color is a structure, so unset fill and boundary entries hold Color.Empty rather than a
    ''' drawable colour.
    ''' </summary>
    Dim cgNodeFill(MAX_NODES) As Color ' Node fill colour
    Dim cgNodeBoundary(MAX_NODES) As Color ' boundary line  colour
    ''' <summary>
    ''' Unset name, info and shape entries are Nothing, not empty strings, so string calls on them
    ''' need a check first.
    ''' </summary>
    Dim sgNodeName(MAX_NODES) As String ' Name to display in node
    Dim sgNodeInfo(MAX_NODES) As String ' Name with additional info appended (e.g. for a URL a page title)
    Dim sgNodeShape(MAX_NODES) As String ' Shape for node
    ''' <summary>
    ''' Font entries start as Nothing until a font is assigned to that node.
    ''' </summary>
    Dim fngNodeFont(MAX_NODES) As Font ' The font of the text associated with a node
    ''' <summary>
    ''' All entries start False, so no node is held in place until one is set.
    ''' </summary>
    Dim bgPinNode(MAX_NODES) As Boolean ' If true the node is held in position (used in drawing layout algorithms)


    Dim igKeyCols As Integer = 1 ' Number of columns to divide the key into

    ' Arrow positioning
    Dim bgArrowTwinsCalculated As Boolean = False
    ' are there arrows that connect the same two nodes (this slows things down a lot, so is only calculated when neessary)

    Dim igArrowSource(MAX_ARROWS) As Integer ' Source of arrow
    ''' <summary>
    ''' The arrow arrays share one arrow index, 0 to 50000 (50001 slots), separate from the node
    ''' bound.
    ''' </summary>
    Dim igArrowTarget(MAX_ARROWS) As Integer ' Target of arrow
    Dim igArrowTwin(MAX_ARROWS) As Integer ' A second arrow with the same source and target (or target and source)
    Dim igArrowDisplaceX(MAX_ARROWS) As Integer ' Displacement of the arrow for drawing purposes
    Dim igArrowDisplaceY(MAX_ARROWS) As Integer ' Displacement of the arrow for drawing purposes
    Dim fgArrowWidth(MAX_ARROWS) As Single ' Width of the arrow line
    Dim cgArrowColor(MAX_ARROWS) As Color ' The color of the arrow

    Dim igPrinterOffsetX As Integer = 0 ' Used for printing
    Dim igPrinterOffsetY As Integer = 0
    ''' <summary>
    ''' This converts inches to screen pixels at 96 per inch. For example, a 0.5 inch margin is 48
    ''' pixels.
    ''' </summary>
    Dim igPxIn As Integer = 96 ' Pixels in an inch

#End Region


End Class
