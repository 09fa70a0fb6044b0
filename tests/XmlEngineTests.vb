Imports System.Xml

Public Class XmlEngineTests
    Private Function Written_Config() As XML_engine
        ' Rewrites the configuration file each time, so each edit starts from the same four
        ' sections.
        Write_Config("db", "tbl", True, "csv", "bck")
        Return New XML_engine(ConfigFile)
    End Function

    <Fact>
    Public Sub Column_Section_Refuses_A_Foreign_Child_Or_Order()
        Dim cols() As String = Nothing
        Dim doc As New XmlDocument
        Written_Config()
        doc.Load(ConfigFile)
        ' One extra element inside ColInfo makes Read_SQLCol_data return -4.
        doc.DocumentElement("ColInfo").AppendChild(doc.CreateElement("Note"))
        doc.Save(ConfigFile)
        Assert.Equal(-4, New XML_engine(ConfigFile).Read_SQLCol_data("colinfo", cols))

        Written_Config()
        doc.Load(ConfigFile)
        Dim tag As XmlNode = doc.DocumentElement("ColInfo").FirstChild
        ' Appending an existing child moves it, so Name becomes the last child of the first
        ' column; this change of order gives -2.
        tag.AppendChild(tag("Name"))
        doc.Save(ConfigFile)
        Assert.Equal(-2, New XML_engine(ConfigFile).Read_SQLCol_data("colinfo", cols))
    End Sub

    <Fact>
    Public Sub Update_And_Delete_Change_Only_What_They_Name()
        Dim xml As XML_engine = Written_Config()
        Dim ope() As String = Nothing, sql() As String = Nothing, cols() As String = Nothing
        ' Only backupfolder, the second operation field, changes; the other operation fields and
        ' the SQL section stay as written.
        Assert.Equal(1, xml.Update_data("operation", "backupfolder", "elsewhere"))
        xml.Read_data("operation", ope)
        Assert.Equal({"csv", "elsewhere", "2", ""}, ope.Take(4))
        xml.Read_data("SQL", sql)
        Assert.Equal({SERVER, LOGIN, PASSWORD, "0"}, sql.Take(4))

        Assert.Equal(1, xml.Delete_data("ColInfo"))
        ' With ColInfo deleted, reading it returns 0, while the operation section keeps the
        ' earlier update.
        Assert.Equal(0, xml.Read_SQLCol_data("colinfo", cols))
        xml.Read_data("operation", ope)
        Assert.Equal("elsewhere", ope(1))
    End Sub
End Class
