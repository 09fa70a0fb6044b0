''' <summary>
''' Checks the upgrade window and licence handling. The window shows the disk and board serials
''' joined by an underscore as its ID, a wrong code decodes to 0, and no licence file is written. A
''' licence file whose content doesn't fit this machine still leaves the LITE edition and its limit
''' in force.
''' </summary>
Public Class UpgradeTests
    <Fact>
    Public Sub Upgrade_Shows_The_Software_ID_And_Refuses_A_Wrong_Code()
        If File.Exists(LicFileName) Then File.Delete(LicFileName)
        Dim soft As New SoftLic_0_1 With {.DFactor = 81, .MFactor = 23, .PFactor = 320, .MainKey = 7315}
        ' Both serials first: without one, the window's Load waits on a message box.
        Dim disk As String = soft.DiskSerialNumber()
        Dim board As String = soft.MB_SerialNumber()
        Assert.NotEqual("", disk)
        Assert.NotEqual("", board)
        Using upgrade As New frmUpgrade
            upgrade.Show()
            Assert.Equal(disk & "_" & board, upgrade.lblIDCode.Text)
            Assert.Equal(0, soft.Decode_LicVersion(upgrade.lblIDCode.Text, 123456))
        End Using
        Assert.False(File.Exists(LicFileName))
    End Sub

    <Fact>
    Public Sub A_Licence_File_For_Another_Machine_Leaves_LITE()
        If File.Exists(ConfigFile) Then File.Delete(ConfigFile)
        ' A made-up code, deleted together with the window in Finally.
        File.WriteAllText(LicFileName, "123456")
        Try
            Dim form As frmSQLConverter = Start_Program()
            Assert.Equal(CInt(eSQLEditionTypes.sqletFree), EditionType)
            Assert.Equal(CLng(MAX_LITESQL_TRANS), SQLTransMAX)
        Finally
            File.Delete(LicFileName)
            Close_Program()
        End Try
    End Sub
End Class
