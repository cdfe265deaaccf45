''' <summary>
''' Lists held VMI loads, one grid row per distinct load, receive date, customer and file in
''' VMI_HOLD_DETAIL, and deletes the rows the user selects. The constructor stores the database
''' instance, and the form's Load handler and every delete pass refill the grid through LoadGrid.
''' Removing loads runs, for each selected row, a detail delete and then, if that reported no error,
''' a header delete. It builds a text log that is shown in a dialog at the end, while UpdatePercent
''' drives a progress bar.
''' </summary>
Public Class VMIRemoveLoads
    ''' <summary>
    ''' Database wrapper supplied by the caller through the constructor and used for every query and
    ''' delete on this form.
    ''' </summary>
    Dim dbi As BrasaZa.DatabaseClasses.DBInstance
    ''' <summary>
    ''' Last result of the grid query, kept as a field so that LoadGrid's Finally block can bind it
    ''' after the Try has ended.
    ''' </summary>
    Dim dt As DataTable

    Public Sub New(ByRef DBInstancePtr As BrasaZa.DatabaseClasses.DBInstance)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dbi = DBInstancePtr
    End Sub

    Private Sub VMIRemoveLoads_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Warns when there is no connection; LoadGrid itself runs its query only while IsConnected
        ' is true.
        If dbi.IsConnected = False Then
            NorteVo.Globals.bsMessageBox("Database is reporting as Not Connected", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
            Me.Close()
        End If
        LoadGrid()
    End Sub

    Private Sub LoadGrid()
        Dim sSQL As String = ""
        Dim sErr As String = ""
        Try
            Cursor = Cursors.WaitCursor
            If dbi.IsConnected Then

                ' Detail
                sSQL = "SELECT LOAD_ID, REC_DATE, CUSTOMER_ID, FILENAME FROM VMI_HOLD_DETAIL GROUP BY LOAD_ID, REC_DATE, CUSTOMER_ID, FILENAME"
                ' The code treats sErr as the returned error text, so a non-blank value is shown
                ' to the user instead of being ignored.
                dt = dbi.RunQuery(sSQL, 180, sErr)
                If sErr Is Nothing Then sErr = ""
                If sErr.Trim <> "" Then
                    Cursor = Cursors.Default
                    NorteVo.Globals.bsMessageBox(sErr, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                End If

            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Try
                ' Binding sits in Finally so the grid is refreshed and the cursor restored even
                ' after a query error, and any binding exception is discarded.
                grd.DataSource = dt
                grd.RefreshDataSource()
            Catch ex As Exception
            Finally
                Cursor = Cursors.Default
            End Try

        End Try
    End Sub
    Private Sub UpdatePercent(ByVal pct As Integer)
        ' Zero hides the bar, which is how the delete handler clears it when it finishes.
        If pct = 0 Then
            pg.Visible = False
        Else
            pg.Visible = True
            pg.EditValue = pct
        End If
        ' Lets the form repaint the bar while the delete loop keeps the UI thread busy.
        Application.DoEvents()
    End Sub
    Private Sub btnRemoveLoads_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveLoads.Click
        Dim sSQL As String = ""
        Dim sErr As String = ""
        Dim r, iid As Integer
        Dim sCustomer, sFileName As String
        Dim bAbortDelete As Boolean
        Dim iRowsAffected As Integer
        Dim sMessage As String = ""
        Dim bFound As Boolean = False
        Dim sCRLF As String = vbCrLf

        Try
            ' Only an explicit No cancels; any other return value proceeds with the delete.
            If NorteVo.Globals.bsMessageBox("Please confirm" & sCRLF & sCRLF & _
                                             "Once you delete this data, it is gone forever and must be reloaded" & sCRLF & sCRLF & _
                                             "Delete the selected loads?", NorteVo.bsMsgBox.Buttons.YesNo, _
                                             NorteVo.bsMsgBox.MsgBoxStyle.Question, "Delete?") = NorteVo.bsMsgBox.ReturnValues.bmrNo Then Exit Sub

            Cursor = Cursors.WaitCursor
            ' Handles of the selected grid rows; when nothing is selected the handler skips the
            ' loop and only reloads the grid in Finally.
            Dim rr() As Integer = GridView1.GetSelectedRows
            If rr IsNot Nothing AndAlso rr.GetUpperBound(0) >= 0 Then
                Dim rec As Integer = (rr.GetUpperBound(0)) + 1
                Dim idx As Integer = 0
                sMessage = ""
                UpdatePercent(10)
                For r = 0 To rr.GetUpperBound(0)
                    Dim x As Integer = rr(r)
                    If IsDBNull(GridView1.GetRowCellValue(x, "LOAD_ID")) = False Then
                        iid = GridView1.GetRowCellValue(x, "LOAD_ID")
                    Else
                        ' A null load id becomes -1, which fails the check below, so the row is
                        ' skipped but still advances the progress bar.
                        iid = -1
                    End If

                    If IsDBNull(GridView1.GetRowCellValue(x, "CUSTOMER_ID")) = False Then
                        sCustomer = GridView1.GetRowCellValue(x, "CUSTOMER_ID")
                        If sCustomer Is Nothing Then sCustomer = ""
                    Else
                        sCustomer = ""
                    End If

                    If IsDBNull(GridView1.GetRowCellValue(x, "FILENAME")) = False Then
                        sFileName = GridView1.GetRowCellValue(x, "FILENAME")
                        If sFileName Is Nothing Then sFileName = ""
                    Else
                        sFileName = ""
                    End If

                    ' A row is deleted only with a non-negative load id and a non-blank customer
                    ' and file name.
                    If iid >= 0 AndAlso sCustomer.Trim <> "" AndAlso sFileName.Trim <> "" Then

                        ' Reset for each row so that a failed detail delete on one row does not
                        ' suppress the header delete of later rows.
                        bAbortDelete = False

                        sSQL = ""
                        ' The filter omits REC_DATE, so every receive date for this load, customer
                        ' and file is removed, not just the one shown in the row.
                        sSQL &= "DELETE FROM VMI_HOLD_DETAIL WHERE "
                        sSQL &= "LOAD_ID = " & iid.ToString & " AND "
                        ' Embedded apostrophes are doubled for the SQL string literal, so O'Neil
                        ' becomes O''Neil.
                        sSQL &= "CUSTOMER_ID = '" & sCustomer.Replace("'", "''") & "' AND "
                        sSQL &= "FILENAME = '" & sFileName.Replace("'", "''") & "'"
                        iRowsAffected = dbi.RunNonQuery(dbi.DBConnectionObject, sSQL, 180, sErr)

                        ' The padded labels line up because the log is shown in a fixed-width
                        ' font.
                        sMessage &= "Load Id:  " & iid.ToString & sCRLF
                        sMessage &= "Customer: " & sCustomer & sCRLF
                        sMessage &= "FileName: " & sFileName & sCRLF

                        If sErr Is Nothing Then sErr = ""
                        If sErr.Trim <> "" Then
                            bFound = True
                            bAbortDelete = True
                            sMessage &= "[Detail] Error:    " & sErr & sCRLF & sCRLF
                        Else
                            sMessage &= "[Detail] Success, Rows Affected: " & iRowsAffected.ToString & sCRLF & sCRLF
                        End If

                        ' The header is deleted only if the detail delete reported no error. Its
                        ' filter has no FILENAME, so it removes the header for the whole load and
                        ' customer, and only once no detail rows remain for them.
                        If bAbortDelete = False Then
                            sSQL = ""
                            sSQL &= "DELETE FROM VMI_HOLD_HEADER WHERE "
                            sSQL &= "LOAD_ID = " & iid.ToString & " AND "
                            sSQL &= "CUSTOMER_ID = '" & sCustomer.Replace("'", "''") & "' AND "
                            sSQL &= "NOT EXISTS (SELECT 1 FROM VMI_HOLD_DETAIL WHERE "
                            sSQL &= "VMI_HOLD_DETAIL.LOAD_ID = VMI_HOLD_HEADER.LOAD_ID AND "
                            sSQL &= "VMI_HOLD_DETAIL.CUSTOMER_ID = VMI_HOLD_HEADER.CUSTOMER_ID)"
                            iRowsAffected = dbi.RunNonQuery(dbi.DBConnectionObject, sSQL, 180, sErr)
                            sMessage &= "Load Id:  " & iid.ToString & sCRLF
                            sMessage &= "Customer: " & sCustomer & sCRLF

                            If sErr Is Nothing Then sErr = ""
                            If sErr.Trim <> "" Then
                                bFound = True
                                sMessage &= "[Header] Error:    " & sErr & sCRLF & sCRLF
                            Else
                                sMessage &= "[Header] Success, Rows Affected: " & iRowsAffected.ToString & sCRLF & sCRLF
                            End If
                        End If

                    End If

                    idx += 1
                    ' With 3 selected rows, idx 1, 2 and 3 give 33, 67 and 100; with 20 rows, idx
                    ' 1 gives 5, which is raised to 10 so the bar stays visible.
                    Dim pct As Integer = CInt(Math.Abs(idx / rec) * 100)
                    If pct < 10 Then pct = 10
                    UpdatePercent(pct)
                Next

                UpdatePercent(100)

                If sMessage Is Nothing Then sMessage = ""
                ' The log is empty when every selected row was skipped, and then no dialog
                ' appears.
                If sMessage.Trim <> "" Then
                    sMessage = "LOG" & sCRLF & "------------------------------------" & sCRLF & sMessage
                    Dim xf As New ViewText(sMessage)
                    xf.SetFont("Courier New", 12)
                    xf.Text = "Log"
                    xf.ShowDialog()
                    xf = Nothing
                End If


            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Cursor = Cursors.Default
            ' Reloading refreshes the grid so that deleted groups disappear, whether or not an
            ' error occurred; the bar is then hidden.
            LoadGrid()
            UpdatePercent(0)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
