' Holds the definition of a group, with a key field and up to three grouping fields, and the rows
' of values that belong to it. It converts that state to and from a two-table DataSet (GROUP and
' GROUPVALUES), supports custom binary serialization, and builds an editable table of the values.
' Values are kept as strings in BlueSkyGroupValue objects and become typed column values only when
' SetValueByType writes them into a DataRow. That conversion uses the current key and group field
' types, so those types must be set before GetDataSet or BuildValueEditorDataTable is called.
' Dates move between the two forms through one fixed text pattern, written by ValueToStoredString
' and parsed by SetValueByType.
Imports System.Globalization
Imports System.Runtime.Serialization

''' <summary>
''' Implements ISerializable, so formatters call GetObjectData to write the fields and the
''' (SerializationInfo, StreamingContext) constructor to read them back, using the same key names on
''' both sides.
''' </summary>
<Serializable()> Public Class BlueSkyGroup
    Implements ISerializable

    Private m_GroupId As Integer = 0
    Private m_Name As String = ""
    Private m_Description As String = ""
    Private m_Category As String = ""
    ''' <summary>
    ''' Keeps the 0 default for new or deserialized objects, but BuildFromDataSet sets it to -1 when
    ''' OWNER_ID is null.
    ''' </summary>
    Private m_OwnerId As Integer = 0
    ''' <summary>
    ''' Carried only by serialization and the property; neither BuildFromDataSet nor GetDataSet
    ''' reads or writes it.
    ''' </summary>
    Private m_OwnerName As String = ""
    Private m_IsPublic As Boolean = False
    Private m_IsCondition As Boolean = False

    ''' <summary>
    ''' GetDataSet writes member names into the *_TYPE columns with ToString, and StringToDataType
    ''' maps that text back, so renaming a member changes the stored text.
    ''' </summary>
    Public Enum GroupFieldTypes
        [String] = 0
        [Integer] = 1
        [Decimal] = 2
        [Date] = 3
    End Enum

    Private m_KeyFieldName As String = ""
    ''' <summary>
    ''' Decides the column type of KEY_VALUE and how SetValueByType converts each stored key string.
    ''' </summary>
    Private m_KeyFieldType As GroupFieldTypes = GroupFieldTypes.String

    ''' <summary>
    ''' The three group slots are handled in parallel everywhere: each has a name, a type that
    ''' drives column typing and conversion of its value, and a Y/N visibility flag.
    ''' </summary>
    Private m_Group1Name As String = ""
    Private m_Group1Type As GroupFieldTypes = GroupFieldTypes.String
    Private m_Group1Visible As Boolean = False

    Private m_Group2Name As String = ""
    Private m_Group2Type As GroupFieldTypes = GroupFieldTypes.String
    Private m_Group2Visible As Boolean = False

    Private m_Group3Name As String = ""
    Private m_Group3Type As GroupFieldTypes = GroupFieldTypes.String
    Private m_Group3Visible As Boolean = False

    ''' <summary>
    ''' Set by BuildValueEditorDataTable to the number of rows it produced; it is not serialized, so
    ''' it is 0 after deserialization.
    ''' </summary>
    Private m_MaxValueCount As Integer = 0

    ''' <summary>
    ''' Each value row is stored as strings; BuildFromDataSet replaces the whole collection rather
    ''' than merging into it.
    ''' </summary>
    Private m_Values As New BlueSkyGroupValueCollection

    ''' <summary>
    ''' Leaves every field at its declared default, with an empty value collection.
    ''' </summary>
    Public Sub New()
        ' Purposely left blank
    End Sub

#Region "SERIALIZATION CODE"
    ' Initializes a new instance of this class by setting values from the specified SerializationInfo object
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        '
        ' Try to find specified value in specified SerialzationInfo object
        ' If NOT found, put in a default value...
        '
        Try
            ' Each field is read inside its own Try, so a missing or unreadable entry resets only
            ' that field to its default, and the rest are still restored.
            m_GroupId = info.GetValue("m_GroupId", GetType(Int32))
        Catch ex As Exception
            m_GroupId = 0
        End Try

        Try
            m_Name = info.GetValue("m_Name", GetType(String))
        Catch ex As Exception
            m_Name = ""
        End Try

        Try
            m_Description = info.GetValue("m_Description", GetType(String))
        Catch ex As Exception
            m_Description = ""
        End Try

        Try
            m_Category = info.GetValue("m_Category", GetType(String))
        Catch ex As Exception
            m_Category = ""
        End Try

        Try
            m_OwnerId = info.GetValue("m_OwnerId", GetType(Int32))
        Catch ex As Exception
            m_OwnerId = 0
        End Try

        Try
            m_OwnerName = info.GetValue("m_OwnerName", GetType(String))
        Catch ex As Exception
            m_OwnerName = ""
        End Try

        Try
            m_IsPublic = info.GetValue("m_IsPublic", GetType(Boolean))
        Catch ex As Exception
            m_IsPublic = False
        End Try

        Try
            m_IsCondition = info.GetValue("m_IsCondition", GetType(Boolean))
        Catch ex As Exception
            m_IsCondition = False
        End Try

        Try
            m_KeyFieldName = info.GetValue("m_KeyFieldName", GetType(String))
        Catch ex As Exception
            m_KeyFieldName = ""
        End Try

        Try
            ' The stored enum is converted to its Integer value and then assigned back to the enum
            ' field; any failure falls back to String.
            m_KeyFieldType = CType(info.GetValue("m_KeyFieldType", GetType(GroupFieldTypes)), Integer)
        Catch ex As Exception
            m_KeyFieldType = GroupFieldTypes.String
        End Try

        Try
            m_Group1Name = info.GetValue("m_Group1Name", GetType(String))
        Catch ex As Exception
            m_Group1Name = ""
        End Try

        Try
            m_Group1Type = CType(info.GetValue("m_Group1Type", GetType(GroupFieldTypes)), Integer)
        Catch ex As Exception
            m_Group1Type = GroupFieldTypes.String
        End Try

        Try
            m_Group1Visible = info.GetValue("m_Group1Visible", GetType(Boolean))
        Catch ex As Exception
            m_Group1Visible = False
        End Try

        Try
            m_Group2Name = info.GetValue("m_Group2Name", GetType(String))
        Catch ex As Exception
            m_Group2Name = ""
        End Try

        Try
            m_Group2Type = CType(info.GetValue("m_Group2Type", GetType(GroupFieldTypes)), Integer)
        Catch ex As Exception
            m_Group2Type = GroupFieldTypes.String
        End Try

        Try
            m_Group2Visible = info.GetValue("m_Group2Visible", GetType(Boolean))
        Catch ex As Exception
            m_Group2Visible = False
        End Try

        Try
            m_Group3Name = info.GetValue("m_Group3Name", GetType(String))
        Catch ex As Exception
            m_Group3Name = ""
        End Try

        Try
            m_Group3Type = CType(info.GetValue("m_Group3Type", GetType(GroupFieldTypes)), Integer)
        Catch ex As Exception
            m_Group3Type = GroupFieldTypes.String
        End Try

        Try
            m_Group3Visible = info.GetValue("m_Group3Visible", GetType(Boolean))
        Catch ex As Exception
            m_Group3Visible = False
        End Try

        Try
            ' If the entry cannot be read, an empty collection is used, so an unreadable value
            ' list does not stop the group header from loading.
            m_Values = CType(info.GetValue("m_Values", GetType(BlueSkyGroupValueCollection)), BlueSkyGroupValueCollection)
        Catch ex As Exception
            m_Values = New BlueSkyGroupValueCollection
        End Try
    End Sub

    ' Populates a SerializationInfo object with the required data to serialize the target object
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        ' Key names must match the ones the deserialization constructor asks for exactly;
        ' m_MaxValueCount is not written.
        info.AddValue("m_GroupId", m_GroupId)
        info.AddValue("m_Name", m_Name)
        info.AddValue("m_Description", m_Description)
        info.AddValue("m_Category", m_Category)
        info.AddValue("m_OwnerId", m_OwnerId)
        info.AddValue("m_OwnerName", m_OwnerName)
        info.AddValue("m_IsPublic", m_IsPublic)
        info.AddValue("m_IsCondition", m_IsCondition)
        info.AddValue("m_KeyFieldName", m_KeyFieldName)
        ' Type fields are stored as the enum itself, which the constructor reads back as
        ' GroupFieldTypes.
        info.AddValue("m_KeyFieldType", m_KeyFieldType)
        info.AddValue("m_Group1Name", m_Group1Name)
        info.AddValue("m_Group1Type", m_Group1Type)
        info.AddValue("m_Group1Visible", m_Group1Visible)
        info.AddValue("m_Group2Name", m_Group2Name)
        info.AddValue("m_Group2Type", m_Group2Type)
        info.AddValue("m_Group2Visible", m_Group2Visible)
        info.AddValue("m_Group3Name", m_Group3Name)
        info.AddValue("m_Group3Type", m_Group3Type)
        info.AddValue("m_Group3Visible", m_Group3Visible)
        info.AddValue("m_Values", m_Values)
    End Sub
#End Region

    ''' <summary>
    ''' Loads the header from the first row of the GROUP table and one value per row of the
    ''' GROUPVALUES table, using the column names that GetDataSet writes, so the two methods
    ''' round-trip each other apart from OwnerName.
    ''' </summary>
    Public Sub BuildFromDataSet(ByVal ds As DataSet)
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim dc As DataColumn = Nothing

        Dim sTemp As String = ""
        Dim sTemp1 As String = ""
        Dim sTemp2 As String = ""
        Dim sTemp3 As String = ""

        Dim sGroupValue As BlueSkyGroupValue

        Dim sBoolTemp As String = ""

        dt = Nothing
        ' Only the first row is read; any further rows are ignored.
        dt = GetTableFromDataSet(ds, "GROUP")
        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            dr = dt.Rows(0)

            ' With a null GROUP_ID, the header fields keep whatever they held before and only
            ' GroupId changes to -1.
            If Not IsDBNull(dr.Item("GROUP_ID")) Then
                m_GroupId = CType(dr.Item("GROUP_ID"), Integer)

                ' Every header field is reset before reading, so a null column leaves a default
                ' rather than a value from an earlier load; OwnerName is not reset.
                m_Name = ""
                m_Description = ""
                m_Category = ""
                m_OwnerId = -1
                m_IsPublic = False
                m_IsCondition = False
                m_KeyFieldName = ""
                m_KeyFieldType = GroupFieldTypes.String
                m_Group1Name = ""
                m_Group1Type = GroupFieldTypes.String
                m_Group1Visible = False
                m_Group2Name = ""
                m_Group2Type = GroupFieldTypes.String
                m_Group2Visible = False
                m_Group3Name = ""
                m_Group3Type = GroupFieldTypes.String
                m_Group3Visible = False

                If Not IsDBNull(dr.Item("GROUP_NAME")) Then
                    m_Name = CType(dr.Item("GROUP_NAME"), String)
                End If
                If Not IsDBNull(dr.Item("GROUP_DESC")) Then
                    m_Description = CType(dr.Item("GROUP_DESC"), String)
                End If
                If Not IsDBNull(dr.Item("CATEGORY")) Then
                    m_Category = CType(dr.Item("CATEGORY"), String)
                End If
                If Not IsDBNull(dr.Item("OWNER_ID")) Then
                    m_OwnerId = CType(dr.Item("OWNER_ID"), Integer)
                End If
                ' A flag is False only when the text is blank or exactly "N" in either case; "Y",
                ' "1" or "X" give True. Trimming is used only for the blank test, so " N" with a
                ' leading space also gives True.
                If Not IsDBNull(dr.Item("IS_PUBLIC")) Then
                    sBoolTemp = CType(dr.Item("IS_PUBLIC"), String)
                    If sBoolTemp Is Nothing Then sBoolTemp = "N"
                    If sBoolTemp.Trim = "" Then sBoolTemp = "N"
                    If sBoolTemp.ToUpper = "N" Then
                        m_IsPublic = False
                    Else
                        m_IsPublic = True
                    End If
                End If
                If Not IsDBNull(dr.Item("IS_CONDITION")) Then
                    sBoolTemp = CType(dr.Item("IS_CONDITION"), String)
                    If sBoolTemp Is Nothing Then sBoolTemp = "N"
                    If sBoolTemp.Trim = "" Then sBoolTemp = "N"
                    If sBoolTemp.ToUpper = "N" Then
                        m_IsCondition = False
                    Else
                        m_IsCondition = True
                    End If
                End If
                If Not IsDBNull(dr.Item("KEYFIELD_NAME")) Then
                    m_KeyFieldName = CType(dr.Item("KEYFIELD_NAME"), String)
                End If
                ' Type text goes through StringToDataType, so "decimal" or "DECIMAL" gives
                ' Decimal, and unknown text gives String.
                If Not IsDBNull(dr.Item("KEYFIELD_TYPE")) Then
                    sBoolTemp = CType(dr.Item("KEYFIELD_TYPE"), String)
                    m_KeyFieldType = StringToDataType(sBoolTemp)
                End If
                If Not IsDBNull(dr.Item("GROUP1_NAME")) Then
                    m_Group1Name = CType(dr.Item("GROUP1_NAME"), String)
                End If
                If Not IsDBNull(dr.Item("GROUP1_TYPE")) Then
                    sBoolTemp = CType(dr.Item("GROUP1_TYPE"), String)
                    m_Group1Type = StringToDataType(sBoolTemp)
                End If
                ' Uses the same Y/N rule as IS_PUBLIC; the same rule applies to the group 2 and
                ' group 3 flags below.
                If Not IsDBNull(dr.Item("GROUP1_VISIBLE")) Then
                    sBoolTemp = CType(dr.Item("GROUP1_VISIBLE"), String)
                    If sBoolTemp Is Nothing Then sBoolTemp = "N"
                    If sBoolTemp.Trim = "" Then sBoolTemp = "N"
                    If sBoolTemp.ToUpper = "N" Then
                        m_Group1Visible = False
                    Else
                        m_Group1Visible = True
                    End If
                End If
                If Not IsDBNull(dr.Item("GROUP2_NAME")) Then
                    m_Group2Name = CType(dr.Item("GROUP2_NAME"), String)
                End If
                If Not IsDBNull(dr.Item("GROUP2_TYPE")) Then
                    sBoolTemp = CType(dr.Item("GROUP2_TYPE"), String)
                    m_Group2Type = StringToDataType(sBoolTemp)
                End If
                If Not IsDBNull(dr.Item("GROUP2_VISIBLE")) Then
                    sBoolTemp = CType(dr.Item("GROUP2_VISIBLE"), String)
                    If sBoolTemp Is Nothing Then sBoolTemp = "N"
                    If sBoolTemp.Trim = "" Then sBoolTemp = "N"
                    If sBoolTemp.ToUpper = "N" Then
                        m_Group2Visible = False
                    Else
                        m_Group2Visible = True
                    End If
                End If
                If Not IsDBNull(dr.Item("GROUP3_NAME")) Then
                    m_Group3Name = CType(dr.Item("GROUP3_NAME"), String)
                End If
                If Not IsDBNull(dr.Item("GROUP3_TYPE")) Then
                    sBoolTemp = CType(dr.Item("GROUP3_TYPE"), String)
                    m_Group3Type = StringToDataType(sBoolTemp)
                End If
                If Not IsDBNull(dr.Item("GROUP3_VISIBLE")) Then
                    sBoolTemp = CType(dr.Item("GROUP3_VISIBLE"), String)
                    If sBoolTemp Is Nothing Then sBoolTemp = "N"
                    If sBoolTemp.Trim = "" Then sBoolTemp = "N"
                    If sBoolTemp.ToUpper = "N" Then
                        m_Group3Visible = False
                    Else
                        m_Group3Visible = True
                    End If
                End If
            Else
                ' Set through the property; the header fields keep their earlier values in this
                ' case.
                GroupId = -1
            End If

        End If

        ' The values are rebuilt even when the GROUP table is missing or empty; without a
        ' GROUPVALUES table the collection ends up empty and the earlier values are gone.
        m_Values = Nothing
        m_Values = New BlueSkyGroupValueCollection
        dt = Nothing
        dt = GetTableFromDataSet(ds, "GROUPVALUES")
        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            ' Each row becomes one new value object; a null column leaves that property as
            ' BlueSkyGroupValue initializes it.
            For Each dr In dt.Rows
                ' Now load values into GroupValue
                sGroupValue = Nothing
                sGroupValue = New BlueSkyGroupValue
                If Not IsDBNull(dr.Item("GROUP_ID")) Then
                    sGroupValue.GroupId = CType(dr.Item("GROUP_ID"), Integer)
                End If
                If Not IsDBNull(dr.Item("KEY_VALUE")) Then
                    ' Typed column values are turned back into stored strings here, so a Date
                    ' column comes out in the pattern SetValueByType parses.
                    sGroupValue.KeyValue = ValueToStoredString(dr.Item("KEY_VALUE"))
                End If
                If Not IsDBNull(dr.Item("GROUP1_VALUE")) Then
                    sGroupValue.Group1Value = ValueToStoredString(dr.Item("GROUP1_VALUE"))
                End If
                If Not IsDBNull(dr.Item("GROUP2_VALUE")) Then
                    sGroupValue.Group2Value = ValueToStoredString(dr.Item("GROUP2_VALUE"))
                End If
                If Not IsDBNull(dr.Item("GROUP3_VALUE")) Then
                    sGroupValue.Group3Value = ValueToStoredString(dr.Item("GROUP3_VALUE"))
                End If
                m_Values.Add(sGroupValue)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Dates are written in the same pattern that SetValueByType parses; other values convert
    ''' as before.
    ''' </summary>
    Private Function ValueToStoredString(ByVal value As Object) As String
        ' Only Date gets special handling; any other value goes through VB string conversion, so
        ' an Integer 42 becomes "42".
        If TypeOf value Is Date Then
            ' The pattern uses a 12-hour clock plus the AM/PM designator of a new (invariant)
            ' DateTimeFormatInfo, so the time part of 3:05:09 in the afternoon is written as
            ' "030509PM", closing a 16-character string.
            Return CType(value, Date).ToString("yyyyMMddhhmmsstt", New System.Globalization.DateTimeFormatInfo)
        End If
        Return CType(value, String)
    End Function

    ''' <summary>
    ''' Builds a new DataSet named GROUPDATA with a one-row GROUP table for the header and a
    ''' GROUPVALUES table with one row per value; BuildFromDataSet reads this same layout.
    ''' </summary>
    Public Function GetDataSet() As DataSet
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim dc As DataColumn = Nothing

        Dim sGroupValue As BlueSkyGroupValue

        ' Create an empty DataSet object.
        Dim ds As DataSet = Nothing
        ds = New DataSet("GROUPDATA")

        ' Create the first (top level) DataTable object.
        '==============================================================================
        ' FIRST TABLE
        '==============================================================================
        dt = Nothing
        dr = Nothing
        dc = Nothing
        Dim dtInfo As New System.Globalization.DateTimeFormatInfo ' Create Date Time Format object

        dt = New DataTable("GROUP")

        dc = New DataColumn("GROUP_ID", GetType(Integer))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP_NAME", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP_DESC", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("CATEGORY", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("OWNER_ID", GetType(Integer))
        dt.Columns.Add(dc)
        dc = New DataColumn("IS_PUBLIC", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("IS_CONDITION", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("KEYFIELD_NAME", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("KEYFIELD_TYPE", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP1_NAME", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP1_TYPE", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP1_VISIBLE", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP2_NAME", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP2_TYPE", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP2_VISIBLE", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP3_NAME", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP3_TYPE", GetType(String))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP3_VISIBLE", GetType(String))
        dt.Columns.Add(dc)

        dr = dt.NewRow

        dr.Item("GROUP_ID") = m_GroupId
        dr.Item("GROUP_NAME") = m_Name
        dr.Item("GROUP_DESC") = m_Description
        dr.Item("CATEGORY") = m_Category
        dr.Item("OWNER_ID") = m_OwnerId
        ' Booleans are stored as "Y"/"N", which BuildFromDataSet decodes back to the same values.
        dr.Item("IS_PUBLIC") = IIf(m_IsPublic, "Y", "N")
        dr.Item("IS_CONDITION") = IIf(m_IsCondition, "Y", "N")
        dr.Item("KEYFIELD_NAME") = m_KeyFieldName
        ' Writes the enum member name, for example "Decimal", which StringToDataType maps back
        ' without regard to case.
        dr.Item("KEYFIELD_TYPE") = m_KeyFieldType.ToString
        dr.Item("GROUP1_NAME") = m_Group1Name
        dr.Item("GROUP1_TYPE") = m_Group1Type.ToString
        dr.Item("GROUP1_VISIBLE") = IIf(m_Group1Visible, "Y", "N")
        dr.Item("GROUP2_NAME") = m_Group2Name
        dr.Item("GROUP2_TYPE") = m_Group2Type.ToString
        dr.Item("GROUP2_VISIBLE") = IIf(m_Group2Visible, "Y", "N")
        dr.Item("GROUP3_NAME") = m_Group3Name
        dr.Item("GROUP3_TYPE") = m_Group3Type.ToString
        dr.Item("GROUP3_VISIBLE") = IIf(m_Group3Visible, "Y", "N")

        dt.Rows.Add((dr))


        ' Add the DataTable to the DataSet.
        ds.Tables.Add(dt)

        '==============================================================================
        ' SECOND TABLE
        '==============================================================================

        dt = Nothing
        dt = New DataTable("GROUPVALUES")

        dc = New DataColumn("GROUP_ID", GetType(Integer))
        dt.Columns.Add(dc)
        ' Value columns are typed from the current field types, and SetValueByType converts each
        ' stored string into that type, so a type change before this call changes how every value
        ' is read.
        dc = New DataColumn("KEY_VALUE", TypeToSystemType(m_KeyFieldType))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP1_VALUE", TypeToSystemType(m_Group1Type))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP2_VALUE", TypeToSystemType(m_Group2Type))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP3_VALUE", TypeToSystemType(m_Group3Type))
        dt.Columns.Add(dc)

        ' With no values, or a Nothing collection, GROUPVALUES is still added with its columns but
        ' no rows.
        If m_Values IsNot Nothing AndAlso m_Values.Count > 0 Then
            For Each sGroupValue In m_Values
                dr = dt.NewRow()

                ' GroupId is copied from each value, unlike the editor table, which numbers its
                ' rows.
                dr.Item("GROUP_ID") = sGroupValue.GroupId

                SetValueByType(dr, "KEY_VALUE", sGroupValue.KeyValue)
                SetValueByType(dr, "GROUP1_VALUE", sGroupValue.Group1Value)
                SetValueByType(dr, "GROUP2_VALUE", sGroupValue.Group2Value)
                SetValueByType(dr, "GROUP3_VALUE", sGroupValue.Group3Value)

                dt.Rows.Add(dr)
            Next
        End If
        ds.Tables.Add(dt)

        Return ds
    End Function

    ''' <summary>
    ''' Uses the same value columns as GROUPVALUES, but GROUP_ID holds a 1-based row number instead
    ''' of the stored id. For example, three values get 1, 2 and 3, and MaxValueCount ends at 3.
    ''' </summary>
    Public Function BuildValueEditorDataTable() As DataTable
        Dim dt As DataTable = Nothing
        Dim dc As DataColumn = Nothing
        Dim dr As DataRow = Nothing
        Dim sGroupValue As BlueSkyGroupValue

        ' The count starts again on each call, so repeated calls do not add up.
        m_MaxValueCount = 0

        dt = New DataTable("GROUPVALUESEDIT")

        dc = New DataColumn("GROUP_ID", GetType(Integer))
        dt.Columns.Add(dc)
        dc = New DataColumn("KEY_VALUE", TypeToSystemType(m_KeyFieldType))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP1_VALUE", TypeToSystemType(m_Group1Type))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP2_VALUE", TypeToSystemType(m_Group2Type))
        dt.Columns.Add(dc)
        dc = New DataColumn("GROUP3_VALUE", TypeToSystemType(m_Group3Type))
        dt.Columns.Add(dc)

        ' An empty collection gives a table with columns and no rows; only Nothing is skipped.
        If m_Values IsNot Nothing Then
            For Each sGroupValue In m_Values
                m_MaxValueCount = m_MaxValueCount + 1
                dr = dt.NewRow()
                dr.Item("GROUP_ID") = m_MaxValueCount
                SetValueByType(dr, "KEY_VALUE", sGroupValue.KeyValue)
                SetValueByType(dr, "GROUP1_VALUE", sGroupValue.Group1Value)
                SetValueByType(dr, "GROUP2_VALUE", sGroupValue.Group2Value)
                SetValueByType(dr, "GROUP3_VALUE", sGroupValue.Group3Value)
                dt.Rows.Add(dr)
            Next
        End If

        Return dt
    End Function

    ''' <summary>
    ''' Picks the target type from the column name, using the key or group field type, and writes
    ''' the converted string into that column of the row; the row's columns must already have
    ''' matching types, as GetDataSet and BuildValueEditorDataTable create them.
    ''' </summary>
    Public Sub SetValueByType(ByRef dr As DataRow, ByVal FieldName As String, ByVal value As String)
        Dim dateTemp As Date
        Dim dtInfo As New System.Globalization.DateTimeFormatInfo ' Create Date Time Format object
        Dim gType As GroupFieldTypes = GroupFieldTypes.String

        ' With no row or no column name, nothing is written.
        If dr Is Nothing Then Exit Sub
        If FieldName Is Nothing Then Exit Sub
        ' Uppercasing lets "key_value" select the key type; any other name is treated as String
        ' and written as text into that column.
        FieldName = FieldName.ToUpper
        Select Case FieldName
            Case "KEY_VALUE"
                gType = m_KeyFieldType
            Case "GROUP1_VALUE"
                gType = m_Group1Type
            Case "GROUP2_VALUE"
                gType = m_Group2Type
            Case "GROUP3_VALUE"
                gType = m_Group3Type
            Case Else
                gType = GroupFieldTypes.String
        End Select

        Select Case gType
            ' Nothing becomes an empty string, so String columns never receive DBNull from this
            ' method.
            Case GroupFieldTypes.String
                ' Simple case.  No need for TRY / CATCH logic here
                If value IsNot Nothing Then
                    dr.Item(FieldName) = value
                Else
                    dr.Item(FieldName) = ""
                End If

            ' Numeric text such as "12" becomes 12. Empty or non-numeric text raises a conversion
            ' exception, which is not caught here and reaches the caller.
            Case GroupFieldTypes.Integer
                If value IsNot Nothing Then
                    dr.Item(FieldName) = CType(value, Integer)
                Else
                    dr.Item(FieldName) = 0
                End If

            ' Converts in the same way as Integer: Nothing gives 0D, and text that cannot be
            ' converted raises an exception.
            Case GroupFieldTypes.Decimal
                If value IsNot Nothing Then
                    dr.Item(FieldName) = CType(value, Decimal)
                Else
                    dr.Item(FieldName) = 0D
                End If

            ' ParseExact takes only the 16-character pattern that ValueToStoredString writes and
            ' throws FormatException for any other text; Nothing gives a fixed default date.
            Case GroupFieldTypes.Date
                If value IsNot Nothing Then
                    dateTemp = System.DateTime.ParseExact(value, "yyyyMMddhhmmsstt", dtInfo)
                    dr.Item(FieldName) = dateTemp
                Else
                    dateTemp = New Date(2000, 1, 1)
                    dr.Item(FieldName) = dateTemp
                End If

            ' Reached only for an enum value outside the four members, which writes an empty
            ' string.
            Case Else
                dr.Item(FieldName) = ""
        End Select

    End Sub

    ''' <summary>
    ''' Gives the column type for a field type; a value outside the four members gives String.
    ''' </summary>
    Public Function TypeToSystemType(ByVal gType As GroupFieldTypes) As System.Type
        Dim retVal As System.Type = GetType(String)
        Select Case gType
            Case GroupFieldTypes.String
                retVal = GetType(String)
            Case GroupFieldTypes.Integer
                retVal = GetType(Integer)
            Case GroupFieldTypes.Decimal
                retVal = GetType(Decimal)
            Case GroupFieldTypes.Date
                retVal = GetType(Date)
        End Select
        Return retVal
    End Function

    ''' <summary>
    ''' Nothing or blank text gives String, and matching ignores case, so "date" gives Date. Unknown
    ''' names such as "Boolean" give String, and so does " Date", because trimming is used only for
    ''' the blank test.
    ''' </summary>
    Public Function StringToDataType(ByVal sType As String) As GroupFieldTypes
        Dim retVal As GroupFieldTypes = GroupFieldTypes.String
        If sType Is Nothing Then sType = "String"
        If sType.Trim = "" Then sType = "String"
        Select Case sType.ToUpper
            Case "STRING"
                retVal = GroupFieldTypes.String
            Case "INTEGER"
                retVal = GroupFieldTypes.Integer
            Case "DECIMAL"
                retVal = GroupFieldTypes.Decimal
            Case "DATE"
                retVal = GroupFieldTypes.Date
        End Select
        Return retVal
    End Function

    ''' <summary>
    ''' Maps a CLR type to a field type, falling back to String. Type.Name carries no namespace, so
    ''' framework types match on names such as Int64 (Integer), Double (Decimal) or DateTime (Date),
    ''' while Boolean falls to String.
    ''' </summary>
    Public Function TypeToGroupType(ByVal sType As System.Type) As GroupFieldTypes
        Dim retVal As GroupFieldTypes = GroupFieldTypes.String
        Dim sTemp As String = ""

        If sType Is Nothing Then
            Return GroupFieldTypes.String
        End If

        sTemp = sType.Name
        ' Nothing from Name is treated as "String", which leads to the String result.
        If sTemp Is Nothing Then sTemp = "String"
        sTemp = sTemp.ToUpper
        If sTemp.StartsWith("SYSTEM.") Then
            sTemp = sTemp.Replace("SYSTEM.", "")
        End If
        Select Case sTemp
            Case "INT16"
                retVal = GroupFieldTypes.Integer
            Case "INT32"
                retVal = GroupFieldTypes.Integer
            Case "INT64"
                retVal = GroupFieldTypes.Integer
            Case "DOUBLE"
                retVal = GroupFieldTypes.Decimal
            Case "DECIMAL"
                retVal = GroupFieldTypes.Decimal
            Case "LONG"
                retVal = GroupFieldTypes.Integer
            Case "SHORT"
                retVal = GroupFieldTypes.Integer
            Case "STRING"
                retVal = GroupFieldTypes.String
            Case "DATE"
                retVal = GroupFieldTypes.Date
            Case "DATETIME"
                retVal = GroupFieldTypes.Date
            Case Else
                retVal = GroupFieldTypes.String
        End Select

        Return retVal
    End Function

    ''' <summary>
    ''' Also set to -1 by BuildFromDataSet when GROUP_ID is null.
    ''' </summary>
    Public Property GroupId() As Integer
        Get
            Return m_GroupId
        End Get
        Set(ByVal Value As Integer)
            m_GroupId = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal Value As String)
            m_Description = Value
        End Set
    End Property
    Public Property Category() As String
        Get
            Return m_Category
        End Get
        Set(ByVal Value As String)
            m_Category = Value
        End Set
    End Property
    Public Property OwnerId() As Integer
        Get
            Return m_OwnerId
        End Get
        Set(ByVal Value As Integer)
            m_OwnerId = Value
        End Set
    End Property
    Public Property OwnerName() As String
        Get
            Return m_OwnerName
        End Get
        Set(ByVal Value As String)
            m_OwnerName = Value
        End Set
    End Property
    Public Property IsPublic() As Boolean
        Get
            Return m_IsPublic
        End Get
        Set(ByVal Value As Boolean)
            m_IsPublic = Value
        End Set
    End Property
    Public Property IsCondition() As Boolean
        Get
            Return m_IsCondition
        End Get
        Set(ByVal Value As Boolean)
            m_IsCondition = Value
        End Set
    End Property

    Public Property KeyFieldName() As String
        Get
            Return m_KeyFieldName
        End Get
        Set(ByVal Value As String)
            m_KeyFieldName = Value
        End Set
    End Property
    ''' <summary>
    ''' Changing this after values are loaded changes the column type and the parsing of every
    ''' stored key string on the next table build.
    ''' </summary>
    Public Property KeyFieldType() As GroupFieldTypes
        Get
            Return m_KeyFieldType
        End Get
        Set(ByVal value As GroupFieldTypes)
            m_KeyFieldType = value
        End Set
    End Property

    Public Property Group1Name() As String
        Get
            Return m_Group1Name
        End Get
        Set(ByVal value As String)
            m_Group1Name = value
        End Set
    End Property
    ''' <summary>
    ''' Like KeyFieldType, a change here affects how GROUP1_VALUE strings are converted on the next
    ''' table build; the Group2 and Group3 type properties work the same way for their columns.
    ''' </summary>
    Public Property Group1Type() As GroupFieldTypes
        Get
            Return m_Group1Type
        End Get
        Set(ByVal value As GroupFieldTypes)
            m_Group1Type = value
        End Set
    End Property
    Public Property Group1Visible() As Boolean
        Get
            Return m_Group1Visible
        End Get
        Set(ByVal value As Boolean)
            m_Group1Visible = value
        End Set
    End Property

    Public Property Group2Name() As String
        Get
            Return m_Group2Name
        End Get
        Set(ByVal value As String)
            m_Group2Name = value
        End Set
    End Property
    Public Property Group2Type() As GroupFieldTypes
        Get
            Return m_Group2Type
        End Get
        Set(ByVal value As GroupFieldTypes)
            m_Group2Type = value
        End Set
    End Property
    Public Property Group2Visible() As Boolean
        Get
            Return m_Group2Visible
        End Get
        Set(ByVal value As Boolean)
            m_Group2Visible = value
        End Set
    End Property

    Public Property Group3Name() As String
        Get
            Return m_Group3Name
        End Get
        Set(ByVal value As String)
            m_Group3Name = value
        End Set
    End Property
    Public Property Group3Type() As GroupFieldTypes
        Get
            Return m_Group3Type
        End Get
        Set(ByVal value As GroupFieldTypes)
            m_Group3Type = value
        End Set
    End Property
    Public Property Group3Visible() As Boolean
        Get
            Return m_Group3Visible
        End Get
        Set(ByVal value As Boolean)
            m_Group3Visible = value
        End Set
    End Property


    ''' <summary>
    ''' The setter stores the given collection reference as is; a Nothing collection is accepted,
    ''' and both table builders skip the value loop for it.
    ''' </summary>
    Public Property Values() As BlueSkyGroupValueCollection
        Get
            Return m_Values
        End Get
        Set(ByVal value As BlueSkyGroupValueCollection)
            m_Values = value
        End Set
    End Property

    ''' <summary>
    ''' Updated by BuildValueEditorDataTable; a value set here is replaced the next time that method
    ''' runs.
    ''' </summary>
    Public Property MaxValueCount() As Integer
        Get
            Return m_MaxValueCount
        End Get
        Set(ByVal value As Integer)
            m_MaxValueCount = value
        End Set
    End Property

End Class
