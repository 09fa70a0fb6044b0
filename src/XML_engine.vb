' Keeps a program's settings in one XML file whose path is fixed at construction. Create_XML
' writes an empty root element, the Insert methods append setting groups under it, and the read,
' update and delete methods find a group by the case-insensitive local name of a direct child of
' the root. No document is held between calls: each method reloads the file and, when it changes
' anything, saves it back, so each call sees what earlier calls wrote. Create_XML has to run
' first, because the other methods return 0 when the file does not exist.
Imports System
Imports System.Xml
Imports System.IO
Public Class XML_engine

    ''' <summary>
    ''' Path of the settings file, read from disk afresh by every method.
    ''' </summary>
    Private mXMLfile As String = ""
    ''' <summary>
    ''' Read once when the object is built; Create_XML writes it into the header comment.
    ''' </summary>
    Private mProductversion As String = Application.ProductVersion
    'TAB error
    'L1 : NILAI TAK SAH
    'L2: Struktur XML tidak sah
    'L3 : col data XML kosong
    'L4 : Tagcol tidak sah

    Public Sub New(ByVal xml_file As String)
        ' Only stores the path. The file need not exist yet, so Create_XML can be called
        ' afterwards to make it.
        mXMLfile = xml_file
    End Sub

    ' read SQL table col
    Public Function Read_SQLCol_data(ByVal NodeRead As String, ByRef SQLCol() As String) As Integer
        ' Flattens the column descriptions under the named group into SQLCol as repeating runs of
        ' tag number, Name, DataType and AllowNulls text. Returns 1 when the group is found, and 0
        ' when the file or group is missing or NodeRead is empty. Returns -3 or -4 for a bad
        ' column tag and -2 for a misordered field; after a negative result SQLCol keeps whatever
        ' was written so far. Load errors are not trapped here and reach the caller.
        Dim mResult As Integer = 0

        If Not IO.File.Exists(mXMLfile) Or NodeRead = "" Then Return mResult

        Dim xmlNode As XmlNode
        Dim xmlChildNode As XmlNode
        Dim mSubChildNode As XmlNode
        Dim SQLColCounter As Integer = 0
        Dim FoundtheNode As Boolean = False
        Dim mTag As String = ""
        Dim ret0 As Integer = 0
        Dim ChildElementCounter As Integer = 0
        Dim xmlDoc As New XmlDocument

        ' Without a resolver, Load does not fetch external DTDs or entities referenced by the
        ' file.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(mXMLfile)

        For Each xmlNode In xmlDoc.DocumentElement.ChildNodes
            ' Only the first child of the root whose local name matches, ignoring case, is read;
            ' FoundtheNode stops any later match.
            If xmlNode.LocalName.ToLower = NodeRead.ToLower And Not FoundtheNode = True Then
                FoundtheNode = True
                For Each xmlChildNode In xmlNode.ChildNodes
                    mTag = xmlChildNode.Name.ToLower 'check if tagcol or not

                    If mTag = "" Then
                        mResult = -3
                        GoTo Exit_Read_SQLCol_data
                    End If

                    ' A comment or text node inside the group has a name such as #comment, so it
                    ' fails this check and gives -4.
                    ret0 = InStr(mTag, "coltag")

                    If ret0 <= 0 Then
                        mResult = -4
                        GoTo Exit_Read_SQLCol_data
                    End If

                    ' Keeps all but six characters from the right, so a lowercased name starting
                    ' with coltag leaves just its number: coltag12 gives 12.
                    mTag = Right(mTag, Len(mTag) - 6)


                    ' Setting the upper bound to counter + 1 keeps one spare slot at the end.
                    ' After one column with three fields, indexes 0 to 3 are filled and index 4 is
                    ' empty.
                    ReDim Preserve SQLCol(SQLColCounter + 1)

                    SQLCol(SQLColCounter) = mTag

                    SQLColCounter += 1

                    While ChildElementCounter < xmlChildNode.ChildNodes.Count

                        mSubChildNode = xmlChildNode.ChildNodes.Item(ChildElementCounter)

                        ' Only the first three fields are checked for order: Name, DataType,
                        ' AllowNulls. A fourth or later field is copied without a check, and a
                        ' column with fewer fields simply adds fewer values.
                        If (ChildElementCounter = 0 And mSubChildNode.Name.ToLower.Trim <> "name") Or (ChildElementCounter = 1 And mSubChildNode.Name.ToLower.Trim <> "datatype") Or (ChildElementCounter = 2 And mSubChildNode.Name.ToLower.Trim <> "allownulls") Then
                            mResult = -2
                            GoTo Exit_Read_SQLCol_data
                        End If

                        ReDim Preserve SQLCol(SQLColCounter + 1)
                        SQLCol(SQLColCounter) = mSubChildNode.InnerText
                        ChildElementCounter += 1
                        SQLColCounter += 1

                    End While

                    ' Reset so that the next column's fields are checked from position 0 again.
                    ChildElementCounter = 0

                Next
            End If
            ' Reached after the matching group has been processed. A group with no children still
            ' yields 1 and leaves SQLCol as the caller passed it.
            If FoundtheNode = True Then
                mResult = 1
                FoundtheNode = False
                Exit For
            End If

        Next xmlNode
