Option Strict Off
Option Explicit On
Friend Class frmVocabularySearch
	Inherits System.Windows.Forms.Form

	Private Shared m_vb6FormDefInstance As frmVocabularySearch
	Private Shared m_InitializingDefInstance As Boolean

	Public Sub New()
		MyBase.New()
		' Only the first instance built by DefInstance, or the start-up form, becomes the shared
		' default.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' If reading the entry point fails, no default instance is set and construction
				' still continues.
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

	Public Shared Property DefInstance() As frmVocabularySearch
		Get
			' A closed form is disposed, so a new one is built in its place and not handed back
			' disposed.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' This flag makes the constructor register the new form as the default instance.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmVocabularySearch()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmVocabularySearch)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
	Private Sub cmdReportMatchingLines_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReportMatchingLines.Click
        ' ################################################################################################
        ' Searches whole vocabulary for some specified text
        Dim sInputLine As String
        Dim sSearchText As String


        If txtSearchText.Text = "" Then
            MsgBox("Must enter search string!")
            Exit Sub
        End If

        sSearchText = txtSearchText.Text

        sfdSaveFile.Title = "Select file to store the results in"
        sfdSaveFile.FileName = ""
        sfdSaveFile.ShowDialog()

        If System.IO.File.Exists(sfdSaveFile.FileName) Then

            ' Only Yes goes on; No and Cancel both leave the file untouched.
            If MsgBox("File exists! Are you sure you wish to overwrite?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
                Exit Sub
            End If

        End If

        ' An empty file name means no results file was chosen, so nothing is read or written.
        If Not sfdSaveFile.FileName = "" Then

            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            ' sgProjectDirectory is joined directly to the folder name, so it must already end with a
            ' path separator.
            FileOpen(1, sgProjectDirectory & "System Files\vocabulary.txt", OpenMode.Input)
            FileOpen(2, sfdSaveFile.FileName, OpenMode.Output)

            Do While Not EOF(1)
                sInputLine = LineInput(1)

                If InStr(sInputLine, sSearchText) > 0 Then
                    If chkMatchAtEndOnly.Checked = True Then
                        ' The match must end just before the first tab, so the text is searched
                        ' with the tab after it. For example, "walking<tab>12" with "ing" gives
                        ' 5 + 3 = 8, the tab's position. A line with no tab never matches.
                        If (InStr(sInputLine, sSearchText & Chr(9)) + Len(sSearchText)) = InStr(sInputLine, Chr(9)) Then
                            PrintLine(2, sInputLine)
                        End If

                    Else
                        PrintLine(2, sInputLine)
                    End If
                End If
            Loop


            FileClose(2)
            FileClose(1)
            Beep()

            Me.Cursor = Windows.Forms.Cursors.Default
        End If

    End Sub
End Class
