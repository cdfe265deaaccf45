' Lets the user view and edit a database type mapping table kept in DatabaseTypeMapping.txt in the
' executable's directory, using a DevExpress grid. On load the file is read into a
' DatabaseTypesMatrix, keyed and accepted as the unchanged baseline, and ConfigureGrid then binds
' MatrixTable to the grid and attaches drop-down editors. Nav bar links save the table back to the
' file, add a database column, copy one database's rows under a new name, export to Excel, or
' restore the file from DatabaseTypeMappingORIG.txt and reload it. The shared state is m_Matrix;
' the closing, add and copy actions use MatrixTable.GetChanges to decide whether to offer a save
' first.
Option Strict On
Option Explicit On
Option Compare Binary

Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports NorteVo
Imports NorteVo.IxviVio

Public Class CopyTablesMappings

    ''' <summary>
    ''' Stays Nothing when the mapping file was missing at load; most handlers test it before use,
    ''' and ConfigureGrid expects it to be set.
    ''' </summary>
    Private m_Matrix As DatabaseTypesMatrix
    Private m_DataTypesSL As System.Collections.SortedList


#Region " Form and Grid Methods "

    ''' <summary>
    ''' Sizes the form to 90% of the primary screen, centred horizontally and placed a quarter of
    ''' the spare height from the top; on a 1920x1080 screen that gives 1728x972 at left 96, top 27.
    ''' </summary>
    Private Sub CopyTablesMappings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iWidth As Integer
        Dim iHeight As Integer

        'Size and position the form properly on the screen
        iWidth = Screen.PrimaryScreen.Bounds.Width
        iHeight = Screen.PrimaryScreen.Bounds.Height
        Me.Width = CInt(iWidth * 0.9)
        Me.Height = CInt(iHeight * 0.9)
        Me.Left = CInt((iWidth - Me.Width) / 2)
        Me.Top = CInt((iHeight - Me.Height) / 4)

        ' ReadDataTypeMatrix leaves m_Matrix Nothing when the file is missing, so the grid is only
        ' configured when a matrix was loaded.
        ReadDataTypeMatrix()
        If m_Matrix IsNot Nothing Then ConfigureGrid()

        ' An empty message hides the status panel.
        UpdateStatus("")
    End Sub

    ''' <summary>
    ''' Prompts only when GetChanges reports edits since the last load or save: Yes saves and
    ''' closes, Cancel keeps the form open, No closes and discards the edits.
    ''' </summary>
    Private Sub CopyTablesMappings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim result As NorteVo.bsMsgBox.ReturnValues
        ' Carriage return plus line feed, used twice to put a blank line before the question.
        Dim msg As String = Chr(13) & Chr(10)

        Try
            'Prompt if there are changes being made
            If Not (m_Matrix Is Nothing) Then
                If Not (m_Matrix.MatrixTable Is Nothing) Then
                    If Not (m_Matrix.MatrixTable.GetChanges Is Nothing) Then
                        result = NorteVo.Globals.bsMessageBox("Save Changes?", bsMsgBox.Buttons.YesNoCancel, bsMsgBox.MsgBoxStyle.Yes, "Save?")
                        Select Case result
                            Case NorteVo.bsMsgBox.ReturnValues.RESULT_Yes
                                Save()
                            Case NorteVo.bsMsgBox.ReturnValues.RESULT_Cancel
                                e.Cancel = True
                            Case Else
                                'Do nothing
                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            ' Reached when Save or the checks throw; answering No keeps the form open so the edits
            ' are not lost.
            result = NorteVo.Globals.bsMessageBox(ex.Message & msg & msg & "Continue with close?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.NoExclamation, "Error")
            If result = NorteVo.bsMsgBox.ReturnValues.RESULT_No Then
                e.Cancel = True
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Called at load and again after every structural change, so it rebinds the table and rebuilds
    ''' all combo editors from the current database and type lists; m_Matrix must not be Nothing.
    ''' </summary>
    Public Sub ConfigureGrid()
        Dim listStringValues As System.Collections.ArrayList = Nothing
        Dim c As GridColumn
        Dim CurrentString As String = ""

        Dim dbCombo As RepositoryItemComboBox = Nothing
        Dim TypesCombo As RepositoryItemComboBox = Nothing
        Dim YNCombo As RepositoryItemComboBox = Nothing


        'Set properties of the grid
        GridView1.OptionsBehavior.AllowAddRows = DefaultBoolean.True
        GridView1.OptionsBehavior.AllowDeleteRows = DefaultBoolean.True
        GridView1.OptionsNavigation.AutoFocusNewRow = True

        GridView1.OptionsNavigation.EnterMoveNextColumn = True
        GridView1.OptionsView.EnableAppearanceOddRow = True
        GridView1.OptionsCustomization.AllowGroup = True
        GridView1.OptionsView.ShowGroupPanel = True
        GridView1.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        GridView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        ' With auto width off, columns keep their best-fit widths and the always-visible
        ' horizontal scroll bar reaches the columns past the right edge.
        GridView1.OptionsView.ColumnAutoWidth = False
        GridView1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom

        'Set the data source for the grid
        grd.DataSource = m_Matrix.MatrixTable

        'Retrieve column info from the dataset
        GridView1.PopulateColumns()

        'Setup the drop down list for database names
        listStringValues = m_Matrix.GetSortedDatabaseList
        ' Each of these lists starts with an empty item so a cell can be set back to blank.
        If Not listStringValues Is Nothing Then
            dbCombo = New RepositoryItemComboBox
            dbCombo.Items.Clear()
            dbCombo.Items.Add("")
            For Each CurrentString In listStringValues
                dbCombo.Items.Add(CurrentString)
            Next
            ' The wheel handlers mark the event handled, so rolling the wheel over an open cell
            ' does not change its value.
            AddHandler dbCombo.MouseWheel, AddressOf dbCombo_MouseWheel
        End If

        'Setup the drop down list for data types
        listStringValues = m_Matrix.GetSortedTypesList
        If Not listStringValues Is Nothing Then
            TypesCombo = New RepositoryItemComboBox
            TypesCombo.Items.Clear()
            TypesCombo.Items.Add("")
            For Each CurrentString In listStringValues
                TypesCombo.Items.Add(CurrentString)
            Next
            AddHandler TypesCombo.MouseWheel, AddressOf TypesCombo_MouseWheel
        End If

        'Setup the drop down list for Y/N
        listStringValues = New System.Collections.ArrayList
        ' Here the blank entry is part of the list itself, so the loop below adds no extra one.
        listStringValues.Add("")
        listStringValues.Add("Y")
        listStringValues.Add("N")
        If Not listStringValues Is Nothing Then
            YNCombo = New RepositoryItemComboBox
            YNCombo.Items.Clear()
            For Each CurrentString In listStringValues
                YNCombo.Items.Add(CurrentString)
            Next
            AddHandler YNCombo.MouseWheel, AddressOf YNCombo_MouseWheel
        End If

        'Set the drop down list for the specific columns
        If Not dbCombo Is Nothing Then
            ' DBNAME and DBTYPE are both sorted ascending and pinned to the left, so rows are
            ' grouped by database and then by type as the user scrolls the per-database columns.
            GridView1.Columns("DBNAME").ColumnEdit = dbCombo
            GridView1.Columns("DBNAME").Caption = "Database"
            GridView1.Columns("DBNAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            GridView1.Columns("DBNAME").Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
        End If

        If Not TypesCombo Is Nothing Then
            GridView1.Columns("DBTYPE").ColumnEdit = TypesCombo
            GridView1.Columns("DBTYPE").Caption = "Data Type"
            GridView1.Columns("DBTYPE").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            GridView1.Columns("DBTYPE").Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
        End If

        If Not YNCombo Is Nothing Then
            ' INCLDEC and INCLSIZING share the one Y/N editor instance.
            GridView1.Columns("INCLDEC").ColumnEdit = YNCombo
            GridView1.Columns("INCLDEC").Caption = "Incl. Decimals"
            GridView1.Columns("INCLDEC").Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left

            GridView1.Columns("INCLSIZING").ColumnEdit = YNCombo
            GridView1.Columns("INCLSIZING").Caption = "Incl. Sizing"
            GridView1.Columns("INCLSIZING").Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
        End If

        ' Every column other than the four fixed ones is a per-database column whose cell holds a
        ' type name, so each gets the types combo; with no types list that editor is Nothing and
        ' the column keeps the default editor.
        For Each c In GridView1.Columns
            If c.FieldName <> "DBNAME" And c.FieldName <> "DBTYPE" And _
            c.FieldName <> "INCLSIZING" And c.FieldName <> "INCLDEC" Then
                c.ColumnEdit = TypesCombo
            End If
        Next

        'Set best fit for the columns
        GridView1.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Builds the file path from the executable's base directory, adding a backslash when it does
    ''' not end with one; on a missing file it shows a message and returns with m_Matrix Nothing,
    ''' which is how the load handler judges success.
    ''' </summary>
    Private Function ReadDataTypeMatrix() As Boolean
        Dim MatrixFileName As String
        Dim result As NorteVo.bsMsgBox.ReturnValues

        'Assume worst case
        ReadDataTypeMatrix = False
        ' Cleared first so a failed read never leaves the previous matrix in place.
        m_Matrix = Nothing

        'Initialize the default filename with the current directory of the executable
        'and the default database type mapping file name
        MatrixFileName = System.AppDomain.CurrentDomain.BaseDirectory
        If MatrixFileName(MatrixFileName.Length - 1) <> "\" Then
            MatrixFileName = MatrixFileName & "\"
        End If
        MatrixFileName = MatrixFileName & "DatabaseTypeMapping.txt"

        'First check to see if the file exists
        If System.IO.File.Exists(MatrixFileName) = False Then
            result = NorteVo.Globals.bsMessageBox("Unable to find file: " & MatrixFileName, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.NoExclamation, "Error")
            Exit Function
        End If

        m_Matrix = New DatabaseTypesMatrix(MatrixFileName)
        m_Matrix.ReadFile()
        m_Matrix.CreateMatrixTablePrimaryKey()
        ' Accepting right after reading makes the loaded rows the baseline; without it GetChanges
        ' would report the whole file as unsaved and every close would prompt.
        m_Matrix.MatrixTable.AcceptChanges()
    End Function

    ''' <summary>
    ''' The confirmation applies only when no cell editor is open; while editing, Delete goes to the
    ''' editor to remove text. Deleted rows stay pending changes until saved.
    ''' </summary>
    Private Sub grd_ProcessGridKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grd.ProcessGridKey
        Dim result As NorteVo.bsMsgBox.ReturnValues

        If e.KeyCode = Keys.Delete Then
            If GridView1.ActiveEditor IsNot Nothing Then Exit Sub
            result = NorteVo.Globals.bsMessageBox("Delete the selected rows?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Yes, "Delete?")
            If result = NorteVo.bsMsgBox.ReturnValues.RESULT_Yes Then
                Me.GridView1.DeleteSelectedRows()
            End If
        End If
    End Sub

#End Region

#Region " Handle Mouse Wheel Events "

    ''' <summary>
    ''' DevExpress raises the wheel event with DXMouseEventArgs, so the cast succeeds, and setting
    ''' Handled suppresses the combo's default wheel handling.
    ''' </summary>
    Private Sub dbCombo_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim dxArgs As DevExpress.Utils.DXMouseEventArgs = CType(e, DXMouseEventArgs)
        dxArgs.Handled = True
    End Sub

    Private Sub TypesCombo_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim dxArgs As DevExpress.Utils.DXMouseEventArgs = CType(e, DXMouseEventArgs)
        dxArgs.Handled = True
    End Sub

    Private Sub YNCombo_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim dxArgs As DevExpress.Utils.DXMouseEventArgs = CType(e, DXMouseEventArgs)
        dxArgs.Handled = True
    End Sub

#End Region

#Region " Status Bar / Panel Methods "

    ''' <summary>
    ''' A Nothing or blank message hides the panel; anything else is shown. Errors are swallowed,
    ''' and DoEvents in Finally repaints at once so the text shows before a following blocking step.
    ''' </summary>
    Public Sub UpdateStatus(ByVal msg As String)
        Try
            If msg Is Nothing Then msg = ""
            If msg.Trim = "" Then
                MessagePanel.Visible = False
            Else
                lblMessage.Text = msg
                MessagePanel.Visible = True
            End If
        Catch ex As Exception

        Finally
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub

#End Region

#Region " Handle NavBar Events "

    Private Sub nbSave_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbSave.LinkClicked
        Try

            ' The status is shown before the save and cleared in Finally whether or not the save
            ' throws.
            UpdateStatus("Saving...")
            Save()

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.NoExclamation, "Error")
        Finally
            UpdateStatus("")
        End Try
    End Sub

    ''' <summary>
    ''' WriteFile runs before AcceptChanges, so if writing throws the edits remain pending and the
    ''' closing prompt still appears. The sleep blocks the UI thread for half a second after each
    ''' save, including saves from the closing and structural-change prompts.
    ''' </summary>
    Public Sub Save()
        'Save the data back to the file
        m_Matrix.WriteFile()
        m_Matrix.MatrixTable.AcceptChanges()
        Threading.Thread.Sleep(500)
    End Sub

    ''' <summary>
    ''' Adds a new database as both a column and a row: the row gets DBTYPE VARCHAR, N for both Y/N
    ''' flags and VARCHAR in its own column, and the grid is then rebuilt so the new column appears.
    ''' </summary>
    Private Sub nbNew_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbNew.LinkClicked
        Dim dc As DataColumn = Nothing
        Dim dr As DataRow = Nothing

        If Not m_Matrix Is Nothing Then
            If Not m_Matrix.MatrixTable Is Nothing Then
                'Prompt/save for this structural change
                If Not (m_Matrix.MatrixTable.GetChanges Is Nothing) Then
                    ' Answering No still allows the change; earlier edits then stay pending along
                    ' with the new column and row until the next save.
                    If NorteVo.Globals.bsMessageBox("Save Changes before making this structural change?", bsMsgBox.Buttons.YesNo, _
                    bsMsgBox.MsgBoxStyle.Yes, "Save?") = NorteVo.bsMsgBox.ReturnValues.RESULT_Yes Then
                        Save()
                    End If
                End If

                'Present UI to the user to gather user input for adding a new database
                Dim NewDB As New GetFavoriteDBName
                NewDB.ShowDialog()
                If NewDB.Status = True Then
                    Try
                        UpdateStatus("Updating...")

                        'Update the in-memory data table
                        dc = New DataColumn(NewDB.FavoriteDbName, GetType(String))
                        m_Matrix.MatrixTable.Columns.Add(dc)
                        dr = m_Matrix.MatrixTable.NewRow
                        dr("DBNAME") = NewDB.FavoriteDbName
                        dr("DBTYPE") = "VARCHAR"
                        dr("INCLDEC") = "N"
                        dr("INCLSIZING") = "N"
                        dr(NewDB.FavoriteDbName) = "VARCHAR"
                        m_Matrix.MatrixTable.Rows.Add(dr)

                        'Update the screen
                        grd.RefreshDataSource()

                        'Reconfigure the grid
                        ConfigureGrid()

                    Catch ex As Exception
                        NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.NoExclamation, "Error")
                    Finally
                        UpdateStatus("")
                    End Try
                End If
            End If
        End If

    End Sub

    Private Sub nbExportToExcel_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbExportToExcel.LinkClicked
        Dim msg As String
        Dim SaveDialog As New System.Windows.Forms.SaveFileDialog
        Dim FileName As String
        Dim FilterString As String
        Dim result As NorteVo.bsMsgBox.ReturnValues

        'Initialize defaults
        FilterString = ""
        FileName = ""

        ' The first filter entry, .xls, is preselected by FilterIndex 1.
        FilterString = "XLS Files (*.xls)|*.xls|All files (*.*)|*.*"

        Try
            SaveDialog.Filter = FilterString
            SaveDialog.FilterIndex = 1
            SaveDialog.RestoreDirectory = True

            If SaveDialog.ShowDialog() = DialogResult.OK Then
                Application.DoEvents()
                FileName = SaveDialog.FileName
                If FileName Is Nothing Then FileName = ""
                ' A blank name skips the export without a message.
                If (FileName.Trim <> "") Then
                    ExportDataTableToExcel(FileName)
                End If
            End If

        Catch ex As Exception
            ' Errors from the export, rethrown by ExportDataTableToExcel, are formatted here
            ' before being shown.
            msg = Globals.ProcessException(ex, "Export Data")
            result = NorteVo.Globals.bsMessageBox(msg, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.NoExclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Shows a wait cursor while the whole MatrixTable is written to a sheet named Mappings, and
    ''' restores the default cursor whether the export succeeds or throws.
    ''' </summary>
    Private Sub ExportDataTableToExcel(ByVal FileName As String)
        Dim oExcelHelper As NorteVo.ExcelHelper

        Try
            Me.Cursor = Cursors.WaitCursor
            oExcelHelper = New NorteVo.ExcelHelper
            oExcelHelper.ExportDataTableToExcel(m_Matrix.MatrixTable, FileName, "Mappings", True)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Throw ex
        Finally
            Me.Cursor = Cursors.Default
            oExcelHelper = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Asks whether to open the file and, on Yes, starts it without waiting; any failure to start
    ''' it is ignored.
    ''' </summary>
    Private Sub OpenExportedFile(ByVal FileName As String)
        Dim result As NorteVo.bsMsgBox.ReturnValues
        Dim oProcess As ELDENIAProcess
        Dim ex As Exception

        result = NorteVo.Globals.bsMessageBox("File created! " & Chr(13) & Chr(10) & Chr(13) & _
            Chr(10) & "Would you like to open the file?" & Chr(13) & Chr(10), bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.OkCancel, "Export")
        If result = NorteVo.bsMsgBox.ReturnValues.RESULT_Yes Then
            Try
                oProcess = New NorteVo.IxviVio.RSIProcess(FileName, "")
                oProcess.RunNoWait()
                oProcess = Nothing
            Catch ex
                'eat the exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Replaces the mapping file with the factory copy and reloads it; unsaved edits are dropped
    ''' without a save prompt, as the warning text says.
    ''' </summary>
    Private Sub nbRevertToFactorySettings_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) _
    Handles nbRevertToFactorySettings.LinkClicked
        Dim msg As String
        Dim msg2 As String = Chr(13) & Chr(10)
        Dim result As NorteVo.bsMsgBox.ReturnValues

        msg = ""
        If m_Matrix IsNot Nothing Then
            msg = ""
            msg = msg & "Revert to Factory Settings?" & msg2 & msg2
            msg = msg & "NOTE: You will lose any changes you have made and all of the original settings will be replaced"
            result = NorteVo.Globals.bsMessageBox(msg, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.NoExclamation, "Are you sure?")
            If result = NorteVo.bsMsgBox.ReturnValues.RESULT_Yes Then
                Try
                    'Update the status line
                    UpdateStatus("Loading...")

                    'Load the table definition in the background
                    If RevertToFactoryDefaultMatrix() = True Then
                        ' The copied factory file is read back as at load, key and baseline
                        ' included, before the grid is rebuilt from it.
                        ReadDataTypeMatrix()

                        'Reconfigure the grid and display the data
                        ConfigureGrid()

                        'Update the display
                        grd.RefreshDataSource()
                    End If
                Catch ex As Exception
                    result = NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.NoExclamation, "Error")
                Finally
                    ' Runs after success or failure, so the Loading message never stays on screen.
                    UpdateStatus("")
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns False only when the factory file is missing; otherwise the copy either overwrites
    ''' the current file or throws to the caller, which shows the error.
    ''' </summary>
    Public Function RevertToFactoryDefaultMatrix() As Boolean
        Dim bReturnValue As Boolean
        Dim DefaultFile As String
        Dim CurrentFile As String

        'Initialize
        bReturnValue = True

        'Build file names
        DefaultFile = System.AppDomain.CurrentDomain.BaseDirectory
        If DefaultFile(DefaultFile.Length - 1) <> "\" Then DefaultFile = DefaultFile & "\"
        ' The check comes first so nothing is deleted when there is no factory file to restore
        ' from.
        If System.IO.File.Exists(DefaultFile & "DatabaseTypeMappingORIG.txt") = False Then
            NorteVo.Globals.bsMessageBox("Unable to revert back to factory settings.  The factory default file is missing", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.NoExclamation, "Error")
            bReturnValue = False
            Return bReturnValue
        End If
        CurrentFile = DefaultFile & "DatabaseTypeMapping.txt"

        'Delete the current file
        If IO.File.Exists(CurrentFile) = True Then
            Try
                IO.File.Delete(CurrentFile)
            Catch ex As Exception
                'Eat the exception.  If we can't delete it (maybe its locked/opened by user...which is a design flaw)
                'The copy will fail and everything will remain the same as it was before the call
            End Try
        End If

        'Copy the original file to be the current file
        IO.File.Copy(DefaultFile & "DatabaseTypeMappingORIG.txt", CurrentFile, True)

        Return bReturnValue
    End Function

    ''' <summary>
    ''' Duplicates every row of the chosen source database under the target name. For source SRC and
    ''' target dst, a column DST is added if absent, and a row DBNAME SRC, DBTYPE NUMBER, SRC NUMBER
    ''' yields DBNAME DST, DBTYPE NUMBER, SRC NUMBER, DST NUMBER.
    ''' </summary>
    Private Sub nbCopyDb_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles nbCopyDb.LinkClicked
        Dim sl As System.Collections.ArrayList = Nothing
        Dim c As CopyTablesGetCopyDatabaseInfo = Nothing
        Dim dataType As String = ""
        Dim col As DataColumn
        Dim row As DataRow
        Dim result As NorteVo.bsMsgBox.ReturnValues
        Dim fromDB As String = ""
        Dim toDB As String = ""
        Dim newrow As DataRow = Nothing
        Dim newcol As DataColumn = Nothing
        Dim sourceDB As String = ""
        ' New rows are collected here and added after the scan, because adding to Rows while For
        ' Each walks it would throw.
        Dim newrows As New System.Collections.ArrayList
        Dim bDbColExists As Boolean = False

        'Make sure the changes are saved
        If m_Matrix IsNot Nothing AndAlso m_Matrix.MatrixTable IsNot Nothing AndAlso Not (m_Matrix.MatrixTable.GetChanges Is Nothing) Then
            'Prompt/save for this structural change
            If NorteVo.Globals.bsMessageBox("Save Changes before making this structural change?", bsMsgBox.Buttons.YesNo, _
            bsMsgBox.MsgBoxStyle.Yes, "Save?") = NorteVo.bsMsgBox.ReturnValues.RESULT_Yes Then
                Save()
            End If
        End If

        Try
            'Get a list of current databases
            If Not m_Matrix Is Nothing Then
                If Not m_Matrix.MatrixTable Is Nothing Then
                    sl = m_Matrix.GetSortedDatabaseList()

                    'Prompt the user for information
                    c = New CopyTablesGetCopyDatabaseInfo(sl)
                    c.ShowDialog()

                    'Get user input
                    If c.Status = True Then
                        fromDB = c.FromDatabase
                        toDB = c.ToDatabase

                        'Add a new column if necessary
                        'Check to see if the DB name column already exists
                        For Each col In m_Matrix.MatrixTable.Columns
                            ' Both names are upper-cased, so a column counts as existing whatever
                            ' case it was added with.
                            If col.ColumnName.ToUpper = toDB.ToUpper Then bDbColExists = True
                        Next
                        If bDbColExists = False Then
                            ' The target is stored upper-cased as both column name and DBNAME,
                            ' whatever case the user typed.
                            newcol = New DataColumn(toDB.ToUpper, GetType(String))
                            m_Matrix.MatrixTable.Columns.Add(newcol)
                        End If

                        'Insert a row for this new database definition
                        For Each row In m_Matrix.MatrixTable.Rows
                            sourceDB = ""
                            ' A DBNULL or missing DBNAME becomes an empty string, so such rows
                            ' match only an empty source name.
                            If Not IsDBNull(row.Item("DBNAME")) Then sourceDB = CType(row.Item("DBNAME"), String)
                            If sourceDB Is Nothing Then sourceDB = ""
                            ' Source names match ignoring case, so "src" picks up rows stored as
                            ' "SRC".
                            If sourceDB.ToUpper = fromDB.ToUpper Then
                                newrow = m_Matrix.MatrixTable.NewRow
                                newrow.Item("DBNAME") = toDB.ToUpper
                                For Each col In m_Matrix.MatrixTable.Columns
                                    ' Copies every value of the source row except DBNAME, already
                                    ' set, and the target's own column, filled in just below.
                                    If col.ColumnName <> "DBNAME" And col.ColumnName.ToUpper <> toDB.ToUpper Then
                                        dataType = ""
                                        If Not IsDBNull(row.Item(col.ColumnName)) Then dataType = CType(row.Item(col.ColumnName), String)
                                        newrow(col.ColumnName) = dataType
                                    End If

                                    ' The target column takes the row's own DBTYPE, so each type
                                    ' maps to itself in the new database.
                                    If col.ColumnName.ToUpper = toDB.ToUpper Then
                                        dataType = ""
                                        If Not IsDBNull(row.Item("DBTYPE")) Then dataType = CType(row.Item("DBTYPE"), String)
                                        newrow(col.ColumnName) = dataType
                                    End If
                                Next
                                newrows.Add(newrow)
                            End If
                        Next

                        'Add the new rows
                        For Each row In newrows
                            ' If the table rejects a row here, the rows before it stay added and
                            ' the error is shown by the Catch below.
                            m_Matrix.MatrixTable.Rows.Add(row)
                        Next

                        ' The refresh and rebuild make the added column appear with the types
                        ' editor.
                        grd.RefreshDataSource()
                        ConfigureGrid()
                    End If
                End If
            End If

        Catch ex As Exception
            result = NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.NoExclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Closing passes through the FormClosing handler, so unsaved edits still raise the save
    ''' prompt.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

#End Region

End Class
