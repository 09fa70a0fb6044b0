' Stand-in for Microsoft Scripting Runtime (COM scrrun.dll), which this machine lacks. It holds
' only the members SoftLic_0_1.DiskSerialNumber calls: FileSystemObject.Drives and a Drive's
' DriveLetter, DriveType, IsReady and SerialNumber. The drives are this machine's mounts as
' System.IO.DriveInfo lists them; the root file system stands as the fixed drive C, the others
' take the following letters. A serial number is the volume's file system id (statfs f_fsid).

Public Enum DriveTypeConst
    UnknownType = 0
    Removable = 1
    Fixed = 2
    Remote = 3
    CDRom = 4
    RamDisk = 5
End Enum

Public Class FileSystemObject
    Public ReadOnly Property Drives() As List(Of Drive)
        Get
            Dim result As New List(Of Drive)
            Dim letter As Integer = Asc("D")
            For Each info As DriveInfo In DriveInfo.GetDrives()
                If info.Name = "/" Then
                    result.Insert(0, New Drive(info, "C"))
                ElseIf letter <= Asc("Z") Then
                    result.Add(New Drive(info, Chr(letter)))
                    letter += 1
                End If
            Next
            Return result
        End Get
    End Property
End Class

Public Class Drive
    Private mInfo As DriveInfo
    Private mLetter As String

    Friend Sub New(ByVal info As DriveInfo, ByVal letter As String)
        mInfo = info
        mLetter = letter
    End Sub

    Public ReadOnly Property DriveLetter() As String
        Get
            Return mLetter
        End Get
    End Property

    Public ReadOnly Property DriveType() As DriveTypeConst
        Get
            If mLetter = "C" Then Return DriveTypeConst.Fixed
            Select Case mInfo.DriveType
                Case IO.DriveType.Removable : Return DriveTypeConst.Removable
                Case IO.DriveType.Fixed : Return DriveTypeConst.Fixed
                Case IO.DriveType.Network : Return DriveTypeConst.Remote
                Case IO.DriveType.CDRom : Return DriveTypeConst.CDRom
                Case IO.DriveType.Ram : Return DriveTypeConst.RamDisk
            End Select
            Return DriveTypeConst.UnknownType
        End Get
    End Property

    Public ReadOnly Property IsReady() As Boolean
        Get
            Return mInfo.IsReady
        End Get
    End Property

    ' The first word of f_fsid, as Windows gives a volume serial: a signed 32-bit number.
    Public ReadOnly Property SerialNumber() As Integer
        Get
            Dim buffer(119) As Byte
            If statfs(mInfo.Name, buffer) <> 0 Then
                Throw New IOException("statfs failed for " & mInfo.Name)
            End If
            Return BitConverter.ToInt32(buffer, 56)
        End Get
    End Property

    ' struct statfs on 64-bit Linux: seven 8-byte counts, then f_fsid at byte 56.
    <DllImport("libc", SetLastError:=True)>
    Private Shared Function statfs(ByVal path As String, <[In], Out> ByVal buf As Byte()) As Integer
    End Function
End Class
