' Stand-in for COM's Scripting runtime (Scripting.FileSystemObject, Scripting.Drive), which this machine
' lacks: the drive of a path, its volume serial number and size, read from this machine's file system.
Namespace Scripting
    Public Class FileSystemObject

        ' The root of Path: "C:" on Windows, the mount point that holds Path elsewhere.
        Public Function GetDriveName(ByVal Path As String) As String
            If Path Like "[A-Za-z]:*" Then Return Path.Substring(0, 2)
            Dim full As String = IO.Path.GetFullPath(Path), best As String = ""
            For Each d As IO.DriveInfo In IO.DriveInfo.GetDrives()
                Dim root As String = d.Name.TrimEnd("/"c) & "/"
                If (full & "/").StartsWith(root) AndAlso root.Length > best.Length Then best = root
            Next
            Return If(best.Length > 1, best.TrimEnd("/"c), best)
        End Function

        Public Function GetDrive(ByVal DriveSpec As String) As Drive
            Return New Drive(DriveSpec)
        End Function
    End Class

    Public Class Drive
        Private ReadOnly info As IO.DriveInfo

        Public Sub New(ByVal DriveSpec As String)
            info = New IO.DriveInfo(DriveSpec)
        End Sub

        Public ReadOnly Property TotalSize As Object
            Get
                Return CDbl(info.TotalSize)
            End Get
        End Property

        ' The volume serial number: the first 32 bits of the UUID of the device mounted at the drive,
        ' 0 where the device has none.
        Public ReadOnly Property SerialNumber As Integer
            Get
                Dim device As String = ""
                For Each line As String In IO.File.ReadAllLines("/proc/mounts")
                    Dim f() As String = line.Split(" "c)
                    If f.Length > 1 AndAlso f(1) = info.Name.TrimEnd("/"c).PadRight(1, "/"c) Then device = f(0)
                Next
                Const ids As String = "/dev/disk/by-uuid"
                If device.StartsWith("/dev/") AndAlso IO.Directory.Exists(ids) Then
                    For Each link As String In IO.Directory.GetFiles(ids)
                        If IO.Path.GetFullPath(IO.Path.Combine(ids, ReadLink(link))) = IO.Path.GetFullPath(device) Then
                            Return Convert.ToInt32(IO.Path.GetFileName(link).Replace("-", "").PadRight(8, "0"c).Substring(0, 8), 16)
                        End If
                    Next
                End If
                Return 0
            End Get
        End Property

        Private Shared Function ReadLink(ByVal path As String) As String
            Dim target As New Text.StringBuilder(4096)
            Dim n As Integer = readlink(path, target, target.Capacity)
            Return If(n > 0, target.ToString(0, n), path)
        End Function

        Private Declare Ansi Function readlink Lib "libc" (ByVal path As String, ByVal buf As Text.StringBuilder, ByVal bufsiz As Integer) As Integer
    End Class
End Namespace
