' Turns a DataTable into a flat XML string, with one record element per row and one child element
' per column, and filters such a string back down with XPath. TableToXML is the core writer. The
' DataSet and file wrappers take only the first table and pass it through TableToXML, which raises
' ExportStatus as rows are written. The two FilterXMLData overloads parse that same layout, select
' the /dataset/record nodes that match a field test, and rebuild a smaller document with the same
' declaration and root. BuildXQueryString, prep and XPathLiteral turn designer-style operators and
' values into those XPath expressions.
Option Explicit On


Imports System.Data
Imports System.IO
Imports System.Text
Imports System.Xml


Public Class DataTableToXML

    ''' <summary>
    ''' Raised from TableToXML after every thousandth row, with the rows written so far and the
    ''' table's row count. A table of 2500 rows raises it at 1000 and at 2000 only.
    ''' </summary>
    Public Event ExportStatus(ByVal CurRecord As Integer, ByVal TotalRecords As Integer)
    'Convert a dataset object to an XML string
    'Only the first table in the DataSet is loaded into in the XML string. 
    Public Function DataSetToXML(ByVal ds As DataSet) As String
        Dim sXML As String = ""

        ' Returns an empty string when the DataSet is null or has no tables. Any tables after the
        ' first are ignored.
        If ds Is Nothing = False Then
            If ds.Tables Is Nothing = False Then
                If ds.Tables.Count > 0 Then
                    sXML = TableToXML(ds.Tables(0))
                End If
            End If
        End If

        Return sXML
    End Function

    Public Sub DataSetToXMLFile(ByVal ds As DataSet, ByVal filename As String)
        Dim sXML As String = ""

        If ds Is Nothing = False Then
            If ds.Tables Is Nothing = False Then
                If ds.Tables.Count > 0 Then
                    ' Follows the same first-table rule as DataSetToXML. With no table, nothing is
                    ' passed on for writing.
                    DataTableToXMLFile(ds.Tables(0), filename)
                End If
            End If
        End If
    End Sub

    'Convert a datatable object to an XML file
    Public Sub DataTableToXMLFile(ByVal dTable As DataTable, ByVal filename As String)
        Dim xml As String
        ' The whole document is built in memory first and then handed to Globals.DumpToTextFile to
        ' be written under filename.
        xml = TableToXML(dTable)
        Globals.DumpToTextFile(filename, xml)
    End Sub

    Public Function TableToXML(ByVal dTable As DataTable) As String
        Dim DataFileWriter As StreamWriter = Nothing
        Dim DataFile As FileStream = Nothing
        Dim IndexFileWriter As StreamWriter = Nothing
        Dim IndexFile As FileStream = Nothing
        Dim bHaveIndexFile As Boolean = False
        Dim cr As String
        Dim xml As New StringBuilder
        Dim tab As String = vbTab
        Dim tab2 As String = vbTab & vbTab
        Dim XMLEncoding As String = "ISO-8859-1"
        Dim i As Integer

        Dim RecordCount As Integer = 0
        Dim dc As DataColumn
        Dim dr As DataRow
        Dim ds As DataSet = Nothing
        Dim sValue As String = ""
        Dim dVal As Date
        Dim ExportCountInc As Int32 = 1000
        Dim ExportCount As Int32 = 0

        'write out the field names as element names
        Dim FieldNames As New ArrayList

        Dim sResult As String = ""

        Try
            For Each dc In dTable.Columns
                ' Column names become element names, so XmlConvert escapes characters that are
                ' illegal in XML names. For example, a column "Unit Price" gives the element
                ' Unit_x0020_Price, and FilterXMLData callers must use that encoded form.
                FieldNames.Add(XmlConvert.EncodeLocalName(dc.ColumnName))
            Next dc

            'build the xml
            cr = vbCrLf
            ' The declaration names ISO-8859-1, and FilterXMLData reads this text back with that
            ' same encoding.
            xml.Append("<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & cr)
            xml.Append("<dataset>" & cr)

            RecordCount = dTable.Rows.Count

            For Each dr In dTable.Rows

                xml.Append(tab & "<record>" + cr)

                ' Columns are read by position, so FieldNames(i) and dr(i) stay aligned with
                ' dTable.Columns(i).
                For i = 0 To FieldNames.Count - 1
                    'write the value if it exists
                    If IsDBNull(dr(i)) = False Then

                        ' Dates are written in the sortable yyyy-MM-ddTHH:mm:ss pattern.
                        ' Date.MinValue is treated as no date and gives an empty element, like a
                        ' DBNull value.
                        If dTable.Columns(i).DataType Is GetType(DateTime) Then
                            dVal = CDate(dr(i))
                            If dVal <> Date.MinValue Then
                                sValue = dVal.ToString("s")
                            Else
                                sValue = ""
                            End If
                        Else
                            sValue = dr(i).ToString
                        End If

                        If sValue Is Nothing Then
                            sValue = ""
                        End If

                        'replace the ampersand first
                        sValue = sValue.Replace("&", "&amp;")

                        'replace the quotes
                        sValue = sValue.Replace("'", "&apos;")
                        sValue = sValue.Replace(Chr(34).ToString, "&quot;")

                        'replace < and >
                        sValue = sValue.Replace("<=", "&lt;=")
                        ' The two-character pairs are handled before the lone angle brackets.
                        ' Ampersand was escaped first, so none of the entities added here get
                        ' escaped twice. "a<=b" becomes "a&lt;=b" at this step and "a&lt;&#61;b"
                        ' after the equals step below.
                        sValue = sValue.Replace(">=", "&gt;=")
                        sValue = sValue.Replace(">", "&gt;")
                        sValue = sValue.Replace("<", "&lt;")

                        sValue = sValue.Replace("!=", "!&#61;")
                        ' Every remaining equals sign becomes a numeric character reference. "!="
                        ' has already become "!&#61;", so "x!=y" ends as "x!&#61;y".
                        sValue = sValue.Replace("=", "&#61;")

                        xml.Append(tab2 + "<" + FieldNames(i) + ">" + sValue + "</" + FieldNames(i) + ">" + cr)
                    Else
                        ' DBNull still writes an empty element, so every record carries every
                        ' column.
                        xml.Append(tab2 + "<" + FieldNames(i) + ">" + "</" + FieldNames(i) + ">" + cr)
                    End If
                Next

                xml.Append(tab & "</record>" + cr)

                ExportCount += 1
                ' ExportCountInc holds the next threshold and moves up by 1000 each time the event
                ' fires.
                If ExportCount >= ExportCountInc Then
                    RaiseEvent ExportStatus(ExportCount, RecordCount)
                    ExportCountInc = ExportCountInc + 1000
                End If
            Next

            'terminate the xml
            xml.Append("</dataset>")
            sResult = xml.ToString

        Catch ex As Exception
            Throw (ex)
        Finally
            If DataFileWriter Is Nothing = False Then
                DataFileWriter.Close()
                DataFileWriter = Nothing
            End If

            If DataFile Is Nothing = False Then
                DataFile.Close()
                DataFile = Nothing
            End If

            If IndexFileWriter Is Nothing = False Then
                IndexFileWriter.Close()
                IndexFileWriter = Nothing
            End If

            If IndexFile Is Nothing = False Then
                IndexFile.Close()
                IndexFile = Nothing
            End If
        End Try

        Return sResult
    End Function

    ''' <summary>
    ''' Returns OrigXML unchanged when no element named Field appears in it. When parsing or
    ''' querying fails, the error goes to the caller.
    ''' sOperator is placed into the XPath as written, so it must be an XPath operator.
    ''' </summary>
    Public Function FilterXMLData(ByVal OrigXML As String, ByVal Field As String, ByVal sOperator As String, ByVal Value As String) As String
        Dim enc As System.Text.Encoding
        Dim XMLEncoding As String = "ISO-8859-1"
        Dim ms As MemoryStream
        Dim node As XmlNode
        Dim xDoc As XmlDocument
        Dim nsmgr As XmlNamespaceManager
        Dim sb As StringBuilder = New StringBuilder
        Dim cr As String
        Dim nodeList As XmlNodeList
        Dim strXML As String
        Dim sData As String = ""

        strXML = OrigXML

        Try
            'Parse the original XML and extract out only those records that match
            If InStr(OrigXML, "<" & Field.Trim & ">") = 0 Then
                ' A cheap text check runs before parsing. If no opening tag for the field occurs
                ' anywhere, the input comes back as it was rather than as an empty result. Field
                ' is trimmed for this check only.
                Return OrigXML
            End If

            enc = System.Text.Encoding.GetEncoding(XMLEncoding)
            ' The string is turned into ISO-8859-1 bytes so that the stream matches the encoding
            ' named in its own declaration when XmlDocument loads it.
            ms = New MemoryStream(enc.GetBytes(OrigXML))
            xDoc = New XmlDocument()
            xDoc.Load(ms)

            'get the node name space out of the document
            nsmgr = New XmlNamespaceManager(xDoc.NameTable)

            ' Value is written as an XPath string literal, quoted to suit the characters it holds.
            nodeList = xDoc.SelectNodes("/dataset/record[" + Field + sOperator + XPathLiteral(Value) + "]", nsmgr)

            cr = vbCrLf
            sb.Append("<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & cr)
            sb.Append("<dataset>" + cr)

            For Each node In nodeList
                sData = node.InnerXml
                ' Only the children of each matching record are copied, inside a fresh record
                ' element. With no matches, the result is a dataset element with no records.
                sb.Append("<record>" & cr & node.InnerXml & cr & "</record>" + cr)
            Next node

            sb.Append("</dataset>")
            strXML = sb.ToString
            Return strXML

        Catch ex As Exception
            Throw
        Finally
            xDoc = Nothing
        End Try

        Return strXML
    End Function

    ''' <summary>
    ''' Works like the single-value overload, but the XPath comes from BuildXQueryString. So
    ''' sOperator is one of the designer operators, and Value2 is used only by BETWEEN.
    ''' </summary>
    Public Function FilterXMLData(ByVal OrigXML As String, ByVal Field As String, sOperator As String, ByVal Value1 As String, ByVal Value2 As String) As String
        Dim enc As System.Text.Encoding
        Dim XMLEncoding As String = "ISO-8859-1"
        Dim ms As MemoryStream
        Dim node As XmlNode
        Dim xDoc As XmlDocument
        Dim nsmgr As XmlNamespaceManager
        Dim sb As StringBuilder = New StringBuilder
        Dim cr As String
        Dim nodeList As XmlNodeList
        Dim strXML As String
        Dim sData As String = ""
        Dim strFilter As String = ""

        strXML = OrigXML

        Try
            'Parse the original XML and extract out only those records that match
            If InStr(OrigXML, "<" & Field.Trim & ">") = 0 Then
                Return OrigXML
            End If

            enc = System.Text.Encoding.GetEncoding(XMLEncoding)
            ms = New MemoryStream(enc.GetBytes(OrigXML))
            xDoc = New XmlDocument()
            xDoc.Load(ms)

            'get the node name space out of the document
            nsmgr = New XmlNamespaceManager(xDoc.NameTable)

            ' An operator BuildXQueryString does not handle yields an empty expression.
            ' SelectNodes rejects it, and the error goes to the caller.
            strFilter = BuildXQueryString(Field, sOperator, Value1, Value2)
            nodeList = xDoc.SelectNodes(strFilter, nsmgr)
            cr = vbCrLf
            sb.Append("<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & cr)
            sb.Append("<dataset>" + cr)

            For Each node In nodeList
                sData = node.InnerXml
                sb.Append("<record>" & cr & node.InnerXml & cr & "</record>" + cr)
            Next node

            sb.Append("</dataset>")
            strXML = sb.ToString
            Return strXML

        Catch ex As Exception
            Throw
        Finally
            xDoc = Nothing
        End Try

        Return strXML
    End Function

    ''' <summary>
    ''' Maps a designer operator to an XPath over /dataset/record, passing each value through prep
    ''' so that any quoting the user typed is replaced by a valid literal. For the relational
    ''' operators, XPath 1.0 converts both sides to numbers before comparing.
    ''' </summary>
    Public Function BuildXQueryString(ByVal Field As String, ByVal Op As String, ByVal Value1 As String, ByVal Value2 As String) As String


        Dim sWhere As String = ""
        Dim bFirst As Boolean
        Dim Delim As Char() = {","c}
        Dim Element As String = ""
        Dim Elements As String()
        Dim sAnd As String = ""
        Dim alValues As ArrayList
        Dim i As Integer = 0


        bFirst = True

        Select Case Op
            Case "=", ">", "<", ">=", "<="
                sWhere = "/dataset/record[" + Field + Op + prep(Value1) + "]"
            ' XPath has no <> operator, so inequality is written with !=.
            Case "<>"
                sWhere = "/dataset/record[" + Field + "!=" + prep(Value1) + "]"
            ' BETWEEN is inclusive at both ends. Field "Qty" with values "5" and "9" gives
            ' /dataset/record[Qty>='5' and Qty<='9'].
            Case "BETWEEN"
                sWhere = "/dataset/record[" + Field + ">=" + prep(Value1) + " and " + Field + "<=" + prep(Value2) + "]"
            ' Each comma-separated item becomes an equality test, and the tests are joined with
            ' or. Value1 "1, 2" gives /dataset/record[Qty='1' or Qty='2'].
            Case "IN LIST"
                'split the list of values on the comma and build the "OR" string
                Elements = Value1.Split(Delim)
                ' Split yields at least one part, so an empty Value1 still produces a single test
                ' against ''.
                If Elements Is Nothing = False Then
                    If Elements.GetUpperBound(0) >= 0 Then
                        alValues = New ArrayList
                        For i = 0 To Elements.GetUpperBound(0)
                            If Elements(i) Is Nothing = False Then
                                Element = Elements(i)
                                If Element Is Nothing = False Then
                                    Element = Element.Trim
                                    alValues.Add(Field + "=" + prep(Element))
                                End If
                            End If
                        Next
                        bFirst = True
                        sAnd = ""
                        sWhere = ""
                        For Each Element In alValues
                            If bFirst = True Then
                                bFirst = False
                            Else
                                ' sAnd stays " or " once it is set, so every test after the first
                                ' is joined with or.
                                sAnd = " or "
                            End If
                            sWhere = sWhere + sAnd + Element
                        Next
                        sWhere = "/dataset/record[" + sWhere + "]"
                    End If
                End If
        End Select

        ' Any operator not matched above leaves sWhere empty.
        Return sWhere

    End Function

    ''' <summary>
    ''' Strips at most one leading and one trailing apostrophe, then writes the value as an XPath literal.
    ''' Both 'abc' and abc become 'abc'. A null or blank value becomes ''. Apostrophes inside the
    ''' value are kept.
    ''' </summary>
    Private Function prep(ByVal Value As String) As String
        ' Kept so that an exception during trimming hands back the caller's value untouched.
        Dim OrigValue As String = Value

        Try
            If (Value Is Nothing) Then
                Return "''"
            Else
                If Value.Trim = "" Then Return "''"
            End If

            ' "'abc'" becomes "abc". A lone "'" drops to "" and ends as ''.
            If Value.StartsWith("'") Then Value = Value.Substring(1)
            If Value Is Nothing Then Value = ""
            If Value.EndsWith("'") Then Value = Value.Substring(0, Value.Length - 1)
            If Value Is Nothing Then Value = ""
            Value = XPathLiteral(Value)
        Catch ex As Exception
            Value = OrigValue
        End Try

        Return Value
    End Function

    ''' <summary>
    ''' Returns Value as an XPath 1.0 string literal, which has no escape syntax. It uses single
    ''' quotes when Value holds no apostrophe and double quotes when it holds no double quote.
    ''' Otherwise it builds a concat that supplies each apostrophe as a double-quoted piece, so
    ''' a'b"c becomes concat('a',"'",'b"c').
    ''' </summary>
    Private Function XPathLiteral(ByVal Value As String) As String
        If Value Is Nothing Then Value = ""
        If Not Value.Contains("'") Then Return "'" + Value + "'"
        If Not Value.Contains("""") Then Return """" + Value + """"
        Return "concat('" + Value.Replace("'", "',""'"",'") + "')"
    End Function
End Class
