''' <summary>
''' Starts the program with no configuration and no licence file and checks that the default
''' configuration is written, each section can be read back, and the module-wide settings, column
''' list and LITE limits are filled from it. A second start, with a backup path that can't be
''' created, checks the failure message, the Restart menu and that polling stays off. Finally closes
''' whichever window is open.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub Start_Writes_The_Default_Configuration_And_Reads_It_Back()
        ' Both files are removed, so start-up must write the defaults and finds no licence.
        If File.Exists(ConfigFile) Then File.Delete(ConfigFile)
        If File.Exists(LicFileName) Then File.Delete(LicFileName)
        Dim form As frmSQLConverter = Start_Program()
        Try
            Dim sql() As String = Nothing, db() As String = Nothing, ope() As String = Nothing, cols() As String = Nothing
            Dim xml As New XML_engine(ConfigFile)
            Assert.Equal(1, xml.Read_data("SQL", sql))
            ' Take compares only the leading fields of each section.
            Assert.Equal({"PC_Name\SQLEXPRESS", "sa", "1234", "0"}, sql.Take(4))
            Assert.Equal(1, xml.Read_data("database", db))
            Assert.Equal({"SQL_Database_Name", "SQL_TableName", "1", "1"}, db.Take(4))
            Assert.Equal(1, xml.Read_data("operation", ope))
            Assert.Equal({"C:\csv", "C:\bckCSV", "2"}, ope.Take(3))
            Assert.Equal(1, xml.Read_SQLCol_data("colinfo", cols))
            Assert.Equal("Tagname,Value,Qualities,Timestamp", mSQL_setting.SQL_table_columns)
            Assert.Equal("PC_Name\SQLEXPRESS", mSQL_setting.SQL_Server)
            Assert.Equal("datetime", SQLTblCol(3).DataType)
            ' No licence file: the LITE edition with its query limit.
            Assert.Equal(CInt(eSQLEditionTypes.sqletFree), EditionType)
            Assert.Equal(80000L, SQLTransMAX)
            ' The placeholder server can't be reached: offline, and no polling. The tray texts end
            ' with the plain version.
            Assert.Equal("Offline - Privinor SQL 1.90", form.n_Icon.Text)
            Assert.False(form.mSQLTimer_active)

            ' A backup folder that can't be made: the message, Restart, and no polling.
            Close_Program()
            ' The backup path lies under an ordinary file, so that folder can't be created.
            Dim blocker As String = Path.Combine(New_Folder("start"), "file")
            File.WriteAllText(blocker, "")
            Write_Config("privinor_start", "Readings", True, New_Folder("start-csv"), Path.Combine(blocker, "bck"))
            form = Start_Program()
            Assert.Equal("  Failed to create the CSV file backup folder...", form.n_Icon.BalloonTipText)
            Assert.True(form.mnuRestart.Enabled)
            Assert.False(form.mSQLTimer_active)
        Finally
            Close_Program()
        End Try
    End Sub
End Class
