''' <summary>
''' Keeps a list of table column definitions (name, data type, nullability and an enabled flag) in
''' the SQLTblColSetting array, and checks each data type against a fixed list for the selected
''' database type. SQL_DB_Type must be set first, because it fills that list. Until then the list
''' entries are Nothing, so every type check fails. Add_SQLCol and Edit_SQLCol first check the type
''' with Is_DataType_Ok, then the bracketed size with ColumnArray_Analysis, then name uniqueness
''' with Is_SQL_Col_Existed. After a successful add or delete the array holds one spare row past the
''' caller's MemoryUsed count, and the caller passes that count back on each call. MoveUp and
''' MoveDown swap neighbouring rows, and mSQLMemCounter backs SQLColEmpty.
''' </summary>
Public Class SQLTableCol
    ''' <summary>
    ''' Result of the last emptiness check; SQLColEmpty recomputes it on every read, and Add_SQLCol
    ''' and ClearData also set it.
    ''' </summary>
    Private mSQLTblEmpty As Boolean = False
    ''' <summary>
    ''' Highest row index that Add_SQLCol may fill and that Edit_SQLCol, MoveUp and MoveDown may
    ''' touch.
    ''' </summary>
    Private mSQLColMAX As Integer = 0
    ''' <summary>
    ''' Row count last reported back through MemoryUsed; zero means SQLColEmpty reads True.
    ''' </summary>
    Private mSQLMemCounter As Integer = 0
    Private mBusy As Boolean = False
    ''' <summary>
    ''' Database type code; only code 0 has a type list, so codes 1 and 2 make SQL_DB_Type report a
    ''' failure.
    ''' </summary>
    Private mDBType As Integer = 0
    ''' <summary>
    ''' While set, Add_SQLCol, Edit_SQLCol, Delete_SQLCol, MoveUp and MoveDown refuse to change rows
    ''' and return -2 once their argument checks pass.
    ''' </summary>
    Private mDataTypeFail As Boolean = False
    ' to hold sql 2000 databtype
    Private SQLExpress_DataType(24) As String

    Public Property SQL_DB_Type() As Integer
        Get
            SQL_DB_Type = mDBType
        End Get
        Set(ByVal value As Integer)
            mDBType = value
            ' reinitialize the data type
            If Get_SQLDataType(mDBType) <> 1 Then
                mDataTypeFail = True
                MsgBox("Failed to get the SQL datatype !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
            Else
                mDataTypeFail = False
            End If
        End Set
    End Property

    Public ReadOnly Property DataType_Error() As Boolean
        Get
            DataType_Error = mDataTypeFail
        End Get
    End Property

    Public Property MaxSQLCol() As Integer
        Get
            MaxSQLCol = mSQLColMAX
        End Get
        Set(ByVal value As Integer)
            mSQLColMAX = value
        End Set
    End Property
    Public ReadOnly Property Busy() As Boolean
        Get
            Busy = mBusy
        End Get
    End Property
    Public ReadOnly Property SQLColEmpty() As Boolean
        Get
            ' Recomputed from mSQLMemCounter on every read, so it follows the count left by the
            ' last Add_SQLCol, Delete_SQLCol or ClearData.
            mSQLTblEmpty = Check_Mem_empty()
            SQLColEmpty = mSQLTblEmpty
        End Get
    End Property

    Private Function Check_Mem_empty() As Boolean
        If mSQLMemCounter > 0 Then
            Check_Mem_empty = False
        Else
            Check_Mem_empty = True
        End If
    End Function

    ''' <summary>
    ''' Returns 1 when the type name matches a list entry for DbType, and 0 for empty text, a sized
    ''' type without both brackets, or no match. Returns -1 on a runtime error, such as a list that
    ''' was never filled.
    ''' </summary>
    Private Function Is_DataType_Ok(ByVal ColumnDataType As String, ByVal DbType As Integer) As Integer
        ' check of data type selected exist in the list provided by DB type,
        ' for ARRAY the size has not compare
        On Error GoTo PROC_ERR

        Dim sTypeTmp As String
        Dim i As Integer

        Is_DataType_Ok = 0
        If ColumnDataType = "" Then Exit Function
        ' For a sized type such as "nvarchar(20)", only "nvarchar" is compared, so any size passes
        ' here.
        If Is_ArrayCol(ColumnDataType) = 1 Then
            ' take the part before "(" bracket

            Dim SBracket, EBracket As Integer
            SBracket = InStr(ColumnDataType, "(")
            EBracket = InStr(ColumnDataType, ")")

            If EBracket <= 0 Or SBracket <= 0 Then Exit Function
            ' Example: in "decimal(10,2)" the "(" is at position 8, so Left takes 7 characters and
            ' gives "decimal".
            sTypeTmp = Left(ColumnDataType, SBracket - 1)
        Else
            sTypeTmp = ColumnDataType
        End If

        ' ADD MORE RDBMS HERE
        ' for SQL Express
        If DbType = 0 Then
            For i = 0 To SQLExpress_DataType.Length - 1
                ' The name must equal a list entry's name before "(", so "int" passes and "in"
                ' does not. For sized types the size is left to ColumnArray_Analysis.
                If Split(SQLExpress_DataType(i).ToLower, "(")(0) = sTypeTmp.ToLower Then
                    Is_DataType_Ok = 1
                    Exit Function
                End If
            Next i
            Exit Function

            ' for access
        ElseIf DbType = 1 Then
            Exit Function

            ' for my sql
        ElseIf DbType = 2 Then

        Else
            Exit Function
        End If
        Exit Function
    PROC_ERR:
        Is_DataType_Ok = -1
    End Function


    ''' <summary>
    ''' Gives the caller the type list for the current database type through the ByRef argument.
    ''' Returns 1 for code 0, 0 for other codes and -1 on error.
    ''' </summary>
    Public Function Read_DataTypeVar(ByRef mDataTypeMemory() As String) As Integer
        On Error GoTo PROC_ERR
        Read_DataTypeVar = 0
        If mDBType = 0 Then
            ' Array assignment hands over the same array object, so changes the caller makes
            ' through it also change this class's list.
            mDataTypeMemory = SQLExpress_DataType
            Read_DataTypeVar = 1

        ElseIf mDBType = 1 Then
            Exit Function
        ElseIf mDBType = 2 Then

        Else
            Exit Function

        End If
        Exit Function

