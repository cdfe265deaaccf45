' Shows the editors shared with the current user in a grid, and lets the user run, create, edit,
' delete, print and export them. LoadGrid rebuilds the grid's table from a web service call when
' the control loads, on refresh, and after every create, edit or delete dialog or delete attempt.
' Running an editor does not open it here; it raises RunEditor with the focused row's id and
' location for the host to handle. The admin flag passed to the constructor hides the admin nav
' bar for non-admins, and the context menu re-applies the same split each time it opens.
Imports DevExpress.XtraPrinting

Public Class GenericEditorManagement
    Private m_WebServiceURL As String
    Private m_Timeout As Integer
    Private m_AppSeparator As String
    Private ws As LanreVex.LanreVexWebServices
    ''' <summary>
    ''' Backing table for the grid; BuildTable replaces it with a new empty instance on every load,
    ''' so rows never pile up across reloads.
    ''' </summary>
    Private m_EditorsDT As DataTable 'used for grid
    Private m_CurrentUserId As Integer
    Private m_CurrentUserName As String
    Private m_IsSysAdmin As Boolean
    ''' <summary>
    ''' Raised from the grid double-click or the Open menu item with the focused row's EDITOR_ID and
    ''' full LOCATION path.
    ''' </summary>
    Public Event RunEditor(ByVal EditorId As Integer, ByVal EditorPath As String)

    Public Sub New(ByVal WebServiceURL As String, ByVal TimeoutInSeconds As Integer, ByVal AppSeparator As String, ByVal CurrentUserId As Integer, ByVal CurrentUserName As String, ByVal IsSysAdmin As Boolean)

        InitializeComponent()

        m_WebServiceURL = WebServiceURL
        m_Timeout = TimeoutInSeconds
        ' Timeouts under 60 seconds are raised to 60, e.g. 30 becomes 60 while 120 stays 120.
        If m_Timeout < 60 Then m_Timeout = 60
        m_AppSeparator = AppSeparator
        m_CurrentUserId = CurrentUserId
        m_CurrentUserName = CurrentUserName
        m_IsSysAdmin = IsSysAdmin

        ' Cleared here so the label stays blank unless SetVersion later receives a non-blank
        ' value.
        siVersion.Text = ""

        ' Non-admins lose the admin nav bar and its splitter; ContextMenuStrip1_Opening hides the
        ' matching menu items for them.
        If Not m_IsSysAdmin Then
            SysAdminNavBar.Visible = False
            SplitterControl1.Visible = False
        End If

    End Sub

    Private Sub GenericEditorManagement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadGrid()
    End Sub
    Public Sub SetVersion(ByVal version As String)
        ' A null or all-blank version leaves the label unchanged rather than showing "Version: "
        ' with nothing after it.
        If version Is Nothing Then version = ""
        If version.Trim <> "" Then
            Me.siVersion.Text = "Version: " & version
        End If
    End Sub

    Private Sub LoadGrid()
        Dim strLocation As String = ""
        Dim strEditorId As String = ""

        Dim oEditorShareJoinRows As DataRow = Nothing
        Dim oNDT As DataRow = Nothing

        Dim ds As DataSet
        Dim strError As String

        Try
            Cursor = Cursors.WaitCursor

            ' The table is rebuilt before the service check so that, even when validation fails
            ' and the sub exits early, the Finally block binds an empty table instead of stale
            ' rows.
            BuildTable()

            If Not ValidateWebServices() Then
                Cursor = Cursors.Default
                Exit Sub
            End If

            ' The result table's name tells a data result ("EDITORSHARES") apart from an error
            ' result ("ERRORS"); any other name adds no rows and shows no message.
            ds = ws.GetEditorSharesBySharedWith(Me.m_CurrentUserName, NorteVo.Globals.GenCert("GetEditorSharesBySharedWith"))
            If Not ds Is Nothing AndAlso Not ds.Tables Is Nothing Then
                If ds.Tables(0).TableName = "EDITORSHARES" Then
                    For Each oEditorShareJoinRows In ds.Tables(0).Rows
                        strEditorId = ""
                        oNDT = m_EditorsDT.NewRow
                        ' Every row gets the first image from GridImages as its icon.
                        oNDT.Item("IMAGEICON") = Me.GridImages.Images.Item(0)
                        If Not IsDBNull(oEditorShareJoinRows("EDITOR_ID")) Then
                            oNDT.Item("EDITOR_ID") = oEditorShareJoinRows("EDITOR_ID")
                            strEditorId = oEditorShareJoinRows("EDITOR_ID").ToString
                        End If
                        If Not IsDBNull(oEditorShareJoinRows("LOCATION")) Then
                            strLocation = oEditorShareJoinRows("LOCATION")
                            ' The editor name is the file name without folder or extension, with a
                            ' trailing "_" plus the id removed; e.g. LOCATION "Orders_42.xml" with
                            ' EDITOR_ID 42 gives "Orders_42" and then "Orders".
                            strLocation = IO.Path.GetFileNameWithoutExtension(strLocation)
                            ' If EDITOR_ID is null, strEditorId is empty and only a trailing
                            ' underscore in the name is removed.
                            If strLocation.EndsWith("_" & strEditorId) Then strLocation = strLocation.Substring(0, strLocation.Length - strEditorId.Length - 1)
                            oNDT.Item("EDITOR_NAME") = strLocation
                        End If
                        If Not IsDBNull(oEditorShareJoinRows("LOCATION")) Then
                            oNDT.Item("LOCATION") = oEditorShareJoinRows("LOCATION")
                        End If

                        If Not IsDBNull(oEditorShareJoinRows("DESCRIPTION")) Then
                            oNDT.Item("DESCRIPTION") = oEditorShareJoinRows("DESCRIPTION")
                        End If

                        ' A null, empty or whitespace-only group name is stored as "Default", so
                        ' every row lands in a named group.
                        If Not IsDBNull(oEditorShareJoinRows("GROUP_NAME")) Then
                            strLocation = oEditorShareJoinRows("GROUP_NAME")
                            If strLocation Is Nothing Then strLocation = ""
                            If strLocation.Trim = "" Then strLocation = "Default"
                            oNDT.Item("GROUP_NAME") = strLocation
                        Else
                            oNDT.Item("GROUP_NAME") = "Default"
                        End If
                        m_EditorsDT.Rows.Add(oNDT)
                    Next
                ElseIf ds.Tables(0).TableName = "ERRORS" Then
                    ' For an error result, only the first cell of the first row is read as the
                    ' message, and a blank message is not shown.
                    If Not IsDBNull(ds.Tables(0).Rows(0).Item(0)) Then
                        strError = ds.Tables(0).Rows(0).Item(0)
                        If strError Is Nothing Then strError = ""
                        If strError.Trim <> "" Then
                            Cursor = Cursors.Default
                            NorteVo.Globals.bsMessageBox(strError, , , "Error")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' The cursor is reset before the message box so the wait cursor does not stay up while
            ' the user reads the error.
            Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            ' Runs on success, on error and on the early exit, so the grid is always rebound to
            ' whatever m_EditorsDT holds at that point.
            Me.Cursor = Cursors.Default
            grd.DataSource = m_EditorsDT
            grd.RefreshDataSource()
        End Try

    End Sub

    Private Sub grd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.DoubleClick
        Dim strPath As String = ""
        Dim intEditorId As Integer = 0
        Dim strEditorName As String = ""
        Try
            ' Both values come from the focused row, so a double-click acts on the focused row,
            ' not on the cell under the pointer.
            strPath = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "LOCATION")
            intEditorId = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "EDITOR_ID")
            ' A null location is treated as "no editor selected" and shows a warning instead of
            ' raising the event.
            If strPath IsNot Nothing Then
                RaiseEvent RunEditor(intEditorId, strPath)
            Else
                NorteVo.Globals.bsMessageBox("Please select an Editor to run", , , "Warning")
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Column names here must match the names LoadGrid fills and the handlers read back (LOCATION,
    ''' EDITOR_ID) through GridView1.
    ''' </summary>
    Private Sub BuildTable()
        Dim dc As DataColumn = Nothing
        m_EditorsDT = Nothing
        m_EditorsDT = New DataTable

        dc = New DataColumn("IMAGEICON", GetType(System.Drawing.Image))
        m_EditorsDT.Columns.Add(dc)

        dc = New DataColumn("EDITOR_ID", GetType(Integer))
        m_EditorsDT.Columns.Add(dc)

        dc = New DataColumn("EDITOR_NAME", GetType(String))
        m_EditorsDT.Columns.Add(dc)

        dc = New DataColumn("DESCRIPTION", GetType(String))
        m_EditorsDT.Columns.Add(dc)

        dc = New DataColumn("LOCATION", GetType(String))
        m_EditorsDT.Columns.Add(dc)

        dc = New DataColumn("GROUP_NAME", GetType(String))
        m_EditorsDT.Columns.Add(dc)

    End Sub

    Private Function ValidateWebServices() As Boolean
        ' Passes ws, URL and timeout to the shared check; LoadGrid and the delete handler call
        ' this before using ws.
        Return Globals.ValidateWebServiceConnection(ws, m_WebServiceURL, m_Timeout, True)
    End Function

    ''' <summary>
    ''' Builds a print document from the grid, then either shows a preview or prints directly;
    ''' nothing happens when the grid reports printing is unavailable.
    ''' </summary>
    Public Sub Print(ByVal Preview As Boolean)
        Dim compLink As PrintableComponentLink = Nothing
        Dim ps As PrintingSystem = Nothing
        Try
            ps = New PrintingSystem
            compLink = New PrintableComponentLink
            compLink.PrintingSystem = ps
            compLink.Component = grd
            compLink.CreateDocument()
            If Preview Then
                If grd.IsPrintingAvailable Then
                    compLink.ShowPreviewDialog()
                End If
            Else
                If grd.IsPrintingAvailable Then
                    ps.Print()
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            ' Both printing objects are disposed in Finally so they are released even when
            ' building or printing fails.
            If compLink IsNot Nothing Then compLink.Dispose()
            If ps IsNot Nothing Then ps.Dispose()

        End Try
    End Sub

    Private Sub nbNew_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbNew.LinkClicked
        Dim frm As GenericEditorConfiguration = Nothing
        ' Left as Nothing and typed as the config class, so the constructor overload that takes a
        ' config object is chosen, unlike Edit, which passes a location string.
        Dim oCurrentRow As BrasaZa.GenericTableEditorConfig = Nothing

        Try
            frm = New GenericEditorConfiguration(oCurrentRow, m_WebServiceURL, m_AppSeparator, m_Timeout, m_CurrentUserId, m_CurrentUserName)
            frm.ShowDialog()
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            If frm IsNot Nothing Then frm.Dispose()
            ' The grid reloads after the dialog closes whatever its outcome, so a newly saved
            ' editor shows up without a manual refresh.
            LoadGrid()
        End Try
    End Sub

    Private Sub nbEdit_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbEdit.LinkClicked
        Dim strLocation As String
        Dim frm As GenericEditorConfiguration = Nothing

        Try
            strLocation = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "LOCATION")
            ' With no location on the focused row no dialog opens, but Finally still reloads the
            ' grid.
            If strLocation IsNot Nothing Then
                frm = New GenericEditorConfiguration(strLocation, m_WebServiceURL, m_AppSeparator, m_Timeout, m_CurrentUserId, m_CurrentUserName)
                frm.ShowDialog()
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            If frm IsNot Nothing Then frm.Dispose()
            LoadGrid()
        End Try
    End Sub


    Private Sub nbRefreshGrid_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbRefreshGrid.LinkClicked
        LoadGrid()
    End Sub

    Private Sub nbDeleteGroup_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbDeleteGroup.LinkClicked
        Dim strLocation As String = ""
        Dim intEditorId As Integer = 0
        Dim strEditorName As String = ""

        Try
            If Not ValidateWebServices() Then Exit Sub

            strLocation = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "LOCATION")
            ' The display name is stripped of "_id" the same way LoadGrid derives EDITOR_NAME, so
            ' the confirmation shows the name seen in the grid.
            intEditorId = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, "EDITOR_ID")
            If strLocation IsNot Nothing Then
                strEditorName = IO.Path.GetFileNameWithoutExtension(strLocation)
                If strEditorName.EndsWith("_" & intEditorId.ToString) Then strEditorName = strEditorName.Substring(0, strEditorName.Length - intEditorId.ToString.Length - 1)

                If NorteVo.Globals.bsMessageBox("Are you sure you want to completely delete " & strEditorName & "?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Are you sure?") = NorteVo.bsMsgBox.ReturnValues.Yes Then
                    ' The editor is deleted first and its share records second; if the first call
                    ' throws, the second never runs and the error is shown.
                    Me.ws.DeleteEditor(intEditorId, strLocation, NorteVo.Globals.GenCert("DeleteEditor"))
                    Me.ws.DeleteEditorShareRecords(intEditorId, NorteVo.Globals.GenCert("DeleteEditorShareRecords"))
                End If
            Else
                NorteVo.Globals.bsMessageBox("Please select an Editor to delete", , , "Warning")
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            ' Reloads after a confirmed, cancelled or failed delete alike.
            LoadGrid()
        End Try
    End Sub

    Private Sub nbPrint_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbPrint.LinkClicked
        Print(True)
    End Sub

    Private Sub nbExportToExcel_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbExportToExcel.LinkClicked
        Dim strError As String
        Dim saveFileDialog1 As New SaveFileDialog()

        Dim FileType As String = ""
        Dim FileName As String = ""
        Dim FileExt As String = ""
        Dim bSaved As Boolean = False
        Dim r As NorteVo.IxviVio.RSIProcess
        Dim strSpace As String = vbCrLf

        FileType = "XLS Files (*.xls)|*.xls|XLSX Files (*.xlsx)|*.xlsx|All files (*.*)|*.*"

        Try
            saveFileDialog1.Filter = FileType
            ' Filter index 1 preselects the .xls entry in the save dialog.
            saveFileDialog1.FilterIndex = 1
            saveFileDialog1.RestoreDirectory = True

            If saveFileDialog1.ShowDialog() = DialogResult.OK Then
                Application.DoEvents()
                FileName = saveFileDialog1.FileName
                If FileName Is Nothing Then FileName = ""
                If FileName.Trim <> "" Then
                    ' GetExtension returns the dot-prefixed extension, upper-cased next, so
                    ' ".xlsx" matches ".XLSX"; a name with no extension or another extension (say
                    ' ".csv" under All files) matches no case, writes nothing and shows no prompt.
                    FileExt = System.IO.Path.GetExtension(FileName)
                    If FileExt Is Nothing Then FileExt = ".XLS"
                    FileExt = FileExt.ToUpper
                    Select Case FileExt
                        Case ".XLS", "XLS"
                            grd.ExportToXls(FileName)
                            bSaved = True
                        Case ".XLSX", "XLSX"
                            grd.ExportToXlsx(FileName)
                            bSaved = True
                    End Select
                End If
            End If

            Application.DoEvents()
            ' The open prompt appears only after one of the two export calls has returned.
            If bSaved Then
                If NorteVo.Globals.bsMessageBox("Export has completed!" & strSpace & strSpace & "Would you like to open the file?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Question, "Export") = NorteVo.bsMsgBox.ReturnValues.Yes Then
                    Try
                        r = New NorteVo.IxviVio.RSIProcess(FileName, "")
                        r.RunNoWait()
                        ' Failures while opening the exported file are swallowed so the completed
                        ' export is not followed by an error message.
                        r = Nothing
                    Catch ex As Exception

                    End Try
                End If
            End If
        Catch ex As Exception
            ' Export errors go through ProcessException with the "Export Data" context before
            ' being shown.
            strError = BrasaZa.Globals.ProcessException(ex, "Export Data")
            NorteVo.Globals.bsMessageBox(strError, , , "Error")

        End Try
    End Sub


    Private Sub mnuOpenEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenEditor.Click
        ' Menu items reuse the nav bar and double-click handlers; passing Nothing as event args is
        ' fine because none of those handlers reads e.
        grd_DoubleClick(sender, e)
    End Sub

    Private Sub mnuRefreshGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefreshGrid.Click
        nbRefreshGrid_LinkClicked(sender, Nothing)
    End Sub
    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        nbNew_LinkClicked(sender, Nothing)
    End Sub

    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        nbEdit_LinkClicked(sender, Nothing)
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        nbPrint_LinkClicked(sender, Nothing)
    End Sub

    Private Sub mnuExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportToExcel.Click
        nbExportToExcel_LinkClicked(sender, Nothing)
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        nbDeleteGroup_LinkClicked(sender, Nothing)
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Visibility is set on every opening from the flag fixed in the constructor; non-admins
        ' keep only Open and Refresh, and all four separators are hidden with the rest.
        If m_IsSysAdmin Then
            mnuOpenEditor.Visible = True
            mnuRefreshGrid.Visible = True
            mnuNew.Visible = True
            mnuEdit.Visible = True
            mnuPrint.Visible = True
            mnuExportToExcel.Visible = True
            mnuDelete.Visible = True
            MenuLine1.Visible = True
            MenuLine2.Visible = True
            MenuLine3.Visible = True
            MenuLine4.Visible = True
        Else
            mnuOpenEditor.Visible = True
            mnuRefreshGrid.Visible = True
            mnuNew.Visible = False
            mnuEdit.Visible = False
            mnuPrint.Visible = False
            mnuExportToExcel.Visible = False
            mnuDelete.Visible = False
            MenuLine1.Visible = False
            MenuLine2.Visible = False
            MenuLine3.Visible = False
            MenuLine4.Visible = False
        End If
    End Sub

End Class
