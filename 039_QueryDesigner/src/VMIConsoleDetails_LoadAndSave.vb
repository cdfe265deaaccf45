' Loads, edits and saves the held VMI header and detail rows of one customer and process date in
' two grids. The constructor stores connection settings and user details and leaves m_IsConnected
' False, so nothing loads until the Load handler's connection check succeeds. RefreshData is the
' single load path: it offers to save pending edits, stores the new customer and date, fills or
' checks the selection lists, then loads header before detail through LoadHoldRows. m_HeaderDT and
' m_DetailDT are shared by the grids, IsDataDirty and the save methods. Closing offers a save,
' then releases the database and the web service object.
Imports System.Data.SqlClient
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports Infragistics.Win.UltraWinGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraVerticalGrid.Events
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports System.ComponentModel
Imports BrasaZa
Imports NorteVo
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraPrinting
Imports System.Web.Services


Partial Public Class VMIConsoleDetails
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' m_IsLoadingForm is raised before InitializeComponent and is cleared only in the Load
    ''' handler's Finally block. The current customer and process date are not set here; a caller
    ''' sets CurrentCustomer before the form loads.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal TimeoutInSeconds As Integer, _
                    ByVal AppSeparator As String, ByVal CurrentUserId As Integer, _
                    ByVal CurrentUserName As String, ByVal IsSysAdmin As Boolean, ByVal DisplayType As DisplayTypes)

        m_IsLoadingForm = True

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        Me.lblCounts.Text = ""
        Application.DoEvents()

        m_WebServiceURL = WebServiceURL
        m_Timeout = TimeoutInSeconds
        m_AppSeparator = AppSeparator
        m_CurrentUserId = CurrentUserId
        m_CurrentUserName = CurrentUserName
        m_IsSysAdmin = IsSysAdmin
        ' With m_IsConnected False, LoadHoldRows returns Nothing and FillCombos does nothing until
        ' a connection is established.
        m_LockEvents = False
        m_IsConnected = False

        Me.siDbConnectionStatus.Caption = NOT_CONNECTED_TEXT

        m_DisplayType = DisplayType
        m_IsFirstTimeIn = True

    End Sub

    ''' <summary>
    ''' The first refresh passes ReloadComboLists True, so the selection lists are built once here,
    ''' and only when ValidateNorteNixDatabaseConnection returns True.
    ''' </summary>
    Private Sub VMIConsoleDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            UpdateStatus("", 0)
            SizeColumns()

            If ValidateNorteNixDatabaseConnection() Then

                RefreshData(m_CurrentCustomer, m_CurrentProcessDate, True)

            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' Runs after an error too, so the loading flag never stays raised.
            m_IsLoadingForm = False

        End Try
    End Sub

    ''' <summary>
    ''' The save result is ignored and e.Cancel is never set, so the form closes even when saving
    ''' fails or the user answers No, which drops the edits.
    ''' </summary>
    Private Sub VMIConsoleDetails_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If IsDataDirty() Then
                If NorteVo.Globals.bsMessageBox("You have uncommitted changes in the data, would you like to save these changes before refreshing from the database?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Save Changes?") = bsMsgBox.ReturnValues.Yes Then
                    Me.Save()
                End If
            End If

            Me.Cursor = Cursors.WaitCursor
            Me.siDbConnectionStatus.Caption = "Closing Connections..."
            Application.DoEvents()

            ' Errors here are swallowed by the empty Catch, so the form still closes; the Finally
            ' resets the cursor and status either way.
            CloseDatabase()

            If (Not ws Is Nothing) Then
                ws.Dispose()
                ws = Nothing
            End If

        Catch ex As Exception
            ' Do not display any errors at this point
        Finally
            Me.Cursor = Cursors.Default
            Me.siDbConnectionStatus.Caption = ""
            Application.DoEvents()

        End Try
    End Sub

    ''' <summary>
    ''' Setting this only stores the value; grids and lists are not reloaded until RefreshData runs.
    ''' </summary>
    Public Property CurrentCustomer() As String
        Get
            Return m_CurrentCustomer
        End Get
        Set(ByVal value As String)
            m_CurrentCustomer = value
        End Set
    End Property

    ''' <summary>
    ''' No setter exists; the process date changes only by passing a new value to RefreshData.
    ''' </summary>
    Public ReadOnly Property CurrentProcessDate() As Date
        Get
            Return m_CurrentProcessDate
        End Get

    End Property

    ''' <summary>
    ''' The dirty check runs before the new customer and date are stored, while m_HeaderDT and
    ''' m_DetailDT still hold the old rows. So moving from customer A to B with an edited detail row
    ''' offers to save A's rows first; answering No loses the edit when LoadHeader and LoadDetail
    ''' replace the tables.
    ''' </summary>
    Public Sub RefreshData(ByVal Customer As String, ByVal ProcessDate As Date, ByVal ReloadComboLists As Boolean)
        Dim Response As bsMsgBox.ReturnValues

        Try
            If IsDataDirty() Then
                Response = NorteVo.Globals.bsMessageBox("You have uncommitted changes in the data, would you like to save these changes before refreshing from the database?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Save Changes?")
                If Response = bsMsgBox.ReturnValues.Yes Then
                    Call Me.Save()
                End If
            End If

            m_CurrentCustomer = Customer
            m_CurrentProcessDate = ProcessDate

            ' Only the initial load rebuilds the lists; later refreshes just check that the
            ' customer is still listed.
            If ReloadComboLists Then
                UpdateStatus("Filling selection lists", 10)
                FillCombos()
            Else
                ' We still need to validate that the current customer exists in the list
                ValidateCurrentCustomer()
            End If

            ' Header loads before detail, so the row counts written by LoadDetail use the freshly
            ' loaded header table. Progress goes 10, 40, 80, 100, then back to 0 in Finally.
            UpdateStatus("Loading VMI Header Data", 40)
            LoadHeader()

            UpdateStatus("Loading VMI Detail Data", 80)
            LoadDetail()

            UpdateStatus("", 100)

            ' The flag is cleared before the check, so the invalid-only filter is triggered at
            ' most once per form, on the first successful refresh, with Nothing passed as sender
            ' and arguments.
            If m_IsFirstTimeIn Then
                m_IsFirstTimeIn = False
                If m_DisplayType = DisplayTypes.Invalid Then
                    llShowOnlyInvalidData_LinkClicked(Nothing, Nothing)
                End If
            End If

            TriggerReFilter()

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            UpdateStatus("", 0)
        End Try
    End Sub


    ''' <summary>
    ''' Loads the held header rows of the current customer and process date from VMI_HOLD_HEADER
    ''' through tfHeader, which later saves them, into the upper grid. Date.MinValue as the process
    ''' date means no date, and all dates of the customer are loaded.
    ''' </summary>
    Private Sub LoadHeader()
        m_HeaderDT = LoadHoldRows(tfHeader)
        grdHeader.DataSource = m_HeaderDT
        lblProcessDateFilter.Text = "Date: " & IIf(m_CurrentProcessDate = Date.MinValue, "(all)", m_CurrentProcessDate.ToShortDateString)
    End Sub

    ''' <summary>
    ''' Loads the held detail rows of the same customer and date from VMI_HOLD_DETAIL into the lower
    ''' grid, whose filter then follows the focused header row.
    ''' </summary>
    Private Sub LoadDetail()
        m_DetailDT = LoadHoldRows(tfDetail)
        grdDetail.DataSource = m_DetailDT
        lblCounts.Text = "Header rows: " & IIf(m_HeaderDT Is Nothing, 0, m_HeaderDT.Rows.Count) & "   Detail rows: " & IIf(m_DetailDT Is Nothing, 0, m_DetailDT.Rows.Count)
    End Sub

    ''' <summary>
    ''' Nothing while the NorteNix database or the table is not connected.
    ''' </summary>
    Private Function LoadHoldRows(ByVal tf As GenericTableEditorFunctions) As DataTable
        ' Returns Nothing if the database, the table helper, or the helper's own connection is
        ' missing.
        If Not m_IsConnected OrElse tf Is Nothing OrElse Not tf.IsConnected Then Return Nothing
        ' Column names and values pair by position: without a date, only CUSTOMER_ID filters;
        ' otherwise CUSTOMER_ID and PROCESS_DATE both filter.
        If m_CurrentProcessDate = Date.MinValue Then
            Return tf.LoadData(New String() {"CUSTOMER_ID"}, New Object() {m_CurrentCustomer})
        End If
        Return tf.LoadData(New String() {"CUSTOMER_ID", "PROCESS_DATE"}, New Object() {m_CurrentCustomer, m_CurrentProcessDate})
    End Function

    ''' <summary>
    ''' Keeps the current customer and date and skips rebuilding the lists.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Me.RefreshData(m_CurrentCustomer, m_CurrentProcessDate, False)
    End Sub

    ''' <summary>
    ''' DataTable.GetChanges returns Nothing when no row is added, modified or deleted. The detail
    ''' table is checked first, and the header table only when detail has no changes.
    ''' </summary>
    Private Function IsDataDirty() As Boolean
        Dim dtChanges As DataTable
        Dim zentaVioDirty As Boolean

        zentaVioDirty = False

        If Not (m_DetailDT Is Nothing) Then
            dtChanges = m_DetailDT.GetChanges
            If Not dtChanges Is Nothing Then
                If dtChanges.Rows.Count > 0 Then
                    zentaVioDirty = True
                End If
            End If
        End If

        If Not zentaVioDirty Then
            If Not (m_HeaderDT Is Nothing) Then
                dtChanges = m_HeaderDT.GetChanges
                If Not dtChanges Is Nothing Then
                    If dtChanges.Rows.Count > 0 Then
                        zentaVioDirty = True
                    End If
                End If
            End If

        End If

        Return zentaVioDirty
    End Function

    ''' <summary>
    ''' m_CurrentCustomer is set before RefreshData runs, but the tables still hold the previous
    ''' customer's rows, so any save offered there writes the previous customer's edits.
    ''' </summary>
    Private Sub cboCustomers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCustomers.SelectedIndexChanged
        m_CurrentCustomer = CStr(Me.cboCustomers.EditValue)
        Me.RefreshData(m_CurrentCustomer, m_CurrentProcessDate, False)
    End Sub

    ''' <summary>
    ''' Runs four GROUP BY queries, each with a 240 second timeout, to get distinct sorted values
    ''' for the customer list and the editor lists. A non-blank Results string means the query
    ''' failed: the message is shown and loading continues with the next list. DBNull values are
    ''' skipped.
    ''' </summary>
    Public Sub FillCombos()
        Dim Sql As String
        Dim Results As String
        Dim RowTmp As DataRow
        Dim DT As DataTable
        Dim NL As String

        Sql = ""
        Results = ""
        RowTmp = Nothing
        DT = Nothing
        NL = vbNewLine

        Try
            Me.Cursor = Cursors.WaitCursor

            If m_IsConnected Then
                'Load Customer
                Sql = "SELECT CUSTOMER_ID " & _
                        "FROM VMI_SUMMARY " & _
                        "GROUP BY CUSTOMER_ID " & _
                        "ORDER BY CUSTOMER_ID"
                DT = dbi.RunQuery(Sql, 240, Results)

                ' A Nothing result is treated as blank, so Trim never runs on Nothing.
                If Results Is Nothing Then
                    Results = ""
                End If
                If Results.Trim <> "" Then
                    Me.Cursor = Cursors.Default
                    NorteVo.Globals.bsMessageBox("Unable to obtain a list of customers from VMI_SUMMARY." & _
                                            "  No data has been loaded yet." & NL & NL & Results, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                End If

                ' The list is cleared only when a table came back, so a failed query keeps the
                ' earlier items.
                If Not DT Is Nothing Then
                    cboCustomers.Properties.Items.Clear()

                    For Each RowTmp In DT.Rows
                        If Not IsDBNull(RowTmp(0)) Then
                            cboCustomers.Properties.Items.Add(RowTmp(0))
                        End If
                    Next
                End If
                ' Runs after the customer list is rebuilt, even if the query failed, so the
                ' current customer is checked against whatever the list now holds.
                ValidateCurrentCustomer()

                'Load Duns numbers
                Sql = "SELECT DUNS_NUMBER " & _
                        "FROM VMI_DUNS_LOOKUP " & _
                        "GROUP BY DUNS_NUMBER " & _
                        "ORDER BY DUNS_NUMBER"
                DT = dbi.RunQuery(Sql, 240, Results)

                If Results Is Nothing Then
                    Results = ""
                End If
                If Results.Trim <> "" Then
                    Me.Cursor = Cursors.Default
                    NorteVo.Globals.bsMessageBox("Unable to obtain a list of Duns Numbers" & NL & NL & Results, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                End If

                If Not DT Is Nothing Then
                    ' Each value goes into both editors of the pair, so the two grids offer the
                    ' same choices.
                    repORIG_DUNS_COMBO.Items.Clear()
                    repdORIG_DUNS_COMBO.Items.Clear()

                    For Each RowTmp In DT.Rows
                        If Not IsDBNull(RowTmp(0)) Then
                            repORIG_DUNS_COMBO.Items.Add(RowTmp(0))
                            repdORIG_DUNS_COMBO.Items.Add(RowTmp(0))
                        End If
                    Next
                End If

                'Load VMI Location
                Sql = "SELECT VMI_LOCATION " & _
                        "FROM VMI_DUNS_LOOKUP " & _
                        "GROUP BY VMI_LOCATION " & _
                        "ORDER BY VMI_LOCATION"
                DT = dbi.RunQuery(Sql, 240, Results)

                If Results Is Nothing Then
                    Results = ""
                End If
                If Results.Trim <> "" Then
                    Me.Cursor = Cursors.Default
                    NorteVo.Globals.bsMessageBox("Unable to obtain a list of VMI Locations" & NL & NL & Results, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                End If

                If Not DT Is Nothing Then
                    repVMI_LOCATION_COMBO.Items.Clear()
                    repdVMI_LOCATION_COMBO.Items.Clear()

                    For Each RowTmp In DT.Rows
                        If Not IsDBNull(RowTmp(0)) Then
                            repVMI_LOCATION_COMBO.Items.Add(RowTmp(0))
                            repdVMI_LOCATION_COMBO.Items.Add(RowTmp(0))
                        End If
                    Next
                End If

                'Load Item Numbers
                Sql = "SELECT ITEM_NUMBER " & _
                        "FROM VMI_ITEM_LOOKUP " & _
                        "GROUP BY ITEM_NUMBER " & _
                        "ORDER BY ITEM_NUMBER"
                DT = dbi.RunQuery(Sql, 240, Results)

                If Results Is Nothing Then
                    Results = ""
                End If
                If Results.Trim <> "" Then
                    Me.Cursor = Cursors.Default
                    NorteVo.Globals.bsMessageBox("Unable to obtain a list of Item Numbers" & NL & NL & Results, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                End If

                If Not DT Is Nothing Then
                    repITEM_NUMBER_COMBO.Items.Clear()
                    repdITEM_NUMBER_COMBO.Items.Clear()

                    For Each RowTmp In DT.Rows
                        If Not IsDBNull(RowTmp(0)) Then
                            repITEM_NUMBER_COMBO.Items.Add(RowTmp(0))
                            repdITEM_NUMBER_COMBO.Items.Add(RowTmp(0))
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save()
    End Sub

    ''' <summary>
    ''' The header is saved before the detail, and SaveDetail runs even when SaveHeader reports
    ''' failure.
    ''' </summary>
    Private Function Save() As Boolean
        SaveHeader()
        SaveDetail()
    End Function

    ''' <summary>
    ''' Returns True without saving when tfHeader is missing or not connected. Any text starting
    ''' with "ERROR" counts as failure.
    ''' </summary>
    Public Overridable Function SaveHeader() As Boolean
        Dim bSuccess As Boolean = True
        Dim Results As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor
            UpdateStatus("Saving...", 10)

            If Not tfHeader Is Nothing AndAlso tfHeader.IsConnected Then
                ' Commits the cell being edited into m_HeaderDT so that value is included in the
                ' save.
                gvHeader.CloseEditor()
                Application.DoEvents()

                Results = tfHeader.Save(m_HeaderDT, m_DBDateFormat, Nothing, Nothing)
                ' A Nothing result is treated as success.
                If Results Is Nothing Then
                    Results = "OK"
                End If

                ' On failure, AcceptChanges is skipped, so the rows stay changed and IsDataDirty
                ' keeps reporting them.
                If Results.StartsWith("ERROR") Then
                    Dim Viewer As New TextViewer
                    Viewer.SetText(Results)
                    Viewer.ShowDialog()
                    bSuccess = False
                Else
                    ' Clears the row states so the saved rows no longer count as dirty.
                    m_HeaderDT.AcceptChanges()
                    gvHeader.RefreshData()
                End If
            End If

        Catch ex As Exception
            bSuccess = False
            UpdateStatus("", 0)
            ' The cursor is reset before the message box so the box does not appear under a wait
            ' cursor.
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            UpdateStatus("", 0)
            Me.Cursor = Cursors.Default
        End Try

        Return bSuccess
    End Function
End Class
