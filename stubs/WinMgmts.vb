' Stand-in for Visual Basic's GetObject("WinMgmts:"), the Windows Management Instrumentation
' (WMI) service this machine lacks. Compiled into the program, this module's GetObject is found
' before Microsoft.VisualBasic's, so SoftLic_0_1.MB_SerialNumber binds to it unchanged. For
' "WinMgmts:" it gives an object whose InstancesOf("Win32_BaseBoard") lists this machine's board
' with its SerialNumber: /sys/class/dmi/id/board_serial where readable, else /etc/machine-id.
' Anything else goes on to Microsoft.VisualBasic's GetObject.
Module WinMgmts
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If PathName IsNot Nothing AndAlso PathName.ToLower = "winmgmts:" Then Return New WmiService
        Return Interaction.GetObject(PathName, [Class])
    End Function

    Public Class WmiService
        Public Function InstancesOf(ByVal ClassName As String) As Object
            If ClassName.ToLower <> "win32_baseboard" Then Throw New ArgumentException("Unknown WMI class: " & ClassName)
            Return New BaseBoard() {New BaseBoard}
        End Function
    End Class

    Public Class BaseBoard
        Public ReadOnly Property SerialNumber() As String
            Get
                For Each source As String In New String() {"/sys/class/dmi/id/board_serial", "/etc/machine-id"}
                    Try
                        Dim serial As String = IO.File.ReadAllText(source).Trim()
                        If serial <> "" Then Return serial
                    Catch ex As Exception
                    End Try
                Next
                Return ""
            End Get
        End Property
    End Class
End Module
