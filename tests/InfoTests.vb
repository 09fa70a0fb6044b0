''' <summary>
''' Checks two information windows: the licence agreement window, whose text box is read right after
''' Show, and the About window, whose edition and usage labels come from the module-wide edition,
''' limit and usage values set just before.
''' </summary>
Public Class InfoTests
    <Fact>
    Public Sub License_And_Agreement_Shows_The_Licence_Beside_The_Program()
        Using agreement As New frmLicAgree
            agreement.Show()
            Assert.StartsWith("PRIVINOR SQL 1.90 - SOFTWARE LICENSE AND AGREEMENT", agreement.txtLic.Text)
            Assert.Contains("80,000 SQL queries", agreement.txtLic.Text)
        End Using
    End Sub

    <Fact>
    Public Sub About_Shows_The_LITE_Edition_With_Its_Usage()
        EditionType = eSQLEditionTypes.sqletFree
        SQLTransMAX = MAX_LITESQL_TRANS
        SQLUsageNow = 120
        Using about As New AboutSoft
            ' Called directly, so the labels take the three values set above without waiting for a
            ' timer.
            about.OnEvent_LicTimer()
            Assert.Equal("LITE edition", about.lblEdition.Text)
            Assert.Equal("Max usage: 80000.", about.lblSQLTrans.Text)
            Assert.Equal("Current usage: 120.", about.lblSQLUsage.Text)
        End Using
    End Sub
End Class
