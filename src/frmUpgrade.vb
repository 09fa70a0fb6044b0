' Reads a machine ID from the disk and motherboard serial numbers when the form loads and shows
' it. The user can then email that ID through a mailto link, or enter a numeric upgrade code. The
' upgrade handler decodes the code against the displayed ID and stores the result in the shared
' LicType. On a result of 1 it writes the code to the file at LicFileName and closes the form.
' Load and the upgrade handler each build their own SoftLic_0_1 with the same four settings.
Option Strict On
Option Explicit On

Imports System.Windows.Forms

Imports MySql.Data.MySqlClient
Imports ADODB

Friend Class frmUpgrade

	Const UPGRADE_EMAIL As String = "mailto:upgrade.team@brightline.example"
	''' <summary>
	''' Disk serial captured in Load; the email handler combines it with mMBSerial to rebuild the
	''' same ID shown in lblIDCode.
	''' </summary>
	Private mDiskNo As String
	Private mMBSerial As String
	Private Sub frmUpgrade_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim MySoft As SoftLic_0_1

		MySoft = New SoftLic_0_1
		MySoft.DFactor = 81
		MySoft.MFactor = 23
		MySoft.PFactor = 320
		MySoft.MainKey = 7315

		mDiskNo = MySoft.DiskSerialNumber()
		mMBSerial = MySoft.MB_SerialNumber()
		' If either serial comes back empty, the handler returns here, so the ID label and all the
		' layout sizing below are skipped.
		If mDiskNo = "" Or mMBSerial = "" Then
			MsgBox("Failed to read the software ID code !", MsgBoxStyle.Critical, "Privinor SQL error")
			Exit Sub
		End If
		' The ID is the disk serial, an underscore, then the motherboard serial; the upgrade
		' handler decodes against this label text, not the fields.
		lblIDCode.Text = mDiskNo & "_" & mMBSerial

		MySoft = Nothing

		lblVersion.Text = "Privinor SQL " & Application.ProductVersion
		' The group box is sized to fit the caption label plus the ID label, with a 40-unit
		' margin.
		grpUpgradeBox.Width = lblUpgardeSoftId.Left + lblUpgardeSoftId.Width + lblIDCode.Width + 40

		txtUpgradeCode.Width = CInt(lblIDCode.Width * 0.9)

		cmdUpgrade.Left = CInt(Me.Width * 0.24)
		cmdClose.Left = cmdUpgrade.Left + cmdUpgrade.Width + 60

		' The form size follows the group box and the bottom of the last note label; the Resize
		' handler reapplies the same two formulas.
		Me.Width = grpUpgradeBox.Width + 40
		Me.Height = lblNote2.Top + lblNote2.Height + 50

	End Sub

	Private Sub OpenURL(ByVal URL As String)
		' Any error raised by Process.Start jumps to L0, which shows a message instead of letting
		' the exception escape the click handler.
		On Error GoTo L0
		If URL = "" Then
			MsgBox("Unable to launch the application or file ! ", MsgBoxStyle.Critical, "Privinor SQL error")
			Exit Sub
		End If
		' Given a mailto: string, Process.Start hands it to the default mail client.
		Process.Start(URL)
		Exit Sub
L0:
		MsgBox("Error occured while lauching the application or file ! ", MsgBoxStyle.Critical, "Privinor SQL error")
		Exit Sub
	End Sub
	Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
		Me.Close()
	End Sub

	Private Sub cmdUpgrade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpgrade.Click
		Dim MySoft As SoftLic_0_1
		Dim ret As Integer

		If txtUpgradeCode.Text = "" Then
			MsgBox("Please enter the upgrade code !", MsgBoxStyle.Exclamation, "Privinor SQL message")
			Exit Sub
		End If
		If lblIDCode.Text = "" Then
			MsgBox("Failed to read the software ID code !" & vbNewLine & vbNewLine & "Please contact Brightline Software's technical support team for assistance.", MsgBoxStyle.Exclamation, "Privinor SQL message")
			Exit Sub
		End If
        If Not (IsNumeric(txtUpgradeCode.Text)) Then
            MsgBox("Incorrect software upgrade code !" & vbNewLine & vbNewLine & "Please contact Brightline Software's technical support team for assistance.", MsgBoxStyle.Exclamation, "Privinor SQL message")
            Exit Sub
        End If

        ' MsgBox returns a MsgBoxResult, converted to Integer for the comparison with No.
        ret = CInt(MsgBox("Do you want to upgrade your software now ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Privinor SQL - Upgrade software."))

        If ret = MsgBoxResult.No Then
            Exit Sub
        End If

        MySoft = New SoftLic_0_1
            MySoft.DFactor = 81
            MySoft.MFactor = 23
            MySoft.PFactor = 320
            MySoft.MainKey = 7315

        ' The decode result is kept in the module-wide LicType; only a value of 1 counts as a
        ' successful upgrade.
        LicType = MySoft.Decode_LicVersion(lblIDCode.Text, CInt(txtUpgradeCode.Text))
        If LicType = 1 Then
            ' A return of zero or less is treated as failure, and the form stays open.
            If MySoft.Create_LicFile(LicFileName, txtUpgradeCode.Text) <= 0 Then
                MsgBox("Failed to create the software upgrade profile !" & vbNewLine & vbNewLine & "Please contact Brightline Software's technical support team for assistance.", MsgBoxStyle.Information, "Privinor SQL message")
                Exit Sub
            Else
				txtUpgradeCode.Text = ""
                MsgBox("Privinor SQL " & Application.ProductVersion.ToString & " has been upgraded to the Professional edition." & vbNewLine & vbNewLine & _
                       "Thank you for your support !", MsgBoxStyle.Information, "Privinor SQL message")
            End If

        Else
            MsgBox("Invalid software upgrade code !" & vbNewLine & vbNewLine & "Please contact Brightline Software's technical support team for assistance.", MsgBoxStyle.Information, "Privinor SQL message")
            Exit Sub
        End If

        MySoft = Nothing
        Me.Close()
    End Sub

	''' <summary>
	''' Any user resize is undone by forcing back the size computed in Load.
	''' </summary>
	Private Sub frmUpgrade_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		Me.Width = grpUpgradeBox.Width + 40
		Me.Height = lblNote2.Top + lblNote2.Height + 50
	End Sub

	Private Sub cmdEmailId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmailId.Click
		Dim Path As String
		Dim ret As Integer

		ret = CInt(MsgBox("Do you want to email Privinor SQL LITE's software ID, in order to upgrade to PRO version ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Privinor SQL - Email software ID."))

		If ret = MsgBoxResult.No Then
			Exit Sub
		End If
		' Builds a mailto URL with the ID wrapped in asterisks in both subject and body, a cc
		' recipient, and %0A sequences encoding the body's line breaks.
		Path = UPGRADE_EMAIL & "?subject=FlatdSQL_upgcode : *" & mDiskNo & "_" & mMBSerial & "*&cc=sales@brightline.example&" & _
			"body=Dear Brightline team,%0A%0AI have attached the Privinor SQL Lite version (" & Application.ProductVersion.ToString & " - " & Application.ProductName.ToString & _
			") with software ID: *" & mDiskNo & "_" & mMBSerial & "* , please help me to generate the upgrade code.%0A%0A%0A%0A" & _
			" Regards, %0A%0A%0A <Your name , contact details>"

		OpenURL(Path)
	End Sub

	Private Sub txtUpgradeCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUpgradeCode.TextChanged

	End Sub
End Class
