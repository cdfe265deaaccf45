Imports System.Collections
Imports System.Collections.CollectionBase
Imports System.Xml.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Contains all the report parameters
''' </summary>
''' <remarks></remarks>
<XmlInclude(GetType(BSParameter)), Serializable()> _
Public Class BSParametersCollection
    Inherits CollectionBase


#Region "Properties and Methods"
    ''' <summary>
    '''  Add a parameter to cr object
    ''' </summary>
    ''' <param name="Value">Is a CRParameter object to add to the collection</param>
    ''' <remarks></remarks>
    Public Sub Add(ByVal Value As Object)
        If Value IsNot Nothing Then
            InnerList.Add(CType(Value, BSParameter))
        End If
    End Sub


    ''' <summary>
    ''' Add a parameter to cr object
    ''' </summary>
    ''' <param name="Value">Is a CRParameter object to add to the collection</param>
    ''' <returns>BSParamter</returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal Value As BSParameter) As BSParameter
        If Value IsNot Nothing Then
            InnerList.Add(Value)
        End If
        Return Value
    End Function
    ''' <summary>
    ''' Gets the number of parameters in the parameter list
    ''' </summary>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public Function ParameterCount() As Integer
        Return Me.InnerList.Count
    End Function

    ''' <summary>
    ''' Gets or sets an individual element in the list specified by an index.  
    ''' </summary>
    ''' <param name="idx">Is the index in the list from with the BSParameter is requested.</param>
    ''' <value>BSParameter</value>
    ''' <returns>BSParameter</returns>
    ''' <remarks>Setting parameters through an index is discouraged unless caution is taken.  
    ''' Its possible to create two or more parameter entries that have the same name.  
    ''' Use AddOrUpdateParameter to prevent the generation of a duplicate parameter name.</remarks>
    Default Public Overloads Property Item(ByVal idx As Integer) As BSParameter
        Get
            Return CType(InnerList.Item(idx), BSParameter)
        End Get
        Set(ByVal Value As BSParameter)
            InnerList.Item(idx) = Value
        End Set

    End Property


    ''' <summary>
    ''' Searches the list of parametes for the Parameter passed and returns a reference to that object.
    ''' </summary>
    ''' <param name="p">BSParameter to look for and return</param>
    ''' <returns></returns>
    ''' <remarks>Since a reference to the object is returned, modifying Value, Prompt, FormatMask 
    ''' and HelpText with in the object itself will add or update the collection since the Parameter 
    ''' returned is a reference to the original. </remarks>
    Public Function ItemData(ByVal p As BSParameter) As BSParameter
        Dim Found As Integer = Me.InnerList.IndexOf(p)
        If Found < 0 Then Return Nothing
        Return CType(Me.InnerList(Found), BSParameter)
    End Function
    ''' <summary>
    ''' This is a convienience routine that searches through the current 
    ''' parameter list for a parameter name that matches pName.  If found, the 
    ''' value of that parameter is updated, if not found, the parameter-value pair 
    ''' is appended to the collection.
    ''' </summary>
    ''' <param name="pName"></param>
    ''' <param name="pValue"></param>
    ''' <remarks></remarks>
    Public Sub AddOrUpdateParameter(ByVal pName As String, ByVal pValue As String)
        If pName Is Nothing Then pName = ""
        If pValue Is Nothing Then pValue = ""

        Dim Found As Integer = -1
        For Each p As BSParameter In Me.InnerList
            If p.pName = pName Then
                Found = Me.InnerList.IndexOf(p)
                p.pValue = pValue
            End If
        Next
        If Found = -1 Then
            Me.InnerList.Add(New BSParameter(pName, pValue))
        End If
    End Sub
    ''' <summary> 
    ''' Determines the index of a specific parameter in the collection 
    ''' </summary> 
    ''' <param name="p">parameter to seek</param> 
    ''' <returns>The index of value if found in the list; otherwise, -1</returns> 
    Public Overloads Function IndexOf(ByVal p As BSParameter) As Integer
        Return Me.InnerList.IndexOf(p)
    End Function

    ''' <summary>
    ''' Given a parameter name this function searches for a match in the list of parameters
    ''' </summary>
    ''' <param name="pName">The name to search for</param>
    ''' <returns>An integer indicating the index of the match, if found or -1 if not found</returns>
    ''' <remarks></remarks>
    Public Overloads Function IndexOf(ByVal pName As String) As Integer
        If pName Is Nothing Then pName = ""
        Dim Found As Integer = -1
        For Each p As BSParameter In Me.InnerList
            If p.pName = pName Then
                Found = Me.InnerList.IndexOf(p)
            End If
        Next
        Return Found
    End Function


    ''' <summary>
    ''' Given the name of a parameter this function searches the current 
    ''' list of parameters for a match.  If found a copy of the BSParameter is 
    ''' returned to the caller, if not, nothing is returned.
    ''' </summary>
    ''' <param name="pName">Name of the parameter to get</param>
    ''' <returns>BSParameter if found, nil if not found.</returns>
    ''' <remarks></remarks>
    Public Function GetParameter(ByVal pName As String) As BSParameter
        Dim Found As Integer = -1
        Dim p As BSParameter = Nothing
        If pName Is Nothing Then pName = ""

        For Each p In Me.InnerList
            If p.pName = pName Then
                Found = Me.InnerList.IndexOf(p)
            End If
        Next
        p = Nothing
        If Found >= 0 Then
            p = CType(Me.InnerList(Found), BSParameter)
        End If
        Return p
    End Function

    ''' <summary> 
    ''' Removes the first occurrence of a specific object from the BSParameter 
    ''' </summary> 
    ''' <param name="p">The BSParameter to remove from the BSParameters.</param>
    Public Shadows Sub Remove(ByVal p As BSParameter)
        Me.InnerList.Remove(p)
    End Sub

    ''' <summary> 
    ''' Removes the element at the specified index of the BSParameterss. 
    ''' </summary> 
    ''' <param name="Index">The zero-based index of the element to remove.</param> 
    Public Shadows Sub Remove(ByVal Index As Integer)
        Dim p As BSParameter

        p = CType(Me.InnerList(Index), BSParameter)
        If Not (p Is Nothing) Then
            Me.InnerList.Remove(p)
        End If
    End Sub

    ''' <summary>
    ''' Removes the specified parameter name and value pair from the list
    ''' </summary>
    ''' <param name="pName">Parameter name to remove</param>
    ''' <remarks></remarks>
    Public Shadows Sub Remove(ByVal pName As String)
        If pName Is Nothing Then pName = ""
        Dim Found As Integer = -1
        For Each p As BSParameter In Me.InnerList
            If p.pName = pName Then
                Found = Me.InnerList.IndexOf(p)
            End If
        Next
        If Found >= 0 Then
            Remove(Found)
        End If
    End Sub
#End Region

#Region "Custom Methods"
    ''' <summary>
    ''' Moves the parameters stored in the collection to a datatable
    ''' </summary>
    ''' <returns>DataTable</returns>
    ''' <remarks></remarks>
    Public Function GetDataTable() As DataTable
        Dim ctr As Long = 0
        Try
            If Not (Me.InnerList Is Nothing) Then

                Dim dt As New DataTable("Parameter")
                Dim dr As DataRow

                'Default Column Name
                dt.Columns.Add(New DataColumn("PROMPT"))
                dt.Columns.Add(New DataColumn("NAME"))
                dt.Columns.Add(New DataColumn("DEFAULTVALUE"))
                dt.Columns.Add(New DataColumn("FORMATMASK"))
                dt.Columns.Add(New DataColumn("HELPTEXT"))

                For Each n As BSParameter In Me.InnerList
                    dr = dt.NewRow
                    dr("PROMPT") = n.pPrompt
                    dr("NAME") = n.pName
                    dr("DEFAULTVALUE") = n.pValue
                    dr("FORMATMASK") = n.pFormatMask
                    dr("HELPTEXT") = n.pHelpText
                    dt.Rows.Add(dr)
                    ctr = ctr + 1
                Next

                Return dt
            Else
                Return New DataTable("Parameter")
            End If

        Catch ex As Exception
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Replaces the <CRP></CRP> embedded tags with the current parameter value.
    ''' </summary>
    ''' <param name="sText">SQL statement</param>
    ''' <returns>SQL statement with parameters replaced.</returns>
    ''' <remarks></remarks>
    Public Function ReplaceParameterValues(ByVal sText As String) As String
        Dim workString As String = ""
        If sText Is Nothing Then Return sText
        workString = sText
        For Each p As BSParameter In Me.InnerList
            If Not (p Is Nothing) Then
                workString = workString.Replace("<CRP>" & p.pName.Trim & "</CRP>", RefactorParameterSingleQuotes(p.pValue))
            End If
        Next
        Return workString
    End Function

    ''' <summary>
    ''' Splits a parameter value on its commas and doubles the single quotes embedded 
    ''' in each part, then joins the parts again.
    ''' </summary>
    ''' <param name="value">String to convert.</param>
    ''' <returns>String after replacing unwanted chars.</returns>
    ''' <remarks></remarks>
    Private Function RefactorParameterSingleQuotes(ByVal value As String) As String
        Dim param As String = ""
        Dim comma As String = ""
        Dim sep As Char = CChar(",")
        Dim first As Boolean = True
        Dim ctr As Integer
        Dim temp As String = ""
        Dim x() As String
        Dim commaTag As String = CChar("'").ToString
        Dim tmpValue As String = value
        If value Is Nothing Then
            value = ""
            Return value
        End If
        Try
            If InStr(value, ",", CompareMethod.Binary) > 0 Then
                value = TagEmbeddedTwoSingleQuotes(value)
                value = TagEmbeddedCommas(value)
                x = value.Split(sep)
                For ctr = 0 To x.GetUpperBound(0)
                    If first Then
                        first = False
                    Else
                        comma = ", "
                    End If
                    param = x(ctr)
                    param = param.Trim
                    If param.Length > 0 AndAlso param(0) = "'" AndAlso param(param.Length - 1) = "'" Then
                        param = RefactorSingleQuotes(param, True)
                    Else
                        param = RefactorSingleQuotes(param, False)
                    End If

                    x(ctr) = param
                    temp = temp + comma + x(ctr)

                Next
            Else
                param = value
                If param.Length > 0 AndAlso param(0) = "'" AndAlso param(param.Length - 1) = "'" Then
                    param = RefactorSingleQuotes(param, True)
                Else
                    param = RefactorSingleQuotes(param, False)
                End If
                temp = param
            End If
        Catch ex As Exception
            temp = tmpValue
        Finally
            temp = ReplaceCommaTags(temp)
            temp = ReplaceSingleQuoteTags(temp)
        End Try
        Return temp
    End Function

    ''' <summary>
    ''' Tags embedded commas that are supposed to show up between two single quotes ',' as <!COMMA!> tag.
    ''' So string ',' becomes '<!COMMA!>'.  A salient comma is embeded when odd number of single quotes
    ''' have been so far encounted.
    ''' </summary>
    ''' <param name="str">String to check for single quotes</param>
    ''' <returns>String result</returns>
    ''' <remarks></remarks>
    Private Function TagEmbeddedCommas(ByVal str As String) As String
        Dim lst As Integer = 0
        Dim fromPos As Integer

        Dim commaPosArray As ArrayList = New ArrayList()
        Dim param As String = ""
        Dim commaPos As Integer
        Dim singleQuoteCount As Integer
        Dim workBuf As String = ""
        Dim newStr As String = ""
        Dim commaTag As String = "<!COMMA!>"
        Dim commaTagLen As Integer = commaTag.Length
        Dim i As Integer
        Dim newPos As Integer
        i = 0
        newPos = 0
        newStr = str

        'first locate 'comma' inside quotes
        If Not (str Is Nothing) Then
            If str.Trim <> "" Then
                For lst = 0 To str.Length - 1
                    If (str(lst) = "'") Then
                        singleQuoteCount += 1
                    End If

                    If (str(lst) = ",") And ((singleQuoteCount Mod 2) <> 0) Then
                        commaPosArray.Add(lst)
                    End If
                Next

                'if salient commas are found, then replace the comma with the comma tag
                If commaPosArray.Count > 0 Then
                    For Each commaPos In commaPosArray
                        newPos = commaPos + (commaTagLen * i)
                        str = str.Insert(newPos, commaTag)
                        i += 1
                    Next
                    newStr = str.Replace(commaTag & ",", commaTag)
                End If
            End If
        End If
        Return newStr
    End Function
    ''' <summary>
    ''' After values have been substitued in the given string, embedded comma tags 
    ''' are replaced with the original commas.  commaTag = "<!COMMA!>"
    ''' </summary>
    ''' <param name="str">String to alter</param>
    ''' <returns>String result</returns>
    ''' <remarks></remarks>
    Private Function ReplaceCommaTags(ByVal str As String) As String
        Dim commaTag As String = "<!COMMA!>"
        If Not (str Is Nothing) Then
            If str.Trim <> "" Then
                str = str.Replace(commaTag, ",")
            End If
        End If
        Return str
    End Function
    ''' <summary>
    ''' When single quotes are placed around the parameter values, this routine will replace 
    ''' two single quotes adjacent to eacth other in the parameter value with a tag.  This is
    ''' so the refactor single quote method (see RefactorSingleQuotes below) will refactor 
    ''' any interally embedded single quote with 2 single quotes instead of four.
    ''' </summary>
    ''' <param name="str">String to alter</param>
    ''' <returns>String result</returns>
    ''' <remarks></remarks>
    Private Function TagEmbeddedTwoSingleQuotes(ByVal str As String) As String
        Dim singleQuoteTag As String = "<!SQUOTE!>"
        Dim newStr As String = ""
        newStr = str
        If Not (newStr Is Nothing) Then
            newStr = newStr.Replace("''", singleQuoteTag)
        End If
        Return newStr
    End Function
    ''' <summary>
    ''' Removes single quote tag after the REfactoring of internally embedded single quotes
    ''' during the constructuion of the parameter werring value.
    ''' </summary>
    ''' <param name="str">String to alter</param>
    ''' <returns>String result</returns>
    ''' <remarks></remarks>
    Private Function ReplaceSingleQuoteTags(ByVal str As String) As String
        Dim singleQuoteTag As String = "<!SQUOTE!>"
        If Not (str Is Nothing) Then
            If str.Trim <> "" Then
                str = str.Replace(singleQuoteTag, "''")
            End If
        End If
        Return str
    End Function

    ''' <summary>
    ''' Carresponds to a seperate parameter value between commas, this function takes into consideration
    ''' whether the parameter value has already been wrapped in single quotes.  
    '''  </summary>
    ''' <param name="value">Parameter Value</param>
    ''' <param name="IsWrapped">Boolean value indicating a wrapping, the original return value is returned if the parameter is not wrapped.  Otherwise, 
    '''     internal single quotes are mapped from one to two single quotes</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Private Function RefactorSingleQuotes(ByVal value As String, ByVal IsWrapped As Boolean) As String
        Dim tmp As String = ""
        Dim ctr As Integer = 0
        Dim singleQuote As String = Chr(39)
        Dim singleQuoteTag As String = Chr(39) & Chr(39)

        If value Is Nothing Then
            value = ""
            Return value
        End If

        Try

            If IsWrapped And value.Length < 2 Then IsWrapped = False
            If IsWrapped Then
                tmp = value.Substring(1, value.Length - 2)
            Else
                tmp = value
            End If

            'only refACTOR internal single quotes
            'replace 2 single quotes with dummy.
            tmp = TagEmbeddedTwoSingleQuotes(tmp)
            tmp = tmp.Replace(singleQuote, singleQuoteTag)
            tmp = ReplaceSingleQuoteTags(tmp)

            If IsWrapped Then
                tmp = value(0).ToString & tmp & value(value.Length - 1).ToString
            End If

        Catch ex As Exception
            tmp = value
        End Try

        Return tmp
    End Function

    ''' <summary>
    ''' Scans the passed string for parameter names embedded in the string.  
    ''' </summary>
    ''' <param name="str">String containing zero or more parameter names.  
    ''' Parameter names are expected in the form <Crp>Param Name Here</CRP></param>
    ''' <returns>An ArrayList containing the names of parameters found when scanning the incoming string.  Null is returned if the parse fails or
    ''' there are no names found</returns>
    ''' <remarks></remarks>
    Public Function ExtractParametersUsed(ByVal str As String) As ArrayList
        Dim lst As ArrayList = Nothing
        Dim fromPos As Integer = 0
        Dim col As Integer
        Dim param As String
        Dim openPos As Integer = 0
        Dim done As Boolean
        Dim currString As String = ""
        Dim ctr As Integer = 128
        Dim ctr2 As Integer = 1

        Try
            If str Is Nothing Then
                Return lst
            End If

            If str.Trim = "" Then
                Return lst
            End If

            If InStr(str.ToUpper, "<CRP>") = 0 Then
                Return lst
            End If

            currString = str
            lst = New ArrayList
            done = False

            fromPos = 1
            Do Until done = True
                openPos = InStr(fromPos, str, "<CRP>", CompareMethod.Binary)
                If openPos = 0 Then
                    done = True
                Else
                    fromPos = openPos - 1
                    currString = str.Substring(fromPos)
                    fromPos = fromPos + 5
                    currString = str.Substring(fromPos)
                    col = InStr(1, currString, "</CRP>", CompareMethod.Binary)
                    If col > 0 Then
                        param = currString.Substring(0, col - 1)
                        lst.Add(param)
                        fromPos = fromPos + param.Length + 4
                    End If
                    If fromPos >= str.Length Then
                        done = True
                    End If
                    ctr2 = ctr2 + 1
                    If ctr2 > ctr Then
                        done = True
                    End If
                End If
            Loop

        Catch ex As Exception

        End Try

        If lst.Count = 0 Then
            lst = Nothing
        End If
        Return lst
    End Function

    ''' <summary>
    ''' Scans a cr object search string for empty or * data.
    ''' </summary>
    ''' <param name="searchString">a search string from a cr parameter item</param>
    ''' <returns>true if the parameter value is not set to a specific value other than star.</returns>
    ''' <remarks></remarks>
    Public Function IsParameterUsedEmptyOrStar(ByVal searchString As String) As Boolean
        Dim SearchList As ArrayList = Nothing
        Dim CRP As BSParameter
        Dim SearchForParam As String
        Dim param As String = ""
        Dim value As String = ""
        Dim SearchValue As Boolean = False

        SearchForParam = ""
        Try
            SearchList = Me.ExtractParametersUsed(searchString)
            If Not (SearchList Is Nothing) Then
                For Each SearchForParam In SearchList
                    CRP = Nothing
                    CRP = Me.GetParameter(SearchForParam)
                    If Not (CRP Is Nothing) Then
                        value = CRP.pValue
                        If value Is Nothing Then
                            value = ""
                        End If
                        If value.Trim = "" Or value.Trim = "*" Then
                            SearchValue = True
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

        Return SearchValue
    End Function

#End Region

End Class
