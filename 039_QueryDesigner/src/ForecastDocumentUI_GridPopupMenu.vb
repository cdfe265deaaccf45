#Region "Imports"

Imports System.Data.SqlClient

Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.ViewInfo
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls

Imports BrasaZa.DatabaseRoutines
Imports NorteVo.Globals
Imports NorteVo.bsControls
Imports NorteVo.bsMsgBox
Imports NorteVo.bsDateFunctions

Imports QueryDesigner.MyPivotGridControl
Imports QueryDesigner.ForecastDefControl
Imports QueryDesigner.clsPivotGridHelper


#End Region

Partial Public Class ForecastDocumentUI
  Inherits DevExpress.XtraEditors.XtraForm

#Region "Declares"

#End Region

#Region "Constants"

#End Region

#Region "DXPopup Menu and Routines"

  ''' <summary>
  ''' Displays a menu when the grid is right clicked
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub grd_ShowMenu(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotGridMenuEventArgs)

    Dim m As DXMenuItem = Nothing

    Dim blnIsDimRow As Boolean = False
    Dim blnIsDimColumn As Boolean = False
    Dim blnIsDataFieldRow As Boolean = False
    Dim alItemsToRemove As New ArrayList
    Dim rowDrillDownDataSource As PivotDrillDownDataSource = Nothing
    Dim i As Integer
    Dim strName As String = ""
    Dim blnAddRemAdjLine As Boolean = True

    Try

      ' Only show this menu if it's a field value
      If e.MenuType <> PivotGridMenuType.FieldValue Then Exit Sub

      ' determine if the field right clicked is in the row drop area
      If Not e.HitInfo.ValueInfo.Field Is Nothing _
        AndAlso e.HitInfo.ValueInfo.Field.Area = PivotArea.RowArea _
        Then
        blnIsDimRow = True
      End If
      ' determine if the field right clicked is in the column drop area
      If Not e.HitInfo.ValueInfo.Field Is Nothing _
        AndAlso e.HitInfo.ValueInfo.Field.Area = PivotArea.ColumnArea _
        Then
        blnIsDimColumn = True
      End If

      ' This drill-down source becomes the Tag of the adjustment items, and the handlers dispose
      ' it in Finally after one use.
      rowDrillDownDataSource = e.HitInfo.ValueInfo.CreateDrillDownDataSource()

      Dim menu As DXPopupMenu = e.Menu

      ' get rid of any sorting
      If blnIsDimRow Then

        ' Matching items are collected first and removed in a second loop, because removing from
        ' menu.Items inside the For Each would invalidate the enumerator.
        For Each m In menu.Items
          If m.Caption.ToUpper.Contains("SORT") Then
            alItemsToRemove.Add(m)
          End If
        Next

        For i = 0 To alItemsToRemove.Count - 1
          menu.Items.Remove(alItemsToRemove(i))
        Next

        ' Add a popup item for "View Model Information"

        ' see if each item being removed is at end
        ' and if so then set the beginning group for the action
        ' item being added to true

        m = New DXMenuItem("Model Information", AddressOf ViewModelLog_Click)
        ' A separator is only drawn when items remain above, so an empty menu does not start with
        ' a group line.
        If menu.Items.Count > 0 Then
          m.BeginGroup = True
        Else
          m.BeginGroup = False
        End If
        ' assign information to identify what to run
        m.Tag = e
        menu.Items.Add(m)

        ' if this is one of the allowed dimensions then
        ' allow the user to manage events
        If IsFieldAGroupField(e.HitInfo.ValueInfo.Field) _
        Or e.HitInfo.ValueInfo.Field.FieldName = "DATATYPE" Then
          m = New DXMenuItem("Manage Events", AddressOf ManageEvents_Click)
          m.BeginGroup = False
          m.Tag = e
          menu.Items.Add(m)
        End If
        If IsFieldAGroupField(e.HitInfo.ValueInfo.Field) _
        Or e.HitInfo.ValueInfo.Field.FieldName = "DATATYPE" Then
          m = New DXMenuItem("Generate forecast data for this selection", AddressOf RegenerateForecast_Click)
          m.BeginGroup = False
          ' assign information to identify what to run
          m.Tag = e
          menu.Items.Add(m)
        End If

        m = New DXMenuItem("Add Adjustment Line", AddressOf AddAdjustmentLine_Click)
        If menu.Items.Count > 0 Then
          m.BeginGroup = True
        Else
          m.BeginGroup = False
        End If
        ' assign information to identify what to run
        m.Tag = rowDrillDownDataSource
        menu.Items.Add(m)

        ' Remove is offered only when every drill-down row is an adjustment line. With no
        ' drill-down source, or zero rows, the flag stays True and Remove is still shown.
        If Not rowDrillDownDataSource Is Nothing Then

          ' determine if value is not an actual data line
          For i = 0 To rowDrillDownDataSource.RowCount - 1

            ' A null DATATYPE counts as an empty name, which is not an adjustment, so it hides
            ' Remove.
            strName = rowDrillDownDataSource(i)("DATATYPE")
            If strName Is Nothing Then strName = ""

            If Not strName.StartsWith(AdjustmentPrefix) Then
              blnAddRemAdjLine = False
              Exit For
            End If
          Next
        End If

        ' remove adjustment line
        If blnAddRemAdjLine Then
          m = New DXMenuItem("Remove Adjustment Line", AddressOf RemoveAdjustmentLine_Click)
          m.BeginGroup = False
          ' assign information to identify what to run
          m.Tag = rowDrillDownDataSource
          menu.Items.Add(m)
        End If

      End If

      ' Percentage adjustment is offered for both row and column fields, unlike the row-only items
      ' above.
      If (blnIsDimRow Or blnIsDimColumn) Then

        m = New DXMenuItem("Adjust by Percentage", AddressOf AdjustByPercentage_Click)
        If menu.Items.Count > 0 Then
          m.BeginGroup = True
        Else
          m.BeginGroup = False
        End If
        ' assign information to identify what to run
        m.Tag = rowDrillDownDataSource
        menu.Items.Add(m)

      End If

    Catch ex As Exception
      bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    End Try
  End Sub

  Private Sub RegenerateForecast_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim args As PivotGridMenuEventArgs

    Dim strWHERE As String
    Dim m As DXMenuItem = Nothing
    Dim TmpStr As String = ""
    Dim strName As String = ""

    Try

      m = CType(sender, DXMenuItem)

      If m Is Nothing OrElse m.Tag Is Nothing Then Exit Sub

      args = CType(m.Tag, PivotGridMenuEventArgs)

      If Not args Is Nothing Then


        ' Regeneration is restricted by the WHERE text built from the clicked header's field
        ' values.
        strWHERE = BuildGridGroupWHERE(args)

        ' Re-force the grid data. This will rerun the GridGroup update function
        ' If forced it should make full use of all FUSD's
        ReForecastData(strWHERE)

      End If

    Catch ex As Exception
      bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    Finally

    End Try

  End Sub


  Private Sub EditToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click

    grd.ShowEditor()

  End Sub

  Private Sub HighlightToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HighlightToolStripMenuItem.Click

    Dim x As Integer
    Dim y As Integer
    Dim ci As PivotCellEventArgs
    Dim strKey As String = ""
    Dim tmp As String = ""

    Try

      ' BeginUpdate is paired with EndUpdate in Finally so the grid redraws once, even when a key
      ' cannot be built.
      grd.BeginUpdate()

      Dim rect As Rectangle = grd.Cells.Selection
      If Not rect.IsEmpty Then
        ' Selection's Right and Bottom are exclusive, hence the -1. For example, Left 2 and Right
        ' 5 covers columns 2, 3 and 4.
        For x = rect.Left To rect.Right - 1
          For y = rect.Top To rect.Bottom - 1
            ' Only display cell if it has a value (has drilldown data)
            ci = grd.Cells.GetCellInfo(x, y)
            ' GetCellInfo can return Nothing for a position without a cell; those positions are
            ' skipped.
            If Not ci Is Nothing Then
              strKey = BuildCellAttrKey(ci)
              ' 1 sets the highlight and 0 clears it; the Remove handlers use the same keys with
              ' 0.
              m_CellAttr.SetHighlight(strKey, 1)
            End If
          Next
        Next
      Else
        ci = grd.Cells.GetFocusedCellInfo
        strKey = BuildCellAttrKey(ci)
        m_CellAttr.SetHighlight(strKey, 1)
      End If

    Catch ex As Exception
      bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    Finally
      grd.EndUpdate()
    End Try

  End Sub

  Private Sub RemoveHighlightToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveHighlightToolStripMenuItem.Click


    Dim x As Integer
    Dim y As Integer
    Dim ci As PivotCellEventArgs
    Dim strKey As String = ""
    Dim tmp As String = ""

    Try

      grd.BeginUpdate()

      Dim rect As Rectangle = grd.Cells.Selection
      If Not rect.IsEmpty Then
        For x = rect.Left To rect.Right - 1
          For y = rect.Top To rect.Bottom - 1
            ' Only display cell if it has a value (has drilldown data)
            ci = grd.Cells.GetCellInfo(x, y)
            If Not ci Is Nothing Then
              strKey = BuildCellAttrKey(ci)
              m_CellAttr.SetHighlight(strKey, 0)
            End If
          Next
        Next
      Else
        ci = grd.Cells.GetFocusedCellInfo
        strKey = BuildCellAttrKey(ci)
        m_CellAttr.SetHighlight(strKey, 0)
      End If

    Catch ex As Exception
      bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    Finally
      grd.EndUpdate()
    End Try

  End Sub


  Private Sub CommentToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommentToolStripMenuItem.Click

    Dim CommentsForm As CommentsForum = Nothing
    Dim m As DXMenuItem = Nothing
    Dim TmpStr As String = ""
    Dim strKey As String = ""
    Dim ci As PivotCellEventArgs

    Try

      grd.BeginUpdate()

      ci = grd.Cells.GetFocusedCellInfo
      strKey = BuildCellAttrKey(ci)

      CommentsForm = New CommentsForum(m_CellAttr, fgen.Sequence, strKey)
      CommentsForm.ShowDialog()

    Catch ex As Exception
      bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    Finally
      ' EndUpdate and Refresh run after the dialog closes, so comment changes made in
      ' CommentsForum show on the grid.
      grd.EndUpdate()
      If Not CommentsForm Is Nothing Then CommentsForm.Dispose()
      CommentsForm = Nothing

      grd.Refresh()
      Application.DoEvents()
    End Try

  End Sub

  Private Sub CopyToClipboardToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToClipboardToolStripMenuItem.Click

    Try

      ' Copy errors are ignored, and the clipboard is left as it was.
      grd.Cells.CopySelectionToClipboard()

    Catch ex As Exception

    End Try

  End Sub

  Private Sub riic_BeforeShowMenu(ByVal sender As Object, ByVal e As BeforeShowMenuEventArgs)

    Dim m As DXMenuItem = Nothing

    Dim blnIsDimRow As Boolean = False
    Dim blnIsDimColumn As Boolean = False
    Dim alItemsToRemove As New ArrayList
    Dim rowDrillDownDataSource As PivotDrillDownDataSource = Nothing
    Dim i As Integer
    Dim blnAddRemAdjLine As Boolean = True
    Dim strHeaderValue As String = ""
    Dim cea As PivotCellEventArgs = Nothing


    Try

      ' The menu is built for the focused cell, not for the position of the click.
      cea = grd.Cells.GetCellInfo(grd.Cells.FocusedCell.X, grd.Cells.FocusedCell.Y)

      rowDrillDownDataSource = cea.CreateDrillDownDataSource()

      Dim menu As DXPopupMenu = e.Menu

      ' Items added on a previous opening are removed by caption so they are not duplicated. The
      ' captions added below must keep containing these words; "Remove Highlight" is caught by
      ' "Highlight".
      For Each m In menu.Items
        If m.Caption.Contains("Adjustment Line") _
        Or m.Caption.Contains("Highlight") _
        Or m.Caption.Contains("Comments") Then
          alItemsToRemove.Add(m)
        End If
      Next

      For i = 0 To alItemsToRemove.Count - 1
        menu.Items.Remove(alItemsToRemove(i))
      Next

      ' Add a popup item for "Highlight"

      ' see if each item being removed is at end
      ' and if so then set the beginning group for the action
      ' item being added to true

      m = New DXMenuItem("Highlight", AddressOf Highlight_Click)
      If menu.Items.Count > 0 Then
        m.BeginGroup = True
      Else
        m.BeginGroup = False
      End If
      ' assign information to identify what to run
      m.Tag = cea
      menu.Items.Add(m)

      m = New DXMenuItem("Remove Highlight", AddressOf RemoveHighlight_Click)
      m.BeginGroup = False
      ' assign information to identify what to run
      m.Tag = cea
      menu.Items.Add(m)

      m = New DXMenuItem("Comments", AddressOf Comments_Click)
      If menu.Items.Count > 0 Then
        m.BeginGroup = True
      Else
        m.BeginGroup = False
      End If
      ' assign information to identify what to run
      m.Tag = cea
      menu.Items.Add(m)


    Catch ex As Exception
    Finally
      If Not rowDrillDownDataSource Is Nothing Then
        rowDrillDownDataSource.Dispose()
        rowDrillDownDataSource = Nothing
      End If
    End Try
  End Sub

  Private Sub Comments_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim CommentsForm As CommentsForum = Nothing
    Dim m As DXMenuItem = Nothing
    Dim TmpStr As String = ""
    Dim strKey As String = ""
    Dim cea As PivotCellEventArgs

    Try

      grd.BeginUpdate()
      m = CType(sender, DXMenuItem)

      If Not m Is Nothing _
      AndAlso Not m.Tag Is Nothing _
      AndAlso TypeOf m.Tag Is PivotCellEventArgs Then

        cea = m.Tag


        strKey = BuildCellAttrKey(cea)

        CommentsForm = New CommentsForum(m_CellAttr, fgen.Sequence, strKey)
        CommentsForm.ShowDialog()

      End If
    Catch ex As Exception
      bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    Finally
      grd.EndUpdate()
      If Not CommentsForm Is Nothing Then CommentsForm.Dispose()
      CommentsForm = Nothing

      grd.Refresh()
      Application.DoEvents()
    End Try

  End Sub

  Private Sub Highlight_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim x As Integer
    Dim y As Integer
    Dim m As DXMenuItem = Nothing
    Dim strKey As String = ""
    Dim cea As PivotCellEventArgs
    Dim tmp As String = ""

    Try

      grd.BeginUpdate()
      m = CType(sender, DXMenuItem)

      If Not m Is Nothing _
      AndAlso Not m.Tag Is Nothing _
      AndAlso TypeOf m.Tag Is PivotCellEventArgs Then

        cea = m.Tag

        ' A non-empty selection takes precedence over the tagged cell. The Tag cell is used only
        ' when nothing is selected.
        Dim rect As Rectangle = grd.Cells.Selection

        If Not rect.IsEmpty Then
          For x = rect.Left To rect.Right - 1
            For y = rect.Top To rect.Bottom - 1
              ' Only display cell if it has a value (has drilldown data)
              cea = grd.Cells.GetCellInfo(x, y)
              If Not cea Is Nothing Then
                strKey = BuildCellAttrKey(cea)
                m_CellAttr.SetHighlight(strKey, 1)
              End If
            Next
          Next
        Else
          strKey = BuildCellAttrKey(cea)
          m_CellAttr.SetHighlight(strKey, 1)
        End If
      End If
    Catch ex As Exception
      bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    Finally
      grd.EndUpdate()
    End Try

  End Sub

  Private Sub RemoveHighlight_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim x As Integer
    Dim y As Integer
    Dim m As DXMenuItem = Nothing
    Dim strKey As String = ""
    Dim cea As PivotCellEventArgs
    Dim tmp As String = ""

    Try

      grd.BeginUpdate()
      m = CType(sender, DXMenuItem)

      If Not m Is Nothing _
      AndAlso Not m.Tag Is Nothing _
      AndAlso TypeOf m.Tag Is PivotCellEventArgs Then

        cea = m.Tag

        Dim rect As Rectangle = grd.Cells.Selection

        If Not rect.IsEmpty Then
          For x = rect.Left To rect.Right - 1
            For y = rect.Top To rect.Bottom - 1
              ' Only display cell if it has a value (has drilldown data)
              cea = grd.Cells.GetCellInfo(x, y)
              If Not cea Is Nothing Then
                strKey = BuildCellAttrKey(cea)
                m_CellAttr.SetHighlight(strKey, 0)
              End If
            Next
          Next
        Else
          strKey = BuildCellAttrKey(cea)
          m_CellAttr.SetHighlight(strKey, 0)
        End If
      End If
    Catch ex As Exception
      bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    Finally
      grd.EndUpdate()
    End Try

  End Sub

  Private Sub ViewModelLog_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim m As DXMenuItem = Nothing
    Dim dr As PivotDrillDownDataSource = Nothing
    Dim args As PivotGridMenuEventArgs

    Try
      m = CType(sender, DXMenuItem)

      If m Is Nothing OrElse m.Tag Is Nothing Then Exit Sub

      args = CType(m.Tag, PivotGridMenuEventArgs)
      If Not args Is Nothing Then
        dr = args.HitInfo.ValueInfo.CreateDrillDownDataSource()
        ShowForecastInfoPopup(dr)
      End If

    Catch ex As Exception
      bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    Finally
      ' The drill-down source is created per click and disposed here, whether or not the popup
      ' succeeded.
      If Not dr Is Nothing Then
        dr.Dispose()
        dr = Nothing
      End If
    End Try

  End Sub

  Private Sub ManageEvents_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim m As DXMenuItem = Nothing
    Dim args As PivotGridMenuEventArgs

    Try

      m = CType(sender, DXMenuItem)

      If m Is Nothing OrElse m.Tag Is Nothing Then Exit Sub

      args = CType(m.Tag, PivotGridMenuEventArgs)

      If Not args Is Nothing Then
        ManageEvents(args)
      End If

    Catch ex As Exception
      bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    Finally

    End Try

  End Sub

  ''' <summary>
  ''' Adds an adjustment line named by the user under every forecast source row in the clicked
  ''' header's drill-down.
  ''' </summary>
  Private Sub AddAdjustmentLine_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    ' When adding adjustment records we can add an adjustment to the TOTAL record or 
    ' an adjustment can be added on an unspecified RowDown. Usually, if the dataType 
    ' is an adjustment then, the RowDown has to be unspecified.
    Dim dt As PivotDrillDownDataSource = Nothing
    Dim vRowDown As String = ""
    Dim Status As GetAdjustmentLineName = Nothing
    Dim idx As Integer
    Dim m As DXMenuItem = Nothing
    Dim blnGridRefreshNeeded As Boolean = False
    Dim strBaseType As String = ""
    Dim blnMsgDisplayed As Boolean = False
    Dim k As Integer = 0
    Dim blnRunUpdate As Boolean = True
    Dim intRowCount As Integer = 0

    Try
      grd.BeginUpdate()
      m = CType(sender, DXMenuItem)

      ' Does menu have DrillDown object
      If m Is Nothing OrElse m.Tag Is Nothing Then Exit Sub
      dt = m.Tag

      ' Datatable
      If dt Is Nothing Then Exit Sub

      ' Get input from user
      Status = New GetAdjustmentLineName
      Status.ShowDialog()

      ' Did the user enter what they wanted as output?
      If Not Status.Status Then
        Exit Sub
      End If

      Application.DoEvents()
      blnGridRefreshNeeded = True
      ' the name the user specifies
      vRowDown = Status.SelectedValue

      intRowCount = dt.RowCount

      ' For each record in the datasource, determine if the adjustment type exists 
      ' in each row. If it does then alert the user and move on to the next row. If it 
      ' doesn't exist then add a new row to the grid.
      For idx = 0 To dt.RowCount - 1
        ' determine if the record being iterated is a forecast source row
        strBaseType = dt(idx)("DATATYPE")
        If strBaseType Is Nothing Then strBaseType = ""

        ' only add adjustment lines to forecast source rows
        If strBaseType = fgen.ForecastName Then
          ' Check for adjustment type. If it does exists then move on to the next row. 
          ' Else add a new row. 
          If Not DoesAdjustmentTypeExist(dt(idx), vRowDown) Then
            ' the name of the adjustment row must be specified. There are no units for 
            ' this row because it is the first time this adjustment is being applied
            AddAdjustmentLine(dt(idx), vRowDown, 0, "UNITS", blnRunUpdate)
          Else
            ' The duplicate warning is shown once per click, not once per row that already has the
            ' adjustment.
            If Not blnMsgDisplayed Then
              bsMessageBox("The adjustment type """ & vRowDown & """ already exists.", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
              blnMsgDisplayed = True
            End If
          End If
        End If

        ' update the status bar
        If intRowCount > 0 Then
          ' idx / intRowCount is floating-point division. For example, idx 5 of 20 rows gives 25;
          ' the last row reports 95, and Finally resets the status to 0.
          k = CInt(Math.Abs((idx / intRowCount) * 100))
          UpdateStatus("Adding Adjustment Rows...", k)
        End If

      Next

    Catch ex As Exception
      UpdateStatus("", 0)
      bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    Finally
      UpdateStatus("", 0)
      If Not Status Is Nothing Then
        Status.Dispose()
        Status = Nothing
      End If
      If Not dt Is Nothing Then
        dt.Dispose()
        dt = Nothing
      End If
      grd.EndUpdate()
      If blnGridRefreshNeeded Then
        grd.RefreshData()
      End If
    End Try

  End Sub

  ''' <summary>
  ''' Deletes the adjustment rows in the clicked header's drill-down and drops their allocation and
  ''' adjustment amount lookup entries.
  ''' </summary>
  Private Sub RemoveAdjustmentLine_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim dt As PivotDrillDownDataSource = Nothing
    Dim strAdjName As String = ""
    Dim i As Integer
    Dim m As DXMenuItem = Nothing
    Dim alKeys As New ArrayList
    Dim intKey As Integer = 0
    Dim dr As DataRow = Nothing
    Dim strBaseType As String = ""
    Dim dblTotalUnitForAdjustment As Decimal = 0
    Dim blAllowDelete As Boolean = True
    Dim alGridGroups As New ArrayList
    Dim strGridGroup As String = ""
    Dim strAdjKey As String
    Dim alAdjTypes As New ArrayList

    Try

      grd.BeginUpdate()
      m = CType(sender, DXMenuItem)

      If Not m Is Nothing AndAlso Not m.Tag Is Nothing Then

        dt = m.Tag

        If Not dt Is Nothing Then

          For i = 0 To dt.RowCount - 1

            strBaseType = dt(i)("DATATYPE")
            If strBaseType Is Nothing Then strBaseType = ""

            ' check if adjustment is being deleted
            If strBaseType.StartsWith(AdjustmentPrefix) Then
              ' The primary key is kept so the rows can later be found in m_DataTable. Rows.Find
              ' needs a primary key on that table.
              alKeys.Add(dt(i)("PK__RECORD_ID"))

              ' check if adjustment contains values
              If Not dt(i)("UNITS") Is Nothing Then
                ' Units are summed across all adjustment rows. For example, +5 and -5 total 0, so
                ' no confirmation is asked.
                dblTotalUnitForAdjustment = dblTotalUnitForAdjustment + CDec(dt(i)("UNITS"))
              End If

              ' get grid group key from any adjustment record then store it in the arraylist
              ' for removal from m_AllocLookup later on.
              strGridGroup = BuildGridGroupKeyLowestLevelByDate(dt(i))
              ' add GridGroupKey to arraylist of items to remove from hashtable later
              alGridGroups.Add(strGridGroup)
              alAdjTypes.Add(strBaseType)

            End If
          Next

          ' make sure that the adjustment doesn't contain values
          If dblTotalUnitForAdjustment <> 0 Then
            ' The prefix is stripped so the message shows the name as the user entered it.
            If bsMessageBox(strBaseType.Replace(AdjustmentPrefix, "") & " still" _
                             & " contains values, are you sure you want to remove it?", bsMsgBox.Buttons.YesNo _
                             , bsMsgBox.MsgBoxStyle.Question, "Validation") = bsMsgBox.ReturnValues.No Then
              blAllowDelete = False
            End If
          Else
            blAllowDelete = True
          End If

          If blAllowDelete Then

            ' remove adjustment rows
            For Each intKey In alKeys

              ' A row that is no longer in the table is skipped.
              dr = m_DataTable.Rows.Find(intKey)
              If Not dr Is Nothing Then
                ' Delete marks the row as deleted; it is not removed from the table until changes
                ' are accepted.
                dr.Delete()
              End If

            Next

            For i = 0 To alGridGroups.Count - 1
              strGridGroup = CStr(alGridGroups(i))
              ' remove the Allocation Percentage line
              m_AllocLookup.Remove(strGridGroup)
              ' remove the Adjustment Amount Line
              strAdjKey = strGridGroup & CStr(alAdjTypes(i))
              m_AdjustmentLookup.Remove(strAdjKey)
            Next

          End If

        End If

      End If

    Catch ex As Exception
      bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    Finally
      If Not dt Is Nothing Then
        dt.Dispose()
        dt = Nothing
      End If
      grd.EndUpdate()
      ' blAllowDelete starts True, so data is refreshed on every path except an answer of No.
      If blAllowDelete Then
        grd.RefreshData()
      End If
      alKeys = Nothing
    End Try

  End Sub

#End Region

End Class
