' Tray form that moves CSV files from a watched folder into a SQL Server table through one
' long-lived SQL1_engine worker, mSQLWorker. Construction clears the shared column arrays and runs
' StartMain. StartMain derives the edition from a license file, creates or reads SQLgen.xml into
' the shared mSQL_setting, mOPE_setting and SQLTblCol, and copies those values into the worker. It
' then checks the backup folder, server type, database and table name, and finally sets
' mSQLTimer_active. From then on tmrChkCSV_Tick drives everything: it waits SQL_INIT_WAIT ticks,
' validates the table, and while mStartConvert is True hands the folder to the worker. A restart
' moves mRestartSQLApp from 1 (count down and ask the worker) to 3 (worker reported success) and
' back to 0, with a fresh StartMain.
Imports Privinor.SQLTableCol
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports System.Data.SqlClient

#Region "Namespace - MainForms"
Partial Public Class frmSQLConverter
    ''' <summary>
    ''' Read once when the form is built and used in the window titles, tooltips and message box
    ''' captions built here.
    ''' </summary>
    Dim mProductversion As String = Application.ProductVersion
    ''' <summary>
    ''' Gate read by tmrChkCSV_Tick: True lets the next tick call CSV_Exporting. OnEvent_SQLTimer,
    ''' mnuStart and the worker's completion event set it. CSV_Exporting clears it just before
    ''' starting a run, and Stop, restart, the query limit and a lost connection clear it too.
    ''' </summary>
    Public mStartConvert As Boolean = False
    ''' <summary>
    ''' Restart state. 0 is idle. 1 is set by Restart_Privinor_engine while ticks count mCountdown
    ''' down. 3 is set when the worker reports restart code 400, and the next tick turns 3 back into
    ''' 0 and reruns StartMain. While it is 1, SQL_Insert_Completed leaves mStartConvert alone.
    ''' </summary>
    Public mRestartSQLApp As Integer = 0    'Flag Byte type to restart SQL engine
    Public mRestart_TO As Integer = 0
    ''' <summary>
    ''' Ticks left before the worker is asked to restart. Restart_Privinor_engine sets it to 3, so
    ''' the ticks leave 2, 1 and 0 and the third tick calls Activate_Restart. Each further tick in
    ''' state 1 calls it again until the state changes.
    ''' </summary>
    Public mCountdown As Integer = 5
    Public mDB_Table_status As Integer = 0  'Indicator to update SQL database and table settings
    Private mSQLdone As String
    ''' <summary>
    ''' First line of the first file CSV_tableCol_create finds in the CSV folder, used as the CSV
    ''' column header; empty when no file or no line is found.
    ''' </summary>
    Public CSV_tblname As String = ""
    Public mShow As Integer = 0

    ''' <summary>
    ''' Builds its own SQL1_engine from mSQL_setting rather than using mSQLWorker, and returns that
    ''' engine's Test_DB_Connection result; any runtime error returns -2. mnuIco_SQLConn_Click
    ''' treats only 1 as a working connection.
    ''' </summary>
    Public Function Test_DB_Connect() As Integer
        On Error GoTo ErrHandler

        Dim k_status As Integer = 0
        Dim mDBConn As New SQL1_engine


        With mDBConn
            .SQLServer = mSQL_setting.SQL_Server
            .SQLUser = mSQL_setting.SQL_User
            .SQLUserPsw = mSQL_setting.SQL_PSW
            .SQLType = mSQL_setting.SQL_type
            .DBName = mSQL_setting.SQL_db_path
            .DBTablename = mSQL_setting.SQL_tablename
            k_status = .Test_DB_Connection()
        End With
        mDBConn = Nothing

        Return k_status
        Exit Function

