' Stand-in for the Windows Scripting.FileSystemObject COM class (there is no COM here):
' CreateObject("Scripting.FileSystemObject") finds this class by its ProgId. It has only the
' members that the program calls, and reports the real free space of the file system that holds
' a path.
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject

    ''' <summary>The drive part of a path: "C:" for "C:\x", else the path itself.</summary>
    Public Function GetDriveName(ByVal sPath As String) As String
        If sPath.Length >= 2 AndAlso sPath(1) = ":"c Then Return sPath.Substring(0, 2)
        Return sPath
    End Function

    ''' <summary>The file system that holds sDrive (its nearest existing folder).</summary>
    Public Function GetDrive(ByVal sDrive As String) As Drive
        Dim sFolder As String = Path.GetFullPath(If(sDrive = "", ".", sDrive.Replace("\", "/")))
        Do Until Directory.Exists(sFolder)
            sFolder = Path.GetDirectoryName(sFolder)
        Loop
        Return New Drive(DriveInfo.GetDrives().Where(Function(d) sFolder.StartsWith(d.RootDirectory.FullName)).OrderByDescending(Function(d) d.RootDirectory.FullName.Length).First())
    End Function

    Public Class Drive
        Private ReadOnly diDrive As DriveInfo

        Public Sub New(ByVal diFileSystem As DriveInfo)
            diDrive = diFileSystem
        End Sub

        ''' <summary>Bytes free for this user.</summary>
        Public ReadOnly Property FreeSpace As Double
            Get
                Return diDrive.AvailableFreeSpace
            End Get
        End Property
    End Class

End Class
