Imports System.Collections.Concurrent

''' <summary>
''' SQL1_engine against this machine's MariaDB, through the ADODB stand-in.
''' </summary>
Public Class SQLEngineTests
    Private Const DB As String = "privinor_engine"
    Private mCSV As String = New_Folder("engine-csv")
    Private mBackup As String = New_Folder("engine-bck")
    Private mEngine As SQL1_engine = New_Engine(DB, "Readings")
    ''' <summary>
    ''' Events raised on the worker thread are queued as short strings, so a test can compare a
    ''' whole run as one array.
    ''' </summary>
    Private mEvents As New ConcurrentQueue(Of String)
    ''' <summary>
    ''' Set by the completion handler; Run waits on it.
    ''' </summary>
    Private mDone As New Threading.AutoResetEvent(False)

    Public Sub New()
        Fresh_Database(DB)
        ' Recreates the database dropped just before, so each test starts with an empty database
        ' and no table.
        Assert.Equal(1, mEngine.Create_Database())
        With mEngine
            .OPCLog_directory = mCSV
            .Backup_directory = mBackup
            ' Option 2 moves each written file into the backup folder.
            .CSV_backup_option = 2
            .SoftVersion = 1
        End With
        AddHandler mEngine.DB_Insert_Error, Sub(id, note) mEvents.Enqueue("error " & id & " " & note)
        AddHandler mEngine.SQL_Version_Max, Sub(count, max, type) mEvents.Enqueue("max " & count & "/" & max & " " & type)
        AddHandler mEngine.DB_Insert_write_completed,
            Sub(thread, code)
                mEvents.Enqueue("done " & thread & " " & code)
                ' The status is reset inside the handler before mDone is set, so a following Run
                ' finds it already cleared.
                mEngine.Reset_Insert_Thread_status(0)
                mDone.Set()
            End Sub
    End Sub

    Private Sub Create_Default_Table()
        ' The fourth definition is left empty and makes no column: Read_SQLColName later returns
        ' only three names, and Tagname is created NOT NULL.
        Dim cols() As SQLTableColDef = {
            New SQLTableColDef With {.Name = "Tagname", .DataType = "varchar(50)", .AllowNulls = False, .Enable = True},
            New SQLTableColDef With {.Name = "Value", .DataType = "money", .AllowNulls = True, .Enable = True},
            New SQLTableColDef With {.Name = "Timestamp", .DataType = "smalldatetime", .AllowNulls = True, .Enable = True},
            New SQLTableColDef}
        Assert.Equal(1, mEngine.Create_table("Readings", cols))
    End Sub

    Private Sub Put_CSV(ByVal Name As String, ByVal Rows As Integer, Optional ByVal Header As String = "Tagname,Value,Timestamp")
        Dim text As String = Header & vbLf
        For i As Integer = 1 To Rows
            ' Row i holds Ti, i.5 and a timestamp whose last seconds digit is i Mod 10; for
            ' example, row 2 is T2 with the value 2.5 and seconds 02.
            text &= "T" & i & "," & i & ".5,2026-12-15 10:00:0" & (i Mod 10) & vbLf
        Next
        ' The file ends with a blank line; rows appended after it are still read, so blank lines
        ' add no row.
        File.WriteAllText(Path.Combine(mCSV, Name), text & vbLf)
    End Sub

    ''' <summary>One conversion run; the events it raised, in order.</summary>
    Private Function Run() As String()
        Dim seen As String = Nothing
        ' Drops events left over from earlier runs.
        While mEvents.TryDequeue(seen)
        End While
        ' No context: the events are raised on the worker thread, in their order.
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        mEngine.Start_Open_CSV()
        ' The test fails if completion is not raised within 20 seconds.
        Assert.True(mDone.WaitOne(20000))
        Return mEvents.ToArray()
    End Function

    Private Function Rows() As Long
        Return CLng(Query(DB, "SELECT COUNT(*) FROM Readings"))
    End Function

    <Fact>
    Public Sub Connection_Test_Needs_The_Database_Login_And_A_Supported_Type()
        ' Returns 1 and sets DB_connected only when the database exists and the password matches
        ' with SQLType 0; a missing database, a wrong password or SQLType 2 each give 0.
        Assert.Equal(1, mEngine.Test_DB_Connection())
        Assert.True(mEngine.DB_connected)
        Assert.Equal(0, New_Engine("privinor_missing").Test_DB_Connection())
        Dim wrong As SQL1_engine = New_Engine(DB)
        wrong.SQLUserPsw = "wrong"
        Assert.Equal(0, wrong.Test_DB_Connection())
        Assert.False(wrong.DB_connected)
        Dim mysql As SQL1_engine = New_Engine(DB)
        mysql.SQLType = 2
        Assert.Equal(0, mysql.Test_DB_Connection())

        ' Configuration's Test connection goes the same way.
        Write_Config(DB, "Readings", True, mCSV, mBackup)
        Using settings As New frmSetting
            ' The settings window's check takes the server, login, password, type, database and
            ' table, and gives the same 1 or 0.
            Assert.Equal(1, settings.Validate_SQLServer_Connect(SERVER, LOGIN, PASSWORD, 0, DB, "Readings"))
            Assert.Equal(0, settings.Validate_SQLServer_Connect(SERVER, LOGIN, "wrong", 0, DB, "Readings"))
        End Using
    End Sub

    <Fact>
    Public Sub Table_Columns_Are_Read_In_Their_Order()
        Dim cols As Array = Nothing
        ' With no table, Read_SQLColName still returns 1 with an empty array, so its result alone
        ' doesn't show whether the table exists; Test_SQLTable_Available does.
        Assert.Equal(1, mEngine.Read_SQLColName(cols))
        Assert.Empty(cols)
        Assert.Equal(0, mEngine.Test_SQLTable_Available())
        Create_Default_Table()
        Assert.Equal(1, mEngine.Test_SQLTable_Available())
        Assert.Equal(1, mEngine.Read_SQLColName(cols))
        Assert.Equal({"Tagname", "Value", "Timestamp"}, cols)
        Assert.Equal("NO", Query("information_schema", "SELECT IS_NULLABLE FROM COLUMNS WHERE TABLE_SCHEMA='" & DB & "' AND COLUMN_NAME='Tagname'"))

        ' Names are trimmed and empty ones dropped, and each column becomes a bracketed
        ' varchar(50) NULL; when no name is left, the result is an empty string.
        Dim command As String = mEngine.Build_TableColumnString("Wizard", {"Name", " City ", ""})
        Assert.Equal("CREATE TABLE [Wizard] ([Name] varchar(50) NULL, [City] varchar(50) NULL)", command)
        Assert.Equal(1, mEngine.Exec_SQLCmd(command))
        ' Creating the same table a second time fails, and Exec_SQLCmd returns 0.
        Assert.Equal(0, mEngine.Exec_SQLCmd(command))
        Assert.Equal("", mEngine.Build_TableColumnString("Wizard", {" "}))
    End Sub

    <Fact>
    Public Sub A_CSV_File_Becomes_Rows_And_Moves_To_The_Backup_Folder()
        Create_Default_Table()
        Put_CSV("a.csv", 2)
        ' Appended after the blank line without a line feed, T3,, gives a third row whose value
        ' and timestamp are empty; the timestamp is stored as NULL.
        File.AppendAllText(Path.Combine(mCSV, "a.csv"), "T3,,")
        Assert.Equal({"done csv1 0"}, Run())
        Assert.Equal(3L, Rows())
        ' The money column keeps 2.5 from the text 2.5.
        Assert.Equal(2.5D, CDec(Query(DB, "SELECT Value FROM Readings WHERE Tagname='T2'")))
        Assert.IsType(Of DBNull)(Query(DB, "SELECT Timestamp FROM Readings WHERE Tagname='T3'"))
        Assert.False(File.Exists(Path.Combine(mCSV, "a.csv")))
        Assert.True(File.Exists(Path.Combine(mBackup, "a.csv")))
        ' The file has already been moved away, so a second run finds nothing and completes with
        ' code 2.
        Assert.Equal({"done csv1 2"}, Run())
    End Sub

    <Fact>
    Public Sub A_Header_That_Does_Not_Fit_The_Table_Or_Another_Extension_Is_Refused()
        Create_Default_Table()
        ' a.csv names a column the table lacks and b.txt has another extension; each is reported
        ' with its own code, the run ends with code 1, nothing is inserted and a.csv stays in
        ' place.
        Put_CSV("a.csv", 1, "Tagname,Colour")
        File.WriteAllText(Path.Combine(mCSV, "b.txt"), "Tagname" & vbLf & "T1")
        Dim seen As String() = Run()
        Assert.Contains("error 201 a.csv", seen)
        Assert.Contains("error 500 b.txt", seen)
        Assert.Equal("done csv1 1", seen.Last())
        Assert.Equal(0L, Rows())
        Assert.True(File.Exists(Path.Combine(mCSV, "a.csv")))

        ' The worker's own column list, when it has one, decides.
        mEngine.DB_CurrentTableColumns({"Tagname", " Colour"})
        ' Moving the write time forward makes the next run take the unchanged file again.
        File.SetLastWriteTime(Path.Combine(mCSV, "a.csv"), Now.AddMinutes(1))
        Assert.Equal({"error 100 a.csv", "done csv1 1"}, Run())
        Assert.False(mEngine.DB_connected)
    End Sub

    <Fact>
    Public Sub Each_Backup_Option_Handles_A_Written_File_Once()
        Create_Default_Table()
        ' Option 0 leaves the file in place, 1 copies it to the backup folder and 3 deletes it;
        ' each run inserts one row, three in all.
        For Each backup As Integer In {0, 1, 3}
            mEngine.CSV_backup_option = backup
            Put_CSV("f" & backup & ".csv", 1)
            Assert.Equal({"done csv1 0"}, Run())
        Next
        Assert.True(File.Exists(Path.Combine(mCSV, "f0.csv")))
        Assert.False(File.Exists(Path.Combine(mBackup, "f0.csv")))
        Assert.True(File.Exists(Path.Combine(mCSV, "f1.csv")))
        Assert.True(File.Exists(Path.Combine(mBackup, "f1.csv")))
        Assert.False(File.Exists(Path.Combine(mCSV, "f3.csv")))
        Assert.False(File.Exists(Path.Combine(mBackup, "f3.csv")))
        Assert.Equal(3L, Rows())

        ' Moving replaces a file of that name in the backup folder.
        mEngine.CSV_backup_option = 2
        ' Option 2 overwrites the old backup of the same name, and reading f1 again adds a fourth
        ' row.
        File.WriteAllText(Path.Combine(mBackup, "f1.csv"), "old")
        File.SetLastWriteTime(Path.Combine(mCSV, "f1.csv"), Now.AddMinutes(1))
        Assert.Equal({"done csv1 0"}, Run())
        Assert.NotEqual("old", File.ReadAllText(Path.Combine(mBackup, "f1.csv")))
        Assert.Equal(4L, Rows())

        ' A backup that fails is reported with its code.
        mEngine.CSV_backup_option = 1
        ' A backup folder that doesn't exist makes the copy fail, so the run ends with code 1.
        mEngine.Backup_directory = Path.Combine(mBackup, "missing")
        Put_CSV("f4.csv", 1)
        Assert.Equal({"error 300 f4.csv", "done csv1 1"}, Run())
    End Sub

    <Fact>
    Public Sub LITE_Warns_Near_The_Maximum_And_Stops_At_It()
        Create_Default_Table()
        mEngine.SoftVersion = eSQLEditionTypes.sqletFree
        ' With a limit of 4, the 4-row file brings usage to the limit: the run still completes
        ' with code 0 after a type 2 warning; the next file raises type 1, inserts nothing, ends
        ' with code 1 and sets SQLQuery_Stopped.
        mEngine.SQLQueryMax = 4
        Put_CSV("a.csv", 4)
        Assert.Equal({"max 4/4 2", "done csv1 0"}, Run())
        Assert.Equal(4L, SQLUsageNow)
        Put_CSV("b.csv", 1)
        Assert.Equal({"max 4/4 1", "done csv1 1"}, Run())
        Assert.True(mEngine.SQLQuery_Stopped)
        Assert.Equal(4L, Rows())

        ' Stopped: nothing starts and the limit is raised again.
        mEvents = New ConcurrentQueue(Of String)
        ' While stopped, the call raises only the type 1 event and no completion.
        mEngine.Start_Open_CSV()
        Assert.Equal({"max 4/4 1"}, mEvents.ToArray())

        ' A restart clears the stop but not the count.
        Assert.Equal(1, mEngine.Activate_Restart())
        Assert.False(mEngine.SQLQuery_Stopped)
        File.SetLastWriteTime(Path.Combine(mCSV, "b.csv"), Now.AddMinutes(1))
        Assert.Equal({"max 4/4 1", "done csv1 1"}, Run())
        Assert.Equal(4L, Rows())
    End Sub
End Class
