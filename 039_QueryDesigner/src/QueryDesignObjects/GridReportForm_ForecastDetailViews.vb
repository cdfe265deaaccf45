' Drives the grid side of a forecast report form: an info button opens a popup of model details
' and the last generation log for the focused row, placed just above that row's first visible
' cell, and from it the user can open event-management or model-selection dialogs. Group rows are
' drawn by hand so each group summary sits right-aligned under its own column and is clipped where
' it would cover the group caption. Horizontal scrolling and column widths are mirrored between
' GridView1 and up to three detail views. A shared lockChanges flag stops the width handlers from
' setting each other off, and the first column is offset by 20 pixels. A row click refreshes the
' chart, and UpdateDataSetCell writes one value into the results dataset.
Imports DevExpress.Utils
Imports BrasaZa
Imports NorteVo
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports QueryDesigner.Documents
Imports DevExpress.XtraCharts

Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Class-level Objects"
#End Region

    ''' <summary>
    ''' Display popup info regarding the currently selected forecast.
    ''' </summary>
    ''' <remarks>This function can be used for both Max and Classic forecasts.</remarks>
    Private Sub InfoButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs)
        Dim activeView As GridView
        Dim location As Point = New Point()
        Dim record_id As Integer = 0
        Dim Log As String = ""
        ' marker holds the number of the last step reached and is shown in brackets in the error
        ' box. For example, a RECORD_ID that cannot be converted gives "... [3]".
        Dim marker As String = "0"
        Dim gColName As String = ""
        Dim fcstGen As ForecastGenerator = Nothing
        Dim modelDescr As String = ""
        Dim crlf As String = vbCrLf
        Dim forecastInfoPopup As ForecastInfoPopup = Nothing

        Try
            marker = "1"
            activeView = Me.GridView1
            ' The focused row handle is used twice: to place the popup and, later, to build the
            ' group-field WHERE clause for the follow-up dialogs.
            Dim rowHandle As Integer = activeView.FocusedRowHandle

            ' Column index 0 means the first visible column. GetCellPoint returns a Point of (0,0)
            ' when it fails, and that value is tested below.
            marker = "2"
            ' Find location
            location = GetCellPoint(activeView, rowHandle, 0)

            marker = "3"
            ' Get the record_id for this row of data.
            record_id = CInt(activeView.GetRowCellValue(rowHandle, "RECORD_ID"))

            ' Get log file.
            marker = "4"
            ' With no log table, Log stays Nothing and is normalized in the next step.
            If m_ModelLogHash IsNot Nothing Then
                Log = CStr(m_ModelLogHash.Item(record_id))
            Else
                Log = Nothing
            End If

            ' A Nothing, empty or whitespace-only log becomes placeholder text, so the popup never
            ' shows a blank log section.
            marker = "5"
            ' Setup log message.
            If Log Is Nothing Then Log = ""
            If Log.Trim = "" Then Log = "No log data to display..."

            ' The generator is cleaned up in the Finally block whether or not a later step throws.
            fcstGen = New ForecastGenerator(m_ForecastDefinition, m_ForecastDbConnectionObject)

            ' The clause is built by concatenation; record_id 42 gives " WHERE RECORD_ID = 42".
            ' gColName is replaced later by a group-field clause before either dialog is opened.
            gColName = " WHERE RECORD_ID = " & record_id.ToString
            modelDescr = fcstGen.GetModelDataDescriptive(gColName)

            ' The final text is the model description, a blank line, a header line, and then the
            ' log.
            Log = modelDescr & crlf & crlf & "      *** LAST GENERATION LOG ***" & crlf & Log

            marker = "6"
            ' Show log popup
            forecastInfoPopup = New ForecastInfoPopup(Me.SkinColor, Log)

            ' Get upper left corner of the grid cell the user clicked on
            If Not location = Nothing Then
                ' This branch runs when location is not the default Point (0,0). A failed lookup
                ' and a cell exactly at the screen origin both fall to the centering branch.
                marker = "7"
                ' Position popup directly above the cell.
                Dim y As Integer = location.Y - forecastInfoPopup.Height
                ' Clamping keeps the popup on screen. A cell top of 120 with a popup height of 300
                ' gives -180, which becomes 0, so the popup covers the cell instead of rising
                ' above the screen.
                If y < 0 Then y = 0
                Dim x As Integer = location.X
                forecastInfoPopup.Left = x
                forecastInfoPopup.Top = y
            Else
                marker = "8"
                ' Center popup on screen
                forecastInfoPopup.StartPosition = FormStartPosition.CenterScreen
            End If

            marker = "9"
            ' ShowDialog blocks until the popup closes, and only then are its two flags read. If
            ' both flags are set, the event dialog opens first and the model dialog opens after it
            ' closes.
            forecastInfoPopup.ShowDialog()

            If forecastInfoPopup.ManageEventsClicked Then
                ' Processes pending window messages after the popup closes, before the next dialog
                ' is built.
                Application.DoEvents()
                ' The scope passed to the dialog is the row's group fields, built from the grid,
                ' together with SingleForecast and the record id.
                gColName = fcstGen.BuildWHEREFromGridView(Me.GridView1, rowHandle, ForecastGenerator.WHEREBasedOn.GroupFields)
                Dim events As New ForecastEventManagementPopup(m_ForecastDefinition, _
                                                               m_ForecastDbConnectionObject, _
                                                               gColName, ForecastEventManagement.Scope.SingleForecast, record_id)

                ' Uses the same above-the-cell placement as the info popup, based on this dialog's
                ' own height.
                If Not location = Nothing Then
                    ' Position popup directly above the cell.
                    Dim y As Integer = location.Y - events.Height
                    If y < 0 Then y = 0
                    Dim x As Integer = location.X
                    events.Left = x
                    events.Top = y
                Else
                    ' Center popup on screen
                    events.StartPosition = FormStartPosition.CenterScreen
                End If

                events.ShowDialog()
                ' Cleanup runs once the modal dialog returns; the dialog object is not disposed
                ' here.
                events.Cleanup()
            End If

            If forecastInfoPopup.ManageModelClicked Then
                Application.DoEvents()
                gColName = fcstGen.BuildWHEREFromGridView(Me.GridView1, rowHandle, ForecastGenerator.WHEREBasedOn.GroupFields)
                ' Initialize must run before Height is read and before ShowDialog, because it
                ' supplies the definition, connection, clause and record id.
                Dim mgm As New ForecastModelSelection
                mgm.Initialize(m_ForecastDefinition, _
                               m_ForecastDbConnectionObject, _
                               gColName, ForecastModelSelection.Scope.SingleForecast, record_id)

                If Not location = Nothing Then
                    ' Position popup directly above the cell.
                    Dim y As Integer = location.Y - mgm.Height
                    If y < 0 Then y = 0
                    Dim x As Integer = location.X
                    mgm.Left = x
                    mgm.Top = y
                Else
                    ' Center popup on screen
                    mgm.StartPosition = FormStartPosition.CenterScreen
                End If

                mgm.ShowDialog()
                mgm.Cleanup()

            End If

        Catch ex As Exception
            ' Any failure in the handler ends here, with the step marker added to the message.
            bsMessageBox(ex.Message & " [" & marker & "]", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' A form shown with ShowDialog is not disposed when it closes, so the info popup is
            ' disposed here explicitly. The generator is also cleaned up on both the success and
            ' error paths.
            If fcstGen IsNot Nothing Then
                fcstGen.CleanUp()
                fcstGen = Nothing
            End If
            If forecastInfoPopup IsNot Nothing Then
                forecastInfoPopup.Dispose()
            End If
            forecastInfoPopup = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Finds the column whose VisibleIndex equals the requested index and reads that cell's bounds
    ''' from the view info, in grid client coordinates. It then converts the cell's top-left corner
    ''' to screen coordinates. Any exception is swallowed and gives Point (0,0), which
    ''' InfoButtonClick treats as "no location".
    ''' </summary>
    Public Function GetCellPoint(ByVal view As GridView, ByVal rowHandle As Integer, ByVal VisibleColumnIndex As Integer) As Point
        Dim p As Point = New Point
        Dim cellPoint As Point = New Point
        Dim viewInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo = CType(view.GetViewInfo, DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo)
        Dim cellBounds As Rectangle
        Dim column As GridColumn = Nothing
        Dim col As GridColumn = Nothing

        Try
            For Each col In view.Columns
                If col.VisibleIndex = VisibleColumnIndex Then
                    column = col
                    Exit For
                End If
            Next

            ' If no column matches, cellBounds keeps its default empty value, so the result is the
            ' screen position of the grid's own top-left corner.
            If Not column Is Nothing Then
                cellBounds = viewInfo.GetGridCellInfo(rowHandle, column).Bounds
            End If

            cellPoint.X = cellBounds.Left
            cellPoint.Y = cellBounds.Top
            p = view.GridControl.PointToScreen(cellPoint)

        Catch ex As Exception

        End Try

        Return p
    End Function

    ' Utility function that gets a bounds rectangle of any column (vis or invis)
    Private Function GetColumnBounds(ByVal column As GridColumn) As Rectangle
        ' The header info for the column comes from the view's ColumnsInfo. A column with no entry
        ' gives Rectangle.Empty, and the summary painter skips it.
        Dim info As DevExpress.XtraGrid.Drawing.GridColumnInfoArgs = CType(column.View.GetViewInfo, DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo).ColumnsInfo(column)
        Return If(info IsNot Nothing, info.Bounds, Rectangle.Empty)
    End Function

    ''' <summary>
    ''' Used to customize drawing for GroupRow in classic forecast
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GridView1_CustomDrawGroupRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventArgs)
        ' Only group summary items with a real summary type are kept. If there are none, the
        ' method returns without setting Handled, so the grid draws the row itself.
        Dim view As GridView = CType(sender, GridView)
        Dim summaryItems As New ArrayList()
        For Each item As DevExpress.XtraGrid.GridSummaryItem In view.GroupSummary
            If TypeOf item Is DevExpress.XtraGrid.GridGroupSummaryItem And _
               item.SummaryType <> DevExpress.Data.SummaryItemType.None Then
                summaryItems.Add(item)
            End If
        Next item
        If summaryItems.Count = 0 Then Return
        Dim painter As DevExpress.XtraGrid.Drawing.GridGroupRowPainter = CType(e.Painter, DevExpress.XtraGrid.Drawing.GridGroupRowPainter)
        Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo = CType(e.Info, DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo)
        ' The row level selects the grouped column at that depth, and the first data row under the
        ' group supplies the value text. Grouped by Region, then Store, a second-level row reads
        ' "Store: 17".
        Dim level As Integer = view.GetRowLevel(e.RowHandle)
        Dim childRowHandle As Integer = view.GetDataRowHandleByGroupRowHandle(e.RowHandle)
        info.GroupText = view.GroupedColumns(level).Caption & ": " & view.GetRowCellDisplayText(childRowHandle, view.GroupedColumns(level))
        ' The background and the group row are drawn first so the summary strings painted
        ' afterwards appear on top.
        e.Appearance.DrawBackground(e.Cache, info.Bounds)
        painter.ElementsPainter.GroupRow.DrawObject(info)

        'paint the summary items
        Dim values As Hashtable = view.GetGroupSummaryValues(e.RowHandle)
        Dim col As GridColumn
        For Each item As GridGroupSummaryItem In summaryItems
            col = view.Columns(item.FieldName)
            Dim r As Rectangle = GetColumnBounds(col)
            If r.IsEmpty Then Continue For
            ' The summary value for each item is looked up by the item itself in the hashtable
            ' returned for this group row.
            Dim s As String = item.GetDisplayText(values(item), False)
            Dim sz As SizeF = e.Appearance.CalcTextSize(e.Cache, s, r.Width)
            ' Right-aligns the text 2 px inside the column. With a column at X=300 and width 100,
            ' and text 40.4 wide, w is 41 and X becomes 300+57=357, so the text ends at 398.
            Dim w As Integer = Convert.ToInt32(sz.Width) + 1
            r.X += (r.Width - w - 2)
            r.Width = w
            ' The vertical span comes from the row being drawn rather than the header, trimmed by
            ' 2 px in height.
            r.Y = e.Bounds.Y
            r.Height = e.Bounds.Height - 2
            r = PreventSummaryTextOverlapping(e, r)
            e.Appearance.DrawString(e.Cache, s, r)
        Next item
        ' Setting Handled stops the grid's default group-row painting from drawing over this
        ' output.
        e.Handled = True

    End Sub

    '<Code modified from http://www.devexpress.com/Support/Center/Question/Details/K18213>
    '<This function prevents overlapping of the group row summary summary text and the group row data text>
    '<Customize the Grid - VB.NET>
    Private Function PreventSummaryTextOverlapping(ByVal e As RowObjectCustomDrawEventArgs, ByVal rect As Rectangle) As Rectangle
        ' Assumes the group text starts 10 px right of the expand button and measures its width
        ' with the row's font. If the text's right edge passes the summary's left edge, the
        ' summary is moved to start where the text ends and is narrowed to match. If the text
        ' covers the whole summary, the width becomes 0. Example: text right 380, rect X 357 width
        ' 41 gives X 380 and width 18. Only the horizontal position is changed.
        Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo = CType(e.Info, DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo)
        Dim x As Integer = info.ButtonBounds.Right + 10
        Dim width As Integer = DevExpress.Utils.Text.TextUtils.GetStringSize(e.Graphics, info.GroupText, e.Appearance.Font).Width
        Dim textBounds As Rectangle = New Rectangle(x, 0, width, e.Info.Bounds.Height)
        If textBounds.Right > rect.X Then
            If textBounds.Right > rect.Right Then
                rect.Width = 0
            Else
                rect.Width -= (textBounds.Right - rect.X)
                rect.X = textBounds.Right
            End If
        End If
        Return rect
    End Function

    ''' <summary>
    ''' Event fired when the Grid is scrolled horizontally.
    ''' Need to synch up all other views if user scrolls here.
    ''' </summary>
    Private Sub GridView1_LeftCoordChanged(sender As Object, e As System.EventArgs)
        ' The sender's scroll position is copied to every other view in TheGrid. The sender is
        ' recognized by its Name, and views that are not GridViews are skipped.
        Dim FirstViewLeftCoord As Integer = TryCast(sender, GridView).LeftCoord
        For Each currentView As BaseView In TheGrid.Views
            If currentView.Name = CType(sender, BaseView).Name Then
                ' Nothing to do.
            Else
                Dim otherView As GridView = TryCast(currentView, DevExpress.XtraGrid.Views.Grid.GridView)
                If otherView Is Nothing Then
                    Continue For
                End If
                SetLeftCoord(otherView, FirstViewLeftCoord)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Scroll a gridview (making sure it is not in edit mode).
    ''' </summary>
    Private Sub SetLeftCoord(view As GridView, pos As Integer)
        ' SetLeftCoord swallows its own exceptions, so a failure on one view does not stop the
        ' caller's loop over the remaining views.
        Try
            If Not view Is Nothing Then
                view.CloseEditor()
                view.LeftCoord = pos
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows hidden history column for each sub level.
    ''' </summary>
    Private Sub GridView1_MasterRowExpanded(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomMasterRowEventArgs)
        ' Runs only when m_ConfigureForDemandPlanning is set. Each detail view first has all its
        ' columns made visible. Then any column whose FieldName matches a column grouped in the
        ' main view is hidden. Then the main view's widths are copied by position. Resetting
        ' visibility first brings back columns hidden on an earlier expand when the grouping has
        ' since changed.
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(sender, GridView)

        '** should be maintaining the same number of columns and the same grouping.

        If m_ConfigureForDemandPlanning Then

            Dim col As DevExpress.XtraGrid.Columns.GridColumn

            '** this should not really be necessary.
            If m_HistoryDetailView IsNot Nothing Then
                ' solve a UI problem for demand planning forecasts with EXS or "EXS SEAS"): you can group by a 
                ' different SEAS_NBR on each display level
                For Each col In m_HistoryDetailView.Columns
                    col.Visible = True
                Next
            End If

            If m_ufDetailView IsNot Nothing Then
                ' solve a UI problem for demand planning forecasts with EXS or "EXS SEAS"): you can group by a 
                ' different SEAS_NBR on each display level
                For Each col In m_ufDetailView.Columns
                    col.Visible = True
                Next
            End If

            If m_lfDetailView IsNot Nothing Then
                ' solve a UI problem for demand planning forecasts with EXS or "EXS SEAS"): you can group by a 
                ' different SEAS_NBR on each display level
                For Each col In m_lfDetailView.Columns
                    col.Visible = True
                Next
            End If

            If m_HistoryDetailView IsNot Nothing Then
                For Each col In view.GroupedColumns
                    m_HistoryDetailView.Columns.Item(col.FieldName).Visible = False
                Next
            End If

            If m_ufDetailView IsNot Nothing Then
                For Each col In view.GroupedColumns
                    m_ufDetailView.Columns.Item(col.FieldName).Visible = False
                Next
            End If

            If m_lfDetailView IsNot Nothing Then
                For Each col In view.GroupedColumns
                    m_lfDetailView.Columns.Item(col.FieldName).Visible = False
                Next
            End If


            ' The detail views' first visible column is kept 20 px narrower than the main view's.
            ' The detail-view handlers add the 20 back, so main 120 gives detail 100, and detail
            ' 100 gives main 120.
            Dim i As Integer = 0
            Dim pxAdjust As Integer = 0
            Dim firstVisibleColumnCount As Integer = 0

            ' lockChanges is raised before the width assignments. Without it, each assignment
            ' would fire a ColumnWidthChanged handler that copies widths back across the views.
            Try
                ' Disable column width changed event handlers.
                lockChanges = True

                If m_HistoryDetailView IsNot Nothing Then
                    ' Adjust width of historical columns
                    firstVisibleColumnCount = Math.Min(m_HistoryDetailView.VisibleColumns.Count, Me.GridView1.VisibleColumns.Count)
                    For i = 0 To firstVisibleColumnCount - 1
                        If i = 0 Then
                            pxAdjust = -20
                        Else
                            pxAdjust = 0
                        End If
                        m_HistoryDetailView.VisibleColumns.Item(i).Width = Me.GridView1.VisibleColumns.Item(i).Width + pxAdjust
                    Next
                End If

                If m_ufDetailView IsNot Nothing Then
                    ' Adjust width of uf columns
                    firstVisibleColumnCount = Math.Min(m_ufDetailView.VisibleColumns.Count, Me.GridView1.VisibleColumns.Count)
                    For i = 0 To firstVisibleColumnCount - 1
                        If i = 0 Then
                            pxAdjust = -20
                        Else
                            pxAdjust = 0
                        End If
                        m_ufDetailView.VisibleColumns.Item(i).Width = Me.GridView1.VisibleColumns.Item(i).Width + pxAdjust
                    Next
                End If

                If m_lfDetailView IsNot Nothing Then
                    ' Adjust width of lf columns
                    firstVisibleColumnCount = Math.Min(m_lfDetailView.VisibleColumns.Count, Me.GridView1.VisibleColumns.Count)
                    For i = 0 To firstVisibleColumnCount - 1
                        If i = 0 Then
                            pxAdjust = -20
                        Else
                            pxAdjust = 0
                        End If
                        m_lfDetailView.VisibleColumns.Item(i).Width = Me.GridView1.VisibleColumns.Item(i).Width + pxAdjust
                    Next
                End If


            Catch ex As Exception

            Finally
                ' Enable column width changed event handlers.
                lockChanges = False
                ' The status line is refreshed with the last load message and the grid row count
                ' after every expand, even when width syncing failed.
                UpdateStatus(Me.m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' When a column width is changed in the grid, update the column width of both detail views.
    ''' </summary>
    Private Sub GridView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.ColumnEventArgs)

        Dim pxAdjust As Integer = 0

        ' If another width handler is already propagating, this handler leaves at once, which
        ' stops the handlers from triggering one another in a loop.
        If lockChanges Then Exit Sub

        Try

            ' Disable column width changed event handlers for this function
            lockChanges = True

            ' Only the first visible column gets the -20 offset; the other columns copy the main
            ' view's width exactly.
            If e.Column.VisibleIndex = 0 Then pxAdjust = -20

            If Not (m_HistoryDetailView Is Nothing) Then
                ' The bound check is needed because a detail view can have fewer visible columns
                ' than the main view once grouped columns are hidden.
                If e.Column.VisibleIndex < m_HistoryDetailView.VisibleColumns.Count Then
                    m_HistoryDetailView.VisibleColumns.Item(e.Column.VisibleIndex).Width = e.Column.Width + pxAdjust
                End If
            End If

            If Not (m_ufDetailView Is Nothing) Then
                If e.Column.VisibleIndex < m_ufDetailView.VisibleColumns.Count Then
                    m_ufDetailView.VisibleColumns.Item(e.Column.VisibleIndex).Width = e.Column.Width + pxAdjust
                End If
            End If

            If Not (m_lfDetailView Is Nothing) Then
                If e.Column.VisibleIndex < m_lfDetailView.VisibleColumns.Count Then
                    m_lfDetailView.VisibleColumns.Item(e.Column.VisibleIndex).Width = e.Column.Width + pxAdjust
                End If
            End If


        Catch ex As Exception

        Finally
            ' Re-enable column width changed event handlers.
            lockChanges = False
        End Try

    End Sub

    ''' <summary>
    ''' This is the reverse of the main-view handler: GridView1 receives the width plus 20 at index
    ''' 0, and the other two detail views receive the same width with no offset.
    ''' </summary>
    Private Sub HistoryDetailView_ColumnWidthChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.ColumnEventArgs)

        Dim pxAdjust As Integer = 0

        If lockChanges Then Exit Sub

        Try

            ' Disable column width changed event handlers for this function
            lockChanges = True

            If e.Column.VisibleIndex = 0 Then pxAdjust = 20

            If Not (Me.GridView1 Is Nothing) Then
                If e.Column.VisibleIndex < Me.GridView1.VisibleColumns.Count Then
                    Me.GridView1.VisibleColumns.Item(e.Column.VisibleIndex).Width = e.Column.Width + pxAdjust
                End If
            End If

            If Not (m_ufDetailView Is Nothing) Then
                If e.Column.VisibleIndex < m_ufDetailView.VisibleColumns.Count Then
                    m_ufDetailView.VisibleColumns.Item(e.Column.VisibleIndex).Width = e.Column.Width
                End If
            End If

            If Not (m_lfDetailView Is Nothing) Then
                If e.Column.VisibleIndex < m_lfDetailView.VisibleColumns.Count Then
                    m_lfDetailView.VisibleColumns.Item(e.Column.VisibleIndex).Width = e.Column.Width
                End If
            End If


        Catch ex As Exception

        Finally
            ' Re-enable column width changed event handlers.
            lockChanges = False
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the history-view handler: GridView1 receives the width plus 20 at index 0,
    ''' and the history view and m_lfDetailView receive the width unchanged.
    ''' </summary>
    Private Sub UpperForecastDetailView_ColumnWidthChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.ColumnEventArgs)

        Dim pxAdjust As Integer = 0

        If lockChanges Then Exit Sub

        Try

            ' Disable column width changed event handlers for this function
            lockChanges = True

            If e.Column.VisibleIndex = 0 Then pxAdjust = 20

            If Not (Me.GridView1 Is Nothing) Then
                If e.Column.VisibleIndex < Me.GridView1.VisibleColumns.Count Then
                    Me.GridView1.VisibleColumns.Item(e.Column.VisibleIndex).Width = e.Column.Width + pxAdjust
                End If
            End If

            If Not (m_HistoryDetailView Is Nothing) Then
                If e.Column.VisibleIndex < m_HistoryDetailView.VisibleColumns.Count Then
                    m_HistoryDetailView.VisibleColumns.Item(e.Column.VisibleIndex).Width = e.Column.Width
                End If
            End If

            If Not (m_lfDetailView Is Nothing) Then
                If e.Column.VisibleIndex < m_lfDetailView.VisibleColumns.Count Then
                    m_lfDetailView.VisibleColumns.Item(e.Column.VisibleIndex).Width = e.Column.Width
                End If
            End If

        Catch ex As Exception

        Finally
            ' Re-enable column width changed event handlers.
            lockChanges = False
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the other detail handlers: GridView1 receives the width plus 20 at index 0,
    ''' and the other two detail views copy the width as it is.
    ''' </summary>
    Private Sub LowerForecastDetailView_ColumnWidthChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.ColumnEventArgs)

        Dim pxAdjust As Integer = 0

        If lockChanges Then Exit Sub

        Try

            ' Disable column width changed event handlers for this function
            lockChanges = True

            If e.Column.VisibleIndex = 0 Then
                pxAdjust = 20
            End If

            If Not GridView1 Is Nothing Then
                If e.Column.VisibleIndex < Me.GridView1.VisibleColumns.Count Then
                    Me.GridView1.VisibleColumns.Item(e.Column.VisibleIndex).Width = e.Column.Width + pxAdjust
                End If
            End If

            If Not (m_ufDetailView Is Nothing) Then
                If e.Column.VisibleIndex < m_ufDetailView.VisibleColumns.Count Then
                    m_ufDetailView.VisibleColumns.Item(e.Column.VisibleIndex).Width = e.Column.Width
                End If
            End If

            If Not (m_HistoryDetailView Is Nothing) Then
                If e.Column.VisibleIndex < m_HistoryDetailView.VisibleColumns.Count Then
                    m_HistoryDetailView.VisibleColumns.Item(e.Column.VisibleIndex).Width = e.Column.Width
                End If
            End If


        Catch ex As Exception

        Finally
            ' Re-enable column width changed event handlers.
            lockChanges = False
        End Try
    End Sub

    ''' <summary>
    ''' GridView1 Click - Added to capture the click event within the grid anywhere, and NOT just in 
    ''' grid detail view with a single row, bind to chart
    ''' </summary>
    Private Sub GridView1_RowCellClick(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs)
        Try
            ' The clicked row's handle is passed to UpdateChart, and any error it raises is
            ' swallowed so a click never shows an error.
            UpdateChart(e.RowHandle)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Looks up the named table in the results dataset. An unknown name gives Nothing, and the
    ''' method returns False. Otherwise it finds the row by primary key with Rows.Find and sets the
    ''' named field. It returns True only when a row was found and the assignment succeeded. A table
    ''' without a primary key, or a value the column rejects, throws, and the exception is caught,
    ''' so the result is False.
    ''' </summary>
    Public Function UpdateDataSetCell(ByVal Value As Decimal, RecordId As Integer, FieldName As String, DataSetTableName As String) As Boolean
        Dim crlf As String = vbCrLf
        Dim retVal As Boolean = False

        Try
            If Not m_Report.DatasetResultsDS.Tables(DataSetTableName) Is Nothing Then
                Dim removeThisCode As Integer
                removeThisCode = RecordId
                ' RecordId is matched against the table's primary key, not against a RECORD_ID
                ' column by name.
                Dim row As DataRow = m_Report.DatasetResultsDS.Tables(DataSetTableName).Rows.Find(RecordId)
                If Not row Is Nothing Then
                    row(FieldName) = Value
                    retVal = True
                End If
            End If

        Catch ex As Exception

        Finally

        End Try

        Return retVal
    End Function

End Class
End Namespace
