' Stand-in for VB's Shell (Microsoft.VisualBasic.Interaction.Shell), compiled into the program so
' that every unqualified Shell call reaches it. Under Mono the run-time's Shell finds the program
' case-sensitively by the first word and unescapes backslashes in the arguments; this one reads
' the command line as Windows does and starts the program with each argument as written.
Imports System.Diagnostics
Imports System.IO

Module ShellStandIn

    ''' <summary>
    ''' Starts the program that sPathName names, with its arguments, and returns its process ID.
    ''' A quoted first word is the program; otherwise the longest part up to a space that is an
    ''' existing file, else the first word (found on PATH). The rest is split at spaces outside
    ''' double quotes. The window style is not used; bWait waits up to iTimeout milliseconds.
    ''' </summary>
    Public Function Shell(ByVal sPathName As String, Optional ByVal eStyle As AppWinStyle = AppWinStyle.MinimizedFocus, Optional ByVal bWait As Boolean = False, Optional ByVal iTimeout As Integer = -1) As Integer
        Dim sProgram As String = ""
        Dim sRest As String
        Dim iPos As Integer
        Dim sArgs As New List(Of String)
        Dim sArg As String = Nothing
        Dim bQuoted As Boolean

        sPathName = sPathName.TrimStart()
        If sPathName.StartsWith("""") Then
            iPos = sPathName.IndexOf(""""c, 1)
            If iPos < 0 Then iPos = sPathName.Length
            sProgram = sPathName.Substring(1, iPos - 1)
            sRest = If(iPos + 1 < sPathName.Length, sPathName.Substring(iPos + 1), "")
        Else
            iPos = sPathName.IndexOf(" "c)
            Do While iPos > 0
                If File.Exists(sPathName.Substring(0, iPos)) Then sProgram = sPathName.Substring(0, iPos)
                iPos = sPathName.IndexOf(" "c, iPos + 1)
            Loop
            If File.Exists(sPathName) Then sProgram = sPathName
            If sProgram = "" Then
                iPos = sPathName.IndexOf(" "c)
                sProgram = If(iPos < 0, sPathName, sPathName.Substring(0, iPos))
            End If
            sRest = sPathName.Substring(sProgram.Length)
        End If

        For Each chLetter As Char In sRest
            If chLetter = """"c Then
                bQuoted = Not bQuoted
                If sArg Is Nothing Then sArg = ""
            ElseIf chLetter = " "c AndAlso Not bQuoted Then
                If sArg IsNot Nothing Then sArgs.Add(sArg)
                sArg = Nothing
            Else
                sArg &= chLetter
            End If
        Next
        If sArg IsNot Nothing Then sArgs.Add(sArg)

        ' Mono splits ProcessStartInfo.Arguments as a shell would, so each argument is quoted
        ' with its backslashes and quotes escaped.
        Dim psiStart As New ProcessStartInfo(sProgram, String.Join(" ", sArgs.Select(Function(s) """" & s.Replace("\", "\\").Replace("""", "\""") & """")))
        psiStart.UseShellExecute = False
        Dim prcStarted As Process = Process.Start(psiStart)
        If bWait Then prcStarted.WaitForExit(iTimeout)
        Return prcStarted.Id
    End Function

End Module
