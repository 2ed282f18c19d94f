' The form asks for a correlation matrix file, a domain list file and a domain sublist file, loads
' them, and writes group cohesion statistics to a file named after the correlation file. The click
' handler runs the whole sequence: domain data and sublists are loaded before the matrix, because
' the matrix loader sizes its array from igAdjTotalNumberOfDomains. A shared default instance
' gives other code one live form. Building the form attaches it to the main MDI window and shows
' it. Start and end times go to the caption and are appended to a log file.
Option Strict Off
Option Explicit On
Friend Class frmCorrelationMatrixCalculations
	Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmCorrelationMatrixCalculations
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As frmCorrelationMatrixCalculations
		Get
			' A disposed form is replaced, so closing the window never leaves a dead default
			' instance behind.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag tells the constructor that this new form is the default instance being
                ' created.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmCorrelationMatrixCalculations()
                m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmCorrelationMatrixCalculations)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

    Public Sub New()
		MyBase.New()
		' Only the first form built while no default exists can become the default; later forms
		' stay independent.
		If m_vb6FormDefInstance Is Nothing Then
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
        ' The MDI parent is shown before this child so the child opens inside a visible main
        ' window.
        Me.MdiParent = mdiMainForm.DefInstance
        mdiMainForm.DefInstance.Show()
        Me.Show()

    End Sub
	
	Private Sub cmdCalculateGroupInterIntraClusterSimilarityStatistics_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCalculateGroupInterIntraClusterSimilarityStatistics.Click
        Dim sCorrelationsFileName, sFirstDomainListFileName, sFirstGroupMemberListFileName As String
        Dim sLine1 As String
        Dim dtStartTime, dtEndTime As Date
        Dim fMultipleInputCorrelations(,) As Single
        Dim sDomainNetworksFileName, sGroupCorrelationsFileName As String

        ofdOpen.Title = "Enter the correlations file name"
        ofdOpen.InitialDirectory = sgProjectDirectory
        If ofdOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            sCorrelationsFileName = ofdOpen.FileName()
            ofdOpen.FileName = ""
            ofdOpen.Title = "Enter the domain list file name"
            If ofdOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
                sFirstDomainListFileName = ofdOpen.FileName()
                ofdOpen.Title = "Enter the domain sublist file name"
                If ofdOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
                    sFirstGroupMemberListFileName = ofdOpen.FileName()

                    Me.Cursor = Windows.Forms.Cursors.WaitCursor
                    dtStartTime = Now
                    Me.Text = "Started " & Format(dtStartTime) & ". Making word vector model..."
                    Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics.Enabled = False

                    ' The last three characters are replaced, so "C:\data\corr.txt" (16
                    ' characters) keeps 13 and becomes "C:\data\corr.log.txt".
                    sgDomainCorrelationsLogFileName = Mid(sCorrelationsFileName, 1, Len(sCorrelationsFileName) - 3) & "log.txt"
                    ' Forward slashes are turned into backslashes only for the search; the path
                    ' keeps its own slashes, so "C:/d/list.txt" yields "C:/d/".
                    sDomainNetworksFileName = Mid(sFirstDomainListFileName, 1, InStrRev(Replace(sFirstDomainListFileName, "/", "\"), "\"))

                    LoadAdjustedDomainData(sFirstDomainListFileName)
                    ' A result of zero from the sublist load ends the run and restores the cursor
                    ' and button.
                    If i_LoadDomainSublists(sFirstGroupMemberListFileName) = 0 Then
                        Me.Cursor = Windows.Forms.Cursors.Default
                        Me.Text = "Aborted operation, because couldn't load groups"
                        Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics.Enabled = True
                        Exit Sub
                    End If

                    LoadCorrelationMatrix(fMultipleInputCorrelations, sCorrelationsFileName)
                    ' Same stem rule as the log name, so "corr.txt" becomes "corr.mgroup
                    ' corr.txt".
                    sGroupCorrelationsFileName = Mid(sCorrelationsFileName, 1, Len(sCorrelationsFileName) - 3) & "mgroup corr.txt"
                    CalculateAndPrintClusterCohesionStatistics(fMultipleInputCorrelations, sGroupCorrelationsFileName)
                    dtEndTime = Now
                    sLine1 = "Correlations from " & sCorrelationsFileName & ". Started " & Format(dtStartTime) & "recalculated for new domain names table , ended " & Format(dtEndTime)
                    Me.Text = sLine1

                    ' File number 1 can be reused here because LoadCorrelationMatrix closed it
                    ' after reading.
                    FileOpen(1, "c:\search engine results log.txt", OpenMode.Append)
                    PrintLine(1, sLine1)
                    FileClose(1)

                    Me.Cursor = Windows.Forms.Cursors.Default
                    Me.cmdCalculateGroupInterIntraClusterSimilarityStatistics.Enabled = True
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Each input line becomes one row and each tab-separated field one column, both counted from
    ''' 1. A field is stored only when a tab follows it, so "0.5&lt;tab&gt;0.2&lt;tab&gt;" fills
    ''' columns 1 and 2.
    ''' </summary>
    Private Sub LoadCorrelationMatrix(ByRef fMatrix(,) As Single, ByRef sCorrelationMatrixFileName As String)

        Dim iRowNum As Integer
        Dim iTabPos, iColNum As Integer
        Dim iNextTabPos As Integer
        Dim sLine As String

        If igAdjTotalNumberOfDomains = 0 Then : MsgBox("Programming error! Must load domain names first!") : End If

        ' Bounds of N give indices 0 to N, so rows and columns 1 to N fit and index 0 stays zero.
        ReDim fMatrix(igAdjTotalNumberOfDomains, igAdjTotalNumberOfDomains)
        FileOpen(1, sCorrelationMatrixFileName, OpenMode.Input)
        While Not EOF(1)
            sLine = LineInput(1) : iRowNum = iRowNum + 1
            iColNum = 1
            iTabPos = InStr(sLine, vbTab)
            ' Val reads the leading number of the field, and text with no number gives 0.
            If iTabPos > 0 Then fMatrix(iRowNum, iColNum) = CSng(Val(Mid(sLine, 1, iTabPos - 1)))
            While iTabPos > 0
                iColNum = iColNum + 1
                iNextTabPos = InStr(iTabPos + 1, sLine, vbTab)
                If iNextTabPos > 0 Then fMatrix(iRowNum, iColNum) = CSng(Val(Mid(sLine, iTabPos + 1, iNextTabPos - iTabPos - 1)))
                iTabPos = iNextTabPos
            End While
        End While : FileClose(1)

    End Sub


End Class
