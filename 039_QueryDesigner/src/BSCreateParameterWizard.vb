' A DevExpress wizard dialog that either picks one of the dataset document's existing parameters
' or builds a new one, optionally with a list-of-values (LOV) query tied to it, and reports the
' outcome through Status, SelectedParameter and SelectionType. The welcome page routes to the
' select page or the create page. The create page validates its input into m_SelectedParameter,
' which joins the document's Parameters only when the LOV configuration page is completed. m_Scope
' decides where LOV queries live. For Enterprise they are kept in the document's LOVQueries and
' run through the web service; for Local they are kept in LocalLOVQueries and run on a direct
' connection. A parameter-management form can replace the document's whole parameter collection,
' after which the existing-parameter list is rebuilt.
Imports System.ComponentModel
Imports DevExpress.XtraWizard

Public Class BSCreateParameterWizard

    ''' <summary>
    ''' Web service address; passed to the parameter-management form and the query wizard, and used
    ''' by GetLOV for the ping and the query run.
    ''' </summary>
    Private m_WebServiceURL As String
    ''' <summary>
    ''' Never read here; it is handed unchanged to the parameter-management form and the query
    ''' wizard.
    ''' </summary>
    Private m_WorldsUserCanAccess As Hashtable
    Private m_CurrentUserId As Integer
    Private m_CurrentUserName As String


    ''' <summary>
    ''' The document whose Parameters, LOVQueries and LocalLOVQueries collections this form reads
    ''' and changes; changes are made on this object, so the caller sees them through the same
    ''' document.
    ''' </summary>
    Private m_DatasetDocument As QueryDesigner.Documents.DatasetDocument
    ''' <summary>
    ''' Filled on the create page or the select page and Nothing before that; the LOV buttons read
    ''' its pName, so they need it set first.
    ''' </summary>
    Private m_SelectedParameter As BSParameter
    ''' <summary>
    ''' Defaults to CreateNew (0) until the welcome page records the user's choice.
    ''' </summary>
    Private m_SelectionType As SelectionTypes
    ''' <summary>
    ''' Chooses between the Enterprise and Local LOV paths; any other value makes the LOV buttons do
    ''' nothing and leaves the management form at its own scope.
    ''' </summary>
    Private m_Scope As QueryDesigner.Globals.Scopes
    ''' <summary>
    ''' Stays False unless the configure-LOV or select-existing step completes; callers should check
    ''' it before reading SelectedParameter.
    ''' </summary>
    Private m_Status As Boolean

    ''' <summary>
    ''' Only stores the caller's context; the parameter list is filled later, in the Load event.
    ''' </summary>
    Public Sub New(ByRef DSDocument As QueryDesigner.Documents.DatasetDocument, _
                        ByVal WebServiceURL As String, _
                        ByVal WorldsUserCanAccess As Hashtable, _
                        ByVal CurrentUserId As Integer, _
                        ByVal CurrentUserName As String, Scope As QueryDesigner.Globals.Scopes)
        InitializeComponent()

        m_WebServiceURL = WebServiceURL
        m_WorldsUserCanAccess = WorldsUserCanAccess
        m_CurrentUserId = CurrentUserId
        m_CurrentUserName = CurrentUserName
        m_DatasetDocument = DSDocument
        m_Scope = Scope
        m_Status = False
    End Sub

    Private Sub BSCreateParameterWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The caption is switched between Next and Finish by hand throughout, because the welcome
        ' page jumps straight to the page it needs.
        WizardControl1.NextText = "Next"
        ' The finished page is hidden, and the wizard is always closed from NextClick or
        ' FinishClick instead.
        wpFinished.Visible = False


        ' Add existing parameters to listbox
        If Not m_DatasetDocument Is Nothing AndAlso Not m_DatasetDocument.Parameters Is Nothing Then
            For Each v As BSParameter In m_DatasetDocument.Parameters
                ' BSAUSER is left out of the list; it is the parameter that GetLOV and
                ' ManageLOVQuery fill with the current user name.
                If Not v.pName = "BSAUSER" Then
                    Me.lstExistingParameters.Items.Add(v.pName)
                End If
            Next
        End If

    End Sub

    'Use to reference the Dataset Document
    Public Property DatasetDoc() As QueryDesigner.Documents.DatasetDocument
        Get
            Return m_DatasetDocument

        End Get
        Set(ByVal Value As QueryDesigner.Documents.DatasetDocument)
            m_DatasetDocument = Value
        End Set
    End Property

    'Use to get a reference to the parameter the user is edit, created, or selected 
    Public ReadOnly Property SelectedParameter() As BSParameter
        Get
            Return m_SelectedParameter
        End Get

    End Property

    ' Use to get a reference to the selection type -  the user is creating a new parameter or                                                     
    ' selecting an existing parameter
    Public ReadOnly Property SelectionType() As SelectionTypes
        Get
            Return m_SelectionType
        End Get

    End Property

    ' Use to determing if the form returned a parameter successfully
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get

    End Property

    ''' <summary>
    ''' Runs when Finish is pressed instead of Next. It repeats the completion work of the matching
    ''' NextClick branches for the two pages that end the wizard, but it does not close the form
    ''' itself.
    ''' </summary>
    Private Sub WizardControl1_FinishClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl1.FinishClick
        Dim tmpParameterName As String = ""
        Dim currentparameter As BSParameter = Nothing

        If WizardControl1.SelectedPage Is wpConfigureLOV Then

            If m_SelectedParameter IsNot Nothing Then
                ' The new parameter joins the document's collection only here and in NextClick;
                ' the earlier pages only fill m_SelectedParameter.
                m_DatasetDocument.Parameters.Add(m_SelectedParameter)
            End If

            m_Status = True

        End If

        If WizardControl1.SelectedPage Is wpSelectExistingParameter Then

            ' With no item selected, CStr(Nothing) gives an empty string and no name matches.
            ' m_SelectedParameter then keeps whatever it held before, while Status still becomes
            ' True.
            tmpParameterName = CStr(lstExistingParameters.SelectedItem)

            ' The list was filled from this same collection at load, or after ManageParameters, so
            ' its names match pName values directly.
            For Each currentparameter In m_DatasetDocument.Parameters
                If tmpParameterName = currentparameter.pName Then
                    m_SelectedParameter = currentparameter
                    Exit For
                End If
            Next

            m_Status = True

        End If

    End Sub

    ''' <summary>
    ''' Navigation is driven by hand: each branch that picks or closes a page itself sets e.Handled,
    ''' so the wizard's built-in Next does not move a second step.
    ''' </summary>
    Private Sub WizardControl1_NextClick(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardCommandButtonClickEventArgs) Handles WizardControl1.NextClick
        Dim success As Boolean = False
        Dim currentparameter As BSParameter = Nothing
        Dim tmpParameterName As String = ""


        ' The caption is reset on every click; only the branches that reach a last page set it to
        ' Finish afterwards.
        WizardControl1.NextText = "Next"

        ' The blocks below are separate Ifs rather than ElseIf. Because e.Page stays the page the
        ' click came from, setting SelectedPage here never makes a later block run in the same
        ' call.
        If e.Page Is wpWelcome Then


            ' Only the value EXISTING takes the select path; any other value, including none, goes
            ' to the create page.
            If rdoWhatToDo.EditValue = "EXISTING" Then
                ' With an empty list there is nothing to pick, so the event is handled and the
                ' user stays on the welcome page.
                If lstExistingParameters.Items.Count = 0 Then

                    NorteVo.Globals.bsMessageBox("There are currently no parameters to choose from.  " _
                                         & "Please create a parameter instead", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
                    e.Handled = True
                    Exit Sub
                End If

                m_SelectionType = SelectionTypes.SelectExisting
                WizardControl1.SelectedPage = wpSelectExistingParameter
                ' Lets pending window messages from the page switch run before the button caption
                ' is changed.
                Application.DoEvents()
                WizardControl1.NextText = "Finish"
                e.Handled = True

            Else
                m_SelectionType = SelectionTypes.CreateNew
                WizardControl1.SelectedPage = wpCreateParameter
                e.Handled = True
            End If

        End If

        If e.Page Is wpCreateParameter Then

            ' On failure CreateNewParameter has already shown the reason; handling the event keeps
            ' the user on the page to correct it.
            success = CreateNewParameter()

            If Not success Then
                e.Handled = True
                Exit Sub
            Else
                ' On success the event is left unhandled, so the wizard moves to its next page in
                ' its own page order.
                WizardControl1.NextText = "Finish"
            End If


        End If

        If e.Page Is wpConfigureLOV Then

            ' This is the Next-button path for adding the new parameter; FinishClick holds the
            ' same step for the Finish button.
            If m_SelectedParameter IsNot Nothing Then
                m_DatasetDocument.Parameters.Add(m_SelectedParameter)
            End If

            e.Handled = True
            m_Status = True
            ' Closing here ends the dialog with Status True; the caller then reads
            ' SelectedParameter and SelectionType.
            Me.Close()
        End If

        If e.Page Is wpSelectExistingParameter Then

            tmpParameterName = CStr(lstExistingParameters.SelectedItem)

            ' Same lookup by list name as in FinishClick, with the same outcome when nothing is
            ' selected.
            For Each currentparameter In m_DatasetDocument.Parameters
                If tmpParameterName = currentparameter.pName Then
                    m_SelectedParameter = currentparameter
                    Exit For
                End If
            Next

            e.Handled = True
            m_Status = True
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Back from the create page always returns to the welcome page, because the welcome page
    ''' reached it by a direct jump rather than through the wizard's page order.
    ''' </summary>
    Private Sub WizardControl1_PrevClick(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardCommandButtonClickEventArgs) Handles WizardControl1.PrevClick

        WizardControl1.NextText = "Next"

        If e.Page Is wpCreateParameter Then
            e.Handled = True
            WizardControl1.SelectedPage = wpWelcome
        End If

    End Sub

    ''' <summary>
    ''' Validates the create page and copies its fields into m_SelectedParameter. It returns True
    ''' only when every check passes; otherwise it shows a message for the first failing check.
    ''' </summary>
    Private Function CreateNewParameter() As Boolean
        Dim tmpValue As Boolean = False


        ' Sets the implicit return value, so every Exit Function below returns False.
        CreateNewParameter = False


        If txtParameterName.Text.Trim = "" Then
            NorteVo.Globals.bsMessageBox("Parameter name cannot be blank", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
            Exit Function
        End If


        If txtPrompt.Text.Trim = "" Then
            NorteVo.Globals.bsMessageBox("The Prompt cannot be blank", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
            Exit Function
        End If


        ' If a parameter already exists with the same name, gracefully exit
        For Each v As BSParameter In m_DatasetDocument.Parameters
            ' Names are trimmed and upper-cased, so " region" in the collection and "REGION " in
            ' the text box count as the same name. The new parameter is not in the collection yet,
            ' so going Back and Next again does not clash with itself.
            If v.pName.Trim.ToUpper = txtParameterName.Text.Trim.ToUpper Then
                tmpValue = True
                Exit For
            End If

        Next


        If tmpValue = True Then
            NorteVo.Globals.bsMessageBox("There is already a Parameter with this name, please use a different parameter name.", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
            Exit Function
        End If

        ' Reusing the existing object means a second pass through this page overwrites the same
        ' parameter instead of making another one.
        If m_SelectedParameter Is Nothing Then m_SelectedParameter = New BSParameter

        ' The name is stored as typed, without the trimming used by the checks above.
        m_SelectedParameter.pName = txtParameterName.Text
        m_SelectedParameter.pPrompt = txtPrompt.Text
        m_SelectedParameter.pValue = txtDefaultValue.Text
        m_SelectedParameter.pHelpText = txtHelpMessage.Text

        ' The None entry of the combo means no mask and is stored as an empty string.
        If cboFormatMask.EditValue = "None" Then
            m_SelectedParameter.pFormatMask = ""
        Else
            m_SelectedParameter.pFormatMask = CStr(cboFormatMask.EditValue)
        End If

        Return True


    End Function

    Private Sub llShowParameterManagementForm_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llShowParameterManagementForm.LinkClicked

        ManageParameters()


    End Sub

    ''' <summary>
    ''' Opens the parameter-management form on the document's parameters. When that form reports
    ''' success, its collection replaces the document's and the existing-parameter list is rebuilt.
    ''' It is also reached from ManageParametersClicked while the local data-source wizard is open.
    ''' </summary>
    Private Sub ManageParameters()
        Dim tmpParameterManagementForm As BSParametersMgmtForm
        Dim tmpParameter As BSParameter

        Try

            tmpParameterManagementForm = New BSParametersMgmtForm( _
                                                                 m_DatasetDocument.Parameters, _
                                                                 BSParametersMgmtForm.Modes.ManageParameters, _
                                                                 m_DatasetDocument, _
                                                                 m_WebServiceURL, _
                                                                 m_WorldsUserCanAccess, _
                                                                 m_CurrentUserId, _
                                                                 m_CurrentUserName)


            ' Only Enterprise and Local are passed on; for any other scope the form keeps its own
            ' default.
            If m_Scope = Globals.Scopes.Enterprise Then tmpParameterManagementForm.Scope = Globals.Scopes.Enterprise
            If m_Scope = Globals.Scopes.Local Then tmpParameterManagementForm.Scope = Globals.Scopes.Local

            tmpParameterManagementForm.ShowDialog()

            If tmpParameterManagementForm.Status Then
                ' The document's collection is swapped for the form's result as a whole, not
                ' merged with it.
                m_DatasetDocument.Parameters = tmpParameterManagementForm.Parameters

                ' The list is cleared first so names are not doubled; the BSAUSER exclusion from
                ' Load applies again.
                Me.lstExistingParameters.Items.Clear()
                ' Add existing parameters to listbox
                If Not m_DatasetDocument Is Nothing AndAlso Not m_DatasetDocument.Parameters Is Nothing Then
                    For Each tmpParameter In m_DatasetDocument.Parameters
                        If Not tmpParameter.pName = "BSAUSER" Then
                            lstExistingParameters.Items.Add(tmpParameter.pName)
                        End If
                    Next
                End If

            End If

        Catch ex As Exception

            ' Any error, including one from the form's constructor, is shown and the wizard stays
            ' open.
            NorteVo.Globals.bsMessageBox(ex.Message(), NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            tmpParameterManagementForm = Nothing
        End Try

    End Sub


#Region "List Of Values Methods"

    Private Sub btnCreateLOVQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateLOVQuery.Click
        ' The parameter name is the key that ties an LOV query to its parameter in both scopes.
        If m_Scope = Globals.Scopes.Enterprise Then Call ManageLOVQuery(m_SelectedParameter.pName)
        If m_Scope = Globals.Scopes.Local Then Call ManageLOVQueryLocal(m_SelectedParameter.pName)
    End Sub


    Private Sub btnViewLOV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewLOV.Click

        Dim tmpSelection As String = ""


        ' Runs the parameter's LOV query so the user can see its values in the selection form.
        If m_Scope = Globals.Scopes.Enterprise Then tmpSelection = GetLOV(m_SelectedParameter.pName, m_SelectedParameter.pFormatMask)
        If m_Scope = Globals.Scopes.Local Then tmpSelection = GetLOVLocal(m_SelectedParameter.pName, m_SelectedParameter.pFormatMask)


    End Sub

    Private Sub btnRemoveLOV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveLOV.Click

        If m_Scope = Globals.Scopes.Enterprise Then

            Try
                ' Enterprise LOV queries are found by query name, which ManageLOVQuery sets to the
                ' parameter name for new queries.
                m_DatasetDocument.LOVQueries.RemoveByQueryName(m_SelectedParameter.pName)
                NorteVo.Globals.bsMessageBox("List Of Values query has been cleared", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")

            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            End Try
        End If

        If m_Scope = Globals.Scopes.Local Then

            Try
                ' Local entries are created in ManageLOVQueryLocal with both Tag and
                ' LocalDataObject.Name set to the parameter name.
                m_DatasetDocument.LocalLOVQueries.Remove(m_SelectedParameter.pName)
                NorteVo.Globals.bsMessageBox("List Of Values query has been cleared", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")

            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Opens the query wizard on the parameter's existing LOV query, or on none for a new one. When
    ''' the wizard reports success, the result is saved under the parameter name.
    ''' </summary>
    Private Sub ManageLOVQuery(ByVal ParameterName As String)

        Dim tmpNewQuery As Boolean = False
        Dim tmpQuery As QueryDesigner.Documents.QueryDocument
        Dim dsWiz As DatasetQueryWizard = Nothing

        Try

            ' With no document there is nothing to read or save, so the method returns without a
            ' message.
            If m_DatasetDocument Is Nothing Then Exit Sub

            ' If the user has already assigned a query to this parameter, get the query and open it
            tmpQuery = m_DatasetDocument.LOVQueries.GetQueryByName(ParameterName)

            ' This is recorded before the wizard runs, so the naming step afterwards knows whether
            ' to name the query after the parameter.
            If tmpQuery Is Nothing Then tmpNewQuery = True

            dsWiz = New DatasetQueryWizard(m_WebServiceURL, m_DatasetDocument, m_CurrentUserId, m_CurrentUserName)
            dsWiz.CurrentUserId = m_CurrentUserId
            dsWiz.CurrentUserName = m_CurrentUserName
            ' The wizard gets the document's parameters so the LOV query can refer to them; a new
            ' collection is used when the document has none.
            dsWiz.RuntimeParameters = m_DatasetDocument.Parameters


            If dsWiz.RuntimeParameters Is Nothing Then
                dsWiz.RuntimeParameters = New BSParametersCollection()
            End If

            ' AddOrUpdate sets BSAUSER to the current user name without adding a second entry when
            ' it is already present.
            dsWiz.RuntimeParameters.AddOrUpdateParameter("BSAUSER", m_CurrentUserName)

            dsWiz.WorldsUserCanAccess = m_WorldsUserCanAccess

            ' tmpQuery is Nothing here when no LOV query exists yet.
            dsWiz.OpenQueryDocument(tmpQuery)

            dsWiz.ShowDialog()

            If dsWiz.Status Then

                If tmpNewQuery Then
                    ' A new query is named after the parameter, which is the name that GetLOV and
                    ' the remove button later look up.
                    dsWiz.QueryDocument.QueryName = ParameterName
                    dsWiz.QueryName = ParameterName
                Else
                    If Not tmpQuery Is Nothing Then
                        dsWiz.QueryName = tmpQuery.QueryName
                    End If
                End If

                ' Saving is the last step, so an error before it leaves LOVQueries unchanged.
                ' Errors in this method are shown in a message.
                m_DatasetDocument.LOVQueries.UpdateQueryByName(ParameterName, dsWiz.QueryDocument)

            End If

        Catch ex As Exception

            NorteVo.Globals.bsMessageBox(ex.Message(), NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            If Not dsWiz Is Nothing Then dsWiz = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' The Local counterpart of ManageLOVQuery. It edits or creates the parameter's data-source
    ''' object through the generic data-source wizard and stores the result in LocalLOVQueries.
    ''' </summary>
    Private Sub ManageLOVQueryLocal(ByVal ParameterName As String)
        Dim dsWiz As DatasetQueryWizard = Nothing
        Dim DBObject As BrasaZa.DatabaseClasses.LocalDataSourceObject = Nothing
        Dim tmpDatasetQuery As QueryDesigner.QueryDesignObjects.DatasetQuery = Nothing
        Dim exist As Boolean = False
        Dim gdsWizard As BrasaZa.GenericDataSourceWizard = Nothing
        Dim isNew As Boolean = False


        Try

            If m_DatasetDocument Is Nothing Then Exit Sub
            gdsWizard = New BrasaZa.GenericDataSourceWizard
            ' Lets the data-source wizard open parameter management; ManageParametersClicked
            ' handles that request.
            AddHandler gdsWizard.ManageParametersClick, AddressOf ManageParametersClicked
            ' An existing local LOV query is recognised by its Tag being equal to the parameter
            ' name.
            For Each tmpDatasetQuery In m_DatasetDocument.LocalLOVQueries
                'Check if the LocalLOVQueries collection contains the DatasetQuery for the ParameterName passed (Query already Exist)
                ' If so assign the DBObject and set exist true if not it is a new LOV query
                If tmpDatasetQuery.Tag = ParameterName Then
                    DBObject = tmpDatasetQuery.LocalDataObject
                    exist = True
                    Exit For
                End If
            Next
            'It is a new Query
            If DBObject Is Nothing Then DBObject = New BrasaZa.DatabaseClasses.LocalDataSourceObject
            If exist Then
                isNew = False
            Else
                isNew = True
            End If
            ' For an existing query, the object handed to the wizard is the one taken from the
            ' collection.
            gdsWizard.LocalDataObject = DBObject
            gdsWizard.ShowDialog()

            'Check if the user actually selcted a local data source
            If gdsWizard.Status Then
                ' If the dataset was new add it to the LocalLOVQueries collection
                If isNew Then
                    ' The new query's type follows the chosen connection type, so an Excel
                    ' connection yields an Excel query; types not listed fall back to MSSQL.
                    Select Case gdsWizard.LocalDataObject.ConnObject.ConnectionType
                        Case DBInstance.DatabaseClasses.ConnectionTypes.Access
                            tmpDatasetQuery = New QueryDesigner.QueryDesignObjects.DatasetQuery( _
                             m_DatasetDocument, _
                             Nothing, _
                             QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.Access)
                        Case DBInstance.DatabaseClasses.ConnectionTypes.Excel
                            tmpDatasetQuery = New QueryDesigner.QueryDesignObjects.DatasetQuery( _
                             m_DatasetDocument, _
                             Nothing, _
                             QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.Excel)
                        Case DBInstance.DatabaseClasses.ConnectionTypes.MsSql
                            tmpDatasetQuery = New QueryDesigner.QueryDesignObjects.DatasetQuery( _
                             m_DatasetDocument, _
                             Nothing, _
                             QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.MSSQL)
                        Case DBInstance.DatabaseClasses.ConnectionTypes.MySql
                            tmpDatasetQuery = New QueryDesigner.QueryDesignObjects.DatasetQuery( _
                             m_DatasetDocument, _
                             Nothing, _
                             QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.MYSQL)
                        Case DBInstance.DatabaseClasses.ConnectionTypes.ODBC
                            tmpDatasetQuery = New QueryDesigner.QueryDesignObjects.DatasetQuery( _
                             m_DatasetDocument, _
                             Nothing, _
                             QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.ODBC)
                        Case DBInstance.DatabaseClasses.ConnectionTypes.OLEDB
                            tmpDatasetQuery = New QueryDesigner.QueryDesignObjects.DatasetQuery( _
                             m_DatasetDocument, _
                             Nothing, _
                             QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.OLEDB)
                        Case DBInstance.DatabaseClasses.ConnectionTypes.Oracle
                            tmpDatasetQuery = New QueryDesigner.QueryDesignObjects.DatasetQuery( _
                             m_DatasetDocument, _
                             Nothing, _
                             QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.ORACLE)
                        Case Else
                            tmpDatasetQuery = New QueryDesigner.QueryDesignObjects.DatasetQuery( _
                              m_DatasetDocument, _
                              Nothing, _
                              QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.MSSQL)
                    End Select
                    ' Tag and LocalDataObject.Name are both set to the parameter name because this
                    ' method finds queries by Tag, while GetLOVLocal finds them by Name.
                    tmpDatasetQuery.LocalDataObject = gdsWizard.LocalDataObject
                    tmpDatasetQuery.LocalDataObject.Name = ParameterName
                    tmpDatasetQuery.Tag = ParameterName
                    m_DatasetDocument.LocalLOVQueries.Add(tmpDatasetQuery)
                Else
                    'The query is not new so update the query on the collection
                    For Each tmpDatasetQuery In m_DatasetDocument.LocalLOVQueries
                        If tmpDatasetQuery.Tag = ParameterName Then
                            tmpDatasetQuery.LocalDataObject = gdsWizard.LocalDataObject
                        End If
                    Next
                End If

            End If

        Catch ex As Exception

            NorteVo.Globals.bsMessageBox(ex.Message(), NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' The wizard is disposed on every path: success, cancel or exception.
            If gdsWizard IsNot Nothing Then gdsWizard.Dispose()
        End Try


    End Sub

    ' Method for firing event used to show the Parameter Management logic
    Private Sub ManageParametersClicked(ByVal sender As Object)

        ' Only a GenericDataSourceWizard sender is handled, and the casts below rely on this
        ' check.
        If TypeOf (sender) Is BrasaZa.GenericDataSourceWizard Then
            ManageParameters()

            ' When the document ends up with no parameters, the wizard's list is not cleared and
            ' keeps what it showed before.
            If Not m_DatasetDocument Is Nothing AndAlso _
               Not m_DatasetDocument.Parameters Is Nothing AndAlso _
                m_DatasetDocument.Parameters.ParameterCount > 0 Then

                DirectCast(sender, BrasaZa.GenericDataSourceWizard).ClearParameters()

                For Each p As BSParameter In m_DatasetDocument.Parameters
                    DirectCast(sender, BrasaZa.GenericDataSourceWizard).AddParameter(p.pName, p.pValue)
                Next

            End If

        End If

    End Sub

    'Ok to Public - For use by other Content Manager Objects
    Public Function GetLOV(ByVal ParameterName As String, ByVal FormatMask As String) As String
        ' The Enterprise LOV run. It checks the document and the query, gets a query timeout,
        ' pings the web service, builds the SQL locally, runs it through the service and lets the
        ' user pick from the first returned table. It returns the selection, or Nothing on any
        ' stop, cancel or error.
        Dim dsConnection As NorteVo.LanreVex.ConnectionObject
        Dim dbConnection As BrasaZa.DatabaseClasses.DBInstance
        Dim dsLOV As DataSet
        Dim returnValue As String
        Dim queryDesignWS As NorteVo.LanreVex.LanreVexWebServices
        Dim returnString As String
        Dim tmpReturnObject As QueryDesigner.Documents.QueryDocument

        Dim queryDocManager As New QueryDesigner.Documents.QueryDocumentManager()


        Dim tmpValue As String
        Dim ApplicationSeparator As String = ""
        Dim myPing As NorteVo.Parsers.Ping
        ' Passed to BuildSQL; together with translationType it sets how the LOV SQL is generated.
        Dim useSqlTop100 As Boolean = True
        Dim translationType As String = "ANSI"
        Dim TmpNoteTimeoutForm As NoteAndAskMaxTimeout


        dbConnection = New BrasaZa.DatabaseClasses.DBInstance
        tmpValue = ""
        queryDesignWS = Nothing
        returnString = ""
        returnValue = Nothing
        TmpNoteTimeoutForm = Nothing
        ' Both branches below overwrite this value.
        Dim timeout As Integer = 60


        Try

            If m_DatasetDocument Is Nothing Then
                NorteVo.Globals.bsMessageBox("The Dataset document has not been initialized in [BSParametersMgmtForm->GetLOV]", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                Return Nothing
            End If


            tmpReturnObject = m_DatasetDocument.LOVQueries.GetQueryByName(ParameterName)

            If tmpReturnObject Is Nothing Then
                NorteVo.Globals.bsMessageBox("No list of values has been defined for this parameter", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "List Of Values")
                Return Nothing
            End If

            ' When the don't-ask file exists, the timeout is fixed at 120. Otherwise the user is
            ' asked, and cancelling that dialog ends the lookup with Nothing.
            If Not Globals.DontAskTimeoutFileExists() Then
                TmpNoteTimeoutForm = New NoteAndAskMaxTimeout
                TmpNoteTimeoutForm.ShowDialog()


                If TmpNoteTimeoutForm.Status = False Then
                    Return Nothing
                End If
                timeout = TmpNoteTimeoutForm.Timeout
                TmpNoteTimeoutForm = Nothing
            Else
                timeout = 120
            End If


            If tmpReturnObject IsNot Nothing Then

                Me.Cursor = Cursors.WaitCursor

                queryDesignWS = New NorteVo.LanreVex.LanreVexWebServices
                queryDesignWS.Url = m_WebServiceURL
                ' This is the web service client's call timeout, separate from the query timeout
                ' sent with RunQuery.
                queryDesignWS.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()


                returnString = queryDesignWS.Ping(NorteVo.Globals.GenCert("Ping"))

                myPing = New NorteVo.Parsers.Ping(returnString)

                'If the ping parser was unable to parse, jump out with a message
                If myPing.ReturnType = NorteVo.Parsers.ReturnTypes.ClientParsingError Then

                    NorteVo.Globals.bsMessageBox("Server is currently not available", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Ping")
                    ' An unparsable ping closes the whole wizard, not just the lookup; Exit
                    ' Function then returns Nothing.
                    Me.Close()

                    Exit Function

                End If

                ' InitQueryForExecution needs the separator reported by the ping.
                ApplicationSeparator = myPing.AppSeparator

                Dim tmpParams As BSParametersCollection = Nothing
                ' tmpParams always starts as Nothing, so a new collection holding only BSAUSER
                ' replaces the query's runtime parameters.
                If tmpParams Is Nothing Then tmpParams = New BSParametersCollection

                tmpParams.AddOrUpdateParameter("BSAUSER", m_CurrentUserName)


                tmpReturnObject.RuntimeParameters = tmpParams


                ' This must run before BuildSQL and the connection lookup, because both read
                ' queryDocManager.WorldDocument.
                queryDocManager.InitQueryForExecution(tmpReturnObject, m_WebServiceURL, ApplicationSeparator)

                tmpValue = tmpReturnObject.BuildSQL(queryDocManager.WorldDocument, True, useSqlTop100, translationType)

                tmpReturnObject.RuntimeSQL = tmpValue


                tmpReturnObject.RuntimeConnectionObj = queryDocManager.WorldDocument.GetConnectionObject

                dsConnection = New NorteVo.LanreVex.ConnectionObject

                ' Connection types are converted by member name: the source enum's ToString is
                ' parsed into the service's enum. A name missing there throws, and the catch shows
                ' the message.
                dsConnection.ConnectionType = CType([Enum].Parse(GetType(NorteVo.LanreVex.ConnectionTypes), tmpReturnObject.RuntimeConnectionObj.ConnectionType.ToString), NorteVo.LanreVex.ConnectionTypes)
                dsConnection.Catalog = tmpReturnObject.RuntimeConnectionObj.Catalog
                dsConnection.Driver = tmpReturnObject.RuntimeConnectionObj.Driver
                dsConnection.OtherParams = tmpReturnObject.RuntimeConnectionObj.OtherParams
                dsConnection.UserName = tmpReturnObject.RuntimeConnectionObj.UserName
                dsConnection.Password = tmpReturnObject.RuntimeConnectionObj.Password
                dsConnection.Server = tmpReturnObject.RuntimeConnectionObj.Server

                dsLOV = queryDesignWS.RunQuery( _
                                                dsConnection, _
                                                tmpValue, _
                                                timeout, _
                                                NorteVo.Globals.GenCert("RunQuery"))

                ' A result of Nothing, or one with no tables, shows nothing and returns Nothing.
                If Not dsLOV Is Nothing Then

                    If dsLOV.Tables.Count > 0 Then
                        ' A first table named ERRORS is how the service reports failure. Its first
                        ' row's ERRORMESSAGE is shown, or "No data returned" when that value is
                        ' null or the table is empty.
                        If dsLOV.Tables(0).TableName = "ERRORS" Then
                            If dsLOV.Tables(0).Rows.Count > 0 Then

                                If Not IsDBNull(dsLOV.Tables(0).Rows(0)("ERRORMESSAGE")) Then

                                    NorteVo.Globals.bsMessageBox(CType(dsLOV.Tables(0).Rows(0)("ERRORMESSAGE"), String), NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                                Else
                                    NorteVo.Globals.bsMessageBox("No data returned", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                                End If
                            Else
                                NorteVo.Globals.bsMessageBox("No data returned", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                            End If
                        Else
                            ' Only the first table is offered, and the query's own
                            ' LOVSelectionType sets the selection mode.
                            returnValue = GetLOVSelection(dsLOV.Tables(0), FormatMask, tmpReturnObject.LOVSelectionType)
                        End If
                    End If

                End If
            End If

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message(), NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' The cursor is restored on every path, including the early Return statements inside
            ' the Try.
            Me.Cursor = Cursors.Default
        End Try
        Return returnValue

    End Function


    'Ok to Public - For use by other Content Manager Objects
    Public Function GetLOVLocal(ByVal ParameterName As String, ByVal FormatMask As String) As String
        ' The Local LOV run. It finds the parameter's local query by its data object's Name,
        ' connects straight to the data source, runs the stored SQL and lets the user pick from
        ' the rows. It returns Nothing without a message when no query matches or no rows come
        ' back.
        Dim DBObject As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim dbConnection As System.Data.Common.DbConnection = Nothing
        Dim datasetQ As QueryDesigner.QueryDesignObjects.DatasetQuery = Nothing
        Dim LOVData As DataTable
        Dim noErrorDetected As String = ""
        Dim returnValue As String
        Dim sqlString As String = ""

        datasetQ = Nothing
        LOVData = Nothing
        returnValue = Nothing

        Try
            ' If m_DatasetDocument is Nothing, this loop throws and the catch shows the message.
            For Each tmpdatasetQ As QueryDesigner.QueryDesignObjects.DatasetQuery In m_DatasetDocument.LocalLOVQueries
                If tmpdatasetQ.LocalDataObject.Name = ParameterName Then
                    datasetQ = tmpdatasetQ
                    Exit For
                End If
            Next

            'If the dataset Query object is not null
            ' fill the DBObject with its connection string
            If datasetQ IsNot Nothing Then
                DBObject = New BrasaZa.DatabaseClasses.DBInstance(datasetQ.LocalDataObject.ConnObject.BuildConnectString(), datasetQ.LocalDataObject.ConnObject.ConnectionType)
                dbConnection = DBObject.Connect
                sqlString = datasetQ.LocalDataObject.SQLStatement
                LOVData = DBObject.RunQuery(sqlString, 30, noErrorDetected)
                If LOVData IsNot Nothing Then
                    If LOVData.Rows.Count > 0 Then
                        ' Local LOVs always use multi-selection, while GetLOV uses the query's own
                        ' setting.
                        returnValue = GetLOVSelection(LOVData, FormatMask, QueryDesigner.Documents.QueryDocument.LOVSelectionTypes.MultiSelection)
                    End If
                End If
            End If

        Catch ex As Exception
            Cursor = Windows.Forms.Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message(), NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Cursor = Windows.Forms.Cursors.Default
            ' The connection and the instance are both closed in Finally, so they are released
            ' even when the query throws.
            If dbConnection IsNot Nothing Then
                dbConnection.Close()
                dbConnection.Dispose()
                dbConnection = Nothing
            End If
            If DBObject IsNot Nothing Then
                DBObject.Close()
                dbConnection = Nothing
            End If
        End Try
        Return returnValue

    End Function


#End Region

#Region "Misc Methods"

    ''' <summary>
    ''' Shows the selection form over the table. It returns the form's Selection only when the form
    ''' closes with Status True and a non-null selection; otherwise it returns Nothing.
    ''' </summary>
    Private Function GetLOVSelection(ByVal dt As DataTable, ByVal FormatMask As String, LOVSelectionType As QueryDesigner.Documents.QueryDocument.LOVSelectionTypes) As String
        Dim LOVForm As LOVSelectionForm = Nothing
        Dim sLine As String = Nothing
        Dim returnValue As String = Nothing

        Try
            LOVForm = New LOVSelectionForm(dt, FormatMask, LOVSelectionType)

            LOVForm.ShowDialog()

            If LOVForm.Status Then
                If LOVForm.Selection IsNot Nothing Then
                    sLine = LOVForm.Selection
                    returnValue = sLine
                End If
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message(), NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' The form is disposed on every path; its Selection has already been read by this
            ' point.
            If LOVForm IsNot Nothing Then LOVForm.Dispose()
            LOVForm = Nothing
            ' Lets pending window messages, such as repaints after the dialog closes, run before
            ' control returns to the caller.
            Application.DoEvents()
        End Try

        Return returnValue

    End Function

#End Region

    ''' <summary>
    ''' Reported through SelectionType. CreateNew is 0, the field's default, so SelectionType reads
    ''' CreateNew until the welcome page records a choice.
    ''' </summary>
    Public Enum SelectionTypes
        CreateNew = 0
        SelectExisting = 1
    End Enum
End Class