PROC_ERR:
        Read_DataTypeVar = -1

    End Function


    ''' <summary>
    ''' Returns 1 when the text contains any of the sized type words anywhere, ignoring case; "char"
    ''' also matches inside "nchar", "varchar" and "nvarchar". Returns 0 otherwise and -1 on error.
    ''' </summary>
    Private Function Is_ArrayCol(ByVal ColName As String) As Integer
        On Error GoTo PROC_ERR
        Is_ArrayCol = 0
        If ColName = "" Then Exit Function

        If (InStr(ColName.ToLower, "binary") > 0) Or (InStr(ColName.ToLower, "decimal") > 0) Or (InStr(ColName.ToLower, "nchar") > 0) Or (InStr(ColName.ToLower, "numeric") > 0) Or (InStr(ColName.ToLower, "nvarchar") > 0) Or (InStr(ColName.ToLower, "varbinary") > 0) Or (InStr(ColName.ToLower, "varchar") > 0) Or (InStr(ColName.ToLower, "char") > 0) Then
            Is_ArrayCol = 1
        End If
        Exit Function
PROC_ERR:
        Is_ArrayCol = -1
    End Function


    ''' <summary>
    ''' Returns 1 at once for types without a size word. Returns 0 when the text before "(" is empty
    ''' or is a word not handled below, and -3 when Is_ArrayCol fails.
    ''' </summary>
    Private Function ColumnArray_Analysis(ByVal Col_DataType As String) As Integer
        ' return 1 for ok
        ' return -2 for not define array value
        ' return -4 for back bracket with no front bracket
        ' return -5 for wrong character inside bracket
        ' return -6 for out of range number inside bracket
        ' Is_DataType_ok should be call before this function

        On Error GoTo PROC_ERR
        Dim s1 As String
        Dim s2 As String
        Dim s3 As String
        Dim i As Integer
        Dim i2 As Integer
        ColumnArray_Analysis = 0

        If Col_DataType = "" Then
            ColumnArray_Analysis = -2
            Exit Function
        End If

        s1 = Trim(Col_DataType.ToLower)
        ' check if the col_datatype is array, is_datatype_ok was assumed called
        i = Is_ArrayCol(s1)
        If i < 0 Then
            ColumnArray_Analysis = -3
            Exit Function
        ElseIf i = 0 Then
            ColumnArray_Analysis = 1
            Exit Function
        End If

        i = InStr(s1, "(")
        i2 = InStr(s1, ")")
        ' Both brackets must be present; if either is missing the result is -4.
        If (i > 0) And (i2 > 0) Then
            ' take the part before "(" bracket
            s2 = Left(s1, i - 1)
            If s2 = "" Then
                Exit Function
            Else
                s2 = Trim(s2.ToLower)
            End If
            ' select the data_type
            If (s2 = "binary") Or (s2 = "char") Or (s2 = "nchar") Or (s2 = "nvarchar") Or (s2 = "varbinary") Or (s2 = "varchar") Then
                ' get the value "(" "10" ")"
                s2 = Right(s1, s1.Length - i)
                ' get value "10"
                s2 = Left(s2, s2.Length - 1)
                If Not IsNumeric(s2) Then
                    ColumnArray_Analysis = -5
                    Exit Function
                End If
                ' Int drops any fraction, so "10.7" is checked as 10.
                i = CType(Int(s2), Integer)
                If i <= 0 Or i > 100 Then
                    ColumnArray_Analysis = -6
                    Exit Function
                End If
                'ask it as numeric(10,0)
            ElseIf (s2 = "decimal") Or (s2 = "numeric") Then
                Dim CoveredStr As String
                'get the value "(10,0)"
                s2 = Right(s1, s1.Length - i)
                'get the value "10,0"
                CoveredStr = Left(s2, s2.Length - 1)
                ' "," exist at ?
                i = InStr(CoveredStr, ",")
                If i <= 0 Then
                    ColumnArray_Analysis = -5
                    Exit Function
                Else
                    ' s2 = "0"
                    s2 = Right(CoveredStr, CoveredStr.Length - i)
                    ' s3 = "10"
                    s3 = Left(CoveredStr, i - 1)
                End If
                ' An empty part, as in "decimal(18,)" or "decimal(,2)", gives -5.
                If (s2 = "") Or (s3 = "") Then
                    ColumnArray_Analysis = -5
                    Exit Function
                End If
                If Not (IsNumeric(s2)) Or Not (IsNumeric(s3)) Then
                    ColumnArray_Analysis = -5
                    Exit Function
                End If
                Dim i3 As Integer
                ' convert s2 = "0" to integer
                i = CType(Int(s2), Integer)
                ' convert s3 = "10" to integer
                i3 = CType(Int(s3), Integer)

                ' Scale may be 0 to 100 and precision 1 to 100, with the scale at most the
                ' precision, so the default decimal(18,0) passes.
                If ((i < 0) Or (i > 100)) Or ((i3 <= 0) Or (i3 > 100)) Or (i > i3) Then
                    ColumnArray_Analysis = -6
                    Exit Function
                End If
            Else
                Exit Function
            End If
        Else
            ColumnArray_Analysis = -4
            Exit Function
        End If
        ' Reached only after the size check for a binary/char-like type or a decimal/numeric type
        ' has passed.
        ColumnArray_Analysis = 1
        Exit Function
