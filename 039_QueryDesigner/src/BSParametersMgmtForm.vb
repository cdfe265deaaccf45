' A dialog that either lets a designer define parameters (prompt, name, default, mask, help) or
' asks the user for their values before a document runs, chosen by the mode passed to the
' constructor. The parameter collection is turned into a DataTable that is bound to the grid; on
' OK, ValidateData rebuilds the collection from that table, stores it on the dataset document and
' sets Status for the caller to read after the dialog closes. Each row's button opens
' list-of-values handling. In Enterprise scope the list comes from a query run through the web
' service; in Local scope it comes from a query run directly against a local connection. Whatever
' value the user picks is written back into the row's DEFAULTVALUE cell.
Imports QueryDesigner.Documents
Imports NorteVo
Imports NorteVo.Parsers
Imports BrasaZa.DatabaseClasses

Public Class BSParametersMgmtForm
    ''' <summary>
    ''' Collection passed in by the caller and rebuilt by ValidateData, so after OK it reflects the
    ''' grid rather than the original object's contents.
    ''' </summary>
    Private m_Parameters As BSParametersCollection
    ''' <summary>
    ''' True only after OK passed validation; Cancel, closing the window or failed validation leave
    ''' it False.
    ''' </summary>
    Private m_Status As Boolean
    ''' <summary>
    ''' Table bound to the grid; both ValidateData and GetCurrentParameters read rows from it, so
    ''' grid edits reach the parameters only through this table.
    ''' </summary>
    Private m_Data As DataTable
    Private m_Mode As Modes
    ''' <summary>
    ''' Empty in local mode; GetLOV and the query wizard use it to reach the web service.
    ''' </summary>
    Private m_WebServiceURL As String
    Private m_WorldsUserCanAccess As Hashtable
    ''' <summary>
    ''' Set to -1 in local mode, where no server user exists.
    ''' </summary>
    Private m_CurrentUserId As Integer
    ''' <summary>
    ''' Used as the value of the built-in BSAUSER parameter whenever a list-of-values query runs or
    ''' is edited.
    ''' </summary>
    Private m_CurrentUserName As String
    ''' <summary>
    ''' Receives the validated parameters and owns both the enterprise and the local list-of-values
    ''' query collections.
    ''' </summary>
    Private m_DatasetDocument As DatasetDocument
    ''' <summary>
    ''' Picks which list-of-values path the row button takes: web service queries for Enterprise,
    ''' local connections for Local.
    ''' </summary>
    Private m_Scope As Scopes

    ''' <summary>
    ''' Only two numeric values exist, 0 and 1; every alias below equals one of them, so the code's
    ''' checks against ManageParameters and GetValues cover all of the alias names.
    ''' </summary>
    Enum Modes
        ManageParameters = 0
        GetValues = 1
        ' The other names callers use for these modes.
        ParameterMaintenance = ManageParameters
        Modify = ManageParameters
        ParameterEntryOnly = GetValues
        Parameters = GetValues
        Runtime = GetValues
        RUN_REPORT = GetValues
        ExecuteSingleModule = GetValues
        ShowValues = GetValues
    End Enum

    '-------------------------------------------------------------------------------------------
    '
    ' New constructor for use in blue worlds
    '
    '-------------------------------------------------------------------------------------------
    Public Sub New(ByVal Parameters As BSParametersCollection, _
                   ByVal Mode As Modes, _
                   ByRef DatasetDoc As DatasetDocument, _
                   ByVal WebServiceURL As String, _
                   ByVal WorldsUserCanAccess As Hashtable, _
                   ByVal CurrentUserId As Integer, _
                   ByVal CurrentUserName As String)
        InitializeComponent()

        ' Stores the caller's state and fixes the scope at Enterprise; Status starts False so that
        ' closing without OK reports no result.
        m_Parameters = Parameters
        m_Status = False
        m_Mode = Mode
        m_WebServiceURL = WebServiceURL
        m_WorldsUserCanAccess = WorldsUserCanAccess
        m_CurrentUserId = CurrentUserId
        m_CurrentUserName = CurrentUserName
        m_DatasetDocument = DatasetDoc
        m_Scope = Scopes.Enterprise

    End Sub

    '-------------------------------------------------------------------------------------------
    '
    ' New constructor for use in local mode
    '
    '-------------------------------------------------------------------------------------------
    Public Sub New(ByVal Parameters As BSParametersCollection, _
               ByVal Mode As Modes, _
               ByRef DatasetDoc As DatasetDocument, _
               ByVal Scope As Scopes)
        InitializeComponent()

        ' Local callers have no web service, user list or user id, so those fields get empty or
        ' sentinel values; m_Scope is set to Local, and the Scope property can change it
        ' afterward.
        m_Parameters = Parameters
        m_Status = False
        m_Mode = Mode
        m_WebServiceURL = ""
        m_WorldsUserCanAccess = Nothing
        m_CurrentUserId = -1
        m_CurrentUserName = ""
        m_DatasetDocument = DatasetDoc
        m_Scope = Scopes.Local

    End Sub

    '-------------------------------------------------------------------------------------------
    '
    '  This code gets executed during the form load
    '
    '-------------------------------------------------------------------------------------------
    Private Sub BSParametersMgmtForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ScreenWidth As Integer
        Dim ScreenHeight As Integer
        ' Only the primary screen's bounds are used, even if the form opens on another monitor.
        ScreenWidth = Screen.PrimaryScreen.Bounds.Width
        ScreenHeight = Screen.PrimaryScreen.Bounds.Height

        ' In define mode the form is widened to 1000 pixels and centred horizontally, e.g. a
        ' 1920-pixel screen gives Left = (1920 - 1000) / 2 = 460; the help label is hidden because
        ' help text is an editable column there.
        If m_Mode = Modes.ManageParameters Then
            Me.lblDescription.Text = "Enter the Prompt phrase, Parameter name and Default value for the parameters you would like to use"
            Me.lblHelpText.Visible = False
            Me.Width = 1000
            Me.Left = (ScreenWidth - Me.Width) / 2
        Else
            ' In value-entry mode the help label shows the focused row's help text, filled by
            ' GridView1_FocusedRowChanged; it starts empty until focus moves.
            Me.lblDescription.Text = "This document requires parameter values to run, please enter the appropriate values, then click OK"
            Me.lblHelpText.Visible = True
            Me.lblHelpText.Text = ""
        End If
        ' Must run after the mode is known, since InitGrid hides columns and adds blank rows by
        ' mode.
        InitGrid()
    End Sub

    '-------------------------------------------------------------------------------------------
    '
    ' This property gets or sets the scope of the parameters.  The values can be Enterprise or Local
    '
    '-------------------------------------------------------------------------------------------
    Public Property Scope() As Scopes
        Get
            Return m_Scope
        End Get
        Set(ByVal value As Scopes)
            m_Scope = value
        End Set
    End Property

    '-------------------------------------------------------------------------------------------
    '
    ' This property holds the Initialized status
    '
    '-------------------------------------------------------------------------------------------
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    '-------------------------------------------------------------------------------------------
    '
    ' This property returns the Parameters Collection
    '
    '-------------------------------------------------------------------------------------------
    Public ReadOnly Property Parameters() As BSParametersCollection
        Get
            Return m_Parameters
        End Get
    End Property


    ''' <summary>
    ''' Replacing the document changes where ValidateData saves parameters and where every
    ''' list-of-values lookup and edit reads and writes queries.
    ''' </summary>
    Public Property DatasetDocument() As DatasetDocument
        Get
            Return m_DatasetDocument
        End Get
        Set(ByVal value As DatasetDocument)
            m_DatasetDocument = value

        End Set
    End Property

    '-------------------------------------------------------------------------------------------
    '
    ' This subroutine initializes the Parameter Grid
    '
    '-------------------------------------------------------------------------------------------
    Private Sub InitGrid()
        Dim dr As DataRow = Nothing
        Dim j As Integer = 0
        ' A missing collection is replaced by an empty one, so the grid still binds to a table
        ' with the expected columns.
        If m_Parameters Is Nothing Then
            m_Parameters = New BSParametersCollection
        End If
        ' BSAUSER is supplied at run time from the current user name, so it is removed here; it is
        ' never shown, edited or saved through this grid.
        m_Parameters.Remove("BSAUSER")
        m_Data = m_Parameters.GetDataTable
        ' Value-entry mode locks the first column and hides columns 1, 3 and 4 plus the delete
        ' button, leaving the user to fill values only.
        If m_Mode = Modes.GetValues Then
            Me.GridView1.Columns(0).OptionsColumn.AllowEdit = False
            Me.GridView1.Columns(1).Visible = False
            Me.GridView1.Columns(3).Visible = False
            Me.GridView1.Columns(4).Visible = False
            Me.btnDeleteRow.Visible = False
        End If
        ' Fifty empty rows give the designer space to type new parameters; ValidateData skips rows
        ' left fully blank, so unused rows are not saved.
        If m_Mode = Modes.ManageParameters Then

            j = 0
            For j = 0 To 49
                dr = m_Data.NewRow
                m_Data.Rows.Add(dr)
            Next

        End If
        ' Binding happens last, after the blank rows exist, so the grid opens showing them.
        Me.grd.DataSource = m_Data
    End Sub

    '-------------------------------------------------------------------------------------------
    '
    ' Validates the data in the grid
    '
    '-------------------------------------------------------------------------------------------
    Private Function ValidateData() As Boolean
        Dim dr As DataRow
        Dim p As BSParameter
        Dim Bad As Boolean = True
        Dim sPrompt As String = ""
        Dim sName As String = ""
        Dim sDefault As String = ""
        Dim sMask As String = ""
        Dim sHelp As String = ""
        Dim Line As Integer = 0
        ' The collection is rebuilt from scratch on every call. When a row fails, m_Parameters
        ' keeps only the rows before it and the document is left untouched.
        m_Parameters = Nothing
        m_Parameters = New BSParametersCollection
        If Not m_Data Is Nothing Then
            ' DBNull cells become empty strings so that the Trim and comparison calls below never
            ' meet a null value.
            For Each dr In m_Data.Rows
                sPrompt = ""
                sName = ""
                sDefault = ""
                sMask = ""
                sHelp = ""
                If Not IsDBNull(dr.Item("PROMPT")) Then
                    sPrompt = dr.Item("PROMPT")
                End If
                If Not IsDBNull(dr.Item("NAME")) Then
                    sName = dr.Item("NAME")
                End If
                If Not IsDBNull(dr.Item("DEFAULTVALUE")) Then
                    sDefault = dr.Item("DEFAULTVALUE")
                End If
                If Not IsDBNull(dr.Item("FORMATMASK")) Then
                    sMask = dr.Item("FORMATMASK")
                End If
                If Not IsDBNull(dr.Item("HELPTEXT")) Then
                    sHelp = dr.Item("HELPTEXT")
                End If
                If sPrompt Is Nothing Then sPrompt = ""
                If sName Is Nothing Then sName = ""
                If sDefault Is Nothing Then sDefault = ""
                If sMask Is Nothing Then sMask = ""
                If sHelp Is Nothing Then sHelp = ""
                ' Line counts every row, blank ones included, so the number in the message matches
                ' the row's position in the table; e.g. a bad fourth row after three blank rows
                ' reports Line: 4.
                Line = Line + 1
                If m_Mode = Modes.ManageParameters Then
                    ' A row is skipped only when Prompt and Name are blank after trimming and the
                    ' default is exactly empty; a default of a single space is not empty, so that
                    ' row is reported as an error instead.
                    If sPrompt.Trim = "" Or sName.Trim = "" Then
                        If sPrompt.Trim = "" And sName.Trim = "" And sDefault = "" Then
                            '---------------------------------
                            ' ignore this
                            '---------------------------------
                            GoTo keep_loopin
                        End If

                        ' The first bad row stops the loop, so at most one message appears per OK
                        ' press.
                        bsMessageBox("Both Prompt and Name must have a value. " & _
                             "Line: " & Line.ToString, , , "Validation")
                        Bad = False
                        Exit For
                    End If
                End If
                ' In value-entry mode no check runs, so every row, even one with an empty name,
                ' becomes a parameter.
                p = New BSParameter(sName, sDefault, sPrompt, sMask, sHelp)
                m_Parameters.Add(p)
