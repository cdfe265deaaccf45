' Builds string keys and SQL filter text that identify pivot-grid cells and header groups, and
' applies percent or value adjustments entered by the user to drill-down rows by writing
' adjustment lines into m_DataTable. BuildCellAttrKey joins a cell's row and column field values
' down to the cell's level. BuildGridGroupKey and BuildGridGroupWHERE turn a clicked header value
' and its parent fields into a key or into an AND-joined equality clause. AdjustValuesBy asks for
' the amount through GetForecastValueForm and sorts the drill-down rows by a date-first key. It
' then either edits the user's own adjustment line in place, or updates or adds one allocation
' line per key group through UpdateAdjustmentLine or AddAdjustmentLine. AddAdjustmentLine
' registers each new line in m_AdjustmentLookup, and allocation lines also in m_AllocLookup, which
' DoesAdjustmentTypeExist reads back.
Imports ELDENIA.QueryTools
Imports ELDENIA.QueryDesigner.SubClasses
Imports ELDENIA.Forecast
Imports ELDENIA.Forecast.SubClasses
Imports ELDENIA.Forecast.Classes
Imports NorteVo

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns a key made in one pass over grd.Fields in their collection order. It appends the
    ''' value of each row-area field whose AreaIndex is at most the cell's row field index, and of
    ''' each column-area field up to the column field index. Dates are written as yyyyMMdd digits,
    ''' and Nothing values add nothing, with no separator. For example, row values 'C100' and 'P7'
    ''' at level 1 plus one date column at level 0 give 'C100P7' followed by the eight date digits,
    ''' ordered as the fields sit in grd.Fields.
    ''' </summary>
    Private Function BuildCellAttrKey(ByVal e As Object) As String
        Dim sb As New System.Text.StringBuilder
        Dim key As String = ""

        Dim pf As DevExpress.XtraPivotGrid.PivotGridField = Nothing

        Dim rInd As Integer = 0
        Dim rInd2 As Integer = 0

        Dim fld As Object = Nothing

        Dim std As DateTime


        ' A Nothing argument returns an empty key. An argument of any other type leaves fld as
        ' Nothing for every field, so it also yields an empty key.
        If e Is Nothing Then
            Return ""
        End If
        Dim pcdcea As DevExpress.XtraPivotGrid.PivotCustomDrawCellEventArgs
        Dim pcea As DevExpress.XtraPivotGrid.PivotCellEventArgs

        Try
            'determine the level of the grid based on the row index and column index
            If TypeOf e Is DevExpress.XtraPivotGrid.PivotCustomDrawCellEventArgs Then
                pcdcea = e
                ' When the cell has no row field, rInd stays 0, so only row-area fields at
                ' AreaIndex 0 are read. The column field below is handled the same way.
                If pcdcea.RowField IsNot Nothing Then
                    rInd = pcdcea.RowField.AreaIndex
                End If
                If pcdcea.ColumnField IsNot Nothing Then
                    rInd2 = pcdcea.ColumnField.AreaIndex
                End If
            End If

            ' This check is independent of the one above. If e matches both types, the values are
            ' simply read a second time from the same object.
            If TypeOf e Is DevExpress.XtraPivotGrid.PivotCellEventArgs Then
                pcea = e
                If pcea.RowField IsNot Nothing Then
                    rInd = pcea.RowField.AreaIndex
                End If
                If pcea.ColumnField IsNot Nothing Then
                    rInd2 = pcea.ColumnField.AreaIndex
                End If
            End If

            For Each pf In grd.Fields
                If pf.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea AndAlso pf.AreaIndex <= rInd Then
                    If TypeOf e Is DevExpress.XtraPivotGrid.PivotCustomDrawCellEventArgs Then
                        fld = pcdcea.GetFieldValue(pf)
                    End If
                    If TypeOf e Is DevExpress.XtraPivotGrid.PivotCellEventArgs Then
                        fld = pcea.GetFieldValue(pf)
                    End If
                    ' Formatting with a fixed yyyyMMdd pattern drops the time of day, so two cells
                    ' on the same date produce the same key text.
                    If pf.DataType Is GetType(DateTime) Then
                        If fld IsNot Nothing Then
                            std = CDate(fld)
                            sb.Append(Format(std, "yyyyMMdd"))

                        End If

                    Else
                        If fld IsNot Nothing Then
                            sb.Append(fld.ToString)

                        End If
                    End If

                End If
                If pf.Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea AndAlso pf.AreaIndex <= rInd2 Then
                    If TypeOf e Is DevExpress.XtraPivotGrid.PivotCustomDrawCellEventArgs Then
                        fld = pcdcea.GetFieldValue(pf)
                    End If
                    If TypeOf e Is DevExpress.XtraPivotGrid.PivotCellEventArgs Then
                        fld = pcea.GetFieldValue(pf)
                    End If
                    If pf.DataType Is GetType(DateTime) Then
                        If fld IsNot Nothing Then
                            std = CDate(fld)
                            sb.Append(Format(std, "yyyyMMdd"))
                        End If
                    Else
                        If fld IsNot Nothing Then
                            sb.Append(fld.ToString)
                        End If
                    End If
                End If
            Next

            ' key is assigned only after the loop. Any exception raised earlier is swallowed by
            ' the empty Catch, and the function then returns an empty string.
            key = sb.ToString

        Catch ex As Exception

        Finally
            sb.Length = 0
            sb = Nothing
        End Try


        Return key

    End Function

    ''' <summary>
    ''' Builds the body of a WHERE clause, without the keyword, for the header value clicked in a
    ''' pivot-grid menu. It writes one 'column = value' term for each parent field, then one for the
    ''' clicked field, joined with AND. CUSTOMERID and PRODUCTID map to the column names held in
    ''' Def, and other field names are used as they are. Values pass through prep, and a Nothing
    ''' value becomes the literal NULL. For a parent CUSTOMERID of 42 and a clicked REGION of West,
    ''' the result is the wrapped customer column = prep('42') AND the wrapped REGION =
    ''' prep('West').
    ''' </summary>
    Private Function BuildGridGroupWHERE(ByVal ea As DevExpress.XtraPivotGrid.PivotGridMenuEventArgs) As String

        Dim where As String = ""
        Dim FieldName As String = ""
        Dim cvt As New DBInstance.DatabaseClasses.FileStructure
        Dim wrapped As String
        Dim i As Integer = 0
        Dim val As Object
        Dim ars() As DevExpress.XtraPivotGrid.PivotGridField
        Dim op As String = ""
        Dim FieldValue As String = ""
        Dim fld As DevExpress.XtraPivotGrid.PivotGridField
        Dim fldval As Object
        Dim FirstTime As Boolean = True

        ' ars holds the parent fields of the clicked header value, and fld and fldval hold the
        ' clicked field and its value. Each parent's value is fetched separately inside the loop.
        ars = ea.HitInfo.ValueInfo.GetHigherLevelFields
        fld = ea.HitInfo.ValueInfo.Field
        fldval = ea.HitInfo.ValueInfo.Value
        If ars IsNot Nothing Then
            If ars.GetUpperBound(0) >= 0 Then
                For i = 0 To ars.GetUpperBound(0)
                    ' op stays empty for the first term and becomes ' AND ' for every later one,
                    ' so the clause never starts with AND.
                    If FirstTime Then
                        FirstTime = False

                    Else
                        op = " AND "
                    End If

                    'do not use the Customer Name field and Product Name Field in the Where Clause
                    Select Case ars(i).FieldName
                        Case "CUSTOMERID"
                            FieldName = Def.CustomerIdField
                        Case "PRODUCTID"
                            FieldName = Def.ProductIdField
                        Case Else
                            FieldName = ars(i).FieldName
                    End Select


                    val = ea.HitInfo.ValueInfo.GetHigherLevelFieldValue(ars(i))
                    If val IsNot Nothing Then
                        FieldValue = val.ToString
                        FieldValue = prep(FieldValue)
                    Else
                        FieldValue = "NULL"
                    End If
                    ' The column name is wrapped according to m_ConnObject.ConnectionType before
                    ' being joined, so the same field can yield different text on different
                    ' connection types.
                    wrapped = cvt.WrapColumnNameForSQL(FieldName, m_ConnObject.ConnectionType)
                    where = where & op & wrapped & " = " & FieldValue

                Next

            End If

        End If

        'handle the current level
        If Not FirstTime Then
            ' With exactly one parent term, op is still empty after the loop, so this assignment
            ' is what places AND before the clicked field's term. With no parents, op stays empty
            ' and the clicked term stands alone.
            op = " AND "
        End If

        'do not use the Customer Name field and Product Name Field in the Where Clause
        Select Case fld.FieldName
            ' Because no term is added here, the result holds only the parent terms. It is an
            ' empty string when the clicked DATATYPE header has no parents.
            Case "DATATYPE"
                'current level is datatype, so dont show this field
            Case "CUSTOMERID"
                FieldName = Def.CustomerIdField
                If fldval IsNot Nothing Then
                    FieldValue = fldval.ToString
                    FieldValue = prep(FieldValue)
                Else
                    FieldValue = "NULL"
                End If
                wrapped = cvt.WrapColumnNameForSQL(FieldName, m_ConnObject.ConnectionType)
                where = where & op & wrapped & " = " & FieldValue
            Case "PRODUCTID"
                FieldName = Def.ProductIdField
                If fldval IsNot Nothing Then
                    FieldValue = fldval.ToString
                    FieldValue = prep(FieldValue)
                Else
                    FieldValue = "NULL"
                End If
                wrapped = cvt.WrapColumnNameForSQL(FieldName, m_ConnObject.ConnectionType)
                where = where & op & wrapped & " = " & FieldValue
            Case Else
                FieldName = fld.FieldName
                If fldval IsNot Nothing Then
                    FieldValue = fldval.ToString
                    FieldValue = prep(FieldValue)
                Else
                    FieldValue = "NULL"
                End If
                wrapped = cvt.WrapColumnNameForSQL(FieldName, m_ConnObject.ConnectionType)
                where = where & op & wrapped & " = " & FieldValue
        End Select


        Return where

    End Function

    ''' <summary>
    ''' Builds a key by concatenating the parent field values of the clicked header, in
    ''' GetHigherLevelFields order, and then the clicked value itself. There is no separator, and
    ''' Nothing values contribute nothing. For example, parents 'C100' and 'West' with a clicked
    ''' value of 'P7' give 'C100WestP7'. Unlike BuildGridGroupWHERE, this method keeps a DATATYPE
    ''' level and does not remap CUSTOMERID or PRODUCTID. Its keys therefore differ in form from
    ''' that method's clause.
    ''' </summary>
    Private Function BuildGridGroupKey(ByVal ea As DevExpress.XtraPivotGrid.PivotGridMenuEventArgs) As String
        Dim i As Integer = 0
        Dim key As String = ""
        Dim val As Object
        Dim ars() As DevExpress.XtraPivotGrid.PivotGridField
        Dim fld As DevExpress.XtraPivotGrid.PivotGridField
        Dim fldval As Object
        Dim sb As New System.Text.StringBuilder
        Dim StrVal As String

        ars = ea.HitInfo.ValueInfo.GetHigherLevelFields
        fld = ea.HitInfo.ValueInfo.Field
        fldval = ea.HitInfo.ValueInfo.Value
        If ars IsNot Nothing Then
            If ars.GetUpperBound(0) >= 0 Then
                For i = 0 To ars.GetUpperBound(0)
                    StrVal = ""
                    val = ea.HitInfo.ValueInfo.GetHigherLevelFieldValue(ars(i))
                    If val IsNot Nothing Then
                        StrVal = val.ToString
                    End If
                    sb.Append(StrVal)
                Next

            End If

        End If

        'handle the current level
        StrVal = ""
        ' A Nothing clicked value adds nothing, so the key is then just the parent values.
        If fldval IsNot Nothing Then
            StrVal = fldval.ToString
        End If
        sb.Append(StrVal)


        key = sb.ToString

        'Free memory
        sb.Length = 0
        sb = Nothing

        Return key

    End Function

    ''' <summary>
    ''' Prompts for a percent or value adjustment and applies it to the rows of a pivot drill-down
    ''' source. If every row shares one group key plus DATATYPE, and that DATATYPE is an adjustment
    ''' line owned by the current user, UNITS are changed directly on each row. If that single line
    ''' belongs to someone else, a message is shown and nothing changes. Otherwise, UNITS are summed
    ''' per date-first key, and each group's change is written to an allocation line that is updated
    ''' or added. Any other AdjustByType shows no dialog and only refreshes the grid.
    ''' </summary>
    Private Sub AdjustValuesBy(ByRef ds As DevExpress.XtraPivotGrid.PivotDrillDownDataSource, ByVal AdjustByType As AdjustByTypes)
        ' NO_TYPE routes the rows to the allocation path, USER_TYPE to direct editing of the
        ' user's own adjustment line, and SYSTEM_TYPE blocks both kinds of change.
        Const NO_TYPE As Integer = 0
        Const USER_TYPE As Integer = 1
        Const SYSTEM_TYPE As Integer = 2
        Dim TypeOfRowToAdjust As Integer
        Dim result As Boolean
        Dim GetPercentApply As GetForecastValueForm = Nothing
        Dim OrigVal As Decimal
        Dim Ajustment As Decimal
        Dim RowDataType As String
        Dim rind As Integer
        Dim KeyValue As String
        Dim oldkey As String
        Dim ValueToSpread As Decimal
        Dim NewAdjValue As Decimal
        Dim rowcount As Integer
        Dim keylookup As String
        Dim AdjValue As Decimal
        Dim row As DevExpress.XtraPivotGrid.PivotDrillDownDataRow
        Dim outsorted As Integer
        Dim res As Integer
        Dim drAlloc As DevExpress.XtraPivotGrid.PivotDrillDownDataRow
        Dim WasAdjustmentAdded As Boolean
        Dim lu As SortedList
        Const WHOLE_TABLE_MESSAGE As String = ""
        Dim wholetablemessage As String = WHOLE_TABLE_MESSAGE
        Dim foundkey As String = ""
        Dim CodeLookup As Hashtable
        Dim lastdatatype As String
        Dim lastname As String
        Dim withname As String
        Dim i As Integer
        Dim cost As Decimal
        cost = 0D

        row = Nothing
        drAlloc = Nothing
        lu = New SortedList
        outsorted = 0
        Ajustment = 0D
        NewAdjValue = 0D
        ValueToSpread = 0D
        AdjValue = 0D
        result = True
        OrigVal = 0D
        RowDataType = ""
        rind = 0
        rowcount = 0
        res = 0
        WasAdjustmentAdded = True
        withname = ""
        CodeLookup = New Hashtable
        lastdatatype = ""
        lastname = ""
        TypeOfRowToAdjust = NO_TYPE

        Try

            ' BeginUpdate suspends grid redraws while rows change. The Finally block always calls
            ' EndUpdate and RefreshData, so the grid is restored even after an exception or a
            ' declined dialog.
            grd.BeginUpdate()

            If ds IsNot Nothing Then

                If AdjustByType = AdjustByTypes.Percent Then
                    GetPercentApply = New GetForecastValueForm(0D, "Adjust by Percent", "Enter the +/- Percentage adjustment:", wholetablemessage, False)
                    GetPercentApply.ShowPercentSign()
                End If

                If AdjustByType = AdjustByTypes.Value Then
                    GetPercentApply = New GetForecastValueForm(0D, "Adjust Row by Value", "Enter the +/- Value adjustment:", wholetablemessage, True)
                End If

                If GetPercentApply IsNot Nothing Then
                    GetPercentApply.ShowDialog()
                    ' When Status is not True, nothing is changed, and only the Finally clean-up
                    ' runs.
                    If GetPercentApply.Status = True Then
                        'make the SortedList that can be searched quickly
                        lu = New SortedList
                        ' Each row is stored in lu under its date-first key with the row index
                        ' appended as text, so rows sharing a key still get distinct entries.
                        ' Because the index is text, rows 2 and 10 under key 'A' are stored as
                        ' 'A2' and 'A10', and 'A10' sorts first.
                        For i = 0 To ds.RowCount - 1
                            'Process the leaf nodes first, sort by date
                            KeyValue = BuildGridGroupKeyLowestLevelByDateFirst(ds.Item(i))

                            'build the normal group key
                            keylookup = BuildGridGroupKeyLowestLevel(ds.Item(i), wholetablemessage)

                            lu.Add(KeyValue + i.ToString, ds.Item(i))
                            RowDataType = Convert.ToString(ds.Item(i).Item("DATATYPE"))
                            withname = Convert.ToString(ds.Item(i).Item("USERNAME"))
                            ' CodeLookup collects each distinct combination of group key plus
                            ' DATATYPE. lastdatatype and lastname keep the values of the most
                            ' recently first-seen combination, which is the only combination when
                            ' Count is 1.
                            keylookup &= RowDataType
                            If CodeLookup(keylookup) Is Nothing Then
                                CodeLookup.Add(keylookup, RowDataType)
                                lastdatatype = RowDataType
                                lastname = withname
                            End If
                        Next

                        ' Direct editing is possible only when the whole selection resolves to
                        ' exactly one key and DATATYPE combination whose DATATYPE starts with
                        ' AdjustmentPrefix. Two or more combinations, or a DATATYPE that is not an
                        ' adjustment, fall through to the allocation path.
                        If CodeLookup.Count = 1 Then
                            'we have one, determine the number of units or dollars we have
                            If lastdatatype.StartsWith(AdjustmentPrefix) = True Then
                                If lastname = Me.Def.UserName Then
                                    TypeOfRowToAdjust = USER_TYPE
                                Else
                                    ' Setting SYSTEM_TYPE skips both the direct-edit branch and
                                    ' the allocation branch, so the other user's line is left
                                    ' untouched.
                                    NorteVo.Globals.bsMessageBox("You cannot edit this line, only the person who created it can edit it.  Please edit a different adjustment line, or create a new line.", , NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
                                    TypeOfRowToAdjust = SYSTEM_TYPE
                                End If
                            End If
                        End If
                        If TypeOfRowToAdjust = USER_TYPE Then
                            'allow adjustment of adjustment line
                            For i = 0 To ds.RowCount - 1
                                If Not IsDBNull(ds.Item(i).Item("UNITS")) Then
                                    ' For Percent, NewValue is taken as a percentage, so 200 units
                                    ' at +10 becomes 220; for Value it is added as units. Null
                                    ' units are set to 0, and every row is recalculated from its units.
                                    If AdjustByType = AdjustByTypes.Value Then
                                        ds.Item(i).Item("UNITS") = CDec(ds.Item(i).Item("UNITS")) + CDec(GetPercentApply.NewValue)
                                    Else
                                        ' NewValue is divided by 100 before it is applied. With a
                                        ' NewValue of -25, 80 units become 80 + 80 × -0.25 = 60.
                                        ds.Item(i).Item("UNITS") = CDec(ds.Item(i).Item("UNITS")) + (CDec(ds.Item(i).Item("UNITS")) * (GetPercentApply.NewValue / 100))
                                    End If
                                Else
                                    ds.Item(i).Item("UNITS") = 0D
                                End If
                                RecalcRowBasedOnUnits(ds.Item(i))
                            Next i
                        End If
                        ' On the allocation path, lu is walked in sorted key order while
                        ' NewAdjValue accumulates UNITS for the current key. When the key changes,
                        ' the finished group's adjustment is written against drAlloc, which is the
                        ' last row seen in that group. The running total is then reset for the
                        ' next group.
                        If TypeOfRowToAdjust = NO_TYPE Then
                            'LOOK for easy to distribute values first
                            result = True
                            KeyValue = ""
                            outsorted = 0
                            rowcount = lu.Count
                            For Each row In lu.Values
                                oldkey = KeyValue
                                'get the group key, dont ignore subtotals, they do not exists on the flat mapping
                                KeyValue = BuildGridGroupKeyLowestLevelByDateFirst(row)
                                If result = True Then
                                    'This is the first time through
                                    result = False
                                Else
                                    'are we processing a new key yet? If so find the existing adjustment line or add one and
                                    'apply the current 
                                    If KeyValue <> oldkey Then
                                        'validate that an allocation adjustment does exist
                                        'did we find an allocation adjustment when we entered
                                        '  this routine
                                        If outsorted = 0 Then
                                            ' outsorted holds the PK__RECORD_ID of an allocation
                                            ' line already seen in this group. When none was seen,
                                            ' FindAllocationLine is asked using the group's last
                                            ' row. A zero result leads to AddAdjustmentLine, and
                                            ' any other value leads to UpdateAdjustmentLine.
                                            outsorted = FindAllocationLine(drAlloc)
                                        End If
                                        If AdjustByType = AdjustByTypes.Percent Then
                                            ValueToSpread = NewAdjValue
                                            ' For example, a group summing 150 units with a
                                            ' NewValue of 10 gives an AdjValue of 165 and an
                                            ' Ajustment of 15.00 after rounding to two decimals.
                                            ' Only this change, not the new total, is written to
                                            ' the allocation line.
                                            AdjValue = ValueToSpread + CDec(ValueToSpread * (GetPercentApply.NewValue / 100))
                                            Ajustment = AdjValue - ValueToSpread
                                            Ajustment = System.Math.Round(Ajustment, 2)
                                        End If
                                        If AdjustByType = AdjustByTypes.Value Then
                                            Select Case GetPercentApply.SpreadOption
                                                Case GetForecastValueForm.SpreadOptions.Addition
                                                Case GetForecastValueForm.SpreadOptions.AdditionToNonZero
                                                Case GetForecastValueForm.SpreadOptions.Allocation
                                            End Select
                                        End If
                                        If outsorted <> 0 Then
                                            ' WasAdjustmentAdded starts True and is shared by
                                            ' every group in this run. AddAdjustmentLine sets it
                                            ' False after the first error message it shows, so its
                                            ' later errors stay silent.
                                            UpdateAdjustmentLine(drAlloc, AllocationAdjText, Ajustment, outsorted, "UNITS", WasAdjustmentAdded)
                                        Else
                                            AddAdjustmentLine(drAlloc, AllocationAdjText, Ajustment, "UNITS", WasAdjustmentAdded)
                                        End If
                                        outsorted = 0
                                        NewAdjValue = 0D
                                    End If
                                End If
                                ' Convert.ToDecimal raises an exception for a DBNull UNITS value.
                                ' The Catch below then shows the message, and the remaining rows
                                ' are not processed.
                                OrigVal = Convert.ToDecimal(row.Item("UNITS"))
                                NewAdjValue += OrigVal
                                drAlloc = row
                                RowDataType = Convert.ToString(row.Item("DATATYPE"))
                                ' A row whose DATATYPE is the prefixed allocation type marks the
                                ' group as already having an allocation line, and its record id is
                                ' later passed to UpdateAdjustmentLine. That row's own UNITS are
                                ' still included in the group total.
                                If RowDataType IsNot Nothing AndAlso RowDataType = AdjustmentPrefix + AllocationAdjText Then
                                    outsorted = Convert.ToInt32(row.Item("PK__RECORD_ID"))
                                End If
                                rind += 1
                                ' res is the share of rows processed so far, as a percentage. With
                                ' 4 rows, the status reads 25, 50, 75 and 100.
                                res = System.Math.Abs((rind / rowcount) * 100)
                                UpdateStatus("Allocating data...", res)
                            Next

                            'Fix last record in group
                            OrigVal = NewAdjValue
                            AdjValue = OrigVal + CDec(OrigVal * (GetPercentApply.NewValue / 100))
                            Ajustment = AdjValue - OrigVal
                            Ajustment = System.Math.Round(Ajustment, 2)
                            If AdjustByType = AdjustByTypes.Value Then
                                Ajustment = GetPercentApply.NewValue
                            End If

                            If outsorted = 0 Then
                                outsorted = FindAllocationLine(drAlloc)
                            End If
                            If outsorted <> 0 Then
                                UpdateAdjustmentLine(drAlloc, AllocationAdjText, Ajustment, outsorted, "UNITS", WasAdjustmentAdded)
                            Else
                                AddAdjustmentLine(drAlloc, AllocationAdjText, Ajustment, "UNITS", WasAdjustmentAdded)
                            End If

                        End If

                    End If

                End If

            End If
        Catch ex As Exception
            ' Any exception, including one raised by a helper, is shown to the user, and groups
            ' not yet written are left unprocessed.
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
            grd.EndUpdate()
            grd.RefreshData()
            UpdateStatus("", 0)
            If lu IsNot Nothing Then
                lu.Clear()
                lu = Nothing
            End If

            ' DoEvents processes pending window messages, so the refreshed grid and the cleared
            ' status can paint before control returns.
            Application.DoEvents()
        End Try

    End Sub

    ''' <summary>
    ''' Reports whether m_AdjustmentLookup holds an entry for this row's date-based group key
    ''' followed by AdjustmentPrefix and the given type. This mirrors the key-plus-DATATYPE pattern
    ''' that AddAdjustmentLine stores. Any exception during the lookup yields False.
    ''' </summary>
    Private Function DoesAdjustmentTypeExist(ByVal dsr As DevExpress.XtraPivotGrid.PivotDrillDownDataRow, _
                                             ByVal AdjustmentType As String) As Boolean
        Dim KeyValue As String = ""
        Dim Result As Boolean = False
        Dim o As Object
        Try
            'DATATYPE must equal the Adjustment type
            AdjustmentType = AdjustmentPrefix & AdjustmentType

            'Look this row up in the adjustment lookup object
            KeyValue = BuildGridGroupKeyLowestLevelByDate(dsr)
            o = m_AdjustmentLookup.Item(KeyValue & AdjustmentType)
            If o IsNot Nothing Then
                'We found it, and need to return true
                Result = True
            End If

        Catch ex As Exception

        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Creates an m_DataTable row that copies each column of dsr except the ones set here. Both id
    ''' columns get one fresh temp id, and DATATYPE is AdjustmentPrefix plus the type. USERNAME is
    ''' 'System' for allocation lines and the current user otherwise, DATEMODIFIED is today and COST
    ''' is 0. Value goes into DOLLARS or UNITS as chosen case-insensitively by DollarsOrUnits, and
    ''' the other column is set to 0. A Nothing dsr does nothing.
    ''' </summary>
    Private Sub AddAdjustmentLine(ByVal dsr As DevExpress.XtraPivotGrid.PivotDrillDownDataRow, _
                                  ByVal AdjustmentType As String, _
                                  ByVal Value As Decimal, ByVal DollarsOrUnits As String, ByRef ShowMessages As Boolean)

        Dim dr As DataRow = Nothing
        Dim c As DataColumn = Nothing
        Dim KeyString As String = ""
        Dim tempid As Integer = 0

        Try
            ' A Nothing DollarsOrUnits is treated like any unmatched text, so both DOLLARS and
            ' UNITS become 0.
            If DollarsOrUnits Is Nothing Then DollarsOrUnits = ""
            If dsr IsNot Nothing Then
                'this line is indicating that an adjustment line needs to be added to the grid window

                'Create template Adjustment Line
                '-------------------------------------
                dr = m_DataTable.NewRow
                tempid = GetNextTempId()
                'populate one or more fields
                For Each c In m_DataTable.Columns
                    Select Case c.ColumnName
                        Case "PK__RECORD_ID"
                            dr.Item(c.ColumnName) = tempid
                        Case "RECORDID"
                            dr.Item(c.ColumnName) = tempid
                        Case "DATATYPE"
                            dr.Item(c.ColumnName) = AdjustmentPrefix & AdjustmentType
                        Case "USERNAME"
                            If AdjustmentType = AllocationAdjText Then
                                dr.Item(c.ColumnName) = "System"
                            Else
                                dr.Item(c.ColumnName) = Me.Def.UserName
                            End If
                        Case "DATEMODIFIED"
                            dr.Item(c.ColumnName) = Now.Date
                        Case "COST"
                            dr.Item(c.ColumnName) = 0
                        Case "DOLLARS"
                            If DollarsOrUnits.ToUpper = "DOLLARS" Then
                                dr.Item(c.ColumnName) = Value
                            Else
                                dr.Item(c.ColumnName) = 0
                            End If
                        Case "UNITS"
                            If DollarsOrUnits.ToUpper = "UNITS" Then
                                dr.Item(c.ColumnName) = Value
                            Else
                                dr.Item(c.ColumnName) = 0
                            End If

                        Case Else
                            dr.Item(c.ColumnName) = dsr.Item(c.ColumnName)
                    End Select
                    ' This check sits inside the column loop, so an allocation line is
                    ' recalculated after each column is filled. The values that remain come from
                    ' the final recalculation, made after every column has been set.
                    If AdjustmentType = AllocationAdjText Then
                        Select Case DollarsOrUnits.ToUpper
                            Case "DOLLARS"
                                'determine the cost and dollars based on the new dollars
                                RecalcRowBasedOnDollars(dr)
                            Case "UNITS"
                                'determine the cost and dollars based on the new units
                                RecalcRowBasedOnUnits(dr)
                        End Select

                    End If
                Next

                ' The lookup key is the new row's date-based group key plus its DATATYPE. An
                ' existing entry is kept, so the first line registered for a key wins.
                KeyString = BuildDataRowGroupKeyLowestLevelByDate(dr)

                'validate that there exists a set of allocation lines to distribute this data value
                '---------------------------------------------
                If m_AdjustmentLookup.Item(KeyString + dr.Item("DATATYPE")) Is Nothing Then
                    m_AdjustmentLookup.Add(KeyString + dr.Item("DATATYPE"), dr.Item("PK__RECORD_ID"))
                End If
                ' m_AllocLookup is keyed by the group key alone and records the first allocation
                ' line per group. AddMissingAllocationRows then runs before the new row is in
                ' m_DataTable, and it receives dsr and ShowMessages rather than the new row.
                If AdjustmentType = AllocationAdjText Then
                    If m_AllocLookup.Item(KeyString) Is Nothing Then
                        m_AllocLookup.Add(KeyString, dr.Item("PK__RECORD_ID"))
                    End If
                    'determine if non-allocation rows can help this allocation
                    'or if we need to add custom allocation lines in the grid
                    AddMissingAllocationRows(dsr, AdjustmentType, ShowMessages)
                End If
                ' The row joins m_DataTable only after both lookups and AddMissingAllocationRows
                ' have run.
                m_DataTable.Rows.Add(dr)
            End If
        Catch ex As Exception
            ' ShowMessages is passed ByRef, so clearing it here silences errors in later calls
            ' that receive the same variable, such as the remaining groups in AdjustValuesBy.
            If ShowMessages Then
                NorteVo.Globals.bsMessageBox(ex.Message)
                ShowMessages = False
            End If

        End Try
    End Sub

End Class
