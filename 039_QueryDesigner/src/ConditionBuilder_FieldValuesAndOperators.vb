Option Strict Off
Option Explicit On

Imports System
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Data.OleDb
Imports QueryDesigner.QueryDesignObjects
Imports NorteVo
Imports BrasaZa
Imports DevExpress.XtraLayout.Utils
Imports VIS.CodingWindow
Imports VIS.VISUtils
Imports DorbeTo

Partial Public Class ConditionBuilder
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' popup an 'IN' window that makes the user select from a list of possible values for the field
    ''' </summary>
    Private Sub PopupFieldValuesSelectionList()
        Dim iFieldID As Integer = -1
        Dim strQuery As String = ""
        Dim strCurrentDBAlias As String = ""
        Dim strCurrentField As String = ""
        Dim oDBObject As DataSet = Nothing

        Dim strOperator As String = ""

        Dim tblCheck As QueryDesigner.QueryDesignObjects.TableDesignObject = Nothing 'for comparing tables added to query
        Dim connCheck As DBInstance.DatabaseClasses.ConnectionObject = Nothing 'for verifying which db connection the table belongs to
        Dim GoodTable As Boolean = False 'for determining if table has been added to query or not
        Dim oFields As DatabaseClasses.DBInstance = New BrasaZa.DatabaseClasses.DBInstance()
        Dim dtResults As DataTable = Nothing
        Dim vwFieldVals_Checkbox As SelectFieldValuesCheckbox = Nothing
        Dim strINField As String = ""
        Dim strValue As String = ""
        Dim strErrorMessage As String = Nothing
        Dim iTimeOutValue As Integer = 60

        Dim ra As NorteVo.LanreVex.LanreVexWebServices = Nothing 'worlds webservice object

        Dim selNode As DevExpress.XtraTreeList.Nodes.TreeListNode

        Dim objNoteAndAsk As NoteAndAskMaxTimeout = Nothing

        ' Without the don't-ask file the user picks the timeout in a dialog and can cancel the
        ' whole lookup; with it, 120 is used. This value goes to RunQuery as the query
        ' timeout. ra.Timeout below is set separately and bounds the web request itself.
        If Not Globals.DontAskTimeoutFileExists Then
            objNoteAndAsk = New NoteAndAskMaxTimeout
            objNoteAndAsk.ShowDialog()
            If Not objNoteAndAsk.Status Then
                Exit Sub
            End If
            iTimeOutValue = objNoteAndAsk.Timeout
            objNoteAndAsk = Nothing
        Else
            iTimeOutValue = 120 'set a LONG timeout value
        End If



        selNode = Me.GetSelectedConditionsNode()

        ' These operators take no value, so a value list would be useless. In the node, column
        ' 1 holds the operator, column 2 the first value and column 3 the second value.
        If selNode(1) = "IS NULL" Or selNode(1) = "IS NOT NULL" Or selNode(1) = "EXISTS" Then
            NorteVo.Globals.bsMessageBox("Values selection wouldn't be appropriate for the currently selected operator type of [" & CStr(selNode(1)) & "]", , NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")
            Exit Sub
        End If

        ' The alias and field name filled in here drive both the table lookup and the query
        ' text below.
        BrasaZa.Globals.ParseFieldIds(selNode, iFieldID, strCurrentField, strCurrentDBAlias)


        'find the one and only possible table this field can come from
        'because assuming that table has been added to the query already, there can only be ONE instance of that table added to the query
        For Each tblCheck In m_ParentDocument.Tables

            ' The alias match is an exact string compare. If no table in the document has this
            ' alias, the routine ends with no message.
            If tblCheck.Alias = strCurrentDBAlias Then
                GoodTable = True
                Exit For
            End If
        Next

        If GoodTable Then

            connCheck = tblCheck.Table.OriginalConnection


            ' The table's own connection is only checked for presence; the query itself runs
            ' against WorldConnectionObject through the web service.
            If Not connCheck Is Nothing Then

                ' GROUP BY plus ORDER BY returns each distinct value once, sorted, so stored
                ' values B, A, B, C come back as three rows A, B, C.
                strQuery = "SELECT " & Globals.FormatField(strCurrentField) & " FROM " & _
                    Globals.FormatTable(tblCheck.Table.CanonicalTableName) & " " & strCurrentDBAlias & _
                    " GROUP BY " & Globals.FormatField(strCurrentField) & " ORDER BY " & Globals.FormatField(strCurrentField)

                ra = New NorteVo.LanreVex.LanreVexWebServices

                ra.Url = m_WebServiceDescriptor
                ra.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

                'need the local instance to run the query
                Dim ConnObject As New NorteVo.LanreVex.ConnectionObject
                ' The web service proxy has its own ConnectionObject type, so each setting is
                ' copied across one by one; a new setting on the local type is not sent unless
                ' it is added here.
                With ConnObject
                    .ConnectionType = CType([Enum].Parse(GetType(NorteVo.LanreVex.ConnectionTypes), Me.WorldConnectionObject.ConnectionType.ToString), NorteVo.LanreVex.ConnectionTypes)
                    .Catalog = Me.WorldConnectionObject.Catalog
                    .Driver = Me.WorldConnectionObject.Driver
                    .OtherParams = Me.WorldConnectionObject.OtherParams
                    .UserName = Me.WorldConnectionObject.UserName
                    .Password = Me.WorldConnectionObject.Password
                    .Server = Me.WorldConnectionObject.Server
                End With
                oDBObject = ra.RunQuery(ConnObject, strQuery, iTimeOutValue, NorteVo.Globals.GenCert("RunQuery"))
                If Not oDBObject Is Nothing Then
                    If oDBObject.Tables.Count > 0 Then
                        ' A first table named "ERRORS" is the service's error channel, not
                        ' field values. A non-null ERRORMESSAGE in its first row becomes the
                        ' error. An ERRORS table with no rows, or with a null message, is
                        ' treated as an empty result, so the user gets the "no results"
                        ' message.
                        If oDBObject.Tables(0).TableName = "ERRORS" Then
                            If oDBObject.Tables(0).Rows.Count > 0 Then
                                If Not IsDBNull(oDBObject.Tables(0).Rows(0).Item("ERRORMESSAGE")) Then
                                    strErrorMessage = CStr(oDBObject.Tables(0).Rows(0).Item("ERRORMESSAGE"))
                                Else
                                    dtResults = New DataTable
                                End If
                            Else
                                dtResults = New DataTable
                            End If
                        Else
                            dtResults = oDBObject.Tables(0)
                        End If
                    End If

                End If

                ' A blank or whitespace-only message is cleared to Nothing, so only a message
                ' with text counts as an error.
                If Not strErrorMessage Is Nothing Then
                    If strErrorMessage.Trim = "" Then
                        strErrorMessage = Nothing
                    End If
                    If Not strErrorMessage Is Nothing Then
                        NorteVo.Globals.bsMessageBox(strErrorMessage, , NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                    End If
                End If

                ' A non-blank error message is shown above. With no DataSet or no tables at
                ' all, the routine ends without any message. The "no results" box only appears
                ' when a table came back with zero rows.
                If Not dtResults Is Nothing And strErrorMessage Is Nothing Then
                    If dtResults.Rows.Count > 0 Then

                        vwFieldVals_Checkbox = New SelectFieldValuesCheckbox(ConnObject.ConnectionType)
                        vwFieldVals_Checkbox.DataSource = dtResults
                        vwFieldVals_Checkbox.ShowDialog()

                        If vwFieldVals_Checkbox.Status Then

                            strOperator = selNode.Item(1)

                            'this section is common to any parmetres that need one value only
                            If strOperator = "=" Or strOperator = ">" Or _
                                strOperator = "<" Or strOperator = ">=" Or _
                                strOperator = "<=" Or strOperator = "<>" Or _
                                strOperator = "!=" Or strOperator = "!<" Or _
                                strOperator = "!>" Or strOperator = "LIKE" Then
                                If vwFieldVals_Checkbox.ReturnValues.Count > 0 Then
                                    selNode.Item(2) = CStr(vwFieldVals_Checkbox.ReturnValues(0))
                                    SQLEditorValue1.Text = CStr(vwFieldVals_Checkbox.ReturnValues(0))

                                    '8/7/2008 this is so the SQL syntax will apply to the row
                                    cdTree.PostEditor()
                                    cdTree.EndCurrentEdit()
                                    ' BuildSQL runs only after the editor value is posted and
                                    ' the edit ended, so it reads the new value rather than
                                    ' the old one. DoEvents then lets the form repaint.
                                    BuildSQL()
                                    System.Windows.Forms.Application.DoEvents()

                                End If
                            ElseIf strOperator = "IN" Or strOperator = "NOT IN" Then
                                If vwFieldVals_Checkbox.ReturnValues.Count > 0 Then
                                    strINField = ""
                                    ' Values are joined in selection order exactly as
                                    ' returned, with no quoting, so A and B become "A,B," and
                                    ' then "A,B". TrimEnd strips every trailing comma,
                                    ' including one that ends the last value.
                                    For Each strValue In vwFieldVals_Checkbox.ReturnValues
                                        strINField &= strValue & ","
                                    Next
                                    strINField = strINField.TrimEnd(",")
                                    selNode.Item(2) = strINField
                                    SQLEditorValue1.Text = strINField

                                    '8/7/2008 this is so the SQL syntax will apply to the row
                                    cdTree.PostEditor()
                                    cdTree.EndCurrentEdit()
                                    BuildSQL()
                                    System.Windows.Forms.Application.DoEvents()
                                End If

                            ElseIf strOperator = "BETWEEN" Then
                                'NOTE: this is ugly
                                'what should happen here is that the user will select one BETWEEN value, but then will hit the popup again
                                'in order to click the second BETWEEN value
                                If vwFieldVals_Checkbox.ReturnValues.Count > 0 Then
                                    ' One checked value fills only the first bound and leaves
                                    ' the second bound as it was. Two or more fill both bounds
                                    ' from the first two in selection order; extra values are
                                    ' ignored.
                                    If vwFieldVals_Checkbox.ReturnValues.Count = 1 Then
                                        selNode.Item(2) = CStr(vwFieldVals_Checkbox.ReturnValues(0))
                                        SQLEditorValue1.Text = CStr(vwFieldVals_Checkbox.ReturnValues(0))

                                        '8/7/2008 this is so the SQL syntax will apply to the row
                                        cdTree.PostEditor()
                                        cdTree.EndCurrentEdit()
                                        BuildSQL()
                                        System.Windows.Forms.Application.DoEvents()

                                    End If

                                    'if the user selects more than one, then re-set the UI so that value is correctly populated
                                    If vwFieldVals_Checkbox.ReturnValues.Count >= 2 Then
                                        selNode.Item(2) = CStr(vwFieldVals_Checkbox.ReturnValues(0))
                                        selNode.Item(3) = CStr(vwFieldVals_Checkbox.ReturnValues(1))
                                        SQLEditorValue1.Text = CStr(vwFieldVals_Checkbox.ReturnValues(0))
                                        SQLEditorValue2.Text = CStr(vwFieldVals_Checkbox.ReturnValues(1))

                                        '8/7/2008 this is so the SQL syntax will apply to the row
                                        cdTree.PostEditor()
                                        cdTree.EndCurrentEdit()
                                        BuildSQL()
                                        System.Windows.Forms.Application.DoEvents()
                                    End If
                                End If

                            ElseIf strOperator = "IS NULL" Then
                                'nothing goes here as this works regardless of the value

                            ElseIf strOperator = "IS NOT NULL" Then
                                'see above note

                            ElseIf strOperator = "EXISTS" Then
                                'see above note

                            End If

                        End If

                    Else
                        'no results when running the query to return the values
                        NorteVo.Globals.bsMessageBox("No results were returned, or the query timed out", , NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")
                    End If


                End If


            End If

        End If

    End Sub



    ''' <summary>
    ''' Inserts the chosen report parameter as &lt;CRP&gt;name&lt;/CRP&gt; into whichever value
    ''' column has focus. For example, pName " Region " becomes "&lt;CRP&gt;Region&lt;/CRP&gt;".
    ''' If focus is on another column or none, nothing is inserted and the wizard result is
    ''' discarded.
    ''' </summary>
    Private Sub btnParameterWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParameterWizard.Click

        'open the parameter wizard form, need to reference the dataset the query is to be based off of
        Dim oDataset As QueryDesigner.Documents.DatasetDocument = Nothing
        Dim oQuery As QueryDesigner.QueryDesignObjects.DatasetQuery = Nothing
        Dim selnode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim frmParameterWz As BSCreateParameterWizard
        Dim bsParameters_Copy As BSParameter
        Dim strDisplayValue As String = ""

        Try
            selnode = Me.GetSelectedConditionsNode()

            'gotta determine what the parent of the current query is, cuz it may be either a DATASET or a QUERY DOC
            If Not m_ParentQuery Is Nothing Then
                ' The dataset comes either straight from the parent document or from a
                ' DatasetQuery's parent. With no parent query or no dataset found, the wizard
                ' is not shown.
                If Not m_ParentQuery.ParentDocument Is Nothing Then
                    If TypeOf m_ParentQuery.ParentDocument Is QueryDesigner.Documents.DatasetDocument Then
                        oDataset = CType(m_ParentQuery.ParentDocument, QueryDesigner.Documents.DatasetDocument)
                    ElseIf TypeOf m_ParentQuery.ParentDocument Is QueryDesigner.QueryDesignObjects.DatasetQuery Then
                        oQuery = CType(m_ParentQuery.ParentDocument, QueryDesigner.QueryDesignObjects.DatasetQuery)
                        If Not oQuery.ParentDocument Is Nothing Then
                            oDataset = oQuery.ParentDocument
                        End If
                    End If
                    If Not oDataset Is Nothing Then


                        frmParameterWz = New BSCreateParameterWizard(oDataset, m_WebServiceDescriptor, m_WorldsUserHasAccessTo, m_UserId, m_UserName, Globals.Scopes.Enterprise)
                        frmParameterWz.ShowDialog()
                        If frmParameterWz.Status Then
                            bsParameters_Copy = frmParameterWz.SelectedParameter
                            strDisplayValue = "<CRP>" & bsParameters_Copy.pName.Trim & "</CRP>"

                            If Not Me.cdTree.FocusedColumn Is Nothing Then

                                If Me.cdTree.FocusedColumn.Name = "cValue1" Then
                                    selnode.Item(2) = strDisplayValue
                                    SQLEditorValue1.Text = strDisplayValue

                                    '8/7/2008 this is so the SQL syntax will apply to the row
                                    cdTree.PostEditor()
                                    cdTree.EndCurrentEdit()
                                    BuildSQL()
                                    System.Windows.Forms.Application.DoEvents()

                                End If

                                If Me.cdTree.FocusedColumn.Name = "cValue2" Then
                                    selnode.Item(3) = strDisplayValue
                                    SQLEditorValue2.Text = strDisplayValue

                                    '8/7/2008 this is so the SQL syntax will apply to the row
                                    cdTree.PostEditor()
                                    cdTree.EndCurrentEdit()
                                    BuildSQL()
                                    System.Windows.Forms.Application.DoEvents()

                                End If

                            End If

                        End If

                    End If
                End If

            End If

        Catch ex As Exception
            ' Any failure while finding the dataset or running the wizard is shown to the user
            ' instead of being raised.
            NorteVo.Globals.bsMessageBox(ex.Message, , NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try


    End Sub

    ''' <summary>
    ''' The context menu items reuse the button handlers and pass on the menu item as sender.
    ''' </summary>
    Private Sub AddConditionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddConditionToolStripMenuItem.Click
        btnCreateCondition_Click(sender, e)
    End Sub

    Private Sub ANDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ANDToolStripMenuItem.Click
        btnSetToAND_Click(sender, e)
    End Sub

    Private Sub ORToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ORToolStripMenuItem.Click
        btnSetToOR_Click(sender, e)
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click
        btnRefresh_Click(sender, e)
    End Sub

    Private Sub RemoveConditionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveConditionToolStripMenuItem.Click
        btnRemoveCondition_Click(sender, e)
    End Sub

    Private Sub MoveUpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveUpToolStripMenuItem.Click
        btnMoveUp_Click(sender, e)
    End Sub

    Private Sub MoveDownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveDownToolStripMenuItem.Click
        btnMoveDown_Click(sender, e)
    End Sub


    ''' <summary>
    ''' this is to load the list control with valid operators from a text file
    ''' </summary>
    Private Sub LoadOperators()

        Dim strFilename As String = ""
        Dim oFS As IO.FileStream = Nothing 'file stream object
        Dim oSR As IO.StreamReader = Nothing

        Dim strLine As String = ""
        Dim strEntry As String = ""
        Dim strEntryType As String = ""
        Dim strEntryOperator As String = ""

        Dim strSplitSpace() As String = Nothing

        'get the path from anywhere we are to the SQL text file
        strFilename = System.AppDomain.CurrentDomain.BaseDirectory

        ' BaseDirectory is not relied on to end with a backslash, so one is added before the
        ' file name.
        If strFilename.Chars(strFilename.Length - 1) <> "\" Then
            strFilename = strFilename & "\"
        End If

        strFilename = strFilename & "SQLKeywords.txt"

        ' Without the keyword file a fixed list of 16 operators is used. This covers every
        ' operator that PopupFieldValuesSelectionList treats specially.
        If Not IO.File.Exists(strFilename) Then
            Try
                cboOperators.Items.Add("=")
                cboOperators.Items.Add(">")
                cboOperators.Items.Add("<")
                cboOperators.Items.Add(">=")
                cboOperators.Items.Add("<=")
                cboOperators.Items.Add("<>")
                cboOperators.Items.Add("IN")
                cboOperators.Items.Add("LIKE")
                cboOperators.Items.Add("NOT IN")
                cboOperators.Items.Add("EXISTS")
                cboOperators.Items.Add("BETWEEN")
                cboOperators.Items.Add("IS NULL")
                cboOperators.Items.Add("IS NOT NULL")
                cboOperators.Items.Add("!=")
                cboOperators.Items.Add("!<")
                cboOperators.Items.Add("!>")
            Catch ex As Exception
            Finally

            End Try

        Else


            Try

                oFS = New IO.FileStream(strFilename, IO.FileMode.Open, IO.FileAccess.Read)

                oSR = New IO.StreamReader(oFS)

                ' Each line is tab-separated with at least three fields: entry, type and
                ' operator. Lines with fewer fields are skipped. Only lines whose second field
                ' is exactly "Comparison Operators" add their third field, so the line EQ,
                ' tab, Comparison Operators, tab, = adds "=". Repeated lines add the operator
                ' again.
                While oSR.Peek <> -1
                    strLine = oSR.ReadLine
                    'send the line of text from the file to the create object function just like
                    'the user in the UI did
                    If Not strLine Is Nothing Then
                        strSplitSpace = strLine.Split(CChar(Microsoft.VisualBasic.ControlChars.Tab))
                        If strSplitSpace.GetUpperBound(0) >= 2 Then
                            strEntry = strSplitSpace(0)
                            strEntryType = strSplitSpace(1)
                            strEntryOperator = strSplitSpace(2)

                            If strEntryType = "Comparison Operators" Then
                                If strEntryOperator Is Nothing Then
                                    strEntryOperator = ""
                                End If
                                ' An operator that is blank after trimming is skipped, but a
                                ' non-blank one is added untrimmed.
                                If strEntryOperator.Trim <> "" Then
                                    cboOperators.Items.Add(strEntryOperator)
                                End If
                            End If

                        End If
                    End If

                End While

            Catch ex As Exception
                ' A read error shows the message; operators already added before the failure
                ' stay in the list.
                NorteVo.Globals.bsMessageBox(ex.Message, , NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            Finally
                ' The reader and the stream are both closed whether or not reading failed.
                If Not oSR Is Nothing Then
                    oSR.Close()
                End If
                oSR = Nothing

                If Not oFS Is Nothing Then
                    oFS.Close()
                End If
                oFS = Nothing
            End Try

        End If


    End Sub


    ''' <summary>
    ''' this enum indicates the generation type for the SQL statement
    ''' </summary>
    Public Enum SQLGenerationTypes As Integer
        UseActualColumnNames = 0
        UseMetadataNames = 1
    End Enum

End Class