Exit_Read_SQLCol_data:
        xmlChildNode = Nothing
        mSubChildNode = Nothing
        xmlNode = Nothing
        xmlDoc = Nothing

        Return mResult

    End Function


    'read data
    Public Function Read_data(ByVal NodeRead As String, ByRef ElementVal() As String) As Integer

        ' Copies the inner text of every child of the first matching group into ElementVal, in
        ' document order. Any runtime error, including a failed Load, gives -1. Returns 1 even
        ' when no group matches, and then ElementVal is not touched.
        On Error GoTo Exit_Read_data

        If Not IO.File.Exists(mXMLfile) Or NodeRead = "" Then Return 0

        Dim xmlNode As XmlNode 'the listing node
        Dim xmlChildNode As XmlNode 'the child listing
        Dim ElementCounter As Integer = 0 'the child element counter in each listing
        Dim FoundtheNode As Boolean = False 'indicate the find node is found
        Dim xmlDoc As New XmlDocument

        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(mXMLfile)

        For Each xmlNode In xmlDoc.DocumentElement.ChildNodes
            If xmlNode.LocalName.ToLower = NodeRead.ToLower And Not FoundtheNode = True Then
                FoundtheNode = True
                ' ReDim to the child count gives count + 1 slots and discards earlier contents.
                ' For a SQL group with four children, ElementVal(0) to (3) hold server, user,
                ' password and type, and ElementVal(4) stays empty.
                ReDim ElementVal(xmlNode.ChildNodes.Count)
                While ElementCounter < xmlNode.ChildNodes.Count
                    xmlChildNode = xmlNode.ChildNodes.Item(ElementCounter) 'check the child node value
                    ElementVal(ElementCounter) = xmlChildNode.InnerText
                    ElementCounter += 1
                End While
            End If
            If FoundtheNode = True Then
                Exit For
            End If

        Next xmlNode

        xmlNode = Nothing
        xmlChildNode = Nothing
        xmlDoc = Nothing

        Return 1
Exit_Read_data:
        Return -1
    End Function

    'update value
    Public Function Update_data(ByVal NodeUpdate As String, ByVal ElementUpdate As String, mNewVal As String) As Integer

        ' Sets the text of the first child whose local name matches ElementUpdate, ignoring case,
        ' inside a group matching NodeUpdate. The file is saved and 1 returned whether or not a
        ' match was found; runtime errors give -1.
        On Error GoTo Exit_Update_data

        If Not IO.File.Exists(mXMLfile) Or NodeUpdate = "" Or ElementUpdate = "" Then Return 0

        Dim xmlNode As XmlNode 'the listing node
        Dim xmlChildNode As XmlNode 'the child listing
        Dim ElementCounter As Integer = 0 'the child element counter in each listing
        Dim FoundtheElement As Boolean = False 'indicate the find node is found
        Dim xmlDoc As New XmlDocument

        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(mXMLfile)

        For Each xmlNode In xmlDoc.DocumentElement.ChildNodes
            If xmlNode.LocalName.ToLower = NodeUpdate.ToLower Then 'look for the main node
                While ElementCounter < xmlNode.ChildNodes.Count
                    xmlChildNode = xmlNode.ChildNodes.Item(ElementCounter) 'check the child node value
                    If FoundtheElement = False And xmlChildNode.LocalName.ToLower = ElementUpdate.ToLower Then 'look for the ELEMENT node
                        ' The indexer looks the child up by the name as stored in the file, so the
                        ' child's own LocalName is passed rather than the caller's possibly
                        ' differently cased ElementUpdate.
                        xmlNode(xmlChildNode.LocalName).InnerText = mNewVal
                        FoundtheElement = True
                        Exit While
                    End If
                    ElementCounter += 1
                End While
            End If

            If FoundtheElement = True Then
                Exit For
            End If
        Next xmlNode

        xmlDoc.Save(mXMLfile)
        xmlNode = Nothing
        xmlChildNode = Nothing
        xmlDoc = Nothing

        Return 1
