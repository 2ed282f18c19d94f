Imports System.IO
Imports CalvoLor
Imports Xunit

''' <summary>The stand-ins that let the program's Windows calls run here.</summary>
Public Class PlatformTests

    ''' <summary>Runs sCommand through the program's Shell and returns what the stand-in reported.</summary>
    Friend Shared Function s_ShellReport(ByVal sCommand As String) As String
        Dim sLog As String = s_NewFolder("shell") & "stub.log"
        Environment.SetEnvironmentVariable("CALVOLOR_STUB_LOG", sLog)
        ShellStandIn.Shell(sCommand, AppWinStyle.NormalFocus, True, 10000)
        Return File.ReadAllText(sLog).TrimEnd()
    End Function

    <Fact>
    Public Sub ShellPassesQuotedWindowsPathAsOneArgument()
        Assert.Equal("Notepad c:\data\proj\info\banned.txt", s_ShellReport("notepad.exe ""c:\data\proj\info\banned.txt"""))
        ' A program path with spaces and no quotes, as the Excel and Pajek locations are stored
        Dim sFolder As String = s_NewFolder("program files") & "Pajek Program/"
        Directory.CreateDirectory(sFolder)
        File.Copy(Path.Combine(s_StubsFolder(), "pajek"), sFolder & "pajek")
        File.WriteAllText(sFolder & "a b.net", "*Vertices 2" & vbLf)
        Process.Start("chmod", "+x """ & sFolder & "pajek""").WaitForExit()
        Assert.Equal("Pajek " & sFolder & "a b.net *Vertices 2", s_ShellReport(sFolder & "pajek """ & sFolder & "a b.net"""))
    End Sub

    Friend Shared Function s_StubsFolder() As String
        Return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs"))
    End Function
End Class
