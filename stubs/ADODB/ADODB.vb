' Stand-in for ADO (Microsoft ActiveX Data Objects, COM) and for the SQL Server behind it, neither
' of which this machine has. It holds only the ADO members SQL1_engine calls, with ADO's own enum
' values, and hands every call on to a MariaDB server through MySql.Data. The SQL Server
' connection string's Data Source ("host", "host,port" or "host\instance") and Initial Catalog
' name the MariaDB server and database. T-SQL [name] quoting, ? parameters and the SQL Server
' data types MariaDB lacks are translated on the way.

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Enum SchemaEnum
    adSchemaColumns = 4
End Enum

Public Class Connection
    Private mConn As MySqlConnection
    Private mTimeout As Integer = 15

    Public Property ConnectionTimeout() As Integer
        Get
            Return mTimeout
        End Get
        Set(ByVal value As Integer)
            mTimeout = value
        End Set
    End Property

    Public ReadOnly Property State() As Integer
        Get
            If mConn IsNot Nothing AndAlso mConn.State = Data.ConnectionState.Open Then Return ObjectStateEnum.adStateOpen
            Return ObjectStateEnum.adStateClosed
        End Get
    End Property

    Friend ReadOnly Property Native() As MySqlConnection
        Get
            Return mConn
        End Get
    End Property

    Public Sub Open(ByVal ConnectionString As String)
        Dim ado As New DbConnectionStringBuilder
        ado.ConnectionString = ConnectionString
        Dim target As New MySqlConnectionStringBuilder
        Dim server As String = Value_Of(ado, "Data Source")
        If server.Contains("\") Then server = server.Substring(0, server.IndexOf("\"))
        If server.Contains(",") Then
            target.Port = CUInt(server.Substring(server.IndexOf(",") + 1).Trim())
            server = server.Substring(0, server.IndexOf(","))
        End If
        target.Server = server.Trim()
        target.Database = Value_Of(ado, "Initial Catalog")
        target.UserID = Value_Of(ado, "User ID")
        target.Password = Value_Of(ado, "Password")
        target.ConnectionTimeout = CUInt(mTimeout)
        target.SslMode = MySqlSslMode.Disabled
        target.Pooling = False
        mConn = New MySqlConnection(target.ConnectionString)
        mConn.Open()
    End Sub

    Private Shared Function Value_Of(ByVal builder As DbConnectionStringBuilder, ByVal key As String) As String
        Dim value As Object = Nothing
        If builder.TryGetValue(key, value) Then Return CStr(value)
        Return ""
    End Function

    Public Function Execute(ByVal CommandText As String) As Recordset
        Using command As New MySqlCommand(TSql.Translate(CommandText), mConn)
            command.ExecuteNonQuery()
        End Using
        ' Unlike ADO, whose Connection.Execute returns a Recordset object (a closed one for
        ' commands that give no rows), this stub always returns Nothing.
        Return Nothing
    End Function

    ' Restrictions as ADO gives them: TABLE_CATALOG (the database), TABLE_SCHEMA, TABLE_NAME,
    ' COLUMN_NAME. MariaDB calls the database a schema.
    Public Function OpenSchema(ByVal Schema As SchemaEnum, ByVal Restrictions As Object()) As Recordset
        ' ADO's OpenSchema accepts many schema types, but this stub accepts only adSchemaColumns
        ' and throws NotSupportedException for any other.
        If Schema <> SchemaEnum.adSchemaColumns Then Throw New NotSupportedException("Schema " & Schema)
        Dim database As String = mConn.Database
        If Restrictions(0) IsNot Nothing Then database = CStr(Restrictions(0))
        Return New Recordset(mConn.GetSchema("Columns", New String() {Nothing, database, CStr(Restrictions(2)), CStr(Restrictions(3))}))
    End Function

    Public Sub Close()
        ' Closing a connection that was never opened does nothing here, whereas ADO raises an
        ' error when Close is called on a closed connection.
        If mConn IsNot Nothing Then mConn.Close()
    End Sub
End Class

Public Class Command
    Private mConn As Connection
    Private mText As String = ""

    Public Property ActiveConnection() As Connection
        Get
            Return mConn
        End Get
        Set(ByVal value As Connection)
            mConn = value
        End Set
    End Property

    Public Property CommandText() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            mText = value
        End Set
    End Property

    ' Parameters fill the ? markers in order; Nothing or DBNull is NULL.
    Public Function Execute(ByRef RecordsAffected As Object, ByVal Parameters As Object()) As Recordset
        ' Unlike ADO's Command.Execute, this stub does not allow Parameters to be omitted: a
        ' Nothing array throws before the command runs.
        Using command As New MySqlCommand(TSql.Translate(mText), mConn.Native)
            For i As Integer = 0 To Parameters.Length - 1
                command.Parameters.AddWithValue("@p" & (i + 1), If(Parameters(i), DBNull.Value))
            Next
            RecordsAffected = command.ExecuteNonQuery()
        End Using
        ' Like Connection.Execute above, this returns Nothing where ADO returns a Recordset
        ' object.
        Return Nothing
    End Function
End Class

Public Class Recordset
    Private mTable As DataTable
    Private mRow As Integer = 0

    Friend Sub New(ByVal table As DataTable)
        mTable = table
    End Sub

    Public ReadOnly Property EOF() As Boolean
        Get
            Return mRow >= mTable.Rows.Count
        End Get
    End Property

    Public Sub MoveNext()
        mRow += 1
    End Sub

    Public ReadOnly Property Fields() As Fields
        Get
            Return New Fields(mTable.Rows(mRow))
        End Get
    End Property

    Public Sub Close()
        mTable = Nothing
    End Sub
End Class

Public Class Fields
    Private mRow As DataRow

    Friend Sub New(ByVal row As DataRow)
        mRow = row
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As String) As Field
        Get
            Return New Field(mRow(Index))
        End Get
    End Property
