''' <summary>
''' Edits the engine's configuration: the constructor loads server login, database, CSV handling and
''' column definitions from SQLgen.xml into mDBRead, mOpeRead and the shared column table, and the
''' Load event copies them into the controls. Apply validates the controls by tab and asks for
''' confirmation. It then writes every value back through XML_engine and replaces the column section
''' when columns were edited elsewhere. Next it compares the controls with the values loaded at
''' construction to decide whether to ask the main window to restart its conversion timer. Other
''' buttons test a database connection, pick folders, or hand a copy of the column table to
''' frmAddCol.
''' </summary>
Public Class frmSetting
    
    Dim mProductversion As String = Application.ProductVersion
    ''' <summary>
    ''' Holds the result of Check_ParameterChange after Apply: 0 none, 1 database, 2 CSV handling, 3
    ''' login, -1 error.
    ''' </summary>
    Dim mDBChange As Integer = 0 'indicate if the database value was changed
    ''' <summary>
    ''' CSV handling code matching the radio buttons: 0 rdNothing, 1 rdCopy, 2 rdMove, 3 rdDelete;
    ''' only cmdApply_Click sets it.
    ''' </summary>
    Dim mCSVoption As Integer = 0 'indicate what to do with CSV file after import
    ''' <summary>
    ''' Values loaded in the constructor; they stay as loaded and serve as the baseline that
    ''' Check_ParameterChange compares the controls against.
    ''' </summary>
    Dim mDBRead As DB_Setting
    Dim mOpeRead As App_operation
    ''' <summary>
    ''' -1 until a server type radio button is clicked or Apply runs; 0 rdSQLExpress, 1 rdMSSQL, 2
    ''' rdMySQL.
    ''' </summary>
    Dim mSQLType As Integer = -1
    '------------------------------
    Private Sub Read_XMLSetting(ByVal xmlFilename As String)
        'retrieve data from XML engine
        Dim XmlErrorCode As Integer
        ' Sections are read in a fixed order, and each failure shows a message, closes the form
        ' and exits, so mDBRead and mOpeRead stay partly or wholly unfilled.
        Dim objread As XML_engine
        Dim sqlinfo() As String
        Dim DBinfo() As String
        Dim operationinfo() As String
        Dim ColDetail() As String
        Dim sqlTblColStr As String = ""

        ' Read_data and Read_SQLCol_data are treated as successful only when they return 1.
        objread = New XML_engine(xmlFilename)
        XmlErrorCode = objread.Read_data("SQL", sqlinfo) 'load XML setting
        If XmlErrorCode <> 1 Then
            'error
            MsgBox("Failed to load the SQL server configuration !", MsgBoxStyle.Critical, "RalsaLia " & mProductversion)
            objread = Nothing
            Me.Close()
            Exit Sub
        End If

        XmlErrorCode = objread.Read_data("database", DBinfo) 'read SQL database setting
        If XmlErrorCode <> 1 Then
            'error
            MsgBox("Failed to load the SQL database configuration !", MsgBoxStyle.Critical, "RalsaLia " & mProductversion)
            objread = Nothing
            Me.Close()
            Exit Sub
        End If

        XmlErrorCode = objread.Read_data("operation", operationinfo) 'read SQL operation setting
        If XmlErrorCode <> 1 Then
            'error
            MsgBox("Failed to load the operational parameters !", MsgBoxStyle.Critical, "RalsaLia " & mProductversion)
            objread = Nothing
            Me.Close()
            Exit Sub
        End If

        ' The column section arrives as a flat array that Update_SQL_Col_Data splits into groups
        ' of four.
        XmlErrorCode = objread.Read_SQLCol_data("colinfo", ColDetail) 'read SQL column info
        If XmlErrorCode <> 1 Then
            'error
            MsgBox("Failed to read the SQL column information !", MsgBoxStyle.Critical, "RalsaLia " & mProductversion)
            objread = Nothing
            Me.Close()
            Exit Sub
        End If
        'read good, update into global SQL table columns
        objread = Nothing 'close XML object
        ' A failure here only shows a message and leaves the form open, unlike the read failures
        ' above.
        XmlErrorCode = Update_SQL_Col_Data(ColDetail, sqlTblColStr) 'generate the colum list based on XML setting
        If XmlErrorCode <= 0 Then
            MsgBox("Failed to load the SQL column information !", MsgBoxStyle.Critical, "RalsaLia " & mProductversion)
            Exit Sub
        ElseIf sqlTblColStr = "" Then
            MsgBox("Failed to read the SQL column details !", MsgBoxStyle.Critical, "RalsaLia " & mProductversion)
            Exit Sub
        End If
        ' The column string comes from the parsed column section, not from the database section,
        ' so txtTblCol always shows the rebuilt comma list.
        mDBRead.SQL_db_path = DBinfo(0)
        mDBRead.SQL_tablename = DBinfo(1)
        mDBRead.SQL_table_columns = sqlTblColStr
        mDBRead.dbCreate = DBinfo(2)
        mDBRead.tblCreate = DBinfo(3)
        mDBRead.SQL_Filesize_limit = 0
        ' sqlinfo is positional: 0 server, 1 user, 2 password, 3 type code; DBinfo is 0 path, 1
        ' table, 2 database create, 3 table create.
        mDBRead.SQL_Server = sqlinfo(0)
        mDBRead.SQL_User = sqlinfo(1)
        mDBRead.SQL_PSW = sqlinfo(2)
        mDBRead.SQL_type = sqlinfo(3)
        mOpeRead.CSV_path = operationinfo(0)
        mOpeRead.CSV_backup_path = operationinfo(1)
        mOpeRead.CSV_backup_code = operationinfo(2)
    End Sub
    ''' <summary>
    ''' Rebuilds the shared SQLTblCol array from a flat list laid out as repeating ID, name,
    ''' datatype, allow-nulls groups, and returns the comma-joined names through SQLColStr. It
    ''' returns 1 on success, -1 when fewer than 4 elements are given, and -2 on any runtime error,
    ''' such as a non-numeric or too large ID.
    ''' </summary>
    Private Function Update_SQL_Col_Data(ByVal Col_Data() As String, ByRef SQLColStr As String) As Integer
        'build the SQL column table from the XML column data
        On Error GoTo L0

        Dim SQLTblIndex As Integer = 0 'SQL column index
        Dim subset As Integer = 0
        Dim NodeCount As Integer = 1

        SQLTblIndex = 0
        If Col_Data.Length < 4 Then
            'fail, not enough element in here
            Return -1
        End If
        ' The first ReDim leaves only indices 0 and 1, so the first ID must be 0 or 1; a larger
        ' one raises and ends in -2.
        SQLColStr = "" : ReDim SQLTblCol(SQLTblIndex + 1)
        SQLTblIndex = Col_Data(0) 'ID
        SQLTblCol(SQLTblIndex).Enable = True
        ' subset counts the fields read in the current group; once it passes 2, the next element
        ' is taken as a new ID. For IDs 0 and 1 with names "a" and "b", SQLColStr becomes "a,b,"
        ' before trimming.
        Do Until NodeCount >= Col_Data.Length - 1
            If subset > 2 Then
                'start of new group
                subset = 0
                SQLTblIndex = Col_Data(NodeCount) 'ID
                ' Each group grows the array to its ID plus one, so IDs are expected to ascend; a
                ' smaller ID would shrink the array and drop higher entries.
                ReDim Preserve SQLTblCol(SQLTblIndex + 1)
                SQLTblCol(SQLTblIndex).Enable = True
            Else
                If subset = 0 Then 'column name
                    SQLTblCol(SQLTblIndex).Name = Col_Data(NodeCount)
                    SQLColStr = SQLColStr & SQLTblCol(SQLTblIndex).Name & ","
                ElseIf subset = 1 Then 'datatype
                    SQLTblCol(SQLTblIndex).DataType = Col_Data(NodeCount)
                ElseIf subset = 2 Then 'allow null
                    SQLTblCol(SQLTblIndex).AllowNulls = Col_Data(NodeCount)
                End If
                subset += 1
            End If
            NodeCount += 1 'go to next node
        Loop
        'clear the last comma after the last column name
        SQLColStr = SQLColStr.Substring(0, Len(SQLColStr) - 1) 'remove the last ","
        ' The array always has one slot past the last ID, so for IDs 0..2 UBound is 3 and
        ' SQLTblMemory becomes 2.
        SQLTblMemory = UBound(SQLTblCol) - 1
        Return 1
