''' <summary>
''' The tmrChkCSV ticks of the main window as the program starts it, against this machine's
''' MariaDB.
''' </summary>
Public Class PollingTests
    Implements IDisposable

    Private Const DB As String = "privinor_polling"
    ''' <summary>
    ''' New_Folder deletes and recreates the folder, so each test instance starts with empty input
    ''' and backup folders.
    ''' </summary>
    Private mCSV As String = New_Folder("polling-csv")
    Private mBackup As String = New_Folder("polling-bck")

    Public Sub New()
        ' Dropping the database leaves each test without tables, and removing the licence file
        ' makes the program start as the LITE edition.
        Fresh_Database(DB)
        If File.Exists(LicFileName) Then File.Delete(LicFileName)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closes the main window the test started, hiding its tray icon first.
        Close_Program()
    End Sub

    Private Sub Put_CSV(ByVal Name As String, ByVal Text As String)
        ' Each pipe becomes a line feed, so one argument holds a whole file of rows.
        File.WriteAllText(Path.Combine(mCSV, Name), Text.Replace("|", vbLf))
    End Sub

    <Fact>
    Public Sub After_Start_CSV_Files_Become_Rows()
        Write_Config(DB, "Readings", True, mCSV, mBackup)
        Dim form As frmSQLConverter = Start_Program()
        Assert.True(form.mSQLTimer_active)
        ' Three ticks pass before the timer starts converting; only then are the running tray
        ' text, the convert flag and the Stop menu set.
        Tick(form, 3)
        Assert.Equal("Running - Privinor SQL 1.90", form.n_Icon.Text)
        Assert.True(form.mStartConvert)
        Assert.True(form.mnuStop.Enabled)

        Put_CSV("a.csv", "Tagname,Value,Qualities,Timestamp|T1,1.5,192,2026-12-15 10:00:00|T2,2,0,")
        ' One tick picks the file up and clears mStartConvert while the conversion runs; Wait_For
        ' pumps messages until the completion sets the flag again.
        Tick(form)
        Assert.False(form.mStartConvert)
        Assert.True(Wait_For(Function() form.mStartConvert))
        ' Both data rows arrive, including the second one with an empty timestamp.
        Assert.Equal(2L, Query(DB, "SELECT COUNT(*) FROM Readings"))
        Assert.True(File.Exists(Path.Combine(mBackup, "a.csv")))
        Assert.False(File.Exists(Path.Combine(mCSV, "a.csv")))
    End Sub

    <Fact>
    Public Sub A_Restart_Reads_The_Changed_Configuration()
        Write_Config(DB, "First", True, mCSV, mBackup)
        Dim form As frmSQLConverter = Start_Program()
        Tick(form, 3)
        Assert.True(form.mStartConvert)

        ' What Configuration's Apply and the restart question leave for the timer.
        Assert.Equal(1, New XML_engine(ConfigFile).Update_data("database", "Tablename", "Second"))
        ' The fields are set as a restart leaves them: conversion off, a countdown of 3, restart
        ' step 1, and the timer active with no wait.
        form.mStartConvert = False
        form.mCountdown = 3
        form.mRestartSQLApp = 1
        form.mSQLTimer_active = True
        form.mSQLTmrWait = 0
        Tick(form, 2)
        ' Over the following ticks mRestartSQLApp goes 1, 1, 3 and then 0; by then the settings
        ' have been read again from the file, so the table name is the updated one.
        Assert.Equal(1, form.mRestartSQLApp)
        Tick(form)
        Assert.Equal(3, form.mRestartSQLApp)
        Tick(form)
        Assert.Equal(0, form.mRestartSQLApp)
        Assert.Equal("Second", mSQL_setting.SQL_tablename)
        ' The configuration asks for table creation, so three more ticks restart conversion and
        ' create the new table.
        Tick(form, 3)
        Assert.True(form.mStartConvert)
        Assert.Equal(1, New_Engine(DB, "Second").Test_SQLTable_Available())
    End Sub

    <Fact>
    Public Sub A_Missing_Table_Opens_The_Wizard_With_The_CSV_Header()
        ' With table creation off and no table, the header of the CSV that is already waiting is
        ' stored in the settings and as the fourth operation field, and the table wizard opens
        ' with it.
        Write_Config(DB, "Wizard", False, mCSV, mBackup)
        Put_CSV("a.csv", "Name,City|Ann,Oslo")
        Dim form As frmSQLConverter = Start_Program()
        Tick(form, 3)
        Assert.False(form.mStartConvert)
        Assert.Equal("Name,City", mOPE_setting.CSV_Col)
        Dim ope() As String = Nothing
        Call New XML_engine(ConfigFile).Read_data("operation", ope)
        Assert.Equal("Name,City", ope(3))

        Dim wizard As frmTblWizard = Application.OpenForms.OfType(Of frmTblWizard)().Single()
        Assert.Equal("Name,City", wizard.txtTableStr.Text)
        Assert.Equal("Wizard", wizard.txtTablename.Text)
        ' An empty column box is refused and makes no table.
        wizard.txtTableStr.Text = ""
        ' Answering clicks OK on the one message box that appears; afterwards the database still
        ' has no tables.
        Assert.StartsWith("The SQL table column is empty", Answering(DialogResult.OK, AddressOf wizard.cmdOK.PerformClick).Single())
        Assert.Equal(0L, Query("information_schema", "SELECT COUNT(*) FROM TABLES WHERE TABLE_SCHEMA='" & DB & "'"))
        wizard.txtTableStr.Text = "Name,City"
        wizard.cmdOK.PerformClick()
        ' With the header restored, OK creates a table with Name and City in that order, and Start
        ' becomes available.
        Assert.Equal({"Name", "City"}, Query("information_schema", "SELECT GROUP_CONCAT(COLUMN_NAME ORDER BY ORDINAL_POSITION) FROM COLUMNS WHERE TABLE_SCHEMA='" & DB & "'").ToString().Split(","c))
        Assert.True(form.mnuStart.Enabled)
    End Sub
End Class