End Class

Public Class Field
    Private mValue As Object

    Friend Sub New(ByVal value As Object)
        mValue = value
    End Sub

    Public ReadOnly Property Value() As Object
        Get
            Return mValue
        End Get
    End Property
End Class

' T-SQL to MariaDB: [name] becomes `name`, each ? outside quotes becomes @p1, @p2 ..., and the
' SQL Server data types MariaDB lacks become their nearest MariaDB type.
Friend Module TSql
    Private ReadOnly Types As New Collections.Generic.Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"image", "longblob"}, {"money", "decimal(19,4)"}, {"ntext", "longtext"},
        {"smalldatetime", "datetime"}, {"smallmoney", "decimal(10,4)"}, {"xml", "longtext"}}

    Public Function Translate(ByVal sql As String) As String
        Dim result As New StringBuilder
        Dim marker As Integer = 0
        Dim i As Integer = 0
        While i < sql.Length
            Dim c As Char = sql(i)
            If c = "'"c Then
                Dim finish As Integer = sql.IndexOf("'"c, i + 1)
                If finish < 0 Then finish = sql.Length - 1
                result.Append(sql, i, finish - i + 1)
                i = finish + 1
            ElseIf c = "["c Then
                Dim name As New StringBuilder
                i += 1
                While i < sql.Length AndAlso Not (sql(i) = "]"c AndAlso Not (i + 1 < sql.Length AndAlso sql(i + 1) = "]"c))
                    If sql(i) = "]"c Then i += 1
                    If sql(i) = "`"c Then name.Append("`"c)
                    name.Append(sql(i))
                    i += 1
                End While
                result.Append("`").Append(name.ToString()).Append("`")
                i += 1
            ElseIf c = "?"c Then
                marker += 1
                result.Append("@p").Append(marker)
                i += 1
            ElseIf Char.IsLetter(c) Then
                Dim start As Integer = i
                While i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c)
                    i += 1
                End While
                Dim word As String = sql.Substring(start, i - start)
                result.Append(If(Types.ContainsKey(word), Types(word), word))
            Else
                result.Append(c)
                i += 1
            End If
        End While
        Return result.ToString()
    End Function
End Module
