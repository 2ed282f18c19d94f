' Shows a dialog where the user picks which link types to include, one of four ADM levels and an
' optional subproject, and saves these choices to shared global variables that other code reads.
' On load, LoadSubProjectList copies the current globals into the controls. It also fills the
' subproject list from folders whose names start with an underscore. The create button copies the
' project's link results, filtered by a text, into a new underscore-prefixed folder and then
' reloads that list. OK checks the choices, writes them back to the globals, builds the info and
' link-file paths, creates the info folders and closes the form.
Option Strict Off
Option Explicit On
Friend Class frmWizardSubProject
  Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
  Private Shared m_vb6FormDefInstance As frmWizardSubProject
  Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Creates the shared instance when it is first needed, and creates it again once the old one
    ''' is disposed, so DefInstance never returns a disposed form.
    ''' </summary>
    Public Shared Property DefInstance() As frmWizardSubProject
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmWizardSubProject()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmWizardSubProject)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

  Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
    Me.Close()
  End Sub

  Private Sub cmdCreateNewSubproject_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCreateNewSubproject.Click
    Dim slTargetTextFilter(1) As String ' should be 0 indexed, but hey
    Dim sNewProjectName As String

    If MsgBox("This feature allows you to create a subproject, using only links containing a specified text selection, e.g. just links containing .ac.uk. Do you wish to continue?", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
      'prompt for new name
      slTargetTextFilter(1) = InputBox("Enter the text that must be contained in the links of your new subproject, e.g. .ac.uk", "Link text selection", ".ac.uk")
      ' An empty answer stops here, before any folder is created; InputBox also returns an empty
      ' string on Cancel.
      If slTargetTextFilter(1) = "" Then Exit Sub
      ' The leading underscore makes the new folder match the "_*" pattern that LoadSubProjectList
      ' uses to find subprojects.
      sNewProjectName = sgProjectDirectory & "link results\" & "_" & slTargetTextFilter(1)
      'mkdir new directory here!
      If Not System.IO.Directory.Exists(sNewProjectName) Then MkDir(sNewProjectName)
      ' Only element 1 of the filter array is filled, and 1 is passed with it.
      Call EliminateBannedPages.SplitAllFilesLinkStructureFilesInFolderByLinkTargets(sgProjectDirectory & "link results", slTargetTextFilter, 1, sNewProjectName, "")
      ' Reloading the list also resets the controls from the globals, and the frame is then shown
      ' even if no other subproject existed before.
      Call LoadSubProjectList()
      fraSubProject.Visible = True
      MsgBox("If your new subproject was successfully created, then you should be able to select it now in the 'Select sub-project' box")
    End If

  End Sub

  Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
    Dim sPath As String

    ' The three link-type boxes cannot all be off; the form stays open until at least one is
    ' checked.
    If chkExternalSiteLinks.Checked = False And chkSiteSelfLinks.Checked = False And chkInterSiteLinks.Checked = False Then
      MsgBox("You must select at least one of the three main types of links to include!")
      Exit Sub
    End If

    If optFile.Checked Then
      igADMSelected = ADM_FILE
    End If
    If optDirectory.Checked Then
      igADMSelected = ADM_DIR
    End If
    If optDomain.Checked Then
      igADMSelected = ADM_DOM
    End If
    If optSite.Checked Then
      igADMSelected = ADM_SITE
    End If
    bgIncludeSiteSelfLinks = (chkSiteSelfLinks.Checked = True)
    bgIncludeKnownIntersiteLinks = (chkInterSiteLinks.Checked = True)
    bgIncludeUnknownIntersiteLinks = (chkExternalSiteLinks.Checked = True)
    bgIgnoreSiteHomePages = (chkIgnoreSiteHomes.Checked = True)

    ' A hidden frame means no subproject was listed, so any earlier subproject choice is cleared.
    ' A chosen name such as "abc" is stored as "_abc", which matches the folder name.
    If fraSubProject.Visible Then
      If (cboSubProject.Text = "[none]" Or cboSubProject.Text = "") Then
        sgSubProjectDirectory = ""
      Else
        sgSubProjectDirectory = "_" & cboSubProject.Text
      End If
    Else
      sgSubProjectDirectory = ""
    End If


    If Not sgSubProjectDirectory = "" Then
      sPath = sgProjectMainInfoFolderAndPath & sgSubProjectDirectory
      Call SafeMakeFolder(sPath)
    End If
    ' With no subproject this is just the main info folder with no backslash added; otherwise it
    ' ends in "_name\".
    sgSubProjectInfoFolderAndPath = sgProjectMainInfoFolderAndPath & sgSubProjectDirectory
    If Not sgSubProjectDirectory = "" Then sgSubProjectInfoFolderAndPath = sgSubProjectInfoFolderAndPath & "\"

    sgSubProjectAndOptionsInfoFolderAndPath = sgProjectMainInfoFolderAndPath _
      & s_SubProjectDirectory(sgSubProjectDirectory, bgIncludeSiteSelfLinks, bgIncludeKnownIntersiteLinks, bgIncludeUnknownIntersiteLinks, bgIgnoreSiteHomePages) _
 & "\"
    sgSubProjectAndOptionsAndADMInfoFolderAndPath = sgSubProjectAndOptionsInfoFolderAndPath _
      & s_NameADM(igADMSelected) & "\"

    ' Folders are created parent first, because each path below extends the one before it.
    Call SafeMakeFolder(sgSubProjectInfoFolderAndPath)
    Call SafeMakeFolder(sgSubProjectAndOptionsInfoFolderAndPath)
    Call SafeMakeFolder(sgSubProjectAndOptionsAndADMInfoFolderAndPath)

    ' These link-file paths are only built here; no folder is created for them.
    sgSubProjectAndOptionsLinkFileFolderAndPath = sgSubProjectLinkFileFolderAndPath _
      & s_SubProjectDirectory(sgSubProjectDirectory, bgIncludeSiteSelfLinks, bgIncludeKnownIntersiteLinks, bgIncludeUnknownIntersiteLinks, bgIgnoreSiteHomePages) _
 & "\"
    sgSubProjectAndOptionsAndADMLinkFileFolderAndPath = sgSubProjectAndOptionsLinkFileFolderAndPath _
      & s_NameADM(igADMSelected) & "\"

    ' This is only a warning; the settings are kept and the form closes anyway.
    If Not bgWritableProjectDirectory Then
      MsgBox("You do not seem to have permission to write to the data folder so you may not be able to view reports created with the new options selected.")
    End If
    Me.Close()

  End Sub

  Private Sub LoadSubProjectList()
    Dim smNewProject As String
    Dim sPath As String
    Dim asPath() As String
    Dim j As Integer

    ' Setting the controls from the globals means reopening the dialog shows the last saved
    ' choices; a CheckState of 1 means checked and 0 means unchecked.
    If igADMSelected = ADM_FILE Then optFile.Checked = True
    If igADMSelected = ADM_DIR Then optDirectory.Checked = True
    If igADMSelected = ADM_DOM Then optDomain.Checked = True
    If igADMSelected = ADM_SITE Then optSite.Checked = True
    If bgIncludeSiteSelfLinks Then
      chkSiteSelfLinks.CheckState = 1
    Else
      chkSiteSelfLinks.CheckState = 0
    End If
    If bgIncludeKnownIntersiteLinks Then
      chkInterSiteLinks.CheckState = 1
    Else
      chkInterSiteLinks.CheckState = 0
    End If
    If bgIncludeUnknownIntersiteLinks Then
      chkExternalSiteLinks.CheckState = 1
    Else
      chkExternalSiteLinks.CheckState = 0
    End If
    If bgIgnoreSiteHomePages Then
      chkIgnoreSiteHomes.CheckState = 1
    Else
      chkIgnoreSiteHomes.CheckState = 0
    End If

    cboSubProject.Items.Clear()
    cboSubProject.Items.Add("[none]")
    ' The current subproject is listed even if its folder is missing; Mid(..., 2) removes the
    ' leading underscore.
    If Not (sgSubProjectDirectory = "") Then cboSubProject.Items.Add(Mid(sgSubProjectDirectory, 2))


    asPath = System.IO.Directory.GetDirectories(sgSubProjectLinkFileFolderAndPath, "_*")

    For Each sPath In asPath
      ' Takes the last path segment after turning forward slashes into backslashes, then drops the
      ' underscore; for example, "C:\data\_abc" gives "abc".
      smNewProject = Mid(sPath, InStrRev(Replace(sPath, "/", "\"), "\") + 1)
      smNewProject = Mid(smNewProject, 2)
      ' The loop starts at index 1 to skip "[none]", so a name found in both folder sets is added
      ' only once.
      For j = 1 To cboSubProject.Items.Count - 1
        If cboSubProject.Items(j).ToString = smNewProject Then
          smNewProject = ""
          Exit For
        End If
      Next j
      If Not smNewProject = "" Then cboSubProject.Items.Add(smNewProject)
    Next

    ' Info folders are also searched, so subprojects that have only info folders still appear.
    asPath = System.IO.Directory.GetDirectories(sgProjectMainInfoFolderAndPath, "_*")

    For Each sPath In asPath
      smNewProject = Mid(sPath, InStrRev(Replace(sPath, "/", "\"), "\") + 1)
      smNewProject = Mid(smNewProject, 2)
      For j = 1 To cboSubProject.Items.Count - 1
        If cboSubProject.Items(j).ToString = smNewProject Then
          smNewProject = ""
          Exit For
        End If
      Next j
      If Not smNewProject = "" Then cboSubProject.Items.Add(smNewProject)
    Next


    ' The frame is shown only when the list has at least one real subproject besides "[none]".
    If cboSubProject.Items.Count > 1 Then
      fraSubProject.Visible = True
    Else
      fraSubProject.Visible = False
    End If

  End Sub

  Private Sub frmWizardSubProject_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
      Call LoadSubProjectList()
  End Sub

End Class