Exit_Update_data:
        Return -1
    End Function

    'create xml file
    Public Function Create_XML() As Integer

        ' Returns 2 without touching an existing file, 1 after writing a new one, and -1 on any
        ' writer error.
        On Error GoTo Exit_Create_xml

        Dim xws As XmlWriterSettings = New XmlWriterSettings() 'create XML structure

        ' Indent puts each element on its own line in the written file.
        xws.Indent = True
        xws.NewLineOnAttributes = True

        If IO.File.Exists(mXMLfile) = True Then Return 2 'file is exist


        Using xmlWriter As XmlWriter = XmlWriter.Create(mXMLfile, xws)
            ' The header comments carry the program version and the creation date and time. They
            ' sit before the root, so no method here reads them back.
            xmlWriter.WriteComment("Privinor SQL " & mProductversion)
            xmlWriter.WriteComment("Created on " & DateString & " " & TimeOfDay)
            xmlWriter.WriteComment("Developer website: http://www.vendor-site.example   Support email: support@vendor-site.example")
            xmlWriter.WriteComment("Copyright (C) 2008 by Example Software & Partner Associates.")
            ' An empty root element is written; every Insert method appends its groups as children
            ' of it.
            xmlWriter.WriteStartElement("Privinor")
            xmlWriter.WriteEndElement()
        End Using

        xws = Nothing
        Return 1
Exit_Create_xml:
        Return -1
    End Function

    ' Insert SQL server setting
    Public Function Insert_SQLServer(ByVal ServerName As String, ByVal SQLUser As String, ByVal SQLPsw As String, ByVal SQLType As Integer) As Integer
        '-1 = error
        '0 = UNKNOWN data
        '1 = OK

        On Error GoTo Exit_Insert_data

        ' Appends a comment and a new SQL group rather than replacing an earlier one. If called
        ' twice, Read_data, Update_data and Delete_data act on the first SQL group. SQLType is
        ' stored as its decimal text through implicit conversion.
        Dim xmlSQLelement As XmlElement
        Dim xmlAddComment As XmlComment
        Dim xmlSQLServer As XmlElement
        Dim xmlSQLUser As XmlElement
        Dim xmlSQLPassword As XmlElement
        Dim xmlSQLType As XmlElement
        Dim xmlDoc As New XmlDocument


        ' Returns 0 before loading when Create_XML has not made the file yet.
        If Not IO.File.Exists(mXMLfile) Then Return 0

        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(mXMLfile)
        'create new node
        xmlSQLelement = xmlDoc.CreateElement("SQL")
        xmlSQLServer = xmlDoc.CreateElement("ServerName")
        xmlSQLUser = xmlDoc.CreateElement("ServerUser")
        xmlSQLPassword = xmlDoc.CreateElement("UserPsw")
        xmlSQLType = xmlDoc.CreateElement("ServerType")
        xmlAddComment = xmlDoc.CreateComment("************ SQL server setting ****************")

        ' Read_data returns these values by position in the order they are appended below: server,
        ' user, password, type.
        xmlSQLServer.InnerText = ServerName
        xmlSQLUser.InnerText = SQLUser
        xmlSQLPassword.InnerText = SQLPsw
        xmlSQLType.InnerText = SQLType


        'store value into node
        xmlSQLelement.AppendChild(xmlSQLServer)
        xmlSQLelement.AppendChild(xmlSQLUser)
        xmlSQLelement.AppendChild(xmlSQLPassword)
        xmlSQLelement.AppendChild(xmlSQLType)


        xmlDoc.DocumentElement.AppendChild(xmlAddComment)
        xmlDoc.DocumentElement.AppendChild(xmlSQLelement)
        xmlDoc.Save(mXMLfile)

        xmlSQLelement = Nothing
        xmlSQLServer = Nothing
        xmlSQLUser = Nothing
        xmlSQLPassword = Nothing
        xmlSQLType = Nothing
        xmlDoc = Nothing

        Return 1
