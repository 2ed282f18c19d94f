Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports System.Windows.Forms

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test bodies on one long-lived UI thread, as the program's forms and their default
''' instances belong to the thread that made them, and answers the modal dialogs that a body opens.
''' </summary>
Public Module Ui
    Private ReadOnly qWork As New BlockingCollection(Of Action)
    Private tUi As Thread

    ''' <summary>
    ''' Runs aBody and answers its dialogs (MsgBox, InputBox, file and colour dialogs) in order
    ''' with sAnswers: each is the caption of the button to press, and "OK=text" or "Open=path"
    ''' first types the text into the dialog's box. A dialog beyond the answers is cancelled.
    ''' Returns the text of each dialog shown.
    ''' </summary>
    Public Function Run(ByVal aBody As Action, ByVal ParamArray sAnswers() As String) As List(Of String)
        If tUi Is Nothing Then
            ' Folders named after the drives stand in for them in the working folder, as in the
            ' start command (the code's fixed paths such as c:\del_dom_words.txt open there).
            For Each sDrive In {"c:", "C:", "d:"}
                IO.Directory.CreateDirectory(sDrive)
            Next
            tUi = New Thread(Sub()
                                 For Each aWork In qWork.GetConsumingEnumerable()
                                     aWork()
                                 Next
                             End Sub)
            tUi.SetApartmentState(ApartmentState.STA)
            tUi.IsBackground = True
            tUi.Start()
        End If
        Dim exFault As Exception = Nothing
        Dim lShown As List(Of String) = Nothing
        Using evDone As New ManualResetEventSlim
            qWork.Add(Sub()
                          Dim dlg As New DialogAnswerer(sAnswers)
                          Try
                              aBody()
                          Catch ex As Exception
                              exFault = ex
                          Finally
                              dlg.Stop()
                              lShown = dlg.lShown
                              evDone.Set()
                          End Try
                      End Sub)
            If Not evDone.Wait(TimeSpan.FromMinutes(4)) Then Throw New TimeoutException("UI work did not finish")
        End Using
        If exFault IsNot Nothing Then ExceptionDispatchInfo.Capture(exFault).Throw()
        Return lShown
    End Function

    ''' <summary>A fresh empty folder for one test, ending in "/".</summary>
    Public Function s_NewFolder(ByVal sName As String) As String
        Dim sFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "calvolor-tests", sName)
        If IO.Directory.Exists(sFolder) Then IO.Directory.Delete(sFolder, True)
        IO.Directory.CreateDirectory(sFolder)
        Return sFolder & "/"
    End Function

    ''' <summary>The stand-ins folder of the checkout.</summary>
    Public Function s_StubsFolder() As String
        Return IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs"))
    End Function

    ''' <summary>Calls a member that the form or module keeps private, as its event would.</summary>
    Public Function o_Call(ByVal oTarget As Object, ByVal sMethod As String, ByVal ParamArray oArgs() As Object) As Object
        Dim tType As Type = If(TypeOf oTarget Is Type, CType(oTarget, Type), oTarget.GetType())
        Dim mi As MethodInfo = tType.GetMethod(sMethod, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static)
        Try
            Return mi.Invoke(If(TypeOf oTarget Is Type, Nothing, oTarget), oArgs)
        Catch ex As TargetInvocationException
            ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    ''' <summary>Reads or writes a private field of a form.</summary>
    Public Function o_Field(ByVal oTarget As Object, ByVal sField As String) As Object
        Return oTarget.GetType().GetField(sField, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static).GetValue(oTarget)
    End Function

    Public Sub SetField(ByVal oTarget As Object, ByVal sField As String, ByVal oValue As Object)
        oTarget.GetType().GetField(sField, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static).SetValue(oTarget, oValue)
    End Sub

    Private Class DialogAnswerer
        Public ReadOnly lShown As New List(Of String)
        Private ReadOnly qAnswers As Queue(Of String)
        Private ReadOnly hsAnswering As New HashSet(Of Form)
        Private WithEvents tmrPoll As New System.Windows.Forms.Timer With {.Interval = 30}

        Public Sub New(ByVal sAnswers() As String)
            qAnswers = New Queue(Of String)(sAnswers)
            tmrPoll.Start()
        End Sub

        Public Sub [Stop]()
            tmrPoll.Stop()
            tmrPoll.Dispose()
        End Sub

        Private Sub tmrPoll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrPoll.Tick
            ' A dialog whose button is being pressed is left alone, so a dialog that its button
            ' opens is answered in turn.
            Dim frmDialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not hsAnswering.Contains(f))
            If frmDialog Is Nothing Then Exit Sub
            Dim fiText As FieldInfo = frmDialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            lShown.Add(If(fiText IsNot Nothing, CStr(fiText.GetValue(frmDialog)), frmDialog.Text & ": " & String.Join(" ", Controls(frmDialog).OfType(Of Label)().Select(Function(l) l.Text))))
            Dim sAnswer As String = If(qAnswers.Count > 0, qAnswers.Dequeue(), "Cancel")
            Dim iEquals As Integer = sAnswer.IndexOf("=")
            If iEquals > 0 Then
                Dim fiOwner As FieldInfo = frmDialog.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dim oOwner As Object = If(fiOwner Is Nothing, Nothing, fiOwner.GetValue(frmDialog))
                Dim ctlBox As Control
                If TypeOf oOwner Is FileDialog Then
                    ctlBox = CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oOwner), Control)
                Else
                    ctlBox = Controls(frmDialog).OfType(Of TextBox)().First()
                End If
                ctlBox.Text = sAnswer.Substring(iEquals + 1)
                sAnswer = sAnswer.Substring(0, iEquals)
            End If
            Dim btnAnswer As Button = Controls(frmDialog).OfType(Of Button)().FirstOrDefault(Function(b) b.Text = sAnswer AndAlso b.Visible)
            ' A timer's Tick does not run again inside itself, so a second timer answers the
            ' dialogs that the button opens.
            Dim tmrNested As New System.Windows.Forms.Timer With {.Interval = 30}
            AddHandler tmrNested.Tick, AddressOf tmrPoll_Tick
            tmrNested.Start()
            hsAnswering.Add(frmDialog)
            If btnAnswer IsNot Nothing Then
                btnAnswer.PerformClick()
            Else
                frmDialog.DialogResult = DialogResult.Cancel
                frmDialog.Close()
            End If
            hsAnswering.Remove(frmDialog)
            tmrNested.Dispose()
            ' Restarting the interval lets the answered dialog close before the next tick.
            CType(sender, System.Windows.Forms.Timer).Stop()
            CType(sender, System.Windows.Forms.Timer).Start()
        End Sub

        Private Shared Function Controls(ByVal ctlParent As Control) As IEnumerable(Of Control)
            Return ctlParent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Controls(c)))
        End Function
    End Class
