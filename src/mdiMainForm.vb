' The main MDI window sends each menu choice either to a child form or to a project-wide
' word-count task. Child forms are reached through their shared DefInstance, so each menu reuses
' one live form per type and rebuilds it only after it has been disposed. Each Popup handler
' simply calls its Click handler, so an item acts whether it is opened or clicked. The five
' form-switching items call EnableAllMenusExcept to disable the chosen item and re-enable the
' other four. The word-count and save items first call InitialiseSearchEngine with
' sgProjectDirectory, then read shared vocabulary totals or files under that folder.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports VB = Microsoft.VisualBasic

Friend Class mdiMainForm
	Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
	''' <summary>
	''' The single default form is held here and rebuilt by the DefInstance getter whenever nothing
	''' is held or the held form has been disposed, for example after the user closes it.
	''' </summary>
	Private Shared m_vb6FormDefInstance As mdiMainForm
	''' <summary>
	''' True only while the getter's New call runs. If New throws, the reset is skipped and this
	''' stays True.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' The setter accepts any form, including Nothing. Setting Nothing makes the next Get build a
	''' fresh form.
	''' </summary>
	Public Shared Property DefInstance() As mdiMainForm
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New mdiMainForm()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As mdiMainForm)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
	
	''' <summary>
	''' The designer always starts Advanced Operations disabled; this flag alone decides whether it
	''' is turned on when the window is made (New) and again when it loads.
	''' </summary>
	Private Sub mdiMainForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If gbVectorAnalysisFunctionsDisabled = True Then
			mnuAdv.Enabled = False

		Else
			mnuAdv.Enabled = True
		End If
	End Sub
	
	Private Sub mdiMainForm_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' Cancel is a Short, so under Option Strict Off the Boolean converts to 0 or -1. Any
		' nonzero value converts back to True, so a cancel already set by other code is kept.
		Dim Cancel As Short = eventArgs.Cancel
		
		' Only Yes lets the close go ahead. No and Cancel both keep the window open.
		If MsgBox("Are you sure you wish to shut down?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
			Cancel = True
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Opening the item runs the same code as clicking it.
	''' </summary>
	Public Sub mnuCorrelationMatrixCalculations_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCorrelationMatrixCalculations.Popup
        mnuCorrelationMatrixCalculations_Click(eventSender, eventArgs)
    End Sub
	Public Sub mnuCorrelationMatrixCalculations_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCorrelationMatrixCalculations.Click
		
		' If any step below fails, control jumps to the error label and Resume leaves quietly. The
		' menu states may then stay as they were.
		On Error GoTo mnuCorrelationMatrixCalculations_Click_err
		
		' Hide then Show makes the form visible again even if it was already showing. DefInstance
		' builds a new form first if the old one was closed.
		frmCorrelationMatrixCalculations.DefInstance.Hide()
        frmCorrelationMatrixCalculations.DefInstance.Show()
        EnableAllMenusExcept(mnuCorrelationMatrixCalculations)
mnuCorrelationMatrixCalculations_Click_exit: 
		Exit Sub
mnuCorrelationMatrixCalculations_Click_err: 
		Resume mnuCorrelationMatrixCalculations_Click_exit
	End Sub
	
	Public Sub mnuDataMiningSearch_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDataMiningSearch.Popup
        mnuDataMiningSearch_Click(eventSender, eventArgs)
    End Sub
	Public Sub mnuDataMiningSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDataMiningSearch.Click
		' There is no Hide, no menu update and no error handler here, so a failure in Show is not
		' caught.
		frmDataMiningSearch.DefInstance.Show()
	End Sub
	
	Public Sub mnuDomainOperations_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDomainOperations.Popup
        mnuDomainOperations_Click(eventSender, eventArgs)
    End Sub
	Public Sub mnuDomainOperations_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDomainOperations.Click
		
		On Error GoTo mnuDomainOperations_Click_err
		
		frmDomainOperations.DefInstance.Hide()
        frmDomainOperations.DefInstance.Show()
        EnableAllMenusExcept(mnuDomainOperations)