Exit_Insert_data:
        xmlDoc = Nothing
        Return -1
    End Function

    ' insert database setting
    Public Function Insert_Database(ByVal DBpath As String, ByVal Tablename As String, ByVal Auto_DBcreate As Boolean, ByVal Tablecol_create As Boolean) As Integer
        '-1 = error
        '0 = UNKNOWN data
        '1 = OK

        On Error GoTo Exit_Insert_data

        ' Follows the same append pattern as Insert_SQLServer, building a Database group of
        ' DBpath, Tablename, DBcreate and TblCreate.
        Dim xmlDBelement As XmlElement
        Dim xmlAddComment As XmlComment
        Dim xmlDBpath As XmlElement
        Dim xmlDBTable As XmlElement
        Dim xmlAutoCreateDB As XmlElement
        Dim xmlTblCreate As XmlElement
        Dim xmlDoc As New XmlDocument

        If Not IO.File.Exists(mXMLfile) Then Return 0

        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(mXMLfile)
        'create new node
        xmlDBelement = xmlDoc.CreateElement("Database")
        xmlDBpath = xmlDoc.CreateElement("DBpath")
        xmlDBTable = xmlDoc.CreateElement("Tablename")
        xmlAutoCreateDB = xmlDoc.CreateElement("DBcreate")
        xmlTblCreate = xmlDoc.CreateElement("TblCreate")

        xmlAddComment = xmlDoc.CreateComment("************ database setting ****************")

        xmlDBpath.InnerText = DBpath
        xmlDBTable.InnerText = Tablename
        ' Flags are stored as the text 1 or 0, so Read_data gives back the string "1" for True.
        If Auto_DBcreate = True Then
            xmlAutoCreateDB.InnerText = "1"
        Else
            xmlAutoCreateDB.InnerText = "0"
        End If
        If Tablecol_create Then
            xmlTblCreate.InnerText = "1"
        Else
            xmlTblCreate.InnerText = "0"
        End If

        'store value into node
        xmlDBelement.AppendChild(xmlDBpath)
        xmlDBelement.AppendChild(xmlDBTable)
        xmlDBelement.AppendChild(xmlAutoCreateDB)
        xmlDBelement.AppendChild(xmlTblCreate)

        xmlDoc.DocumentElement.AppendChild(xmlAddComment)
        xmlDoc.DocumentElement.AppendChild(xmlDBelement)
        xmlDoc.Save(mXMLfile)

        xmlDBelement = Nothing
        xmlDBpath = Nothing
        xmlDBTable = Nothing
        xmlTblCreate = Nothing
        xmlAutoCreateDB = Nothing
        xmlDoc = Nothing

        Return 1
Exit_Insert_data:
        xmlDoc = Nothing
        Return -1
    End Function

    'insert Operation setting
    Public Function Insert_Operation(ByVal CSVpath As String, ByVal Backuppath As String, _
                                     ByVal CSVAfterImportOption As Integer, Optional CSVCol As String = "") As Integer
        '-1 = error
        '0 = UNKNOWN data
        '1 = OK

        On Error GoTo Exit_Insert_data

        ' Builds an Operation group of CSVpath, Backupfolder, CSVoption and TblCSV. When CSVCol is
        ' omitted, TblCSV is written as an empty element.
        Dim xmlOperationElement As XmlElement
        Dim xmlAddComment As XmlComment
        Dim xmlCSVpath As XmlElement
        Dim xmlBackupFolder As XmlElement
        Dim xmlCSVOption As XmlElement
        Dim xmlCSVTbl As XmlElement
        Dim xmlDoc As New XmlDocument


        If Not IO.File.Exists(mXMLfile) Then Return 0

        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(mXMLfile)
        'create new node
        xmlOperationElement = xmlDoc.CreateElement("Operation")
        xmlCSVpath = xmlDoc.CreateElement("CSVpath")
        xmlBackupFolder = xmlDoc.CreateElement("Backupfolder")
        xmlCSVOption = xmlDoc.CreateElement("CSVoption")
        xmlCSVTbl = xmlDoc.CreateElement("TblCSV")

        xmlAddComment = xmlDoc.CreateComment("************ Operation setting ****************")

        xmlCSVpath.InnerText = CSVpath
        xmlBackupFolder.InnerText = Backuppath
        ' The integer option is stored as its decimal text, for example 2 becomes "2".
        xmlCSVOption.InnerText = (CSVAfterImportOption)
        xmlCSVTbl.InnerText = CSVCol

        'store value into node
        xmlOperationElement.AppendChild(xmlCSVpath)
        xmlOperationElement.AppendChild(xmlBackupFolder)
        xmlOperationElement.AppendChild(xmlCSVOption)
        xmlOperationElement.AppendChild(xmlCSVTbl)

        xmlDoc.DocumentElement.AppendChild(xmlAddComment)
        xmlDoc.DocumentElement.AppendChild(xmlOperationElement)
        xmlDoc.Save(mXMLfile)

        xmlOperationElement = Nothing
        xmlCSVpath = Nothing
        xmlCSVOption = Nothing
        xmlDoc = Nothing

        Return 1