L0:
        Return -2
    End Function
    ''' <summary>
    ''' Compares the controls with the values loaded at construction and returns the first changed
    ''' category in priority order: 1 database or table settings, 2 CSV handling, 3 login, 0 none,
    ''' -1 on error. Database and CSV text compare without regard to case, while the login fields
    ''' compare case-sensitively.
    ''' </summary>
    Public Function Check_ParameterChange() As Integer
        'direct check the XML file itself for value change
        On Error GoTo L0
        Const c_sqlChange As Integer = 1
        Const c_opeChange As Integer = 2
        Const c_noChange As Integer = 0
        Const c_sqlauthChange As Integer = 3

        'check database and table settings first
        If mDBRead.SQL_db_path.ToLower <> txtDBpath.Text.ToLower Or mDBRead.SQL_tablename.ToLower <> txtDBtable.Text.ToLower _
                Or mDBRead.SQL_table_columns.ToLower <> txtTblCol.Text.ToLower Or mDBRead.tblCreate <> chkTblCreate.Checked Then
            'changed here
            Return c_sqlChange
        ElseIf mOpeRead.CSV_path.ToLower <> txtCSVpath.Text.ToLower Or mOpeRead.CSV_backup_path.ToLower <> txtBackupFolder.Text.ToLower _
            Or mOpeRead.CSV_backup_code <> mCSVoption Then
            ' mCSVoption is compared here, so this check is meaningful only after cmdApply_Click
            ' has set it from the radio buttons.
            Return c_opeChange 'CSV operation changed
        ElseIf mDBRead.SQL_Server <> txtSQLName.Text Or mDBRead.SQL_PSW <> txtSQLPassword.Text Or mDBRead.SQL_User <> txtSQLUser.Text Then
            Return c_sqlauthChange 'SQL server login changed
        End If
        Return c_noChange