ErrHandler:
        Return -2
    End Function

    ''' <summary>
    ''' Same pattern as Test_DB_Connect, but asks whether the configured table exists. Errors become
    ''' -5 and are written to the console. Check_SQL_Tbl and OnEvent_SQLTimer treat any result other
    ''' than 1 as a missing table, so an error reads as missing.
    ''' </summary>
    Private Function Test_SQLTable_Exist() As Integer
        On Error GoTo ErrHandler

        Dim k_status As Integer = 0
        Dim mDBConn As New SQL1_engine

        With mDBConn
            .SQLServer = mSQL_setting.SQL_Server
            .SQLUser = mSQL_setting.SQL_User
            .SQLUserPsw = mSQL_setting.SQL_PSW
            .SQLType = mSQL_setting.SQL_type
            .DBName = mSQL_setting.SQL_db_path
            .DBTablename = mSQL_setting.SQL_tablename
            k_status = .Test_SQLTable_Available

        End With
        mDBConn = Nothing

        Return k_status
        Exit Function
ErrHandler:
        k_status = -5
        Console.WriteLine("Test Table Exist >> " & k_status)
        Return k_status
    End Function

    ''' <summary>
    ''' Blanks the shared server, database and CSV settings ahead of the reload in StartMain.
    ''' SQL_type goes to -1 rather than the 0 that a new configuration file stores.
    ''' </summary>
    Private Sub Clear_DB_Operate_settng()
        mSQL_setting.SQL_db_path = ""
        mSQL_setting.SQL_Filesize_limit = 0
        mSQL_setting.SQL_table_columns = ""
        mSQL_setting.SQL_tablename = ""
        mSQL_setting.SQL_Server = ""
        mSQL_setting.SQL_PSW = ""
        mSQL_setting.SQL_User = ""
        mSQL_setting.SQL_type = -1

        mOPE_setting.CSV_backup_code = 0
        mOPE_setting.CSV_path = ""
        mOPE_setting.CSV_backup_path = ""
        mOPE_setting.CSV_Col = ""
    End Sub

    ''' <summary>
    ''' Default four-column layout written only into a newly created configuration file: a
    ''' varchar(50) tag name, a float value, an int quality and a datetime timestamp, all nullable
    ''' and enabled.
    ''' </summary>
    Private Sub Assign_Init_SQLColumns()

        ' ReDim without Preserve discards whatever column set SQLTblCol held and leaves indices 0
        ' to 3.
        ReDim SQLTblCol(3)

        'Tagname
        SQLTblCol(0).AllowNulls = True
        SQLTblCol(0).DataType = "varchar(50)"
        SQLTblCol(0).Name = "Tagname"
        SQLTblCol(0).Enable = True

        'Value
        SQLTblCol(1).AllowNulls = True
        SQLTblCol(1).DataType = "float"
        SQLTblCol(1).Name = "Value"
        SQLTblCol(1).Enable = True


        'Qualities
        SQLTblCol(2).AllowNulls = True
        SQLTblCol(2).DataType = "int"
        SQLTblCol(2).Name = "Qualities"
        SQLTblCol(2).Enable = True

        'TimeStamp
        SQLTblCol(3).AllowNulls = True
        SQLTblCol(3).DataType = "datetime"
        SQLTblCol(3).Name = "Timestamp"
        SQLTblCol(3).Enable = True

    End Sub

    ''' <summary>
    ''' Makes sure SQLgen.xml exists beside the executable. A Create_XML result below 1 is fatal.
    ''' Exactly 1 means a new file was written, so it is filled with default server, database,
    ''' operation and column sections; any higher result leaves the file as found. Each insert must
    ''' return 1, otherwise the tray icon is disposed and the process ends.
    ''' </summary>
    Private Sub Create_XML_Setting()

        Dim k_status As Integer

        Dim mXML As New XML_engine(Application.StartupPath & "\SQLgen.xml")

        k_status = mXML.Create_XML()

        If k_status < 1 Then
            MsgBox("Failed to create the configuration file !", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)
            End 'Terminate software
        ElseIf k_status = 1 Then
            'New setting file is created, update standard parameters automatically
            If mXML.Insert_SQLServer("PC_Name\SQLEXPRESS", "sa", "1234", 0) <> 1 Then

                ' Dispose_Obj runs before the message box so the tray icon is removed before End
                ' stops the process without normal cleanup.
                Dispose_Obj()
                MsgBox("Failed to create the SQL server configuration !", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)
                End 'Terminate software

            End If
            If mXML.Insert_Database("SQL_Database_Name", "SQL_TableName", True, True) <> 1 Then

                Dispose_Obj()
                MsgBox("Failed to create the SQL database configuration !", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)
                End 'Terminate software

            End If
            If mXML.Insert_Operation("C:\csv", "C:\bckCSV", 2, "") <> 1 Then

                Dispose_Obj()
                MsgBox("Failed to create the operational parameters !", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)
                End 'Terminate software

            End If

            ' Must run before Insert_ColumnInfo, which writes SQLTblCol as it stands.
            Assign_Init_SQLColumns()

            If mXML.Insert_ColumnInfo(SQLTblCol, "************* SQL Columns *************") <> 1 Then

                Dispose_Obj()
                MsgBox("Failed to create the SQL columns !", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)
                End 'Terminate software

            End If

        End If

        mXML = Nothing

    End Sub

    ''' <summary>
    ''' Loads all four sections of SQLgen.xml into the shared settings; a missing or unreadable
    ''' section ends the program. Columns go through Update_SQL_Col_Data, which rebuilds SQLTblCol
    ''' and returns the comma list of names stored in SQL_table_columns. The Sub has no error
    ''' handler, so an index or conversion failure below raises to the caller. Examples are a
    ''' section with too few entries or a non-numeric server type.
    ''' </summary>
    Private Sub Read_XMLSetting()
        Dim mSQLColStr As String = ""
        Dim mDBKey() As String
        Dim mCSVKey() As String
        Dim mSQLKey() As String
        Dim mColInfor() As String

        Dim mXML As New XML_engine(Application.StartupPath & "\SQLgen.xml")

        'Read SQL server setting
        If mXML.Read_data("SQL", mSQLKey) <> 1 Then
            Dispose_Obj()
            MsgBox("Failed to load the SQL server configuration !", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)
            End 'Terminate software
        End If

        'Read database setting
        If mXML.Read_data("database", mDBKey) <> 1 Then
            Dispose_Obj()
            MsgBox("Failed to load the SQL database configuration !", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)
            End 'Terminate software
        End If

        'Read operation setting
        If mXML.Read_data("operation", mCSVKey) <> 1 Then
            Dispose_Obj()
            MsgBox("Failed to load the operational parameters !", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)
            End 'Terminate software
        End If
        'Read column setting
        If mXML.Read_SQLCol_data("colinfo", mColInfor) <> 1 Then
            Dispose_Obj()
            MsgBox("Failed to read the SQL column information !", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)
            End 'Terminate software
        End If


        ' Released before parsing; nothing after this reads the file.
        mXML = Nothing

        'Update SQL column data
        If Update_SQL_Col_Data(mColInfor, mSQLColStr) <= 0 Then
            ' Reached when parsing returns 0 or less: -1 for fewer than four entries, -2 for a
            ' runtime error during the parse.
            MsgBox("Failed to load the SQL column information !", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)
            End 'Terminate program
        End If
        ' Guards a parse that reported success but produced no names.
        If mSQLColStr = "" Then
            MsgBox("Failed to read the SQL column details !", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)
            End 'Terminate program
        End If

        'Database settings
        mSQL_setting.SQL_db_path = mDBKey(0)
        mSQL_setting.SQL_tablename = mDBKey(1)
        mSQL_setting.SQL_table_columns = mSQLColStr
        ' dbCreate and tblCreate take the stored strings through implicit String-to-Boolean
        ' conversion, which accepts "True"/"False" and numbers. "1", as Create_SQLTable writes,
        ' gives True and "0" gives False; other text raises.
        mSQL_setting.dbCreate = mDBKey(2)
        mSQL_setting.tblCreate = mDBKey(3)
        mSQL_setting.SQL_Filesize_limit = 0

        'SQL server settings
        mSQL_setting.SQL_Server = mSQLKey(0)
        mSQL_setting.SQL_User = mSQLKey(1)
        mSQL_setting.SQL_PSW = mSQLKey(2)
        ' CInt raises on non-numeric text; StartMain later refuses 2 (MySQL) and anything above 2.
        mSQL_setting.SQL_type = CInt(mSQLKey(3))

        'Operational paramters
        mOPE_setting.CSV_path = mCSVKey(0)
        mOPE_setting.CSV_backup_path = mCSVKey(1)
        ' Reaches the worker as CSV_backup_option in StartMain.
        mOPE_setting.CSV_backup_code = CInt(mCSVKey(2))
        mOPE_setting.CSV_Col = mCSVKey(3)
    End Sub

    ''' <summary>
    ''' Parses the flat colinfo list into SQLTblCol and returns the parsed names joined by commas in
    ''' SQLColStr. The list repeats groups of four entries: a column index, then name, data type and
    ''' allow-nulls flag. Returns 1 on success, -1 for fewer than four entries and -2 on any runtime
    ''' error. Examples of such errors are a non-numeric index, a flag CBool cannot read, or a first
    ''' index above 1 that overruns the initial two-slot array.
    ''' </summary>
    Private Function Update_SQL_Col_Data(ByVal COl_Data() As String, ByRef SQLColStr As String) As Integer
        On Error GoTo ErrHandler

        Dim StartIndex As Integer = 0
        Dim ColIndex As Integer = 0
        Dim mIndex As Integer = 1

        Dim k_status As Integer = 0

        If COl_Data.Length < 4 Then
            k_status = -1
        Else
            SQLColStr = ""

            ' StartIndex is still 0 here, so this starts from a fresh two-element array and drops
            ' any earlier columns.
            ReDim SQLTblCol(StartIndex + 1)

            'read index of column name
            StartIndex = CInt(COl_Data(0))
            SQLTblCol(StartIndex).Enable = True

            ' ColIndex counts the fields read for the current column: 0 name, 1 data type, 2
            ' allow-nulls. At 3 the current entry is the next column's index. Trace for
            ' {"0","Tagname","varchar(50)","True","1","Value",...}: entries 1 to 3 fill column 0,
            ' entry 4 switches to column 1, and entry 5 names it.
            Do While (mIndex <> COl_Data.Length - 1)
                If ColIndex > 2 Then
                    StartIndex = CInt(COl_Data(mIndex))
                    ' The array is resized to the new index plus one, so its top slot is one past
                    ' the last column read. For indices 0 to 3 it ends with five slots and
                    ' SQLTblMemory below becomes 4.
                    ReDim Preserve SQLTblCol(StartIndex + 1)
                    SQLTblCol(StartIndex).Enable = True
                    ColIndex = 0
                Else
                    'assign name, datatype and allownull
                    If ColIndex = 0 Then
                        SQLTblCol(StartIndex).Name = COl_Data(mIndex)
                        SQLColStr = SQLColStr & SQLTblCol(StartIndex).Name & ","
                    ElseIf ColIndex = 1 Then
                        SQLTblCol(StartIndex).DataType = COl_Data(mIndex)
                    ElseIf ColIndex = 2 Then
                        SQLTblCol(StartIndex).AllowNulls = CBool(COl_Data(mIndex))
                    End If
                    ColIndex = ColIndex + 1
                End If
                mIndex = mIndex + 1
            Loop
            ' Drops the trailing comma, so "Tagname,Value," becomes "Tagname,Value". If no name
            ' was read the string is empty, Substring gets length -1, and the error path returns
            ' -2.
            SQLColStr = SQLColStr.Substring(0, Len(SQLColStr) - 1)

            ' One less than the array length, which equals the last column index read plus one.
            SQLTblMemory = SQLTblCol.Length - 1

            k_status = 1
        End If

        Return k_status
        Exit Function
ErrHandler:
        Return -2
    End Function

    ''' <summary>
    ''' mIcontime is in milliseconds and Windows applies its own minimum display time, so the short
    ''' values passed here still show the balloon. Errors are swallowed.
    ''' </summary>
    Public Sub Show_TaskIcon_message(ByRef mIcon As NotifyIcon, ByVal datamessages As String, ByVal mIconType As ToolTipIcon, ByVal mIcontime As Integer)
        On Error GoTo ErrHandler
        mIcon.BalloonTipIcon = mIconType
        mIcon.BalloonTipText = datamessages
        mIcon.ShowBalloonTip(mIcontime)

        Exit Sub
