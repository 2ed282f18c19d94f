' Implements the setup and project wizard that sits in front of the crawler. On load it works out
' the program folder and reads the ini file. If there is no ini file it shows a first-run frame;
' cmdOK1 writes the ini file from that frame and then reads it back. Once settings are loaded, the
' user picks or creates a project, which sets sgActiveProjectName. That name, together with the
' shared sgCrawlerDataFolder, builds every path used to start a crawl, delete crawls or hand the
' project to the tools, search and index forms through shared globals. Only one frame (startup,
' projects or crawls) is meant to be visible at a time, and the form is resized to fit it.
Imports System.IO
Imports System.ComponentModel


Friend Class frmCrawlWizard
	Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Links a new form to DefInstance in two cases: when DefInstance itself is creating it
    ''' (m_InitializingDefInstance is set), or when this class declares the assembly's entry point.
    ''' Otherwise the first instance made by other code stays separate from the default one.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Any exception from the reflection lookup is swallowed, so the form still builds
                ' and just is not recorded as the default instance.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

#End Region

#Region "Upgrade Support "
    ''' <summary>
    ''' Holds the shared default instance that DefInstance returns and rebuilds after it is
    ''' disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmCrawlWizard
    ''' <summary>
    ''' True only while DefInstance's getter is running New, so the constructor can tell that call
    ''' apart from ordinary construction.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Gives one lazily created instance; a disposed instance is replaced by a new one on the next
    ''' Get.
    ''' </summary>
    Public Shared Property DefInstance() As frmCrawlWizard
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmCrawlWizard()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmCrawlWizard)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private sgActiveProjectName As String
    ''' <summary>
    ''' Read from the ini [email] section and copied into each crawl form started by
    ''' cmdStartNewCrawl.
    ''' </summary>
    Private sgEmailAddress As String
    ''' <summary>
    ''' Read from the ini [message] section; only the line right after the header is kept.
    ''' </summary>
    Private sgEmailMessage As String

#Region "Main Stuff"

    ''' <summary>
    ''' Goes back from the crawls frame to the project list; the form height is fitted to the
    ''' projects frame plus 30 for the title bar.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        fraProjects.Visible = True
        fraCrawls.Visible = False
        Me.Height = fraProjects.Height + 30
        Me.Text = "Wizard Step 1"
    End Sub

    ''' <summary>
    ''' End stops the whole process at once, without closing forms or running further event
    ''' handlers.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        End
    End Sub

    ''' <summary>
    ''' Saves the first-run settings. It writes the data folder, optional program paths, email and
    ''' message to the ini file, then reloads that file so the wizard moves on to the projects step.
    ''' </summary>
    Private Sub cmdOK1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK1.Click
        Dim igAtSignPosn As Integer
        Dim tmpStreamWriter As StreamWriter
        ' Any runtime error from creating the folder or writing the ini file jumps to
        ' CreateFilesError.
        On Error GoTo CreateFilesError
        igAtSignPosn = InStr(txtEmail.Text, "@")
        If igAtSignPosn < 3 Or igAtSignPosn > Len(txtEmail.Text) - 6 Then
            MsgBox("Please enter your email address." & vbCrLf & vbCrLf & "WHENEVER YOU CRAWL A SITE, SocSciBot will EMAIL THE WEBMASTER your email address to notify them. You must enter your email address below and check your email when you crawl. If the webmaster asks you not to crawl their site, you must stop the crawl straight away. ** IT IS A CONDITION OF USING THIS PROGRAM THAT YOU ENTER YOUR CORRECT EMAIL ADDRESS. **")
            Exit Sub
        End If
        ' The data folder must exist before the ini file points to it, because LoadIniFile asks to
        ' create a missing folder.
        SafeMakeFolder(txtSaveDataFolder.Text)
        tmpStreamWriter = New StreamWriter(sgProgramLocation & "SocSciBot.ini", False)
        tmpStreamWriter.WriteLine("[Data Files Location]")
        ' The trailing backslash written here is what lets later code append project names
        ' directly. It is also why LoadIniFile trims one character before creating the folder.
        tmpStreamWriter.WriteLine(txtSaveDataFolder.Text & "\")
        tmpStreamWriter.WriteLine()

        ofdOpenFile.Filter = "Program (*.exe)|*.exe"
        ' Checks the default path set in frmCrawlWizard_Load. Answering No or Cancel, or leaving
        ' the dialog with no file chosen, clears the path so its ini section is left out.
        If Not File.Exists(sgPajekLocation) Then
            Select Case MsgBox("Can't find Pajek on your system, do you have the program Pajek installed?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    ofdOpenFile.Title = "Please select the program Pajek.exe on your computer. This is useful when using SocSciBot Tools."
                    ofdOpenFile.ShowDialog()
                    If ofdOpenFile.FileName <> "" Then
                        sgPajekLocation = ofdOpenFile.FileName
                    Else
                        sgPajekLocation = ""
                    End If
                Case Else
                    sgPajekLocation = ""
            End Select
        End If
        ' Same flow as the sgPajekLocation check; a chosen file gets a trailing space, matching
        ' the default candidate paths set on load.
        If Not File.Exists(sgExcelLocation) Then
            Select Case MsgBox("Can't find Microsoft Excel on your system, do you have the spreadsheet Excel installed?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    ofdOpenFile.Title = "Please select the program Excel.exe on your computer, probably from a subfolder of C:\Program Files."
                    ofdOpenFile.ShowDialog()
                    If ofdOpenFile.FileName <> "" Then
                        sgExcelLocation = ofdOpenFile.FileName & " "
                    Else
                        sgExcelLocation = ""
                    End If
                Case Else
                    sgExcelLocation = ""
            End Select
        End If
        ' An empty path means the section is not written at all, so a later LoadIniFile leaves the
        ' load-time defaults in place for that program.
        If sgPajekLocation <> "" Then
            tmpStreamWriter.WriteLine("[Pajek Location]")
            tmpStreamWriter.WriteLine(sgPajekLocation)
            tmpStreamWriter.WriteLine()
        End If
        If sgExcelLocation <> "" Then
            tmpStreamWriter.WriteLine("[Excel Location]")
            tmpStreamWriter.WriteLine(sgExcelLocation)
            tmpStreamWriter.WriteLine()
        End If
        ' The email and message sections are always written, even when the message box is empty.
        tmpStreamWriter.WriteLine("[email]")
        tmpStreamWriter.WriteLine(txtEmail.Text)
        tmpStreamWriter.WriteLine()
        tmpStreamWriter.WriteLine("[message]")
        tmpStreamWriter.WriteLine(txtMessage.Text)
        tmpStreamWriter.WriteLine()
        ' The writer must be closed before LoadIniFile opens the same file for reading.
        tmpStreamWriter.Close()
        ' Reloading finds the file, hides the startup frame, applies the settings and shows the
        ' projects frame.
        Me.LoadIniFile(sgProgramLocation & "SocSciBot.ini")
        Exit Sub


CreateFilesError:
        MsgBox("Error! Can't create " & sgProgramLocation & "SocSciBot.ini or " & txtSaveDataFolder.Text & vbCrLf & "Probably this is caused by this program being stored in a place that files cannot be created. Please move it to a folder where files can be created." & vbCrLf & Err.Description)


    End Sub

    ''' <summary>
    ''' Checks the typed home page and turns it into a crawl folder name. It then creates that
    ''' folder under the active project, fills a new SocSciBotMain form with the project's result
    ''' and info paths, and switches to that form.
    ''' </summary>
    Private Sub cmdStartNewCrawl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStartNewCrawl.Click
        Dim sgCrawlFolderName As String
        Dim sgCrawlHomePage As String
        Dim tmpSocSciBotMain As SocSciBotMain

        ' Errors from folder creation or from setting up the new form are reported under
        ' InvalidCrawlURL.
        On Error GoTo InvalidCrawlURL
        sgCrawlHomePage = txtURL.Text
        sgCrawlFolderName = sgCrawlHomePage
        Select Case sgCrawlFolderName
            Case "", "http://www."
                MsgBox("Error, no valid URL! Please enter an URL.")
                Exit Sub
            Case Else
                'remove http:// or https://
                If InStr(sgCrawlFolderName, "http://") = 1 Then
                    sgCrawlFolderName = Mid(sgCrawlFolderName, 8)
                End If
                If InStr(sgCrawlFolderName, "https://") = 1 Then
                    sgCrawlFolderName = Mid(sgCrawlFolderName, 9)
                End If
                sgCrawlFolderName = s_MakeFolderNameFromShortURL(sgCrawlFolderName)
                If sgCrawlFolderName = "" Then
                    MsgBox("Error in URL! Please correct.")
                    Exit Sub
                End If
        End Select
        ' Crawl folders are unique per project, so an existing folder blocks the crawl instead of
        ' mixing new pages into old data.
        If Directory.Exists(sgCrawlerDataFolder & sgActiveProjectName & sgCrawlFolderName) Then
            MsgBox("This crawl already exists! Please delete it (by clicking on its name below) before you start a new one of the same space.")
        Else
            ' Each crawl gets its own main form, which receives the crawl name and the email
            ' settings loaded from the ini file.
            tmpSocSciBotMain = New SocSciBotMain
            tmpSocSciBotMain.sgCrawlName = sgCrawlFolderName
            tmpSocSciBotMain.sgEmailAddress = sgEmailAddress
            tmpSocSciBotMain.sgEmailMessage = sgEmailMessage
            Directory.CreateDirectory(sgCrawlerDataFolder & sgActiveProjectName & sgCrawlFolderName)
            tmpSocSciBotMain.txtSaveDirectory.Text = sgCrawlerDataFolder & sgActiveProjectName & sgCrawlFolderName & "\"
            tmpSocSciBotMain.txtLinkResultsFolder.Text = sgCrawlerDataFolder & sgActiveProjectName & "link results\"
            tmpSocSciBotMain.txtTextResultsFolder.Text = sgCrawlerDataFolder & sgActiveProjectName & "text results\"
            tmpSocSciBotMain.txtDomainNames.Text = sgCrawlerDataFolder & sgActiveProjectName & "info\domain_names.txt"
            tmpSocSciBotMain.txtBannedList.Text = sgCrawlerDataFolder & sgActiveProjectName & "info\banned.txt"
            sgCrawlerDataFolder = sgCrawlerDataFolder
            ' Publishes the active project, including its trailing backslash, through the shared
            ' global.
            sgProjectName = sgActiveProjectName
            If InStr(sgCrawlHomePage, "http://") = 1 Or InStr(sgCrawlHomePage, "https://") = 1 Then
            Else
                sgCrawlHomePage = "http://" & sgCrawlHomePage
            End If
            tmpSocSciBotMain.txtURL.Text = sgCrawlHomePage
            ' Runs the new form's txtURL_TextChanged handler directly with the final URL before
            ' the form is shown.
            tmpSocSciBotMain.txtURL_TextChanged(tmpSocSciBotMain.txtURL, New System.EventArgs())
            ' In multiple-sites mode the main form opens on the multiple-sites tab with cmdCrawl
            ' disabled and the per-day limit empty and editable. The shared link limit is also
            ' raised to 1000000.
            If chkMultipleCrawls.Checked Then
                tmpSocSciBotMain.tctlTabSet.SelectedTab = tmpSocSciBotMain.tabMultipleSites
                tmpSocSciBotMain.cmdCrawl.Enabled = False
                tmpSocSciBotMain.cboMaxURLsPerDay.Enabled = True
                tmpSocSciBotMain.cboMaxURLsPerDay.Text = ""
                MAX_LINKS_FOR_SINGLE_CRAWL = 1000000
            End If
            tmpSocSciBotMain.Show()
            Me.Hide()
        End If


        Exit Sub