PROC_ERR:
        ColumnArray_Analysis = -1
    End Function

    ''' <summary>
    ''' Fills the type list for code 0 and returns 1; any other code leaves the list untouched and
    ''' returns 0.
    ''' </summary>
    Private Function Get_SQLDataType(ByVal DbType As Integer) As Integer
        ' return 1 if ok
        Dim v As Integer = 0
        Get_SQLDataType = 0
        If DbType = 0 Then
            SQLExpress_DataType(0) = "bigint"
            SQLExpress_DataType(1) = "binary(50)"
            SQLExpress_DataType(2) = "bit"
            SQLExpress_DataType(3) = "char(10)"
            SQLExpress_DataType(4) = "datetime"
            SQLExpress_DataType(5) = "decimal(18,0)"
            SQLExpress_DataType(6) = "float"
            SQLExpress_DataType(7) = "image"
            SQLExpress_DataType(8) = "int"
            SQLExpress_DataType(9) = "money"
            SQLExpress_DataType(10) = "nchar(50)"
            SQLExpress_DataType(11) = "ntext"
            SQLExpress_DataType(12) = "numeric(18,0)"
            SQLExpress_DataType(13) = "nvarchar(50)"
            SQLExpress_DataType(14) = "real"
            SQLExpress_DataType(15) = "smalldatetime"
            SQLExpress_DataType(16) = "smallint"
            SQLExpress_DataType(17) = "smallmoney"
            SQLExpress_DataType(18) = "text"
            SQLExpress_DataType(19) = "timestamp"
            SQLExpress_DataType(20) = "tinyint"
            SQLExpress_DataType(21) = "float"
            SQLExpress_DataType(22) = "varbinary(50)"
            SQLExpress_DataType(23) = "varchar(50)"
            SQLExpress_DataType(24) = "xml"
            v = 1

        ElseIf DbType = 1 Then

        ElseIf DbType = 2 Then

        End If
        Get_SQLDataType = v
    End Function

    ''' <summary>
    ''' Swaps row SelectedIndex with the row below it and returns 1. Returns 0 when the index is
    ''' negative, above mSQLColMAX, or has no used row below it, and -2 on type list failure.
    ''' </summary>
    Public Function MoveDown(ByVal SelectedIndex As Integer, ByVal MemoryUsed As Integer) As Integer
        Dim i As Integer
        Dim EnableTemp As Boolean
        Dim AllowNullTemp As Boolean
        Dim DataTypeTemp As String
        Dim NameTemp As String

        i = SelectedIndex
        NameTemp = ""
        DataTypeTemp = ""
        EnableTemp = False
        AllowNullTemp = False
        MoveDown = 0
        ' sanity check
        If i > mSQLColMAX Or i >= MemoryUsed - 1 Or i < 0 Then Exit Function
        If mDataTypeFail Then
            MoveDown = -2
            Exit Function
        Else
            ' move down
            ' copy old one to temp
            AllowNullTemp = SQLTblColSetting(i).AllowNulls
            DataTypeTemp = SQLTblColSetting(i).DataType
            EnableTemp = SQLTblColSetting(i).Enable
            NameTemp = SQLTblColSetting(i).Name

            ' copy selected one to new place
            SQLTblColSetting(i).AllowNulls = SQLTblColSetting(i + 1).AllowNulls
            SQLTblColSetting(i).DataType = SQLTblColSetting(i + 1).DataType
            SQLTblColSetting(i).Enable = SQLTblColSetting(i + 1).Enable
            SQLTblColSetting(i).Name = SQLTblColSetting(i + 1).Name

            ' copy old one to replace
            SQLTblColSetting(i + 1).AllowNulls = AllowNullTemp
            SQLTblColSetting(i + 1).DataType = DataTypeTemp
            SQLTblColSetting(i + 1).Enable = EnableTemp
            SQLTblColSetting(i + 1).Name = NameTemp
            MoveDown = 1

        End If
    End Function
    ''' <summary>
    ''' Swaps row SelectedIndex with the row above it. Row 0 is refused, and with MemoryUsed 3 only
    ''' rows 1 and 2 can move up.
    ''' </summary>
    Public Function MoveUp(ByVal SelectedIndex As Integer, ByVal MemoryUsed As Integer) As Integer
        Dim i As Integer
        Dim EnableTemp As Boolean
        Dim AllowNullTemp As Boolean
        Dim DataTypeTemp As String
        Dim NameTemp As String

        i = SelectedIndex
        NameTemp = ""
        DataTypeTemp = ""
        EnableTemp = False
        AllowNullTemp = False
        MoveUp = 0
        ' sanity check
        If i > mSQLColMAX Or i >= MemoryUsed Or i <= 0 Then Exit Function
        If mDataTypeFail Then
            MoveUp = -2
            Exit Function
        Else
            ' move up
            ' copy old one to temp
            AllowNullTemp = SQLTblColSetting(i).AllowNulls
            DataTypeTemp = SQLTblColSetting(i).DataType
            EnableTemp = SQLTblColSetting(i).Enable
            NameTemp = SQLTblColSetting(i).Name

            ' copy selected one to new place
            SQLTblColSetting(i).AllowNulls = SQLTblColSetting(i - 1).AllowNulls
            SQLTblColSetting(i).DataType = SQLTblColSetting(i - 1).DataType
            SQLTblColSetting(i).Enable = SQLTblColSetting(i - 1).Enable
            SQLTblColSetting(i).Name = SQLTblColSetting(i - 1).Name

            ' copy old one to replace
            SQLTblColSetting(i - 1).AllowNulls = AllowNullTemp
            SQLTblColSetting(i - 1).DataType = DataTypeTemp
            SQLTblColSetting(i - 1).Enable = EnableTemp
            SQLTblColSetting(i - 1).Name = NameTemp
            MoveUp = 1
        End If
    End Function

    ''' <summary>
    ''' Resets every element of the passed array and sets both counts to zero. An array of length 0
    ''' or 1 is left as it is, and 1 is still returned. Rows are reset with AllowNulls True, and the
    ''' type list failure flag is not checked here.
    ''' </summary>
    Public Function ClearData(ByRef MemoryUsed As Integer, ByRef SQLTbl_temp As Array) As Integer
        Dim i As Integer = 0
        ' null all temp item
        ClearData = 0
        If SQLTbl_temp.Length <= 1 Then
            ' ask busy true
            ClearData = 1
        Else
            mBusy = True
            ' Members are reached by late binding on Array, so each element must expose
            ' AllowNulls, DataType, Enable and Name.
            For i = 0 To SQLTbl_temp.Length - 1
                SQLTbl_temp(i).AllowNulls = True
                SQLTbl_temp(i).DataType = ""
                SQLTbl_temp(i).Enable = False
                SQLTbl_temp(i).Name = ""
            Next
            mSQLMemCounter = 0
            MemoryUsed = 0
            mSQLTblEmpty = True
            ClearData = 1
            mBusy = False
        End If
    End Function

    ''' <summary>
    ''' Returns 1 when the row is stored, 2 when the next index is beyond mSQLColMAX, 3 when the
    ''' name already exists ignoring case, and 0 for empty input or a failed lookup. Returns -2 on
    ''' type list failure, -3 for an unknown type, -4 for a bad size, and -1 on a runtime error.
    ''' </summary>
    Public Function Add_SQLCol(ByVal ColumnName As String, ByVal ColumnDataType As String, ByVal AllowNulls As Boolean, ByRef MemoryUsed As Integer) As Integer
        On Error GoTo PROC_ERR

        Dim i As Integer
        Add_SQLCol = 0

        If ColumnName = "" Or ColumnDataType = "" Then
            ' not enough info
            Exit Function
        End If
        If mDataTypeFail Then
            Add_SQLCol = -2
            Exit Function
        End If

        mBusy = True
        i = Is_DataType_Ok(ColumnDataType, mDBType)
        If i <> 1 Then
            Add_SQLCol = -3
            mBusy = False
            Exit Function
        End If
        ' Runs after Is_DataType_Ok has accepted the base type, as ColumnArray_Analysis expects.
        i = ColumnArray_Analysis(ColumnDataType)
        If i <> 1 Then
            Add_SQLCol = -4
            mBusy = False
            Exit Function
        End If


        i = Is_SQL_Col_Existed(ColumnName, MemoryUsed, SQLTblColSetting)
        ' Only -3 (name not found) lets the add go on.
        If i = -2 Or i = -1 Then
            mBusy = False
            Exit Function

        ElseIf i >= 0 Then
            Add_SQLCol = 3
            mBusy = False
            Exit Function
        End If

        ' still OK to release one new col
        ' Mem Used + 1  will get a correct column index var.
        mSQLMemCounter = MemoryUsed

        ' MemoryUsed is the next free index. Example: after two adds it is 2, rows 0 and 1 are
        ' used, and row 2 is the spare.
        If mSQLMemCounter <= mSQLColMAX Then
            ' Grows the array so one spare row stays after the new one: storing at index 2 makes
            ' the upper bound 3.
            ReDim Preserve SQLTblColSetting(mSQLMemCounter + 1)
            ' check if the index still in screen,
            ' if < 0 means that the Sql table column number had been reduced by user
            ' if more = this column not exist, so untouch the memory use
            ' if less = column reduce but still under the screen col number
            If Not SQLTblColSetting(mSQLMemCounter).Enable Then
                ' check if the col is free or not
                SQLTblColSetting(mSQLMemCounter).AllowNulls = AllowNulls
                SQLTblColSetting(mSQLMemCounter).DataType = ColumnDataType
                SQLTblColSetting(mSQLMemCounter).Enable = True
                SQLTblColSetting(mSQLMemCounter).Name = ColumnName
            End If
            mSQLTblEmpty = False
            Add_SQLCol = 1
        Else
            ' The column is not stored and the array keeps its length, so MemoryUsed stays.
            mSQLTblEmpty = False
            Add_SQLCol = 2
        End If
        ' return memory used count = bound, and keep it for SQLColEmpty
        MemoryUsed = SQLTblColSetting.Length - 1
        mSQLMemCounter = MemoryUsed
        mBusy = False

        Exit Function
