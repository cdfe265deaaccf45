' Handles the grid report form's column context menu and the dataset builder. The menu handlers
' align the focused column's cell or header text, copy the active view to the clipboard, pick cell
' back colors and gradient modes, and edit display formats and exception highlights through the
' FormatData dialog. When m_ConfigureForDemandPlanning is set, alignment and format changes on
' GridView1's focused column are copied to the column at the same AbsoluteIndex in
' m_HistoryDetailView, m_ufDetailView and m_lfDetailView. m_Report holds the dataset definition,
' results and highlights that ShowDatasetBuilder and FormatColumn read and replace. TheColorDialog
' is a form field that each color handler creates and clears.
Imports NorteVo
Imports NorteVo.Globals

Namespace QueryDesignObjects
    Partial Public Class GridReportForm
        Inherits DevExpress.XtraEditors.XtraForm

#Region " Member Vars "

#End Region

#Region " Properties "




#End Region

#Region " Member Functions "

#Region " Context Menu Handlers "

        ''' <summary>
        ''' Right-aligns the focused column's cell text (Far is right in a left-to-right layout). In
        ''' demand-planning mode it also right-aligns the cells of the same-position column in each
        ''' detail view. Errors from the outer block are shown to the user, while errors from a
        ''' single detail view are discarded.
        ''' </summary>
        Private Sub RightToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightToolStripMenuItem.Click
            Dim col As DevExpress.XtraGrid.Columns.GridColumn = Nothing
            Dim oColToGet As DevExpress.XtraGrid.Columns.GridColumn = Nothing
            Dim ICol As Integer = 0
            Try
                col = GridView1.FocusedColumn
                If col IsNot Nothing Then
                    col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                    ICol = 0
                    ' Columns are matched by position, not by field name. The mirroring only
                    ' reaches the intended column when each detail view orders its Columns
                    ' collection like GridView1. For example, a focused column at AbsoluteIndex 3
                    ' updates Columns(3) of each view.
                    If m_ConfigureForDemandPlanning Then
                        If GridView1 IsNot Nothing Then
                            If GridView1.FocusedColumn IsNot Nothing Then
                                ' AbsoluteIndex is the column's place in the Columns collection,
                                ' not its visible position, so hidden or dragged columns still map
                                ' by collection order.
                                ICol = GridView1.FocusedColumn.AbsoluteIndex
                                If Not (m_HistoryDetailView Is Nothing) Then
                                    If (m_HistoryDetailView.Columns.Count >= ICol) Then
                                        ' Each detail view gets its own Try with an empty Catch.
                                        ' An exception from one view, such as an index its
                                        ' collection rejects, skips only that view, leaves the
                                        ' other two processed and shows no message.
                                        Try
                                            oColToGet = m_HistoryDetailView.Columns(ICol)


                                            ' The null check lets a view that returns Nothing for
                                            ' this index be skipped without touching the others.
                                            If Not (oColToGet Is Nothing) Then
                                                oColToGet.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                                            End If

                                        Catch ex As Exception
                                        End Try
                                    End If

                                End If

                                ' Same mirroring as above for m_ufDetailView. oColToGet is reused,
                                ' so it is reassigned before each use.
                                If Not (m_ufDetailView Is Nothing) Then
                                    If (m_ufDetailView.Columns.Count >= ICol) Then
                                        Try
                                            oColToGet = m_ufDetailView.Columns(ICol)


                                            If Not (oColToGet Is Nothing) Then
                                                oColToGet.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If

                                End If

                                ' Last of the three views; the order history, uf, lf has no effect
                                ' on the result because each view is set independently.
                                If Not (m_lfDetailView Is Nothing) Then
                                    If (m_lfDetailView.Columns.Count >= ICol) Then
                                        Try
                                            oColToGet = m_lfDetailView.Columns(ICol)


                                            If Not (oColToGet Is Nothing) Then
                                                oColToGet.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If

                                End If

                            End If
                        End If
                    End If

                End If

            Catch ex As Exception
                ' Reports failures from the focused-column step with ex.Message under the "Error"
                ' caption.
                bsMessageBox(ex.Message, , , "Error")
            End Try
        End Sub

        ''' <summary>
        ''' Left-aligns the focused column's header caption with the same mirroring pattern as the
        ''' cell handler. Only AppearanceHeader changes, so cell alignment is left as it was.
        ''' </summary>
        Private Sub LeftToolStripMenuItemHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftToolStripMenuItemHeader.Click
            Dim col As DevExpress.XtraGrid.Columns.GridColumn = Nothing
            Dim oColToGet As DevExpress.XtraGrid.Columns.GridColumn = Nothing
            Dim ICol As Integer = 0

            Try
                col = GridView1.FocusedColumn
                If col IsNot Nothing Then
                    col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near

                    ICol = 0
                    If m_ConfigureForDemandPlanning Then
                        If GridView1 IsNot Nothing Then
                            If GridView1.FocusedColumn IsNot Nothing Then
                                ' The header alignment is mirrored to the same AbsoluteIndex in
                                ' each detail view, under the same ordering assumption as for cell
                                ' alignment.
                                ICol = GridView1.FocusedColumn.AbsoluteIndex
                                If Not (m_HistoryDetailView Is Nothing) Then
                                    If (m_HistoryDetailView.Columns.Count >= ICol) Then
                                        Try
                                            oColToGet = m_HistoryDetailView.Columns(ICol)


                                            If Not (oColToGet Is Nothing) Then
                                                oColToGet.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If

                                End If

                                If Not (m_ufDetailView Is Nothing) Then
                                    If (m_ufDetailView.Columns.Count >= ICol) Then
                                        Try
                                            oColToGet = m_ufDetailView.Columns(ICol)


                                            If Not (oColToGet Is Nothing) Then
                                                oColToGet.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If

                                End If


                                ' Failures for this view are discarded, as for the other two.
                                If Not (m_lfDetailView Is Nothing) Then
                                    If (m_lfDetailView.Columns.Count >= ICol) Then
                                        Try
                                            oColToGet = m_lfDetailView.Columns(ICol)


                                            If Not (oColToGet Is Nothing) Then
                                                oColToGet.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If

                                End If

                            End If
                        End If
                    End If

                End If

            Catch ex As Exception
                bsMessageBox(ex.Message, , , "Error")
            End Try
        End Sub

        ''' <summary>
        ''' Centers the focused column's header caption and, in demand-planning mode, the header at
        ''' the same index in each detail view.
        ''' </summary>
        Private Sub CenterToolStripMenuItemHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CenterToolStripMenuItemHeader.Click
            Dim col As DevExpress.XtraGrid.Columns.GridColumn = Nothing
            Dim oColToGet As DevExpress.XtraGrid.Columns.GridColumn = Nothing
            Dim ICol As Integer = 0

            Try
                col = GridView1.FocusedColumn
                If col IsNot Nothing Then
                    col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    ICol = 0
                    If m_ConfigureForDemandPlanning Then
                        If GridView1 IsNot Nothing Then
                            If GridView1.FocusedColumn IsNot Nothing Then
                                ICol = GridView1.FocusedColumn.AbsoluteIndex
                                If Not (m_HistoryDetailView Is Nothing) Then
                                    If (m_HistoryDetailView.Columns.Count >= ICol) Then
                                        Try
                                            oColToGet = m_HistoryDetailView.Columns(ICol)


                                            If Not (oColToGet Is Nothing) Then
                                                oColToGet.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If

                                End If

                                If Not (m_ufDetailView Is Nothing) Then
                                    ' The count check and the inner Try together decide whether
                                    ' this view is touched; a failure here never reaches the outer
                                    ' message.
                                    If (m_ufDetailView.Columns.Count >= ICol) Then

                                        Try
                                            oColToGet = m_ufDetailView.Columns(ICol)


                                            If Not (oColToGet Is Nothing) Then
                                                oColToGet.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If

                                End If

                                If Not (m_lfDetailView Is Nothing) Then
                                    If (m_lfDetailView.Columns.Count >= ICol) Then

                                        Try
                                            oColToGet = m_lfDetailView.Columns(ICol)


                                            If Not (oColToGet Is Nothing) Then
                                                oColToGet.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If


                                End If

                            End If
                        End If
                    End If

                End If

            Catch ex As Exception
                bsMessageBox(ex.Message, , , "Error")
            End Try
        End Sub

        ''' <summary>
        ''' Right-aligns (Far) the focused column's header caption and mirrors it by AbsoluteIndex
        ''' to the detail views.
        ''' </summary>
        Private Sub RightToolStripMenuItemHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightToolStripMenuItemHeader.Click
            Dim col As DevExpress.XtraGrid.Columns.GridColumn = Nothing
            Dim oColToGet As DevExpress.XtraGrid.Columns.GridColumn = Nothing
            Dim ICol As Integer = 0

            Try
                col = GridView1.FocusedColumn
                If col IsNot Nothing Then
                    col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                    ICol = 0
                    If m_ConfigureForDemandPlanning Then
                        If GridView1 IsNot Nothing Then
                            If GridView1.FocusedColumn IsNot Nothing Then
                                ICol = GridView1.FocusedColumn.AbsoluteIndex
                                If Not (m_HistoryDetailView Is Nothing) Then
                                    ' The same guard as in the other handlers; a detail view with
                                    ' fewer columns is either skipped or its exception is
                                    ' swallowed.
                                    If (m_HistoryDetailView.Columns.Count >= ICol) Then
                                        Try
                                            oColToGet = m_HistoryDetailView.Columns(ICol)


                                            If Not (oColToGet Is Nothing) Then
                                                oColToGet.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If

                                End If

                                If Not (m_ufDetailView Is Nothing) Then
                                    If (m_ufDetailView.Columns.Count >= ICol) Then
                                        Try
                                            oColToGet = m_ufDetailView.Columns(ICol)


                                            If Not (oColToGet Is Nothing) Then
                                                oColToGet.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If

                                End If

                                If Not (m_lfDetailView Is Nothing) Then
                                    If (m_lfDetailView.Columns.Count >= ICol) Then
                                        Try
                                            oColToGet = m_lfDetailView.Columns(ICol)


                                            If Not (oColToGet Is Nothing) Then
                                                oColToGet.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If

                                End If

                            End If
                        End If
                    End If

                End If

            Catch ex As Exception
                bsMessageBox(ex.Message, , , "Error")
            End Try
        End Sub

        ''' <summary>
        ''' Copies the rows selected in whichever view GetActiveGridView returns, which need not be
        ''' GridView1, the view every other handler here works on. Any error is discarded without a
        ''' message.
        ''' </summary>
        Private Sub CopyRowDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyRowDataToolStripMenuItem.Click
            Dim x As DevExpress.XtraGrid.Views.Grid.GridView = Nothing
            Try
                x = GetActiveGridView()
                If x IsNot Nothing Then
                    ' When no view is active, nothing is copied and nothing is reported.
                    x.CopyToClipboard()
                End If
            Catch ex As Exception
            End Try
        End Sub
#End Region

        ''' <summary>
        ''' Lets the user pick the focused column's cell back color, with the dialog starting on the
        ''' current color. Unlike alignment and format, this change stays on GridView1 and is not
        ''' mirrored to the detail views.
        ''' </summary>
        Private Sub mnuColumnBackcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColumnBackcolor.Click
            Try

                ' A new dialog is built on each click, and the Finally clears the shared field. No
                ' choice carries over between picks. If no column is focused, the exception raised
                ' here is reported by the Catch.
                TheColorDialog = New ColorDialog()
                TheColorDialog.Color = GridView1.FocusedColumn.AppearanceCell.BackColor
                TheColorDialog.AllowFullOpen = True
                TheColorDialog.AnyColor = True

                ' AllowFullOpen and AnyColor permit custom colors; FullOpen shows the custom-color
                ' panel as soon as the dialog opens.
                TheColorDialog.FullOpen = True

                ' Any result other than OK, such as Cancel, leaves the column's color unchanged.
                If TheColorDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    GridView1.FocusedColumn.AppearanceCell.BackColor = TheColorDialog.Color
                End If

            Catch ex As Exception
                bsMessageBox(ex.Message, , , "Error")
            Finally
                ' Runs on every exit path, including after an error, so the field never keeps a
                ' dialog from an earlier click.
                TheColorDialog = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Same picker for BackColor2, the end color of the cell gradient. DevExpress blends
        ''' BackColor into BackColor2 along GradientMode.
        ''' </summary>
        Private Sub mnuColumnBackcolor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColumnBackcolor2.Click
            Try

                TheColorDialog = New ColorDialog()
                TheColorDialog.Color = GridView1.FocusedColumn.AppearanceCell.BackColor2
                TheColorDialog.AllowFullOpen = True

                TheColorDialog.AnyColor = True
                TheColorDialog.FullOpen = True


                ' Only OK writes the new end color; the current GradientMode is kept.
                If TheColorDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    GridView1.FocusedColumn.AppearanceCell.BackColor2 = TheColorDialog.Color
                End If

            Catch ex As Exception
                bsMessageBox(ex.Message, , , "Error")
            Finally
                TheColorDialog = Nothing
            End Try

        End Sub

        ''' <summary>
        ''' Sets the gradient to run left to right. There is no visible change while BackColor2
        ''' still equals BackColor.
        ''' </summary>
        Private Sub mnuColumnGradientModeHorz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColumnGradientModeHorz.Click
            GridView1.FocusedColumn.AppearanceCell.GradientMode = Drawing2D.LinearGradientMode.Horizontal
        End Sub

        ''' <summary>
        ''' Sets the gradient to run top to bottom, with the same dependency on BackColor2 differing
        ''' from BackColor.
        ''' </summary>
        Private Sub mnuColumnGradientModeVert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColumnGradientModeVert.Click
            GridView1.FocusedColumn.AppearanceCell.GradientMode = Drawing2D.LinearGradientMode.Vertical
        End Sub

        ''' <summary>
        ''' "None" leaves GradientMode as it was. It hides the gradient by making the end color
        ''' equal the start color, so the fill looks solid. The earlier direction returns as soon as
        ''' BackColor2 is changed again.
        ''' </summary>
        Private Sub mnuColumnGradientModeNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColumnGradientModeNone.Click
            GridView1.FocusedColumn.AppearanceCell.BackColor2 = GridView1.FocusedColumn.AppearanceCell.BackColor
        End Sub

        ''' <summary>
        ''' Runs FormatColumn on GridView1's focused column, then copies only the resulting
        ''' FormatType and FormatString to the same-index columns of the detail views. Summary
        ''' formats and highlights set by FormatColumn stay on GridView1. StartingTab is passed
        ''' unchanged to the FormatData dialog.
        ''' </summary>
        Private Sub ShowFormatDialog(ByVal StartingTab As Integer)
            Dim col As DevExpress.XtraGrid.Columns.GridColumn = Nothing
            Dim oColToUpdate As DevExpress.XtraGrid.Columns.GridColumn = Nothing
            Dim ICol As Integer = 0
            col = GridView1.FocusedColumn
            If col IsNot Nothing Then
                ' FormatOnly is False here, so highlights are replaced as well. The copy below
                ' runs even when the user cancels the dialog; the views then receive GridView1's
                ' unchanged format.
                FormatColumn(col, StartingTab, False)


                ICol = 0
                If m_ConfigureForDemandPlanning Then
                    If GridView1 IsNot Nothing Then
                        If GridView1.FocusedColumn IsNot Nothing Then
                            ' There is no outer Try in this method, so an exception from
                            ' FormatColumn goes to the caller. Exceptions inside each per-view
                            ' block are still discarded.
                            ICol = GridView1.FocusedColumn.AbsoluteIndex

                            If Not (m_HistoryDetailView Is Nothing) Then
                                If (m_HistoryDetailView.Columns.Count >= ICol) Then
                                    Try
                                        oColToUpdate = m_HistoryDetailView.Columns(ICol)


                                        If Not (oColToUpdate Is Nothing) Then
                                            ' Type and string are copied together because a format
                                            ' string is read according to FormatType. For example,
                                            ' "n2" formats a number, while "d" formats a date.
                                            oColToUpdate.DisplayFormat.FormatType = col.DisplayFormat.FormatType
                                            oColToUpdate.DisplayFormat.FormatString = col.DisplayFormat.FormatString
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If

                            End If

                            ' Same copy for m_ufDetailView, read from col after FormatColumn has
                            ' written it.
                            If Not (m_ufDetailView Is Nothing) Then
                                If (m_ufDetailView.Columns.Count >= ICol) Then
                                    Try
                                        oColToUpdate = m_ufDetailView.Columns(ICol)


                                        If Not (oColToUpdate Is Nothing) Then
                                            oColToUpdate.DisplayFormat.FormatType = col.DisplayFormat.FormatType
                                            oColToUpdate.DisplayFormat.FormatString = col.DisplayFormat.FormatString
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If

                            End If


                            ' Last detail view; each of the three receives an identical copy of
                            ' GridView1's format.
                            If Not (m_lfDetailView Is Nothing) Then
                                If (m_lfDetailView.Columns.Count >= ICol) Then
                                    Try
                                        oColToUpdate = m_lfDetailView.Columns(ICol)


                                        If Not (oColToUpdate Is Nothing) Then
                                            oColToUpdate.DisplayFormat.FormatType = col.DisplayFormat.FormatType
                                            oColToUpdate.DisplayFormat.FormatString = col.DisplayFormat.FormatString
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If

                            End If

                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Opens FormatData prefilled with the column's field name, current format string and
        ''' format-type name, the report's highlights and the selected tab's text. Accepted changes
        ''' are then written back to the column and its summaries. p is ByRef, but only its
        ''' properties are changed, never the reference.
        ''' </summary>
        Private Sub FormatColumn(ByRef p As DevExpress.XtraGrid.Columns.GridColumn, ByVal StartingTab As Integer, ByVal FormatOnly As Boolean)
            ' The Using block disposes the dialog on every exit, including the early Return on
            ' cancel.
            Using fd As FormatData = New FormatData(p.FieldName, p.DisplayFormat.FormatString, p.DisplayFormat.FormatType.ToString, m_Report.ExceptionHighlights, ViewTabs.SelectedTabPage.Text, StartingTab)

            fd.SummaryAggregationType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
            fd.ShowDialog()

            ' A False Status ends the method here, leaving both the format and the highlights
            ' untouched.
            If Not fd.Status Then
                Return
            End If

            ' Only "Number", "DateTime" and "Custom" change the FormatType. Any other string keeps
            ' the old type, although the format string below is still replaced.
            If (fd.FormatChanged = True) Then
                If (fd.FormatType = "Number") Then
                    p.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                End If
                If (fd.FormatType = "DateTime") Then
                    p.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                End If
                If (fd.FormatType = "Custom") Then
                    p.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                End If
                p.DisplayFormat.FormatString = fd.FormatString
                ' The footer summary wraps the format as a composite placeholder. FormatString
                ' "n2" gives "{0:n2}", so a total of 1234.5 shows as 1,234.50 under an en-US
                ' culture.
                p.SummaryItem.DisplayFormat = "{0:" & p.DisplayFormat.FormatString & "}"

                ' The group summary is looked up by the column's field name and updated only when
                ' one is found. This keeps group rows formatted like the footer.
                Dim gsi As DevExpress.XtraGrid.GridGroupSummaryItem = CType(GridView1.GroupSummary.Item(CObj(p.FieldName)), DevExpress.XtraGrid.GridGroupSummaryItem)
                If Not gsi Is Nothing Then
                    gsi.DisplayFormat = "{0:" & p.DisplayFormat.FormatString & "}"
                End If
            End If

            ' The highlight set is replaced wholesale by the dialog's result and reapplied to
            ' GridView1 for the current tab's text. This happens whether or not the format itself
            ' changed.
            If FormatOnly = False Then
                'highlights
                m_Report.ExceptionHighlights = fd.ExceptionHighlights
                m_Report.ExceptionHighlights.LoadHighlights(GridView1, Me.ViewTabs.SelectedTabPage.Text)
            End If
            End Using
        End Sub

        ''' <summary>
        ''' Opens the DataSetBuilder on the report's dataset definition. On acceptance it stores the
        ''' edited definition, rebinds TheGrid to the new results and reconciles the report's fields
        ''' with them, offering to drop fields the results lack.
        ''' </summary>
        Public Sub ShowDatasetBuilder(ByVal WorldsUserCanAccess As Hashtable)
            Dim dsb As DataSetBuilder = Nothing
            Dim sCacheDB As String = ""
            Dim altOrdinalNumbers As New ArrayList
            Dim sCRLF As String = vbCrLf
            Dim sMissingFields As String = ""


            Try
                ' The cache path is built per user, and a trailing backslash is added when
                ' missing, so "C:\Cache" becomes "C:\Cache\" before it is given to the builder.
                sCacheDB = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)

                If sCacheDB(sCacheDB.Length - 1) <> "\"c Then
                    sCacheDB &= "\"
                End If


                ' Nothing is replaced by an empty table so that the builder always receives a
                ' collection.
                If WorldsUserCanAccess Is Nothing Then
                    WorldsUserCanAccess = New Hashtable
                End If

                dsb = New DataSetBuilder(m_Report.WebServiceURL, m_Report.CurrentUserId, m_CurUserName)
                dsb.CachePath = sCacheDB
                dsb.DatasetDoc = m_Report.DatasetObject
                dsb.WorldsUserCanAccess = WorldsUserCanAccess
                dsb.JobName = m_Report.ReportName
                dsb.ShowDialog()

                ' A False Status returns before anything is stored, so the report, grid and chart
                ' stay as they were.
                If Not dsb.Status Then
                    Exit Sub
                Else
                    m_Report.DatasetObject = dsb.DatasetDoc

                    ' When the builder returns no results table, the grid keeps its old data and
                    ' no field check is made, so sMissingFields stays "" and no prompt follows.
                    If Not (dsb.LastResultsDataTable Is Nothing) Then
                        ' The table is renamed to "Results" before it becomes the report's
                        ' DatasetResults and the grid's DataSource.
                        dsb.LastResultsDataTable.TableName = "Results"
                        m_Report.DatasetResults = dsb.LastResultsDataTable
                        TheGrid.DataSource = m_Report.DatasetResults
                        ' Called after the rebind so that it applies to the grid as bound to the
                        ' new results.
                        SetAllColumnsReadOnly()

                        'sync on results only, if user is naughty and result has not all of the fields they need
                        'to handle the chart, too bad on them
                        sMissingFields = SyncReportFieldsToDataSource(altOrdinalNumbers)

                        UpdateStatus("", False)

                    End If 'end datatable not nothing

                    ' Runs whenever the builder was accepted, with or without a new results table.
                    RelockTheChartIfLocked()


                    'new sync
                    If (sMissingFields IsNot Nothing) AndAlso (sMissingFields.Trim() <> "") Then

                        sMissingFields &= sCRLF & sCRLF & "Do you want to remove the fields from this report?"
                        ' Only an explicit Yes removes the fields, using the positions collected
                        ' in altOrdinalNumbers. Any other answer keeps the report's current
                        ' fields.
                        If bsMessageBox(sMissingFields, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.DefaultButton2, "Question") = bsMsgBox.ReturnValues.Yes Then
                            'we can't reorder the data frame nor the grid as of this writing
                            'so, if the user agrees to remove the fields, we'll just remove the fields
                            'note that this is how the table controls it as well
                            RemoveMissingFields(altOrdinalNumbers)
                        Else
                            'the reordering gets very hairy, so we've eliminated doing so at the request of
                            'management.  

                            'nothing to do, the original fields will be used
                        End If


                    End If

                End If


            Catch ex As Exception
                ' An error at any step is shown as its message alone. Steps already done, such as
                ' storing the new definition, are not undone.
                bsMessageBox(ex.Message)
            Finally

                ' Releases the builder reference on every exit path, including cancel and error.
                If Not dsb Is Nothing Then
                    dsb = Nothing
                End If
            End Try

        End Sub

#End Region

    End Class
End Namespace
