''' <summary>
''' Lets the user build the list of columns for a new SQL table: a name, a data type picked from the
''' list that the SQLTableCol engine reads, and a nulls flag. The entries live in the shared
''' SQLTblColSetting array, which the engine changes on Add, Delete, Edit, MoveUp and MoveDown. Each
''' entry's Enable flag decides whether it is shown. After most changes the list box is rebuilt from
''' that array, with enabled slots in array order, and Col_Index maps a list row back to its slot.
''' The constructor must run before Load, since Load reads the flag it sets. Apply or Exit sets the
''' shared mSaveCol flag and writes a comma-joined name summary into frmSetting before closing.
''' </summary>
Public Class frmAddCol
    ''' <summary>
    ''' Created in Load and released in FormClosing, so every button handler depends on Load having
    ''' got past its data-type check.
    ''' </summary>
    Dim mSQLCOLEngine As SQLTableCol
    ''' <summary>
    ''' Set only by the constructor when the user chooses to reuse the current table's columns; Load
    ''' reads it to decide whether to list existing entries.
    ''' </summary>
    Dim mLoadCur_Col As Boolean = False
    ''' <summary>
    ''' Index into SQLTblColSetting that is handed to every engine call; Load sets it to the last
    ''' slot index when entries exist (a 4-slot array gives 3), else 0.
    ''' </summary>
    Dim mSQLMemIndex As Integer = 0


    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Only a saved column set is offered for clearing; answering Yes resets the shared array
        ' to a single slot at index 0.
        If mSaveCol = True Then
            If MsgBox("Clear SQL table columns entry ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Privinor SQL " & Application.ProductVersion) = MsgBoxResult.Yes Then
                mSaveCol = False
                ReDim SQLTblColSetting(0)
            Else
                'do nothing
            End If
        End If

        'update the display
        frmSetting.txtTblCol.Text = Update_tbltext(mSaveCol)

        'close form
        Me.Close()
    End Sub

    Private Sub frmAddCol_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        On Error GoTo ErrHandler
        mSQLCOLEngine = Nothing
        frmSetting.Visible = True
        Exit Sub
ErrHandler:
        mSQLCOLEngine = Nothing
        MsgBox("Error while closing SQL column data information !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        frmSetting.Visible = True
    End Sub

    ''' <summary>
    ''' Returns the enabled entries' names from the saved array, or from SQLTblCol when nothing is
    ''' saved. For enabled A, disabled B and enabled C the loop builds "A,C," and the trim gives
    ''' "A,C". If no entry is enabled, msg is empty, Substring gets length -1 and throws, so the
    ''' handler returns "Error".
    ''' </summary>
    Private Function Update_tbltext(ByVal ColSaved As Boolean) As String
        Dim msg As String
        Dim mcnt As Integer

        On Error GoTo ErrHandler
        'Initialize msg to nothing
        msg = ""

        'update the incoming flatfile information and display on the text box
        Dim SQL_tagInfo As Array
        ' The same flag that cmdApply and cmdExit set picks the source, so the summary matches
        ' what the user kept.
        If ColSaved = True Then
            SQL_tagInfo = SQLTblColSetting
        Else
            SQL_tagInfo = SQLTblCol
        End If

        For mcnt = 0 To SQL_tagInfo.Length - 1
            If SQL_tagInfo(mcnt).Enable = True Then
                msg = msg & SQL_tagInfo(mcnt).Name & ","
            End If
        Next mcnt

        'Removing the last ',' in the text 
        msg = msg.Substring(0, Len(msg) - 1)

        'update the text
        SQL_tagInfo = Nothing

        'Updating
        Return msg

' Reached only through an error, because the normal path returns above.
ErrHandler:
        SQL_tagInfo = Nothing
        Return "Error"
    End Function

    Private Sub frmAddCol_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        chkNull.Checked = True
        lstColAdd.Items.Clear()
        cmbDataType.Items.Clear()

        ' The engine gets the column limit and the database type before it is asked for types,
        ' since the type list it returns can depend on the database type.
        mSQLCOLEngine = New SQLTableCol
        mSQLCOLEngine.MaxSQLCol = MAX_SQLTBLCOL
        mSQLCOLEngine.SQL_DB_Type = mSQL_setting.SQL_type

        'add the DB data type
        Dim myData() As String
        ' A status of 1 with an empty array and any other status both close the form before any
        ' entry is listed.
        If mSQLCOLEngine.Read_DataTypeVar(myData) = 1 Then

            If myData.Length <= 0 Then
                MsgBox("Failed to read the SQL column data type !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
                Me.Close()
                Exit Sub
            Else
                Dim sqlraw As Integer
                For sqlraw = 0 To myData.Length - 1
                    cmbDataType.Items.Add(myData(sqlraw))
                Next sqlraw
            End If
        Else
            MsgBox("Failed to read the SQL column data type !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
            Me.Close()
            Exit Sub
        End If

        ' Three cases follow. With nothing saved and no reuse chosen, the list starts empty at
        ' index 0. With reuse chosen, the index becomes the last slot. With a saved set of fewer
        ' than two slots, the saved state is reset.
        If mSaveCol = False Then
            'check
            If mLoadCur_Col = True Then
                If SQLTblColSetting.Length - 1 > 0 Then
                    mSQLMemIndex = SQLTblColSetting.Length - 1
                Else
                    mSQLMemIndex = 0
                End If
            Else
                lstColAdd.Items.Clear()
                mSQLMemIndex = 0
                ' Leaves before List_SQL_Column, so an empty start gives no "Error while loading"
                ' message.
                Exit Sub
            End If
        Else
            If SQLTblColSetting.Length - 1 > 0 Then
                mSQLMemIndex = SQLTblColSetting.Length - 1
            Else
                ' A saved set of length 0 or 1 is treated as unusable, and the saved flag and
                ' array are reset together.
                mSaveCol = False
                ReDim SQLTblColSetting(0)
                MsgBox("Error while reading the SQL column information !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
                Exit Sub
            End If
        End If

        'load data into data listing
        If List_SQL_Column() <= 0 Then
            MsgBox("Error while loading SQL columns data !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        End If

    End Sub

    ''' <summary>
    ''' Fills the list with enabled entries and returns 1 if at least one was shown, else 0. Labels
    ''' carry the array slot plus one, not the list row, so disabled slots leave gaps in the
    ''' numbering.
    ''' </summary>
    Private Function List_SQL_Column() As Integer
        'get the setting
        Dim msg As String = ""
        Dim sqlraw As Integer = 0
        Dim count As Integer = 0
        For sqlraw = 0 To SQLTblColSetting.Length - 1
            If SQLTblColSetting(sqlraw).Enable = True Then
                If SQLTblColSetting(sqlraw).AllowNulls = True Then
                    msg = "Allow Null"
                Else
                    msg = "No null"
                End If
                lstColAdd.Items.Add(sqlraw + 1 & ".  " & SQLTblColSetting(sqlraw).Name & "  >> " & SQLTblColSetting(sqlraw).DataType & "  >> " & msg)
                count = 1
            End If
        Next sqlraw

        Return count
    End Function

    Private Sub txtColName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtColName.TextChanged
        'executing needed event
        If txtColName.Text <> "" And cmbDataType.Text <> "" Then
            cmdAdd.Enabled = True
        Else
            cmdAdd.Enabled = False
        End If
    End Sub

    Private Sub cmbDataType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDataType.SelectedIndexChanged
        If txtColName.Text <> "" And cmbDataType.Text <> "" Then
            cmdAdd.Enabled = True
        Else
            cmdAdd.Enabled = False
        End If

        ' Edit and Delete are turned on here only when a list row is actually selected; otherwise
        ' this block leaves them as they were.
        If txtColName.Text <> "" And cmbDataType.Text <> "" And lstColAdd.Items.Count > 0 And lstColAdd.SelectedIndex >= 0 Then
            If lstColAdd.GetSelected(lstColAdd.SelectedIndex) = True Then
                cmdDelete.Enabled = True
                cmdEdit.Enabled = True
            Else
                cmdDelete.Enabled = False
                cmdEdit.Enabled = False
            End If
        End If
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        On Error GoTo ErrHandler
        If txtColName.Text = "" Or cmbDataType.Text = "" Then
            MsgBox("Please choose the SQL column name or data type to add.", MsgBoxStyle.Exclamation, "Privinor SQL " & Application.ProductVersion)
            Exit Sub
        End If

        'disable buttons
        txtColName.Enabled = False
        cmbDataType.Enabled = False

        'execute command
        Dim readstatus As Integer = 0
        Dim mNullText As String = ""
        ' Status codes: 1 added, 2 limit reached, 3 name already present, 0 failed, and -2, -3 and
        ' -4 for data-type problems. Any other value falls through with no message.
        readstatus = mSQLCOLEngine.Add_SQLCol(txtColName.Text, cmbDataType.Text, chkNull.Checked, mSQLMemIndex)

        If readstatus = 1 Then
            If chkNull.Checked = True Then
                mNullText = "Allow Null"
            Else
                mNullText = "No Null"
            End If
            ' Only this branch adds a row without rebuilding the whole list, and its label uses
            ' mSQLMemIndex instead of the slot-plus-one numbering used elsewhere.
            lstColAdd.Items.Add(mSQLMemIndex & ".  " & txtColName.Text & "  >> " & cmbDataType.Text & "  >> " & mNullText)
            txtColName.Text = ""
        ElseIf readstatus = 2 Then
            txtColName.Text = ""
            MsgBox("The maximun SQL column entry limit is reached. Only " & mSQLCOLEngine.MaxSQLCol & " columns allowed !", MsgBoxStyle.Exclamation, "Privinor SQL " & Application.ProductVersion)
        ElseIf readstatus = 3 Then
            txtColName.Text = ""
            Beep()
            MsgBox("The SQL column is existed !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        ElseIf readstatus = 0 Then
            MsgBox("Failed to add the new SQL column !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        ElseIf readstatus = -2 Then
            MsgBox("Column datatype read failure !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        ElseIf readstatus = -3 Then
            MsgBox("Invalid column datatype !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        ElseIf readstatus = -4 Then
            MsgBox("Invalid column datatype format !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        End If

' There is no Exit Sub before this label. Every path that reaches the end runs this block, which
' re-enables the inputs and clears the name, and tells of an error that jumped here.
ErrHandler:
        ' Err.Number is nonzero only when a runtime error jumped here, so the normal path shows no
        ' message.
        If Err.Number <> 0 Then MsgBox("Failed to add the new SQL column !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        'enable buttons
        txtColName.Enabled = True
        cmbDataType.Enabled = True

        'reseting the text 
        txtColName.Text = ""
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        On Error GoTo ErrHandler
        ' A selected row is needed because Col_Index turns the list position into the array slot
        ' the engine works on.
        If lstColAdd.SelectedIndex < 0 Then
            MsgBox("Please select SQL column to delete !", MsgBoxStyle.Exclamation, "Privinor SQL " & Application.ProductVersion)
            Exit Sub
        End If

        If MsgBox("Do you want to delete the SQL column now ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Fladata SQL " & Application.ProductVersion) = MsgBoxResult.No Then
            Exit Sub
        End If

        'deactivate all commands
        txtColName.Enabled = False
        cmbDataType.Enabled = False
        cmdAdd.Enabled = False
        cmdEdit.Enabled = False
        cmdDelete.Enabled = False

        'execute command
        Dim readstatus As Integer = 0
        ' The list shows only enabled slots, so its position is turned into the column position.
        readstatus = mSQLCOLEngine.Delete_SQLCol(Col_Index(lstColAdd.SelectedIndex), mSQLMemIndex)

        ' On success the list is rebuilt from the whole array, so the remaining rows keep their
        ' slot-plus-one labels instead of being renumbered.
        If readstatus = 1 Then
            Dim sqlraw As Integer = 0
            Dim mNullText As String = ""

            'refresh the listing 
            lstColAdd.Items.Clear()
            For sqlraw = 0 To SQLTblColSetting.Length - 1
                If SQLTblColSetting(sqlraw).Enable = True Then
                    If SQLTblColSetting(sqlraw).AllowNulls = True Then
                        mNullText = "Allow Null"
                    Else
                        mNullText = "No Null"
                    End If
                    lstColAdd.Items.Add(sqlraw + 1 & ". " & SQLTblColSetting(sqlraw).Name & " >> " & SQLTblColSetting(sqlraw).DataType & " >> " & mNullText)
                End If
            Next sqlraw
        Else
            MsgBox("Failed to delete SQL column !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        End If

' As in cmdAdd there is no Exit Sub before this label, so inputs are unlocked and the name cleared
' on every path past the confirmation.
ErrHandler:
        If Err.Number <> 0 Then MsgBox("Failed to delete SQL column !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        'enable buttons
        txtColName.Enabled = True
        cmbDataType.Enabled = True

        'reset the entry
        txtColName.Text = ""
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        On Error GoTo ErrHandler
        If lstColAdd.SelectedIndex < 0 Then
            MsgBox("Please select SQL column to edit !", MsgBoxStyle.Exclamation, "Privinor SQL " & Application.ProductVersion)
            Exit Sub
        End If

        ' Edit sends the current name, type and nulls inputs as the new values. The mouse-down
        ' handler loads these from the selected entry, so the user changes them after selecting.
        If MsgBox("Do you want to edit the SQL column ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Fladata SQL " & Application.ProductVersion) = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim lstIdx As Integer = 0
        Dim readstatus As Integer = 0

        cmdAdd.Enabled = False
        ' Edit stays enabled while the call runs; only Add and Delete are switched off and then
        ' restored below.
        cmdEdit.Enabled = True
        cmdDelete.Enabled = False

        'And processing edit command
        lstIdx = Col_Index(lstColAdd.SelectedIndex)
        ' If no enabled slot matches the row, Col_Index gives -1 and that is passed on unchanged.
        readstatus = mSQLCOLEngine.Edit_SQLCol(lstIdx, cmbDataType.Text, chkNull.Checked, txtColName.Text, mSQLMemIndex)

        If readstatus = 1 Then
            Dim sqlraw As Integer = 0
            Dim mNullText As String = ""

            'refresh the listing 
            lstColAdd.Items.Clear()
            ' This rebuild walks slots 0 through mSQLMemIndex rather than the whole array, so it
            ' lists only entries up to that index.
            For sqlraw = 0 To mSQLMemIndex
                If SQLTblColSetting(sqlraw).Enable = True Then
                    If SQLTblColSetting(sqlraw).AllowNulls = True Then
                        mNullText = "Allow Null"
                    Else
                        mNullText = "No Null"
                    End If
                    lstColAdd.Items.Add(sqlraw + 1 & ". " & SQLTblColSetting(sqlraw).Name & " >> " & SQLTblColSetting(sqlraw).DataType & " >> " & mNullText)
                End If
            Next sqlraw
        ElseIf readstatus = -2 Then
            MsgBox("Column datatype read failure !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        ElseIf readstatus = -3 Then
            MsgBox("Invalid column datatype found !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        Else
            MsgBox("Failed to edit SQL column !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
        End If

        cmdAdd.Enabled = True
        cmdDelete.Enabled = True
        ' Keeps the error message below for the On Error path only.
        Exit Sub

ErrHandler:
        cmdAdd.Enabled = True
        cmdDelete.Enabled = True

        MsgBox("Error while editing SQL column !", MsgBoxStyle.Critical, "Privinor SQL " & Application.ProductVersion)
    End Sub

    ''' <summary>
    ''' Copies the selected entry into the inputs so Edit starts from the stored values.
    ''' </summary>
    Private Sub lstColAdd_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstColAdd.MouseDown
        If lstColAdd.Items.Count > 0 Then
            If lstColAdd.SelectedIndex < 0 Then
                Exit Sub
            End If

            ' The entry is read through Col_Index, so a disabled slot ahead of the row does not
            ' shift which entry fills the inputs.
            If lstColAdd.GetSelected(lstColAdd.SelectedIndex) = True Then
                Dim colIdx As Integer = Col_Index(lstColAdd.SelectedIndex)
                txtColName.Text = SQLTblColSetting(colIdx).Name
                cmbDataType.Text = SQLTblColSetting(colIdx).DataType
                chkNull.Checked = SQLTblColSetting(colIdx).AllowNulls
            Else
                ' When the row is not selected, Edit and Delete are turned off and the inputs are
                ' cleared, so a later Add starts empty.
                cmdDelete.Enabled = False
                cmdEdit.Enabled = False
                txtColName.Text = ""
                cmbDataType.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' The array position of a list row: the list shows the enabled slots in array order, so a
    ''' disabled slot before the row moves it further down the array.
    ''' </summary>
    Private Function Col_Index(ByVal ListIndex As Integer) As Integer
        Dim sqlraw As Integer
        For sqlraw = 0 To SQLTblColSetting.Length - 1
            If SQLTblColSetting(sqlraw).Enable = True Then
                ' Counts down once per enabled slot. With Enable flags T,F,T,T and ListIndex 1,
                ' slot 0 brings it to 0, slot 1 is skipped and slot 2 is returned.
                If ListIndex = 0 Then Return sqlraw
                ListIndex -= 1
            End If
        Next sqlraw
        ' Reached when the row is negative or not less than the number of enabled slots.
        Return -1
    End Function

    Private Sub lstColAdd_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstColAdd.MouseMove
        ' Hovering over the list is what re-enables Delete, Edit, Up and Down once a row is
        ' selected, and disables them when none is.
        If lstColAdd.Items.Count <= 0 Or lstColAdd.SelectedIndex < 0 Then
            cmdDelete.Enabled = False
            cmdEdit.Enabled = False
            cmdUp.Enabled = False
            cmdDown.Enabled = False
        Else
            cmdDelete.Enabled = True
            cmdEdit.Enabled = True
            cmdUp.Enabled = True
            cmdDown.Enabled = True
        End If
    End Sub

    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        If lstColAdd.SelectedIndex < 0 Then
            MsgBox("Please select SQL column to move up !", MsgBoxStyle.Exclamation, "Privinor SQL " & Application.ProductVersion)
            Exit Sub
        End If

        Dim slctInd As Integer = 0

        'executing Move UP function
        slctInd = lstColAdd.SelectedIndex
        cmdAdd.Enabled = False
        cmdEdit.Enabled = False
        cmdDelete.Enabled = False

        Dim setsts As Integer = 0
        ' The engine works on the array slot, while slctInd stays a list row for the reselection
        ' below.
        setsts = mSQLCOLEngine.MoveUp(Col_Index(slctInd), mSQLMemIndex)

        If setsts = 1 Then
            'Refresh another time
            Dim sqlraw As Integer = 0
            Dim mNullText As String = ""

            'refresh the listing 
            lstColAdd.Items.Clear()
            For sqlraw = 0 To SQLTblColSetting.Length - 1
                If SQLTblColSetting(sqlraw).Enable = True Then
                    If SQLTblColSetting(sqlraw).AllowNulls = True Then
                        mNullText = "Allow Null"
                    Else
                        mNullText = "No Null"
                    End If
                    lstColAdd.Items.Add(sqlraw + 1 & ". " & SQLTblColSetting(sqlraw).Name & " >> " & SQLTblColSetting(sqlraw).DataType & " >> " & mNullText)
                End If
            Next sqlraw

            'Move the focus back accordingly
            If slctInd - 1 > 0 Then
                lstColAdd.SelectedIndex = slctInd - 1
            ElseIf slctInd - 1 = mSQLMemIndex Then
                lstColAdd.SelectedIndex = slctInd
            Else
                lstColAdd.SelectedIndex = 0
            End If
        Else
            'not moved
        End If

        'update
        cmdAdd.Enabled = True
        cmdEdit.Enabled = True
        cmdDelete.Enabled = True
    End Sub

    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        If lstColAdd.SelectedIndex < 0 Then
            MsgBox("Please select SQL column to move down !", MsgBoxStyle.Exclamation, "Privinor SQL " & Application.ProductVersion)
            Exit Sub
        End If

        Dim slctInd As Integer = 0

        'executing Move Down function
        slctInd = lstColAdd.SelectedIndex
        cmdAdd.Enabled = False
        cmdEdit.Enabled = False
        cmdDelete.Enabled = False

        Dim setsts As Integer = 0
        setsts = mSQLCOLEngine.MoveDown(Col_Index(slctInd), mSQLMemIndex)

        If setsts = 1 Then
            'Refresh another time
            Dim sqlraw As Integer = 0
            Dim mNullText As String = ""

            'refresh the listing 
            lstColAdd.Items.Clear()
            For sqlraw = 0 To SQLTblColSetting.Length - 1
                If SQLTblColSetting(sqlraw).Enable = True Then
                    If SQLTblColSetting(sqlraw).AllowNulls = True Then
                        mNullText = "Allow Null"
                    Else
                        mNullText = "No Null"
                    End If
                    lstColAdd.Items.Add(sqlraw + 1 & ". " & SQLTblColSetting(sqlraw).Name & " >> " & SQLTblColSetting(sqlraw).DataType & " >> " & mNullText)
                End If
            Next sqlraw

            'Move the focus back accordingly
            If slctInd + 1 < mSQLMemIndex Then
                lstColAdd.SelectedIndex = slctInd + 1
            ElseIf slctInd + 1 = mSQLMemIndex Then
                lstColAdd.SelectedIndex = slctInd
            Else
                lstColAdd.SelectedIndex = mSQLMemIndex - 1
            End If
        Else
            'not moved
        End If

        'update
        cmdAdd.Enabled = True
        cmdEdit.Enabled = True
        cmdDelete.Enabled = True
    End Sub

    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        ' Answering No discards every change made on this form, not only the last one: the shared
        ' array is cut back to one slot and both flags are cleared.
        If MsgBox("Save the SQL column information ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Privinor SQL " & Application.ProductVersion) = MsgBoxResult.No Then
            mSaveCol = False
            mColChanged = False
            ReDim SQLTblColSetting(0)
        Else
            mSaveCol = True
            mColChanged = True
        End If

        ' The summary is built after the flag is set, so it reads the saved array on Yes and
        ' SQLTblCol on No. Closing then runs FormClosing, which shows frmSetting again.
        frmSetting.txtTblCol.Text = Update_tbltext(mSaveCol)
        Me.Close()
    End Sub

    'Used by Edit Column to load current column
    Public Sub New(ByVal SQL_tagInfo As Array)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If mSaveCol = False Then
            ' The reuse question is asked only when no column set is saved yet. On Yes the passed
            ' array becomes SQLTblColSetting and mLoadCur_Col tells Load to list its entries.
            If MsgBox("Do you want to use the current SQL table's columns for your new SQL table ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Privinor SQL " & Application.ProductVersion) = MsgBoxResult.Yes Then
                SQLTblColSetting = SQL_tagInfo
                mLoadCur_Col = True
            Else
                mLoadCur_Col = False
            End If
        End If
    End Sub

End Class
