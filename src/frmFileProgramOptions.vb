' Lets the user view and change the data folder and the Pajek and Excel program paths held in
' shared variables, then saves them to an ini file. Load copies the shared values into the text
' boxes and strips the data folder's trailing backslash. The folder box's Validating handler
' trims, checks and confirms a change. Done writes the boxes back, creates the folder, restores
' the backslash and rewrites the ini file, while Cancel only closes the form.
Imports System.IO

Friend Class frmFileProgramOptions
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		' The first instance becomes the shared default only when DefInstance is building it or
		' when this form's type declares the program's entry point; reflection errors are ignored.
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
	End Sub

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmFileProgramOptions
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As frmFileProgramOptions
		Get
			' A disposed default is replaced with a new form, so closing the window does not leave
			' DefInstance pointing at a dead form.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmFileProgramOptions()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmFileProgramOptions)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
	
	Private Sub cmdCancelChanges_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancelChanges.Click
		Me.Close()
	End Sub
	
	Private Sub cmdChangeExcel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChangeExcel.Click
		ofdOpenFileDialog.FileName = txtExcelLocation.Text
		ofdOpenFileDialog.Title = "Select the location of the Excel program."
		If ofdOpenFileDialog.ShowDialog() = DialogResult.OK Then
			' The appended space is carried into sgExcelLocation and the ini file when Done is
			' clicked.
			txtExcelLocation.Text = ofdOpenFileDialog.FileName + " "
		End If
	End Sub
	
	Private Sub cmdChangePajek_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChangePajek.Click
		ofdOpenFileDialog.FileName = txtPajekLocation.Text
        ofdOpenFileDialog.Title = "Select the location of the Pajek program."
		If ofdOpenFileDialog.ShowDialog() = DialogResult.OK Then
			txtPajekLocation.Text = ofdOpenFileDialog.FileName
		End If
	End Sub
	
	Private Sub cmdDone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDone.Click
		sgExcelLocation = txtExcelLocation.Text
		sgPajekLocation = txtPajekLocation.Text
		' The folder is created from the box text before the trailing backslash is added back.
		SafeMakeFolder(txtSaveDataFolder.Text)
		sgCrawlerDataFolder = txtSaveDataFolder.Text + "\"
		' Passing False overwrites the file each time. The data folder section is written
		' unconditionally, and each program section only when its path is non-empty.
		Dim sw As New StreamWriter(sgProgramLocation & "SocSciBot.ini", False)
		sw.WriteLine("[Data Files Location]")
		sw.WriteLine(sgCrawlerDataFolder)
		sw.WriteLine()
		If sgPajekLocation <> "" Then
			sw.WriteLine("[Pajek Location]")
			sw.WriteLine(sgPajekLocation)
			sw.WriteLine()
		End If
		If sgExcelLocation <> "" Then
			sw.WriteLine("[Excel Location]")
			sw.WriteLine(sgExcelLocation)
			sw.WriteLine()
		End If
		sw.Close()
		Me.Close()
	End Sub
	
	Private Sub frmFileProgramOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		txtPajekLocation.Text = sgPajekLocation
		txtExcelLocation.Text = sgExcelLocation
		' Drops the last character, the backslash that Done appends, so C:\Data\ is shown as
		' C:\Data.
		txtSaveDataFolder.Text = Mid(sgCrawlerDataFolder, 1, Len(sgCrawlerDataFolder) - 1)
	End Sub
	
	Private Sub txtSaveDataFolder_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtSaveDataFolder.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		' Under two characters cannot hold a drive such as C:, so the entry is rejected.
		If Len(txtSaveDataFolder.Text) < 2 Then
			MsgBox("You must enter a proper path, beginning with the drive, e.g. C:\")
			Cancel = True
		ElseIf Mid(txtSaveDataFolder.Text, Len(txtSaveDataFolder.Text), 1) = "\" Then
			If Len(txtSaveDataFolder.Text) < 3 Then
				MsgBox("You must enter a proper path, beginning with the drive, e.g. C:\")
				Cancel = True
			Else
				txtSaveDataFolder.Text = Mid(txtSaveDataFolder.Text, 1, Len(txtSaveDataFolder.Text) - 1)
			End If
		End If
		' Only a valid path that differs from the current folder asks; any answer but Yes then
		' cancels validation and keeps focus in the box.
		If Not Cancel AndAlso txtSaveDataFolder.Text <> Mid(sgCrawlerDataFolder, 1, Len(sgCrawlerDataFolder) - 1) Then
			If MsgBox("Warning! Changing this means all current data will not be accessible to the program any more! Are you sure you want to do this?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then Cancel = True
		End If
		' Only this line writes the local flag back, so every branch above just sets Cancel.
		eventArgs.Cancel = Cancel
	End Sub
End Class
