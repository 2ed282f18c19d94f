' Runs a word-weight report over a set of domains and keeps one shared default instance of the
' form. The report button resolves a domain sublist file and a new results file name. It then
' loads the domain list, sublists and vocabulary from a folder built from the IDs on the domain
' operations form, runs WordSpectralAnalysis and appends a timing line to a log file. DefInstance
' creates the form lazily and re-creates it once it has been disposed.
Option Explicit On

Imports CalvoLor.modDomainCorrelations

Friend Class frmVectorAnalysis
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Backing field for DefInstance; it is assigned either by the DefInstance getter or by the
    ''' first start-up form constructed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmVectorAnalysis
    Private Shared m_InitializingDefInstance As Boolean
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            ' The DefInstance getter raises this flag around its own construction, so that
            ' instance registers itself here.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If

                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Every instance becomes a child of the main MDI form and shows itself, so even reading
        ' DefInstance can open the form on screen.
        Me.MdiParent = mdiMainForm.DefInstance
        mdiMainForm.DefInstance.Show()
        Me.Show()
    End Sub
    Public Shared Property DefInstance() As frmVectorAnalysis
        Get
            ' A closed form is disposed, so the next access builds a fresh instance instead of
            ' returning a dead one.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmVectorAnalysis
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmVectorAnalysis)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' CMI drives CDI and CDF together, so unchecking it also clears both, even if they were ticked
    ''' on their own.
    ''' </summary>
    Private Sub chkCMI_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkCMI.CheckStateChanged
        If chkCMI.Checked Then
            chkCDI.CheckState = System.Windows.Forms.CheckState.Checked
            chkCDF.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkCDI.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkCDF.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    Private Sub cmdReportWordWeightsForSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReportWordWeightsForSet.Click
        Dim dteStart, dteEnd As Date
        Dim sResult As String
        Dim sFileList As String
        Dim sVectorSpaceDataFN As String, sSystemFilesFolder As String
        Dim sResultsFN As String

        ' A sublist file is required only when the whole set is not being reported; if it is
        ' missing, the user is asked to pick one.
        If Not chkReportForWholeSet.CheckState = System.Windows.Forms.CheckState.Checked Then
            If Not System.IO.File.Exists(txtSubsetOfDomains.Text) Then
                ofdDomainNames.Title = "Please choose a domain sublist groups file."
                ' Cancel, or an empty file name, cancels.
                If ofdDomainNames.ShowDialog() <> System.Windows.Forms.DialogResult.OK OrElse ofdDomainNames.FileName = "" Then
                    Me.Text = "Action cancelled!"
                    Exit Sub
                End If
                txtSubsetOfDomains.Text = ofdDomainNames.FileName
            End If
            sFileList = txtSubsetOfDomains.Text
        End If

        ' An existing results file is never overwritten; the same open-file dialog is reused to
        ' ask for another name.
        If System.IO.File.Exists(txtResultsFileName.Text) Then
            ofdDomainNames.Title = "File " & txtResultsFileName.Text & "exists! Please choose another one."
            If ofdDomainNames.ShowDialog() <> System.Windows.Forms.DialogResult.OK OrElse ofdDomainNames.FileName = "" Then
                Me.Text = "Action cancelled!"
                Exit Sub
            End If
            txtResultsFileName.Text = ofdDomainNames.FileName
        End If

        sResultsFN = txtResultsFileName.Text

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        dteEnd = Now
        dteStart = Now

        Me.Text = "Started " & Format(dteStart, "") & ". Reporting Word Weights For Set..."
        sSystemFilesFolder = sgProjectDirectory & "System Files\"

        ' The IDs are appended directly after "domain", so domain "3" with correlation "7" gives
        ' the folder "System Files\domain37".
        sVectorSpaceDataFN = sgProjectDirectory & "System Files\domain" & frmDomainOperations.DefInstance.txtDomainID.Text & frmDomainOperations.DefInstance.txtCorrelationID.Text
        sFileList = txtSubsetOfDomains.Text

        LoadAdjustedDomainData(sVectorSpaceDataFN & "\Domain list.txt")

        ' If no sublists load, this exits before the button is disabled, so only the cursor needs
        ' restoring.
        If i_LoadDomainSublists(sFileList) = 0 Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        ' Keeps the button disabled while the analysis runs; it is re-enabled once the log line
        ' has been written.
        EnableAllButtons(0)
        Dim iDoCMI As Integer = 0
        ' The flag is passed as -1, the Visual Basic True value, or 0.
        If chkCMI.Checked Then iDoCMI = -1
        LoadAdjustedVocabulary(sVectorSpaceDataFN)

        ' ==========================   CALL CORRELATIONS ANALYSIS
        WordSpectralAnalysis(sVectorSpaceDataFN, sResultsFN, iDoCMI)

        dteEnd = Now
        sResult = "ReportWordWeightsForSet " & sVectorSpaceDataFN & " to " & sResultsFN & ". Started " & Format(dteStart, "") & ", ended " & Format(dteEnd, "")
        Me.Text = sResult

        'Log result
        FileOpen(1, "c:\search engine results log.txt", OpenMode.Append)
        ' Appends one line per run, so the log keeps a history of every report.
        PrintLine(1, sgProjectDirectory & "System Files\ " & sResult)
        FileClose(1)
        EnableAllButtons(-1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Any nonzero value enables the button, and zero disables it.
    ''' </summary>
    Private Sub EnableAllButtons(ByRef iEnable As Integer)
        Me.cmdReportWordWeightsForSet.Enabled = iEnable <> 0
    End Sub

    Private Sub txtSubsetOfDomains_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSubsetOfDomains.TextChanged
        ' The length check leaves enough characters for removing the four-character extension.
        If Len(Me.txtSubsetOfDomains.Text) > 6 Then
            ' Drops the last 4 characters and appends the last 8 of sgProjectDirectory, e.g.
            ' "c:\groups.txt" becomes "c:\groups" followed by those 8 characters and ".freqs.txt".
            Me.txtResultsFileName.Text = Mid(Me.txtSubsetOfDomains.Text, 1, Len(Me.txtSubsetOfDomains.Text) - 4) & Mid(sgProjectDirectory, Len(sgProjectDirectory) - 7) & ".freqs.txt"
        End If
    End Sub
End Class