InvalidCrawlURL:
        MsgBox("Please make sure there are no funny characters in your crawl URL and try again" & vbCrLf & Err.Description)

    End Sub
    ''' <summary>
    ''' Creates the folder layout for a new project: link results, text results and info subfolders,
    ''' an example banned.txt and an empty domain_names.txt. It then makes the project active and
    ''' shows its crawls frame.
    ''' </summary>
    Private Sub cmdStartNewProject_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStartNewProject.Click
        Dim sgNewProjectFolder As String
        Dim tmpStreamWriter As StreamWriter
        ' Characters not allowed in paths make Directory.CreateDirectory fail, and control goes to
        ' InvalidProjectName.
        On Error GoTo InvalidProjectName
        sgNewProjectFolder = txtNewProjectName.Text
        If sgNewProjectFolder = "" Then
            MsgBox("Please enter a name for your new project in the box on the screen.")
            Exit Sub
        End If
        If Mid(sgNewProjectFolder, Len(sgNewProjectFolder)) = "\" Then
            sgNewProjectFolder = Mid(sgNewProjectFolder, 1, Len(sgNewProjectFolder) - 1)
        End If
        ' Directory.CreateDirectory also creates any missing parent folders, and does nothing to
        ' folders that already exist.
        Directory.CreateDirectory(sgCrawlerDataFolder & txtNewProjectName.Text)
        Directory.CreateDirectory(sgCrawlerDataFolder & txtNewProjectName.Text & "\link results")
        Directory.CreateDirectory(sgCrawlerDataFolder & txtNewProjectName.Text & "\text results")
        Directory.CreateDirectory(sgCrawlerDataFolder & txtNewProjectName.Text & "\info")
        ' Opened with append set to False, so an existing banned.txt in a project of the same name
        ' is overwritten with this template.
        tmpStreamWriter = New StreamWriter(sgCrawlerDataFolder & txtNewProjectName.Text & "\info\banned.txt", False)
        tmpStreamWriter.WriteLine("Edit this file to register URLs that you do not wish to crawl.")
        tmpStreamWriter.WriteLine()
        tmpStreamWriter.WriteLine("    Any URL matching your URLs will not be crawled.")
        tmpStreamWriter.WriteLine("    Any URL longer than your URL but matching it will not be crawled.")
        tmpStreamWriter.WriteLine("        e.g. adding http://mist.edu/frog/ will ban ALL URLs starting http://mist.edu/frog/")
        tmpStreamWriter.WriteLine()
        tmpStreamWriter.WriteLine("    URLs must be added one per line below a header line in square brackets containing the domain name end.")
        tmpStreamWriter.WriteLine("        e.g. for a crawl of www.mist.edu use [mist.edu] and for a crawl of www.univ.example use [www.univ.example], as shown below.")
        tmpStreamWriter.WriteLine("    This file can simultanously contain information about all of the crawls in one project.")
        ' Each bracketed header names a domain ending, and the lines under it are URL prefixes
        ' that the crawler will skip.
        tmpStreamWriter.WriteLine("[univ.example]")
        tmpStreamWriter.WriteLine("http://www.univ.example/mirror_sites/")
        tmpStreamWriter.WriteLine()
        tmpStreamWriter.WriteLine("[mist.edu]")
        tmpStreamWriter.WriteLine("http://www.mist.edu/frog/")
        tmpStreamWriter.WriteLine("http://www.mist.edu/search/")
        tmpStreamWriter.WriteLine("http://opac.mist.edu/")
        tmpStreamWriter.WriteLine()
        tmpStreamWriter.Close()
        ' Opening and closing a non-appending writer leaves domain_names.txt as an empty file.
        tmpStreamWriter = New StreamWriter(sgCrawlerDataFolder & txtNewProjectName.Text & "\info\domain_names.txt", False)
        tmpStreamWriter.Close()
        ' The trailing backslash keeps the path rule of sgActiveProjectName that the rest of the
        ' form relies on.
        sgActiveProjectName = txtNewProjectName.Text & "\"
        fraProjects.Visible = False
        Me.LoadCrawlsFrame()
        Exit Sub
InvalidProjectName:
        MsgBox("Please make sure there are no funny characters in your project name and try again")
    End Sub

    ''' <summary>
    ''' Works out the program folder and default external program paths, shows the version, then
    ''' hands over to LoadIniFile. Settings read from the ini file override the defaults set here.
    ''' </summary>
    Private Sub frmCrawlWizard_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        sgProgramLocation = System.Windows.Forms.Application.ExecutablePath
        ' Keeps everything up to and including the last separator: "C:\apps\tool.exe" becomes
        ' "C:\apps\". Forward slashes are mapped to backslashes only for the search, which leaves
        ' the positions the same.
        sgProgramLocation = Mid(sgProgramLocation, 1, InStrRev(Replace(sgProgramLocation, "/", "\"), "\"))
        sgPajekLocation = "C:\Program Files\Pajek\Pajek.exe"
        sgExcelLocation = "C:\Program Files\Microsoft Office\Office\excel.exe "
        ' Candidate paths are tried in order. If none exists, the last candidate stays, and cmdOK1
        ' then asks the user where the program is.
        If Not File.Exists(sgExcelLocation) Then
            sgExcelLocation = "C:\Programmi\Microsoft Office\Office\excel.exe "
        End If
        If Not File.Exists(sgExcelLocation) Then
            sgExcelLocation = "C:\Programmi\Microsoft Office\Office11\excel.exe "
        End If
        If Not File.Exists(sgExcelLocation) Then
            sgExcelLocation = "C:\Program Files\Microsoft Office\Office11\excel.exe "
        End If
        lblVersion.Text = Application.ProductName & " version " & Application.ProductVersion
        lblVersion.Text = lblVersion.Text & " full version"
        LoadIniFile(sgProgramLocation & "SocSciBot.ini")
    End Sub

    ''' <summary>
    ''' Reads the ini file line by line. A known bracketed header makes the next line its value,
    ''' while blank or unknown lines are skipped. With no ini file it shows the startup frame
    ''' instead and stops.
    ''' </summary>
    Private Sub LoadIniFile(ByRef sIniFileName As String)
        Dim tmpStreamReader As StreamReader
        Dim sgNextLine As String
        ' Reset before parsing, so this label only shows proxy details when a proxy section is
        ' read.
        lblInfo.Text = "Not using proxy Cache"
        If Not File.Exists(sIniFileName) Then
            fraStartup.Top = 0
            fraStartup.Left = 0
            fraStartup.Visible = True
            Me.Width = fraStartup.Width
            Me.Height = fraStartup.Height + 30
            ' Suggests a crawler_data folder beside the executable as the default data location.
            txtSaveDataFolder.Text = sgProgramLocation & "crawler_data"
            Me.Text = "Wizard Step 0 - Data location"
            Exit Sub
        Else
            fraStartup.Visible = False
        End If
        tmpStreamReader = New StreamReader(sIniFileName)
        ' The first line is read before the loop, so an empty file gives Nothing. Nothing matches
        ' Case "" in a VB string comparison, and the next read ends the loop without any settings.
        sgNextLine = tmpStreamReader.ReadLine
        Do
            Select Case sgNextLine
                Case ""
                Case "[Proxy cache URL and port]"
                    sgNextLine = tmpStreamReader.ReadLine
                    ' A header on the last line has no value line, and the program ends.
                    If sgNextLine Is Nothing Then
                        MsgBox("Fatal error in file " & sIniFileName)
                        End
                    Else
                        ' An empty URL line turns the proxy off and skips the port line. A
                        ' non-empty URL needs a non-empty port line, and Val reads its leading
                        ' number.
                        If sgNextLine <> "" Then
                            sgIniProxyURL = sgNextLine
                            sgNextLine = tmpStreamReader.ReadLine
                            If sgNextLine Is Nothing Then
                                MsgBox("Fatal error in file " & sIniFileName)
                                End
                            End If
                            If sgNextLine <> "" Then
                                igIniProxyPort = CInt(Val(sgNextLine))
                                igUseProxy = True
                            Else
                                MsgBox("Fatal error in file " & sIniFileName)
                                End
                            End If
                        End If
                    End If
                    lblInfo.Text = "Using proxy Cache: " & sgIniProxyURL & ", port" & Str(igIniProxyPort)
                Case "[Data Files Location]"
                    ' The stored value keeps the trailing backslash written by cmdOK1.
                    sgCrawlerDataFolder = tmpStreamReader.ReadLine
                    If sgCrawlerDataFolder Is Nothing Then
                        MsgBox("Fatal error in file " & sIniFileName)
                        End
                    End If
                    If Not Directory.Exists(sgCrawlerDataFolder) Then
                        Select Case MsgBox("Can't find the data folder! " & sgCrawlerDataFolder & vbCrLf & "Would you like me to create it?", MsgBoxStyle.YesNoCancel)
                            Case MsgBoxResult.Yes
                                ' The error handler is active only around folder creation, so a
                                ' failure there ends the program with a message about the ini
                                ' file.
                                On Error GoTo CannotCreateFolder
                                ' One character is removed first because the stored path ends in a
                                ' backslash: "C:\data\" becomes "C:\data".
                                Directory.CreateDirectory(Mid(sgCrawlerDataFolder, 1, Len(sgCrawlerDataFolder) - 1))
                                On Error Resume Next
                            Case Else
                                MsgBox("Program closing: cannot run without folder for data files.")
                                End
                        End Select
                    End If
                Case "[Pajek Location]"
                    sgPajekLocation = tmpStreamReader.ReadLine
                    If sgPajekLocation Is Nothing Then
                        MsgBox("Fatal error in file " & sIniFileName)
                        End
                    End If
                Case "[Excel Location]"
                    sgExcelLocation = tmpStreamReader.ReadLine
                    If sgExcelLocation Is Nothing Then
                        MsgBox("Fatal error in file " & sIniFileName)
                        End
                    End If
                Case "[email]"
                    sgNextLine = tmpStreamReader.ReadLine
                    If sgNextLine Is Nothing Then
                        MsgBox("Fatal error in file " & sIniFileName)
                        End
                    End If
                    sgEmailAddress = sgNextLine
                Case "[message]"
                    sgNextLine = tmpStreamReader.ReadLine
                    If sgNextLine Is Nothing Then
                        MsgBox("Fatal error in file " & sIniFileName)
                        End
                    End If
                    sgEmailMessage = sgNextLine
            End Select
            ' Value lines have already been consumed inside their Case, so this read moves to the
            ' next possible header.
            sgNextLine = tmpStreamReader.ReadLine
        Loop Until sgNextLine Is Nothing
        tmpStreamReader.Close()
        ' Reached only when the file exists; shows the projects frame built from the data folder
        ' loaded above.
        Me.LoadProjectsFrame()
        Exit Sub


