' Stand-in for the Windows Scripting Runtime (COM scrrun.dll, "Scripting.FileSystemObject"), which
' does not exist here: the drive name of a path and the drive's type, read through
' System.IO.DriveInfo.

Public Enum DriveTypeConst
    UnknownType = 0
    Removable = 1
    Fixed = 2
    Remote = 3
    CDRom = 4
    RamDisk = 5
End Enum

Public Class Drive
    Private mInfo As IO.DriveInfo

    Friend Sub New(ByVal info As IO.DriveInfo)
        mInfo = info
    End Sub

    Public ReadOnly Property DriveType As DriveTypeConst
        Get
            Select Case mInfo.DriveType
                Case IO.DriveType.Removable : Return DriveTypeConst.Removable
                Case IO.DriveType.Fixed : Return DriveTypeConst.Fixed
                Case IO.DriveType.Network : Return DriveTypeConst.Remote
                Case IO.DriveType.CDRom : Return DriveTypeConst.CDRom
                Case IO.DriveType.Ram : Return DriveTypeConst.RamDisk
                Case Else : Return DriveTypeConst.UnknownType
            End Select
        End Get
    End Property
End Class

Public Class FileSystemObject
    ''' <summary>
    ''' "C:" for "C:\FSX\", "" for a path with no drive.
    ''' </summary>
    Public Function GetDriveName(ByVal path As String) As String
        Dim root As String = IO.Path.GetPathRoot(path)
        If root Is Nothing Then Return ""
        Return root.TrimEnd("\"c, "/"c)
    End Function

    ''' <summary>
    ''' Throws, as the COM one does, when no such drive exists.
    ''' </summary>
    Public Function GetDrive(ByVal driveSpec As String) As Drive
        Dim name As String = driveSpec
        If Not name.EndsWith("\") AndAlso Not name.EndsWith("/") Then name &= IO.Path.DirectorySeparatorChar
        For Each d As IO.DriveInfo In IO.DriveInfo.GetDrives()
            If String.Compare(d.Name, name, True) = 0 Then Return New Drive(d)
        Next
        Throw New IO.DriveNotFoundException("Drive not found: " & driveSpec)
    End Function
End Class