Exit_Insert_data:
        xmlDoc = Nothing
        Return -1
    End Function

    'insert column name
    Public Function Insert_ColumnInfo(ByVal ColDetails As System.Array, Optional tagComment As String = "") As Integer
        '-1 = error
        '0 = UNKNOWN data
        '1 = OK

        If Not IO.File.Exists(mXMLfile) Or ColDetails.Length <= 0 Then Return 0

        ' Builds one ColInfo group in the shape Read_SQLCol_data expects: a ColTag child per
        ' enabled entry holding Name, DataType and AllowNulls in that order. Entries are accessed
        ' late bound, so each element must expose Enable, Name, DataType and AllowNulls. Returns 0
        ' for a missing file or empty array and 1 otherwise. With no error trap, Load, conversion
        ' or member errors reach the caller.
        Dim xmlColumnCreateElement As XmlElement
        Dim xmlColTag As XmlElement
        Dim xmlColname As XmlElement
        Dim xmlColDataType As XmlElement
        Dim xmlColAllowNulls As XmlElement
        Dim xmlDoc As New XmlDocument
        Dim ColElementLoop As Integer
        Dim xmlAddComment As XmlComment

        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(mXMLfile)

        xmlColumnCreateElement = xmlDoc.CreateElement("ColInfo")

        ' The comment is appended in memory only. It reaches disk only if at least one enabled
        ' entry triggers a Save below.
        If Not tagComment = "" Then 'if comment is not blank
            xmlAddComment = xmlDoc.CreateComment(tagComment)
            xmlDoc.DocumentElement.AppendChild(xmlAddComment)
        End If

        'create new node

        For ColElementLoop = 0 To ColDetails.Length - 1

            If CBool(ColDetails(ColElementLoop).Enable) = True Then
                ' The tag number is the array index, not a running count. With entries 0 and 2
                ' enabled and 1 disabled, the tags are ColTag0 and ColTag2, and Read_SQLCol_data
                ' returns 0 and 2.
                xmlColTag = xmlDoc.CreateElement("ColTag" & ColElementLoop)
                xmlColname = xmlDoc.CreateElement("Name")
                xmlColDataType = xmlDoc.CreateElement("DataType")
                xmlColAllowNulls = xmlDoc.CreateElement("AllowNulls")


                xmlColname.InnerText = CStr(ColDetails(ColElementLoop).Name)
                xmlColDataType.InnerText = CStr(ColDetails(ColElementLoop).DataType)
                xmlColAllowNulls.InnerText = CStr(ColDetails(ColElementLoop).AllowNulls)


                'store value into node
                xmlColumnCreateElement.AppendChild(xmlColTag)
                xmlColTag.AppendChild(xmlColname)
                xmlColTag.AppendChild(xmlColDataType)
                xmlColTag.AppendChild(xmlColAllowNulls)

                ' Appending ColInfo when it is already in the tree moves it rather than copying
                ' it, so the root ends up with one ColInfo group. The file is written once per
                ' enabled entry; with none enabled, nothing is appended or saved.
                xmlDoc.DocumentElement.AppendChild(xmlColumnCreateElement)
                xmlDoc.Save(mXMLfile)

                xmlColname = Nothing
                xmlColDataType = Nothing
                xmlColAllowNulls = Nothing
                xmlColTag = Nothing
            End If
        Next


        xmlColumnCreateElement = Nothing
        xmlDoc = Nothing

        Return 1
    End Function


    'delete data
    Public Function Delete_data(ByVal NodeToDelete As String) As Integer

        ' Removes the first child of the root whose local name matches, ignoring case, with all
        ' its content; the comment an Insert method wrote before it stays. The file is saved and 1
        ' returned whether or not anything matched; runtime errors give -1.
        On Error GoTo Exit_delete_data

        If Not IO.File.Exists(mXMLfile) Or NodeToDelete = "" Then Return 0

        Dim xmlNode As XmlNode 'the listing node
        Dim xmlDoc As New XmlDocument

        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(mXMLfile)

        For Each xmlNode In xmlDoc.DocumentElement.ChildNodes
            If xmlNode.LocalName.ToLower = NodeToDelete.ToLower Then 'look for the main node
                ' Exit For right after RemoveChild ends the loop before it goes on over the
                ' collection that has just changed.
                xmlDoc.DocumentElement.RemoveChild(xmlNode)
                Exit For
            End If
        Next
        xmlDoc.Save(mXMLfile)

        xmlNode = Nothing
        xmlDoc = Nothing

        Return 1
Exit_delete_data:
        Return -1
    End Function
End Class
