''' <summary>
''' The column editor as frmAddCol drives SQLTableCol: an engine for the SQL type, the shared
''' SQLTblColSetting list and the index the form keeps.
''' </summary>
Public Class ColumnEditorTests
    ''' <summary>
    ''' mMem is passed to every call and checked afterwards. The tests expect it to equal the number
    ''' of columns kept: 2 after A and B are accepted and C is refused, and 2 after one of three
    ''' columns is deleted.
    ''' </summary>
    Private mMem As Integer = 0
    Private mEngine As New SQLTableCol

    ''' <summary>
    ''' SQLTblColSetting is shared rather than held by the instance, and xUnit creates a new
    ''' instance for each test. Resizing the list to one element here therefore starts every test
    ''' empty; without it, columns from one test would show up in the next.
    ''' </summary>
    Public Sub New()
        ReDim SQLTblColSetting(0)
        mEngine.MaxSQLCol = MAX_SQLTBLCOL
        mEngine.SQL_DB_Type = 0
    End Sub

    ''' <summary>
    ''' Only enabled entries count, in list order, so the order checks after moves and deletes see
    ''' the list as the form would show it.
    ''' </summary>
    Private Function Names() As String()
        Return SQLTblColSetting.Where(Function(c) c.Enable).Select(Function(c) c.Name).ToArray()
    End Function

    <Fact>
    Public Sub Adds_Columns_And_Refuses_Unknown_Type_And_Bad_Size()
        Assert.Equal(1, mEngine.Add_SQLCol("Tagname", "varchar(50)", True, mMem))
        Assert.Equal(1, mEngine.Add_SQLCol("Value", "float", False, mMem))
        Assert.Equal(-3, mEngine.Add_SQLCol("Price", "currency", True, mMem))
        Assert.Equal(-4, mEngine.Add_SQLCol("Note", "varchar(200)", True, mMem))
        Assert.Equal({"Tagname", "Value"}, Names())
        Assert.False(SQLTblColSetting(1).AllowNulls)
        Assert.False(mEngine.SQLColEmpty)
    End Sub

    <Fact>
    Public Sub Refuses_A_Duplicate_Name_And_Columns_Past_The_Limit()
        ' Under these expectations a limit of 1 still admits two columns (A and B). A name that
        ' differs only in case ("a") is refused with 3 before that, and the third column (C) is
        ' refused with 2.
        mEngine.MaxSQLCol = 1
        Assert.Equal(1, mEngine.Add_SQLCol("A", "int", True, mMem))
        Assert.Equal(3, mEngine.Add_SQLCol("a", "int", True, mMem))
        Assert.Equal(1, mEngine.Add_SQLCol("B", "int", True, mMem))
        Assert.Equal(2, mEngine.Add_SQLCol("C", "int", True, mMem))
        Assert.Equal({"A", "B"}, Names())
        ' The refused column takes no slot.
        Assert.Equal(2, mMem)
    End Sub

    <Fact>
    Public Sub Edits_Deletes_And_Moves_Columns()
        For Each name As String In {"A", "B", "C"}
            mEngine.Add_SQLCol(name, "int", True, mMem)
        Next
        Assert.Equal(1, mEngine.Edit_SQLCol(1, "bit", False, "B2", mMem))
        ' Giving column 1 the name of another column (C) is refused with 0. The unknown type after
        ' it is refused with -3, and DataType keeps "bit" from the first edit.
        Assert.Equal(0, mEngine.Edit_SQLCol(1, "bit", False, "C", mMem))
        Assert.Equal(-3, mEngine.Edit_SQLCol(1, "currency", False, "B2", mMem))
        Assert.Equal("bit", SQLTblColSetting(1).DataType)

        Assert.Equal(1, mEngine.MoveDown(0, mMem))
        Assert.Equal({"B2", "A", "C"}, Names())
        ' Moving the last row down or the first row up returns 0 and leaves the order unchanged.
        Assert.Equal(0, mEngine.MoveDown(2, mMem))
        Assert.Equal(1, mEngine.MoveUp(2, mMem))
        Assert.Equal({"B2", "C", "A"}, Names())
        Assert.Equal(0, mEngine.MoveUp(0, mMem))

        Assert.Equal(1, mEngine.Delete_SQLCol(0, mMem))
        Assert.Equal({"C", "A"}, Names())
        Assert.Equal(2, mMem)
        ' Deleting B2 frees its name, so adding it again succeeds. Deleting index 0 three times
        ' then empties the list.
        Assert.Equal(1, mEngine.Add_SQLCol("B2", "int", True, mMem))
        For Each i As Integer In {0, 0, 0}
            Assert.Equal(1, mEngine.Delete_SQLCol(i, mMem))
        Next
        Assert.True(mEngine.SQLColEmpty)
    End Sub

    ''' <summary>
    ''' A user's click on a list row.
    ''' </summary>
    Private Sub Click_Row(ByVal List As ListBox, ByVal Row As Integer)
        ' This raises the list's MouseDown and MouseMove events through Control's protected
        ' methods, at a point 5 pixels in from the row's left edge and halfway down it. Only the
        ' form's handlers for those events see the row under that point.
        Dim place = List.GetItemRectangle(Row)
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, place.X + 5, place.Y + place.Height \ 2, 0)
        For Each handler As String In {"OnMouseDown", "OnMouseMove"}
            GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(List, {args})
        Next
    End Sub

    <Fact>
    Public Sub From_Configuration_Edits_The_Configured_Columns_Past_A_Gap()
        ' Column tags 0, 2 and 3: the configuration leaves slot 1 free.
        Write_Config("db", "tbl", True, "csv", "bck")
        Dim doc As New Xml.XmlDocument
        doc.Load(ConfigFile)
        ' Removing ColTag1 leaves the configured column tags at 0, 2 and 3.
        doc.DocumentElement("ColInfo").RemoveChild(doc.DocumentElement("ColInfo")("ColTag1"))
        doc.Save(ConfigFile)
        mSaveCol = False
        Dim setting As frmSetting = Global.Privinor.My.MyProject.Forms.frmSetting
        Try
            setting.Show()
            setting.txtDBtable.Text = "tbl2"
            ' Answering answers each message box with the given result and returns the texts it
            ' showed, as the check on the delete click bears out.
            Answering(DialogResult.Yes, AddressOf setting.cmdColCreate.PerformClick)
            Dim editor As frmAddCol = Application.OpenForms.OfType(Of frmAddCol)().Single()
            ' All three configured columns are listed despite the gap. Row 1 therefore holds the
            ' column from tag 2, not tag 1.
            Assert.Equal(3, editor.lstColAdd.Items.Count)

            Click_Row(editor.lstColAdd, 1)
            Assert.Equal("Qualities", editor.txtColName.Text)
            Assert.Equal("int", editor.cmbDataType.Text)
            Assert.Equal({"Do you want to delete the SQL column now ?"}, Answering(DialogResult.Yes, AddressOf editor.cmdDelete.PerformClick))
            Assert.Equal({"Tagname", "Timestamp"}, Names())
            editor.Close()
        Finally
            ' Disposing in Finally removes the default frmSetting instance even when an assertion
            ' fails, so the next access through My.Forms gets a new form.
            setting.Dispose()
        End Try
    End Sub
End Class
