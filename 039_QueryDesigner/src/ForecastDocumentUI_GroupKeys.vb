' Builds string keys from a row's grouping-field values, and sometimes its date bucket, so that
' rows of m_DataTable and pivot-grid drill-down rows can be matched against hashtable entries; it
' also supplies custom pivot cell totals. Every builder walks Def.GroupFields in order,
' upper-cases each name and maps the configured customer and product id fields to the CUSTOMERID
' and PRODUCTID columns. A lookup table therefore has to be filled and queried with the same
' builder variant, since date-last and date-first keys differ for the same row. The cell handler
' re-sums drill-down rows while leaving out history, optimistic and pessimistic DATATYPE rows, and
' it computes a margin percentage. Drill-down sources created from event args are disposed in
' Finally blocks.
Imports PelreTo
Imports BeldeTia
Imports RSI.GlobalCacheClient
Imports CrystalWrapper
Imports PublicDelegate
Imports GlobalConst = RSIGlobalConstants

Imports RSI.Framework
Imports CommLayer
Imports DevExpress.XtraPivotGrid

Imports RSI.QueryDesigner

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Overwrites values in ht with FieldName from forecast rows whose date-first key is already
    ''' present and non-Nothing in ht; no key is ever added, so the caller must seed ht with the
    ''' keys it wants filled. If two forecast rows share a key, the later row's value is the one
    ''' kept. A DBNull field value is stored as DBNull.Value, so that key still counts as present on
    ''' a later pass.
    ''' </summary>
    Private Sub UpdateKeysWithForecastAmounts(ByRef ht As Hashtable, ByVal FieldName As String)
        Dim dr As DataRow = Nothing
        Dim i As Integer = 0
        Dim ctr As Integer = 0
        Dim DataType As String
        Dim keystring As String
        dataType = ""

        Try
            For Each dr In m_DataTable.Rows
                If Not dr.RowState = DataRowState.Deleted Then
                    ' The key puts the date first, so keys in ht must be built with a date-first
                    ' builder or nothing will match.
                    keystring = BuildDataRowGroupKeyLowestLevelByDateFirst(dr)
                    dataType = ""

                    '   determine if this row is for an item whose lowest level of customer and dates matches an item that exists in the
                    '   to delete list. If it does then set the appropriate field in that lowest-level record to equal the projected amount
                    If Not IsDBNull(dr.Item("DATATYPE")) Then
                        DataType = dr.Item("DATATYPE")

                        ' Only rows whose DATATYPE equals fgen.ForecastName update ht; rows of
                        ' every other type are skipped.
                        If DataType = fgen.ForecastName Then
                            If ht(keystring) IsNot Nothing Then
                                ht(keystring) = dr.Item(FieldName)
                            End If
                        End If
                    End If

                    ' i counts only non-deleted rows, but the divisor includes deleted ones, so
                    ' the percentage can end below 100. Example: 50 of 200 rows gives 50 / 200 *
                    ' 100 = 25; the Double is rounded when it is stored in the Integer ctr, so 1
                    ' of 3 gives 33.
                    i += 1
                    ctr = Math.Abs((i / m_DataTable.Rows.Count) * 100)

                    UpdateStatus("Gathering Forecast data...", ctr)
                End If

            Next
        Catch ex As Exception
        Finally
            ' An exception stops the loop, but entries already updated keep their values and this
            ' line still clears the status text.
            UpdateStatus("", 0)
            dr = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the date-last grid key of the drill-down row in m_AllocLookup and converts the
    ''' stored value with CInt. It returns 0 when the lookup yields Nothing, so callers cannot tell
    ''' a missing entry from a stored 0.
    ''' </summary>
    Private Function FindAllocationLine(ByVal dsr As PivotDrillDownDataRow) As Integer
        Dim result As Integer = 0
        Dim rowkey As String = ""
        Dim obj As Object = Nothing

        rowkey = BuildGridGroupKeyLowestLevelByDate(dsr)
        obj = m_AllocLookup(rowkey)

        If obj IsNot Nothing Then
            result = CInt(obj)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Looks up the date-last grid key with the adjustment type appended, in m_AdjustmentLookup.
    ''' Returns 0 when nothing is stored.
    ''' </summary>
    Private Function FindAdjustmentLine(ByVal dsr As PivotDrillDownDataRow, ByVal AdjustmentType As String) As Integer
        Dim result As Integer = 0
        Dim rowkey As String = ""
        Dim obj As Object = Nothing

        rowkey = BuildGridGroupKeyLowestLevelByDate(dsr)

        ' The type can be passed with or without AdjustmentPrefix: "X" becomes AdjustmentPrefix &
        ' "X", and a value that already starts with the prefix is left as is, so both forms give
        ' the same key.
        If Not AdjustmentType.StartsWith(AdjustmentPrefix) Then
            AdjustmentType = AdjustmentPrefix & AdjustmentType
        End If

        obj = m_AdjustmentLookup(rowkey & AdjustmentType)


        If obj IsNot Nothing Then
            result = CInt(obj)
        End If

        Return result
    End Function


    ''' <summary>
    ''' Replaces pivot cell values only while chkCustomCalcs is checked; otherwise the grid keeps
    ''' its own summary. Each block tests a different field, and a cell whose field matches none of
    ''' them keeps the grid's value.
    ''' </summary>
    Private Sub grd_CustomCellValue(ByVal sender As Object, ByVal e As PivotCellValueEventArgs)
        Dim dollars As Decimal = CDec(0.0)
        Dim rscost As Decimal = CDec(0.0)
        Dim prevtype As String = ""
        Dim ds As PivotDrillDownDataSource = Nothing
        Dim dsr As PivotDrillDownDataRow
        Dim dollartotal As Decimal = 0.0
        Dim unittotal As Decimal = 0.0
        Dim costtotal As Decimal = 0.0

        Try
            If Not chkCustomCalcs.Checked Then Exit Sub
            ds = e.CreateDrillDownDataSource()

            If Not e.DataField.UnboundFieldName Is Nothing Then
                If e.DataField.UnboundFieldName = "ufieldMarginPerc" Then

                    ' The margin percentage uses every drill-down row, including history,
                    ' optimistic and pessimistic rows, unlike the blocks below. A null COST counts
                    ' as 0.
                    For i As Integer = 0 To ds.RowCount - 1
                        dsr = ds(i)

                        dollars = Convert.ToDecimal(dsr.Item("DOLLARS"))

                        If Not IsDBNull(dsr.Item("COST")) Then
                            rscost = Convert.ToDecimal(dsr.Item("COST"))
                        Else
                            rscost = CDec(0.0)
                        End If

                        dollartotal += dollars
                        costtotal += rscost

                    Next

                    ' Guards against division by zero. Example: dollars 200 and cost 150 give (200
                    ' - 150) / 200 = 0.25, while a dollar total of 0 shows 0.
                    If dollartotal <> CDec(0.0) Then
                        e.Value = ((dollartotal - costtotal) / dollartotal)
                    Else
                        e.Value = CDec(0.0)
                    End If
                End If

                ' Only cells that aggregate more than one row are re-summed; a single-row cell
                ' keeps the grid's value.
                If e.DataField.FieldName = "UNITS" AndAlso ds.RowCount > 1 Then
                    For i As Integer = 0 To ds.RowCount - 1
                        dsr = ds(i)
                        prevtype = CStr(dsr("DATATYPE"))

                        ' Every row whose type is not one of the three names is counted, forecast
                        ' rows included. Example: History 10, forecast 30 and optimistic 40 units
                        ' give 30.
                        If ((prevtype <> fgen.HistoryName) And (prevtype <> fgen.OptimisticName) And (prevtype <> fgen.PessimisticName)) Then
                            unittotal += Convert.ToDecimal(dsr("UNITS"))
                        End If
                    Next
                    e.Value = unittotal
                End If

                If e.DataField.FieldName = "DOLLARS" AndAlso ds.RowCount > 1 Then
                    For i As Integer = 0 To ds.RowCount - 1
                        dsr = ds(i)
                        prevtype = CStr(dsr("DATATYPE"))

                        If ((prevtype <> fgen.HistoryName) And (prevtype <> fgen.OptimisticName) And (prevtype <> fgen.PessimisticName)) Then
                            dollartotal += Convert.ToDecimal(dsr("DOLLARS"))
                        End If
                    Next
                    e.Value = dollartotal
                End If

                If e.DataField.FieldName = "COST" AndAlso ds.RowCount > 1 Then
                    For i As Integer = 0 To ds.RowCount - 1
                        dsr = ds(i)
                        prevtype = CStr(dsr("DATATYPE"))

                        If ((prevtype <> fgen.HistoryName) And (prevtype <> fgen.OptimisticName) And (prevtype <> fgen.PessimisticName)) Then
                            ' A null COST adds nothing to the total, so such rows still count
                            ' toward the row filter without changing the sum.
                            If Not IsDBNull(dsr.Item("COST")) Then
                                costtotal += Convert.ToDecimal(dsr("COST"))
                            End If
                        End If
                    Next
                    e.Value = costtotal
                End If

                ' This block matches on the grid field's Name and not its FieldName, as the blocks
                ' above do. The value is the filtered dollars minus the filtered cost.
                If e.DataField.Name = "fieldMarginDollars" AndAlso ds.RowCount > 1 Then
                    For i As Integer = 0 To ds.RowCount - 1
                        dsr = ds(i)
                        prevtype = CStr(dsr("DATATYPE"))

                        If ((prevtype <> fgen.HistoryName) And (prevtype <> fgen.OptimisticName) And (prevtype <> fgen.PessimisticName)) Then
                            dollartotal += Convert.ToDecimal(dsr("DOLLARS"))
                            If Not IsDBNull(dsr.Item("COST")) Then
                                costtotal += Convert.ToDecimal(dsr("COST"))
                            End If
                        End If
                    Next
                    e.Value = dollartotal - costtotal
                End If

            End If

        Catch ex As Exception
        Finally
            ' This runs on every exit, including the early Exit Sub, and there ds is still
            ' Nothing.
            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Joins the values of the group fields in Def.GroupFields order without separators, then
    ''' appends DATEBUCKET as an eight-digit yyyyMMdd string. Example: values C1 and P7 give "C1P7"
    ''' followed by the date digits.
    ''' </summary>
    Private Function BuildDataRowGroupKeyLowestLevelByDate(ByVal dr As DataRow) As String
        '   this function returns a string that matches the entry in the hashtable of grouping-field values at the 
        '   group-by level 
        Dim GroupField As String = ""
        Dim keystring As String = ""

        For Each GroupField In Me.Def.GroupFields
            GroupField = GroupField.ToUpper
            If GroupField = Def.CustomerIdField.ToUpper Then
                GroupField = "CUSTOMERID"
            End If

            If GroupField = Def.ProductIdField.ToUpper Then
                GroupField = "PRODUCTID"
            End If


            ' DataRow.Item returns DBNull.Value for a null and never Nothing, so a null value adds
            ' an empty string. A group field with no matching column makes Item throw.
            If dr.Item(GroupField) IsNot Nothing Then
                keystring = keystring & dr.Item(GroupField).ToString
            End If
        Next

        If Not IsDBNull(dr.Item("DATEBUCKET")) Then
            keystring = keystring & Format(dr.Item("DATEBUCKET"), "yyyyMMdd")
        End If

        Return keystring
    End Function

    ''' <summary>
    ''' Uses the same parts as BuildDataRowGroupKeyLowestLevelByDate but puts the date digits first.
    ''' UpdateKeysWithForecastAmounts uses this layout.
    ''' </summary>
    Private Function BuildDataRowGroupKeyLowestLevelByDateFirst(ByVal dr As DataRow) As String
        '   this function returns a string that matches the entry in the hashtable of grouping-field values at the 
        '   group-by level 
        Dim GroupField As String = ""
        Dim keystring As String = ""

        If Not IsDBNull(dr.Item("DATEBUCKET")) Then
            keystring = keystring & Format(dr.Item("DATEBUCKET"), "yyyyMMdd")
        End If


        For Each GroupField In Me.Def.GroupFields
            GroupField = GroupField.ToUpper
            If GroupField = Def.CustomerIdField.ToUpper Then
                GroupField = "CUSTOMERID"
            End If

            If GroupField = Def.ProductIdField.ToUpper Then
                GroupField = "PRODUCTID"
            End If


            If dr.Item(GroupField) IsNot Nothing Then
                keystring = keystring & dr.Item(GroupField).ToString
            End If
        Next

        Return keystring
    End Function

    ''' <summary>
    ''' Leaves out the date, so every date bucket of one grouping combination shares a single key.
    ''' </summary>
    Private Function BuildDataRowGroupKeyLowestLevel(ByVal dr As DataRow) As String
        '   this function returns a string that matches the entry in the hashtable of grouping-field values at the 
        '   group-by level 
        Dim GroupField As String = ""
        Dim keystring As String = ""


        For Each GroupField In Me.Def.GroupFields
            GroupField = GroupField.ToUpper
            If GroupField = Def.CustomerIdField.ToUpper Then
                GroupField = "CUSTOMERID"
            End If

            If GroupField = Def.ProductIdField.ToUpper Then
                GroupField = "PRODUCTID"
            End If


            If dr.Item(GroupField) IsNot Nothing Then
                keystring = keystring & dr.Item(GroupField).ToString
            End If
        Next


        Return keystring
    End Function

    ''' <summary>
    ''' Grid-row counterpart of BuildDataRowGroupKeyLowestLevelByDate, with the date last.
    ''' FindAllocationLine and FindAdjustmentLine use it, so their tables must be keyed in this
    ''' layout. Returns "" when no row is given.
    ''' </summary>
    Private Function BuildGridGroupKeyLowestLevelByDate(ByVal dsr As PivotDrillDownDataRow) As String

        '   this function returns a string that matches the entry in the hashtable of grouping-field values at the 
        '   group-by level 
        Dim GroupField As String = ""
        Dim keystring As String = ""

        If dsr Is Nothing Then
            Return ""
        End If

        For Each GroupField In Me.Def.GroupFields
            GroupField = GroupField.ToUpper
            If GroupField = Def.CustomerIdField.ToUpper Then
                GroupField = "CUSTOMERID"
            End If

            If GroupField = Def.ProductIdField.ToUpper Then
                GroupField = "PRODUCTID"
            End If


            If dsr(GroupField) IsNot Nothing Then
                keystring = keystring & dsr(GroupField).ToString
            End If
        Next

        If dsr("DATEBUCKET") IsNot Nothing Then
            keystring = keystring & Format(dsr("DATEBUCKET"), "yyyyMMdd")
        End If

        Return keystring
    End Function

    ''' <summary>
    ''' Builds a key in the same date-first layout as BuildDataRowGroupKeyLowestLevelByDateFirst,
    ''' but reads it from a drill-down row.
    ''' </summary>
    Private Function BuildGridGroupKeyLowestLevelByDateFirst(ByVal dsr As PivotDrillDownDataRow) As String

        '   this function returns a string that matches the entry in the hashtable of grouping-field values at the 
        '   group-by level 
        Dim GroupField As String = ""
        Dim keystring As String = ""

        If dsr Is Nothing Then
            Return ""
        End If


        If dsr("DATEBUCKET") IsNot Nothing Then
            keystring = keystring & Format(dsr("DATEBUCKET"), "yyyyMMdd")
        End If

        For Each GroupField In Me.Def.GroupFields
            GroupField = GroupField.ToUpper
            If GroupField = Def.CustomerIdField.ToUpper Then
                GroupField = "CUSTOMERID"
            End If

            If GroupField = Def.ProductIdField.ToUpper Then
                GroupField = "PRODUCTID"
            End If


            If dsr(GroupField) IsNot Nothing Then
                keystring = keystring & dsr(GroupField).ToString
            End If
        Next

        Return keystring
    End Function

    ''' <summary>
    ''' Builds the full group-field key without a date and also appends a caption to ChartMessage.
    ''' The caption uses each field's name as configured, before upper-casing. Example: field Region
    ''' with value East adds "Region: East" and five spaces. ChartMessage is appended to and not
    ''' reset.
    ''' </summary>
    Private Function BuildGridGroupKeyLowestLevel(ByVal dsr As PivotDrillDownDataRow, _
                ByRef ChartMessage As String) As String
        '   this function returns a string that matches the entry in the hashtable of grouping-field values at the 
        '   group-by level 
        Dim GroupField As String = ""
        Dim keystring As String = ""
        Dim iGroupField As String = ""

        If dsr Is Nothing Then
            Return ""
        End If

        For Each GroupField In Me.Def.GroupFields
            iGroupField = GroupField
            GroupField = GroupField.ToUpper
            If GroupField = Def.CustomerIdField.ToUpper Then
                GroupField = "CUSTOMERID"
            End If

            If GroupField = Def.ProductIdField.ToUpper Then
                GroupField = "PRODUCTID"
            End If

            If dsr(GroupField) IsNot Nothing Then
                '   found:
                keystring = keystring & dsr(GroupField).ToString
                ChartMessage &= iGroupField & ": " & dsr(GroupField).ToString & "     "
            End If
        Next

        Return keystring
    End Function
    ''' <summary>
    ''' Resets ChartMessage, then builds a key for a pivot cell. An empty drill-down gives "", and a
    ''' single row gives the full lowest-level key. Otherwise it builds a key prefix down to the
    ''' cell's grouping level. Example: with group fields customer, product and region, and row
    ''' field PRODUCTID, the key is the customer value followed by the product value. When neither
    ''' the row nor the column field is a group field, the key is "".
    ''' </summary>
    Private Function BuildGridGroupKey(ByVal ea As PivotCellEventArgs, ByRef ChartMessage As String) As String
        Dim ds As PivotDrillDownDataSource = Nothing
        Dim GroupField As String = ""
        Dim keystring As String = ""
        Dim iGroupField As String = ""
        Try
            Dim rowFields() As PivotGridField
            ChartMessage = ""
            ds = ea.CreateDrillDownDataSource()
            If ds IsNot Nothing AndAlso ds.RowCount > 0 Then
                If ds.RowCount = 1 Then
                    ' Returning here still runs the Finally block, but ds(0) has already been
                    ' fully read by then.
                    Return BuildGridGroupKeyLowestLevel(ds(0), ChartMessage)
                End If

                ' The row field takes precedence; the column field is used only when the row field
                ' is not a group field.
                If IsFieldAGroupField(ea.RowField) Then
                    rowFields = ea.GetRowFields()
                    For Each GroupField In Me.Def.GroupFields
                        '   first loop = for multiple rows selected
                        '	with product id being one row field
                        iGroupField = GroupField
                        GroupField = GroupField.ToUpper

                        If GroupField = Def.CustomerIdField.ToUpper Then
                            GroupField = "CUSTOMERID"
                        End If

                        If GroupField = Def.ProductIdField.ToUpper Then
                            GroupField = "PRODUCTID"
                        End If

                        ' Only the first drill-down row is read, and its values stand for the
                        ' whole cell.
                        If ds(0) IsNot Nothing Then
                            If ds(0)(GroupField) IsNot Nothing Then
                                keystring = keystring & ds(0)(GroupField).ToString
                                ChartMessage &= iGroupField & ": " & ds(0)(GroupField).ToString & "     "
                            End If
                        End If

                        ' The compare uses the upper-cased, mapped name, the same form
                        ' IsFieldAGroupField matched, so the loop stops after the cell's own
                        ' field.
                        If GroupField = ea.RowField.FieldName Then
                            '   this is the last one
                            Exit For
                        End If

                    Next

                ElseIf IsFieldAGroupField(ea.ColumnField) Then
                    For Each GroupField In Me.Def.GroupFields
                        iGroupField = GroupField
                        GroupField = GroupField.ToUpper

                        If GroupField = Def.CustomerIdField.ToUpper Then
                            GroupField = "CUSTOMERID"
                        End If

                        If GroupField = Def.ProductIdField.ToUpper Then
                            GroupField = "PRODUCTID"
                        End If

                        If ds(0) IsNot Nothing Then
                            If ds(0)(GroupField) IsNot Nothing Then
                                keystring = keystring & ds(0)(GroupField).ToString
                                ChartMessage &= iGroupField & ": " & ds(0)(GroupField).ToString & "     "
                            End If
                        End If

                        ' Stops after the column field, as the row branch does for its field.
                        If GroupField = ea.ColumnField.FieldName Then
                            '   this is the last one
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
        Finally
            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try
        ' After an exception, the key built so far is returned, with ds already disposed.
        Return keystring
    End Function

    ''' <summary>
    ''' Data-table counterpart of BuildGridGroupKey. It joins values down to the row field, or else
    ''' down to the column field, or else over all group fields, and never adds a date. If an
    ''' exception occurs, for example a missing column or a Nothing ea, the key built so far is
    ''' returned.
    ''' </summary>
    Private Function BuildDataRowGroupKey(ByVal dr As DataRow, ByVal ea As PivotCellEventArgs) As String
        Dim GroupField As String = ""
        Dim keystring As String = ""

        Try
            If IsFieldAGroupField(ea.RowField) Then
                For Each GroupField In Me.Def.GroupFields
                    GroupField = GroupField.ToUpper
                    If GroupField = Def.CustomerIdField.ToUpper Then
                        GroupField = "CUSTOMERID"
                    End If

                    If GroupField = Def.ProductIdField.ToUpper Then
                        GroupField = "PRODUCTID"
                    End If


                    ' Unlike the builders above, there is no Nothing check here; a DBNull value
                    ' still adds an empty string.
                    keystring = keystring & dr.Item(GroupField).ToString
                    If GroupField = ea.RowField.FieldName Then
                        '   this is the last one
                        Exit For
                    End If
                Next

            ElseIf IsFieldAGroupField(ea.ColumnField) Then
                For Each GroupField In Me.Def.GroupFields
                    GroupField = GroupField.ToUpper
                    If GroupField = Def.CustomerIdField.ToUpper Then
                        GroupField = "CUSTOMERID"
                    End If

                    If GroupField = Def.ProductIdField.ToUpper Then
                        GroupField = "PRODUCTID"
                    End If


                    keystring = keystring & dr.Item(GroupField).ToString
                    If GroupField = ea.ColumnField.FieldName Then
                        '   this is the last one
                        Exit For
                    End If
                Next
            Else
                For Each GroupField In Me.Def.GroupFields
                    GroupField = GroupField.ToUpper
                    If GroupField = Def.CustomerIdField.ToUpper Then
                        GroupField = "CUSTOMERID"
                    End If

                    If GroupField = Def.ProductIdField.ToUpper Then
                        GroupField = "PRODUCTID"
                    End If


                    keystring = keystring & dr.Item(GroupField).ToString
                Next
            End If
        Catch ex As Exception
        Finally

        End Try

        Return keystring
    End Function

    ''' <summary>
    ''' Returns True when f.FieldName equals some group field after upper-casing and the
    ''' CUSTOMERID/PRODUCTID mapping. The compare is case-sensitive, so a pivot field whose
    ''' FieldName is not upper-case never matches. A Nothing field gives False.
    ''' </summary>
    Private Function IsFieldAGroupField(ByVal f As PivotGridField) As Boolean
        Dim GroupField As String = ""
        Dim result As Boolean = False

        If f Is Nothing Then
            Return False
        End If


        For Each GroupField In Def.GroupFields
            GroupField = GroupField.ToUpper
            If GroupField = Def.CustomerIdField.ToUpper Then
                GroupField = "CUSTOMERID"
            End If

            If GroupField = Def.ProductIdField.ToUpper Then
                GroupField = "PRODUCTID"
            End If

            If GroupField = f.FieldName Then
                result = True
                Exit For
            End If
        Next
        Return result
    End Function
End Class