CannotCreateFolder:
        MsgBox("Fatal error! Can't create the data folder " & sgCrawlerDataFolder & vbCrLf & "You may need to change the ini file " & sIniFileName & " to point to a data folder in a place where it can be created.")
        End
    End Sub

    ''' <summary>
    ''' Shows the projects frame and fills lstProjects with the name of each folder directly under
    ''' the data folder. A missing or empty data folder path gives an error message instead.
    ''' </summary>
    Private Sub LoadProjectsFrame()
        Dim sgDir As String
        Dim intPos As Integer
        Dim asDirs() As String

        fraProjects.Top = 0
        fraProjects.Left = 0
        fraProjects.Visible = True
        Me.Width = fraProjects.Width
        Me.Height = fraProjects.Height + 30
        Me.Text = "Wizard Step 1"

        lstProjects.Items.Clear()
        If Directory.Exists(sgCrawlerDataFolder) Then
            asDirs = Directory.GetDirectories(sgCrawlerDataFolder)
            For Each sgDir In asDirs
                ' Retrieve only the directory name
                intPos = InStrRev(Replace(sgDir, "/", "\"), "\")
                If intPos > 0 Then
                    sgDir = Mid(sgDir, intPos + 1)
                End If
                lstProjects.Items.Add(sgDir)
            Next
        Else
            If sgCrawlerDataFolder = "" Then
                MsgBox("Error! Crawler folder not found in socscibot.ini file! Please fix this file or move SocSciBot to a new location.")
            Else
                MsgBox("Error! Crawler folder does not exist!! " & sgCrawlerDataFolder)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Selecting a crawl in the list starts deleting it. After two confirmations it removes the
    ''' crawl folder, offers to delete matching link and text result files, and opens the project's
    ''' name lists for hand editing. If no crawls are left, it offers to delete the whole project.
    ''' </summary>
    Private Sub lstCrawls_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstCrawls.SelectedIndexChanged
        Dim sgNewCrawlToDelete As String
        Dim sgDomainNamesFileName As String
        Dim sgCrawlFilesFileName As String
        ' Clearing the list or changing its selection in code can raise this event with index -1,
        ' and that is ignored.
        If lstCrawls.SelectedIndex < 0 Then Exit Sub
        sgNewCrawlToDelete = lstCrawls.Items(lstCrawls.SelectedIndex).ToString
        ' Both prompts must return Yes to continue; any other answer leaves the crawl in place.
        If MsgBox("Are you sure you wish to delete the web pages from the crawl : " & sgNewCrawlToDelete & " in project " & sgActiveProjectName, MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.SystemModal) <> MsgBoxResult.Yes Then Exit Sub
        If MsgBox("Are you REALLY sure you wish to delete the web pages from the crawl : " & sgNewCrawlToDelete & " in project " & sgActiveProjectName, MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.SystemModal) <> MsgBoxResult.Yes Then Exit Sub
        ' The form is disabled and repainted with DoEvents so it shows as busy and takes no clicks
        ' during the slow delete.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        ' The folder contents are removed first because Directory.Delete without the recursive
        ' flag needs an empty folder.
        KillDirectoryContents(sgCrawlerDataFolder & sgActiveProjectName & sgNewCrawlToDelete & "\")
        ' From here to the end, any runtime error shows the message under CannotKillDirectory, and
        ' Resume Next carries on after the failing line.
        On Error GoTo CannotKillDirectory
        Directory.Delete(sgCrawlerDataFolder & sgActiveProjectName & sgNewCrawlToDelete)
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Application.DoEvents()

        'Search For LINK file
        FindAndDeleteMatchingFile(sgNewCrawlToDelete, sgCrawlerDataFolder & sgActiveProjectName & "link results\", "LINK FILE")
        'Search For TEXT file
        FindAndDeleteMatchingFile(sgNewCrawlToDelete, sgCrawlerDataFolder & sgActiveProjectName & "text results\", "TEXT FILE")
        ' The domain list is plain text, so the user is asked to remove the crawl's line by hand
        ' in an editor opened through Shell.
        sgDomainNamesFileName = sgCrawlerDataFolder & sgActiveProjectName & "info\domain_names.txt"

        If File.Exists(sgDomainNamesFileName) Then
            If MsgBox("Do you also wish to delete the domain name from the project? You need to do this if you are not going to repeat the same crawl, or there was a typo in the crawl name.", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.SystemModal) = MsgBoxResult.Yes Then
                Shell("Notepad """ & sgDomainNamesFileName & """", AppWinStyle.NormalFocus)
                MsgBox("Please edit the file to remove only the line with the deleted project domain name.")
            End If
        End If
        sgCrawlFilesFileName = sgCrawlerDataFolder & sgActiveProjectName & "info\CrawlFileNames.txt"
        If File.Exists(sgCrawlFilesFileName) Then
            MsgBox("Please edit the next file to remove only the line with the deleted project domain name.")
            Shell("Notepad """ & sgCrawlFilesFileName & """", AppWinStyle.NormalFocus)
        End If

        ' The list is rebuilt from disk, so its count below reflects the folders that are still
        ' there.
        LoadCrawlsFrame()

        If lstCrawls.Items.Count = 0 Then
            ' Two further Yes answers are needed to remove the project folder with its info, link
            ' and text files; the wizard then goes back to the project list.
            If MsgBox("All crawls have now been deleted, do you wish to delete the whole project, including any remaining link and text files??", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.SystemModal) = MsgBoxResult.Yes Then
                If MsgBox("All crawls have now been deleted, are you SURE that you wish to DELETE the whole project, including any remaining LINK and TEXT files??", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.SystemModal) = MsgBoxResult.Yes Then
                    KillDirectoryContents(sgCrawlerDataFolder & sgActiveProjectName)
                    Directory.Delete(sgCrawlerDataFolder & sgActiveProjectName)
                    If File.Exists(sgCrawlerDataFolder & sgActiveProjectName & "info\CrawlFileNames.txt") Then
                        File.Delete(sgCrawlerDataFolder & sgActiveProjectName & "info\CrawlFileNames.txt")
                    End If
                    If File.Exists(sgCrawlerDataFolder & sgActiveProjectName & "info\domain_names.txt") Then
                        File.Delete(sgCrawlerDataFolder & sgActiveProjectName & "info\domain_names.txt")
                    End If
                    LoadProjectsFrame()
                    fraCrawls.Visible = False
                End If
            End If
        End If
        Exit Sub


CannotKillDirectory:
        MsgBox("An error has occurred attempting to delete your project data. Perhaps you have an open file that should be deleted? If so, please try again.", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
        Resume Next
    End Sub

    ''' <summary>
    ''' Checks every file directly in sFolder, which must end in a backslash. Each file whose name
    ''' contains sCrawlName is deleted only if the user answers Yes for that file.
    ''' </summary>
    Private Sub FindAndDeleteMatchingFile(ByRef sCrawlName As String, ByVal sFolder As String, ByVal sFileType As String)
        Dim objNewDir As DirectoryInfo
        Dim objNewFile As FileInfo
        Dim aFiles() As FileInfo

        objNewDir = New DirectoryInfo(sFolder)
        aFiles = objNewDir.GetFiles()

        For Each objNewFile In aFiles
            If InStr(objNewFile.Name, sCrawlName) > 0 Then
                If MsgBox("Do you also wish to delete the " & sFileType & " from the crawl : " & objNewFile.Name & "?", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                    File.Delete(sFolder & objNewFile.Name)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Choosing a project makes it active, with a trailing backslash, and replaces the projects
    ''' frame with its crawls frame.
    ''' </summary>
    Private Sub lstProjects_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstProjects.SelectedIndexChanged
        If lstProjects.SelectedIndex < 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        sgActiveProjectName = lstProjects.Items(lstProjects.SelectedIndex).ToString & "\"
        fraProjects.Visible = False
        LoadCrawlsFrame()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the crawls frame for the active project and lists its subfolders as crawls, leaving
    ''' out the project's own info, link results, text results and System Files folders.
    ''' </summary>
    Private Sub LoadCrawlsFrame()
        Dim sgDir As String
        Dim intPos As Integer
        Dim asDirs() As String

        fraCrawls.Top = 0
        fraCrawls.Left = 0
        Me.Width = fraCrawls.Width + 7
        Me.Height = fraCrawls.Height + 30
        fraCrawls.Visible = True
        fraCrawls.Text = ""
        cmdStartNewCrawl.Enabled = True
        ' Tools and the search engine start disabled and are turned on only when at least one
        ' crawl folder is listed.
        cmdSocSciBotTools.Enabled = False
        cmdStartCyclist.Enabled = False
        txtURL.Focus()
        ' Removes the trailing backslash from the project name for the title: "proj\" becomes
        ' "proj".
        Me.Text = "Wizard Step 2: Project """ & Mid(sgActiveProjectName, 1, Len(sgActiveProjectName) - 1) & """"
        lstCrawls.Items.Clear()

        If Directory.Exists(sgCrawlerDataFolder) Then
            ' The check above only covers the data folder, so a missing project folder makes
            ' GetDirectories throw here.
            asDirs = Directory.GetDirectories(sgCrawlerDataFolder & sgActiveProjectName)
            For Each sgDir In asDirs
                ' Retrieve only the directory name
                intPos = InStrRev(Replace(sgDir, "/", "\"), "\")
                If intPos > 0 Then
                    sgDir = Mid(sgDir, intPos + 1)
                End If
                If sgDir <> "info" And sgDir <> "link results" And sgDir <> "text results" And sgDir <> "System Files" Then
                    lstCrawls.Items.Add(sgDir)
                    cmdSocSciBotTools.Enabled = True
                    cmdStartCyclist.Enabled = True
                End If
            Next
        Else
            cmdStartNewCrawl.Enabled = False
            MsgBox("Error! Crawler folder does not exist!! " & sgCrawlerDataFolder & sgActiveProjectName)
        End If
    End Sub

#End Region

#Region " Validation Stuff "
    Private Sub txtURL_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtURL.Validating
        Dim I As Integer
        Dim sgCrawlHomePage As String
        Dim sgThisChar As String

        ' Works on a local copy of Cancel, and writes it back to the event arguments on every exit
        ' path.
        Dim Cancel As Boolean = eventArgs.Cancel
        sgCrawlHomePage = LCase(txtURL.Text)

        If Len(sgCrawlHomePage) < 9 Then
            MsgBox("The URL must start with http:// and be a valid URL.")
            Cancel = True
        ElseIf Mid(sgCrawlHomePage, 1, 7) <> "http://" And Mid(sgCrawlHomePage, 1, 8) <> "https://" Then
            MsgBox("The URL must start with http:// and be a valid URL.")
            Cancel = True
        Else
            For I = 8 To Len(sgCrawlHomePage)
                sgThisChar = Mid(sgCrawlHomePage, I, 1)
                If sgThisChar >= " " And sgThisChar <= "ÿ" Then
                Else
                    If MsgBox("Your URL contains some unusual characters! Do you wish to continue anyway? Click No for me to try to eliminate the unusual characters.", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                        eventArgs.Cancel = Cancel
                        Exit Sub
                    Else
                        txtURL.Text = Mid(txtURL.Text, 1, I - 1)
                        Cancel = True
                    End If
                End If
            Next
            For I = Len(sgCrawlHomePage) To 1 Step -1
                If Mid(sgCrawlHomePage, I, 1) = " " Then
                    txtURL.Text = Mid(txtURL.Text, 1, I - 1)
                Else
                    Exit For
                End If
            Next
        End If
        'Set the CancelEventArg to True to give the error on focus
        eventArgs.Cancel = Cancel
    End Sub
#End Region


    Public Function s_MakeFolderNameFromShortURL(ByRef sShortURL As String) As String
        Dim sFolderName As String = sShortURL
        Dim iPosn As Integer
        iPosn = sFolderName.LastIndexOf("/")
        ' A "/" at index 0 is not cut, so "/abc" is only encoded and becomes "%2Fabc". Text with
        ' no "/" gives -1 and is returned unchanged.
        If iPosn > 0 Then
            sFolderName = sFolderName.Substring(0, iPosn)
        End If

        If InStr(sFolderName, "/") > 0 Then
            sFolderName = sFolderName.Replace("/", "%2F")
        End If
        Return sFolderName
    End Function

    Private Sub cmdExit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit2.Click
        End
    End Sub

    Private Sub cmdQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuit.Click
        End
    End Sub


    Private Sub cmdSocSciBotTools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSocSciBotTools.Click
        UseThisProjectInNewSocSciBotTools()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Fills the shared globals that frmNewBasicToolsInterface reads: fixed link options, the
    ''' ADM_FILE setting, no subproject and every project path. It then makes sure the info option
    ''' folders exist and opens the tools form.
    ''' </summary>
    Private Sub UseThisProjectInNewSocSciBotTools()
        bgIncludeKnownIntersiteLinks = True
        bgIncludeSiteSelfLinks = False
        bgIncludeUnknownIntersiteLinks = False
        bgIgnoreSiteHomePages = False
        igADMSelected = ADM_FILE
        sgSubProjectDirectory = ""
        ' The project name goes into the global without its trailing backslash.
        sgProjectName = Mid(sgActiveProjectName, 1, Len(sgActiveProjectName) - 1)
        ' A project that cannot be written to only triggers a warning; the tools still open.
        bgWritableProjectDirectory = b_CanWriteToFolder(sgCrawlerDataFolder & sgActiveProjectName)
        If Not bgWritableProjectDirectory Then
            MsgBox("You do not seem to have permission to write to the data folder so you may not be able to create new reports." & vbCrLf & vbCrLf & " You also many not be able to view any of the Pajek networks. To view the Pajek networks you may need to copy the file to a directory where you do have write permission, e.g. a memory stick.")
        End If
        sgProjectLinkFileFolderAndPath = sgCrawlerDataFolder & sgActiveProjectName & "link results\"
        sgSubProjectLinkFileFolderAndPath = sgProjectLinkFileFolderAndPath
        ' The link path is built in layers: project link folder, then a folder chosen from the
        ' option flags, then one named from the ADM setting, each ending in a backslash.
        sgSubProjectAndOptionsLinkFileFolderAndPath = sgSubProjectLinkFileFolderAndPath & s_SubProjectDirectory(sgSubProjectDirectory, bgIncludeSiteSelfLinks, bgIncludeKnownIntersiteLinks, bgIncludeUnknownIntersiteLinks, bgIgnoreSiteHomePages) & "\"
        sgSubProjectAndOptionsAndADMLinkFileFolderAndPath = sgSubProjectAndOptionsLinkFileFolderAndPath & s_NameADM(igADMSelected) & "\"

        sgBannedListFileNameAndPath = sgCrawlerDataFolder & sgActiveProjectName & "info\banned.txt"
        sgDomainNamesFileNameAndPath = sgCrawlerDataFolder & sgActiveProjectName & "info\domain_names.txt"
        sgProjectMainInfoFolderAndPath = sgCrawlerDataFolder & sgActiveProjectName & "info\"

        sgProjectDirectory = sgCrawlerDataFolder & sgActiveProjectName

        igADMSelected = ADM_FILE
        Me.Hide()

        ' A missing project folder ends the program here, before any info folders are made.
        If sgProjectDirectory = "" OrElse Not Directory.Exists(sgProjectDirectory) Then
            MsgBox("Fatal System error! Folder " & sgProjectDirectory & " does not exist!", , "UseThisProjectInNewSocSciBotTools")
            End
        End If

        sgSubProjectInfoFolderAndPath = sgProjectMainInfoFolderAndPath
        sgSubProjectAndOptionsInfoFolderAndPath = sgProjectMainInfoFolderAndPath & s_SubProjectDirectory(sgSubProjectDirectory, bgIncludeSiteSelfLinks, bgIncludeKnownIntersiteLinks, bgIncludeUnknownIntersiteLinks, bgIgnoreSiteHomePages) & "\"
        sgSubProjectAndOptionsAndADMInfoFolderAndPath = sgSubProjectAndOptionsInfoFolderAndPath & s_NameADM(igADMSelected) & "\"
        ' The three info folders are created from the outermost in, since each one sits inside the
        ' previous one.
        SafeMakeFolder(sgSubProjectInfoFolderAndPath)
        SafeMakeFolder(sgSubProjectAndOptionsInfoFolderAndPath)
        SafeMakeFolder(sgSubProjectAndOptionsAndADMInfoFolderAndPath)

        Dim frmTmp As New frmNewBasicToolsInterface
        frmTmp.Show()
    End Sub

    ''' <summary>
    ''' Opens the search engine for the active project. If the System Files folder has no .bin index
    ''' files, or if any crawl's index.txt is newer than the newest .bin file, it first offers to
    ''' rebuild the index.
    ''' </summary>
    Private Sub cmdStartCyclist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartCyclist.Click
        Dim sgSubDirectory As String
        Dim sgNewestIndexFileDate As Date
        Dim sgNewestFileDate As Date
        Dim asSubDirectories() As String
        sgProjectDirectory = sgCrawlerDataFolder & sgActiveProjectName
        ' Unlike the tools path, the shared project name here keeps its trailing backslash.
        sgProjectName = sgActiveProjectName
        sgProjectLinkFileFolderAndPath = sgProjectDirectory & "link results\"
        sgBannedListFileNameAndPath = sgProjectDirectory & "info\banned.txt"
        sgDomainNamesFileNameAndPath = sgProjectDirectory & "info\domain_names.txt"
        sgProjectMainInfoFolderAndPath = sgProjectDirectory & "info\"

        'Check if there are any index files at all!
        If Dir(sgProjectDirectory & "System Files\*.bin") = "" Then
            Select Case MsgBox("This project has not yet been indexed! Would you like to index it now? This takes a long time but is essential in order to use the search engine.", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    Me.Visible = False
                    frmMakeFullSiteIndex.DefInstance.Show()
                    ' Starts the index build by calling the index form's button handler directly.
                    frmMakeFullSiteIndex.DefInstance.cmdMakeIndex_Click(frmMakeFullSiteIndex.DefInstance.cmdMakeIndex, New System.EventArgs())
            End Select
        Else
            ' The newest .bin date is the point each crawl's index.txt is compared against.
            sgNewestFileDate = d_FindMostRecentFileDateInDirectory(sgProjectDirectory & "System Files\", "*.bin")

            'If there are index files then check if any crawl index is newer than the newest index file
            asSubDirectories = Directory.GetDirectories(sgProjectDirectory, "*.*")
            For Each sgSubDirectory In asSubDirectories
                sgSubDirectory = Mid(sgSubDirectory, InStrRev(Replace(sgSubDirectory, "/", "\"), "\") + 1)
                ' A folder without index.txt, such as info, makes FileDateTime fail; the
                ' comparison then uses the date left from the previous folder, or the default date
                ' for the first.
                On Error Resume Next
                sgNewestIndexFileDate = FileDateTime(sgProjectDirectory & sgSubDirectory & "\index.txt")
                ' Every newer crawl asks again until the user answers Yes, which starts indexing
                ' and leaves the loop.
                If sgNewestIndexFileDate > sgNewestFileDate Then
                    Select Case MsgBox("This project seems to have been updated or had another web site added to it since it was last indexed! Would you like to index it again? This takes a long time but is essential in order to use the search engine for the updated information.", MsgBoxStyle.YesNoCancel)
                        Case MsgBoxResult.Yes
                            Me.Visible = False
                            frmMakeFullSiteIndex.DefInstance.Show()
                            frmMakeFullSiteIndex.DefInstance.cmdMakeIndex_Click(frmMakeFullSiteIndex.DefInstance.cmdMakeIndex, New System.EventArgs())
                            Exit For
                        Case Else
                            sgSubDirectory = ""
                    End Select
                End If
            Next
        End If
        On Error GoTo 0
        ' The search form opens on every path through this method, whether indexing was started,
        ' declined or not needed.
        frmSearchEngine.DefInstance.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Opens a new Network form and hides the wizard; the wait cursor covers the time the form
    ''' takes to show.
    ''' </summary>
    Private Sub cmdGoToGrapher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGoToGrapher.Click
        Dim tmpFormnetwork As New Network
        Me.Cursor = Cursors.WaitCursor
        tmpFormnetwork.Show()
        Me.Cursor = Cursors.Default
        Me.Visible = False
    End Sub

    Private Sub chkMultipleCrawls_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMultipleCrawls.CheckedChanged
        If chkMultipleCrawls.Checked Then
            Dim blCorrectName As Boolean

            Dim igNextMultipleName As Integer

            If Directory.Exists(sgCrawlerDataFolder) Then
                Dim sgDir As String
                Dim intPos As Integer
                Dim asDirs() As String
                asDirs = Directory.GetDirectories(sgCrawlerDataFolder & sgActiveProjectName)

                ' Finds the lowest number from 1 to 1000 with no matching folder. If
                ' multiple_sites1 and multiple_sites2 exist, it stops at 3. If all 1000 exist, the
                ' loop ends with 1001. If the data folder is missing, the number stays 0.
                For igNextMultipleName = 1 To 1000
                    blCorrectName = False
                    For Each sgDir In asDirs
                        ' Retrieve only the directory name
                        intPos = InStrRev(Replace(sgDir, "/", "\"), "\")
                        If intPos > 0 Then
                            sgDir = Mid(sgDir, intPos + 1)
                        End If
                        If sgDir = "multiple_sites" & CStr(igNextMultipleName) Then
                            blCorrectName = True
                            Exit For
                        End If
                    Next
                    If Not blCorrectName Then Exit For
                Next
            End If

            txtURL.Text = "http://multiple_sites" & CStr(igNextMultipleName)
            lblEnterHomePage.Visible = False
            txtURL.Enabled = False
            lblOR.Visible = False
        Else
            lblEnterHomePage.Visible = True
            txtURL.Enabled = True
            lblOR.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Opens the tutorial page with the system's default handler for web links and marks the link
    ''' as visited; a failure to launch is shown in a message box.
    ''' </summary>
    Private Sub llbHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbHelp.LinkClicked
        llbHelp.LinkVisited = True

        Try

            System.Diagnostics.Process.Start("http://www.tutorials.example/calvolorhelp/tutorial1.htm")

        Catch ex As System.Exception

            MessageBox.Show("Unable to open help link http://www.tutorials.example/calvolorhelp/tutorial1.htm")

        End Try

    End Sub


    ''' <summary>
    ''' Opens the same tutorial page as llbHelp, from the other frame, with the same failure
    ''' message.
    ''' </summary>
    Private Sub llbHelp2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbHelp2.LinkClicked
        llbHelp2.LinkVisited = True

        Try

            System.Diagnostics.Process.Start("http://www.tutorials.example/calvolorhelp/tutorial1.htm")

        Catch ex As System.Exception

            MessageBox.Show("Unable to open help link http://www.tutorials.example/calvolorhelp/tutorial1.htm")

        End Try
    End Sub

End Class
