Partial Public Class Network
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Network))
        Me.mnuNetwork = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuSaveAsPajek = New System.Windows.Forms.MenuItem
        Me.mnuSaveAsSocSciBotNetwork = New System.Windows.Forms.MenuItem
        Me.mnuSaveGraph = New System.Windows.Forms.MenuItem
        Me.MenuItem38 = New System.Windows.Forms.MenuItem
        Me.mnuExportNetworkToTextMatrix = New System.Windows.Forms.MenuItem
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.mnuSaveHTMLImageMap = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.mnuLoadPajekOrWebNetwork = New System.Windows.Forms.MenuItem
        Me.mnuAssumeSymmetricNetworkForArrowColours = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuLoadSmallNetwork = New System.Windows.Forms.MenuItem
        Me.mnuLoadSmallishNetwork = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mnuLoadRandomGraph = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuPrint = New System.Windows.Forms.MenuItem
        Me.mnuSetPrintingOffsets = New System.Windows.Forms.MenuItem
        Me.mnuChangePixelsPerInch = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuAppearance = New System.Windows.Forms.MenuItem
        Me.mnuDrawArrowsOnLines = New System.Windows.Forms.MenuItem
        Me.mnuDrawNodeNames = New System.Windows.Forms.MenuItem
        Me.mnuChangeNodeNameColour = New System.Windows.Forms.MenuItem
        Me.mnuDrawNodeURLs = New System.Windows.Forms.MenuItem
        Me.mnuLabelSelectedNodesOnly = New System.Windows.Forms.MenuItem
        Me.mnuChangeURLColour = New System.Windows.Forms.MenuItem
        Me.mnuUseWhiteTextBackround = New System.Windows.Forms.MenuItem
        Me.mnuArrowsHaveDifferentWidths = New System.Windows.Forms.MenuItem
        Me.mnuNodesCanHaveDifferentSizes = New System.Windows.Forms.MenuItem
        Me.mnuArrowsCanHaveDifferentColors = New System.Windows.Forms.MenuItem
        Me.mnuPreventArrowOverlap = New System.Windows.Forms.MenuItem
        Me.mnuShowInfoOnClickedArrows = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.mnuAutoGetNodeNames = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.mnuEstimateTLDsOfGenericNames = New System.Windows.Forms.MenuItem
        Me.mnuColourURLsByNameSiteOrTLD = New System.Windows.Forms.MenuItem
        Me.mnuColourURLsByTLD = New System.Windows.Forms.MenuItem
        Me.mnuReplaceURLsWithTLDs = New System.Windows.Forms.MenuItem
        Me.mnuReplaceTLDsWithCountryNames = New System.Windows.Forms.MenuItem
        Me.mnuKeyReplaceTLDsWithNames = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.mnuGetLabelsForNodesFromWebPageTitles = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuChangeDefaultFont = New System.Windows.Forms.MenuItem
        Me.mnuChangeArrowColour = New System.Windows.Forms.MenuItem
        Me.mnuChangeAllNodeColours = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuSetMaximumNodeWidth = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.mnuHideTab = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.mnuShowExtraTextOnNodeClick = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.mnuAddTitle = New System.Windows.Forms.MenuItem
        Me.MenuItem34 = New System.Windows.Forms.MenuItem
        Me.mnuAddKey = New System.Windows.Forms.MenuItem
        Me.mnuRemoveKey = New System.Windows.Forms.MenuItem
        Me.MenuItem39 = New System.Windows.Forms.MenuItem
        Me.mnuMoveKey = New System.Windows.Forms.MenuItem
        Me.mnuChangeKeyNodeWidths = New System.Windows.Forms.MenuItem
        Me.mnuDrawBoxAroundKey = New System.Windows.Forms.MenuItem
        Me.mnuArrangeKeyInTwoColumns = New System.Windows.Forms.MenuItem
        Me.mnuAlignKeyElementsToFirstNodeX = New System.Windows.Forms.MenuItem
        Me.MenuItem40 = New System.Windows.Forms.MenuItem
        Me.mnuAddNewKeyEntry = New System.Windows.Forms.MenuItem
        Me.mnuEditKeyEntry = New System.Windows.Forms.MenuItem
        Me.mnuLayout = New System.Windows.Forms.MenuItem
        Me.mnuFruchtermanReingoldLayout = New System.Windows.Forms.MenuItem
        Me.mnuFruchtermanReingoldLayoutDisconnectedNodesInCorner = New System.Windows.Forms.MenuItem
        Me.mnuPutNetworkInCircle = New System.Windows.Forms.MenuItem
        Me.mnuFruchtermanReingoldLayoutSelectedNodesOnly = New System.Windows.Forms.MenuItem
        Me.MenuItem41 = New System.Windows.Forms.MenuItem
        Me.mnuRandomLayout = New System.Windows.Forms.MenuItem
        Me.mnuCircular = New System.Windows.Forms.MenuItem
        Me.mnuPutUnconnectedNodesInCorners = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuMoveNetworkToTopLeftCorner = New System.Windows.Forms.MenuItem
        Me.mnuStretchNetworkToFillScreen = New System.Windows.Forms.MenuItem
        Me.mnuPixelsPerInch = New System.Windows.Forms.MenuItem
        Me.mnuShowScreenAndNetworkDimensions2 = New System.Windows.Forms.MenuItem
        Me.MenuItem43 = New System.Windows.Forms.MenuItem
        Me.mnuShrinkLinesConnectingOthewiseIsolatedNodes = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuAddNewNode = New System.Windows.Forms.MenuItem
        Me.mnuAddNewArrow = New System.Windows.Forms.MenuItem
        Me.mnuRemoveArrow = New System.Windows.Forms.MenuItem
        Me.mnuRemoveLinesNarrowerThanNumber = New System.Windows.Forms.MenuItem
        Me.mnuNameNodesAlphabetically = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.mnuSelectNodesMatchingText = New System.Windows.Forms.MenuItem
        Me.mnuSelectNodesMatchingLinesInFile = New System.Windows.Forms.MenuItem
        Me.mnuSelectAllNodesOfAColour = New System.Windows.Forms.MenuItem
        Me.mnuSelectAllDisconnectedNodes = New System.Windows.Forms.MenuItem
        Me.mnuSelectAllNodes = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.mnuMakeSymmetricNetwork = New System.Windows.Forms.MenuItem
        Me.mnuDivideArrowStrengthsByArrowCount = New System.Windows.Forms.MenuItem
        Me.mnuSetAllArrowStrengthsConstant = New System.Windows.Forms.MenuItem
        Me.mnuRemoveSelfLinks = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.mnuDeleteWholeNetwork = New System.Windows.Forms.MenuItem
        Me.mnuMergeAllSameColourNodes = New System.Windows.Forms.MenuItem
        Me.MenuItem32 = New System.Windows.Forms.MenuItem
        Me.mnuDeletePopularSearchEnginesStats = New System.Windows.Forms.MenuItem
        Me.mnuDeletePopularBlogsSocialNetworks = New System.Windows.Forms.MenuItem
        Me.mnuDeleteNewsSites = New System.Windows.Forms.MenuItem
        Me.mnuNamePopularSites = New System.Windows.Forms.MenuItem
        Me.mnuAllGraphTidying = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuMultiplyNodeWidths = New System.Windows.Forms.MenuItem
        Me.mnuMultiplyArrowWidths = New System.Windows.Forms.MenuItem
        Me.mnuPartition = New System.Windows.Forms.MenuItem
        Me.mnuNewmanFullPartition = New System.Windows.Forms.MenuItem
        Me.mnuNewman2 = New System.Windows.Forms.MenuItem
        Me.mnuNewman4 = New System.Windows.Forms.MenuItem
        Me.mnuNewman8 = New System.Windows.Forms.MenuItem
        Me.mnuNewmanN = New System.Windows.Forms.MenuItem
        Me.mnuNewmanMax = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.mnuNewmanThreshold = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.mnuColourConnectedNodesUndirected = New System.Windows.Forms.MenuItem
        Me.mnuColourDirectedComponents = New System.Windows.Forms.MenuItem
        Me.mnuColourBowTieModel = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.mnuColourAllNodesMatchingText = New System.Windows.Forms.MenuItem
        Me.mnuColourBordersOfAllNodesMatchingText = New System.Windows.Forms.MenuItem
        Me.mnuResizeBorderOfAllNodesMatchingText = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.mnuLoadPajekPartition = New System.Windows.Forms.MenuItem
        Me.mnuInfo = New System.Windows.Forms.MenuItem
        Me.mnuCountArrowsWithinAndBetweenGroups = New System.Windows.Forms.MenuItem
        Me.mnuListTextForTwoNodes = New System.Windows.Forms.MenuItem
        Me.mnuCalculateCentralitiesForLoadedNetwork = New System.Windows.Forms.MenuItem
        Me.mnuCalculateCentralitiesForNetworkFromFile = New System.Windows.Forms.MenuItem
        Me.mnuCalculateCentralitiesForNetworksInFolder = New System.Windows.Forms.MenuItem
        Me.MenuItem42 = New System.Windows.Forms.MenuItem
        Me.mnuCalculateNetworkStress = New System.Windows.Forms.MenuItem
        Me.mnuCalculateMinimumNetworkStress = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelpQuick = New System.Windows.Forms.MenuItem
        Me.mnuOnlineHelpManual = New System.Windows.Forms.MenuItem
        Me.mnuHelpAbout = New System.Windows.Forms.MenuItem
        Me.tctlTabs = New System.Windows.Forms.TabControl
        Me.tabInfo = New System.Windows.Forms.TabPage
        Me.lblNodeID = New System.Windows.Forms.Label
        Me.cmdChangeNodeProperties = New System.Windows.Forms.Button
        Me.txtNodeName = New System.Windows.Forms.TextBox
        Me.txtNodeURL = New System.Windows.Forms.TextBox
        Me.optStretchNodes = New System.Windows.Forms.RadioButton
        Me.optMoveNodes = New System.Windows.Forms.RadioButton
        Me.txtPixelsToMove = New System.Windows.Forms.TextBox
        Me.cmdDown = New System.Windows.Forms.Button
        Me.cmdLeft = New System.Windows.Forms.Button
        Me.cmdRight = New System.Windows.Forms.Button
        Me.cmdUp = New System.Windows.Forms.Button
        Me.lblLastAction = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.hsbVerticalMargin = New System.Windows.Forms.HScrollBar
        Me.Label5 = New System.Windows.Forms.Label
        Me.hsbHorizontalMargin = New System.Windows.Forms.HScrollBar
        Me.Label2 = New System.Windows.Forms.Label
        Me.hsbArrowWidth = New System.Windows.Forms.HScrollBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.hsbNodeSize = New System.Windows.Forms.HScrollBar
        Me.lblNodeInfo = New System.Windows.Forms.Label
        Me.lblAbout = New System.Windows.Forms.Label
        Me.tabFruchtermanReingold = New System.Windows.Forms.TabPage
        Me.lblDistApart = New System.Windows.Forms.Label
        Me.chkUseArrowWidthsInFR = New System.Windows.Forms.CheckBox
        Me.txtFRvalue = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.hsbKModifier = New System.Windows.Forms.HScrollBar
        Me.Label3 = New System.Windows.Forms.Label
        Me.cdgColor = New System.Windows.Forms.ColorDialog
        Me.sfdSave = New System.Windows.Forms.SaveFileDialog
        Me.ttToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmContextMenu = New System.Windows.Forms.ContextMenu
        Me.mnuChangeColour = New System.Windows.Forms.MenuItem
        Me.mnuChangeBorderColours = New System.Windows.Forms.MenuItem
        Me.mnuChangeNodeShape = New System.Windows.Forms.MenuItem
        Me.mnuChangeSizesOfSelectedNodes = New System.Windows.Forms.MenuItem
        Me.mnuChangeBorderWidthOfSelectedNodes = New System.Windows.Forms.MenuItem
        Me.mnuChangeNodeFont = New System.Windows.Forms.MenuItem
        Me.mnuRenameNode = New System.Windows.Forms.MenuItem
        Me.mnuGetNodeNameFromHomePage = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.mnuArrowChangeColour = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.mnuSetXCoord = New System.Windows.Forms.MenuItem
        Me.mnuSetNewYCoordSelectedNodes = New System.Windows.Forms.MenuItem
        Me.mnuMoveAllSelectedNodes = New System.Windows.Forms.MenuItem
        Me.mnuStretchSelectedNodes = New System.Windows.Forms.MenuItem
        Me.mnuChangeWidthOfArrowsBetweenSelectedNodes = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.mnuPinNode = New System.Windows.Forms.MenuItem
        Me.mnuUnpinNodes = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.mnuDeleteSelectedNodes = New System.Windows.Forms.MenuItem
        Me.mnuMergeSelectedNodes = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mnuSelectCommunityOfSelectedNode = New System.Windows.Forms.MenuItem
        Me.mnuSelectCommunityOfSelectedNodeSymmetric = New System.Windows.Forms.MenuItem
        Me.mnuSelectAllReachableNodes = New System.Windows.Forms.MenuItem
        Me.mnuSelectAllNodesWithSameColourAsSelectedNode = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.mnuVisitWebPageOfOneSelectedNode = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.mnuDownloadSelectedNode = New System.Windows.Forms.MenuItem
        Me.mnuDownloadSelectedNodes = New System.Windows.Forms.MenuItem
        Me.fdgFont = New System.Windows.Forms.FontDialog
        Me.ofdOpen = New System.Windows.Forms.OpenFileDialog
        Me.Label8 = New System.Windows.Forms.Label
        Me.prgProgress = New System.Windows.Forms.ProgressBar
        Me.stbStatusBar = New System.Windows.Forms.StatusBar
        Me.sbpPanelMouseXY = New System.Windows.Forms.StatusBarPanel
        Me.sbpPrintDimensions = New System.Windows.Forms.StatusBarPanel
        Me.sbpInfo = New System.Windows.Forms.StatusBarPanel
        Me.txtNodeInfo = New System.Windows.Forms.TextBox
        Me.pdgPrint = New System.Windows.Forms.PrintDialog
        Me.prdPrintDocument = New System.Drawing.Printing.PrintDocument
        Me.fbdFolders = New System.Windows.Forms.FolderBrowserDialog
        Me.tctlTabs.SuspendLayout()
        Me.tabInfo.SuspendLayout()
        Me.tabFruchtermanReingold.SuspendLayout()
        CType(Me.sbpPanelMouseXY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpPrintDimensions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuNetwork
        '
        Me.mnuNetwork.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuAppearance, Me.mnuLayout, Me.mnuEdit, Me.mnuPartition, Me.mnuInfo, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSaveAsPajek, Me.mnuSaveAsSocSciBotNetwork, Me.mnuSaveGraph, Me.MenuItem38, Me.mnuExportNetworkToTextMatrix, Me.MenuItem31, Me.mnuSaveHTMLImageMap, Me.MenuItem27, Me.mnuLoadPajekOrWebNetwork, Me.mnuAssumeSymmetricNetworkForArrowColours, Me.MenuItem3, Me.MenuItem4, Me.mnuPrint, Me.mnuSetPrintingOffsets, Me.mnuChangePixelsPerInch, Me.MenuItem25, Me.mnuExit})
        Me.mnuFile.Text = "File"
        '
        'mnuSaveAsPajek
        '
        Me.mnuSaveAsPajek.Index = 0
        Me.mnuSaveAsPajek.Text = "Save As"
        '
        'mnuSaveAsSocSciBotNetwork
        '
        Me.mnuSaveAsSocSciBotNetwork.Index = 1
        Me.mnuSaveAsSocSciBotNetwork.Text = "Save as Web Network File"
        Me.mnuSaveAsSocSciBotNetwork.Visible = False
        '
        'mnuSaveGraph
        '
        Me.mnuSaveGraph.Enabled = False
        Me.mnuSaveGraph.Index = 2
        Me.mnuSaveGraph.Text = "Save Graph"
        '
        'MenuItem38
        '
        Me.MenuItem38.Index = 3
        Me.MenuItem38.Text = "-"
        '
        'mnuExportNetworkToTextMatrix
        '
        Me.mnuExportNetworkToTextMatrix.Index = 4
        Me.mnuExportNetworkToTextMatrix.Text = "Export to Matrix"
        '
        'MenuItem31
        '
        Me.MenuItem31.Index = 5
        Me.MenuItem31.Text = "-"
        '
        'mnuSaveHTMLImageMap
        '
        Me.mnuSaveHTMLImageMap.Index = 6
        Me.mnuSaveHTMLImageMap.Text = "Save HTML Page with ImageMap for Current Picture - Make picture network.jpg at s" & _
            "creen size and put in same folder"
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 7
        Me.MenuItem27.Text = "-"
        '
        'mnuLoadPajekOrWebNetwork
        '
        Me.mnuLoadPajekOrWebNetwork.Index = 8
        Me.mnuLoadPajekOrWebNetwork.Text = "Load Pajek Graph or Web Network From File"
        '
        'mnuAssumeSymmetricNetworkForArrowColours
        '
        Me.mnuAssumeSymmetricNetworkForArrowColours.Checked = True
        Me.mnuAssumeSymmetricNetworkForArrowColours.Index = 9
        Me.mnuAssumeSymmetricNetworkForArrowColours.Text = "When loading networks, assume symmetric for arrow colours"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 10
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLoadSmallNetwork, Me.mnuLoadSmallishNetwork, Me.MenuItem10, Me.mnuLoadRandomGraph, Me.MenuItem9})
        Me.MenuItem3.Text = "Load Test Data"
        '
        'mnuLoadSmallNetwork
        '
        Me.mnuLoadSmallNetwork.Index = 0
        Me.mnuLoadSmallNetwork.Text = "Load Small Test Network"
        '
        'mnuLoadSmallishNetwork
        '
        Me.mnuLoadSmallishNetwork.Index = 1
        Me.mnuLoadSmallishNetwork.Text = "Load Smallish Network"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 2
        Me.MenuItem10.Text = "-"
        '
        'mnuLoadRandomGraph
        '
        Me.mnuLoadRandomGraph.Index = 3
        Me.mnuLoadRandomGraph.Text = "Load Random Graph"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 4
        Me.MenuItem9.Text = "-"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 11
        Me.MenuItem4.Text = "-"
        '
        'mnuPrint
        '
        Me.mnuPrint.Index = 12
        Me.mnuPrint.Text = "Print (see bottom status bar for printing dimensions; in printer driver use Advanc" & _
            "ed tab to set paper dimensions)"
        '
        'mnuSetPrintingOffsets
        '
        Me.mnuSetPrintingOffsets.Index = 13
        Me.mnuSetPrintingOffsets.Text = "Set Printing Offsets"
        '
        'mnuChangePixelsPerInch
        '
        Me.mnuChangePixelsPerInch.Index = 14
        Me.mnuChangePixelsPerInch.Text = "Change number of pixels per inch printing dimensions information"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 15
        Me.MenuItem25.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 16
        Me.mnuExit.Text = "Exit"
        '
        'mnuAppearance
        '
        Me.mnuAppearance.Index = 1
        Me.mnuAppearance.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDrawArrowsOnLines, Me.mnuDrawNodeNames, Me.mnuChangeNodeNameColour, Me.mnuDrawNodeURLs, Me.mnuLabelSelectedNodesOnly, Me.mnuChangeURLColour, Me.mnuUseWhiteTextBackround, Me.mnuArrowsHaveDifferentWidths, Me.mnuNodesCanHaveDifferentSizes, Me.mnuArrowsCanHaveDifferentColors, Me.mnuPreventArrowOverlap, Me.mnuShowInfoOnClickedArrows, Me.MenuItem13, Me.mnuAutoGetNodeNames, Me.MenuItem36, Me.mnuEstimateTLDsOfGenericNames, Me.mnuColourURLsByNameSiteOrTLD, Me.mnuColourURLsByTLD, Me.mnuReplaceURLsWithTLDs, Me.mnuReplaceTLDsWithCountryNames, Me.mnuKeyReplaceTLDsWithNames, Me.MenuItem30, Me.mnuGetLabelsForNodesFromWebPageTitles, Me.MenuItem5, Me.mnuChangeDefaultFont, Me.mnuChangeArrowColour, Me.mnuChangeAllNodeColours, Me.MenuItem6, Me.mnuSetMaximumNodeWidth, Me.MenuItem12, Me.mnuHideTab, Me.MenuItem33, Me.mnuShowExtraTextOnNodeClick, Me.MenuItem37, Me.mnuAddTitle, Me.MenuItem34, Me.mnuAddKey, Me.mnuRemoveKey, Me.MenuItem39, Me.mnuMoveKey, Me.mnuChangeKeyNodeWidths, Me.mnuDrawBoxAroundKey, Me.mnuArrangeKeyInTwoColumns, Me.mnuAlignKeyElementsToFirstNodeX, Me.MenuItem40, Me.mnuAddNewKeyEntry, Me.mnuEditKeyEntry})
        Me.mnuAppearance.Text = "Appearance"
        '
        'mnuDrawArrowsOnLines
        '
        Me.mnuDrawArrowsOnLines.Checked = True
        Me.mnuDrawArrowsOnLines.Index = 0
        Me.mnuDrawArrowsOnLines.Text = "Draw Arrows On Lines"
        '
        'mnuDrawNodeNames
        '
        Me.mnuDrawNodeNames.Checked = True
        Me.mnuDrawNodeNames.Index = 1
        Me.mnuDrawNodeNames.Text = "Draw Node Names"
        '
        'mnuChangeNodeNameColour
        '
        Me.mnuChangeNodeNameColour.Index = 2
        Me.mnuChangeNodeNameColour.Text = "Change default node name colour"
        '
        'mnuDrawNodeURLs
        '
        Me.mnuDrawNodeURLs.Checked = True
        Me.mnuDrawNodeURLs.Index = 3
        Me.mnuDrawNodeURLs.Text = "Draw Node URLs"
        '
        'mnuLabelSelectedNodesOnly
        '
        Me.mnuLabelSelectedNodesOnly.Index = 4
        Me.mnuLabelSelectedNodesOnly.Text = "Draw selected node labels only"
        '
        'mnuChangeURLColour
        '
        Me.mnuChangeURLColour.Index = 5
        Me.mnuChangeURLColour.Text = "Change default URL colour"
        '
        'mnuUseWhiteTextBackround
        '
        Me.mnuUseWhiteTextBackround.Index = 6
        Me.mnuUseWhiteTextBackround.Text = "Use White Text Backround for labels"
        '
        'mnuArrowsHaveDifferentWidths
        '
        Me.mnuArrowsHaveDifferentWidths.Checked = True
        Me.mnuArrowsHaveDifferentWidths.Index = 7
        Me.mnuArrowsHaveDifferentWidths.Text = "Arrows can have different widths"
        '
        'mnuNodesCanHaveDifferentSizes
        '
        Me.mnuNodesCanHaveDifferentSizes.Checked = True
        Me.mnuNodesCanHaveDifferentSizes.Index = 8
        Me.mnuNodesCanHaveDifferentSizes.Text = "Nodes can have different sizes"
        '
        'mnuArrowsCanHaveDifferentColors
        '
        Me.mnuArrowsCanHaveDifferentColors.Checked = True
        Me.mnuArrowsCanHaveDifferentColors.Index = 9
        Me.mnuArrowsCanHaveDifferentColors.Text = "Arrows can have different colors"
        '
        'mnuPreventArrowOverlap
        '
        Me.mnuPreventArrowOverlap.Index = 10
        Me.mnuPreventArrowOverlap.Text = "Displace arrows so they do not overlap"
        '
        'mnuShowInfoOnClickedArrows
        '
        Me.mnuShowInfoOnClickedArrows.Index = 11
        Me.mnuShowInfoOnClickedArrows.Text = "Show Info On Clicked Arrows"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 12
        Me.MenuItem13.Text = "-"
        '
        'mnuAutoGetNodeNames
        '
        Me.mnuAutoGetNodeNames.Index = 13
        Me.mnuAutoGetNodeNames.Text = "Automatically get names for web pages without stored names when network initialy " & _
            "loaded"
        '
        'MenuItem36
        '
        Me.MenuItem36.Index = 14
        Me.MenuItem36.Text = "-"
        '
        'mnuEstimateTLDsOfGenericNames
        '
        Me.mnuEstimateTLDsOfGenericNames.Index = 15
        Me.mnuEstimateTLDsOfGenericNames.Text = "Estimate TLDs of Generic URLs by string matching for geographic names"
        '
        'mnuColourURLsByNameSiteOrTLD
        '
        Me.mnuColourURLsByNameSiteOrTLD.Index = 16
        Me.mnuColourURLsByNameSiteOrTLD.Text = "Colour Nodes by Domain Name, Site, STLD or TLD"
        '
        'mnuColourURLsByTLD
        '
        Me.mnuColourURLsByTLD.Index = 17
        Me.mnuColourURLsByTLD.Text = "Colour Nodes By URL TLD"
        Me.mnuColourURLsByTLD.Visible = False
        '
        'mnuReplaceURLsWithTLDs
        '
        Me.mnuReplaceURLsWithTLDs.Index = 18
        Me.mnuReplaceURLsWithTLDs.Text = "Replace URLs with  by Domain Name, Site, STLD or TLD"
        '
        'mnuReplaceTLDsWithCountryNames
        '
        Me.mnuReplaceTLDsWithCountryNames.Index = 19
        Me.mnuReplaceTLDsWithCountryNames.Text = "Replace TLDs with Country names (when known)"
        '
        'mnuKeyReplaceTLDsWithNames
        '
        Me.mnuKeyReplaceTLDsWithNames.Index = 20
        Me.mnuKeyReplaceTLDsWithNames.Text = "Replace TLDs with country names in Key"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 21
        Me.MenuItem30.Text = "-"
        '
        'mnuGetLabelsForNodesFromWebPageTitles
        '
        Me.mnuGetLabelsForNodesFromWebPageTitles.Index = 22
        Me.mnuGetLabelsForNodesFromWebPageTitles.Text = "Get names now for all nodes from web page titles (Unnamed nodes only)"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 23
        Me.MenuItem5.Text = "-"
        '
        'mnuChangeDefaultFont
        '
        Me.mnuChangeDefaultFont.Index = 24
        Me.mnuChangeDefaultFont.Text = "Change the Default Font (not saved with Network)"
        '
        'mnuChangeArrowColour
        '
        Me.mnuChangeArrowColour.Index = 25
        Me.mnuChangeArrowColour.Text = "Change the default arrow colour"
        '
        'mnuChangeAllNodeColours
        '
        Me.mnuChangeAllNodeColours.Index = 26
        Me.mnuChangeAllNodeColours.Text = "Change All Node Colours"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 27
        Me.MenuItem6.Text = "-"
        '
        'mnuSetMaximumNodeWidth
        '
        Me.mnuSetMaximumNodeWidth.Index = 28
        Me.mnuSetMaximumNodeWidth.Text = "Set Maximum Node Width"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 29
        Me.MenuItem12.Text = "-"
        '
        'mnuHideTab
        '
        Me.mnuHideTab.Index = 30
        Me.mnuHideTab.Text = "Hide Tab"
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 31
        Me.MenuItem33.Text = "-"
        '
        'mnuShowExtraTextOnNodeClick
        '
        Me.mnuShowExtraTextOnNodeClick.Checked = True
        Me.mnuShowExtraTextOnNodeClick.Index = 32
        Me.mnuShowExtraTextOnNodeClick.Text = "Show extra text, if available, when clicking nodes"
        '
        'MenuItem37
        '
        Me.MenuItem37.Index = 33
        Me.MenuItem37.Text = "-"
        '
        'mnuAddTitle
        '
        Me.mnuAddTitle.Index = 34
        Me.mnuAddTitle.Text = "Add Title"
        '
        'MenuItem34
        '
        Me.MenuItem34.Index = 35
        Me.MenuItem34.Text = "-"
        '
        'mnuAddKey
        '
        Me.mnuAddKey.Index = 36
        Me.mnuAddKey.Text = "Add Key"
        '
        'mnuRemoveKey
        '
        Me.mnuRemoveKey.Index = 37
        Me.mnuRemoveKey.Text = "Remove Key"
        '
        'MenuItem39
        '
        Me.MenuItem39.Index = 38
        Me.MenuItem39.Text = "-"
        '
        'mnuMoveKey
        '
        Me.mnuMoveKey.Index = 39
        Me.mnuMoveKey.Text = "Move Key"
        '
        'mnuChangeKeyNodeWidths
        '
        Me.mnuChangeKeyNodeWidths.Index = 40
        Me.mnuChangeKeyNodeWidths.Text = "Change Key Node Widths"
        '
        'mnuDrawBoxAroundKey
        '
        Me.mnuDrawBoxAroundKey.Checked = True
        Me.mnuDrawBoxAroundKey.Index = 41
        Me.mnuDrawBoxAroundKey.Text = "Draw Box Around Key"
        '
        'mnuArrangeKeyInTwoColumns
        '
        Me.mnuArrangeKeyInTwoColumns.Index = 42
        Me.mnuArrangeKeyInTwoColumns.Text = "Arrange Key in n columns"
        '
        'mnuAlignKeyElementsToFirstNodeX
        '
        Me.mnuAlignKeyElementsToFirstNodeX.Index = 43
        Me.mnuAlignKeyElementsToFirstNodeX.Text = "Align Key Elements to First Node X Value"
        '
        'MenuItem40
        '
        Me.MenuItem40.Index = 44
        Me.MenuItem40.Text = "-"
        '
        'mnuAddNewKeyEntry
        '
        Me.mnuAddNewKeyEntry.Index = 45
        Me.mnuAddNewKeyEntry.Text = "Add New Key Entry"
        '
        'mnuEditKeyEntry
        '
        Me.mnuEditKeyEntry.Index = 46
        Me.mnuEditKeyEntry.Text = "Edit Key Entry"
        '
        'mnuLayout
        '
        Me.mnuLayout.Index = 2
        Me.mnuLayout.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFruchtermanReingoldLayout, Me.mnuFruchtermanReingoldLayoutDisconnectedNodesInCorner, Me.mnuPutNetworkInCircle, Me.mnuFruchtermanReingoldLayoutSelectedNodesOnly, Me.MenuItem41, Me.mnuRandomLayout, Me.mnuCircular, Me.mnuPutUnconnectedNodesInCorners, Me.MenuItem8, Me.mnuMoveNetworkToTopLeftCorner, Me.mnuStretchNetworkToFillScreen, Me.mnuPixelsPerInch, Me.mnuShowScreenAndNetworkDimensions2, Me.MenuItem43, Me.mnuShrinkLinesConnectingOthewiseIsolatedNodes})
        Me.mnuLayout.Text = "Layout"
        '
        'mnuFruchtermanReingoldLayout
        '
        Me.mnuFruchtermanReingoldLayout.Index = 0
        Me.mnuFruchtermanReingoldLayout.Text = "Automatic - Fruchterman Reingold algorithm [see F-R tab for extra options]"
        '
        'mnuFruchtermanReingoldLayoutDisconnectedNodesInCorner
        '
        Me.mnuFruchtermanReingoldLayoutDisconnectedNodesInCorner.Checked = True
        Me.mnuFruchtermanReingoldLayoutDisconnectedNodesInCorner.Index = 1
        Me.mnuFruchtermanReingoldLayoutDisconnectedNodesInCorner.Text = " - put disconnected nodes in corners first"
        '
        'mnuPutNetworkInCircle
        '
        Me.mnuPutNetworkInCircle.Checked = True
        Me.mnuPutNetworkInCircle.Index = 2
        Me.mnuPutNetworkInCircle.Text = "- Put network in circle"
        '
        'mnuFruchtermanReingoldLayoutSelectedNodesOnly
        '
        Me.mnuFruchtermanReingoldLayoutSelectedNodesOnly.Index = 3
        Me.mnuFruchtermanReingoldLayoutSelectedNodesOnly.Text = " - only selected nodes"
        '
        'MenuItem41
        '
        Me.MenuItem41.Index = 4
        Me.MenuItem41.Text = "-"
        '
        'mnuRandomLayout
        '
        Me.mnuRandomLayout.Index = 5
        Me.mnuRandomLayout.Text = "Random"
        '
        'mnuCircular
        '
        Me.mnuCircular.Index = 6
        Me.mnuCircular.Text = "Circular"
        '
        'mnuPutUnconnectedNodesInCorners
        '
        Me.mnuPutUnconnectedNodesInCorners.Index = 7
        Me.mnuPutUnconnectedNodesInCorners.Text = "Put disconnected Nodes In Corners"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 8
        Me.MenuItem8.Text = "-"
        '
        'mnuMoveNetworkToTopLeftCorner
        '
        Me.mnuMoveNetworkToTopLeftCorner.Index = 9
        Me.mnuMoveNetworkToTopLeftCorner.Text = "Move Network To Top Left Corner (ignores margins)"
        '
        'mnuStretchNetworkToFillScreen
        '
        Me.mnuStretchNetworkToFillScreen.Index = 10
        Me.mnuStretchNetworkToFillScreen.Text = "Stretch Network To Fill Screen (ignores margins)"
        '
        'mnuPixelsPerInch
        '
        Me.mnuPixelsPerInch.Index = 11
        Me.mnuPixelsPerInch.Text = "Show Screen and Network Dimensions"
        Me.mnuPixelsPerInch.Visible = False
        '
        'mnuShowScreenAndNetworkDimensions2
        '
        Me.mnuShowScreenAndNetworkDimensions2.Index = 12
        Me.mnuShowScreenAndNetworkDimensions2.Text = "Show Screen and Network Dimensions 2"
        Me.mnuShowScreenAndNetworkDimensions2.Visible = False
        '
        'MenuItem43
        '
        Me.MenuItem43.Index = 13
        Me.MenuItem43.Text = "-"
        '
        'mnuShrinkLinesConnectingOthewiseIsolatedNodes
        '
        Me.mnuShrinkLinesConnectingOthewiseIsolatedNodes.Index = 14
        Me.mnuShrinkLinesConnectingOthewiseIsolatedNodes.Text = "Shrink lines connecting otherwise isolated nodes"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 3
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddNewNode, Me.mnuAddNewArrow, Me.mnuRemoveArrow, Me.mnuRemoveLinesNarrowerThanNumber, Me.mnuNameNodesAlphabetically, Me.MenuItem19, Me.mnuSelectNodesMatchingText, Me.mnuSelectNodesMatchingLinesInFile, Me.mnuSelectAllNodesOfAColour, Me.mnuSelectAllDisconnectedNodes, Me.mnuSelectAllNodes, Me.MenuItem22, Me.mnuMakeSymmetricNetwork, Me.mnuDivideArrowStrengthsByArrowCount, Me.mnuSetAllArrowStrengthsConstant, Me.mnuRemoveSelfLinks, Me.MenuItem26, Me.mnuDeleteWholeNetwork, Me.mnuMergeAllSameColourNodes, Me.MenuItem32, Me.mnuDeletePopularSearchEnginesStats, Me.mnuDeletePopularBlogsSocialNetworks, Me.mnuDeleteNewsSites, Me.mnuNamePopularSites, Me.mnuAllGraphTidying, Me.MenuItem2, Me.mnuMultiplyNodeWidths, Me.mnuMultiplyArrowWidths})
        Me.mnuEdit.Text = "Edit"
        '
        'mnuAddNewNode
        '
        Me.mnuAddNewNode.Index = 0
        Me.mnuAddNewNode.Text = "Add New Node"
        '
        'mnuAddNewArrow
        '
        Me.mnuAddNewArrow.Index = 1
        Me.mnuAddNewArrow.Text = "Add New Arrow"
        '
        'mnuRemoveArrow
        '
        Me.mnuRemoveArrow.Index = 2
        Me.mnuRemoveArrow.Text = "Remove Arrow"
        '
        'mnuRemoveLinesNarrowerThanNumber
        '
        Me.mnuRemoveLinesNarrowerThanNumber.Index = 3
        Me.mnuRemoveLinesNarrowerThanNumber.Text = "Remove Arrows Narrower Than Number"
        '
        'mnuNameNodesAlphabetically
        '
        Me.mnuNameNodesAlphabetically.Index = 4
        Me.mnuNameNodesAlphabetically.Text = "Name all nodes alphabetically (for anonymity)"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 5
        Me.MenuItem19.Text = "-"
        '
        'mnuSelectNodesMatchingText
        '
        Me.mnuSelectNodesMatchingText.Index = 6
        Me.mnuSelectNodesMatchingText.Text = "Select All Nodes With Descriptions Matching Text"
        '
        'mnuSelectNodesMatchingLinesInFile
        '
        Me.mnuSelectNodesMatchingLinesInFile.Index = 7
        Me.mnuSelectNodesMatchingLinesInFile.Text = "Select All Nodes With Descriptions Matching Any Line in File"
        '
        'mnuSelectAllNodesOfAColour
        '
        Me.mnuSelectAllNodesOfAColour.Index = 8
        Me.mnuSelectAllNodesOfAColour.Text = "Select All Nodes of a Given Colour"
        '
        'mnuSelectAllDisconnectedNodes
        '
        Me.mnuSelectAllDisconnectedNodes.Index = 9
        Me.mnuSelectAllDisconnectedNodes.Text = "Select all disconnected nodes"
        '
        'mnuSelectAllNodes
        '
        Me.mnuSelectAllNodes.Index = 10
        Me.mnuSelectAllNodes.Text = "Select All Nodes"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 11
        Me.MenuItem22.Text = "-"
        '
        'mnuMakeSymmetricNetwork
        '
        Me.mnuMakeSymmetricNetwork.Index = 12
        Me.mnuMakeSymmetricNetwork.Text = "Make Symmetric Network (by adding arrows in opposite direction to all exisiting a" & _
            "rrows)"
        '
        'mnuDivideArrowStrengthsByArrowCount
        '
        Me.mnuDivideArrowStrengthsByArrowCount.Index = 13
        Me.mnuDivideArrowStrengthsByArrowCount.Text = "Normalise arrows: Divide all arrow strengths by the number of arrows from the sour" & _
            "ce node"
        '
        'mnuSetAllArrowStrengthsConstant
        '
        Me.mnuSetAllArrowStrengthsConstant.Index = 14
        Me.mnuSetAllArrowStrengthsConstant.Text = "Set All Arrow Strengths to Constant"
        '
        'mnuRemoveSelfLinks
        '
        Me.mnuRemoveSelfLinks.Index = 15
        Me.mnuRemoveSelfLinks.Text = "Delete arrows with source = target (i.e., loops or self-links)"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 16
        Me.MenuItem26.Text = "-"
        '
        'mnuDeleteWholeNetwork
        '
        Me.mnuDeleteWholeNetwork.Index = 17
        Me.mnuDeleteWholeNetwork.Text = "Delete the Whole Network"
        '
        'mnuMergeAllSameColourNodes
        '
        Me.mnuMergeAllSameColourNodes.Index = 18
        Me.mnuMergeAllSameColourNodes.Text = "Merge all groups of nodes with the same colour and border colour [adds arrow wid" & _
            "ths]"
        '
        'MenuItem32
        '
        Me.MenuItem32.Index = 19
        Me.MenuItem32.Text = "-"
        '
        'mnuDeletePopularSearchEnginesStats
        '
        Me.mnuDeletePopularSearchEnginesStats.Index = 20
        Me.mnuDeletePopularSearchEnginesStats.Text = "Delete recognised search engines, stats sites"
        '
        'mnuDeletePopularBlogsSocialNetworks
        '
        Me.mnuDeletePopularBlogsSocialNetworks.Index = 21
        Me.mnuDeletePopularBlogsSocialNetworks.Text = "Delete popular blog social network sites"
        '
        'mnuDeleteNewsSites
        '
        Me.mnuDeleteNewsSites.Index = 22
        Me.mnuDeleteNewsSites.Text = "Delete popular news sites"
        '
        'mnuNamePopularSites
        '
        Me.mnuNamePopularSites.Index = 23
        Me.mnuNamePopularSites.Text = "Name popular sites"
        '
        'mnuAllGraphTidying
        '
        Me.mnuAllGraphTidying.Index = 24
        Me.mnuAllGraphTidying.Text = "All of the above in this section"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 25
        Me.MenuItem2.Text = "-"
        '
        'mnuMultiplyNodeWidths
        '
        Me.mnuMultiplyNodeWidths.Index = 26
        Me.mnuMultiplyNodeWidths.Text = "Multiply all node sizes by a constant"
        '
        'mnuMultiplyArrowWidths
        '
        Me.mnuMultiplyArrowWidths.Index = 27
        Me.mnuMultiplyArrowWidths.Text = "Multiply all arrow widths by a constant"
        '
        'mnuPartition
        '
        Me.mnuPartition.Index = 4
        Me.mnuPartition.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewmanFullPartition, Me.MenuItem21, Me.mnuColourConnectedNodesUndirected, Me.mnuColourDirectedComponents, Me.mnuColourBowTieModel, Me.MenuItem20, Me.mnuColourAllNodesMatchingText, Me.mnuColourBordersOfAllNodesMatchingText, Me.mnuResizeBorderOfAllNodesMatchingText, Me.MenuItem29, Me.mnuLoadPajekPartition})
        Me.mnuPartition.Text = "Partition"
        '
        'mnuNewmanFullPartition
        '
        Me.mnuNewmanFullPartition.Index = 0
        Me.mnuNewmanFullPartition.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewman2, Me.mnuNewman4, Me.mnuNewman8, Me.mnuNewmanN, Me.mnuNewmanMax, Me.MenuItem24, Me.mnuNewmanThreshold})
        Me.mnuNewmanFullPartition.Text = "Colour nodes by community (Newman 2006 community identification algorithm) -Slow " & _
            "for >50 nodes! Only for Sparse networks!"
        '
        'mnuNewman2
        '
        Me.mnuNewman2.Index = 0
        Me.mnuNewman2.Text = "2 communities"
        '
        'mnuNewman4
        '
        Me.mnuNewman4.Index = 1
        Me.mnuNewman4.Text = "4 or less communities"
        '
        'mnuNewman8
        '
        Me.mnuNewman8.Index = 2
        Me.mnuNewman8.Text = "8 or less communities"
        '
        'mnuNewmanN
        '
        Me.mnuNewmanN.Index = 3
        Me.mnuNewmanN.Text = "n or less communities"
        '
        'mnuNewmanMax
        '
        Me.mnuNewmanMax.Index = 4
        Me.mnuNewmanMax.Text = "As many communities as possible"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 5
        Me.MenuItem24.Text = "-"
        '
        'mnuNewmanThreshold
        '
        Me.mnuNewmanThreshold.Index = 6
        Me.mnuNewmanThreshold.Text = "As many communities as possible, but setting threshold for community formation [m" & _
            "ay crash!]"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 1
        Me.MenuItem21.Text = "-"
        '
        'mnuColourConnectedNodesUndirected
        '
        Me.mnuColourConnectedNodesUndirected.Enabled = False
        Me.mnuColourConnectedNodesUndirected.Index = 2
        Me.mnuColourConnectedNodesUndirected.Text = "Colour Connected Nodes the Same (i.e. components of symmetric/undirected graph)"
        '
        'mnuColourDirectedComponents
        '
        Me.mnuColourDirectedComponents.Enabled = False
        Me.mnuColourDirectedComponents.Index = 3
        Me.mnuColourDirectedComponents.Text = "Colour Directed Components the Same"
        '
        'mnuColourBowTieModel
        '
        Me.mnuColourBowTieModel.Enabled = False
        Me.mnuColourBowTieModel.Index = 4
        Me.mnuColourBowTieModel.Text = "Colour Broder Bow-Tie Model"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 5
        Me.MenuItem20.Text = "-"
        '
        'mnuColourAllNodesMatchingText
        '
        Me.mnuColourAllNodesMatchingText.Index = 6
        Me.mnuColourAllNodesMatchingText.Text = "Colour All Nodes With Descriptions Containing Given Text (e.g. web site domain n" & _
            "ame)"
        '
        'mnuColourBordersOfAllNodesMatchingText
        '
        Me.mnuColourBordersOfAllNodesMatchingText.Index = 7
        Me.mnuColourBordersOfAllNodesMatchingText.Text = "Colour Borders of All Nodes With Descriptions Containing Given Text (e.g. web sit" & _
            "e domain name)"
        '
        'mnuResizeBorderOfAllNodesMatchingText
        '
        Me.mnuResizeBorderOfAllNodesMatchingText.Index = 8
        Me.mnuResizeBorderOfAllNodesMatchingText.Text = "Resize Border of All Nodes With Descriptions Containing Given Text (e.g. web site" & _
            " domain name)"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 9
        Me.MenuItem29.Text = "-"
        '
        'mnuLoadPajekPartition
        '
        Me.mnuLoadPajekPartition.Index = 10
        Me.mnuLoadPajekPartition.Text = "Load Pajek Partition file for Current Network (Nodes automatically coloured by pa" & _
            "rtition)"
        '
        'mnuInfo
        '
        Me.mnuInfo.Index = 5
        Me.mnuInfo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCountArrowsWithinAndBetweenGroups, Me.mnuListTextForTwoNodes, Me.mnuCalculateCentralitiesForLoadedNetwork, Me.mnuCalculateCentralitiesForNetworkFromFile, Me.mnuCalculateCentralitiesForNetworksInFolder, Me.MenuItem42, Me.mnuCalculateNetworkStress, Me.mnuCalculateMinimumNetworkStress})
        Me.mnuInfo.Text = "Info"
        '
        'mnuCountArrowsWithinAndBetweenGroups
        '
        Me.mnuCountArrowsWithinAndBetweenGroups.Index = 0
        Me.mnuCountArrowsWithinAndBetweenGroups.Text = "Count arrows within and between groups (nodes with same colour)"
        '
        'mnuListTextForTwoNodes
        '
        Me.mnuListTextForTwoNodes.Index = 1
        Me.mnuListTextForTwoNodes.Text = "List text associated with two nodes, if available (e.g., comments)"
        '
        'mnuCalculateCentralitiesForLoadedNetwork
        '
        Me.mnuCalculateCentralitiesForLoadedNetwork.Index = 2
        Me.mnuCalculateCentralitiesForLoadedNetwork.Text = "Calculate centrality statistics for loaded network"
        '
        'mnuCalculateCentralitiesForNetworkFromFile
        '
        Me.mnuCalculateCentralitiesForNetworkFromFile.Index = 3
        Me.mnuCalculateCentralitiesForNetworkFromFile.Text = "Calculate centralities for network from file"
        '
        'mnuCalculateCentralitiesForNetworksInFolder
        '
        Me.mnuCalculateCentralitiesForNetworksInFolder.Index = 4
        Me.mnuCalculateCentralitiesForNetworksInFolder.Text = "Calculate centralities for all networks in folder"
        '
        'MenuItem42
        '
        Me.MenuItem42.Index = 5
        Me.MenuItem42.Text = "-"
        '
        'mnuCalculateNetworkStress
        '
        Me.mnuCalculateNetworkStress.Index = 6
        Me.mnuCalculateNetworkStress.Text = "Calculate nework stress (using F-R parameter)"
        '
        'mnuCalculateMinimumNetworkStress
        '
        Me.mnuCalculateMinimumNetworkStress.Index = 7
        Me.mnuCalculateMinimumNetworkStress.Text = "Calculate minimum network stress (using F-R parameter)"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 6
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpQuick, Me.mnuOnlineHelpManual, Me.mnuHelpAbout})
        Me.mnuHelp.Text = "Help"
        '
        'mnuHelpQuick
        '
        Me.mnuHelpQuick.Index = 0
        Me.mnuHelpQuick.Text = "Quick Help"
        '
        'mnuOnlineHelpManual
        '
        Me.mnuOnlineHelpManual.Index = 1
        Me.mnuOnlineHelpManual.Text = "Online Help Manual"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Index = 2
        Me.mnuHelpAbout.Text = "About"
        '
        'tctlTabs
        '
        Me.tctlTabs.Controls.Add(Me.tabInfo)
        Me.tctlTabs.Controls.Add(Me.tabFruchtermanReingold)
        Me.tctlTabs.Location = New System.Drawing.Point(0, 0)
        Me.tctlTabs.Name = "tctlTabs"
        Me.tctlTabs.SelectedIndex = 0
        Me.tctlTabs.Size = New System.Drawing.Size(208, 752)
        Me.tctlTabs.TabIndex = 0
        '
        'tabInfo
        '
        Me.tabInfo.Controls.Add(Me.lblNodeID)
        Me.tabInfo.Controls.Add(Me.cmdChangeNodeProperties)
        Me.tabInfo.Controls.Add(Me.txtNodeName)
        Me.tabInfo.Controls.Add(Me.txtNodeURL)
        Me.tabInfo.Controls.Add(Me.optStretchNodes)
        Me.tabInfo.Controls.Add(Me.optMoveNodes)
        Me.tabInfo.Controls.Add(Me.txtPixelsToMove)
        Me.tabInfo.Controls.Add(Me.cmdDown)
        Me.tabInfo.Controls.Add(Me.cmdLeft)
        Me.tabInfo.Controls.Add(Me.cmdRight)
        Me.tabInfo.Controls.Add(Me.cmdUp)
        Me.tabInfo.Controls.Add(Me.lblLastAction)
        Me.tabInfo.Controls.Add(Me.Label6)
        Me.tabInfo.Controls.Add(Me.hsbVerticalMargin)
        Me.tabInfo.Controls.Add(Me.Label5)
        Me.tabInfo.Controls.Add(Me.hsbHorizontalMargin)
        Me.tabInfo.Controls.Add(Me.Label2)
        Me.tabInfo.Controls.Add(Me.hsbArrowWidth)
        Me.tabInfo.Controls.Add(Me.Label1)
        Me.tabInfo.Controls.Add(Me.hsbNodeSize)
        Me.tabInfo.Controls.Add(Me.lblNodeInfo)
        Me.tabInfo.Controls.Add(Me.lblAbout)
        Me.tabInfo.Location = New System.Drawing.Point(4, 22)
        Me.tabInfo.Name = "tabInfo"
        Me.tabInfo.Size = New System.Drawing.Size(200, 726)
        Me.tabInfo.TabIndex = 0
        Me.tabInfo.Text = "Info"
        '
        'lblNodeID
        '
        Me.lblNodeID.Location = New System.Drawing.Point(16, 376)
        Me.lblNodeID.Name = "lblNodeID"
        Me.lblNodeID.Size = New System.Drawing.Size(32, 16)
        Me.lblNodeID.TabIndex = 23
        '
        'cmdChangeNodeProperties
        '
        Me.cmdChangeNodeProperties.Location = New System.Drawing.Point(48, 376)
        Me.cmdChangeNodeProperties.Name = "cmdChangeNodeProperties"
        Me.cmdChangeNodeProperties.Size = New System.Drawing.Size(144, 24)
        Me.cmdChangeNodeProperties.TabIndex = 22
        Me.cmdChangeNodeProperties.Text = "Change Node Properties"
        '
        'txtNodeName
        '
        Me.txtNodeName.Location = New System.Drawing.Point(8, 352)
        Me.txtNodeName.Name = "txtNodeName"
        Me.txtNodeName.Size = New System.Drawing.Size(176, 20)
        Me.txtNodeName.TabIndex = 21
        Me.ttToolTip.SetToolTip(Me.txtNodeName, "Node name")
        '
        'txtNodeURL
        '
        Me.txtNodeURL.Location = New System.Drawing.Point(8, 328)
        Me.txtNodeURL.Name = "txtNodeURL"
        Me.txtNodeURL.Size = New System.Drawing.Size(176, 20)
        Me.txtNodeURL.TabIndex = 20
        Me.ttToolTip.SetToolTip(Me.txtNodeURL, "Node URL")
        '
        'optStretchNodes
        '
        Me.optStretchNodes.Location = New System.Drawing.Point(8, 680)
        Me.optStretchNodes.Name = "optStretchNodes"
        Me.optStretchNodes.Size = New System.Drawing.Size(96, 16)
        Me.optStretchNodes.TabIndex = 18
        Me.optStretchNodes.Text = "Stretch Nodes"
        '
        'optMoveNodes
        '
        Me.optMoveNodes.Checked = True
        Me.optMoveNodes.Location = New System.Drawing.Point(8, 664)
        Me.optMoveNodes.Name = "optMoveNodes"
        Me.optMoveNodes.Size = New System.Drawing.Size(88, 16)
        Me.optMoveNodes.TabIndex = 17
        Me.optMoveNodes.TabStop = True
        Me.optMoveNodes.Text = "Move Nodes"
        '
        'txtPixelsToMove
        '
        Me.txtPixelsToMove.Location = New System.Drawing.Point(136, 672)
        Me.txtPixelsToMove.Name = "txtPixelsToMove"
        Me.txtPixelsToMove.Size = New System.Drawing.Size(24, 20)
        Me.txtPixelsToMove.TabIndex = 16
        Me.txtPixelsToMove.Text = "2"
        Me.ttToolTip.SetToolTip(Me.txtPixelsToMove, "Number of pixels to move when arrow button clicked on.")
        '
        'cmdDown
        '
        Me.cmdDown.Location = New System.Drawing.Point(128, 696)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(40, 24)
        Me.cmdDown.TabIndex = 14
        Me.cmdDown.Text = "\/"
        '
        'cmdLeft
        '
        Me.cmdLeft.Location = New System.Drawing.Point(104, 664)
        Me.cmdLeft.Name = "cmdLeft"
        Me.cmdLeft.Size = New System.Drawing.Size(24, 32)
        Me.cmdLeft.TabIndex = 13
        Me.cmdLeft.Text = "<"
        '
        'cmdRight
        '
        Me.cmdRight.Location = New System.Drawing.Point(168, 664)
        Me.cmdRight.Name = "cmdRight"
        Me.cmdRight.Size = New System.Drawing.Size(24, 32)
        Me.cmdRight.TabIndex = 12
        Me.cmdRight.Text = ">"
        '
        'cmdUp
        '
        Me.cmdUp.Location = New System.Drawing.Point(128, 640)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(40, 24)
        Me.cmdUp.TabIndex = 11
        Me.cmdUp.Text = "/\"
        '
        'lblLastAction
        '
        Me.lblLastAction.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLastAction.Location = New System.Drawing.Point(8, 408)
        Me.lblLastAction.Name = "lblLastAction"
        Me.lblLastAction.Size = New System.Drawing.Size(184, 56)
        Me.lblLastAction.TabIndex = 10
        Me.lblLastAction.Text = "Tip: Use the layout menu to rearrange the nodes; To edit multiple nodes, drag ove" & _
            "r all of them. Left-click to unselect."
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(0, 472)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 16)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Vertical Margin"
        '
        'hsbVerticalMargin
        '
        Me.hsbVerticalMargin.Location = New System.Drawing.Point(0, 488)
        Me.hsbVerticalMargin.Minimum = 1
        Me.hsbVerticalMargin.Name = "hsbVerticalMargin"
        Me.hsbVerticalMargin.Size = New System.Drawing.Size(200, 16)
        Me.hsbVerticalMargin.TabIndex = 8
        Me.hsbVerticalMargin.Value = 1
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 512)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Horizontal Margin"
        '
        'hsbHorizontalMargin
        '
        Me.hsbHorizontalMargin.Location = New System.Drawing.Point(0, 528)
        Me.hsbHorizontalMargin.Minimum = 1
        Me.hsbHorizontalMargin.Name = "hsbHorizontalMargin"
        Me.hsbHorizontalMargin.Size = New System.Drawing.Size(200, 16)
        Me.hsbHorizontalMargin.TabIndex = 6
        Me.hsbHorizontalMargin.Value = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 552)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Overall Arrow Width Scaling"
        '
        'hsbArrowWidth
        '
        Me.hsbArrowWidth.Location = New System.Drawing.Point(0, 568)
        Me.hsbArrowWidth.Maximum = 500
        Me.hsbArrowWidth.Name = "hsbArrowWidth"
        Me.hsbArrowWidth.Size = New System.Drawing.Size(200, 16)
        Me.hsbArrowWidth.TabIndex = 4
        Me.hsbArrowWidth.Value = 10
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 600)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Overall Node Size Scaling"
        '
        'hsbNodeSize
        '
        Me.hsbNodeSize.Location = New System.Drawing.Point(0, 616)
        Me.hsbNodeSize.Maximum = 200
        Me.hsbNodeSize.Name = "hsbNodeSize"
        Me.hsbNodeSize.Size = New System.Drawing.Size(200, 16)
        Me.hsbNodeSize.TabIndex = 2
        Me.hsbNodeSize.Value = 10
        '
        'lblNodeInfo
        '
        Me.lblNodeInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNodeInfo.Location = New System.Drawing.Point(8, 152)
        Me.lblNodeInfo.Name = "lblNodeInfo"
        Me.lblNodeInfo.Size = New System.Drawing.Size(184, 168)
        Me.lblNodeInfo.TabIndex = 1
        '
        'lblAbout
        '
        Me.lblAbout.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAbout.Location = New System.Drawing.Point(8, 16)
        Me.lblAbout.Name = "lblAbout"
        Me.lblAbout.Size = New System.Drawing.Size(184, 128)
        Me.lblAbout.TabIndex = 0
        Me.lblAbout.Text = "About Project"
        '
        'tabFruchtermanReingold
        '
        Me.tabFruchtermanReingold.Controls.Add(Me.lblDistApart)
        Me.tabFruchtermanReingold.Controls.Add(Me.chkUseArrowWidthsInFR)
        Me.tabFruchtermanReingold.Controls.Add(Me.txtFRvalue)
        Me.tabFruchtermanReingold.Controls.Add(Me.Label7)
        Me.tabFruchtermanReingold.Controls.Add(Me.Label4)
        Me.tabFruchtermanReingold.Controls.Add(Me.hsbKModifier)
        Me.tabFruchtermanReingold.Controls.Add(Me.Label3)
        Me.tabFruchtermanReingold.Location = New System.Drawing.Point(4, 22)
        Me.tabFruchtermanReingold.Name = "tabFruchtermanReingold"
        Me.tabFruchtermanReingold.Size = New System.Drawing.Size(200, 726)
        Me.tabFruchtermanReingold.TabIndex = 1
        Me.tabFruchtermanReingold.Text = "F-R"
        '
        'lblDistApart
        '
        Me.lblDistApart.AutoSize = True
        Me.lblDistApart.Location = New System.Drawing.Point(18, 149)
        Me.lblDistApart.Name = "lblDistApart"
        Me.lblDistApart.Size = New System.Drawing.Size(10, 13)
        Me.lblDistApart.TabIndex = 6
        Me.lblDistApart.Text = "-"
        '
        'chkUseArrowWidthsInFR
        '
        Me.chkUseArrowWidthsInFR.Checked = True
        Me.chkUseArrowWidthsInFR.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseArrowWidthsInFR.Location = New System.Drawing.Point(8, 240)
        Me.chkUseArrowWidthsInFR.Name = "chkUseArrowWidthsInFR"
        Me.chkUseArrowWidthsInFR.Size = New System.Drawing.Size(176, 24)
        Me.chkUseArrowWidthsInFR.TabIndex = 5
        Me.chkUseArrowWidthsInFR.Text = "Use Arrow Widths in Algorithm"
        '
        'txtFRvalue
        '
        Me.txtFRvalue.Location = New System.Drawing.Point(120, 128)
        Me.txtFRvalue.Name = "txtFRvalue"
        Me.txtFRvalue.Size = New System.Drawing.Size(72, 20)
        Me.txtFRvalue.TabIndex = 4
        Me.txtFRvalue.Text = "0.8"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(168, 48)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Rerun the algorithm to see the impact of any changes here"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(184, 32)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "K- multiplier - larger values tend to force nodes further apart"
        '
        'hsbKModifier
        '
        Me.hsbKModifier.Location = New System.Drawing.Point(0, 104)
        Me.hsbKModifier.Maximum = MAX_NODES
        Me.hsbKModifier.Minimum = 1
        Me.hsbKModifier.Name = "hsbKModifier"
        Me.hsbKModifier.Size = New System.Drawing.Size(200, 16)
        Me.hsbKModifier.TabIndex = 1
        Me.hsbKModifier.Value = 8000
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(184, 32)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Fruchterman Reingold Algorithm Options"
        '
        'sfdSave
        '
        Me.sfdSave.Filter = "Pajek Files (*.net)|*.net|Web Network (*.web)|*.web"
        '
        'ttToolTip
        '
        Me.ttToolTip.AutomaticDelay = 0
        Me.ttToolTip.AutoPopDelay = 55000
        Me.ttToolTip.InitialDelay = 1000
        Me.ttToolTip.ReshowDelay = 1000
        '
        'cmContextMenu
        '
        Me.cmContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuChangeColour, Me.mnuChangeBorderColours, Me.mnuChangeNodeShape, Me.mnuChangeSizesOfSelectedNodes, Me.mnuChangeBorderWidthOfSelectedNodes, Me.mnuChangeNodeFont, Me.mnuRenameNode, Me.mnuGetNodeNameFromHomePage, Me.MenuItem28, Me.mnuArrowChangeColour, Me.MenuItem35, Me.mnuSetXCoord, Me.mnuSetNewYCoordSelectedNodes, Me.mnuMoveAllSelectedNodes, Me.mnuStretchSelectedNodes, Me.mnuChangeWidthOfArrowsBetweenSelectedNodes, Me.MenuItem14, Me.mnuPinNode, Me.mnuUnpinNodes, Me.MenuItem16, Me.mnuDeleteSelectedNodes, Me.mnuMergeSelectedNodes, Me.MenuItem15, Me.mnuSelectCommunityOfSelectedNode, Me.mnuSelectCommunityOfSelectedNodeSymmetric, Me.mnuSelectAllReachableNodes, Me.mnuSelectAllNodesWithSameColourAsSelectedNode, Me.MenuItem18, Me.mnuVisitWebPageOfOneSelectedNode, Me.MenuItem23, Me.mnuDownloadSelectedNode, Me.mnuDownloadSelectedNodes})
        '
        'mnuChangeColour
        '
        Me.mnuChangeColour.Index = 0
        Me.mnuChangeColour.Text = "Change Colour of Selected Nodes"
        '
        'mnuChangeBorderColours
        '
        Me.mnuChangeBorderColours.Index = 1
        Me.mnuChangeBorderColours.Text = "Change Border Colour of Selected Nodes"
        '
        'mnuChangeNodeShape
        '
        Me.mnuChangeNodeShape.Index = 2
        Me.mnuChangeNodeShape.Text = "Change Shape of Selected Nodes"
        '
        'mnuChangeSizesOfSelectedNodes
        '
        Me.mnuChangeSizesOfSelectedNodes.Index = 3
        Me.mnuChangeSizesOfSelectedNodes.Text = "Change Size of Selected Nodes"
        '
        'mnuChangeBorderWidthOfSelectedNodes
        '
        Me.mnuChangeBorderWidthOfSelectedNodes.Index = 4
        Me.mnuChangeBorderWidthOfSelectedNodes.Text = "Change Border Width of Selected Nodes (not saved with network)"
        '
        'mnuChangeNodeFont
        '
        Me.mnuChangeNodeFont.Index = 5
        Me.mnuChangeNodeFont.Text = "Change Font of Selected Nodes (font changes are never saved with the network)"
        '
        'mnuRenameNode
        '
        Me.mnuRenameNode.Index = 6
        Me.mnuRenameNode.Text = "Rename One Selected Node"
        '
        'mnuGetNodeNameFromHomePage
        '
        Me.mnuGetNodeNameFromHomePage.Index = 7
        Me.mnuGetNodeNameFromHomePage.Text = "Get Node Name From Its Home Page"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 8
        Me.MenuItem28.Text = "-"
        '
        'mnuArrowChangeColour
        '
        Me.mnuArrowChangeColour.Index = 9
        Me.mnuArrowChangeColour.Text = "Change colour of last clicked arrow or line"
        '
        'MenuItem35
        '
        Me.MenuItem35.Index = 10
        Me.MenuItem35.Text = "-"
        '
        'mnuSetXCoord
        '
        Me.mnuSetXCoord.Index = 11
        Me.mnuSetXCoord.Text = "Set new X coordinate of selected nodes"
        '
        'mnuSetNewYCoordSelectedNodes
        '
        Me.mnuSetNewYCoordSelectedNodes.Index = 12
        Me.mnuSetNewYCoordSelectedNodes.Text = "Set new Y coordinate of selected nodes"
        '
        'mnuMoveAllSelectedNodes
        '
        Me.mnuMoveAllSelectedNodes.Index = 13
        Me.mnuMoveAllSelectedNodes.Text = "Move selected nodes"
        '
        'mnuStretchSelectedNodes
        '
        Me.mnuStretchSelectedNodes.Index = 14
        Me.mnuStretchSelectedNodes.Text = "Stretch selected nodes"
        '
        'mnuChangeWidthOfArrowsBetweenSelectedNodes
        '
        Me.mnuChangeWidthOfArrowsBetweenSelectedNodes.Index = 15
        Me.mnuChangeWidthOfArrowsBetweenSelectedNodes.Text = "Change width of arrows between selected nodes"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 16
        Me.MenuItem14.Text = "-"
        '
        'mnuPinNode
        '
        Me.mnuPinNode.Index = 17
        Me.mnuPinNode.Text = "Pin selected nodes (do not move during layout changes)"
        '
        'mnuUnpinNodes
        '
        Me.mnuUnpinNodes.Index = 18
        Me.mnuUnpinNodes.Text = "Unpin selected nodes"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 19
        Me.MenuItem16.Text = "-"
        '
        'mnuDeleteSelectedNodes
        '
        Me.mnuDeleteSelectedNodes.Index = 20
        Me.mnuDeleteSelectedNodes.Text = "Delete selected nodes and connected arrows"
        '
        'mnuMergeSelectedNodes
        '
        Me.mnuMergeSelectedNodes.Index = 21
        Me.mnuMergeSelectedNodes.Text = "Merge selected nodes"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 22
        Me.MenuItem15.Text = "-"
        '
        'mnuSelectCommunityOfSelectedNode
        '
        Me.mnuSelectCommunityOfSelectedNode.Index = 23
        Me.mnuSelectCommunityOfSelectedNode.Text = "Select community of selected node"
        '
        'mnuSelectCommunityOfSelectedNodeSymmetric
        '
        Me.mnuSelectCommunityOfSelectedNodeSymmetric.Index = 24
        Me.mnuSelectCommunityOfSelectedNodeSymmetric.Text = "Select community of selected node (ignoring arrow directions)"
        '
        'mnuSelectAllReachableNodes
        '
        Me.mnuSelectAllReachableNodes.Index = 25
        Me.mnuSelectAllReachableNodes.Text = "Select all nodes reachable from selected node"
        '
        'mnuSelectAllNodesWithSameColourAsSelectedNode
        '
        Me.mnuSelectAllNodesWithSameColourAsSelectedNode.Index = 26
        Me.mnuSelectAllNodesWithSameColourAsSelectedNode.Text = "Select All Nodes With Same Colour As First Selected Node"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 27
        Me.MenuItem18.Text = "-"
        '
        'mnuVisitWebPageOfOneSelectedNode
        '
        Me.mnuVisitWebPageOfOneSelectedNode.Index = 28
        Me.mnuVisitWebPageOfOneSelectedNode.Text = "Visit web page of one selected node"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 29
        Me.MenuItem23.Text = "-"
        '
        'mnuDownloadSelectedNode
        '
        Me.mnuDownloadSelectedNode.Index = 30
        Me.mnuDownloadSelectedNode.Text = "Download selected node(s) and add all links to diagram"
        '
        'mnuDownloadSelectedNodes
        '
        Me.mnuDownloadSelectedNodes.Index = 31
        Me.mnuDownloadSelectedNodes.Text = "Crawl (recursively download) from selected node(s) and add all links to diagram" & _
            ""
        '
        'ofdOpen
        '
        Me.ofdOpen.Filter = "Pajek Files (*.net)|*.net|Pajek Files (*.mat)|*.mat|Web Network (*.web)|*.web"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(292, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(581, 117)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Main in Webometric Analyst but check dates//SocSciBot version shouldn't have auto" & _
            "matic node labels "
        Me.Label8.Visible = False
        '
        'prgProgress
        '
        Me.prgProgress.Location = New System.Drawing.Point(168, 248)
        Me.prgProgress.Name = "prgProgress"
        Me.prgProgress.Size = New System.Drawing.Size(736, 23)
        Me.prgProgress.TabIndex = 2
        Me.prgProgress.Visible = False
        '
        'stbStatusBar
        '
        Me.stbStatusBar.Location = New System.Drawing.Point(0, 753)
        Me.stbStatusBar.Name = "stbStatusBar"
        Me.stbStatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpPanelMouseXY, Me.sbpPrintDimensions, Me.sbpInfo})
        Me.stbStatusBar.ShowPanels = True
        Me.stbStatusBar.Size = New System.Drawing.Size(944, 16)
        Me.stbStatusBar.TabIndex = 3
        '
        'sbpPanelMouseXY
        '
        Me.sbpPanelMouseXY.Name = "sbpPanelMouseXY"
        Me.sbpPanelMouseXY.Text = "X= Y="
        Me.sbpPanelMouseXY.Width = 150
        '
        'sbpPrintDimensions
        '
        Me.sbpPrintDimensions.Name = "sbpPrintDimensions"
        Me.sbpPrintDimensions.Text = "Print Dimensions"
        Me.sbpPrintDimensions.Width = 400
        '
        'sbpInfo
        '
        Me.sbpInfo.Name = "sbpInfo"
        Me.sbpInfo.Text = "Info here"
        Me.sbpInfo.Width = 600
        '
        'txtNodeInfo
        '
        Me.txtNodeInfo.Location = New System.Drawing.Point(224, 120)
        Me.txtNodeInfo.Multiline = True
        Me.txtNodeInfo.Name = "txtNodeInfo"
        Me.txtNodeInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNodeInfo.Size = New System.Drawing.Size(568, 224)
        Me.txtNodeInfo.TabIndex = 4
        Me.txtNodeInfo.Text = "NodeInfo"
        Me.txtNodeInfo.Visible = False
        '
        'pdgPrint
        '
        Me.pdgPrint.UseEXDialog = True
        '
        'Network
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(944, 769)
        Me.ContextMenu = Me.cmContextMenu
        Me.Controls.Add(Me.txtNodeInfo)
        Me.Controls.Add(Me.stbStatusBar)
        Me.Controls.Add(Me.prgProgress)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.tctlTabs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.mnuNetwork
        Me.Name = "Network"
        Me.Text = "Webometric Analyst Network "
        Me.tctlTabs.ResumeLayout(False)
        Me.tabInfo.ResumeLayout(False)
        Me.tabInfo.PerformLayout()
        Me.tabFruchtermanReingold.ResumeLayout(False)
        Me.tabFruchtermanReingold.PerformLayout()
        CType(Me.sbpPanelMouseXY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpPrintDimensions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