mnuDomainOperations_Click_exit: 
		Exit Sub
mnuDomainOperations_Click_err: 
		Resume mnuDomainOperations_Click_exit
	End Sub
	
	Public Sub mnuExit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Popup
        mnuExit_Click(eventSender, eventArgs)
    End Sub
	Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
        ' End stops the program at once without raising Closing, so the second question in
        ' mdiMainForm_Closing is not asked.
        If MsgBox("Are you sure you want to quit??", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then End
    End Sub
	
	Public Sub mnuFindWordsContainingSpecifiedText_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindWordsContainingSpecifiedText.Popup
        mnuFindWordsContainingSpecifiedText_Click(eventSender, eventArgs)
    End Sub
	Public Sub mnuFindWordsContainingSpecifiedText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindWordsContainingSpecifiedText.Click
		
		' Runs before the dialog on every call, so the search state matches sgProjectDirectory.
		Call InitialiseSearchEngine(sgProjectDirectory)
		' ShowDialog is modal, so this handler blocks until the search dialog is closed.
		frmVocabularySearch.DefInstance.ShowDialog()
	End Sub
	
	Public Sub mnuFullWordCountSummaryOfEachIndividualDomain_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFullWordCountSummaryOfEachIndividualDomain.Popup
        mnuFullWordCountSummaryOfEachIndividualDomain_Click(eventSender, eventArgs)
    End Sub
	Public Sub mnuFullWordCountSummaryOfEachIndividualDomain_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFullWordCountSummaryOfEachIndividualDomain.Click
		' Runs the domain form's button handler directly, passing that button as the sender. The
		' domain form is created if needed but is not shown.
		frmDomainOperations.DefInstance.cmdFullWordCountSummaryOfDomains_Click(frmDomainOperations.DefInstance.cmdFullWordCountSummaryOfDomains, New System.EventArgs())
		
        ' Shows the search engine form afterwards and brings it in front of other children.
        frmSearchEngine.DefInstance.Show()
        frmSearchEngine.DefInstance.BringToFront()
	End Sub
	
	Public Sub mnuFullWordCountSummaryOfWholeProject_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFullWordCountSummaryOfWholeProject.Popup
        mnuFullWordCountSummaryOfWholeProject_Click(eventSender, eventArgs)
    End Sub
	Public Sub mnuFullWordCountSummaryOfWholeProject_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFullWordCountSummaryOfWholeProject.Click
		
		Call InitialiseSearchEngine(sgProjectDirectory)
		sfdSaveFile.Title = "Enter a filename for the vocabulary and word frequency information."
		sfdSaveFile.Filter = "Text (*.txt)|*.txt"
		sfdSaveFile.FileName = ""
		' The dialog's result is ignored. Because FileName was cleared just above, pressing Cancel
		' leaves it empty and the check below catches that.
		sfdSaveFile.ShowDialog()
		If sfdSaveFile.FileName = "" Then
			MsgBox("No file name entered - vocabulary not saved.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' sgProjectDirectory must end with a path separator, since the folder name is appended
        ' directly. ".txt" is always added, so "summary.txt" is saved as "summary.txt.txt".
        FileCopy(sgProjectDirectory & "System Files\vocabulary.txt", sfdSaveFile.FileName & ".txt")
    End Sub
    Public Sub mnuMakeIndex_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMakeIndex.Popup
        mnuMakeIndex_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuMakeIndex_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMakeIndex.Click

        On Error GoTo mnuMakeIndex_Click_err

        frmMakeFullSiteIndex.DefInstance.Hide()
        frmMakeFullSiteIndex.DefInstance.Show()
        EnableAllMenusExcept(mnuMakeIndex)
mnuMakeIndex_Click_exit:
        Exit Sub
mnuMakeIndex_Click_err:
        Resume mnuMakeIndex_Click_exit
    End Sub

    Public Sub mnuSavePageWordFrequencyFile_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSavePageWordFrequencyFile.Popup
        mnuSavePageWordFrequencyFile_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuSavePageWordFrequencyFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSavePageWordFrequencyFile.Click

        Call InitialiseSearchEngine(sgProjectDirectory)
        sfdSaveFile.Title = "Enter a filename for the vocabulary and word frequency information."
        sfdSaveFile.Filter = "Text (*.txt)|*.txt"
        sfdSaveFile.FileName = ""
        sfdSaveFile.ShowDialog()
        If sfdSaveFile.FileName = "" Then
            MsgBox("No file name entered - page data not saved.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' The wait cursor and "Working..." title are set first, and DoEvents lets them repaint
        ' before the long report call blocks the window.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Text = "Working..."
        System.Windows.Forms.Application.DoEvents()
        ' The chosen name is passed as given, with no ".txt" appended, unlike the whole-project
        ' summary item.
        Call ReportWordAndPageFrequenciesOfAllWords(sfdSaveFile.FileName)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' The title is left as "Finished!" and is not restored.
        Me.Text = "Finished!"
    End Sub

    Public Sub mnuSearchEngine_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSearchEngine.Popup
        mnuSearchEngine_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuSearchEngine_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSearchEngine.Click

        On Error GoTo mnuSearchEngine_Click_err

        ' The current child, if any, is hidden, not closed, so it keeps its state.
        If Me.ActiveMdiChild IsNot Nothing Then Me.ActiveMdiChild.Hide()
        frmSearchEngine.DefInstance.Show()
        EnableAllMenusExcept(mnuSearchEngine)
mnuSearchEngine_Click_exit:
        Exit Sub
mnuSearchEngine_Click_err:
        Resume mnuSearchEngine_Click_exit
    End Sub

    Public Sub mnuVectorAnalysis_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuVectorAnalysis.Popup
        mnuVectorAnalysis_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuVectorAnalysis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuVectorAnalysis.Click

        On Error GoTo mnuVectorAnalysis_Click_err

        frmVectorAnalysis.DefInstance.Hide()
        ' Unlike the search engine item, this closes the current child, if any.
        If Me.ActiveMdiChild IsNot Nothing Then Me.ActiveMdiChild.Close()
        frmVectorAnalysis.DefInstance.Show()
        EnableAllMenusExcept(mnuVectorAnalysis)
mnuVectorAnalysis_Click_exit:
        Exit Sub
mnuVectorAnalysis_Click_err:
        Resume mnuVectorAnalysis_Click_exit
    End Sub

    ''' <summary>
    ''' Only five items are reset, and the parameter is only read. For example, passing mnuMakeIndex
    ''' leaves the other four enabled and mnuMakeIndex disabled. Passing an item outside the five
    ''' enables all five and disables that item as well.
    ''' </summary>
    Private Sub EnableAllMenusExcept(ByRef mnuMenuItem As System.Windows.Forms.MenuItem)
        mnuDomainOperations.Enabled = True
        mnuVectorAnalysis.Enabled = True
        mnuMakeIndex.Enabled = True
        mnuSearchEngine.Enabled = True
        mnuCorrelationMatrixCalculations.Enabled = True

        mnuMenuItem.Enabled = False
    End Sub
    Public Sub mnuWordCountForAllSites_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWordCountForAllSites.Popup
        mnuWordCountForAllSites_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuWordCountForAllSites_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWordCountForAllSites.Click
        ' igTempTotalWordCount starts at 0 on each call because it is a local.
        Dim intI As Integer
        Dim igTempTotalWordCount As Integer
        Call InitialiseSearchEngine(sgProjectDirectory)
        ' Indexes run from 1 to igVocabularyTotal, so slot 0 is not read. A total of 0 skips the
        ' loop and reports 0 and 0. Counts of 3, 5 and 2 give 3 unique words and 10 in total. A
        ' sum above the Integer range throws, and nothing here catches it.
        For intI = 1 To igVocabularyTotal
            igTempTotalWordCount = igTempTotalWordCount + igVocabularyCount(intI)
        Next intI
        ' Format with no pattern gives the plain number text, for example "10".
        MsgBox("There are " & Format(igVocabularyTotal) & " unique words, and " & Format(igTempTotalWordCount) & " words in total in all sites.")
    End Sub

End Class
