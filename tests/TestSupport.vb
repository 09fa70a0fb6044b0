' The tests share the program's module-wide settings, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' This machine's MariaDB (README), the configuration file beside the program, and the main
''' window as the program starts it.
''' </summary>
Friend Module TestSupport
    Public Const SERVER As String = "127.0.0.1"
    Public Const LOGIN As String = "sa"
    Public Const PASSWORD As String = "1234"

    Public ReadOnly ConfigFile As String = Application.StartupPath & "\SQLgen.xml"

    Public Function New_Engine(ByVal Database As String, Optional ByVal Table As String = "") As SQL1_engine
        Return New SQL1_engine With {.SQLServer = SERVER, .SQLUser = LOGIN, .SQLUserPsw = PASSWORD, .DBName = Database, .DBTablename = Table}
    End Function

    Public Sub Fresh_Database(ByVal Database As String)
        New_Engine("").Exec_SQLCmd("DROP DATABASE IF EXISTS [" & Database & "]")
    End Sub

    Public Function New_Folder(ByVal Name As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "privinor-tests", Name)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Public Function Query(ByVal Database As String, ByVal SQL As String) As Object
        Using conn As New MySqlConnection("Server=" & SERVER & ";Database=" & Database & ";User ID=" & LOGIN & ";Password=" & PASSWORD & ";SslMode=Disabled")
            conn.Open()
            Return New MySqlCommand(SQL, conn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' SQLgen.xml as the program writes it, with the four default columns, for this machine.
    ''' </summary>
    Public Sub Write_Config(ByVal Database As String, ByVal Table As String, ByVal TblCreate As Boolean, ByVal CSVpath As String, ByVal Backup As String)
        If File.Exists(ConfigFile) Then File.Delete(ConfigFile)
        Dim cols() As SQLTableColDef = {
            New SQLTableColDef With {.Name = "Tagname", .DataType = "varchar(50)", .AllowNulls = True, .Enable = True},
            New SQLTableColDef With {.Name = "Value", .DataType = "float", .AllowNulls = True, .Enable = True},
            New SQLTableColDef With {.Name = "Qualities", .DataType = "int", .AllowNulls = True, .Enable = True},
            New SQLTableColDef With {.Name = "Timestamp", .DataType = "datetime", .AllowNulls = True, .Enable = True}}
        Dim xml As New XML_engine(ConfigFile)
        xml.Create_XML()
        xml.Insert_SQLServer(SERVER, LOGIN, PASSWORD, 0)
        xml.Insert_Database(Database, Table, True, TblCreate)
        xml.Insert_Operation(CSVpath, Backup, 2, "")
        xml.Insert_ColumnInfo(cols, "")
    End Sub

    ''' <summary>
    ''' The main window as My.Application creates it, on a thread with the WinForms context the
    ''' program's events are posted to.
    ''' </summary>
    Public Function Start_Program() As frmSQLConverter
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' The column lists as a new process has them.
        ReDim SQLTblCol(0)
        ReDim SQLTblColSetting(0)
        mProgram = Global.Privinor.My.MyProject.Forms.frmSQLConverter
        Return mProgram
    End Function
    Private mProgram As frmSQLConverter

    ''' <summary>
    ''' Disposes the main window. Its tray icon is hidden first: under Mono a disposed icon still
    ''' shown is removed again by its finalizer, which fails once the X connection is gone.
    ''' </summary>
    Public Sub Close_Program()
        If mProgram Is Nothing Then Exit Sub
        mProgram.n_Icon.Visible = False
        mProgram.Dispose()
        mProgram = Nothing
    End Sub

    Public Sub Tick(ByVal Form As frmSQLConverter, Optional ByVal Count As Integer = 1)
        For i As Integer = 1 To Count
            GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form.tmrChkCSV, {EventArgs.Empty})
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Runs Action and answers each message box it shows with Answer, as a user clicks it;
    ''' returns their texts in order.
    ''' </summary>
    Public Function Answering(ByVal Answer As DialogResult, ByVal Action As Action) As List(Of String)
        Dim shown As New List(Of String)
        Using clicker As New Timer With {.Interval = 50}
            AddHandler clicker.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" And f.DialogResult = DialogResult.None).ToArray()
                        shown.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                        box.DialogResult = Answer
                    Next
                End Sub
            clicker.Start()
            Action()
        End Using
        Return shown
    End Function

    Public Function Wait_For(ByVal Condition As Func(Of Boolean)) As Boolean
        Dim limit As Date = Now.AddSeconds(20)
        Do Until Condition() Or Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return Condition()
    End Function
End Module
