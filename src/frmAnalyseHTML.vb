' Walks every numbered page of a chosen folder and writes one tab-separated row per page to
' "summarise HTML stats.txt": the page URL, optionally its HTML length, and optionally the count
' of links containing ".ac.uk" and of all links. Page numbers listed in duplicates.txt are read
' one at a time and skipped. Only the next entry is compared, so entries must be in ascending
' order. Page data arrives through shared state: InitialiseLoadOnlyModule sets the folder,
' i_LoadPage fills sgResponseHeader and sgHTML, and ListLinks fills sgLink and LinkCount.
Option Strict Off
Option Explicit On

Friend Class frmAnalyseHTML
	Inherits System.Windows.Forms.Form
    Private Sub cmdEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEnd.Click
        End
    End Sub


    Private Sub cmdProcessAllFiles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdProcessAllFiles.Click
        Dim iFilesToProcess As Integer
        Dim sPath As String
        Dim i As Integer
        Dim iAcUkLinks, m As Integer
        Dim iNextDuplicateNumber As Integer

        ofdOpen.Title = "Select the index file index.txt of the folder to process!"

        If ofdOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Text = "Starting..."

            ' Keeps the folder part, including its trailing separator, for example "C:\data\" from
            ' "C:\data\index.txt".
            sPath = Mid(ofdOpen.FileName, 1, InStrRev(Replace(ofdOpen.FileName, "/", "\"), "\"))

            InitialiseLoadOnlyModule(sPath)

            ' The count is the numeric value of the last line of index.txt, not the number of
            ' lines, and the loop below covers 0 to that value inclusive.
            iFilesToProcess = i_CountLines(sPath & "index.txt")

            FileOpen(1, sPath & "summarise HTML stats.txt", OpenMode.Output)
            Try
            Print(1, "URL")
            If chkPageSizes.Checked = True Then
                Print(1, vbTab & "PageCount")
            End If
            If chkNumberOfAcUcLinks.Checked = True Then
                Print(1, vbTab & "acuk links")
            End If
            ' Both link columns depend on the same checkbox because the two counts are written
            ' together in each row.
            If chkNumberOfAcUcLinks.Checked = True Then
                Print(1, vbTab & "total links")
            End If
            PrintLine(1)


            FileOpen(2, sPath & "duplicates.txt", OpenMode.Input)
            If EOF(2) = False Then
                iNextDuplicateNumber = Val(LineInput(2))
            End If
            ' Val gives 0 for a missing or non-numeric entry, and -1 never matches. Since the next
            ' entry is read only on a match, no page is skipped in that case.
            If iNextDuplicateNumber = 0 Then iNextDuplicateNumber = -1

            For i = 0 To iFilesToProcess
                ' Every 1000th file, the title is updated and pending window messages are
                ' processed so the form stays responsive during long runs.
                If CBool(i Mod 1000) = False Then
                    Me.Text = "File " & Format(i)
                    System.Windows.Forms.Application.DoEvents()
                End If
                If i = iNextDuplicateNumber Then
                    ' After the last entry has been read, the value stays at a number the loop has
                    ' already passed, so no further pages are skipped.
                    If EOF(2) = False Then
                        iNextDuplicateNumber = Val(LineInput(2))
                    End If
                Else
                    i_LoadPage(i, 0)
                    ' The page's own URL is the first line of its saved header; its relative links
                    ' are resolved against it.
                    sgURL = Mid(sgResponseHeader, 1, InStr(sgResponseHeader, vbCrLf) - 1)

                    PageSize = Len(sgHTML)

                    Print(1, Mid(sgResponseHeader, 1, InStr(sgResponseHeader, vbCrLf) - 1))
                    If chkPageSizes.Checked = True Then Print(1, vbTab & Format(Len(sgHTML)))
                    If chkNumberOfAcUcLinks.Checked = True Then
                        ListLinks(sgHTML, sgURL)
                        iAcUkLinks = 0
                        For m = 1 To LinkCount
                            If InStr(sgLink(m), ".ac.uk") > 0 Then iAcUkLinks = iAcUkLinks + 1
                        Next
                        Print(1, vbTab & Format(iAcUkLinks))
                        Print(1, vbTab & Format(LinkCount))
                    End If

                    PrintLine(1)
                End If
            Next

            Finally
            ' Both files are closed even when loading or writing a page throws an exception.
            FileClose(2)
            FileClose(1)
            End Try

            Me.Cursor = System.Windows.Forms.Cursors.Default
            Beep()
            Me.Text = "Finished"
        End If

    End Sub


	Public Function i_CountLines(ByRef sFileName As String) As Integer
        Dim s As String

        ' This uses file number 1, which is also used for the stats output, so it must run before
        ' that file is opened.
        FileOpen(1, sFileName, OpenMode.Input)
        While Not EOF(1)
            s = LineInput(1)
        End While
        i_CountLines = Val(s)
        FileClose(1)

    End Function


#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		' The first instance becomes the default instance if it is created by DefInstance or if it
		' is the start-up form.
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
#End Region 
#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmAnalyseHTML
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmAnalyseHTML
        Get
            ' A new default form is created on first access or after the previous one has been
            ' disposed.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmAnalyseHTML()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmAnalyseHTML)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region
End Class
