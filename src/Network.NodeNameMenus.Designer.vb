Partial Class Network
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuDrawNodeNames As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDrawNodeURLs As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGetLabelsForNodesFromWebPageTitles As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeNodeNameColour As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeURLColour As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAutoGetNodeNames As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGetNodeNameFromHomePage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveHTMLImageMap As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeletePopularSearchEnginesStats As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeletePopularBlogsSocialNetworks As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNamePopularSites As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeleteNewsSites As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAllGraphTidying As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSelectAllDisconnectedNodes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuListTextForTwoNodes As System.Windows.Forms.MenuItem
    Friend WithEvents txtNodeInfo As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShowExtraTextOnNodeClick As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNameNodesAlphabetically As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangePixelsPerInch As System.Windows.Forms.MenuItem
    Friend WithEvents mnuArrowsCanHaveDifferentColors As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAssumeSymmetricNetworkForArrowColours As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPreventArrowOverlap As System.Windows.Forms.MenuItem
    Friend WithEvents mnuArrowChangeColour As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddTitle As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddKey As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemoveKey As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditKeyEntry As System.Windows.Forms.MenuItem
End Class
