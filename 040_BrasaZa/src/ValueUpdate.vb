''' <summary>
''' A CellValueUpdate records a value to write into a named cell of a named worksheet and applies it
''' to a SpreadsheetGear workbook, converting the stored text according to its data type. It is
''' saved and restored through ISerializable using keyed entries and tolerates missing entries when
''' read back. CellValueUpdates keeps these records in a list and offers indexed access, removal and
''' a field-by-field copy. It also flattens the records into a string-column DataTable with readable
''' labels for display. UpdateEvent is stored, copied and shown, but UpdateValue does not read it,
''' so callers decide when each update runs.
''' </summary>
<Serializable()> Public Class CellValueUpdate
    Implements System.Runtime.Serialization.ISerializable

    Private m_SheetName As String
    Private m_CellAddress As String
    Private m_ValueAsString As String
    Private m_Type As CellDataTypes
    Private m_UpdateEvent As UpdateEvents

    Public Enum CellDataTypes
        Text
        Numeric
        DateValue
    End Enum
    Public Enum UpdateEvents
        BeforeWorkbookRefresh
        AfterWorkbookRefresh
    End Enum
    ''' <summary>
    ''' Defaults are empty strings, Text type and BeforeWorkbookRefresh. The deserializing
    ''' constructor uses the same defaults, except that missing strings become Nothing instead of
    ''' empty.
    ''' </summary>
    Public Sub New()
        m_SheetName = ""
        m_CellAddress = ""
        m_ValueAsString = ""
        m_Type = CellDataTypes.Text
        m_UpdateEvent = UpdateEvents.BeforeWorkbookRefresh
    End Sub
    Public Sub New(ByVal SheetName As String, _
                   ByVal CellAddress As String, _
                    ByVal ValueAsString As String, _
                    ByVal CellType As CellDataTypes, _
                    ByVal UpdateEvent As UpdateEvents)
        m_SheetName = SheetName
        m_CellAddress = CellAddress
        m_ValueAsString = ValueAsString
        m_Type = CellType
        m_UpdateEvent = UpdateEvent
    End Sub
    ''' <summary>
    ''' Each entry is read in its own Try, so one missing or unreadable key only resets that field.
    ''' The key names must match those written by GetObjectData.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Try
            m_SheetName = info.GetValue("m_SheetName", GetType(String))
        Catch ex As Exception
            m_SheetName = Nothing
        End Try
        Try
            m_CellAddress = info.GetValue("m_CellAddress", GetType(String))
        Catch ex As Exception
            m_CellAddress = Nothing
        End Try
        Try
            m_ValueAsString = info.GetValue("m_ValueAsString", GetType(String))
        Catch ex As Exception
            m_ValueAsString = Nothing
        End Try
        Try
            m_Type = CType(info.GetValue("m_Type", GetType(Integer)), CellDataTypes)
        Catch ex As Exception
            m_Type = CellDataTypes.Text
        End Try
        Try
            m_UpdateEvent = CType(info.GetValue("m_UpdateEvent", GetType(Integer)), UpdateEvents)
        Catch ex As Exception
            m_UpdateEvent = UpdateEvents.BeforeWorkbookRefresh
        End Try
    End Sub

    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("m_SheetName", m_SheetName)
        info.AddValue("m_CellAddress", m_CellAddress)
        info.AddValue("m_ValueAsString", m_ValueAsString)
        ' Enums are added as boxed enum values. The constructor reads them back as Integer and
        ' casts them to the enum.
        info.AddValue("m_Type", m_Type)
        info.AddValue("m_UpdateEvent", m_UpdateEvent)
    End Sub

    'Properties
    Public Property SheetName() As String
        Get
            Return m_SheetName
        End Get
        Set(ByVal Value As String)
            m_SheetName = Value
        End Set
    End Property
    Public Property CellAddress() As String
        Get
            Return m_CellAddress
        End Get
        Set(ByVal Value As String)
            m_CellAddress = Value
        End Set
    End Property
    Public Property ValueAsString() As String
        Get
            Return m_ValueAsString
        End Get
        Set(ByVal Value As String)
            m_ValueAsString = Value
        End Set
    End Property
    Public Property Type() As CellDataTypes
        Get
            Return m_Type
        End Get
        Set(ByVal Value As CellDataTypes)
            m_Type = Value
        End Set
    End Property
    Public Property UpdateEvent() As UpdateEvents
        Get
            Return m_UpdateEvent
        End Get
        Set(ByVal Value As UpdateEvents)
            m_UpdateEvent = Value
        End Set
    End Property
    ''' <summary>
    ''' Does nothing when the workbook is Nothing or the sheet lookup yields Nothing. In each typed
    ''' case, a value that fails conversion is still written to the cell as plain text.
    ''' </summary>
    Public Sub UpdateValue(ByRef wb As SpreadsheetGear.IWorkbook)
        If wb Is Nothing Then Return
        Dim ws As SpreadsheetGear.IWorksheet = wb.Worksheets(m_SheetName)
        Dim dt As Date
        If ws Is Nothing Then GoTo handleexit
        Select Case m_Type
            Case CellDataTypes.Numeric
                ' For example 12.5 is stored as the number 12.5, while abc is written as text.
                If IsNumeric(m_ValueAsString) Then
                    ws.Cells(m_CellAddress).Value = CDbl(m_ValueAsString)
                Else
                    ws.Cells(m_CellAddress).Value = m_ValueAsString
                End If
            Case CellDataTypes.DateValue
                ' The exact MM/dd/yyyy form is tried first. Failing that, IsDate and CDate accept
                ' any date the current culture can parse.
                If Date.TryParseExact(m_ValueAsString, "MM/dd/yyyy", System.Globalization.CultureInfo.CurrentCulture, System.Globalization.DateTimeStyles.None, dt) Then
                    ws.Cells(m_CellAddress).Value = dt
                ElseIf IsDate(m_ValueAsString) Then
                    dt = CDate(m_ValueAsString)
                    ws.Cells(m_CellAddress).Value = dt
                Else
                    ws.Cells(m_CellAddress).Value = m_ValueAsString
                End If
            Case CellDataTypes.Text
                ws.Cells(m_CellAddress).Value = m_ValueAsString
        End Select
handleexit:
    End Sub

End Class

<Serializable()> Public Class CellValueUpdates
    Inherits CollectionBase
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns the same instance that was passed in, so callers can add and keep a reference in one
    ''' expression.
    ''' </summary>
    Public Function Add(ByVal Value As CellValueUpdate) As CellValueUpdate
        InnerList.Add(Value)
        Return Value
    End Function

    ''' <summary>
    ''' Builds new CellValueUpdate objects, so edits to the copy do not reach the originals. Any
    ''' exception raised while copying is rethrown.
    ''' </summary>
    Public Function Clone() As CellValueUpdates
        Dim result As New CellValueUpdates
        Dim f As CellValueUpdate
        Dim fnew As CellValueUpdate
        Try
            For Each f In Me.InnerList
                fnew = New CellValueUpdate
                fnew.SheetName = f.SheetName
                fnew.CellAddress = f.CellAddress
                fnew.ValueAsString = f.ValueAsString
                fnew.Type = f.Type
                fnew.UpdateEvent = f.UpdateEvent
                result.Add(fnew)
            Next
        Catch ex As Exception
            Throw ex
        Finally
            If result Is Nothing Then result = New CellValueUpdates
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns a table named Parameter with five string columns and one row per item, in list
    ''' order. If the list is Nothing or anything throws, the result is an empty table named
    ''' CellUpdates with no columns.
    ''' </summary>
    Public Function GetDataTable() As DataTable
        Dim f As CellValueUpdate
        Dim counter As Long = 0
        Dim r As DataRow

        Try
            If Me.InnerList IsNot Nothing Then
                GetDataTable = New DataTable("Parameter")
                GetDataTable.Columns.Add(New System.Data.DataColumn("SHEETNAME"))
                GetDataTable.Columns.Add(New System.Data.DataColumn("CELLADDRESS"))
                GetDataTable.Columns.Add(New System.Data.DataColumn("DEFAULTVALUE"))
                GetDataTable.Columns.Add(New System.Data.DataColumn("DATATYPE"))
                GetDataTable.Columns.Add(New System.Data.DataColumn("ONEVENT"))
                For Each f In Me.InnerList
                    r = GetDataTable.NewRow
                    r("SHEETNAME") = f.SheetName()
                    r("CELLADDRESS") = f.CellAddress
                    r("DEFAULTVALUE") = f.ValueAsString()
                    ' The labels are Text, Numeric and Date, then Before Refresh and After
                    ' Refresh. Any value outside the enums falls back to Text and Before Refresh.
                    Select Case f.Type
                        Case CellValueUpdate.CellDataTypes.Text
                            r("DATATYPE") = "Text"
                        Case CellValueUpdate.CellDataTypes.Numeric
                            r("DATATYPE") = "Numeric"
                        Case CellValueUpdate.CellDataTypes.DateValue
                            r("DATATYPE") = "Date"
                        Case Else
                            r("DATATYPE") = "Text"
                    End Select
                    Select Case f.UpdateEvent
                        Case CellValueUpdate.UpdateEvents.BeforeWorkbookRefresh
                            r("ONEVENT") = "Before Refresh"
                        Case CellValueUpdate.UpdateEvents.AfterWorkbookRefresh
                            r("ONEVENT") = "After Refresh"
                        Case Else
                            r("ONEVENT") = "Before Refresh"
                    End Select
                    GetDataTable.Rows.Add(r)
                    counter += 1
                Next
            Else
                GetDataTable = New DataTable("CellUpdates")
            End If
        Catch ex As Exception
            GetDataTable = New DataTable("CellUpdates")
        Finally

        End Try
    End Function

    Public Sub RunNow()

    End Sub

    ''' <summary>
    ''' Gives the same value as the Count inherited from CollectionBase.
    ''' </summary>
    Public Function ItemCount() As Integer
        ItemCount = Me.InnerList.Count
    End Function

    ''' <summary>
    ''' Indexes straight into InnerList, so an out-of-range idx throws instead of returning Nothing.
    ''' </summary>
    Default Public Property Item(ByVal idx As Integer) As CellValueUpdate
        Get
            Return Me.InnerList(idx)
        End Get
        Set(ByVal value As CellValueUpdate)
            Me.InnerList(idx) = value
        End Set
    End Property

    Public Function IndexOf(ByVal CVU As CellValueUpdate) As Integer
        Return Me.InnerList.IndexOf(CVU)
    End Function

    Public Sub Remove(ByVal CVU As CellValueUpdate)
        Me.InnerList.Remove(CVU)
    End Sub

    ''' <summary>
    ''' Finds the item by position, then removes it by value, which takes out the first occurrence
    ''' of that instance. If the same object sits at several positions, the earliest one is removed,
    ''' not necessarily the one at Index.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim CVU As CellValueUpdate = Me.InnerList(Index)
        If CVU IsNot Nothing Then
            Me.InnerList.Remove(CVU)
        End If
    End Sub

End Class