PROC_ERR:
        mBusy = False
        Add_SQLCol = -1
    End Function

    ''' <summary>
    ''' Returns the index of the first enabled row whose name matches, -3 when none matches, -2 for
    ''' an empty name or type list failure, and -1 on error. Only rows 0 to MemoryUsed - 1 are
    ''' searched, so the spare row is never examined.
    ''' </summary>
    Private Function Is_SQL_Col_Existed(ByVal ColumnName As String, ByRef MemoryUsed As Integer, ByRef SQLTbl_temp As Array) As Integer
        On Error GoTo PROC_ERR
        Dim i As Integer = 0
        Is_SQL_Col_Existed = -2
        ' sanity check
        If ColumnName = "" Then Exit Function
        If mDataTypeFail Then
            Is_SQL_Col_Existed = -2
            Exit Function
        End If

        ' not exist
        Is_SQL_Col_Existed = -3
        mBusy = True

        For i = 0 To MemoryUsed - 1
            ' AndAlso skips the name of a disabled row, which may be Nothing (a gap in the
            ' configured column tags). Names are compared without case, so "ID" and "id" are the
            ' same column.
            If (SQLTbl_temp(i).Enable AndAlso SQLTbl_temp(i).Name.ToLower = ColumnName.ToLower) Then
                Is_SQL_Col_Existed = i
                Exit For
            End If
        Next i
        mBusy = False
        Exit Function
PROC_ERR:
        mBusy = False
        Is_SQL_Col_Existed = -1
    End Function

    ''' <summary>
    ''' Removes the enabled, named row at ColumnIndex by looking it up again by name and shifting
    ''' later rows up. Returns 1 on success, 0 when the row is disabled or unnamed or the lookup
    ''' fails, -2 on type list failure, and -1 on error, such as an index past the array.
    ''' </summary>
    Public Function Delete_SQLCol(ByVal ColumnIndex As Integer, ByRef MemoryUsed As Integer) As Integer
        On Error GoTo PROC_ERR
        Dim i As Integer = 0
        Dim ColName As String = ""
        Delete_SQLCol = 0

        If ColumnIndex < 0 Then
            Exit Function
        End If
        If mDataTypeFail Then
            Delete_SQLCol = -2
            Exit Function
        End If

        mBusy = True
        If SQLTblColSetting(ColumnIndex).Enable And SQLTblColSetting(ColumnIndex).Name <> "" Then
            ColName = SQLTblColSetting(ColumnIndex).Name
        Else
            mBusy = False
            Exit Function
        End If


        mSQLMemCounter = MemoryUsed
        i = Is_SQL_Col_Existed(ColName, mSQLMemCounter, SQLTblColSetting)

        If i = -2 Or i = -1 Then
            mBusy = False
            Exit Function

        ElseIf (i >= 0 AndAlso SQLTblColSetting(i).Enable = True And SQLTblColSetting(i).Name = ColName) Then
            If DeleteCol_Refresh_memory(i, mSQLMemCounter) = 1 Then
                ' The array shrank by one row, so MemoryUsed drops by one, e.g. from 3 to 2.
                MemoryUsed = SQLTblColSetting.Length - 1
                mSQLMemCounter = MemoryUsed
                Delete_SQLCol = 1
            End If
        End If
        mBusy = False

        Exit Function
