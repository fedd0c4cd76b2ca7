' Stand-in for Windows' Scripting.FileSystemObject, which CheckPCID reaches through CreateObject:
' there is no COM here, so the VB runtime finds this class by its ProgId next to the program. Every
' drive name stands for this machine's root volume.
Namespace Scripting

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        ''' <summary>The drive part of a path, such as "C:", or "" when it has none.</summary>
        Public Function GetDriveName(path As String) As String
            If path.Length >= 2 AndAlso path(1) = ":"c Then
                Return path.Substring(0, 2)
            End If
            Return ""
        End Function

        Public Function GetDrive(driveSpec As String) As Drive
            Return New Drive()
        End Function
    End Class

    Public Class Drive
        <DllImport("libc", SetLastError:=True)>
        Private Shared Function statvfs(path As String, buffer As Long()) As Integer
        End Function

        Public ReadOnly Property IsReady As Boolean
            Get
                Return Directory.Exists("/")
            End Get
        End Property

        ''' <summary>
        ''' The root volume's file system ID (statvfs f_fsid, the ninth 64-bit field on x86-64), cut
        ''' to its low 32 bits as a volume serial number is.
        ''' </summary>
        Public ReadOnly Property SerialNumber As Integer
            Get
                Dim buffer(15) As Long
                If statvfs("/", buffer) <> 0 Then
                    Throw New IOException("statvfs failed: " & Marshal.GetLastWin32Error())
                End If
                Return BitConverter.ToInt32(BitConverter.GetBytes(buffer(8)), 0)
            End Get
        End Property
    End Class

End Namespace