ErrHandler:
    End Sub

    ''' <summary>
    ''' Busy-wait of NCycle times 1000 empty decrements on the calling thread. How long it lasts
    ''' depends on the machine, and a UI thread does not repaint meanwhile; NCycle of 0 or less
    ''' returns at once.
    ''' </summary>
    Private Sub Wait(ByVal NCycle As Integer)
        On Error GoTo ErrHandler
        Dim j As Integer
        Dim k As Integer = NCycle

        Do While (k > 0)
            j = 1000
            While j > 0
                j -= 1
            End While
            k -= 1
        Loop
        Exit Sub
ErrHandler:
    End Sub

    ''' <summary>
    ''' Handler that StartMain attaches to LicTimer.Elapsed; it recomputes LicType and EditionType
    ''' from the license file. Being a System.Timers.Timer event, it is raised on a thread-pool
    ''' thread when no synchronizing object is set.
    ''' </summary>
    Public Sub OnEvent_LicTimer()
        Get_SoftwareVersion()
    End Sub

    ''' <summary>
    ''' Table check run once the initialization wait ends. It clears mStartConvert first, so only a
    ''' pass that gets through every check turns conversion back on. Every failure switches the tray
    ''' icon to the stop image and leaves conversion off, with Start still disabled.
    ''' </summary>
    Public Sub OnEvent_SQLTimer()
        'Check whether DB and Table exist
        mStartConvert = False

        If Test_SQLTable_Exist() <> 1 Then
            ' A missing table is created from the SQLTblCol loaded out of SQLgen.xml only when
            ' tblCreate is set. The failure balloon names mSQLWorker.DBTablename, which StartMain
            ' copied from the same setting.
            If mSQL_setting.tblCreate = True Then
                'Create new table 
                If mSQLWorker.Create_table(mSQL_setting.SQL_tablename, SQLTblCol) <> 1 Then
                    Change_Icon(Application.StartupPath & "\stop.ico", n_Icon)
                    n_Icon.Text = "Offline - Privinor SQL " & mProductversion
                    Show_TaskIcon_message(n_Icon, "  Failed to create SQL table (" & mSQLWorker.DBTablename & ").", ToolTipIcon.Error, 10)

                    GoTo ExitSeq
                End If
            Else
                Change_Icon(Application.StartupPath & "\stop.ico", n_Icon)
                n_Icon.Text = "Offline - Privinor SQL " & mProductversion
                Show_TaskIcon_message(n_Icon, "SQL table does not exist !", ToolTipIcon.Error, 50)
                GoTo ExitSeq
            End If
        End If

        'Check SQL table column is matched with Configuration XML or not ...

        If Check_SQL_Table_Compatible(mSQL_setting.SQL_tablename, mSQL_setting.SQL_table_columns) <> 1 Then
            ' The column check compares names only: order, data types and case do not matter, but
            ' the column count must be equal.
            Change_Icon(Application.StartupPath & "\stop.ico", n_Icon)
            n_Icon.Text = "Offline - Privinor SQL " & mProductversion
            Show_TaskIcon_message(n_Icon, "SQL table column is different from the Privinor SQL configuration !", ToolTipIcon.Error, 50)
        Else

            Change_Icon(Application.StartupPath & "\sql_conv.ico", n_Icon)
            n_Icon.Text = "Running - Privinor SQL " & mProductversion
            ' This branch is the only place in the check that enables conversion.
            Beep()
            Show_TaskIcon_message(n_Icon, "  Ready for Data Conversion...", ToolTipIcon.Info, 10)
            'Enable start convert
            mStartConvert = True
        End If
ExitSeq:


    End Sub


    ''' <summary>
    ''' Full start-up sequence, run from the constructor and again by the timer after each completed
    ''' restart. The edition check may end the process before any settings load. Settings must be
    ''' loaded before the worker is configured, and the worker before the checks that use it. Each
    ''' failed check returns with mSQLTimer_active still False and Restart enabled, so the timer
    ''' stays idle until the user restarts.
    ''' </summary>
    Public Sub StartMain()
        ' Attaching the handler does not start the timer; it is switched off just below and this
        ' method never enables it.
        AddHandler LicTimer.Elapsed, AddressOf OnEvent_LicTimer

        ' Normally Timer is enabled with Start() method, need to set to False
        LicTimer.Enabled = False

        ' All three run-control items start disabled. Restart is enabled on each exit path below,
        ' Stop waits for the table check in the timer, and Start stays off on the normal path.
        mnuStart.Enabled = False
        mnuStop.Enabled = False
        mnuRestart.Enabled = False

        'Check software version and current usage
        Get_SoftwareVersion()

        ' EditionType comes from Get_SoftwareVersion: 0 is the limited edition, restricted to one
        ' instance here, 1 is full and 2 is disabled.
        If EditionType = 0 Then
            'Only one instance is permitted under LITE edition
            If Check_AppRun() = 1 Then
                ' Check_AppRun returned 1, meaning another process with this executable's name is
                ' running. An error there returns -1 and lets start-up go on.
                Dispose_Obj()
                MsgBox("Unable to start multiple instances of Privinor SQL under LITE Edition, unless upgrade your Privinor SQL to Professional Edition" & vbCrLf & vbCrLf & "Please contact Brightline Software for assistance.", MsgBoxStyle.Information, "Privinor SQL message")
                End 'terminate program
            Else
                mnuUpgrade.Enabled = True
            End If
        ElseIf EditionType = 2 Then
            mnuStart.Enabled = False
            mnuStop.Enabled = False
            mnuRestart.Enabled = False
            mnuConfiguration.Enabled = False
            mnuSQLTool.Enabled = False
            mnuUpgrade.Enabled = False
            Dispose_Obj()
            MsgBox("Unable to start Privinor SQL. This software product is disabled." & vbCrLf & vbCrLf & "Please contact Brightline Software for assistance.", MsgBoxStyle.Information, "Privinor SQL message")
            End
        ElseIf EditionType = 1 Then
            mnuUpgrade.Enabled = False
        Else

        End If

        ' Clear, then create the file with defaults if absent, then read it; Read_XMLSetting needs
        ' every section the create step writes.
        Clear_DB_Operate_settng()
        Create_XML_Setting()
        Read_XMLSetting()

        ' The worker receives copies of these values, so later edits to mSQL_setting reach it only
        ' through another StartMain, such as the one after a restart.
        With mSQLWorker
            .SQLServer = mSQL_setting.SQL_Server
            .SQLUser = mSQL_setting.SQL_User
            .SQLUserPsw = mSQL_setting.SQL_PSW
            .SQLType = mSQL_setting.SQL_type
            .DBName = mSQL_setting.SQL_db_path
            .DBTablename = mSQL_setting.SQL_tablename
            .OPCLog_directory = mOPE_setting.CSV_path
            .Backup_directory = mOPE_setting.CSV_backup_path
            .CSV_backup_option = mOPE_setting.CSV_backup_code

            'Edition type and max SQL query count
            .SoftVersion = EditionType
            ' The same cap value is passed whatever the edition, with SoftVersion set alongside
            ' it.
            .SQLQueryMax = MAX_LITESQL_TRANS
        End With

        n_Icon.BalloonTipIcon = ToolTipIcon.None
        n_Icon.BalloonTipTitle = "Privinor SQL " & mProductversion
        Change_Icon(Application.StartupPath & "\start.ico", n_Icon)
        n_Icon.Text = "Starting - Privinor SQL " & mProductversion
        mStartConvert = False

        ' An empty backup path is rejected outright; a missing folder is created once and checked
        ' again.
        If mSQLWorker.Backup_directory <> "" Then
            If Directory.Exists(mSQLWorker.Backup_directory) = False Then
                ' A folder that can't be made (no such drive, no right) ends in the message below.
                Try : Directory.CreateDirectory(mSQLWorker.Backup_directory) : Catch : End Try
                If Directory.Exists(mSQLWorker.Backup_directory) = False Then
                    Show_TaskIcon_message(n_Icon, "  Failed to create the CSV file backup folder...", ToolTipIcon.Error, 10)
                    mnuRestart.Enabled = True
                    GoTo ExitSeq
                End If
            End If
        Else
            Show_TaskIcon_message(n_Icon, "  Invalid CSV file backup folder...", ToolTipIcon.Error, 10)
            mnuRestart.Enabled = True
            GoTo ExitSeq
        End If

        ' Only types below 2 pass: 2 is refused as MySQL and anything higher as unknown.
        ' Configuration and Restart stay enabled on both branches, so a corrected type is picked
        ' up by a restart.
        If mSQL_setting.SQL_type = 2 Then
            'MySQL engine is not supported currently !
            'change icon
            mnuStart.Enabled = False
            mnuStop.Enabled = False
            mnuRestart.Enabled = True
            mnuConfiguration.Enabled = True
            mnuSQLTool.Enabled = False
            mnuUpgrade.Enabled = False

            Change_Icon(Application.StartupPath & "\stop.ico", n_Icon)
            n_Icon.Text = "SQL server type error - Privinor SQL " & mProductversion
            MsgBox("Sorry, your Privinor SQL Engine does not support MySQL database." & vbCr & vbCr & _
                    "Please contact Brightline Software for assistance.", MsgBoxStyle.Information, "Privinor SQL " & Application.ProductVersion)
            mnuRestart.Enabled = True
            GoTo ExitSeq
        ElseIf mSQL_setting.SQL_type > 2 Then
            mnuStart.Enabled = False
            mnuStop.Enabled = False
            mnuRestart.Enabled = True
            mnuConfiguration.Enabled = True
            mnuSQLTool.Enabled = False
            mnuUpgrade.Enabled = False

            Change_Icon(Application.StartupPath & "\stop.ico", n_Icon)
            n_Icon.Text = "SQL server type error - Privinor SQL " & mProductversion
            MsgBox("Invalid SQL database type selected !" & vbCr & vbCr & _
                    "Please choose supported SQL database type (in the Privinor's configuration window) : " & vbCr & _
                    vbCr & "   * MS SQL." & _
                    vbCr & "   * SQL Express.", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
            mnuRestart.Enabled = True
            GoTo ExitSeq
        End If

        'Check SQL connection and table existence
        If mSQLWorker.Test_DB_Connection() <> 1 Then
            ' If the database cannot be reached and dbCreate is set, creation is attempted. When
            ' creation reports failure the connection is tried once more, and only a second failed
            ' connection stops start-up; a successful create goes straight on.
            If mSQL_setting.dbCreate = True Then
                'Create new database 
                If mSQLWorker.Create_Database() <> 1 Then
                    'Show error message
                    If mSQLWorker.Test_DB_Connection() <> 1 Then
                        Change_Icon(Application.StartupPath & "\stop.ico", n_Icon)
                        n_Icon.Text = "Offline - Privinor SQL " & mProductversion
                        Show_TaskIcon_message(n_Icon, "  SQL Server Connection Failure (" & mSQLWorker.SQLServer & ")" & vbCrLf & vbCrLf & "Please check SQL server configuration and restart Privinor software after updating the configuration.", ToolTipIcon.Warning, 50)
                        mnuRestart.Enabled = True
                        GoTo ExitSeq
                    End If
                End If
            Else
                Change_Icon(Application.StartupPath & "\stop.ico", n_Icon)
                n_Icon.Text = "Offline - Privinor SQL " & mProductversion
                Show_TaskIcon_message(n_Icon, "  SQL database (" & mSQLWorker.DBName & ") does not exist...", ToolTipIcon.Error, 50)
                mnuRestart.Enabled = True
                GoTo ExitSeq
            End If
        End If

        'Check SQL table name
        If mSQLWorker.DBTablename = "" Then
            ' An empty table name is caught here, before the timer would try to check or create
            ' the table.
            Change_Icon(Application.StartupPath & "\stop.ico", n_Icon)
            n_Icon.Text = "Offline - Privinor SQL " & mProductversion
            Show_TaskIcon_message(n_Icon, "SQL table name is invalid, please check the SQL database configuration !", ToolTipIcon.Error, 50)
            mnuRestart.Enabled = True
            GoTo ExitSeq
        End If

        Change_Icon(Application.StartupPath & "\start.ico", n_Icon)
        n_Icon.Text = "Initializing SQL parameters - Privinor SQL " & mProductversion
        Show_TaskIcon_message(n_Icon, " Initializing SQL parameters and check the database connection, please wait...", ToolTipIcon.Info, 10)

        ' Arms the initialization wait: tmrChkCSV_Tick counts mSQLTmrWait up to SQL_INIT_WAIT
        ' before running the table check. On first start, the Load handler enables tmrChkCSV only
        ' when this flag is already True.
        mSQLTimer_active = True
        mSQLTmrWait = 0

        mnuRestart.Enabled = True


ExitSeq:

    End Sub

    ''' <summary>
    ''' Returns 1 when the configured table exists. Returns 2, with an error balloon, when it does
    ''' not or the existence check itself failed, and -1 on a runtime error here. The timer uses 2,
    ''' together with tblCreate off, to open the table wizard.
    ''' </summary>
    Public Function Check_SQL_Tbl() As Integer

        On Error GoTo ErrHandler

        If Test_SQLTable_Exist() <> 1 Then
            Show_TaskIcon_message(n_Icon, "SQL table does not exist !", ToolTipIcon.Error, 50)
            Return 2
        End If

        Return 1
ErrHandler:
        Return -1
    End Function

    'Sep-ed by "," each table cololumn, ending by ")"
    Private Function GetTableColumn(ByVal mColStr As String, ByRef mColName() As String) As Integer
        ' Splits a column string on commas into mColName and returns 1; an empty string returns 0
        ' and leaves mColName untouched. Entries are not trimmed, so "Tagname, Value" gives
        ' "Tagname" and " Value". The only entry changed is one reading exactly "values" in any
        ' case, which loses its last character and becomes "value".
        Dim mColParts() As String
        Dim mTagPos As Integer = 0
        Dim k_status As Integer = 0

        If mColStr = "" Then
            Return k_status
            Exit Function
        End If

        'Earse end bracket (if any)
        mColParts = mColStr.Split(","c)
        While mTagPos < mColParts.Length
            If mColParts(mTagPos).ToLower = "values" Then
                mColParts(mTagPos) = Mid(mColParts(mTagPos), 1, Len(mColParts(mTagPos)) - 1)
            End If
            mTagPos = mTagPos + 1
        End While
        mColName = mColParts

        k_status = 1
        Return k_status

    End Function

    ''' <summary>
    ''' Writes the CSV header string into the tblcsv key of the operation section. Returns 1 on
    ''' success, 0 when the update reports anything else and -1 on a runtime error.
    ''' </summary>
    Private Function Update_SQLCol_XML(ByVal mColTbl As String) As Integer
        On Error GoTo ErrHandler

        Dim k_status As Integer = 0

        Dim mXML As New XML_engine(Application.StartupPath & "\SQLgen.xml")

        If mXML.Update_data("operation", "tblcsv", mColTbl) = 1 Then
            Return 1
        End If

        Return k_status
        Exit Function
ErrHandler:
        Return -1
    End Function

    ''' <summary>
    ''' General form of the same write for any section and key, with the same 1, 0 and -1 results.
    ''' </summary>
    Private Function Update_XML(ByVal xmlKey As String, ByVal xmlSubKey As String, ByVal xmlKeyVal As String) As Integer
        On Error GoTo ErrHandler

        Dim k_status As Integer = 0

        Dim mXML As New XML_engine(Application.StartupPath & "\SQLgen.xml")

        If mXML.Update_data(xmlKey, xmlSubKey, xmlKeyVal) = 1 Then
            Return 1
        End If

        Return k_status
        Exit Function
ErrHandler:
        Return -1

    End Function

    ''' <summary>
    ''' Hands the worker the column list it should expect: the configured SQL columns when tblCreate
    ''' is set, otherwise the header taken from the CSV folder. Returns 2 when the chosen source is
    ''' empty, without trying the other source. Returns 0 when splitting fails or the worker rejects
    ''' the list, 1 when it is accepted and -1 on error; the timer ignores the result.
    ''' </summary>
    Private Function Select_tblCol() As Integer


        On Error GoTo ErrHandler

        Dim k_status As Integer = 0
        Dim mColStr As String = ""
        Dim mCol() As String

        If mSQL_setting.tblCreate = True And mSQL_setting.SQL_table_columns <> "" Then
            mColStr = mSQL_setting.SQL_table_columns
        ElseIf mSQL_setting.tblCreate = False And mOPE_setting.CSV_Col <> "" Then

            mColStr = mOPE_setting.CSV_Col
        Else
            Return 2
        End If


        If GetTableColumn(mColStr, mCol) <> 1 Then
            Return k_status
        End If
        ' Entries reach the worker untrimmed, exactly as GetTableColumn split them.
        If mSQLWorker.DB_CurrentTableColumns(mCol) <> 1 Then
            Return k_status
        Else
            Return 1
        End If

        Exit Function
ErrHandler:
        Return -1
    End Function

    ''' <summary>
    ''' Creates the configured table through the worker and records the result in SQLgen.xml.
    ''' Returns -2 when the column list or table name is empty, 0 when the statement or either
    ''' configuration write fails, 1 on success and -1 on a runtime error. A failure to split the
    ''' columns or to build the statement ends the process instead.
    ''' </summary>
    Public Function Create_SQLTable() As Integer
        On Error GoTo ErrHandler

        Dim k_status As Integer = 0
        Dim mColTbl() As String
        Dim mTblSQLState As String
        Dim k As String
        Dim flagCol As Boolean = False
        Dim g_status As Integer = 0

        'Read table settings
        If mSQL_setting.SQL_table_columns = "" Or mSQL_setting.SQL_tablename = "" Then
            Return -2
        Else
            ' The worker's table name is set before anything can fail, so it changes even when no
            ' table gets created.
            mSQLWorker.DBTablename = mSQL_setting.SQL_tablename
            If GetTableColumn(mSQL_setting.SQL_table_columns, mColTbl) = 1 Then
                flagCol = True
            End If
        End If

        mTblSQLState = ""
        If flagCol = True Then
            mTblSQLState = mSQLWorker.Build_TableColumnString(mSQLWorker.DBTablename, mColTbl)
            If mTblSQLState <> "" Then
                g_status = mSQLWorker.Exec_SQLCmd(mTblSQLState)
                'Update SQL configuration
                If g_status <> 1 Then
                    Return 0
                    Exit Function
                Else
                    ' Rejoins the columns with ", " and cuts the last two characters, so
                    ' {"Tagname","Value"} becomes "Tagname, Value". Check_SQL_Table_Compatible
                    ' trims each name before comparing, so the added spaces do not matter there.
                    mTblSQLState = ""
                    For Each k In mColTbl
                        mTblSQLState = mTblSQLState & k & ", "
                    Next
                    mTblSQLState = mTblSQLState.Substring(0, mTblSQLState.Length - 2)

                    ' VB's And evaluates both writes even when the first fails, and both must
                    ' return 1. TblCreate "1" reads back as True through the String-to-Boolean
                    ' conversion in Read_XMLSetting.
                    If Update_XML("Database", "TblColName", mTblSQLState) = 1 And Update_XML("Database", "TblCreate", "1") = 1 Then
                        k_status = 1
                    Else
                        MsgBox("Failed to update the Privinor SQL configuration !", MsgBoxStyle.Critical, "Privinor SQL error")
                        Return 0
                        Exit Function
                    End If
                End If
            Else
                Dispose_Obj()
                MsgBox("Failed to create the SQL table command string !", MsgBoxStyle.Critical, "Privinor SQL error")
                End
            End If
        Else

            Dispose_Obj()
            MsgBox("Error while reading the SQL table column string !", MsgBoxStyle.Critical, "Privinor SQL error")
            End

        End If
        Return 1
        Exit Function
ErrHandler:
        Return -1
        Exit Function
    End Function

#Region "Form Constructor"
    ''' <summary>
    ''' Designer set-up, then the shared column store is cleared with MAX_SQLTBLCOL as the engine's
    ''' limit. StartMain runs only when ClearData returns 1. Otherwise a message is shown and the
    ''' form is built without starting, leaving mSQLTimer_active False so the timer stays off when
    ''' the form loads.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Clean memory
        Dim mSQLColEngine As New SQLTableCol
        mSQLColEngine.MaxSQLCol = MAX_SQLTBLCOL
        If mSQLColEngine.ClearData(SQLTblMemory, SQLTblCol) = 1 Then
            StartMain()
        Else
            MsgBox("Internal error during clearing memory. Unable to start Privinor SQL Engine !" & vbCr & vbCr & _
                    "Contact Brightline Software for assistance.", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        End If

        mSQLColEngine = Nothing

    End Sub


#End Region

#Region "DB error handler"
    'Error handler definitions for SQL database write function
    Private Sub SQL_Insert_Error(ByVal errID As Integer, ByVal ErrorNote As String) Handles mSQLWorker.DB_Insert_Error
        ' Maps worker error codes to balloons, and codes not listed are ignored. For every listed
        ' code except 100, ErrorNote is shown as the file name.
        Select Case errID
            Case 100
                Show_TaskIcon_message(n_Icon, "Failed to write CSV data into database...", ToolTipIcon.Error, 50)

            Case 201
                Show_TaskIcon_message(n_Icon, "CSV file's column name is different from current DB table..." & vbCrLf & "Filename: " & ErrorNote, ToolTipIcon.Error, 50)
            Case 300
                Show_TaskIcon_message(n_Icon, "Backup option 1 - Failed to copy CSV file." & vbCrLf & "Filename: " & ErrorNote, ToolTipIcon.Error, 50)
            Case 301
                Show_TaskIcon_message(n_Icon, "Backup option 2 - Failed to move CSV file." & vbCrLf & "Filename: " & ErrorNote, ToolTipIcon.Error, 50)
            Case 302
                Show_TaskIcon_message(n_Icon, "Backup option 3 - Failed to delete CSV file." & vbCrLf & "Filename: " & ErrorNote, ToolTipIcon.Error, 50)
            Case 500
                Show_TaskIcon_message(n_Icon, "Invalid file extension." & vbCrLf & "Filename: " & ErrorNote, ToolTipIcon.Error, 50)
        End Select
    End Sub

    'Insert command (from Queue) completed !
    Private Sub SQL_Insert_Completed(ByVal ThreadID As String, ByVal ExitCode As Integer) Handles mSQLWorker.DB_Insert_write_completed

        ' Runs when a worker insert run finishes. Thread IDs csv1, csv2 and csv3, compared
        ' case-insensitively, free slots 0, 1 and 2 and let the next run start. Any other ID
        ' leaves Flag False, which turns conversion off unless a restart is pending.
        Dim Flag As Boolean = False

        Change_Icon(Application.StartupPath & "\SQL_conv.ico", n_Icon)
        n_Icon.Text = "Privinor SQL " & mProductversion & " - Running..."
        'Insert done
        If ThreadID.ToLower = "csv1" Then
            mSQLWorker.Reset_Insert_Thread_status(0)
            Flag = True
        End If
        If ThreadID.ToLower = "csv2" Then
            mSQLWorker.Reset_Insert_Thread_status(1)
            Flag = True
        End If
        If ThreadID.ToLower = "csv3" Then
            mSQLWorker.Reset_Insert_Thread_status(2)
            Flag = True
        End If

        'If engine is restarting, should not allow conversion
        'application will be restarted and reset latter !!
        'all conversion would not be started until full engine restart completed

        If mRestartSQLApp <> 1 Then mStartConvert = Flag

        If ExitCode = 0 Then
        ElseIf ExitCode = 1 Then
        ElseIf ExitCode = 2 Then
            ' Exit code 2 forces conversion on even during a restart, sets mCountdown to 3 and
            ' restores the window title that CSV_Exporting replaced. Exit codes 0 and 1 change
            ' nothing further.
            mCountdown = 3
            mStartConvert = True
            Me.Text = "Privinor SQL " & mProductversion
        End If

    End Sub

    ''' <summary>
    ''' Sets check marks only; the enabled state of the items is untouched.
    ''' </summary>
    Public Sub Enable_Menu_list()
        mnuStart.Checked = False
        mnuStop.Checked = True
        mnuConfiguration.Checked = True
    End Sub

    ''' <summary>
    ''' Only code 400 advances the restart, and state 3 makes the next tick rerun StartMain. Codes 0
    ''' and -1 just warn and leave the state at 1, so each later tick keeps calling
    ''' Activate_Restart; any other code is ignored.
    ''' </summary>
    Private Sub SQL_Engine_restart_finished(ByVal rstCode As Integer) Handles mSQLWorker.SQL_engine_restart_completed
        If rstCode = 400 Then
            'restart completed
            mRestartSQLApp = 3
            Show_TaskIcon_message(n_Icon, "Privinor engine restart completed...", ToolTipIcon.Info, 10)
        ElseIf rstCode = 0 Then
            Show_TaskIcon_message(n_Icon, "Privinor engine restart failure...", ToolTipIcon.Warning, 10)
        ElseIf rstCode = -1 Then
            Show_TaskIcon_message(n_Icon, "Privinor engine restart error...", ToolTipIcon.Warning, 10)
        End If
    End Sub

#End Region


    ''' <summary>
    ''' One timer step while conversion is on. A lost worker connection stops conversion and
    ''' re-enables Start and Restart. A missing folder, or fewer than CSV_MIN_FILE files, returns
    ''' with mStartConvert still True so the next tick looks again. Otherwise mStartConvert is
    ''' cleared before Start_Open_CSV, so later ticks do nothing until something sets it again,
    ''' normally the worker's completion event.
    ''' </summary>
    Private Sub CSV_Exporting()
        On Error GoTo ErrHandler

        'Check database connection
        If mSQLWorker.DB_connected = False Then
            ''stop conversion 
            mStartConvert = False
            mnuStart.Enabled = True
            mnuStop.Enabled = False
            mnuRestart.Enabled = True

            Change_Icon(Application.StartupPath & "\stop.ico", n_Icon)
            n_Icon.Text = "Stopped - SQL database connection failure."
            Show_TaskIcon_message(n_Icon, "SQL database (" & mSQLWorker.DBName & ") connection failure !", ToolTipIcon.Error, 10)
            Exit Sub
        End If
        'if new csv logfile is detected, do convert

        'Check directory
        If Directory.Exists(mSQLWorker.OPCLog_directory) = False Then Exit Sub
        'Check file
        If Directory.GetFiles(mSQLWorker.OPCLog_directory).Length < CSV_MIN_FILE Then Exit Sub

        'Start the SQL engine
        mStartConvert = False
        ' Stays as the window title until a completion with exit code 2 resets it.
        Me.Text = "Conversion started..."

        Change_Icon(Application.StartupPath & "\conv1.ico", n_Icon)
        n_Icon.Text = "Conversion in progress - Privinor SQL " & mProductversion


        mSQLWorker.Start_Open_CSV()

        Exit Sub
' An error may arrive after mStartConvert was cleared; conversion then stays off until Start, a
' restart or a completion event turns it on.
ErrHandler:

        Show_TaskIcon_message(n_Icon, "Failed to start CSV data conversion !", ToolTipIcon.Error, 10)

    End Sub

    'Middle stage before export to database. 
    'Get the data in the directory and read the CSV table header.
    Public Function CSV_tableCol_create(ByVal CSVpath As String) As Integer
        ' Looks in CSVpath for the first file that still exists and stores its first line in
        ' CSV_tblname, or an empty string when none is found. A missing or empty folder returns
        ' before CSV_tblname is touched, so it keeps its previous value. Normal paths return 0 and
        ' a runtime error returns -1; callers read CSV_tblname instead. "First" follows the order
        ' Directory.GetFiles returns, which is not guaranteed to be sorted.
        On Error GoTo ErrHandler
        Dim mStatus As Integer = 0
        Dim mFilename As String = ""

        'Check directory
        If Directory.Exists(CSVpath) = False Then Return mStatus
        'Check file
        If Directory.GetFiles(CSVpath).Length < CSV_MIN_FILE Then Return mStatus

        'Get files from csv directory
        For Each k As String In Directory.GetFiles(CSVpath)
            ' The folder is listed again on each pass; with CSV_MIN_FILE at 1 this returns only if
            ' the folder has emptied meanwhile.
            If Directory.GetFiles(CSVpath).Length < CSV_MIN_FILE Then Return mStatus
            If File.Exists(k) Then
                'File exists !!! assume the first file holds the primary table header
                mFilename = k
                Exit For
            End If
        Next

        If mFilename <> "" Then
            'Return the CSV table name for comparision of new CSV wirites later -------
            CSV_tblname = Get_CSV_TableColumn(mFilename)

        Else
            CSV_tblname = ""
        End If

        If CSV_tblname <> "" Then
        End If

        Return mStatus
        Exit Function

ErrHandler:
        Return -1

    End Function

    'Collect the table header from the CSV file
    Public Function Get_CSV_TableColumn(ByVal filename As String) As String
        ' Returns the first line of the file as it stands, delimiters included, or an empty string
        ' when the file is missing, empty or cannot be read.
        On Error GoTo ErrHandler
        Dim mHdr As String = ""
        If File.Exists(filename) = False Then Return mHdr
        'Open file
        Dim oFile As StreamReader
        oFile = File.OpenText(filename)
        Do While oFile.EndOfStream = False
            mHdr = oFile.ReadLine()
            Exit Do
        Loop

        oFile.Close()
        oFile = Nothing

        Return mHdr

ErrHandler:
        Return ""
    End Function


    ''' <summary>
    ''' Replaces the icon of any object with an Icon property, through late binding, with one loaded
    ''' from an .ico file. A missing file leaves the icon as it is, and any error is swallowed.
    ''' </summary>
    Public Sub Change_Icon(ByVal Iconfile As String, ByRef mIconHnd As Object)
        On Error GoTo ExitSeq
        If File.Exists(Iconfile) = False Then Exit Sub

        'change icon
        Dim ico As Icon, oldIco As Icon = mIconHnd.Icon
        ico = New Icon(Iconfile)
        ' The old icon is disposed only after the new one is in place, so the holder never shows a
        ' released icon and repeated status changes do not pile up icon handles.
        mIconHnd.Icon = ico
        ' the replaced icon's handle is released
        If oldIco IsNot Nothing Then oldIco.Dispose()

        'reset memory
ExitSeq:
        ico = Nothing
    End Sub

    ''' <summary>
    ''' Returns 1 when the live table matches the configured column string, 0 otherwise and -1 on a
    ''' runtime error. Both sides need at least two columns and the same count. Then each non-empty
    ''' configured name, trimmed, must equal some live name ignoring case. Order and types are not
    ''' compared, and two equal configured names can both match the same live column.
    ''' </summary>
    Public Function Check_SQL_Table_Compatible(ByVal SQLTbl As String, ByVal SQLColStr As String) As Integer
        On Error GoTo ErrHandler

        ' Separate engine built from mSQL_setting rather than mSQLWorker; the split below uses the
        ' engine's own GetTableColumn, not this form's.
        Dim SQLEngine As New SQL1_engine
        Dim oSQLCol As Array
        Dim SQLcols() As String
        Dim k_status As Integer = 0


        If SQLColStr = "" Then
            GoTo ExitSeq
        End If
        If SQLEngine.GetTableColumn(SQLColStr, SQLcols) <> 1 Then
            GoTo ExitSeq
        End If

        If UBound(SQLcols) <= 0 Then
            GoTo ExitSeq
        End If

        'Get sql database info
        With SQLEngine
            .SQLServer = mSQL_setting.SQL_Server
            .SQLUser = mSQL_setting.SQL_User
            .SQLUserPsw = mSQL_setting.SQL_PSW
            .SQLType = mSQL_setting.SQL_type
            .DBName = mSQL_setting.SQL_db_path
            .DBTablename = mSQL_setting.SQL_tablename

        End With

        If SQLEngine.Read_SQLColName(oSQLCol) <> 1 Then GoTo ExitSeq
        If UBound(oSQLCol) <= 0 Then GoTo ExitSeq
        If UBound(oSQLCol) <> UBound(SQLcols) Then GoTo ExitSeq

        'Compare each table column with string from configuration xml

        Dim k_Flag As Boolean = False
        Dim mTmp As String
        Dim oTmp As Object

        For Each mTmp In SQLcols
            If mTmp <> "" Then
                k_Flag = False
                mTmp = Trim(mTmp)
                For Each oTmp In oSQLCol
                    If oTmp.ToString.ToLower <> "" Then
                        If (mTmp.ToLower = oTmp.ToString.ToLower) Then
                            k_Flag = True
                            Exit For
                        End If
                    End If
                Next

                If k_Flag = False Then
                    GoTo ExitSeq
                End If
            End If
        Next

        'Compatible 
        k_status = 1

ExitSeq:
        'clear memory
        SQLEngine = Nothing
        Return k_status

        Exit Function

ErrHandler:
        Return -1

        Exit Function


    End Function


    ''' <summary>
    ''' Closing the window only hides it. The form, timer and tray icon live on, and the program
    ''' ends through mnuExit or an End on a fatal path.
    ''' </summary>
    Private Sub frmSQLConverter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True     'Do not shutdown software
        Me.Hide()       'Hide window
    End Sub

    ''' <summary>
    ''' Maps the license result to the edition. 1 gives the full edition, with SQLTransMAX left as
    ''' it was. 0 gives the limited edition, with SQLTransMAX set to MAX_LITESQL_TRANS. Anything
    ''' else gives the disabled edition with SQLTransMAX 0. Because Verify_LicenseVersion returns 0
    ''' for a missing file, no license file means the limited edition, while invalid content (-2) or
    ''' an error (-1) means disabled.
    ''' </summary>
    Private Sub Get_SoftwareVersion()
        LicType = Verify_LicenseVersion(LicFileName)

        If LicType = 1 Then
            EditionType = 1
        ElseIf LicType = 0 Then
            EditionType = 0
            SQLTransMAX = MAX_LITESQL_TRANS

        Else
            EditionType = 2
            SQLTransMAX = 0
        End If

    End Sub

    ''' <summary>
    ''' StartMain has already run from the constructor, so mSQLTimer_active tells whether start-up
    ''' passed its checks; only then is tmrChkCSV switched on.
    ''' </summary>
    Private Sub frmSQLConverter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Hide()

        If mSQLTimer_active = True Then
            tmrChkCSV.Enabled = True

        Else
            tmrChkCSV.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Returns 0 when the file is absent and -2, with a message, when its content is empty or not
    ''' numeric. Returns -1 on a runtime error, for example a number too large for CInt. Otherwise
    ''' it returns the decoded edition, or 0 when decoding reports a negative result. The stored
    ''' number is decoded together with this machine's disk and board serial numbers, joined by "_".
    ''' </summary>
    Private Function Verify_LicenseVersion(ByVal Lic_File As String) As Integer
        On Error GoTo ErrHandler

        Dim mXML As New SoftLic_0_1
        Dim mLic As String
        Dim mCompu As String
        Dim mMB As String
        Dim k_status As Integer = 0
        Dim mLicType As Integer = 0

        If File.Exists(Lic_File) = False Then
            GoTo ExitSeq
        End If
        mXML.DFactor = 81
        mXML.MFactor = 23
        mXML.PFactor = 320
        mXML.MainKey = 7315

        mLic = mXML.Read_LicFile(Lic_File)

        If mLic = "" Or Not IsNumeric(mLic) Then
            'Invalid license file
            k_status = -2
            MsgBox("Privinor SQL software license is INVALID !", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)
            GoTo ExitSeq
        End If

        mCompu = mXML.DiskSerialNumber()
        mMB = mXML.MB_SerialNumber()
        mLicType = mXML.Decode_LicVersion(mCompu & "_" & mMB, CInt(mLic))
        If mLicType < 0 Then
            MsgBox("Failed to verify software version !", MsgBoxStyle.Critical, "PLC Logger error")
        Else


            k_status = mLicType
        End If

        'Free resources
ExitSeq:
        mXML = Nothing
        Return k_status
        Exit Function
ErrHandler:
        Return -1


    End Function

    ''' <summary>
    ''' Returns 1 when more than one process runs under this executable's file name, this one
    ''' included, 0 otherwise and -1 on error. Two copies of the same file give a count of 2 and so
    ''' 1; a copy started under another file name is not counted.
    ''' </summary>
    Private Function Check_AppRun() As Integer
        'Check whether more than one software is running, in general Privinor program is permitted for ONE single thread only.

        On Error GoTo ErrHandler
        Dim mModulename As String
        Dim mProgramName As String
        Dim mRunningProcess() As Process
        Dim k_status As Integer = 0

        mModulename = Process.GetCurrentProcess().MainModule.ModuleName
        mProgramName = Path.GetFileNameWithoutExtension(mModulename)
        mRunningProcess = Process.GetProcessesByName(mProgramName)
        If mRunningProcess.Length > 1 Then
            Return 1
            Exit Function
        End If

        'Close resources
        mModulename = Nothing
        mProgramName = Nothing
        mRunningProcess = Nothing

        Return k_status
        Exit Function
ErrHandler:
        Return -1


    End Function

    Private Sub mnuConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfiguration.Click
        frmSetting.Show()
    End Sub

    ''' <summary>
    ''' Only turns the gate off: a run already handed to the worker goes on, and its completion
    ''' event can turn conversion back on through SQL_Insert_Completed.
    ''' </summary>
    Private Sub mnuStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStop.Click
        Dim oAns As MsgBoxResult
        oAns = MsgBox("Stop the CSV data conversion now ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Privinor SQL " & mProductversion)

        If oAns = MsgBoxResult.No Then
            Exit Sub
        End If
        mStartConvert = False

        Show_TaskIcon_message(n_Icon, "The data conversion is stopped by user.", ToolTipIcon.Warning, 50)

        Change_Icon(Application.StartupPath & "\stop.ico", n_Icon)
        n_Icon.Text = "Stopped - Privinor SQL " & mProductversion

        mnuStart.Enabled = True
        mnuStop.Enabled = False
        mnuRestart.Enabled = True



    End Sub

    ''' <summary>
    ''' A worker that reports its queries stopped is reset with Activate_Restart before conversion
    ''' is switched back on; the next tick then calls CSV_Exporting.
    ''' </summary>
    Private Sub mnuStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStart.Click
        Dim oAns As MsgBoxResult
        oAns = MsgBox("Start the CSV data conversion now ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Privinor SQL " & mProductversion)

        If oAns = MsgBoxResult.No Then
            Exit Sub
        End If

        'reset restart flag if enabled
        If mSQLWorker.SQLQuery_Stopped = True Then mSQLWorker.Activate_Restart()

        mStartConvert = True


        Show_TaskIcon_message(n_Icon, "The data conversion is started by user.", ToolTipIcon.Warning, 50)

        Change_Icon(Application.StartupPath & "\SQL_conv.ico", n_Icon)
        n_Icon.Text = "Running - Privinor SQL " & mProductversion

        mnuStart.Enabled = False
        mnuStop.Enabled = True
        mnuRestart.Enabled = False

    End Sub

    ''' <summary>
    ''' Drops the shared column arrays, stops both timers and disposes the tray icon so it leaves
    ''' the notification area. Each caller shown ends the process shortly after.
    ''' </summary>
    Private Sub Dispose_Obj()
        'Clear objects or settings after finishing

        SQLTblCol = Nothing
        SQLTblColSetting = Nothing

        LicTimer.Enabled = False
        tmrChkCSV.Enabled = False

        n_Icon.Dispose()

    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Dim oAns As MsgBoxResult
        oAns = MsgBox("Do you want to terminate Privinor SQL now ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Privinor SQL " & mProductversion)

        If oAns = MsgBoxResult.Yes Then

            Dispose_Obj()
            End

        End If
    End Sub

#Region "Website and User manual"
    ''' <summary>
    ''' Used for web addresses, a mail link and the local PDF manual alike; any failure shows the
    ''' same browser message.
    ''' </summary>
    Private Sub OpenURL(ByVal URL As String)
        'Opening a web based URL
        On Error GoTo ErrHandler
        Process.Start(URL)
        Exit Sub
ErrHandler:
        MsgBox("Unable to start web browser ! Please check your internet connection or firewall setting.", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)

    End Sub
    Private Const DEVELOPER_SITE As String = "http://www.brightline.example"    'Developer website
    Private Const DEVELOPER_EMAIL As String = "mailto:support@brightline.example"    'Developer email
    Private Const CHK_PRODUCT_SITE As String = "http://www.brightline.example/privinor.html" 'Privinor website
    ''' <summary>
    ''' Minimum number of files the CSV folder must hold before a run or a header read starts; at 1,
    ''' any single file is enough.
    ''' </summary>
    Private Const CSV_MIN_FILE As Integer = 1

    Private Sub mnuWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWebsite.Click
        OpenURL(DEVELOPER_SITE)
    End Sub
    Private Sub mnuChkVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChkVersion.Click
        OpenURL(CHK_PRODUCT_SITE)
    End Sub
    Private Sub TechnicalSupportsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TechnicalSupportsToolStripMenuItem.Click
        OpenURL(DEVELOPER_EMAIL)
    End Sub
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
    End Sub

    ''' <summary>
    ''' Declared without a type, so it is an Object holding the manual path beside the executable;
    ''' the click handler checks that the file exists before opening it.
    ''' </summary>
    Private USER_MANUAL = Application.StartupPath & "\PrivinorSQL1910_UM_E.pdf" 'Privinor user manual
    Private Sub mnuUserManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserManual.Click
        If Not File.Exists(USER_MANUAL) Then
            MsgBox("Failed to open the Privinor SQL user manual.", MsgBoxStyle.Critical, "Privinor SQL " & mProductversion)
        Else
            OpenURL(USER_MANUAL)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Reads the live column names through a separate engine built from the current settings and
    ''' lists the non-empty ones, trimmed, one per line. A read failure and an empty result each get
    ''' their own message.
    ''' </summary>
    Private Sub mnuIco_ViewSQLTblCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIco_ViewSQLTblCol.Click
        Dim mSQL As New SQL1_engine

        Dim mCol As Array
        Dim mTmp As Object
        Dim msg As String = ""

        With mSQL
            .SQLServer = mSQL_setting.SQL_Server
            .SQLUser = mSQL_setting.SQL_User
            .SQLUserPsw = mSQL_setting.SQL_PSW
            .SQLType = mSQL_setting.SQL_type
            .DBName = mSQL_setting.SQL_db_path
            .DBTablename = mSQL_setting.SQL_tablename
            If .Read_SQLColName(mCol) <> 1 Then
                MsgBox("Failed to read the SQL table columns !", MsgBoxStyle.Critical, "Flatadata SQL error")
                mSQL = Nothing
                Exit Sub
            End If

            If mCol.Length < 1 Then
                MsgBox("Database table or column (" & .DBTablename & ") does not exist !", MsgBoxStyle.Information, "Privinor SQL")
            Else
                For Each mTmp In mCol
                    If mTmp <> "" Then
                        msg = msg & "  " & Trim(mTmp) & vbCr & vbLf
                    End If
                Next
                MsgBox("Table columns (" & .DBTablename & ") as in the SQL database :             " & vbCr & vbLf & vbCr & vbLf & msg, MsgBoxStyle.Information, "Privinor SQL")
            End If

        End With

        mSQL = Nothing


    End Sub

    ''' <summary>
    ''' Only a result of 1 counts as success, so the -2 that Test_DB_Connect returns on a runtime
    ''' error also shows the failure message.
    ''' </summary>
    Private Sub mnuIco_SQLConn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIco_SQLConn.Click
        Dim k_status As Integer = Test_DB_Connect()
        If k_status = 1 Then
            MsgBox("SQL database connection (" & mSQL_setting.SQL_db_path & ") is working properly.", MsgBoxStyle.Information, "Privinor SQL message")
        Else
            MsgBox("SQL database (" & mSQL_setting.SQL_db_path & ") connection failure." & vbCrLf & vbCrLf & "Please check the SQL server name, SQL server type, database and SQL login user are correct.", MsgBoxStyle.Critical, "Privinor SQL message")
        End If
    End Sub


    'Showing the engine is working and perhaps about to exceed limit (percentage method)
    Private Sub mSQLWorker_SQL_Version_QueryLimit(ByVal StatisticCount As Long, ByVal SQLTransactionMax As Long, ByVal mWarnType As Integer) Handles mSQLWorker.SQL_Version_Max
        'Warning percentage calculation
        If mWarnType = 1 Then
            ' Warning type 1 from the worker's query-limit event stops conversion and re-enables
            ' Start and Restart. Type 2 only warns with the share used so far, and other types are
            ' ignored.
            mStartConvert = False
            Show_TaskIcon_message(n_Icon, "The data conversion is stopped by License Detector." & vbCr & "Maximun SQL query allowed in LITE version is " & SQLTransactionMax & "." & vbCr & vbCr & "Upgrade LITE edition to FULL edition to enjoy the unlimited data query." & vbCr & vbCr & "Contact Brightline Software for more details.", ToolTipIcon.Warning, 50)

            Change_Icon(Application.StartupPath & "\stop.ico", n_Icon)
            n_Icon.Text = "Stopped - Privinor SQL " & mProductversion

            mnuStart.Enabled = True
            mnuStop.Enabled = False
            mnuRestart.Enabled = True

        ElseIf mWarnType = 2 Then
            'Calculation of the max sql query in percentage
            Dim maxT As Long = (StatisticCount / SQLTransactionMax) * 100

            ' maxT comes from floating division: 750 of 1000 gives 0.75, times 100 is 75, and the
            ' Double is then rounded into the Long shown here.
            Show_TaskIcon_message(n_Icon, "Warning: The data conversion has reached to " & maxT & "% usage...", ToolTipIcon.Warning, 50)

        End If

    End Sub

#Region "Shutdown, Restart and Upgrade Software"
    ''' <summary>
    ''' The single long-lived worker. WithEvents connects its insert, error, restart and query-limit
    ''' events to the handlers above. It is created with the form's fields, before the constructor
    ''' runs StartMain.
    ''' </summary>
    Private WithEvents mSQLWorker As New SQL1_engine 'New instance of SQL_engine
    ''' <summary>
    ''' Set by StartMain when start-up passes and by a restart request. tmrChkCSV_Tick clears it
    ''' once the initialization wait ends, or before rerunning StartMain.
    ''' </summary>
    Public mSQLTimer_active As Boolean = False
    ''' <summary>
    ''' Ticks counted so far in the initialization wait; reset to 0 whenever the wait is armed.
    ''' </summary>
    Public mSQLTmrWait As Integer = 0


    Private Sub mnuUpgrade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpgrade.Click

        Dim FormUpgr As New frmUpgrade
        FormUpgr.Show()

    End Sub


    ''' <summary>
    ''' Timer whose Elapsed event recomputes the edition; StartMain attaches the handler and leaves
    ''' the timer disabled.
    ''' </summary>
    Private LicTimer As New System.Timers.Timer

    Private Sub mnuAbout_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mnuAbout.MouseUp
        AboutSoft.Show()
    End Sub

    Private Sub LicenseAgreementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenseAgreementToolStripMenuItem.Click
        Dim FormLicAgree As New frmLicAgree
        FormLicAgree.Show()
    End Sub


    Private Sub mnuRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestart.Click
        If Restart_Privinor_engine() <> 1 Then
            Show_TaskIcon_message(n_Icon, "Failed to restart Privinor SQL engine...", ToolTipIcon.Warning, 30)
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, and "No" returns 1 so no failure balloon appears. "Yes" stops
    ''' conversion and arms the restart sequence for tmrChkCSV_Tick. That sequence is three ticks of
    ''' countdown, then Activate_Restart on the worker, then a fresh StartMain once the worker
    ''' reports code 400. The timer is enabled here because a failed start-up may have left it off.
    ''' </summary>
    Public Function Restart_Privinor_engine() As Integer
        On Error GoTo ErrHandler

        Dim oAns As MsgBoxResult

        oAns = MsgBox("Do you want to restart Flatadata SQL engine now ? ", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Restart Flatadata SQL")
        If oAns = MsgBoxResult.No Then
            'do nothing
            Return 1
        Else
            'show icons

            mnuStart.Checked = False
            mnuStop.Checked = False
            mnuRestart.Enabled = False
            mnuConfiguration.Checked = False
            'Set icon color to orange
            Change_Icon(Application.StartupPath & "\restart.ico", n_Icon)
            n_Icon.Text = "Restarting - Privinor SQL " & Application.ProductVersion

            mStartConvert = False
            mCountdown = 3              'Waiting for another 3 timer cycle
            mRestartSQLApp = 1          'trigger structure ready to exit SQL web engine
            mSQLTimer_active = True     'reinitialization SQL
            mSQLTmrWait = 0                 'SQL database initialization wait loop
            tmrChkCSV.Enabled = True

        End If

        Return 1
ErrHandler:
        Return -1
    End Function

    ''' <summary>
    ''' With 3, the first two ticks after arming only count mSQLTmrWait to 1 and 2; the third
    ''' reaches 3 and runs the table check.
    ''' </summary>
    Private Const SQL_INIT_WAIT As Integer = 3   'Timer cycles of database initialization wait

    ''' <summary>
    ''' Drives everything after start: a requested restart counts down and asks the worker, a
    ''' completed one runs StartMain again; after the initialization wait the table is checked
    ''' (the table wizard when it is missing and not created automatically) and, once conversion is
    ''' on, the worker gets its column list and Stop is offered; else, while conversion is on, the
    ''' watched folder goes to the worker.
    ''' </summary>
    Private Sub tmrChkCSV_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrChkCSV.Tick
        ' Branches are exclusive and checked in this order, so a pending restart blocks both the
        ' initialization wait and conversion.
        If mRestartSQLApp = 1 Then
            mCountdown -= 1
            If mCountdown <= 0 Then mSQLWorker.Activate_Restart()
        ElseIf mRestartSQLApp = 3 Then
            ' State 3 is consumed first. mSQLTimer_active is cleared before StartMain, so a
            ' failing start leaves the timer idle and a passing one sets it again.
            mRestartSQLApp = 0
            mSQLTimer_active = False
            StartMain()
        ElseIf mSQLTimer_active = True Then
            mSQLTmrWait += 1
            If mSQLTmrWait < SQL_INIT_WAIT Then Exit Sub
            mSQLTimer_active = False
            ' AndAlso calls Check_SQL_Tbl only when tblCreate is off, so its missing-table balloon
            ' appears only in that case.
            If mSQL_setting.tblCreate = False AndAlso Check_SQL_Tbl() = 2 Then
                CSV_tableCol_create(mOPE_setting.CSV_path)
                ' A CSV file's header becomes the expected columns both in memory and in
                ' SQLgen.xml before the wizard opens; conversion stays off on this path.
                mOPE_setting.CSV_Col = CSV_tblname
                Update_SQLCol_XML(CSV_tblname)
                frmTblWizard.Show()
            Else
                OnEvent_SQLTimer()
                If mStartConvert = True Then
                    ' The worker gets its expected column list only after the table check passed,
                    ' and Stop becomes available while Start stays disabled.
                    Select_tblCol()
                    mnuStop.Enabled = True
                End If
            End If
        ElseIf mStartConvert = True Then
            ' Reached only when no restart or initialization wait is pending.
            CSV_Exporting()
        End If
    End Sub

#End Region


End Class
#End Region