L0:
        Return -1
    End Function
    ''' <summary>
    ''' Runs from the Load event and copies mDBRead and mOpeRead into the controls. A CSV code
    ''' outside 0..3 leaves every CSV radio button as the designer set it.
    ''' </summary>
    Private Sub Fill_data()
        Me.txtDBpath.Text = mDBRead.SQL_db_path
        Me.txtDBtable.Text = mDBRead.SQL_tablename
        Me.txtTblCol.Text = mDBRead.SQL_table_columns
        Me.chkDBCreate.Checked = mDBRead.dbCreate
        Me.chkTblCreate.Checked = mDBRead.tblCreate
        'CSV data
        Me.txtBackupFolder.Text = mOpeRead.CSV_backup_path
        Me.txtCSVpath.Text = mOpeRead.CSV_path
        If mOpeRead.CSV_backup_code = 0 Then
            rdNothing.Checked = True
        ElseIf mOpeRead.CSV_backup_code = 1 Then
            rdCopy.Checked = True
        ElseIf mOpeRead.CSV_backup_code = 2 Then
            rdMove.Checked = True
        ElseIf mOpeRead.CSV_backup_code = 3 Then
            rdDelete.Checked = True
        End If
        'other info
        txtSQLName.Text = mDBRead.SQL_Server
        txtSQLPassword.Text = mDBRead.SQL_PSW
        txtSQLUser.Text = mDBRead.SQL_User
        ' Only types 0 and 1 are accepted; for any other code the main window's Start, Stop, SQL
        ' tool and Upgrade menus are disabled and its tray icon is switched. Configuration is left
        ' enabled so the type can be corrected here.
        If mDBRead.SQL_type = 0 Then
            rdSQLExpress.Checked = True
        ElseIf mDBRead.SQL_type = 1 Then
            rdMSSQL.Checked = True
        ElseIf mDBRead.SQL_type = 2 Then
            'reject it
            frmSQLConverter.mnuStart.Enabled = False
            frmSQLConverter.mnuStop.Enabled = False
            frmSQLConverter.mnuConfiguration.Enabled = True
            frmSQLConverter.mnuSQLTool.Enabled = False
            frmSQLConverter.mnuUpgrade.Enabled = False
            frmSQLConverter.Change_Icon(Application.StartupPath & "\stop.ico", frmSQLConverter.n_Icon)
            frmSQLConverter.n_Icon.Text = "SQL server type error - RalsaLia " & mProductversion
            MsgBox("Sorry, your RalsaLia Engine does not support MySQL database." & vbCr & vbCr & _
                "Please contact Contoso Software for assistance.", MsgBoxStyle.Information, "RalsaLia " & Application.ProductVersion)
        Else
            ' Same lockout as for type 2, with a different message for unknown codes.
            frmSQLConverter.mnuStart.Enabled = False
            frmSQLConverter.mnuStop.Enabled = False
            frmSQLConverter.mnuConfiguration.Enabled = True
            frmSQLConverter.mnuSQLTool.Enabled = False
            frmSQLConverter.mnuUpgrade.Enabled = False
            frmSQLConverter.Change_Icon(Application.StartupPath & "\stop.ico", frmSQLConverter.n_Icon)
            frmSQLConverter.n_Icon.Text = "SQL server type error - RalsaLia " & mProductversion
            MsgBox("Invalid SQL database type selected !" & vbCr & vbCr & _
                    "Please choose supported SQL database type (in the Privinor's configuration window) : " & vbCr & vbCr & _
                    "   * MS SQL." & vbCr & _
                    "   * SQL Express.", MsgBoxStyle.Critical, "RalsaLia " & Application.ProductVersion)
        End If
    End Sub
    '----------------------------------------
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Settings are read right after the controls are created; Fill_data copies them into the
        ' controls later, at Load.
        Read_XMLSetting(Application.StartupPath & "\SQLgen.xml")
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub chkTblCreate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTblCreate.CheckedChanged

    End Sub
    ''' <summary>
    ''' Enables the column list and its label only while table creation is checked.
    ''' </summary>
    Private Sub Get_status_TblCreated()
        'control the column text according to SQL table create status
        If chkTblCreate.Checked = True Then
            txtTblCol.Enabled = True
            Label4.Enabled = True
        Else
            txtTblCol.Enabled = False
            Label4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the file dialog in C:\ when that folder exists, else in the startup folder. It returns
    ''' the chosen file name only on OK, and "" on cancel or any error. DialogResult.OK and
    ''' MsgBoxResult.Ok share the value 1, so the comparison works.
    ''' </summary>
    Private Function Show_Browser(ByVal title As String, ByVal filterstring As String) As String
        On Error GoTo L0
        Dim result As MsgBoxResult, initpath As String

        If My.Computer.FileSystem.DirectoryExists("C:\") Then
            initpath = "C:\"
        Else
            initpath = Application.StartupPath
        End If
        dial_DB.Title = title
        dial_DB.InitialDirectory = initpath
        dial_DB.Filter = filterstring
        result = dial_DB.ShowDialog
        If result = MsgBoxResult.Ok Then
            ' CheckFileExists is the dialog's option, not a check on the file; when it is set, the
            ' dialog itself refuses names of files that do not exist.
            If dial_DB.CheckFileExists = True Then
                Return dial_DB.FileName
            End If
        End If
        Return ""
L0:
        Return ""
    End Function
    ''' <summary>
    ''' Returns the selected folder on OK, the marker "none" on Cancel, and "" for any other result
    ''' or error; callers treat "none" as a silent cancel.
    ''' </summary>
    Private Function Get_Folder(ByVal title As String) As String
        On Error GoTo L0
        Dim result As MsgBoxResult

        fldBrowser.Description = title
        ' Clearing SelectedPath makes each browse start without the previous choice.
        fldBrowser.SelectedPath = ""
        result = fldBrowser.ShowDialog
        If result = MsgBoxResult.Ok Then
            Return fldBrowser.SelectedPath
        ElseIf result = MsgBoxResult.Cancel Then
            Return "none"
        End If
        Return ""
L0:
        Return ""
    End Function
    Private Sub cmdCSVBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCSVBrowser.Click
        Dim filepath As String = ""

        filepath = Get_Folder("Please select CSV file folder where Privinor can import the CSV data.")
        If filepath = "none" Then
            Exit Sub
        ElseIf IO.Directory.Exists(filepath) = True Then
            txtCSVpath.Text = filepath
        Else
            MsgBox("Invalid CSV folder !", MsgBoxStyle.Critical, "RalsaLia " & mProductversion)
        End If
    End Sub

    Private Sub cmdBackupBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackupBrowser.Click
        Dim filepath As String = ""

        filepath = Get_Folder("Please select CSV backup folder, in order to save the imported CSV files.")
        If filepath = "none" Then
            Exit Sub
        ElseIf IO.Directory.Exists(filepath) = True Then
            txtBackupFolder.Text = filepath
        Else
            MsgBox("Invalid CSV folder !", MsgBoxStyle.Critical, "RalsaLia " & mProductversion)
        End If
    End Sub
    ''' <summary>
    ''' Checks the tabs in order and stops at the first group with an empty field: 1 login, 2
    ''' database, 3 CSV folders, 0 all filled, -1 on error. Empty fields of the failing group turn
    ''' light green, while later groups are not checked or highlighted; the TextChanged handlers
    ''' turn them white again once text is entered.
    ''' </summary>
    Private Function Check_parameter() As Integer
        'check if the configuration parameters missing
        On Error GoTo L0

        Check_parameter = 0
        If txtSQLName.Text = "" Then txtSQLName.BackColor = Color.LightGreen
        If txtSQLUser.Text = "" Then txtSQLUser.BackColor = Color.LightGreen
        If txtSQLPassword.Text = "" Then txtSQLPassword.BackColor = Color.LightGreen

        If txtSQLName.Text = "" Or txtSQLUser.Text = "" Or txtSQLPassword.Text = "" Then
            Return 1
        End If

        If txtDBpath.Text = "" Then txtDBpath.BackColor = Color.LightGreen
        If txtDBtable.Text = "" Then txtDBtable.BackColor = Color.LightGreen
        If txtTblCol.Text = "" Then txtTblCol.BackColor = Color.LightGreen
        If txtDBpath.Text = "" Or txtDBtable.Text = "" Or txtTblCol.Text = "" Then
            Return 2
        End If

        If txtBackupFolder.Text = "" Then
            txtBackupFolder.BackColor = Color.LightGreen
        End If
        If txtCSVpath.Text = "" Then
            txtCSVpath.BackColor = Color.LightGreen
        ElseIf My.Computer.FileSystem.DirectoryExists(txtCSVpath.Text) = False Then
        End If
        If txtBackupFolder.Text = "" Or txtCSVpath.Text = "" Then
            Return 3
        End If
        Return 0
L0:
        Return -1
    End Function
    ''' <summary>
    ''' Saves the form: validate, confirm, turn checkboxes and radio buttons into codes, write every
    ''' value to SQLgen.xml, and, when columns were edited, rewrite the column section; then compare
    ''' with the loaded values and offer a restart.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Dim Ans As MsgBoxResult, xmlsetting As XML_engine
        Dim createtbl As Integer, createdb As Integer, checkCode As Integer
        Const c_sqlChange As Integer = 1
        Const c_opeChange As Integer = 2
        Const c_sqlauthChange As Integer = 3

        xmlsetting = New XML_engine(Application.StartupPath & "\SQLgen.xml")
        'checking value in here
        createtbl = 0 : createdb = 0 : checkCode = 0
        checkCode = Check_parameter()
        ' Each failure code selects the tab holding the empty fields: 1 login tab, 2 database tab,
        ' 3 CSV tab.
        If checkCode <> 0 Then
            If checkCode = 1 Then
                tbSetting.SelectTab(1)
            ElseIf checkCode = 2 Then
                tbSetting.SelectTab(0)
            ElseIf checkCode = 3 Then
                tbSetting.SelectTab(2)
            End If
            'error in here, missing some data
            MsgBox("Invalid data in the parameter configuration !", MsgBoxStyle.Information, "RalsaLia " & mProductversion)
            Exit Sub
        Else 'alll parameter good
            Ans = MsgBox("Do you want to update the parameter configuration now ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                        "RalsaLia " & Application.ProductVersion)
            If Ans = MsgBoxResult.No Then
                Exit Sub
            End If
            If chkTblCreate.Checked = True Then
                createtbl = 1
            Else
                createtbl = 0
            End If
            If chkDBCreate.Checked = True Then
                createdb = 1
            Else
                createdb = 0
            End If
            'get CSV operation code
            If rdNothing.Checked = True Then
                mCSVoption = 0
            ElseIf rdCopy.Checked = True Then
                mCSVoption = 1
            ElseIf rdMove.Checked = True Then
                mCSVoption = 2
            ElseIf rdDelete.Checked = True Then
                mCSVoption = 3
            End If
            ' If no server type button is checked, mSQLType keeps its previous value, which starts
            ' as -1.
            If rdMSSQL.Checked = True Then
                mSQLType = 1
            ElseIf rdMySQL.Checked = True Then
                mSQLType = 2
            ElseIf rdSQLExpress.Checked = True Then
                mSQLType = 0
            End If
            'if config ok then do this
            If mColChanged Then
                'update the memory table first
                ReDim SQLTblCol(UBound(SQLTblColSetting))
                SQLTblCol = SQLTblColSetting
                ReDim SQLTblColSetting(0)
            End If
            ' Or rather than OrElse evaluates every Update_data call, so all twelve values are
            ' written even after one fails; each is counted as successful only when it returns 1.
            If xmlsetting.Update_data("SQL", "ServerName", txtSQLName.Text) <> 1 Or xmlsetting.Update_data("SQL", "ServerUser", txtSQLUser.Text) <> 1 _
                    Or xmlsetting.Update_data("SQL", "UserPsw", txtSQLPassword.Text) <> 1 Or xmlsetting.Update_data("SQL", "ServerType", mSQLType) <> 1 _
                Or xmlsetting.Update_data("database", "DBpath", txtDBpath.Text) <> 1 Or xmlsetting.Update_data("database", "Tablename", txtDBtable.Text) <> 1 _
                Or xmlsetting.Update_data("database", "TblColName", txtTblCol.Text) <> 1 Or xmlsetting.Update_data("database", "TblCreate", createtbl) <> 1 _
                Or xmlsetting.Update_data("database", "DBcreate", createdb) <> 1 Or xmlsetting.Update_data("operation", "CSVpath", txtCSVpath.Text) <> 1 _
                Or xmlsetting.Update_data("operation", "Backupfolder", txtBackupFolder.Text) <> 1 _
                Or xmlsetting.Update_data("operation", "CSVoption", mCSVoption) <> 1 Then
                MsgBox("Failed to update the SQL configurations !", MsgBoxStyle.Critical, "RalsaLia " & mProductversion)
            ElseIf mColChanged Then 'update XML column list if needed
                ' The column section is deleted and rebuilt from SQLTblCol; mColChanged is reset
                ' only on this path, so after a failed value write it stays set for the next
                ' Apply.
                If xmlsetting.Delete_data("ColInfo") = 1 Then
                    If xmlsetting.Insert_ColumnInfo(SQLTblCol, "") <> 1 Then
                        MsgBox("Failed to update the SQL columns information !", MsgBoxStyle.Critical, "RalsaLia " & mProductversion)
                    End If
                Else
                    MsgBox("Failed to update the SQL columns information !", MsgBoxStyle.Critical, "RalsaLia " & mProductversion)
                End If
                mColChanged = False
            End If
            xmlsetting = Nothing
            ' mDBRead and mOpeRead still hold the values loaded at construction, so any edit since
            ' the form opened counts as a change, even one that matches an earlier Apply.
            mDBChange = Check_ParameterChange() 'inspect what changed
            If mDBChange = c_sqlChange Or mDBChange = c_sqlauthChange Or mDBChange = c_opeChange Then
                'settings were changed... need to restart SQL engine
                If Start_reset_SQLApp_engine() <> 1 Then
                    frmSQLConverter.Show_TaskIcon_message(frmSQLConverter.n_Icon, " Failed to restart RalsaLia Engine...", ToolTipIcon.Info, 10)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Asks whether to stop the current job. On No it shows a tray balloon and returns 0; on Yes it
    ''' returns 1, and -1 on error. Yes also sets the main window's restart fields (restart mode 1,
    ''' a countdown of 3, the timer active with no wait, conversion stopped), enables its CSV check
    ''' timer and closes this form.
    ''' </summary>
    Private Function Start_reset_SQLApp_engine() As Integer
        'close current job and restart again
        On Error GoTo L0
        Const c_errorRet As Integer = -1
        Const c_noRestart As Integer = 0
        Const c_RestartOk As Integer = 1
        Dim Ans As MsgBoxResult

        Ans = MsgBox("The database configurations have been changed by user. To activate this new database configurations now, " & _
                "the Privinor must be restarted." & vbCrLf & vbCrLf & _
                "Do you to stop the current job ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "New database configuration activation")
        If Ans = MsgBoxResult.No Then
            frmSQLConverter.Show_TaskIcon_message(frmSQLConverter.n_Icon, "The new database configuration will take effect after restarting Privinor.", _
                ToolTipIcon.Error, 10)
            Return c_noRestart
        Else
            frmSQLConverter.mnuStart.Checked = False
            frmSQLConverter.mnuStop.Checked = False
            frmSQLConverter.mnuConfiguration.Checked = False
            frmSQLConverter.Change_Icon(Application.StartupPath & "\restart.ico", frmSQLConverter.n_Icon)
            frmSQLConverter.n_Icon.Text = "RalsaLia " & Application.ProductVersion & " - Restartng..."
            frmSQLConverter.mStartConvert = False
            frmSQLConverter.mCountdown = 3
            frmSQLConverter.mRestartSQLApp = 1 'reset mode = 1
            frmSQLConverter.mSQLTimer_active = True 'running
            frmSQLConverter.mSQLTmrWait = 0
            frmSQLConverter.tmrChkCSV.Enabled = True
            Me.Close() 'close the setting window
            Return c_RestartOk
        End If
L0:
        Return c_errorRet
    End Function

    Private Sub txtDBpath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDBpath.TextChanged
        If txtDBpath.Text.Length < 1 Then
            txtDBpath.BackColor = Color.LightGreen
        Else
            txtDBpath.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Besides the empty-field colour, the column editor button is enabled only while the table
    ''' name differs, case-sensitively, from the one loaded at construction.
    ''' </summary>
    Private Sub txtDBtable_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDBtable.TextChanged
        If txtDBtable.Text.Length < 1 Then
            txtDBtable.BackColor = Color.LightGreen
        Else
            txtDBtable.BackColor = Color.White
        End If
        'check for the table name change
        If txtDBtable.Text <> mDBRead.SQL_tablename Then
            'enable the SQL table column create function
            cmdColCreate.Enabled = True
        Else
            cmdColCreate.Enabled = False
        End If
    End Sub

    Private Sub txtTblCol_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTblCol.TextChanged
        If txtTblCol.Text.Length < 1 Then
            txtTblCol.BackColor = Color.LightGreen
        Else
            txtTblCol.BackColor = Color.White
        End If
    End Sub
    Private Sub txtCSVpath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCSVpath.TextChanged
        If txtCSVpath.Text.Length < 1 Then
            txtCSVpath.BackColor = Color.LightGreen
        Else
            txtCSVpath.BackColor = Color.White
        End If
    End Sub
    Private Sub txtBackupFolder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBackupFolder.TextChanged
        If txtBackupFolder.Text.Length < 1 Then
            txtBackupFolder.BackColor = Color.LightGreen
        Else
            txtBackupFolder.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Returns -2 when any text argument is empty or ServerType is negative, -1 on a runtime error,
    ''' and otherwise the result of Test_DB_Connection, which the caller treats as success only when
    ''' it is 1.
    ''' </summary>
    Public Function Validate_SQLServer_Connect(ByVal SQLSever_Name As String, ByVal SQLUser As String, _
                   ByVal SQLPass As String, ByVal ServerType As Integer, ByVal SQLDB_Name As String, ByVal SQLTbl_Name As String) As Integer

        On Error GoTo L0
        Dim sqlObj As SQL1_engine
        Dim ConnectCode As Integer

        If SQLUser = "" Or SQLPass = "" Or SQLSever_Name = "" Or ServerType < 0 Or SQLDB_Name = "" Or SQLTbl_Name = "" Then
            Return -2
        End If
        ConnectCode = 0
        sqlObj = New SQL1_engine
        sqlObj.SQLServer = SQLSever_Name
        sqlObj.SQLUser = SQLUser
        sqlObj.SQLUserPsw = SQLPass
        sqlObj.SQLType = ServerType
        sqlObj.DBName = SQLDB_Name
        sqlObj.DBTablename = SQLTbl_Name

        ConnectCode = sqlObj.Test_DB_Connection() 'test the connection
        ' The engine object is released right after the single test; no connection state is kept
        ' on the form.
        sqlObj = Nothing
        Return ConnectCode
L0:
        Return -1
    End Function

    ''' <summary>
    ''' Controls are filled at Load rather than in the constructor, after Read_XMLSetting has
    ''' populated mDBRead and mOpeRead.
    ''' </summary>
    Private Sub frmSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fill_data()
    End Sub

    Private Sub cmdtestDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdtestDB.Click
        Dim ConnectCode As Integer
        Dim ServerType As Integer

        ' With no server type button checked, ServerType stays at the Integer default 0.
        If rdMSSQL.Checked = True Then
            ServerType = 1
        ElseIf rdMySQL.Checked = True Then
            ServerType = 2
        ElseIf rdSQLExpress.Checked = True Then
            ServerType = 0
        End If
        ConnectCode = 0
        ' The database path field is passed as the database name for the test.
        ConnectCode = Validate_SQLServer_Connect(txtSQLName.Text, txtSQLUser.Text, txtSQLPassword.Text, _
                            ServerType, txtDBpath.Text, txtDBtable.Text)
        'check the connection result
        If ConnectCode = 1 Then
            MsgBox("SQL server connection is working properly.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "RalsaLia " & Application.ProductVersion)
        Else
            Beep()
            MsgBox("SQL server connection failure." & vbCrLf & vbCrLf & _
                "Please check the SQL server name, SQL server type, user login and SQL database name/table name are correct.", _
                    MsgBoxStyle.Critical, "RalsaLia " & Application.ProductVersion)
        End If
    End Sub

    ''' <summary>
    ''' The three Click handlers keep mSQLType in step with the selection; cmdApply_Click recomputes
    ''' it from the buttons anyway.
    ''' </summary>
    Private Sub rdMySQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdMySQL.Click
        If rdMySQL.Checked = True Then
            mSQLType = 2
        End If
    End Sub

    Private Sub rdSQLExpress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSQLExpress.Click
        If rdSQLExpress.Checked Then
            mSQLType = 0
        End If
    End Sub

    Private Sub rdMSSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdMSSQL.Click
        If rdMSSQL.Checked = True Then
            mSQLType = 1
        End If
    End Sub

    ''' <summary>
    ''' Hides this form and opens frmAddCol modelessly with a field-by-field copy of SQLTblCol over
    ''' the same index range, so the editor receives its own array rather than SQLTblCol.
    ''' </summary>
    Private Sub cmdColCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColCreate.Click
        Dim newform As Form 'call a new form to adjust the data

        Me.Visible = False
        ' The copy is sized from UBound, so it has the same slots as SQLTblCol, including the
        ' extra slot past the last ID.
        Dim SQLTblColAddSqlObj(UBound(SQLTblCol)) As SQLTableColDef
        Dim i As Integer

        'if current table column list is not null then only generate its setting
        For i = 0 To UBound(SQLTblCol)
            SQLTblColAddSqlObj(i).Name = SQLTblCol(i).Name
            SQLTblColAddSqlObj(i).AllowNulls = SQLTblCol(i).AllowNulls
            SQLTblColAddSqlObj(i).DataType = SQLTblCol(i).DataType
            SQLTblColAddSqlObj(i).Enable = SQLTblCol(i).Enable
        Next i

        newform = New frmAddCol(SQLTblColAddSqlObj)
        newform.Visible = True

    End Sub
End Class