End Module

''' <summary>
''' A small web site on 127.0.0.1 for crawls and downloads: each path maps to the text served
''' for it as text/html (robots.txt as text/plain); other paths get 404.
''' </summary>
Public Class LocalSite
    Implements IDisposable
    Public ReadOnly sgRoot As String
    Private ReadOnly lsnListener As New Net.HttpListener
    Private ReadOnly dPages As Dictionary(Of String, String)

    Public Sub New(ByVal dSitePages As Dictionary(Of String, String))
        dPages = dSitePages
        Dim tcpFree As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        tcpFree.Start()
        Dim iPort As Integer = CType(tcpFree.LocalEndpoint, Net.IPEndPoint).Port
        tcpFree.Stop()
        sgRoot = "http://127.0.0.1:" & iPort & "/"
        lsnListener.Prefixes.Add(sgRoot)
        lsnListener.Start()
        Dim tServe As New Thread(AddressOf Serve)
        tServe.IsBackground = True
        tServe.Start()
    End Sub

    Private Sub Serve()
        Do While lsnListener.IsListening
            Dim ctx As Net.HttpListenerContext
            Try
                ctx = lsnListener.GetContext()
            Catch
                Exit Do
            End Try
            Dim sPath As String = ctx.Request.Url.AbsolutePath.TrimStart("/"c)
            Dim sBody As String = Nothing
            If dPages.TryGetValue(sPath, sBody) Then
                ctx.Response.ContentType = If(sPath.EndsWith(".txt"), "text/plain", "text/html")
            Else
                ctx.Response.StatusCode = 404
                sBody = "not found"
            End If
            Dim bBody() As Byte = Text.Encoding.UTF8.GetBytes(sBody)
            ctx.Response.ContentLength64 = bBody.Length
            ctx.Response.OutputStream.Write(bBody, 0, bBody.Length)
            ctx.Response.Close()
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        lsnListener.Close()
    End Sub
End Class
