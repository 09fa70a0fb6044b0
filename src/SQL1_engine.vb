Imports System.IO
Imports System.Threading
Imports System.Data.Common
Imports ADODB

''' <summary>
''' The SQL worker that every database job goes through: connection and table checks, table
''' creation, and the CSV conversion runs on worker threads. Every call opens its own ADO
''' connection and closes it again. SQLType 0 is SQL Express and 1 MS SQL; with any other type
''' every database call fails.
''' </summary>
Public Class SQL1_engine
    Public Event DB_Insert_Error(ByVal errID As Integer, ByVal ErrorNote As String)
    Public Event DB_Insert_write_completed(ByVal ThreadID As String, ByVal ExitCode As Integer)
    Public Event SQL_engine_restart_completed(ByVal rstCode As Integer)
    Public Event SQL_Version_Max(ByVal StatisticCount As Long, ByVal SQLTransactionMax As Long, ByVal mWarnType As Integer)

    Public Property SQLServer As String = ""
    Public Property SQLUser As String = ""
    Public Property SQLUserPsw As String = ""
    Public Property SQLType As Integer = 0
    Public Property DBName As String = ""
    Public Property DBTablename As String = ""
    Public Property OPCLog_directory As String = ""
    Public Property Backup_directory As String = ""
    ''' <summary>0 nothing, 1 copy, 2 move, 3 delete, for each file written.</summary>
    Public Property CSV_backup_option As Integer = 0
    ''' <summary>The edition: 0 LITE counts its queries against SQLQueryMax.</summary>
    Public Property SoftVersion As Integer = 0
    Public Property SQLQueryMax As Long = 0

    Private mQueryStopped As Boolean = False
    Private mDBConnected As Boolean = False
    ' Queries written while the program runs; nothing resets the count.
    Private mQueryCount As Long = 0
    Private mTableColumns() As String
    ' Three conversion slots, "csv1" to "csv3"; a slot is free again after Reset_Insert_Thread_status.
    Private mInsertThread(2) As Thread
    ' Files already taken by a run, by full name, with their last write time.
    Private mHandledFiles As New Dictionary(Of String, Date)

    Public ReadOnly Property SQLQuery_Stopped() As Boolean
        Get
            Return mQueryStopped
        End Get
    End Property

    Public ReadOnly Property DB_connected() As Boolean
        Get
            Return mDBConnected
        End Get
    End Property

    ''' <summary>
    ''' Nothing when the type is not supported or the connection does not open. An empty database
    ''' name connects to the server alone.
    ''' </summary>
    Private Function Open_Connection(ByVal Database As String) As Connection
        If SQLType <> 0 And SQLType <> 1 Then Return Nothing
        Dim mConnStr As New DbConnectionStringBuilder
        mConnStr("Provider") = "SQLOLEDB"
        mConnStr("Data Source") = SQLServer
        If Database <> "" Then mConnStr("Initial Catalog") = Database
        mConnStr("User ID") = SQLUser
        mConnStr("Password") = SQLUserPsw

        Dim mConn As New Connection
        Try
            mConn.Open(mConnStr.ConnectionString)
        Catch ex As Exception
            Return Nothing
        End Try
        Return mConn
    End Function

    Private Function Quote_Name(ByVal Name As String) As String
        Return "[" & Name.Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' 1 when a connection to DBName opens, 0 when it does not, -1 on error; DB_connected follows.
    ''' </summary>
    Public Function Test_DB_Connection() As Integer
        On Error GoTo ErrHandler
        Dim mConn As Connection = Open_Connection(DBName)

        mDBConnected = mConn IsNot Nothing
        If mDBConnected = False Then Return 0
        mConn.Close()
        Return 1
ErrHandler:
        mDBConnected = False
        Return -1
    End Function

    ''' <summary>
    ''' Creates DBName on the server; 1 on success, which also counts as connected.
    ''' </summary>
    Public Function Create_Database() As Integer
        If DBName = "" OrElse Execute_On("", "CREATE DATABASE " & Quote_Name(DBName)) <> 1 Then Return 0
        mDBConnected = True
        Return 1
    End Function

    Public Function Test_SQLTable_Available() As Integer
        Dim mCol As Array = Nothing
        If Read_SQLColName(mCol) = 1 AndAlso mCol.Length > 0 Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' 1 with the table's column names in their order, one entry a column; a missing table gives
    ''' an empty array. 0 when the columns can't be read.
    ''' </summary>
    Public Function Read_SQLColName(ByRef ColNames As Array) As Integer
        Dim mConn As Connection = Open_Connection(DBName)
        If mConn Is Nothing Then Return 0
        Try
            Dim mNames(-1) As String
            Dim rs As Recordset = mConn.OpenSchema(SchemaEnum.adSchemaColumns, New Object() {Nothing, Nothing, DBTablename, Nothing})
            Do Until rs.EOF
                Dim mPos As Integer = CInt(rs.Fields("ORDINAL_POSITION").Value)
                If mPos > mNames.Length Then ReDim Preserve mNames(mPos - 1)
                mNames(mPos - 1) = CStr(rs.Fields("COLUMN_NAME").Value)
                rs.MoveNext()
            Loop
            rs.Close()
            ColNames = mNames
            Return 1
        Catch ex As Exception
            Return 0
        Finally
            mConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Splits a comma list as frmSQLConverter.GetTableColumn does; 1, or 0 for "".
    ''' </summary>
    Public Function GetTableColumn(ByVal mColStr As String, ByRef mColName() As String) As Integer
        If mColStr = "" Then Return 0
        mColName = mColStr.Split(","c)
        For i As Integer = 0 To mColName.Length - 1
            If mColName(i).ToLower = "values" Then mColName(i) = Mid(mColName(i), 1, Len(mColName(i)) - 1)
        Next
        Return 1
    End Function

    ''' <summary>
    ''' Creates the table from the enabled entries: name, data type, NULL or NOT NULL.
    ''' </summary>
    Friend Function Create_table(ByVal Tablename As String, ByVal TblCol() As SQLTableColDef) As Integer
        Dim mCols As String = ""
        For Each mCol As SQLTableColDef In TblCol
            If mCol.Enable Then mCols &= ", " & Quote_Name(mCol.Name) & " " & mCol.DataType & If(mCol.AllowNulls, " NULL", " NOT NULL")
        Next
        If mCols = "" Then Return 0
        Return Exec_SQLCmd("CREATE TABLE " & Quote_Name(Tablename) & " (" & mCols.Substring(2) & ")")
    End Function

    ''' <summary>
    ''' The create-table command for these names, trimmed, each varchar(50) allowing nulls; "" when
    ''' there is none.
    ''' </summary>
    Public Function Build_TableColumnString(ByVal Tablename As String, ByVal ColNames() As String) As String
        Dim mCols As String = ""
        For Each mName As String In ColNames
            If mName.Trim <> "" Then mCols &= ", " & Quote_Name(mName.Trim) & " varchar(50) NULL"
        Next
        If mCols = "" Then Return ""
        Return "CREATE TABLE " & Quote_Name(Tablename) & " (" & mCols.Substring(2) & ")"
    End Function

    Public Function Exec_SQLCmd(ByVal SQLCmd As String) As Integer
        Return Execute_On(DBName, SQLCmd)
    End Function

    Private Function Execute_On(ByVal Database As String, ByVal SQLCmd As String) As Integer
        Dim mConn As Connection = Open_Connection(Database)
        If mConn Is Nothing Then Return 0
        Try
            mConn.Execute(SQLCmd)
            Return 1
        Catch ex As Exception
            Return 0
        Finally
            mConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' The columns later conversions write; 1, or 0 for none.
    ''' </summary>
    Public Function DB_CurrentTableColumns(ByVal ColNames() As String) As Integer
        If ColNames Is Nothing OrElse ColNames.Length = 0 Then Return 0
        mTableColumns = ColNames
        Return 1
    End Function

    Public Sub Reset_Insert_Thread_status(ByVal Index As Integer)
        mInsertThread(Index) = Nothing
    End Sub

    ''' <summary>
    ''' Starts one conversion run in a free slot; with none free nothing starts. Its events are
    ''' posted to the SynchronizationContext of the caller. After the LITE limit has stopped the
    ''' queries, nothing starts and the limit is raised again.
    ''' </summary>
    Public Sub Start_Open_CSV()
        If mQueryStopped Then
            RaiseEvent SQL_Version_Max(mQueryCount, SQLQueryMax, 1)
            Exit Sub
        End If
        Dim mContext As SynchronizationContext = SynchronizationContext.Current
        For mSlot As Integer = 0 To mInsertThread.Length - 1
            If mInsertThread(mSlot) Is Nothing Then
                Dim mName As String = "csv" & (mSlot + 1)
                mInsertThread(mSlot) = New Thread(Sub() Convert_CSV_Files(mName, mContext))
                mInsertThread(mSlot).IsBackground = True
                mInsertThread(mSlot).Start()
                Exit Sub
            End If
        Next
    End Sub

    Private Sub Post(ByVal mContext As SynchronizationContext, ByVal mRaise As SendOrPostCallback)
        If mContext Is Nothing Then
            mRaise(Nothing)
        Else
            mContext.Post(mRaise, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' True the first time a file is seen with this last write time.
    ''' </summary>
    Private Function Take_File(ByVal CSVFile As String) As Boolean
        Dim mStamp As Date = File.GetLastWriteTime(CSVFile)
        SyncLock mHandledFiles
            If mHandledFiles.ContainsKey(CSVFile) AndAlso mHandledFiles(CSVFile) = mStamp Then Return False
            mHandledFiles(CSVFile) = mStamp
        End SyncLock
        Return True
    End Function

    ''' <summary>
    ''' One run: exit code 0 when it wrote files, 1 after an error or the limit, 2 when no new file
    ''' was there.
    ''' </summary>
    Private Sub Convert_CSV_Files(ByVal ThreadName As String, ByVal mContext As SynchronizationContext)
        Dim mExitCode As Integer = 2
        Dim mConn As Connection = Nothing
        Try
            For Each mFile As String In Directory.GetFiles(OPCLog_directory)
                If Not Take_File(mFile) Then Continue For
                Dim mFileName As String = Path.GetFileName(mFile)
                If mExitCode = 2 Then mExitCode = 0
                If Not mFile.ToLower.EndsWith(".csv") Then
                    Post(mContext, Sub(s) RaiseEvent DB_Insert_Error(500, mFileName))
                    mExitCode = 1
                    Continue For
                End If
                If mConn Is Nothing Then mConn = Open_Connection(DBName)
                Dim mResult As Integer = Write_CSV_File(mConn, mFile, mContext)
                If mResult < 0 Then
                    mExitCode = 1
                    Exit For
                ElseIf mResult = 0 Then
                    mExitCode = 1
                    Continue For
                End If
                If Backup_CSV_File(mFile, mContext) <> 1 Then mExitCode = 1
                If SoftVersion = 0 And mQueryCount >= SQLQueryMax * 0.8 Then
                    Dim mCount As Long = mQueryCount
                    Post(mContext, Sub(s) RaiseEvent SQL_Version_Max(mCount, SQLQueryMax, 2))
                End If
            Next
        Catch ex As Exception
            mExitCode = 1
        Finally
            If mConn IsNot Nothing Then mConn.Close()
        End Try
        Post(mContext, Sub(s) RaiseEvent DB_Insert_write_completed(ThreadName, mExitCode))
    End Sub

    ''' <summary>
    ''' 1 when every row is written, 0 when the header does not fit the table (201), -1 when the
    ''' run must end: a failed insert (100) or the LITE limit.
    ''' </summary>
    Private Function Write_CSV_File(ByVal mConn As Connection, ByVal CSVFile As String, ByVal mContext As SynchronizationContext) As Integer
        Dim mFileName As String = Path.GetFileName(CSVFile)
        Dim mLines() As String = File.ReadAllLines(CSVFile)
        Dim mHeader() As String = If(mLines.Length > 0, mLines(0), "").Split(","c)
        Dim mColumns As Array = mTableColumns
        If mColumns Is Nothing AndAlso Read_SQLColName(mColumns) <> 1 Then mColumns = New String() {}

        Dim mColList As String = ""
        Dim mMarks As String = ""
        For Each mName As String In mHeader
            Dim mFound As Boolean = False
            For Each mCol As String In mColumns
                If mCol.Trim.ToLower = mName.Trim.ToLower Then mFound = True
            Next
            If mName.Trim = "" Or Not mFound Then
                Post(mContext, Sub(s) RaiseEvent DB_Insert_Error(201, mFileName))
                Return 0
            End If
            mColList &= ", " & Quote_Name(mName.Trim)
            mMarks &= ", ?"
        Next

        Dim mCmd As New Command
        mCmd.ActiveConnection = mConn
        mCmd.CommandText = "INSERT INTO " & Quote_Name(DBTablename) & " (" & mColList.Substring(2) & ") VALUES (" & mMarks.Substring(2) & ")"
        For mLine As Integer = 1 To mLines.Length - 1
            If mLines(mLine).Trim = "" Then Continue For
            If SoftVersion = 0 And mQueryCount >= SQLQueryMax Then
                mQueryStopped = True
                Dim mCount As Long = mQueryCount
                Post(mContext, Sub(s) RaiseEvent SQL_Version_Max(mCount, SQLQueryMax, 1))
                Return -1
            End If
            Dim mFields() As String = mLines(mLine).Split(","c)
            Dim mValues(mHeader.Length - 1) As Object
            For i As Integer = 0 To mHeader.Length - 1
                If i < mFields.Length AndAlso mFields(i) <> "" Then mValues(i) = mFields(i)
            Next
            Try
                mCmd.Execute(Nothing, mValues)
            Catch ex As Exception
                mDBConnected = False
                Post(mContext, Sub(s) RaiseEvent DB_Insert_Error(100, mFileName))
                Return -1
            End Try
            mQueryCount += 1
            SQLUsageNow = mQueryCount
        Next
        Return 1
    End Function

    ''' <summary>
    ''' Copies (1), moves, replacing a file of that name (2), or deletes (3) a written file; 1 when
    ''' done, 0 after its error (300, 301, 302).
    ''' </summary>
    Private Function Backup_CSV_File(ByVal CSVFile As String, ByVal mContext As SynchronizationContext) As Integer
        Dim mFileName As String = Path.GetFileName(CSVFile)
        Dim mTarget As String = Path.Combine(Backup_directory, mFileName)
        Try
            Select Case CSV_backup_option
                Case 1
                    File.Copy(CSVFile, mTarget, True)
                Case 2
                    If File.Exists(mTarget) Then File.Delete(mTarget)
                    File.Move(CSVFile, mTarget)
                Case 3
                    File.Delete(CSVFile)
            End Select
        Catch ex As Exception
            Dim mCode As Integer = 299 + CSV_backup_option
            Post(mContext, Sub(s) RaiseEvent DB_Insert_Error(mCode, mFileName))
            Return 0
        End Try
        Return 1
    End Function

    ''' <summary>
    ''' Clears the LITE stop and the connection state, not the count, and raises
    ''' SQL_engine_restart_completed(400). 0 while a conversion thread still runs, -1 on error; the
    ''' event carries the same code.
    ''' </summary>
    Public Function Activate_Restart() As Integer
        On Error GoTo ErrHandler
        For Each mThread As Thread In mInsertThread
            If mThread IsNot Nothing AndAlso mThread.IsAlive Then
                RaiseEvent SQL_engine_restart_completed(0)
                Return 0
            End If
        Next
        mQueryStopped = False
        mDBConnected = False
        mTableColumns = Nothing
        RaiseEvent SQL_engine_restart_completed(400)
        Return 1
ErrHandler:
        RaiseEvent SQL_engine_restart_completed(-1)
        Return -1
    End Function
End Class
