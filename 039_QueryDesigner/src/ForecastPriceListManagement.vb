' Lets the user pick, edit, create, copy, auto-generate, delete, export and print price lists held
' in a database, with all database work handed to a PriceListFunctions object that is created and
' connected in the Load handler. The chosen list is loaded into a DataTable bound to the grid, and
' grid edits change that table's row states. CountGridRowChanges reads those states so that
' closing the form or switching lists can offer to save first. Save stamps new rows with the
' current list name, passes the table to the helper, and accepts the changes only when the
' returned log does not start with "ERROR". m_LoadingLists silences the list-switch handler while
' the combo is filled or rolled back, and m_CurrentPriceList names the list the table belongs to,
' which can differ from what the combo shows.
Imports BrasaZa
Imports NorteVo
Public Class ForecastPriceListManagement

    ''' <summary>
    ''' Created and connected only in the Load handler; each database action below first checks it
    ''' for Nothing and IsConnected, and does nothing otherwise.
    ''' </summary>
    Dim plFunctions As PriceListFunctions
    ''' <summary>
    ''' While True, cboPriceList_SelectedIndexChanged skips its save prompt and reload, so filling
    ''' the combo or putting its text back does not re-enter that logic.
    ''' </summary>
    Dim m_LoadingLists As Boolean
    ''' <summary>
    ''' Rows of the loaded price list, bound to the grid; their RowState values are the only record
    ''' of unsaved edits.
    ''' </summary>
    Dim m_DataTable As DataTable
    ''' <summary>
    ''' Log text from the last save; a value starting with "ERROR" marks the save as failed.
    ''' </summary>
    Dim m_LastLog As String
    Dim m_DateFormat As String
    ''' <summary>
    ''' May be Nothing; supplies the default list name in LoadLists and the sales fields needed by
    ''' auto-generate.
    ''' </summary>
    Dim m_Definition As ForecastDefinition
    ''' <summary>
    ''' Name of the list m_DataTable was loaded from. During a selection change the combo already
    ''' shows the new name, so save prompts, Save and the rollback use this field instead of the
    ''' combo text.
    ''' </summary>
    Dim m_CurrentPriceList As String
    Dim ForecastDbConnectionObject As DBInstance.DatabaseClasses.ConnectionObject

    ''' <summary>
    ''' Only stores the definition and connection; no database call happens until the Load handler
    ''' builds plFunctions.
    ''' </summary>
    Public Sub New(ByVal ForecastDef As ForecastDefinition, ByVal ConnObject As DBInstance.DatabaseClasses.ConnectionObject)

        ' Dieser Aufruf ist für Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        m_LoadingLists = False
        m_LastLog = ""
        m_Definition = ForecastDef
        ForecastDbConnectionObject = ConnObject
        MessagePanel.Visible = False

    End Sub

    ''' <summary>
    ''' Offers to save pending edits before the form closes. Answering No closes the form and drops
    ''' the edits; the close is cancelled only when the save fails or an exception is raised.
    ''' </summary>
    Private Sub ForecastPriceListManagement_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim CountRowChanges As Integer = 0
        Try

            ' With no list name shown, or no table loaded, there is nothing to save, so the form
            ' closes without asking.
            If Me.cboPriceList.Text.Trim = "" Then
                Exit Sub
            End If

            If Me.m_DataTable Is Nothing Then
                Exit Sub
            End If

            'See if we have any changes in our data
            CountRowChanges = CountGridRowChanges()

            If CountRowChanges > 0 Then

                If bsMessageBox("Save Changes to: " & m_CurrentPriceList & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Save?") = bsMsgBox.ReturnValues.Yes Then
                    'Save 
                    If Save() = False Then
                        'Changes to Save and Failed to Save, so Abort Close
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: plFunctions must exist and be connected before LoadLists, and LoadLists picks
    ''' the combo text that the explicit LoadPriceList call then reads. The handler is skipped while
    ''' LoadLists sets the text, which is why the list is loaded here.
    ''' </summary>
    Private Sub ForecastPriceListManagement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim AppConfig As ForecastAppConfig = Nothing

        Me.plFunctions = New PriceListFunctions(ForecastDbConnectionObject)
        Me.plFunctions.Connect()
        LoadLists()

        If Me.cboPriceList.Text.Trim() <> "" Then
            LoadPriceList(Me.cboPriceList.Text)
            m_CurrentPriceList = Me.cboPriceList.Text
        End If

        ' Read after the list load; SetupGrid applies it to the date columns and fills a default
        ' when it is empty.
        Me.m_DateFormat = ForecastDbConnectionObject.DefaultDateFormat
        SetupGrid()

        Me.GridView1.Focus()

    End Sub

    ''' <summary>
    ''' Puts the new-item row at the bottom, lets Enter move to the next column, and sets both date
    ''' columns to the connection's format. Any exception is swallowed, so a failure leaves the grid
    ''' with its designer settings.
    ''' </summary>
    Public Sub SetupGrid()
        Try

            Me.GridView1.OptionsNavigation.AutoFocusNewRow = True
            Me.GridView1.OptionsNavigation.EnterMoveNextColumn = True
            Me.GridView1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom

            ' Nothing and blank both fall back to MM/dd/yyyy; the same value is later passed to
            ' plFunctions.Save.
            If m_DateFormat Is Nothing Then
                m_DateFormat = "MM/dd/yyyy"
            End If

            If m_DateFormat.Trim = "" Then
                m_DateFormat = "MM/dd/yyyy"
            End If

            cEffectiveFromDate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            cEffectiveFromDate.DisplayFormat.FormatString = Me.m_DateFormat
            cEffectiveToDate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            cEffectiveToDate.DisplayFormat.FormatString = Me.m_DateFormat

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Refills the combo with the distinct price list names and selects one. If the helper is not
    ''' connected, the combo is left as it was; if the name list is Nothing, the combo ends up
    ''' empty.
    ''' </summary>
    Public Sub LoadLists()

        Dim Names As ArrayList
        Dim NameValue As String = ""

        Try
            'Turn OFF Events so that we can load the data without execute a bunch of code on lookup edits etc.
            'We need to do this since we use LookupEdits with underlying datd
            m_LoadingLists = True

            If plFunctions.IsConnected Then

                'Get PriceLists:
                cboPriceList.Properties.Items.Clear()
                Names = plFunctions.GetUniquePriceListNames()
                If Not Names Is Nothing Then

                    For Each NameValue In Names
                        cboPriceList.Properties.Items.Add(NameValue)
                    Next

                    'Add the first name as selected
                    If cboPriceList.Properties.Items.Count > 0 Then

                        If Not Me.m_Definition Is Nothing Then

                            ' A missing or blank PriceList is written back into the definition
                            ' object as "None", so the caller's definition is changed as a side
                            ' effect.
                            If Me.m_Definition.PriceList Is Nothing Then m_Definition.PriceList = "None"
                            If Me.m_Definition.PriceList.Trim = "" Then m_Definition.PriceList = "None"

                            ' Trimmed and compared case-insensitively, so a definition value of "
                            ' none " selects the first name instead.
                            If m_Definition.PriceList.Trim.ToUpper <> "NONE" Then

                                'The forecast def wants us to default this pricelist, so use it
                                Me.cboPriceList.Text = m_Definition.PriceList
                                m_CurrentPriceList = Me.cboPriceList.Text

                            Else

                                'Just take the first one
                                Me.cboPriceList.SelectedIndex = 0
                                m_CurrentPriceList = Me.cboPriceList.Text

                            End If

                        Else

                            'Just take the first one
                            Me.cboPriceList.SelectedIndex = 0
                            m_CurrentPriceList = Me.cboPriceList.Text

                        End If

                    End If

                End If

            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            'Return Back to original value
            m_LoadingLists = False
        End Try

    End Sub

    ''' <summary>
    ''' Replaces m_DataTable and the grid source with the rows of one list, then refills the
    ''' customer and product lookup combos with the distinct non-blank IDs found in those rows. Any
    ''' unsaved edits in the previous table stop being tracked once it is replaced.
    ''' </summary>
    Private Sub LoadPriceList(ByVal PriceListId As String)
        Dim CustomerId As String = ""
        Dim ListOfUniqueCustomerIds As SortedList
        Dim row As DataRow
        Dim ProductId As String = ""
        ListOfUniqueCustomerIds = New SortedList
        Dim ListOfUniqueProductIds As New SortedList
        Dim Value As String = ""

        If Not plFunctions Is Nothing Then

            If plFunctions.IsConnected Then

                ' Set before the load, so it already names the new list if plFunctions.Load
                ' throws.
                m_CurrentPriceList = PriceListId

                'Load Grid
                m_DataTable = plFunctions.Load(PriceListId)
                ' When Load returns Nothing the grid is unbound and both lookup combos stay empty
                ' after being cleared.
                Me.grd.DataSource = m_DataTable

                'clear out the rep items at the top level persistent LookupEdits
                repCustomerIdCombo.Items.Clear()
                repProductIdCombo.Items.Clear()

                If Not m_DataTable Is Nothing Then

                    'Load up our ComboBoxes with unique values
                    For Each row In m_DataTable.Rows

                        CustomerId = ""
                        ProductId = ""

                        ' DBNull is treated as blank, and blank IDs are skipped below.
                        If Not IsDBNull(row.Item("CUSTOMER_ID")) Then
                            CustomerId = row.Item("CUSTOMER_ID")
                        End If

                        If Not IsDBNull(row.Item("PRODUCT_ID")) Then
                            ProductId = row.Item("PRODUCT_ID")
                        End If

                        If CustomerId Is Nothing Then CustomerId = ""
                        If CustomerId.Trim() <> "" Then
                            ' SortedList.Item returns Nothing for a missing key, so each ID is
                            ' added once; rows with customer IDs C2, C1, C2 give the combo C1 then
                            ' C2, in the SortedList's key order. Keys are not trimmed, so "C1" and
                            ' "C1 " count as different IDs.
                            If ListOfUniqueCustomerIds.Item(CustomerId) Is Nothing Then
                                ListOfUniqueCustomerIds.Add(CustomerId, CustomerId)
                            End If
                        End If

                        If ProductId Is Nothing Then ProductId = ""
                        If ProductId.Trim() <> "" Then
                            If ListOfUniqueProductIds.Item(ProductId) Is Nothing Then
                                ListOfUniqueProductIds.Add(ProductId, ProductId)
                            End If
                        End If

                    Next

                    For Each Value In ListOfUniqueCustomerIds.Values
                        repCustomerIdCombo.Items.Add(Value)
                    Next

                    For Each Value In ListOfUniqueProductIds.Values
                        repProductIdCombo.Items.Add(Value)
                    Next

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' DoEvents lets the panel paint before the work that follows runs on the UI thread.
    ''' </summary>
    Public Sub ShowMessagePanel(ByVal msg As String)
        lblMessage.Text = msg
        MessagePanel.Visible = True
        MessagePanel.BringToFront()
        Application.DoEvents()
    End Sub
    Public Sub HideMessagePanel()
        lblMessage.Text = ""
        MessagePanel.Visible = False
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Creates an empty list in the database under a new name, adds it to the combo, and loads it.
    ''' A name that already exists is reported and nothing is created.
    ''' </summary>
    Private Sub nbNew_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbNew.LinkClicked
        Dim Form As GetNameForm
        Dim NewName As String = ""

        If Not plFunctions Is Nothing Then

            If plFunctions.IsConnected Then

                Form = New GetNameForm
                Form.Setup("Price List Name:", "New Price List")
                Form.ShowDialog()

                If Form.Status Then
                    NewName = Form.NewName
                    If NewName Is Nothing Then NewName = ""
                    If NewName.Trim <> "" Then
                        If plFunctions.DoesPriceListExist(NewName) = False Then

                            'Create the PriceList
                            plFunctions.CreatePriceList(NewName)
                            Me.cboPriceList.Properties.Items.Add(NewName)
                            ' m_LoadingLists is not raised here, so any selection-change event
                            ' this assignment raises runs the normal save prompt and reload before
                            ' the explicit load below.
                            Me.cboPriceList.Text = NewName

                            'Retrieve Records
                            Me.LoadPriceList(NewName)

                        Else
                            'Report Error (for now)
                            bsMessageBox(NewName & " already exists", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
                        End If
                    Else
                        'Report Error, need a valid name
                        bsMessageBox("Please enter a valid name", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
                    End If
                End If

            End If

        End If
    End Sub

    Private Sub nbSave_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbSave.LinkClicked
        Save()
    End Sub

    ''' <summary>
    ''' Returns False only when the helper's log starts with "ERROR" or an exception is raised. A
    ''' missing or disconnected helper saves nothing and still returns True.
    ''' </summary>
    Private Function Save() As Boolean
        Dim r As DataRow
        Dim Name As String
        Dim Retval As Boolean = True
        Dim frm As ViewText

        Name = ""

        Try
            ShowMessagePanel("Saving...")
            ' The target is the list the table was loaded from, not the combo text, which may
            ' already show another list.
            Name = m_CurrentPriceList
            m_LastLog = ""

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            If Not plFunctions Is Nothing Then
                If plFunctions.IsConnected Then
                    If Not Me.m_DataTable Is Nothing Then

                        ' Only Added rows get PRICELIST_ID; modified rows keep the value they were
                        ' loaded with.
                        For Each r In m_DataTable.Rows
                            'Push new PriceListId into all new records
                            If r.RowState = DataRowState.Added Then
                                r.Item("PRICELIST_ID") = Name
                            End If
                        Next

                    End If


                    'Save
                    m_LastLog = plFunctions.Save(m_DataTable, m_DateFormat)
                    ' A Nothing log counts as success.
                    If m_LastLog Is Nothing Then m_LastLog = "OK"

                    ' Case-sensitive prefix test; any other text, even a warning, is treated as
                    ' success.
                    If m_LastLog.StartsWith("ERROR") Then
                        'Assume error and present log on the screen
                        frm = New ViewText(m_LastLog)
                        frm.ShowDialog()
                        ' Row states are left as they were, so the edits stay pending and a later
                        ' save resends them.
                        Retval = False
                    Else
                        'Everything ok, so commit all changes in the DataTable
                        Me.m_DataTable.AcceptChanges()
                    End If
                End If
            End If
        Catch ex As Exception
            Retval = False
            HideMessagePanel()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            ' Runs on every path, so the panel and cursor are reset even after a failed or skipped
            ' save.
            HideMessagePanel()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

        Return Retval

    End Function

    ''' <summary>
    ''' Copies the list named in the combo to a new name in the database and then loads the copy.
    ''' The existence check comes first, so an existing name is only reported.
    ''' </summary>
    Private Sub nbSaveAs_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbSaveAs.LinkClicked
        Dim Form As GetNameForm
        Dim NewName As String = ""

        Try
            If Not plFunctions Is Nothing Then

                If plFunctions.IsConnected Then

                    Form = New GetNameForm
                    Form.Setup("Price List Name:", "Save Price List As")
                    Form.ShowDialog()

                    If Form.Status Then
                        ' Lets the name dialog finish repainting away before the saving panel is
                        ' shown.
                        Application.DoEvents()
                        ShowMessagePanel("Saving...")
                        NewName = Form.NewName
                        If NewName Is Nothing Then NewName = ""
                        If NewName.Trim <> "" Then
                            If plFunctions.DoesPriceListExist(NewName) = False Then

                                'Create the PriceList
                                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                                plFunctions.DuplicatePriceList(Me.cboPriceList.Text, NewName)
                                Me.cboPriceList.Properties.Items.Add(NewName)
                                Me.cboPriceList.Text = NewName

                                'Retrieve Records
                                Me.LoadPriceList(NewName)


                            Else
                                'Report Error (for now)
                                HideMessagePanel()
                                bsMessageBox(NewName & " already exists", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
                            End If
                        Else
                            'Report Error, need a valid name
                            HideMessagePanel()
                            bsMessageBox("Please enter a valid name", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
                        End If
                    End If

                End If

            End If
        Catch ex As Exception
            HideMessagePanel()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            HideMessagePanel()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub nbExportToExcel_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbExportToExcel.LinkClicked
        Dim sfd As New SaveFileDialog
        Dim msg As String
        Dim FileName As String
        Dim Filter As String

        Filter = ""
        FileName = ""

        ' Two filter pairs; FilterIndex 1 selects the XLS entry by default.
        Filter = "XLS Files (*.xls)|*.xls|All files (*.*)|*.*"

        Try
            sfd.Filter = Filter
            sfd.FilterIndex = 1
            sfd.RestoreDirectory = True

            If sfd.ShowDialog() = DialogResult.OK Then

                Application.DoEvents()
                FileName = sfd.FileName
                If FileName Is Nothing Then FileName = ""
                ' A blank file name from the dialog skips the export without a message.
                If FileName.Trim <> "" Then
                    ExportDataTableToExcel(FileName)
                End If
            End If
        Catch ex As Exception
            ' Errors from ExportDataTableToExcel are rethrown there and reported here through the
            ' message that Globals.ProcessException builds.
            msg = BrasaZa.Globals.ProcessException(ex, "Export Data")
            bsMessageBox(msg, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Exports m_DataTable, the rows as loaded plus any unsaved edits, to the chosen file. The
    ''' sheet is named after the list in the combo, passed first through CleanSheetName.
    ''' </summary>
    Private Sub ExportDataTableToExcel(ByVal FileName As String)
        Dim SheetName As String
        Dim xlHelper As ExcelHelper

        Try
            Me.Cursor = Cursors.WaitCursor
            xlHelper = New ExcelHelper

            'Get SheetName from PriceList Name
            SheetName = Me.cboPriceList.Text
            SheetName = xlHelper.CleanSheetName(SheetName)

            xlHelper.ExportDataTableToExcel(Me.m_DataTable, FileName, SheetName, True)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Rethrown so nbExportToExcel_LinkClicked shows the error; the cursor is reset in both
            ' branches.
            Throw ex
        Finally
            Me.Cursor = Cursors.Default
            xlHelper = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the list named in the combo after a Yes/No prompt, removes it from the combo, then
    ''' selects the first remaining name or shows "None" with an empty grid.
    ''' </summary>
    Private Sub nbDeletePriceList_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbDeletePriceList.LinkClicked

        'Check to see if if we have a pricelist selected, otherwise don't Delete it
        Try

            If plFunctions IsNot Nothing Then

                If plFunctions.IsConnected Then

                    If bsMessageBox("Delete: " & Me.cboPriceList.Text & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete") = bsMsgBox.ReturnValues.Yes Then
                        plFunctions.DeletePriceList(Me.cboPriceList.Text)
                        Me.cboPriceList.Properties.Items.Remove(Me.cboPriceList.Text)

                        If Me.cboPriceList.Properties.Items.Count > 0 Then
                            ' m_LoadingLists is not raised, so this selection can run
                            ' cboPriceList_SelectedIndexChanged, which reloads the grid for the
                            ' newly selected list.
                            Me.cboPriceList.SelectedIndex = 0
                            m_CurrentPriceList = Me.cboPriceList.Text
                            Application.DoEvents()
                        Else
                            Me.cboPriceList.Text = "None"
                            grd.DataSource = Nothing
                            Application.DoEvents()
                            m_CurrentPriceList = Me.cboPriceList.Text
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the user picks another list. Pending edits to the old list lead to a Yes/No
    ''' prompt: Yes saves, and a failed save puts the combo back; No throws the edits away before
    ''' the reload.
    ''' </summary>
    Private Sub cboPriceList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPriceList.SelectedIndexChanged
        Dim CountRowChanges As Integer = 0
        Try

            If m_LoadingLists = False Then

                'We Need to Check for Modified Rows first though
                'See if we have any changes in our data
                CountRowChanges = CountGridRowChanges()

                If CountRowChanges > 0 Then

                    If bsMessageBox("Save Changes to: " & m_CurrentPriceList & "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Save?") = bsMsgBox.ReturnValues.Yes Then
                        'Save 
                        If Save() = False Then

                            'Changes to Save and Failed to Save, so Rollback Select
                            'Reset back to where we were
                            m_LoadingLists = True
                            Me.cboPriceList.Text = m_CurrentPriceList
                            Application.DoEvents()
                            m_LoadingLists = False
                            GridView1.Focus()
                            Exit Sub

                        End If
                    Else

                        'Don't Save, discard the changes
                        Me.m_DataTable.AcceptChanges()

                    End If

                End If

                ' Reached on every path through the change check except a failed save, so the grid
                ' is reloaded for whatever name the combo shows at this point.
                LoadPriceList(Me.cboPriceList.Text)

                GridView1.Focus()

            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Counts Added, Modified and Deleted rows; for example, one edited, one new and one deleted
    ''' row give 3. Detached rows are skipped, and a table that is Nothing gives 0.
    ''' </summary>
    Private Function CountGridRowChanges() As Integer
        Dim CountChanges As Integer = 0
        Dim r As DataRow

        If Not Me.m_DataTable Is Nothing Then
            For Each r In m_DataTable.Rows
                If r.RowState <> DataRowState.Unchanged And r.RowState <> DataRowState.Detached Then
                    CountChanges = CountChanges + 1
                End If
            Next
        End If

        Return CountChanges

    End Function

    ''' <summary>
    ''' Delete removes rows only when no cell editor is open, so inside an editor the key keeps its
    ''' editing meaning. Deleted rows stay in the table as Deleted until a save, or leave it at once
    ''' if they were never saved.
    ''' </summary>
    Private Sub grd_ProcessGridKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grd.ProcessGridKey
        If e.KeyCode = Keys.Delete Then
            'Keys.Delete is for editors and Grids. If we are focused on CalcEdit then assume they are editing
            'the cell. Otherwise, assume they want to delete rows

            If GridView1.ActiveEditor Is Nothing Then
                'Get Answer - Yes/No (Yes Then Delete Selected Row or Rows)
                If bsMessageBox("Delete the selected rows?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") = bsMsgBox.ReturnValues.Yes Then
                    'Delete
                    GridView1.DeleteSelectedRows()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Checks, in order, that a definition is open, that its sales dollars and sales units fields
    ''' are both filled in and not "None", and that the user confirms, before any connection check.
    ''' It then asks for an unused name and has the helper build the list from history.
    ''' </summary>
    Private Sub nbAutoGenerate_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbAutoGenerate.LinkClicked
        Dim SalesDollars As String

        '- Enter Name for new Price List
        '- Attempt to auto-generate from history

        Dim Form As GetNameForm
        Dim NewName As String = ""
        Dim CRLF As String = vbCrLf

        'Make sure we have a forecast definition which tells us how to generate
        'As in sales dollars, units, etc.
        SalesDollars = ""
        Dim SalesUnits As String = ""

        If Me.m_Definition Is Nothing Then
            bsMessageBox("Please open a Forecast first so that the system knows which history data to base the generation off of.", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Validation")
            Exit Sub
        Else
            SalesDollars = Me.m_Definition.SalesDollarsField
            SalesUnits = Me.m_Definition.SalesUnitsField
        End If

        ' The definition's own fields are checked for Nothing, so a missing field becomes ""
        ' before the ToUpper and Trim calls below.
        If Me.m_Definition.SalesDollarsField Is Nothing Then
            SalesDollars = ""
        End If

        If Me.m_Definition.SalesUnitsField Is Nothing Then
            SalesUnits = ""
        End If

        ' Case-insensitive, so "none" or "None" also means no field.
        If SalesDollars.ToUpper = "NONE" Then
            SalesDollars = ""
        End If

        If SalesUnits.ToUpper = "NONE" Then
            SalesUnits = ""
        End If

        If SalesDollars.Trim = "" Or SalesUnits = "" Then
            bsMessageBox("Unable to generate a price list. Please fill in the Sales Dollars field and Sales Units field information in the Forecast Definition Wizard first.", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Validation")
            Exit Sub
        End If

        'Get confirmation on what this process does. It basically auto-generates a new price list and replaces whatever it finds in there.
        If bsMessageBox("This function will automatically generate a new price list based on the active history data by taking an average of Sales Dollars / Sales Units for each Customer/Item combination." & CRLF & CRLF & "Continue?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Auto Generate") = bsMsgBox.ReturnValues.No Then
            Exit Sub
        End If

        Try
            If Not plFunctions Is Nothing Then

                If plFunctions.IsConnected Then

                    Form = New GetNameForm
                    Form.Setup("Price List Name:", "Auto Generate")
                    Form.ShowDialog()

                    If Form.Status Then
                        NewName = Form.NewName
                        If NewName Is Nothing Then NewName = ""
                        If NewName.Trim <> "" Then
                            If plFunctions.DoesPriceListExist(NewName) = False Then

                                'Create the PriceList
                                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                                ' The definition is passed whole; which fields the generation
                                ' reads is up to PriceListFunctions.
                                plFunctions.GenerateFromHistory(NewName, Me.m_Definition)

                                'So add the new name of the PriceList to our list on the screen and make it the selected item
                                Me.cboPriceList.Properties.Items.Add(NewName)
                                Me.cboPriceList.Text = NewName

                                'Retrieve Records
                                Me.LoadPriceList(NewName)


                            Else
                                'Report Error (for now)
                                bsMessageBox(NewName & " already exists", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
                            End If
                        Else
                            'Report Error, need a valid name
                            bsMessageBox("Please enter a valid name", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
                        End If
                    End If

                End If

            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, so the unsaved-changes prompt runs from here as well.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub nbPrint_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbPrint.LinkClicked
        Print(True)
    End Sub
    ''' <summary>
    ''' Builds a printable link over the grid. Preview shows a preview window and otherwise prints
    ''' directly; when the grid reports printing is unavailable, neither happens and no message is
    ''' shown.
    ''' </summary>
    Public Sub Print(ByVal Preview As Boolean)
        Try
            Dim Link As DevExpress.XtraPrinting.PrintableComponentLink
            Dim ps As New DevExpress.XtraPrinting.PrintingSystem

            Link = New DevExpress.XtraPrinting.PrintableComponentLink

            Link.PrintingSystem = ps
            Link.Component = grd
            Link.CreateDocument()

            If Preview Then
                If grd.IsPrintingAvailable Then Link.ShowPreview()
            Else
                'Print Directly
                If grd.IsPrintingAvailable Then ps.Print()
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Marking the event handled keeps the wheel from stepping through the customer combo's items;
    ''' the cast relies on the editor passing DevExpress mouse arguments.
    ''' </summary>
    Private Sub repCustomerIdCombo_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles repCustomerIdCombo.MouseWheel
        'Ignore Mouse Wheel on all of these
        CType(e, DevExpress.Utils.DXMouseEventArgs).Handled = True
    End Sub

    Private Sub repProductIdCombo_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles repProductIdCombo.MouseWheel
        'Ignore Mouse Wheel on all of these
        CType(e, DevExpress.Utils.DXMouseEventArgs).Handled = True
    End Sub


    ''' <summary>
    ''' Handling Spin stops the editor from changing its value by stepping, for example with the
    ''' mouse wheel, so scrolling over a cell leaves the date as it is; the other spin handlers
    ''' below do the same for their editors.
    ''' </summary>
    Private Sub repDateEditorFrom_Spin(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.SpinEventArgs) Handles repDateEditorFrom.Spin
        e.Handled = True
    End Sub

    Private Sub repDateEditorTo_Spin(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.SpinEventArgs) Handles repDateEditorTo.Spin
        e.Handled = True
    End Sub

    Private Sub repSellingPriceCalc_Spin(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.SpinEventArgs) Handles repSellingPriceCalc.Spin
        e.Handled = True
    End Sub

    Private Sub repCostCalc_Spin(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.SpinEventArgs) Handles repCostCalc.Spin
        e.Handled = True
    End Sub
End Class