PROC_ERR:
        mBusy = False
        Delete_SQLCol = -1
    End Function

    ''' <summary>
    ''' Clears the deleted row, copies each later enabled row one place up, blanks the last used
    ''' row, and trims the array to upper bound MemoryUsed - 1. Example: with MemoryUsed 3, deleting
    ''' row 1 moves row 2 into row 1, clears row 2 and shrinks the array from 4 rows to 3, so row 2
    ''' becomes the new spare.
    ''' </summary>
    Private Function DeleteCol_Refresh_memory(ByVal StartMemIndex As Integer, ByVal MemoryUsed As Integer) As Integer
        ' this is used when delete any col
        On Error GoTo PROC_ERR
        Dim i As Integer = 0
        DeleteCol_Refresh_memory = 0
        ' sanity check, this will be taken care by ColDelete Function

        SQLTblColSetting(StartMemIndex).AllowNulls = False
        SQLTblColSetting(StartMemIndex).DataType = ""
        SQLTblColSetting(StartMemIndex).Enable = False
        SQLTblColSetting(StartMemIndex).Name = ""

        For i = StartMemIndex To MemoryUsed - 1
            ' The last pass reads the spare row at index MemoryUsed, which is disabled, so nothing
            ' is copied from it.
            If SQLTblColSetting(i + 1).Enable Then
                SQLTblColSetting(i).AllowNulls = SQLTblColSetting(i + 1).AllowNulls
                SQLTblColSetting(i).DataType = SQLTblColSetting(i + 1).DataType
                SQLTblColSetting(i).Enable = SQLTblColSetting(i + 1).Enable
                SQLTblColSetting(i).Name = SQLTblColSetting(i + 1).Name

            End If
        Next i

        SQLTblColSetting(MemoryUsed - 1).AllowNulls = False
        SQLTblColSetting(MemoryUsed - 1).DataType = ""
        SQLTblColSetting(MemoryUsed - 1).Enable = False
        SQLTblColSetting(MemoryUsed - 1).Name = ""
        ' ReDim Preserve keeps rows 0 to MemoryUsed - 1 and drops the old spare row.
        ReDim Preserve SQLTblColSetting(MemoryUsed - 1)
        DeleteCol_Refresh_memory = 1
        Exit Function
