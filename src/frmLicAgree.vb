Public Class frmLicAgree

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub Show_License(ByVal filename As String)

        On Error GoTo L0

        ' A missing file only raises a warning and returns, so txtLic keeps whatever text it
        ' already had.
        If Not System.IO.File.Exists(filename) Then MsgBox("License agreement file can not be found !", MsgBoxStyle.Exclamation, "PLC Logger error") : Exit Sub

        Dim fr As System.IO.StreamReader
        fr = New IO.StreamReader(filename)
        txtLic.Text = fr.ReadToEnd
        fr.Close()

        ' Without this exit, a successful read would fall through into the error message under L0.
        Exit Sub
L0:
        MsgBox("Error occured while opening the license agreement file !", MsgBoxStyle.Exclamation, "PLC Logger error")

    End Sub

    Private Sub frmLicAgree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The license file is looked up in the application's startup folder, next to the
        ' executable.
        Me.Show_License(Application.StartupPath & "\license.txt")
    End Sub
End Class
