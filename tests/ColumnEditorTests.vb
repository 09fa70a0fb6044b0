''' <summary>
''' The column editor as frmAddCol drives SQLTableCol: an engine for the SQL type, the shared
''' SQLTblColSetting list and the index the form keeps.
''' </summary>
Public Class ColumnEditorTests
    Private mMem As Integer = 0
    Private mEngine As New SQLTableCol

    Public Sub New()
        ReDim SQLTblColSetting(0)
        mEngine.MaxSQLCol = MAX_SQLTBLCOL
        mEngine.SQL_DB_Type = 0
    End Sub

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
        Assert.Equal(0, mEngine.Edit_SQLCol(1, "bit", False, "C", mMem))
        Assert.Equal(-3, mEngine.Edit_SQLCol(1, "currency", False, "B2", mMem))
        Assert.Equal("bit", SQLTblColSetting(1).DataType)

        Assert.Equal(1, mEngine.MoveDown(0, mMem))
        Assert.Equal({"B2", "A", "C"}, Names())
        Assert.Equal(0, mEngine.MoveDown(2, mMem))
        Assert.Equal(1, mEngine.MoveUp(2, mMem))
        Assert.Equal({"B2", "C", "A"}, Names())
        Assert.Equal(0, mEngine.MoveUp(0, mMem))

        Assert.Equal(1, mEngine.Delete_SQLCol(0, mMem))
        Assert.Equal({"C", "A"}, Names())
        Assert.Equal(2, mMem)
        Assert.Equal(1, mEngine.Add_SQLCol("B2", "int", True, mMem))
        For Each i As Integer In {0, 0, 0}
            Assert.Equal(1, mEngine.Delete_SQLCol(i, mMem))
        Next
        Assert.True(mEngine.SQLColEmpty)
    End Sub

End Class
