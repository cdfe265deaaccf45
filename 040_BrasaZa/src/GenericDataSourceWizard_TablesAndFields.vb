' Walks a data-source wizard form from the choice of connection type, through file or server
' connection details, table and field choice, to a SQL statement that is either generated from the
' chosen fields or supplied and edited by the user. Page handlers set e.Page to skip pages that do
' not apply to the checked type or to supplied SQL. The table list is filtered from
' m_OrigTablesList, and the selected table's schema fills alFields, from which the user builds an
' ordered slFields list that BuildSQLStatement turns into a SELECT. Previewing builds a connect
' string for the checked type and stores it with the type in m_ConnectString and m_ConnectionType,
' the same fields LoadAvailableFields connects with. It then substitutes parameters and runs the
' query. A favourites panel saves the connection fields and restores them into the page.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports NorteVo
Imports VIS.Gui.Wizard
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports BrasaZa.DatabaseClasses

Partial Public Class GenericDataSourceWizard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Opens a fresh connection on each call and reads the schema of the table selected in
    ''' lstTables, so the page must only be entered with a table selected. The available-fields list
    ''' is fully replaced with each column's simple name, in schema order.
    ''' </summary>
    Private Sub LoadAvailableFields()
        Dim tName As String = ""
        Dim dbo As DatabaseClasses.DBInstance = Nothing
        Dim fld As FileStructure = Nothing
        Dim i As Integer = 0
        Dim hold() As String = Nothing
        Dim cnt As Integer = 0
        Dim r As String = vbCrLf
        Dim hld As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor
            '**** Get the tables schema
            tName = lstTables.Items(lstTables.SelectedIndex)
            ' Excel sheet names are bracketed here, the same way BuildSQLStatement brackets them,
            ' so the schema request names the sheet as the query will.
            If rdoExcel.Checked Then tName = "[" & tName & "]"
            dbo = New DatabaseClasses.DBInstance(m_ConnectString, m_ConnectionType)
            dbo.Connect()
            m_AvailableFields = dbo.GetTableSchema(tName)
            alFields.Items.Clear()
            ' The array is sized to the schema count and filled in one pass, so a single AddRange
            ' replaces adding the columns one at a time.
            ReDim hold(m_AvailableFields.Count - 1)
            cnt = 0
            If Not m_AvailableFields Is Nothing Then
                For Each fld In m_AvailableFields
                    hold(cnt) = fld.SimpleColumnName
                    cnt += 1
                Next
                alFields.Items.AddRange(hold)
            End If
            If dbo Is Nothing Then Exit Sub
            ' The normal path closes here; the Finally block repeats the close only when an
            ' exception left dbo set.
            dbo.Close()
            dbo = Nothing

        Catch ex As Exception
            ' Schema or connection errors are reported and the field list stays cleared.
            bsMessageBox(ex.Message, , , "Error")

        Finally
            If Not dbo Is Nothing Then dbo.Close()
            dbo = Nothing

            Me.Cursor = Cursors.Default
        End Try

    End Sub

#Region " Wizard Pages "

    ''' <summary>
    ''' Excel and Access go on to the file page, every other type to the connection page, with the fields of its type
    ''' shown (MySQL's as SQL Server's) and the ODBC DSNs or OLE DB providers listed.
    ''' </summary>
    Private Sub DBTypePage_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles DBTypePage.CloseFromNext
        ' SQL Server, MySQL and Oracle connect without a driver or provider choice, so the combo
        ' is hidden and emptied so that no stale driver text reaches a connect string or
        ' favourite.
        Dim noDriver As Boolean = rdoMSSQL.Checked Or rdoMySQL.Checked Or rdoOracle.Checked
        lblDriver.Visible = Not noDriver
        cboDrivers.Visible = Not noDriver
        If noDriver Then cboDrivers.Text = ""
        ' For ODBC the server comes from the DSN picked in the driver combo, so the server box is
        ' hidden and cleared.
        lblServer.Visible = Not rdoODBC.Checked
        txtServer.Visible = Not rdoODBC.Checked
        If rdoODBC.Checked Then txtServer.Text = ""
        If rdoExcel.Checked Or rdoAccess.Checked Then
            chkExcelHasColumnHeaders.Visible = rdoExcel.Checked
            chkReadIntermixedColumnsAsText.Visible = rdoExcel.Checked
            lblDatabasePassword.Visible = rdoAccess.Checked
            txtAccessDatabasePassword.Visible = rdoAccess.Checked
            e.Page = FileConnectionPage
        Else
            e.Page = ConnectionInfoPage
        End If
        ' The combo is refilled on every pass through this page, so switching type never leaves
        ' the previous type's DSNs or providers in it.
        cboDrivers.Items.Clear()
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim names As DataTable = Nothing
            Dim column As String = ""
            If rdoODBC.Checked Then
                Dim odbc As New DatabaseClasses.ODBCHelper
                ' Only a successful build of the DSN table fills the list; otherwise names stays
                ' Nothing and the combo stays empty.
                If odbc.BuildDSNDataTable Then names = odbc.DSNDataTable : column = "DSN_NAME"
            End If
            If rdoOLEDB.Checked Then
                Dim oledb As New DatabaseClasses.OLEDBHelper
                If oledb.BuildDSNDataTable Then names = oledb.ProviderTable : column = "OLEDB_PROVIDER"
            End If
            If names IsNot Nothing Then
                For Each row As DataRow In names.Rows
                    ' Rows with a null name are skipped rather than added as blank entries.
                    If Not IsDBNull(row(column)) Then cboDrivers.Items.Add(row(column))
                Next
            End If
        Catch ex As Exception
        Finally
            ' Lookup errors are swallowed, so a failed enumeration only leaves the combo empty and
            ' the user can still type a driver.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FileConnectionPage_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles FileConnectionPage.CloseFromNext
        ' File-based sources skip the server and catalog pages and go straight to table selection,
        ' whose list is filled before the page shows.
        e.Page = SelectTablesPage
        FillTablesList()
    End Sub

    ''' <summary>A favourite picked in the panel fills the fields that the chosen type shows; its own type is not applied.</summary>
    Public Sub DBFavorites_ItemSelected(ByVal co As DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject) Handles Dbf.DBFavorites_ItemSelected
        ' A Nothing item is ignored; a field in the favourite that is Nothing leaves the current
        ' text in place.
        If co Is Nothing Then Return
        If cboDrivers.Visible AndAlso co.Driver IsNot Nothing Then cboDrivers.Text = co.Driver
        If txtServer.Visible AndAlso co.Server IsNot Nothing Then txtServer.Text = co.Server
        If txtCatalog.Visible AndAlso co.Catalog IsNot Nothing Then txtCatalog.Text = co.Catalog
        If co.UserName IsNot Nothing Then txtUserName.Text = co.UserName
        If co.Password IsNot Nothing Then txtPassword.Text = co.Password
        If co.OtherParams IsNot Nothing Then txtOtherParams.Text = co.OtherParams
        ' Toggles the favourites panel once the chosen entry has been applied.
        ddFavs.SwitchStatus()
    End Sub

    ''' <summary>The panel's Add keeps the connection page's fields as a favourite, under the name the user confirms.</summary>
    Public Sub DropDownPanel_Add() Handles Dbf.AddButtonClicked
        ' Excel and Access set no ConnectionType here, so a favourite saved for them keeps the
        ' object's default type.
        Dim co As New DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject()
        If rdoOLEDB.Checked Then co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Oledb
        If rdoODBC.Checked Then co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Odbc
        If rdoMSSQL.Checked Then co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.MsSql
        If rdoOracle.Checked Then co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.Oracle
        If rdoMySQL.Checked Then co.ConnectionType = DBFavoritesBookshelf.DBFavoritesObjects.ConnectionObject.ConnectionTypes.MySQL
        ' Only fields visible for the checked type are stored, so hidden server, catalog or driver
        ' values stay unset in the favourite.
        If txtServer.Visible Then co.Server = txtServer.Text
        If txtCatalog.Visible Then co.Catalog = txtCatalog.Text
        If cboDrivers.Visible Then co.Driver = cboDrivers.Text
        co.UserName = txtUserName.Text
        co.Password = txtPassword.Text
        co.OtherParams = txtOtherParams.Text
        ' The connect string is built from the fields above before naming, so cancelling the name
        ' dialog discards a fully built object.
        co.BuildConnectString()

        Dim gfdb As New GetFavoriteDBName
        ' An ODBC favourite is named after its DSN, the others after the server and catalog, e.g. "SRV01 - Sales".
        gfdb.FavoriteDbName = If(rdoODBC.Checked, cboDrivers.Text, txtServer.Text & If(txtCatalog.Text.Trim <> "", " - " & txtCatalog.Text.Trim, ""))
        gfdb.ShowDialog()
        ' A false Status means the user cancelled the name dialog, and nothing is added to the
        ' panel.
        If gfdb.Status Then
            co.ConnectionName = gfdb.FavoriteDbName
            Dbf.Add(co)
        End If
    End Sub

    Private Sub SelectDBPage_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectDBPage.ShowFromNext
        ' Puts keyboard focus in the catalog list when the page is reached going forward.
        lstCatalogs.Select()
    End Sub

    ''' <summary>
    ''' Going back from table selection, file sources return to the file page. ODBC and Oracle, or a
    ''' catalog list holding exactly two items, return to the connection page. Every other case
    ''' keeps the wizard's default previous page.
    ''' </summary>
    Private Sub SelectTablesPage_CloseFromBack(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles SelectTablesPage.CloseFromBack
        If rdoExcel.Checked Or rdoAccess.Checked Then
            e.Page = FileConnectionPage
            Exit Sub
        End If
        If lstCatalogs.ItemCount = 2 Or rdoODBC.Checked Or rdoOracle.Checked Then
            e.Page = ConnectionInfoPage
            Exit Sub
        End If
    End Sub

    Private Sub SelectTablesPage_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles SelectTablesPage.CloseFromNext
        If lstTables.SelectedIndex >= 0 Then
            ' With no selection the previously stored table is kept unchanged.
            m_LocalDataObject.SelectedTable = lstTables.Items(lstTables.SelectedIndex)
        End If
    End Sub

    Private Sub FinishedPage_CloseFromBack(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles FinishedPage.CloseFromBack
        ' Supplied SQL reached this page directly from TableOrQuery, so Back must return there
        ' rather than to the skipped field pages.
        If rdoAutoOrSupplySQL.SelectedIndex = 1 Then e.Page = TableOrQuery
    End Sub

    Private Sub FinishedPage_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles FinishedPage.CloseFromNext
        ' The data object is saved only when the wizard finishes forward, not on Back or Cancel.
        SaveLocalDataObject()
    End Sub

    Private Sub FinishedPage_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles FinishedPage.ShowFromNext
        Dim sqlText As String = ""
        Dim lf As String
        Dim crlf As String = vbCrLf
        lf = vbLf

        Try
            If txtSQLStatement.Text.Trim <> "" Then
                sqlText = txtSQLStatement.Text
                ' Collapsing CRLF to LF and then expanding every LF gives uniform CRLF endings.
                ' For example "a\nb\r\nc" becomes "a\nb\nc" and then "a\r\nb\r\nc", so the editor
                ' shows each line break once.
                sqlText = sqlText.Replace(crlf, lf)
                sqlText = sqlText.Replace(lf, crlf)
                txtSQLStatement.Text = sqlText
            End If
        Catch ex As Exception

        End Try

        ' Index 0 is the generated statement: it is rebuilt from the current field and table
        ' choice and locked. Index 1 leaves the user's text as is and offers the editor window and
        ' the query builder.
        If rdoAutoOrSupplySQL.SelectedIndex = 0 Then
            txtSQLStatement.Properties.ReadOnly = True
            txtSQLStatement.BackColor = Color.LightYellow
            llExpandSQLWindow.Visible = False
            btnQueryBuilder.Visible = False
            lblFinished.Visible = True
            lblFinishedDesc.Visible = True
            BuildSQLStatement()
        Else
            txtSQLStatement.Properties.ReadOnly = False
            txtSQLStatement.BackColor = Color.White
            llExpandSQLWindow.Visible = True
            btnQueryBuilder.Visible = True
            lblFinished.Visible = False
            lblFinishedDesc.Visible = False
        End If
    End Sub

#Region "Table / Query"

    ''' <summary>
    ''' Switching to generated SQL rebuilds the statement and overwrites anything typed in the box.
    ''' Unlike the page-show handler, the query builder button and finish labels are not changed
    ''' here.
    ''' </summary>
    Private Sub rdoAutoOrSupplySQL_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoAutoOrSupplySQL.SelectedIndexChanged
        If rdoAutoOrSupplySQL.SelectedIndex = 0 Then
            txtSQLStatement.Properties.ReadOnly = True
            txtSQLStatement.BackColor = Color.LightYellow
            llExpandSQLWindow.Visible = False
            BuildSQLStatement()
        Else
            txtSQLStatement.Properties.ReadOnly = False
            txtSQLStatement.BackColor = Color.White
            llExpandSQLWindow.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Joins the selected fields in list order, each after a ", " except the first. For example ID
    ''' and First Name from Customers give "SELECT ID, [First Name] FROM Customers".
    ''' </summary>
    Private Sub BuildSQLStatement()
        Dim sql As String = ""
        Dim prepend As String = ""
        Dim first As Boolean = True
        Dim fld As String = ""
        Dim vals As String = ""
        Dim pos As Integer = 0
        Dim cnt As Integer = 0
        Dim tblName As String = ""

        If slFields.Items.Count > 0 Then
            For pos = 0 To slFields.Items.Count - 1
                If first Then
                    first = False
                Else
                    prepend = ", "
                End If
                fld = slFields.Items(pos).ToString
                If fld Is Nothing Then fld = ""
                ' Only names containing a space are bracketed; other names go into the statement
                ' as they stand.
                If InStr(fld, " ") > 0 Then
                    fld = "[" & fld & "]"
                End If
                vals &= prepend & fld
                cnt += 1
            Next
        End If

        If lstTables.SelectedIndex >= 0 Then
            tblName = lstTables.Items(lstTables.SelectedIndex)
            ' Excel sheet names are trimmed and bracketed; other sources use the table name
            ' unchanged.
            If rdoExcel.Checked Then tblName = "[" & tblName.Trim & "]"
        End If

        sql = "SELECT " & vals & " FROM " & tblName
        txtSQLStatement.Text = sql

    End Sub

#End Region

    Private Sub Wizard1_CloseFromCancel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Wizard1.CloseFromCancel
        ' Tells the caller the wizard was cancelled, so it does not use the collected settings.
        m_Status = False
    End Sub

#End Region

#Region " Table Filter "

    ''' <summary>
    ''' Rebuilds lstTables from the full list kept in m_OrigTablesList, keeping names that match the
    ''' filter through VB's Like operator. For example "Cust*" keeps Customers and CustOrders.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Dim tbl As String = ""
        Dim cnt As Integer = 0
        Dim hold() As String = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor
            lstTables.BeginUpdate()
            ' A blank filter becomes "*", which Like matches against every name, so Apply with an
            ' empty box shows all tables.
            If txtFilter.Text.Trim = "" Then txtFilter.Text = "*"
            If Not m_OrigTablesList Is Nothing Then
                lstTables.Items.Clear()
                For Each tbl In m_OrigTablesList
                    If tbl Like txtFilter.Text Then
                        ' The array grows by one slot per match. When nothing matches it stays
                        ' Nothing, AddRange is skipped and the count shows 0.
                        ReDim Preserve hold(cnt)
                        hold(cnt) = tbl
                        cnt += 1
                    End If
                Next
                If Not hold Is Nothing Then lstTables.Items.AddRange(hold)
                lblTableCount.Text = "Count: " & cnt
            End If

        Catch ex As Exception
            ' On error the label reports whatever the list actually holds at that point.
            lblTableCount.Text = "Count: " & lstTables.Items.Count
            bsMessageBox(ex.Message, , , "Error")

        Finally
            Me.Cursor = Cursors.Default
            lstTables.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Restores the full table list from m_OrigTablesList without changing the filter text.
    ''' </summary>
    Private Sub btnShowAllTables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAllTables.Click
        Dim tbl As String = ""
        Dim cnt As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor
            lstTables.BeginUpdate()
            If Not m_OrigTablesList Is Nothing Then
                lstTables.Items.Clear()
                For Each tbl In m_OrigTablesList
                    lstTables.Items.Add(tbl)
                    cnt += 1
                Next
                lblTableCount.Text = "Count: " & cnt
            End If

        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
            lstTables.EndUpdate()
        End Try
    End Sub

#End Region

#Region " Favorites Panel "

    Private Sub cboDrivers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDrivers.GotFocus
        ' A panel taller than 50 is taken as open, so entering any connection field, or clicking
        ' one of the labels below, toggles it back.
        If ddFavs.Height > 50 Then ddFavs.SwitchStatus()
    End Sub

    Private Sub txtServer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServer.GotFocus
        If ddFavs.Height > 50 Then ddFavs.SwitchStatus()
    End Sub

    Private Sub txtUserName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.GotFocus
        If ddFavs.Height > 50 Then ddFavs.SwitchStatus()
    End Sub

    Private Sub txtPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.GotFocus
        If ddFavs.Height > 50 Then ddFavs.SwitchStatus()
    End Sub

    Private Sub txtOtherParams_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOtherParams.GotFocus
        If ddFavs.Height > 50 Then ddFavs.SwitchStatus()
    End Sub

    Private Sub txtCatalog_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCatalog.GotFocus
        If ddFavs.Height > 50 Then ddFavs.SwitchStatus()
    End Sub

    Private Sub txtFilter_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.GotFocus
        If ddFavs.Height > 50 Then ddFavs.SwitchStatus()
    End Sub

    Private Sub lblDriver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDriver.Click
        If ddFavs.Height > 50 Then ddFavs.SwitchStatus()
    End Sub

    Private Sub lblOtherParams_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOtherParams.Click
        If ddFavs.Height > 50 Then ddFavs.SwitchStatus()
    End Sub

    Private Sub lblPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPassword.Click
        If ddFavs.Height > 50 Then ddFavs.SwitchStatus()
    End Sub

    Private Sub lblServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblServer.Click
        If ddFavs.Height > 50 Then ddFavs.SwitchStatus()
    End Sub

    Private Sub lblUsername_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUsername.Click
        If ddFavs.Height > 50 Then ddFavs.SwitchStatus()
    End Sub

#End Region

#Region " File Based Connection "

    Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click
        Dim fDlg As New OpenFileDialog
        Dim fileName As String = ""
        Dim ea As EventArgs = Nothing
        Dim fltrStr As String = ""

        Try
            '**** Here you set up the filter to only show the file extension that you want to use
            If rdoExcel.Checked Then
                ' FilterIndex 1 below is one-based and so selects the first entry, the older .xls
                ' or .mdb format. "All files" lets other extensions through, and CheckFileExists
                ' rejects paths that do not exist.
                fltrStr = "Excel 97-2003 Workbook (*.xls)|*.xls|Excel 2007 Workbook|*.xlsx|All files (*.*)|*.*"
            ElseIf rdoAccess.Checked Then
                fltrStr = "Access 97-2003 Database (*.mdb)|*.mdb|Access 2007 Database|*.accdb|All files (*.*)|*.*"
            End If
            fDlg.Filter = fltrStr

            fDlg.FilterIndex = 1
            fDlg.RestoreDirectory = True
            fDlg.CheckFileExists = True
            If fDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                fileName = fDlg.FileName
                ' The chosen path only goes into the file name box; the connect string is built
                ' from it later.
                txtOfficeFileName.Text = fileName
            End If

        Catch ex1 As Exception
            bsMessageBox(Globals.ProcessException(ex1, "Select File"), , , "Error")
        End Try
    End Sub

    Private Sub llViewFileBasedConnectString_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llViewFileBasedConnectString.LinkClicked
        ViewConnectString()
    End Sub

#End Region

#Region " Field Selection "

    Private Sub SelectFieldsPage_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectFieldsPage.ShowFromNext
        ' Field list is reloaded from the database each time this page is entered going forward,
        ' so a different table choice is picked up.
        LoadAvailableFields()
    End Sub

#End Region

#Region " Table Selection "

    Private Sub btnSelectOneFld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectOneFld.Click
        Dim pos As Integer
        Dim selItem As String

        For pos = 0 To alFields.SelectedIndices.Count - 1
            ' Each selected available field is added once; one already in the selected list is
            ' skipped, so repeated clicks never duplicate a column in the SELECT.
            selItem = alFields.Items(alFields.SelectedIndices(pos))
            'Add non duplicates to the slFields listbox if the selected object does
            'not currently exist in the slFields items.
            Dim endPOS As Integer = slFields.Items.IndexOf(selItem)
            If endPOS = -1 Then
                slFields.Items.Add(selItem)
            End If
        Next
        ' The last item is selected afterwards so the newest addition is highlighted.
        slFields.SelectedIndex = slFields.Items.Count - 1
    End Sub

    Private Sub btnSelectAllFld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAllFld.Click
        Dim pos As Integer
        ' Replaces the selection with every available field in schema order, discarding any
        ' earlier reordering.
        slFields.Items.Clear()
        For pos = 0 To alFields.Items.Count - 1
            slFields.Items.Add(alFields.Items(pos))
        Next
    End Sub

    Private Sub btnRemoveOneFld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveOneFld.Click
        Dim pos As Integer
        Dim selItem() As String

        If slFields.SelectedIndex >= 0 Then
            ' Selected items are copied out before removal, because removing an item shifts the
            ' indices of those after it.
            ReDim selItem(slFields.SelectedIndices.Count)
            '**** copy all the items that the user wants to remove from the slFields
            For pos = 0 To slFields.SelectedIndices.Count - 1
                selItem(pos) = slFields.Items(slFields.SelectedIndices(pos))
            Next
            '**** Next remove each of these selected items.
            For pos = 0 To slFields.SelectedIndices.Count - 1
                ' Removing by value takes out the first match; the select button keeps the list
                ' free of duplicates.
                slFields.Items.Remove(selItem(pos))
            Next
            If slFields.Items.Count > 0 Then slFields.SelectedIndex = slFields.Items.Count - 1
        End If
    End Sub

    Private Sub btnRemoveAllFld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAllFld.Click
        slFields.Items.Clear()
        If slFields.Items.Count > 0 Then slFields.SelectedIndex = 0
    End Sub

    Private Sub alFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles alFields.DoubleClick
        btnSelectOneFld_Click(sender, e)
    End Sub

    Private Sub slFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles slFields.DoubleClick
        btnRemoveOneFld_Click(sender, e)
    End Sub

    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        Dim newPos As Integer

        '**** ONLY ONE ITEM SELECTED
        If slFields.SelectedIndices.Count > 1 Or slFields.SelectedIndices.Count < 1 Then Exit Sub
        '**** First Item, nothing to do
        If slFields.SelectedIndex = 0 Then Exit Sub
        ' For example with item 3 selected, a copy goes in at 2, the original shifts to 4 and is
        ' removed there, and 2 is selected again.
        newPos = slFields.SelectedIndex - 1
        ' The original now sits one below the copy; its index is taken from newPos because Mono's
        ' list box does not move the selection with an inserted item.
        slFields.Items.Insert(newPos, slFields.Items(slFields.SelectedIndex))
        slFields.Items.RemoveAt(newPos + 2)
        '**** Select this item again since it was inadvertantly
        '**** unselected
        slFields.SelectedIndex = newPos
    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        Dim newPos As Integer

        '**** ONLY ONE ITEM SELECTED
        If slFields.SelectedIndices.Count > 1 Or slFields.SelectedIndices.Count < 1 Then Exit Sub
        '**** Last Item, nothing to do
        If slFields.SelectedIndex = slFields.Items.Count - 1 Then Exit Sub

        ' Inserting two past the selection puts the copy just after the next item. For example
        ' with item 3 selected, the copy goes in at 5, the original at 3 is removed, the copy
        ' shifts to 4, and 4 is selected.
        newPos = slFields.SelectedIndex + 2
        slFields.Items.Insert(newPos, slFields.Items(slFields.SelectedIndex))
        slFields.Items.RemoveAt(slFields.SelectedIndex)
        '**** Select this item again since it was inadvertantly
        '**** unselected
        slFields.SelectedIndex = newPos - 1
    End Sub

    Private Sub SelectTablesPage_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectTablesPage.ShowFromNext

    End Sub

    Private Sub llPreviewTheData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llPreviewTheData.Click
        Dim [cstr] As String = ""
        Dim dbo As DatabaseClasses.DBInstance = Nothing
        Dim dt As DataTable
        Dim maxErrStr As String = ""
        Dim mpr As ParameterReplacement
        Dim sqlstmt As String = ""
        Dim iTimeout As Integer
        Dim maxMin As NoteAndAskMaxTimeout

        Try
            Me.Cursor = Cursors.WaitCursor
            lstTables.BeginUpdate()

            '**** Build the connect string
            If rdoOLEDB.Checked Then
                ' Excel and Access map to OLE DB below, each with its own connect-string builder;
                ' the last checked type wins, and only one radio is checked at a time.
                m_ConnectionType = ConnectionTypes.Oledb
                [cstr] = BuildOLEDBConnectString()
            End If
            If rdoODBC.Checked Then
                m_ConnectionType = ConnectionTypes.Odbc
                [cstr] = BuildODBCConnectString()
            End If
            If rdoMSSQL.Checked Then
                m_ConnectionType = ConnectionTypes.MsSql
                [cstr] = BuildMSSQLConnectString()
            End If
            If rdoOracle.Checked Then
                m_ConnectionType = ConnectionTypes.Oracle
                [cstr] = BuildOracleConnectString()
            End If
            If rdoExcel.Checked Then
                m_ConnectionType = ConnectionTypes.Oledb
                [cstr] = BuildExcelConnectString()
            End If
            If rdoAccess.Checked Then
                m_ConnectionType = ConnectionTypes.Oledb
                [cstr] = BuildAccessConnectString()
            End If
            If rdoMySQL.Checked Then
                m_ConnectionType = ConnectionTypes.MySQL
                [cstr] = BuildMySQLConnectString()
            End If
            ' Stored here so LoadAvailableFields and the later pages connect with the same string
            ' and type as this preview.
            m_ConnectString = [cstr]

            '**** Ask What amount of time to allow the query to run ****
            maxMin = Nothing
            ' The timeout defaults to 60. A cancelled timeout dialog ends the preview before any
            ' connection is opened, and when the don't-ask file exists the dialog is skipped and
            ' 120 is used.
            iTimeout = 60
            If Globals.DontAskTimeoutFileExists() = False Then
                maxMin = New NoteAndAskMaxTimeout
                maxMin.ShowDialog()
                If maxMin.Status = False Then Exit Sub
                iTimeout = maxMin.Timeout
                maxMin = Nothing
            Else
                iTimeout = 120
            End If

            '**** Create the DB instance
            dbo = New DatabaseClasses.DBInstance([cstr], m_ConnectionType)
            dbo.Connect()

            '**** Set the connection property
            CreateConnectionObject(dbo)

            ' Parameters are replaced on a copy, so the text box keeps its placeholders.
            sqlstmt = txtSQLStatement.Text
            '**** replace the parameters (if any)
            Try
                If Not m_Parameters Is Nothing Then
                    If m_Parameters.Count > 0 Then
                        For Each mpr In m_Parameters
                            '**** <CRP>param</CRP>
                            sqlstmt = sqlstmt.Replace("<CRP>" & mpr.pName & "</CRP>", mpr.pValue)
                        Next
                    End If
                End If
            Catch ex As Exception

            End Try

            ' RunQuery receives the stored string and type, and reports failure through maxErrStr,
            ' which is checked before the table is used.
            dt = dbo.RunQuery(m_ConnectString, m_ConnectionType, sqlstmt, iTimeout, maxErrStr)
            If maxErrStr Is Nothing Then maxErrStr = ""
            If maxErrStr.Trim <> "" Then
                bsMessageBox(maxErrStr, , , "Error")
                ' A reported error ends the preview without showing a grid; the Finally block
                ' still closes the connection.
                Exit Sub
            End If
            If Not dt Is Nothing Then
                PreviewData(dt)
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")

        Finally
            lstTables.EndUpdate()
            If Not dbo Is Nothing Then dbo.Close()
            dbo = Nothing
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub PreviewData(ByVal dt As DataTable)
        Dim pdf As PreviewDataForm

        Try
            pdf = New PreviewDataForm
            ' The row count is passed along with the table so the preview form gets the full
            ' number of returned rows.
            pdf.SetDataSource(dt, dt.Rows.Count)
            pdf.SetTitle("Preview...")
            pdf.ShowDialog()

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")

        Finally
            ' The preview form is disposed after its modal dialog closes, whether or not it
            ' failed.
            If Not pdf Is Nothing Then pdf.Dispose()
            pdf = Nothing
        End Try

    End Sub

#End Region

#Region " Click Close Events "

    Private Sub llExpandSQLWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llExpandSQLWindow.Click
        Dim tew As TextEditorWindow
        Try
            tew = New TextEditorWindow(txtSQLStatement.Text)
            tew.ShowDialog()
            ' The editor's text replaces the statement only when the editor reports Status true;
            ' otherwise the edit is discarded.
            If tew.Status Then txtSQLStatement.Text = tew.InputText
        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        Finally
            tew = Nothing
        End Try
    End Sub

    Private Sub TableOrQuery_CloseFromNext(ByVal sender As Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles TableOrQuery.CloseFromNext
        ' Supplied SQL jumps straight to the finish page, past the table and field pages that only
        ' the generated statement needs.
        If rdoAutoOrSupplySQL.SelectedIndex = 1 Then e.Page = FinishedPage
    End Sub

#End Region

    Private Sub btnQueryBuilder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryBuilder.Click
        '**** Preserve the data source, meaning save this source
        SaveLocalDataObject()

        Try
            ' SaveLocalDataObject runs first so the builder gets the connection object and SQL
            ' syntax from the current pages. On success the builder's SQL replaces the text and
            ' its chosen syntax is kept in m_PreferredSQLSyntax.
            Dim vq As VisualQueryBuilder = New VisualQueryBuilder(m_LocalDataObject.ConnObject, txtSQLStatement.Text, m_LocalDataObject.PreferredSQLSyntax)
            vq.ShowDialog()
            If vq.Status Then
                txtSQLStatement.Text = vq.SQL
                m_PreferredSQLSyntax = vq.PreferredSQLSyntax
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Signature for ManageParametersClick, which passes this form as sender so an outside handler
    ''' can manage the parameters substituted during preview.
    ''' </summary>
    Public Delegate Sub ManageParametersClickEventHandler(ByVal sender As Object)

    Private Sub llManageParameters_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llManageParameters.LinkClicked
        RaiseEvent ManageParametersClick(Me)
    End Sub

    ''' <summary>
    ''' For a caller that is itself the parameter manager, such as a list-of-values query set up
    ''' from the parameters dialog.
    ''' </summary>
    Public Sub HideParametersLink()
        llManageParameters.Visible = False
    End Sub


End Class

''' <summary>
''' One substitution pair for the preview: pName is matched inside &lt;CRP&gt; tags and pValue is
''' inserted in its place as plain text.
''' </summary>
Public Class ParameterReplacement
    Public pName As String
    Public pValue As String
End Class