keep_loopin:
            Next
        End If


        ' The document receives the collection only when all rows passed, so a failed OK never
        ' overwrites the saved parameters.
        If Bad AndAlso Not m_DatasetDocument Is Nothing Then
            m_DatasetDocument.Parameters = m_Parameters
        End If
        Return Bad
    End Function


    '-------------------------------------------------------------------------------------------
    '
    ' Returns the parameters currently entered in the grid
    '
    '-------------------------------------------------------------------------------------------
    Private Function GetCurrentParameters() As BSParametersCollection
        Dim dr As DataRow = Nothing
        Dim p As BSParameter
        Dim Bad As Boolean = True
        Dim sPrompt As String = ""
        Dim sName As String = ""
        Dim sDefault As String = ""
        Dim sMask As String = ""
        Dim sHelp As String = ""
        Dim Line As Integer = 0
        Dim prms As BSParametersCollection = Nothing
        prms = New BSParametersCollection
        If Not m_Data Is Nothing Then
            For Each dr In m_Data.Rows
                sPrompt = ""
                sName = ""
                sDefault = ""
                sMask = ""
                sHelp = ""
                If Not IsDBNull(dr.Item("PROMPT")) Then
                    sPrompt = dr.Item("PROMPT")
                End If
                If Not IsDBNull(dr.Item("NAME")) Then
                    sName = dr.Item("NAME")
                End If
                If Not IsDBNull(dr.Item("DEFAULTVALUE")) Then
                    sDefault = dr.Item("DEFAULTVALUE")
                End If
                If Not IsDBNull(dr.Item("FORMATMASK")) Then
                    sMask = dr.Item("FORMATMASK")
                End If
                If Not IsDBNull(dr.Item("HELPTEXT")) Then
                    sHelp = dr.Item("HELPTEXT")
                End If
                If sPrompt Is Nothing Then sPrompt = ""
                If sName Is Nothing Then sName = ""
                If sDefault Is Nothing Then sDefault = ""
                If sMask Is Nothing Then sMask = ""
                If sHelp Is Nothing Then sHelp = ""
                Line = Line + 1
                p = New BSParameter(sName, sDefault, sPrompt, sMask, sHelp)
                prms.Add(p)
            Next
        End If
        Return prms
    End Function

    '-------------------------------------------------------------------------------------------
    '
    ' Closes the form without processing
    '
    '-------------------------------------------------------------------------------------------
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Status stays False, so the caller can tell that the dialog closed without accepted
        ' parameters.
        m_Status = False
        Me.Close()

    End Sub

    '-------------------------------------------------------------------------------------------
    '
    ' Validates the parameters and then closes
    '
    '-------------------------------------------------------------------------------------------
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' A failed validation keeps the form open with the grid intact so the user can correct the
        ' reported line.
        If Not ValidateData() Then
            Return
        End If

        m_Status = True
        Me.Close()

    End Sub


    '-------------------------------------------------------------------------------------------
    '
    ' Handles the focused row change
    '
    '-------------------------------------------------------------------------------------------
    Private Sub GridView1_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        Dim FocusedRowHandle As Integer = 0
        ' Only value-entry mode shows help text in the label, since define mode hides the label
        ' and edits help text in the grid.
        If m_Mode = Modes.GetValues Then
            FocusedRowHandle = Me.GridView1.FocusedRowHandle
            ' Display text is read, so the label shows the cell as formatted in the grid.
            lblHelpText.Text = Me.GridView1.GetRowCellDisplayText(FocusedRowHandle, "HELPTEXT")
        End If
    End Sub

    '-------------------------------------------------------------------------------------------
    '
    ' Handles the delete key on the grid
    '
    '-------------------------------------------------------------------------------------------
    Private Sub GridView1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridView1.KeyDown
        ' Deleting with the keyboard is allowed only in define mode and needs a Yes answer.
        If e.KeyCode = Keys.Delete And m_Mode = Modes.ManageParameters Then
            If bsMessageBox("Delete Row?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete") = bsMsgBox.ReturnValues.Yes Then
                ' The sender is the grid view that raised the event, so the row removed is the one
                ' focused in that view.
                Dim g As DevExpress.XtraGrid.Views.Grid.GridView = sender
                g.DeleteRow(g.FocusedRowHandle)
            End If
        End If
    End Sub


    '-------------------------------------------------------------------------------------------
    '
    ' Deletes the selected row of the grid
    '
    '-------------------------------------------------------------------------------------------
    Private Sub btnDeleteRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteRow.Click
        Try
            ' Unlike the Delete key, the button removes the focused row without asking; the button
            ' is hidden in value-entry mode, and this check also blocks it there.
            If m_Mode = Modes.ManageParameters Then
                GridView1.DeleteRow(GridView1.FocusedRowHandle)
            End If
        Catch ex As Exception

            bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------
    '
    ' This code gets executed during the button click event of the embedded button in the grid
    '
    '-------------------------------------------------------------------------------------------
    Private Sub rpItemButtonEdit_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles rpItemButtonEdit.ButtonClick
        ' Handles the row button. In define mode it offers define, view or clear of the row's
        ' list-of-values query for the current scope. In value-entry mode it goes straight to
        ' picking a value. A picked value is written to DEFAULTVALUE, which ValidateData later
        ' reads as the parameter's value.
        Dim lovop As LOVOperation
        Dim FocusedRowHandle As Integer = 0
        Dim ParameterName As String = ""
        Dim sMask As String = ""
        Dim rtnval As String
        Try
            FocusedRowHandle = Me.GridView1.FocusedRowHandle
            ' The row's name is the key that links it to its list-of-values query in both scopes,
            ' and its mask is passed on to the selection form.
            ParameterName = Me.GridView1.GetRowCellDisplayText(FocusedRowHandle, "NAME")
            sMask = Me.GridView1.GetRowCellDisplayText(FocusedRowHandle, "FORMATMASK")
            '------------------------------------------------------------------------
            ' show the operation form
            '------------------------------------------------------------------------
            If m_Mode = Modes.ManageParameters Then
                ' Scope is not changed by any of the handlers called here, so only one of the
                ' Enterprise and Local blocks runs for a given click.
                If m_Scope = Scopes.Enterprise Then
                    lovop = New LOVOperation
                    lovop.ShowDialog()

                    ' Status False means the user cancelled the choice dialog, so nothing else
                    ' happens apart from disposal.
                    If lovop.Status Then

                        Select Case lovop.Selection
                            Case LOVOperation.Selections.Define
                                ' Define may also save the grid to the document, because
                                ' ManageLOVQuery calls ValidateData first.
                                ManageLOVQuery(ParameterName)
                            Case LOVOperation.Selections.View

                                ' View lets the designer pick a default value from the live list;
                                ' a Nothing result, from a cancelled pick or an error, leaves the
                                ' cell as it was.
                                rtnval = GetLOV(ParameterName, sMask)
                                If Not rtnval Is Nothing Then
                                    GridView1.SetRowCellValue(FocusedRowHandle, "DEFAULTVALUE", rtnval)
                                End If
                            Case LOVOperation.Selections.Clear
                                If m_Scope = Scopes.Enterprise Then
                                    Try
                                        ' Removes the enterprise query stored under this
                                        ' parameter's name; any error from the collection is shown
                                        ' and the dialog carries on.
                                        m_DatasetDocument.LOVQueries.RemoveByQueryName(ParameterName)
                                        bsMessageBox("List Of Values query has been cleared", , bsMsgBox.MsgBoxStyle.Information, "Information")
                                    Catch ex As Exception

                                        bsMessageBox(ex.Message, , , "Error")
                                    End Try
                                End If
                                If m_Scope = Scopes.Local Then
                                    Try
                                        m_DatasetDocument.LocalLOVQueries.Remove(ParameterName)
                                        bsMessageBox("List Of Values query has been cleared", , bsMsgBox.MsgBoxStyle.Information, "Information")
                                    Catch ex As Exception

                                        bsMessageBox(ex.Message, , , "Error")
                                    End Try
                                End If
                        End Select
                    End If
                    ' The choice dialog is disposed whatever was chosen, including when it was
                    ' cancelled.
                    lovop.Dispose()

                End If


                ' The local path is the same as above, but queries are edited with the data source
                ' wizard and run against a local connection.
                If m_Scope = Scopes.Local Then
                    lovop = New LOVOperation
                    lovop.ShowDialog()

                    If lovop.Status Then

                        Select Case lovop.Selection
                            Case LOVOperation.Selections.Define
                                ManageLOVQueryLocal(ParameterName)
                            Case LOVOperation.Selections.View

                                rtnval = GetLOVLocal(ParameterName, sMask)
                                If Not rtnval Is Nothing Then
                                    GridView1.SetRowCellValue(FocusedRowHandle, "DEFAULTVALUE", rtnval)
                                End If
                            Case LOVOperation.Selections.Clear
                                Try
                                    m_DatasetDocument.LocalLOVQueries.Remove(ParameterName)
                                    bsMessageBox("List Of Values query has been cleared", , bsMsgBox.MsgBoxStyle.Information, "Information")
                                Catch ex As Exception

                                    bsMessageBox(ex.Message, , , "Error")
                                End Try
                        End Select
                    End If
                    lovop.Dispose()

                    ' Returning here skips the value-entry branch below, which only applies
                    ' outside define mode anyway.
                    Return


                End If
            Else
                '-------------------------------------------------------------------------------------
                ' The user wants to select a value from the list of values of the current scope
                '--------------------------------------------------------------------------------------
                If m_Scope = Scopes.Enterprise Then
                    rtnval = GetLOV(ParameterName, sMask)
                    If Not rtnval Is Nothing Then
                        GridView1.SetRowCellValue(FocusedRowHandle, "DEFAULTVALUE", rtnval)
                    End If
                End If

                If m_Scope = Scopes.Local Then
                    rtnval = GetLOVLocal(ParameterName, sMask)
                    If Not rtnval Is Nothing Then
                        GridView1.SetRowCellValue(FocusedRowHandle, "DEFAULTVALUE", rtnval)
                    End If
                End If

            End If


        Catch ex As Exception

            ' Any failure, such as a missing document, is reported in a message box instead of
            ' escaping the event handler.
            bsMessageBox(ex.Message, , , "Error")
        End Try


    End Sub

    '-------------------------------------------------------------------------------------
    '
    ' Manages the query for an LOV 
    '
    '-------------------------------------------------------------------------------------
    Private Sub ManageLOVQuery(ByVal ParameterName As String)

        ' Opens the query wizard on the enterprise list-of-values query named after the parameter,
        ' creating a new one if none exists, and saves the result under that name. The grid must
        ' validate first, so the wizard works against the latest parameters.
        Dim NewQuery As Boolean = False
        Dim qd As DatasetQueryWizard = Nothing
        Dim lovq As QueryDocument
        Dim temp As Object = Nothing

        Try
            '------------------------------------------------------------------------
            ' Validate data
            '-----------------------------------------------------------------------
            If Not ValidateData() Then
                Return
            End If
            If m_DatasetDocument Is Nothing Then
                Return
            End If
            ' A lookup that finds nothing marks the query as new; the wizard is then opened with
            ' Nothing as the query document.
            lovq = m_DatasetDocument.LOVQueries.GetQueryByName(ParameterName)
            If lovq Is Nothing Then
                NewQuery = True
            End If
            If Not m_DatasetDocument Is Nothing Then
                temp = m_DatasetDocument
            End If
            qd = New DatasetQueryWizard(m_WebServiceURL, temp, m_CurrentUserId, m_CurrentUserName)
            qd.CurrentUserId = m_CurrentUserId
            qd.CurrentUserName = m_CurrentUserName

            '--------------------------------------------------------------------------------------
            ' Put the parameters in the runtime parameters collection, incase they are referenced
            '--------------------------------------------------------------------------------------
            qd.RuntimeParameters = m_Parameters
            If qd.RuntimeParameters Is Nothing Then
                qd.RuntimeParameters = New BSParametersCollection
            End If
            qd.RuntimeParameters.AddOrUpdateParameter("BSAUSER", m_CurrentUserName)
            qd.WorldsUserCanAccess = m_WorldsUserCanAccess
            qd.ShowLOVSelectionType = True
            ' ShowLOVSelectionType is set before the query is opened, so the wizard offers the
            ' selection type that GetLOV later passes to the selection form.
            qd.OpenQueryDocument(lovq)

            qd.ShowDialog()

            If qd.Status Then
                ' A new query takes the parameter's name; that name is the key UpdateQueryByName
                ' and GetLOV use to find it again.
                If NewQuery Then
                    qd.QueryDocument.QueryName = ParameterName
                    qd.QueryName = ParameterName
                Else
                    If Not lovq Is Nothing Then
                        qd.QueryName = lovq.QueryName
                    End If
                End If
                ' Storing happens only when the wizard reports success, so cancelling the wizard
                ' leaves the stored query unchanged.
                m_DatasetDocument.LOVQueries.UpdateQueryByName(ParameterName, qd.QueryDocument)
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
            If Not qd Is Nothing Then
                qd = Nothing
            End If
        End Try
    End Sub

    '-------------------------------------------------------------------------------------
    '
    ' Manages the query for an LOV in Local Mode
    '
    '-------------------------------------------------------------------------------------
    Private Sub ManageLOVQueryLocal(ByVal ParameterName As String)

        Dim NewQuery As Boolean = False
        Dim qd As DatasetQueryWizard = Nothing
        Dim googlys As BrasaZa.GenericDataSourceWizard
        Dim lovq As QueryDesigner.QueryDesignObjects.DatasetQuery = Nothing
        Dim found As Boolean = False
        Dim ldso As LocalDataSourceObject = Nothing
        Dim qdso As QueryDesigner.QueryDesignObjects.DatasetQuery = Nothing

        Try
            '------------------------------------------------------------------------
            ' Validate data
            '-----------------------------------------------------------------------
            If Not ValidateData() Then
                Return
            End If

            If m_DatasetDocument Is Nothing Then
                Return
            End If

            googlys = New BrasaZa.GenericDataSourceWizard
            ' The wizard's parameters link is hidden; parameter values come from the grid, and
            ' GetLOVLocal substitutes them at run time.
            googlys.HideParametersLink()
            '----------------------------------------------------------------------------
            ' check to see if we already have one with this name
            '----------------------------------------------------------------------------
            For Each qdso In m_DatasetDocument.LocalLOVQueries
                If qdso.Tag = ParameterName Then
                    ldso = qdso.LocalDataObject
                    found = True
                    Exit For
                End If
            Next
            '----------------------------------------------------------------------
            ' ok, if we didn't find it then create a new one to compare against
            '----------------------------------------------------------------------
            If ldso Is Nothing Then
                ldso = New LocalDataSourceObject
            End If

            If found Then
                NewQuery = False
            Else
                NewQuery = True
            End If

            googlys.LocalDataObject = ldso


            '------------------------------------------------------------------------------------
            ' Show the data source wizard in Local mode
            '------------------------------------------------------------------------------------
            googlys.ShowDialog()

            If googlys.Status Then
                If NewQuery Then
                    '-------------------------------------------------------------------------
                    ' Create a queryblock and set it's local data object
                    '-------------------------------------------------------------------------
                    Select Case googlys.LocalDataObject.ConnObject.ConnectionType

                        Case ConnectionTypes.Access
                            qdso = New QueryDesigner.QueryDesignObjects.DatasetQuery(m_DatasetDocument, Nothing, QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.Access)
                        Case ConnectionTypes.Excel
                            qdso = New QueryDesigner.QueryDesignObjects.DatasetQuery(m_DatasetDocument, Nothing, QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.Excel)
                        Case ConnectionTypes.MSSQL
                            qdso = New QueryDesigner.QueryDesignObjects.DatasetQuery(m_DatasetDocument, Nothing, QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.MSSQL)
                        Case ConnectionTypes.MYSQL
                            qdso = New QueryDesigner.QueryDesignObjects.DatasetQuery(m_DatasetDocument, Nothing, QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.MYSQL)
                        Case ConnectionTypes.ODBC
                            qdso = New QueryDesigner.QueryDesignObjects.DatasetQuery(m_DatasetDocument, Nothing, QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.ODBC)
                        Case ConnectionTypes.OLEDB
                            qdso = New QueryDesigner.QueryDesignObjects.DatasetQuery(m_DatasetDocument, Nothing, QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.OLEDB)
                        Case ConnectionTypes.ORACLE
                            qdso = New QueryDesigner.QueryDesignObjects.DatasetQuery(m_DatasetDocument, Nothing, QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.ORACLE)
                        Case Else
                            qdso = New QueryDesigner.QueryDesignObjects.DatasetQuery(m_DatasetDocument, Nothing, QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.MSSQL)
                    End Select
                    qdso.LocalDataObject = googlys.LocalDataObject

                    ' Name and Tag are both set to the parameter name; a later rename of either
                    ' would stop one of the two lookups from finding the query.
                    qdso.LocalDataObject.Name = ParameterName
                    qdso.Tag = ParameterName
                    '-------------------------------------------------------------------------------
                    ' add the query block
                    '------------------------------------------------------------------------------
                    m_DatasetDocument.LocalLOVQueries.Add(qdso)

                Else
                    '-------------------------------------------------------------------------
                    ' update existing query
                    '-------------------------------------------------------------------------
                    For Each lovq In m_DatasetDocument.LocalLOVQueries
                        If lovq.Tag = ParameterName Then
                            lovq.LocalDataObject = googlys.LocalDataObject
                        End If

                    Next
                End If
            End If


        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub

    '-------------------------------------------------------------------------------------
    '
    '  This returns a List of Values for the specified parameter - Enterprise
    '
    '-------------------------------------------------------------------------------------
    Function GetLOV(ByVal ParameterName As String, _
                    ByVal FormatMask As String) As String
        Dim querymgr As New QueryDocumentManager
        Dim RuntimeSQL As String = ""
        Dim Parms As BSParametersCollection
        Dim UseFullCodes As Boolean = True
        Dim language As String
        Dim WebService As NorteVo.LanreVex.ConnectionObject
        Dim WSAttempt As New BrasaZa.DatabaseClasses.DBInstance
        Dim ServerVersion As String = "ANSI"
        Dim rs As DataSet
        Dim rtnval As String = Nothing
        Dim PingResponse As String = ""
        Dim q As QueryDocument

        Dim Bluesky As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim na As NoteAndAskMaxTimeout = Nothing
        ' The 60 here is always replaced: by the user's answer, or by 120 when
        ' DontAskTimeoutFileExists returns True.
        Dim t As Integer = 60

        Try
            '----------------------------------------------------------------------------
            ' verify the document
            '----------------------------------------------------------------------------
            If m_DatasetDocument Is Nothing Then
                bsMessageBox("The Dataset document has not been initialized in [BSParametersMgmtForm->GetLOV]", , , "Error")
                Return rtnval
            End If

            q = m_DatasetDocument.LOVQueries.GetQueryByName(ParameterName)
            If q Is Nothing Then
                bsMessageBox("No list of values has been defined for this parameter", , bsMsgBox.MsgBoxStyle.Exclamation, "List Of Values")
                Return rtnval
            End If

            '-----------------------------------------------------------------------
            ' see if we dont want to ask for the timeout
            '-----------------------------------------------------------------------
            If Not DontAskTimeoutFileExists() Then
                na = New NoteAndAskMaxTimeout
                na.ShowDialog()
                If Not na.Status Then
                    Return rtnval
                End If
                t = na.Timeout
                na = Nothing
            Else
                t = 120
            End If

            If Not q Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                '-----------------------------------------------------------------------
                ' see if the WebService is there
                '-----------------------------------------------------------------------
                Bluesky = New NorteVo.LanreVex.LanreVexWebServices
                ' The call timeout for the web service client comes from
                ' GetWebServiceTimeoutMilliSeconds; it is separate from t, which is passed to
                ' RunQuery.
                Bluesky.Url = m_WebServiceURL
                Bluesky.Timeout = GetWebServiceTimeoutMilliSeconds()

                ' A ping is made before the query so that an unreachable server gives a clear
                ' message; its reply also provides AppSeparator, which is used as the language for
                ' query setup.
                PingResponse = Bluesky.Ping(GenCert("Ping"))

                Dim p As New Ping(PingResponse)
                If p.ReturnType = ReturnTypes.Errors Then
                    bsMessageBox("Server is currently not available", , bsMsgBox.MsgBoxStyle.Exclamation, "Ping")
                    Return rtnval
                End If
                language = p.AppSeparator

                '----------------------------------------------------------------------------------
                ' Get the parameters
                '----------------------------------------------------------------------------------
                Parms = GetCurrentParameters()
                If Parms Is Nothing Then
                    Parms = New BSParametersCollection
                End If
                Parms.AddOrUpdateParameter("BSAUSER", m_CurrentUserName)

                '-------------------------------------------------------------------------------------------
                ' Init the query for current info ( worlds, fields, tables, and connection info )
                '-------------------------------------------------------------------------------------------
                q.RuntimeParameters = Parms

                ' Setup must come before BuildSQL, because the SQL is built from
                ' querymgr.WorldDocument, and the connection below comes from the same document.
                querymgr.InitQueryForExecution(q, m_WebServiceURL, language)

                '-------------------------------------------------------------------------------------------
                ' Build the SQL Statement at runtime, let the writer do it on the client-side
                '-------------------------------------------------------------------------------------------
                RuntimeSQL = q.BuildSQL(querymgr.WorldDocument, True, UseFullCodes, ServerVersion)

                '------------------------------------------------------------------------------------------
                ' store the sql in the report SQL
                '-------------------------------------------------------------------------------------------
                q.RuntimeSQL = RuntimeSQL

                '-------------------------------------------------------------------
                ' set RuntimeConnection
                '-------------------------------------------------------------------
                q.RuntimeConnectionObj = querymgr.WorldDocument.GetConnectionObject
                WebService = New NorteVo.LanreVex.ConnectionObject

                ' Connection types are matched by member name between the two enums; a name
                ' missing from the web service enum makes Enum.Parse throw, and the Catch below
                ' reports it.
                WebService.ConnectionType = CType([Enum].Parse(GetType(NorteVo.LanreVex.ConnectionTypes), q.RuntimeConnectionObj.ConnectionType.ToString), NorteVo.LanreVex.ConnectionTypes)
                WebService.Catalog = q.RuntimeConnectionObj.Catalog
                WebService.Driver = q.RuntimeConnectionObj.Driver
                WebService.OtherParams = q.RuntimeConnectionObj.OtherParams
                WebService.UserName = q.RuntimeConnectionObj.UserName
                WebService.Password = q.RuntimeConnectionObj.Password
                WebService.Server = q.RuntimeConnectionObj.Server

                '---------------------------------------------------------
                ' execute the query
                '---------------------------------------------------------
                rs = Bluesky.RunQuery(WebService, _
                                      RuntimeSQL, _
                                      t, _
                                      GenCert("RunQuery"))

                '----------------------------------------------------------
                ' proccess the recordset 
                '----------------------------------------------------------    
                If Not rs Is Nothing Then
                    If rs.Tables.Count > 0 Then
                        ' The service reports failures as a first table named ERRORS with the text
                        ' in column ERRORMESSAGE of row 0; an empty table or a null message gives
                        ' a generic message instead.
                        If rs.Tables(0).TableName = "ERRORS" Then
                            If rs.Tables(0).Rows.Count > 0 Then
                                If Not IsDBNull(rs.Tables(0).Rows(0).Item("ERRORMESSAGE")) Then
                                    bsMessageBox(rs.Tables(0).Rows(0).Item("ERRORMESSAGE"), , , "Error")
                                Else
                                    bsMessageBox("No data returned", , , "Error")
                                End If
                            Else
                                bsMessageBox("No data returned", , , "Error")
                            End If

                            '---------------------------------------------------------
                            ' not an error recordset
                            '---------------------------------------------------------
                        Else
                            ' Any other first table goes to the selection form, even one with no
                            ' rows, using the selection type stored on the query.
                            rtnval = GetLOVSelection(rs.Tables(0), FormatMask, q.LOVSelectionType)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            bsMessageBox(ex.Message, , , "Error")
        Finally
            ' The wait cursor is reset on every exit path, including the early returns inside the
            ' Try.
            Me.Cursor = Cursors.Default
        End Try
        Return rtnval
    End Function


    '-------------------------------------------------------------------------------------
    '
    '  This returns a List of Values for the specified parameter - Local Mode
    '
    '-------------------------------------------------------------------------------------
    Function GetLOVLocal(ByVal ParameterName As String, _
                         ByVal FormatMask As String) As String


        Dim Parms As BSParametersCollection
        Dim newcon As System.Data.Common.DbConnection = Nothing
        Dim newdb As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim q As QueryDesigner.QueryDesignObjects.DatasetQuery
        Dim dt As DataTable
        Dim msg As String = ""
        Dim sql As String = ""
        Dim rtnval As String = Nothing
        Dim x As QueryDesigner.QueryDesignObjects.DatasetQuery


        q = Nothing
        dt = Nothing
        rtnval = Nothing
        Try
            '----------------------------------------------------------------------------
            ' find the query for this parameter
            '----------------------------------------------------------------------------


            For Each x In m_DatasetDocument.LocalLOVQueries
                If x.LocalDataObject.Name = ParameterName Then
                    q = x
                    Exit For
                End If
            Next


            If Not q Is Nothing Then

                '----------------------------------------------------------------------------------------
                ' spin up db
                '----------------------------------------------------------------------------------------
                newdb = New BrasaZa.DatabaseClasses.DBInstance(q.LocalDataObject.ConnObject.BuildConnectString, _
                                        q.LocalDataObject.ConnObject.ConnectionType)
                '-----------------------------------------------------------------------------------------
                ' connect
                '-----------------------------------------------------------------------------------------
                newcon = newdb.Connect()

                '----------------------------------------------------------------------------------
                ' Get the parameters
                '----------------------------------------------------------------------------------
                Parms = GetCurrentParameters()
                ' The current grid values and BSAUSER are substituted into the SQL text by
                ' ReplaceParameterValues before it runs.
                If Parms Is Nothing Then
                    Parms = New BSParametersCollection
                End If
                Parms.AddOrUpdateParameter("BSAUSER", m_CurrentUserName)

                sql = q.LocalDataObject.SQLStatement
                sql = Parms.ReplaceParameterValues(sql)
                '----------------------------------------------------------------------------------------
                ' run query
                '----------------------------------------------------------------------------------------
                dt = newdb.RunQuery(sql, 30, msg)
                If Not String.IsNullOrEmpty(msg) Then
                    bsMessageBox(msg, , , "Error")
                End If

                '----------------------------------------------------------
                ' proccess the recordset 
                '----------------------------------------------------------    
                If Not dt Is Nothing Then
                    ' An empty result skips the selection form, so the cell stays unchanged; local
                    ' lists always allow multiple selection.
                    If dt.Rows.Count > 0 Then
                        rtnval = GetLOVSelection(dt, FormatMask, Documents.QueryDocument.LOVSelectionTypes.MultiSelection)
                    End If
                End If
            End If
        Catch ex As Exception

            Me.Cursor = Cursors.Default

            bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
            '-----------------------------------------------------------------------
            ' clean up ourselves first
            '------------------------------------------------------------------------

            If Not newcon Is Nothing Then
                newcon.Close()
                newcon.Dispose()
                newcon = Nothing

            End If

            '-----------------------------------------------------------------------
            ' call db instance close which will kill any other objects we might
            ' have instantiated - better safe than sorry
            '------------------------------------------------------------------------
            If Not newdb Is Nothing Then
                ' Closing the DB instance runs even when connecting failed and no connection
                ' object was returned.
                newdb.Close()
                newcon = Nothing
            End If

        End Try

        Return rtnval
    End Function

    '-------------------------------------------------------------------------------------
    '
    ' Gets the Look of values from the LOV selection form
    '
    '-------------------------------------------------------------------------------------
    Private Function GetLOVSelection(ByVal dt As DataTable, _
                                     ByVal FormatMask As String, _
                                     ByVal LOVSelectionType As QueryDocument.LOVSelectionTypes) As String
        Dim lovf As LOVSelectionForm = Nothing
        Dim rtnval As String = Nothing
        Try
            lovf = New LOVSelectionForm(dt, FormatMask, LOVSelectionType)
            lovf.ShowDialog()
            If lovf.Status Then
                If lovf.Selection Is Nothing Then
                Else
                    rtnval = lovf.Selection
                End If
            End If
        Catch ex As Exception

            bsMessageBox(ex.Message, , , "Error")
        Finally
            ' The form is disposed in Finally, so it is released even when constructing or showing
            ' it throws.
            If Not lovf Is Nothing Then
                lovf.Dispose()
            End If
            lovf = Nothing
            ' Pending window messages are processed after the modal form closes, before control
            ' returns to the grid handler that writes the value.
            Application.DoEvents()
        End Try
        Return rtnval
    End Function


End Class
