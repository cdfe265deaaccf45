' Handles the field context-menu commands of the pivot grid `grd` and applies its custom row sort.
' Each menu handler reads its target from the clicked DXMenuItem's Tag and quietly does nothing if
' the sender or Tag is missing. Most handlers expect a PivotGridField in the Tag, but the
' custom-group handler expects the PivotGridMenuEventArgs itself. The handlers then move the field
' to another area, regroup dates, align it, set top-N, format, duplicate or remove it.
' SetPreCreatedCustomSorts replays a view's stored sort through SortAcrossGroups, and
' grd_CustomFieldSort reads CurrentCustomSortField on every comparison. Report state such as
' functions and exception highlights is reached through m_Report, with highlights keyed by the
' selected tab's text.
Imports BrasaZa
Imports NorteVo
Imports QueryDesigner.Documents
Imports DorbeTo
Imports VIS.VISUtils
Imports CyroVia
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Customization
Imports QueryDesigner.QueryDesignObjects
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu

Namespace QueryDesignObjects
Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Row fields other than the custom sort field are ordered by the sort field's column in the
    ''' underlying rows instead of by their own values, but only when their own values differ. Equal
    ''' values keep a result of 0, so rows with the same value stay in one group. Example: row
    ''' values "East" and "West" whose sort-column values are 10 and 5 compare as 1, so "East" goes
    ''' after "West". When no custom sort field is set, or for other areas, the grid's default
    ''' ordering applies.
    ''' </summary>
    Private Sub grd_CustomFieldSort(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotGridCustomFieldSortEventArgs) Handles grd.CustomFieldSort
        If CurrentCustomSortField IsNot Nothing Then
            If e.Field.Area = PivotArea.RowArea And Not e.Field Is CurrentCustomSortField Then
                e.Result = Comparer.Default.Compare(e.Value1, e.Value2)
                If e.Result <> 0 Then
                    Dim s1 As Object = e.GetListSourceColumnValue(e.ListSourceRowIndex1, CurrentCustomSortField.FieldName)
                    Dim s2 As Object = e.GetListSourceColumnValue(e.ListSourceRowIndex2, CurrentCustomSortField.FieldName)
                    ' Comparer.Default cannot order DBNull against a value that implements
                    ' IComparable and would throw. Turning DBNull into Nothing makes a missing
                    ' sort value come before any real one.
                    If TypeOf s1 Is DBNull Then s1 = Nothing
                    If TypeOf s2 Is DBNull Then s2 = Nothing
                    e.Result = Comparer.Default.Compare(s1, s2)
                End If
                ' Marking the event handled makes the grid use e.Result instead of its own
                ' comparison.
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Restores the custom sort stored on a view. A null or blank direction becomes "ASCENDING". A
    ''' blank field name clears CurrentCustomSortField. The field is matched by FieldName and the
    ''' first match wins. If no grid field has that name, nothing is changed and any earlier custom
    ''' sort field stays in place. Any exception is caught with no further action.
    ''' </summary>
    Private Sub SetPreCreatedCustomSorts(ByVal CurrentView As BlueSkyOlapReportView, ByVal ForceRefresh As Boolean)
        Try
            Dim CustomFieldName As String = CurrentView.CustomFieldSortOn
            Dim CustomFieldDir As String = CurrentView.CustomFieldSortDirection
            If CustomFieldName Is Nothing Then CustomFieldName = ""
            If CustomFieldDir Is Nothing Then CustomFieldDir = "ASCENDING"
            If CustomFieldDir.Trim = "" Then CustomFieldDir = "ASCENDING"
            Dim pField As PivotGridField = Nothing
            If CustomFieldName.Trim <> "" Then
                For Each foundField As PivotGridField In grd.Fields
                    If foundField.FieldName = CustomFieldName Then
                        pField = foundField
                        Exit For
                    End If
                Next
                If pField IsNot Nothing Then
                    ' Builds a menu item that looks like a menu click on the field, so
                    ' SortAcrossGroups can be reused with the stored direction instead of a
                    ' direction picked by the user.
                    Dim xmenu As New DXMenuItem("Sort")
                    xmenu.Tag = pField
                    SortAcrossGroups(xmenu, New EventArgs, CustomFieldDir)
                    ' Without ForceRefresh the grid is not re-sorted here, and the caller must
                    ' refresh the data itself.
                    If ForceRefresh Then grd.RefreshData()
                End If
            Else
                CurrentCustomSortField = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Puts the field at the far end of the row area. It is moved into the row area first, and its
    ''' index is then set one past the highest row-area index found. The maximum starts at 0 because
    ''' VB initialises the Integer that way. Example: row fields at indexes 0, 1 and 3 give the
    ''' field index 4.
    ''' </summary>
    Private Sub MoveToRowAreaFar(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As DXMenuItem = Nothing
        Dim MaxRowAreaIndex As Integer
        Dim xfield As PivotGridField
        Dim Nodefield As PivotGridField = Nothing
        xfield = Nothing
        mnu = CType(sender, DXMenuItem)
        If mnu IsNot Nothing Then
            If mnu.Tag IsNot Nothing Then
                Nodefield = CType(mnu.Tag, PivotGridField)
                If Nodefield IsNot Nothing Then
                    Nodefield.Area = PivotArea.RowArea
                    For Each xfield In grd.Fields
                        If xfield.Area = PivotArea.RowArea Then
                            If xfield.AreaIndex > MaxRowAreaIndex Then
                                MaxRowAreaIndex = xfield.AreaIndex
                            End If
                        End If
                    Next
                    ' An index above every other row field makes the field the last one in the row
                    ' area.
                    Nodefield.AreaIndex = MaxRowAreaIndex + 1
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves the field into the row area at index 0, which is the first position, next to the data.
    ''' </summary>
    Private Sub MoveToRowAreaNear(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As DXMenuItem = Nothing
        Dim minRowAreaIndex As Integer
        Dim xfield As PivotGridField
        Dim Nodefield As PivotGridField = Nothing
        xfield = Nothing
        mnu = CType(sender, DXMenuItem)
        If mnu IsNot Nothing Then
            If mnu.Tag IsNot Nothing Then
                Nodefield = CType(mnu.Tag, PivotGridField)
                If Nodefield IsNot Nothing Then
                    Nodefield.Area = PivotArea.RowArea
                    Nodefield.AreaIndex = 0
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does the same as MoveToRowAreaFar, but for the column area. The scan looks only at
    ''' column-area fields, so the field lands after the last of them.
    ''' </summary>
    Private Sub MoveToColumnAreaFar(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As DXMenuItem = Nothing
        Dim MaxColumnAreaIndex As Integer
        Dim xfield As PivotGridField
        Dim Nodefield As PivotGridField = Nothing
        xfield = Nothing
        mnu = CType(sender, DXMenuItem)
        If mnu IsNot Nothing Then
            If mnu.Tag IsNot Nothing Then
                Nodefield = CType(mnu.Tag, PivotGridField)
                If Nodefield IsNot Nothing Then
                    Nodefield.Area = PivotArea.ColumnArea
                    For Each xfield In grd.Fields
                        If xfield.Area = PivotArea.ColumnArea Then
                            If xfield.AreaIndex > MaxColumnAreaIndex Then
                                MaxColumnAreaIndex = xfield.AreaIndex
                            End If
                        End If
                    Next
                    Nodefield.AreaIndex = MaxColumnAreaIndex + 1
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves the field into the column area at index 0, ahead of the other column fields.
    ''' </summary>
    Private Sub MoveToColumnAreaNear(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As DXMenuItem = Nothing
        Dim minColumnAreaIndex As Integer
        Dim xfield As PivotGridField
        Dim Nodefield As PivotGridField = Nothing
        xfield = Nothing
        mnu = CType(sender, DXMenuItem)
        If mnu IsNot Nothing Then
            If mnu.Tag IsNot Nothing Then
                Nodefield = CType(mnu.Tag, PivotGridField)
                If Nodefield IsNot Nothing Then
                    Nodefield.Area = PivotArea.ColumnArea
                    Nodefield.AreaIndex = 0
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does the same as the other Far handlers, but for the data area. The field is placed one past
    ''' the highest data-area index, so it becomes the last summary shown.
    ''' </summary>
    Private Sub MoveToDataAreaFar(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As DXMenuItem = Nothing
        Dim MaxDataAreaIndex As Integer
        Dim xfield As PivotGridField
        Dim Nodefield As PivotGridField = Nothing
        xfield = Nothing
        mnu = CType(sender, DXMenuItem)
        If mnu IsNot Nothing Then
            If mnu.Tag IsNot Nothing Then
                Nodefield = CType(mnu.Tag, PivotGridField)
                If Nodefield IsNot Nothing Then
                    Nodefield.Area = PivotArea.DataArea
                    For Each xfield In grd.Fields
                        If xfield.Area = PivotArea.DataArea Then
                            If xfield.AreaIndex > MaxDataAreaIndex Then
                                MaxDataAreaIndex = xfield.AreaIndex
                            End If
                        End If
                    Next
                    Nodefield.AreaIndex = MaxDataAreaIndex + 1
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves the field into the data area at index 0, so its summary comes first.
    ''' </summary>
    Private Sub MoveToDataAreaNear(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As DXMenuItem = Nothing
        Dim minDataAreaIndex As Integer
        Dim xfield As PivotGridField
        Dim Nodefield As PivotGridField = Nothing
        xfield = Nothing
        mnu = CType(sender, DXMenuItem)
        If mnu IsNot Nothing Then
            If mnu.Tag IsNot Nothing Then
                Nodefield = CType(mnu.Tag, PivotGridField)
                If Nodefield IsNot Nothing Then
                    Nodefield.Area = PivotArea.DataArea
                    Nodefield.AreaIndex = 0
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Chooses the group interval from the clicked item's caption in upper case, so captions match
    ''' in any letter case. Example: "Week of Year" becomes "WEEK OF YEAR" and selects
    ''' DateWeekOfYear. A caption not listed below leaves the field's current interval unchanged, so
    ''' a new menu entry must use one of these texts.
    ''' </summary>
    Private Sub SetDateInterval(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As DXMenuItem = Nothing
        Dim xfield As PivotGridField
        Dim Nodefield As PivotGridField = Nothing
        xfield = Nothing
        mnu = CType(sender, DXMenuItem)
        If mnu IsNot Nothing Then
            If mnu.Tag IsNot Nothing Then
                Nodefield = CType(mnu.Tag, PivotGridField)
                If Nodefield IsNot Nothing Then
                    Dim menuSwitch As String = mnu.Caption.ToUpper
                    Select Case menuSwitch
                        Case "DATE" : Nodefield.GroupInterval = PivotGroupInterval.Date
                        Case "DAY" : Nodefield.GroupInterval = PivotGroupInterval.DateDay
                        Case "DAY OF WEEK" : Nodefield.GroupInterval = PivotGroupInterval.DateDayOfWeek
                        Case "DAY OF YEAR" : Nodefield.GroupInterval = PivotGroupInterval.DateDayOfYear
                        Case "MONTH" : Nodefield.GroupInterval = PivotGroupInterval.DateMonth
                        Case "QUARTER" : Nodefield.GroupInterval = PivotGroupInterval.DateQuarter
                        Case "WEEK OF MONTH" : Nodefield.GroupInterval = PivotGroupInterval.DateWeekOfMonth
                        Case "WEEK OF YEAR" : Nodefield.GroupInterval = PivotGroupInterval.DateWeekOfYear
                        Case "YEAR" : Nodefield.GroupInterval = PivotGroupInterval.DateYear
                        Case "HOUR" : Nodefield.GroupInterval = PivotGroupInterval.Hour
                        Case "DAY AGE" : Nodefield.GroupInterval = PivotGroupInterval.DayAge
                        Case "MONTH AGE" : Nodefield.GroupInterval = PivotGroupInterval.MonthAge
                        Case "WEEK AGE" : Nodefield.GroupInterval = PivotGroupInterval.WeekAge
                        Case "YEAR AGE" : Nodefield.GroupInterval = PivotGroupInterval.YearAge
                    End Select
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Asks for a name, prefilled with the field's current caption. The copy is built by
    ''' DuplicatePivotGridField and added to the grid only when the dialog reports Status as true.
    ''' The dialog is disposed whether it was accepted or cancelled.
    ''' </summary>
    Private Sub DuplicateField(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As DXMenuItem = Nothing
        Dim xfield As PivotGridField
        Dim Nodefield As PivotGridField = Nothing
        xfield = Nothing
        mnu = CType(sender, DXMenuItem)
        If mnu IsNot Nothing Then
            If mnu.Tag IsNot Nothing Then
                Nodefield = CType(mnu.Tag, PivotGridField)
                If Nodefield IsNot Nothing Then
                    Dim frm As New GetNameForm
                    frm.Setup("Field Name: ", "Enter the name of the field")
                    frm.Value = Nodefield.Caption
                    frm.ShowDialog()
                    If frm.Status Then
                        xfield = DuplicatePivotGridField(Nodefield, frm.NewName)
                        grd.Fields.Add(xfield)
                    End If
                    frm.Dispose()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hands the tagged field to EditExistingFunction, which performs the actual edit.
    ''' </summary>
    Private Sub EditFunctionMenuItem(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As DXMenuItem = Nothing
        Dim aPivotField As PivotGridField = Nothing
        mnu = CType(sender, DXMenuItem)
        If mnu IsNot Nothing Then
            If mnu.Tag IsNot Nothing Then
                aPivotField = CType(mnu.Tag, PivotGridField)
                If aPivotField IsNot Nothing Then
                    EditExistingFunction(aPivotField)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the horizontal alignment of the field's value cells through Appearance.Value, leaving
    ''' headers and other appearances as they are.
    ''' </summary>
    Private Sub SetAlignmentCenter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As DevExpress.Utils.Menu.DXMenuItem = Nothing
        Dim aPivotField As PivotGridField = Nothing
        mnu = CType(sender, DevExpress.Utils.Menu.DXMenuItem)
        If mnu IsNot Nothing Then
            If mnu.Tag IsNot Nothing Then
                aPivotField = CType(mnu.Tag, PivotGridField)
                If aPivotField IsNot Nothing Then
                    aPivotField.Appearance.Value.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' HorzAlignment.Near is the left side of the value cells in a left-to-right layout.
    ''' </summary>
    Private Sub SetAlignmentLeft(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As DevExpress.Utils.Menu.DXMenuItem = Nothing
        Dim aPivotField As PivotGridField = Nothing
        mnu = CType(sender, DevExpress.Utils.Menu.DXMenuItem)
        If mnu IsNot Nothing Then
            If mnu.Tag IsNot Nothing Then
                aPivotField = CType(mnu.Tag, PivotGridField)
                If aPivotField IsNot Nothing Then
                    aPivotField.Appearance.Value.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' HorzAlignment.Far is the right side of the value cells in a left-to-right layout.
    ''' </summary>
    Private Sub SetAlignmentRight(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As DevExpress.Utils.Menu.DXMenuItem = Nothing
        Dim aPivotField As PivotGridField = Nothing
        mnu = CType(sender, DevExpress.Utils.Menu.DXMenuItem)
        If mnu IsNot Nothing Then
            If mnu.Tag IsNot Nothing Then
                aPivotField = CType(mnu.Tag, PivotGridField)
                If aPivotField IsNot Nothing Then
                    aPivotField.Appearance.Value.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike the other handlers, this one needs the Tag to hold the whole PivotGridMenuEventArgs,
    ''' and it takes the field from it. A Tag of any other type makes the CType cast throw.
    ''' </summary>
    Private Sub CreateCustomGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mnuItem As DXMenuItem = Nothing
        Dim GrFieldType As BlueSkyGroup.GroupFieldTypes = BlueSkyGroup.GroupFieldTypes.String
        Dim aPivotField As DevExpress.XtraPivotGrid.PivotGridField = Nothing
        Dim frmGrp As GroupsEditor = Nothing
        Dim eData As DevExpress.XtraPivotGrid.PivotGridMenuEventArgs = Nothing
        Dim vals As Object
        Dim ValList As New ArrayList
        Dim i As Integer
        Dim NewGroup As New BlueSkyGroup
        mnuItem = CType(sender, DXMenuItem)
        If mnuItem IsNot Nothing Then
            If mnuItem.Tag IsNot Nothing Then
                eData = CType(mnuItem.Tag, DevExpress.XtraPivotGrid.PivotGridMenuEventArgs)
                If eData IsNot Nothing Then
                    aPivotField = eData.Field
                    If aPivotField IsNot Nothing Then
                        ' Only the non-null values in the field's included filter list are handed
                        ' on, so the editor receives the values currently shown and never a null
                        ' entry.
                        For Each vals In aPivotField.FilterValues.ValuesIncluded
                            If vals IsNot Nothing Then
                                ValList.Add(vals)
                            End If
                        Next
                        ' Maps the field's .NET data type to a group field type, so the editor
                        ' knows how to treat the values it groups.
                        GrFieldType = NewGroup.TypeToGroupType(aPivotField.DataType)
                        ' The editor gets the report's web service URL and current user id
                        ' together with the values and the field name.
                        frmGrp = New GroupsEditor(m_Report.WebServiceURL, m_Report.CurrentUserId, ValList, aPivotField.FieldName, GrFieldType)
                        frmGrp.ShowDialog()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the top-N dialog with the field's current count, type and show-others setting, so
    ''' cancelling changes nothing. All three values are written back together only when the dialog
    ''' reports Status as true.
    ''' </summary>
    Private Sub TopN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mnuItem As DXMenuItem = Nothing
        Dim aPivotField As DevExpress.XtraPivotGrid.PivotGridField = Nothing
        mnuItem = CType(sender, DXMenuItem)
        If mnuItem IsNot Nothing Then
            If mnuItem.Tag IsNot Nothing Then
                aPivotField = CType(mnuItem.Tag, DevExpress.XtraPivotGrid.PivotGridField)
                If aPivotField IsNot Nothing Then
                    Dim frm As New TopNForm
                    frm.TopValueCount = aPivotField.TopValueCount
                    frm.TopValueType = aPivotField.TopValueType
                    frm.TopValueShowOthers = aPivotField.TopValueShowOthers
                    frm.ShowDialog()
                    If frm.Status Then
                        aPivotField.TopValueCount = frm.TopValueCount
                        aPivotField.TopValueType = frm.TopValueType
                        aPivotField.TopValueShowOthers = frm.TopValueShowOthers
                        ' Signals the change through FireWorkbookInfoEvent, and only after the new
                        ' top-N settings are on the field.
                        FireWorkbookInfoEvent()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation before removing a field from the grid, then removes the report
    ''' function behind it, if there is one.
    ''' </summary>
    Private Sub RemoveField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mnuItem As DXMenuItem = Nothing
        Dim aPivotField As PivotGridField = Nothing

        Dim fID As String = ""
        Dim ufname As String = ""
        Dim aFunc As PivotGridFunction = Nothing

        Dim fieldName As String = ""
        Dim fieldCaption As String = ""
        mnuItem = CType(sender, DXMenuItem)
        If mnuItem IsNot Nothing Then
            If mnuItem.Tag IsNot Nothing Then
                aPivotField = CType(mnuItem.Tag, PivotGridField)
                If aPivotField IsNot Nothing Then
                    ' The message names the field by its caption when that is not blank, and by
                    ' its FieldName otherwise. The dialog title always shows the FieldName,
                    ' because fieldCaption is filled from FieldName.
                    fieldName = aPivotField.FieldName
                    fieldCaption = aPivotField.FieldName
                    If aPivotField.Caption IsNot Nothing Then
                        If aPivotField.Caption.Trim <> "" Then
                            fieldName = aPivotField.Caption
                        End If
                    End If
                    If NorteVo.Globals.bsMessageBox("Remove the field """ & fieldName & """ permanently from the report?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Remove?  [" & fieldCaption & "]") = bsMsgBox.ReturnValues.Yes Then
                        ' The field leaves the grid before the function cleanup runs. An error
                        ' during cleanup therefore still leaves the field removed.
                        grd.Fields.Remove(aPivotField)

                        Try

                            ' Finds the function by the field's UnboundFieldName. The "bsFnX"
                            ' prefix is stripped, and both the bare id and the prefixed form are
                            ' tried as keys. Example: "bsFnX12" first tries "12" and then
                            ' "bsFnX12". A null unbound name is treated as empty, so both lookups
                            ' use that empty key or the bare prefix.
                            ufname = aPivotField.UnboundFieldName
                            If ufname Is Nothing Then ufname = ""
                            fID = ufname.Replace("bsFnX", "")
                            aFunc = m_Report.Functions.ItemData(fID)
                            If aFunc Is Nothing Then
                                aFunc = m_Report.Functions.ItemData("bsFnX" & fID)
                            End If
                            If aFunc IsNot Nothing Then
                                m_Report.Functions.Remove(aFunc)
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Clears the cell (summary) format completely, then resets the value format according to the
    ''' field's data type. DateTime values get month/day/year with 12-hour time and AM/PM. Strings
    ''' get no format. Every other type gets a whole-number pattern with no group separators, so
    ''' 1234.56 is shown as 1235.
    ''' </summary>
    Private Sub RemoveFormatting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mnuItem As DXMenuItem = Nothing
        Dim aPivotField As PivotGridField = Nothing

        Dim fID As String = ""
        Dim ufname As String = ""
        Dim aFunc As PivotGridFunction = Nothing

        Dim fieldName As String = ""
        mnuItem = CType(sender, DXMenuItem)
        If mnuItem IsNot Nothing Then
            If mnuItem.Tag IsNot Nothing Then
                aPivotField = CType(mnuItem.Tag, PivotGridField)
                If aPivotField IsNot Nothing Then
                    aPivotField.CellFormat.Format = Nothing
                    aPivotField.CellFormat.FormatType = DevExpress.Utils.FormatType.None
                    aPivotField.CellFormat.FormatString = ""
                    If aPivotField.DataType Is GetType(DateTime) Then
                        aPivotField.ValueFormat.FormatString = "MM/dd/yyyy hh:mm tt"
                        aPivotField.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                    ElseIf aPivotField.DataType Is GetType(String) Then
                        aPivotField.ValueFormat.FormatString = ""
                        aPivotField.ValueFormat.FormatType = DevExpress.Utils.FormatType.None
                    Else
                        aPivotField.ValueFormat.FormatString = "#############0"
                        aPivotField.ValueFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Data-area fields edit their CellFormat, which formats the summary cells. Fields in any other
    ''' area edit their ValueFormat, which formats the header values. The format type is passed as
    ''' its enum name, such as "Numeric". The dialog also receives the report's exception highlights
    ''' and the selected tab's text, so highlights are handled per view.
    ''' </summary>
    Private Sub FormatField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mnuItem As DXMenuItem = Nothing
        Dim aPivotField As PivotGridField = Nothing
        mnuItem = CType(sender, DXMenuItem)
        If mnuItem IsNot Nothing Then
            If mnuItem.Tag IsNot Nothing Then
                aPivotField = CType(mnuItem.Tag, PivotGridField)
                If aPivotField IsNot Nothing Then
                    Dim fmtData As FormatData
                    If aPivotField.Area = PivotArea.DataArea Then
                        fmtData = New FormatData(aPivotField.FieldName, aPivotField.CellFormat.FormatString, aPivotField.CellFormat.FormatType.ToString, m_Report.ExceptionHighlights, ViewTabs.SelectedTabPage.Text, 0)
                    Else
                        fmtData = New FormatData(aPivotField.FieldName, aPivotField.ValueFormat.FormatString, aPivotField.ValueFormat.FormatType.ToString, m_Report.ExceptionHighlights, ViewTabs.SelectedTabPage.Text, 0)
                    End If
                    fmtData.SummaryAggregationType = aPivotField.SummaryType
                    fmtData.ShowDialog()
                    ' Nothing is applied unless the dialog reports Status as true. Within that,
                    ' format changes are applied only when FormatChanged is set.
                    If fmtData.Status Then
                        If aPivotField.Area = PivotArea.DataArea Then
                            If fmtData.FormatChanged Then
                                ' Only the strings "Number", "DateTime" and "Custom" change the
                                ' format type. Any other value keeps the current type and still
                                ' replaces the format string.
                                If fmtData.FormatType = "Number" Then aPivotField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                                If fmtData.FormatType = "DateTime" Then aPivotField.CellFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                If fmtData.FormatType = "Custom" Then aPivotField.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                                aPivotField.CellFormat.FormatString = fmtData.FormatString
                                ' The summary type is written back only for data-area fields,
                                ' because only those have summaries.
                                aPivotField.SummaryType = fmtData.SummaryAggregationType
                            End If
                        Else
                            If fmtData.FormatChanged Then
                                If fmtData.FormatType = "Number" Then aPivotField.ValueFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                                If fmtData.FormatType = "DateTime" Then aPivotField.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                If fmtData.FormatType = "Custom" Then aPivotField.ValueFormat.FormatType = DevExpress.Utils.FormatType.Custom
                                aPivotField.ValueFormat.FormatString = fmtData.FormatString
                            End If
                        End If
                        ' The highlights are stored and reloaded onto the grid for the selected
                        ' tab every time the dialog is accepted, even when the format itself did
                        ' not change.
                        m_Report.ExceptionHighlights = fmtData.ExceptionHighlights
                        m_Report.ExceptionHighlights.LoadHighlights(grd, ViewTabs.SelectedTabPage.Text)
                    End If
                End If
            End If
        End If
    End Sub
End Class
End Namespace
