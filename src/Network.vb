' Declares the state of a Windows Forms window that holds a network of nodes and arrows. It keeps
' counts, growable arrays of arrow strings and endpoint indices, the bounds of a key area and of
' the drawn area, the last mouse-down and mouse-up positions, and a selected arrow index. Most
' members are WithEvents references to menu items, dialogs, scroll bars, labels, text boxes and a
' status bar, so any method with a matching Handles clause runs when those objects raise events.
' Public fields can be read and set by any code holding the form, while the Dim fields are private
' to the class. Numbers start at 0, Booleans at False, and strings, arrays and object references
' at Nothing, so each must be assigned before its members or elements are used.
Partial Public Class Network
  Inherits System.Windows.Forms.Form 'Windows form that supports the Network data structure


  'GENERAL--------------------------------------------------------------
  'Graph structure constants

  'Global constants
  Public sgGraphName As String

  ''' <summary>
  ''' Being a reference type, it stays Nothing until assigned, so reading its properties before then
  ''' throws a NullReferenceException.
  ''' </summary>
  Public fntgDefaultFont As Font


  ' vvv NODE INFO vvv
  Public igNodeCount As Integer


  'Node visual features
  ' ^^^ NODE INFO ^^^

  'Informational nodes (e.g. key) read from a file
  Dim igInformationalNodes As Integer
  ''' <summary>
  ''' With the three fields below, these private integers hold a minimum and maximum X and Y; all
  ''' start at 0, so before assignment they describe a zero-size box at the origin, and a real box
  ''' needs each minimum not above its maximum.
  ''' </summary>
  Dim igKeyMinX As Integer
  Dim igKeyMinY As Integer
  Dim igKeyMaxX As Integer
  Dim igKeyMaxY As Integer

  ' vvv ARROW INFO (also see below for extra info) vvv

  Public igArrowCount As Integer

  'Arrow visual features
  Public sgArrowInfo() As String
  ' ^^^ ARROW INFO ^^^

  ' vvv EXTRA ARROW INFO vvv
  'For storing information on the nodes that are connected
  Public igArrowInfoSource() As Integer
  ''' <summary>
  ''' Like the other arrays here, it is declared without bounds and is Nothing until ReDim sizes it,
  ''' so indexing it earlier throws; the source and target arrays are separate, so a resize applied
  ''' to one must also be applied to the other to keep a shared index valid in both.
  ''' </summary>
  Public igArrowInfoTarget() As Integer
  ''' <summary>
  ''' A plain Integer kept apart from the arrays, so it starts at 0 and does not follow their
  ''' lengths when they are resized; any code that grows or shrinks the arrays must update it
  ''' itself.
  ''' </summary>
  Public igArrowInfoCount As Integer
  ' ^^^ EXTRA ARROW INFO ^^^


  'PRINTING------------------------------------------------------------------------


  Public sgPajekFileToLoad As String

  ''' <summary>
  ''' Down and up positions are stored in separate fields, so both remain available for comparison
  ''' after the button is released; all four start at 0.
  ''' </summary>
  Dim igMouseDownX As Integer
  Dim igMouseDownY As Integer
  Dim igMouseUpX As Integer
  Dim igMouseUpY As Integer


  'SCROLLING -----------------------------------------------------------------------


  Dim igMinDrawnX As Integer
  ''' <summary>
  ''' With the minimum X declared just above, these form a box for the drawn area; at their default
  ''' of 0 every minimum equals its maximum, giving a width and height of 0.
  ''' </summary>
  Dim igMaxDrawnX As Integer
  Dim igMinDrawnY As Integer
  Dim igMaxDrawnY As Integer

  'MY TEMPORARY VARIABLES

  Dim igSelectedArrow As Integer

  ''' <summary>
  ''' Defaults to False until some code sets it.
  ''' </summary>
  Dim bgUseTitle As Boolean

  ''' <summary>
  ''' WithEvents on this and every field below means a method with a matching Handles clause runs
  ''' when the object raises that event, and assigning a new object to the field moves those
  ''' handlers to it; Friend limits access to the same assembly.
  ''' </summary>
  Friend WithEvents pdgPrint As System.Windows.Forms.PrintDialog
  ''' <summary>
  ''' A PrintDocument raises PrintPage once per page; the handler draws through the event's
  ''' Graphics, and setting HasMorePages to True asks for one more page.
  ''' </summary>
  Friend WithEvents prdPrintDocument As System.Drawing.Printing.PrintDocument
  Friend WithEvents mnuMoveKey As System.Windows.Forms.MenuItem
  Friend WithEvents mnuAddNewKeyEntry As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem34 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuChangeKeyNodeWidths As System.Windows.Forms.MenuItem
  Friend WithEvents mnuAlignKeyElementsToFirstNodeX As System.Windows.Forms.MenuItem
  Friend WithEvents mnuColourURLsByTLD As System.Windows.Forms.MenuItem
  Friend WithEvents mnuCalculateCentralitiesForLoadedNetwork As System.Windows.Forms.MenuItem
  Friend WithEvents mnuCalculateCentralitiesForNetworkFromFile As System.Windows.Forms.MenuItem
  Friend WithEvents mnuCalculateCentralitiesForNetworksInFolder As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' SelectedPath holds the chosen folder only after ShowDialog returns DialogResult.OK.
  ''' </summary>
  Friend WithEvents fbdFolders As System.Windows.Forms.FolderBrowserDialog
  Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuExportNetworkToTextMatrix As System.Windows.Forms.MenuItem
  Friend WithEvents mnuMergeSelectedNodes As System.Windows.Forms.MenuItem
  Friend WithEvents mnuMergeAllSameColourNodes As System.Windows.Forms.MenuItem
  Friend WithEvents mnuReplaceURLsWithTLDs As System.Windows.Forms.MenuItem
  Friend WithEvents mnuReplaceTLDsWithCountryNames As System.Windows.Forms.MenuItem
  Friend WithEvents mnuKeyReplaceTLDsWithNames As System.Windows.Forms.MenuItem
  Friend WithEvents mnuLabelSelectedNodesOnly As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuEstimateTLDsOfGenericNames As System.Windows.Forms.MenuItem
  Friend WithEvents mnuShowInfoOnClickedArrows As System.Windows.Forms.MenuItem
  Friend WithEvents mnuDivideArrowStrengthsByArrowCount As System.Windows.Forms.MenuItem
  Friend WithEvents mnuSetAllArrowStrengthsConstant As System.Windows.Forms.MenuItem
  Friend WithEvents mnuRemoveSelfLinks As System.Windows.Forms.MenuItem
  Friend WithEvents mnuSelectNodesMatchingLinesInFile As System.Windows.Forms.MenuItem
  Friend WithEvents mnuChangeWidthOfArrowsBetweenSelectedNodes As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuArrangeKeyInTwoColumns As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuPutUnconnectedNodesInCorners As System.Windows.Forms.MenuItem
  Friend WithEvents mnuFruchtermanReingoldLayoutSelectedNodesOnly As System.Windows.Forms.MenuItem
  Friend WithEvents mnuFruchtermanReingoldLayoutDisconnectedNodesInCorner As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem41 As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuCalculateNetworkStress As System.Windows.Forms.MenuItem
  Friend WithEvents lblDistApart As System.Windows.Forms.Label
  Friend WithEvents mnuPutNetworkInCircle As System.Windows.Forms.MenuItem
  Friend WithEvents mnuCalculateMinimumNetworkStress As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem43 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuShrinkLinesConnectingOthewiseIsolatedNodes As System.Windows.Forms.MenuItem
  Friend WithEvents mnuColourURLsByNameSiteOrTLD As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuMultiplyNodeWidths As System.Windows.Forms.MenuItem
  Friend WithEvents mnuMultiplyArrowWidths As System.Windows.Forms.MenuItem
  Friend WithEvents mnuDrawBoxAroundKey As System.Windows.Forms.MenuItem

  ''' <summary>
  ''' An IContainer collects components added to it so they can be disposed together; it is Nothing
  ''' until created.
  ''' </summary>
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' MainMenu and the MenuItem fields are the older Windows Forms menu classes; each MenuItem
  ''' raises Click when chosen, and its MenuItems collection holds any submenu.
  ''' </summary>
  Friend WithEvents mnuNetwork As System.Windows.Forms.MainMenu
  Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
  Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
  Friend WithEvents tctlTabs As System.Windows.Forms.TabControl
  Friend WithEvents mnuSaveGraph As System.Windows.Forms.MenuItem
  Friend WithEvents mnuSaveAsPajek As System.Windows.Forms.MenuItem
  Friend WithEvents mnuAppearance As System.Windows.Forms.MenuItem
  Friend WithEvents mnuDrawArrowsOnLines As System.Windows.Forms.MenuItem
  Friend WithEvents mnuHideTab As System.Windows.Forms.MenuItem
  Friend WithEvents tabInfo As System.Windows.Forms.TabPage
  Friend WithEvents lblAbout As System.Windows.Forms.Label
  Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuLoadSmallNetwork As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' A ToolTip holds text per control, set through SetToolTip, and shows it when the pointer rests
  ''' on that control.
  ''' </summary>
  Friend WithEvents ttToolTip As System.Windows.Forms.ToolTip
  ''' <summary>
  ''' A ContextMenu appears through its Show method or by being assigned to a control's ContextMenu
  ''' property, and its items then raise Click like main-menu items.
  ''' </summary>
  Friend WithEvents cmContextMenu As System.Windows.Forms.ContextMenu
  ''' <summary>
  ''' Color holds the user's choice; read it only after ShowDialog returns OK, because Cancel leaves
  ''' the earlier value in place.
  ''' </summary>
  Friend WithEvents cdgColor As System.Windows.Forms.ColorDialog
  Friend WithEvents mnuChangeColour As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuChangeDefaultFont As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' Font holds the chosen font after ShowDialog returns OK, and Cancel leaves the earlier font
  ''' unchanged.
  ''' </summary>
  Friend WithEvents fdgFont As System.Windows.Forms.FontDialog
  Friend WithEvents mnuChangeNodeFont As System.Windows.Forms.MenuItem
  Friend WithEvents mnuLoadRandomGraph As System.Windows.Forms.MenuItem
  Friend WithEvents mnuUseWhiteTextBackround As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' FileName holds the chosen path after ShowDialog returns OK.
  ''' </summary>
  Friend WithEvents ofdOpen As System.Windows.Forms.OpenFileDialog
  Friend WithEvents lblNodeInfo As System.Windows.Forms.Label
  ''' <summary>
  ''' When the user drags or clicks an HScrollBar, Value reaches at most Maximum minus LargeChange
  ''' plus 1; for example, Minimum 0, Maximum 100 and LargeChange 10 give a top of 91, though code
  ''' may set Value as high as Maximum.
  ''' </summary>
  Friend WithEvents hsbNodeSize As System.Windows.Forms.HScrollBar
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents mnuSetMaximumNodeWidth As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' The same reachable upper bound on Value applies to this scroll bar and to the two further
  ''' down.
  ''' </summary>
  Friend WithEvents hsbArrowWidth As System.Windows.Forms.HScrollBar
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents mnuLayout As System.Windows.Forms.MenuItem
  Friend WithEvents mnuFruchtermanReingoldLayout As System.Windows.Forms.MenuItem
  Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
  Friend WithEvents mnuRandomLayout As System.Windows.Forms.MenuItem
  Friend WithEvents mnuCircular As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuLoadSmallishNetwork As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
  Friend WithEvents tabFruchtermanReingold As System.Windows.Forms.TabPage
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents hsbKModifier As System.Windows.Forms.HScrollBar
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents hsbHorizontalMargin As System.Windows.Forms.HScrollBar
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents mnuRemoveArrow As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
  Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
  Friend WithEvents mnuHelpQuick As System.Windows.Forms.MenuItem
  Friend WithEvents mnuChangeBorderColours As System.Windows.Forms.MenuItem
  Friend WithEvents mnuChangeBorderWidthOfSelectedNodes As System.Windows.Forms.MenuItem
  Friend WithEvents mnuColourConnectedNodesUndirected As System.Windows.Forms.MenuItem
  Friend WithEvents mnuColourDirectedComponents As System.Windows.Forms.MenuItem
  Friend WithEvents mnuColourBowTieModel As System.Windows.Forms.MenuItem
  Friend WithEvents mnuColourAllNodesMatchingText As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuColourBordersOfAllNodesMatchingText As System.Windows.Forms.MenuItem
  Friend WithEvents mnuResizeBorderOfAllNodesMatchingText As System.Windows.Forms.MenuItem
  Friend WithEvents mnuSelectNodesMatchingText As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuSelectAllNodes As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuDownloadSelectedNode As System.Windows.Forms.MenuItem
  Friend WithEvents mnuDownloadSelectedNodes As System.Windows.Forms.MenuItem
  Friend WithEvents mnuSelectAllNodesOfAColour As System.Windows.Forms.MenuItem
  Friend WithEvents mnuSelectAllNodesWithSameColourAsSelectedNode As System.Windows.Forms.MenuItem
  Friend WithEvents mnuArrowsHaveDifferentWidths As System.Windows.Forms.MenuItem
  Friend WithEvents mnuChangeArrowColour As System.Windows.Forms.MenuItem
  Friend WithEvents mnuSetXCoord As System.Windows.Forms.MenuItem
  Friend WithEvents mnuDeleteWholeNetwork As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuOnlineHelpManual As System.Windows.Forms.MenuItem
  Friend WithEvents mnuMoveAllSelectedNodes As System.Windows.Forms.MenuItem
  Friend WithEvents mnuStretchSelectedNodes As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuSetNewYCoordSelectedNodes As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' A StatusBar shows its StatusBarPanel entries only when ShowPanels is True and the panels are
  ''' in its Panels collection; otherwise it shows its own Text.
  ''' </summary>
  Friend WithEvents stbStatusBar As System.Windows.Forms.StatusBar
  Friend WithEvents sbpPanelMouseXY As System.Windows.Forms.StatusBarPanel
  Friend WithEvents sbpPrintDimensions As System.Windows.Forms.StatusBarPanel
  Friend WithEvents mnuShowScreenAndNetworkDimensions2 As System.Windows.Forms.MenuItem
  Friend WithEvents sbpInfo As System.Windows.Forms.StatusBarPanel
  ''' <summary>
  ''' Checked gives its state, and CheckedChanged fires on every change, including changes made by
  ''' code.
  ''' </summary>
  Friend WithEvents chkUseArrowWidthsInFR As System.Windows.Forms.CheckBox
  Friend WithEvents mnuLoadPajekPartition As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
  Friend WithEvents mnuInfo As System.Windows.Forms.MenuItem
  Friend WithEvents mnuCountArrowsWithinAndBetweenGroups As System.Windows.Forms.MenuItem
  Friend WithEvents mnuNodesCanHaveDifferentSizes As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' Text on a TextBox returns an empty string rather than Nothing when the box is blank, so it can
  ''' be compared without a Nothing check.
  ''' </summary>
  Friend WithEvents txtNodeURL As System.Windows.Forms.TextBox
  ''' <summary>
  ''' Raises Click when pressed, including through the keyboard while it has focus.
  ''' </summary>
  Friend WithEvents cmdChangeNodeProperties As System.Windows.Forms.Button
  Friend WithEvents txtNodeName As System.Windows.Forms.TextBox
  Friend WithEvents lblNodeID As System.Windows.Forms.Label

End Class