PROC_ERR:
        DeleteCol_Refresh_memory = -1
    End Function

    ''' <summary>
    ''' Changes the name, type and nullability of the enabled row at Columnindex and returns 1.
    ''' Returns 2 when the row is disabled or beyond mSQLColMAX, and 0 for missing input or when the
    ''' new name belongs to another row. Returns -3 for a bad type or size, -2 on type list failure
    ''' and -1 on error.
    ''' </summary>
    Public Function Edit_SQLCol(ByVal Columnindex As Integer, ByVal ColumnDataType As String, ByVal AllowNulls As Boolean, ByVal ColumnDataName As String, ByRef MemoryUsed As Integer) As Integer
        On Error GoTo PROC_ERR
        Dim i As Integer
        Edit_SQLCol = 0
        If Columnindex < 0 Or ColumnDataType = "" Or ColumnDataName = "" Then
            ' not enough info
            Exit Function
        End If
        If mDataTypeFail Then
            Edit_SQLCol = -2
            Exit Function
        End If

        mBusy = True
        i = Is_DataType_Ok(ColumnDataType, mDBType)
        ' Unlike Add_SQLCol, a bad size also gives -3; OrElse skips the size check when the type
        ' itself fails.
        If i <> 1 OrElse ColumnArray_Analysis(ColumnDataType) <> 1 Then
            Edit_SQLCol = -3
            mBusy = False
            Exit Function
        End If

        i = Is_SQL_Col_Existed(ColumnDataName, MemoryUsed, SQLTblColSetting)
        If i = -2 Or i = -1 Then
            mBusy = False
            Exit Function
        ElseIf i >= 0 Then
            ' A match on the same row is allowed, so a row can keep its name or change only its
            ' case.
            If i <> Columnindex Then
                mBusy = False
                Exit Function
            End If
        End If

        ' "And" evaluates both tests, so an index past the array raises an error and returns -1
        ' through PROC_ERR rather than 2.
        If SQLTblColSetting(Columnindex).Enable And Columnindex <= mSQLColMAX Then
            ' check if the col is free or not
            If ColumnDataName <> SQLTblColSetting(Columnindex).Name Then
                SQLTblColSetting(Columnindex).Name = ColumnDataName
            End If
            SQLTblColSetting(Columnindex).AllowNulls = AllowNulls
            SQLTblColSetting(Columnindex).DataType = ColumnDataType
            Edit_SQLCol = 1
        Else
            Edit_SQLCol = 2

        End If
        mBusy = False
        Exit Function
PROC_ERR:
        mBusy = False
        Edit_SQLCol = -1
    End Function
End Class
