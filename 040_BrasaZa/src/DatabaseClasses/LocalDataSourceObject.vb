' Holds the settings for one local data source (connection object, Office file details, Excel read
' options, Access password, selected table and fields, SQL text and syntax name) and saves and
' restores them through custom serialization. The parameterless constructor sets defaults with an
' Excel connection type. The serialization constructor reads each value by key and falls back to a
' default when a key is absent or cannot be read, so incomplete saved data still loads.
' GetObjectData writes the same keys the constructor reads. GetSelectedFieldsAsStringArray copies
' the field list into a plain string array.
Option Explicit On
Imports DevExpress.XtraGrid.Columns
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports ActiveDatabaseSoftware.AqbDataSourceProviders
Imports System.Collections

Namespace DatabaseClasses
''' <summary>
''' The attribute together with ISerializable makes the formatter call GetObjectData when saving and
''' the (info, context) constructor when loading, instead of copying fields by reflection.
''' </summary>
<Serializable()> _
    Public Class LocalDataSourceObject
    Implements System.Runtime.Serialization.ISerializable

        Public Name As String
        Public ConnObject As ConnectionObject
        Public OfficeFileName As String
        Public OfficeVersion As String
        Public ExcelHeaders As Boolean
        Public ExcelReadIntermixedAsText As Boolean 'Used to indicate that a column of numbers and text should be converted to all string type


        Public AccessPassword As String
        Public SelectedTable As String
        Public SelectedFields As ArrayList

        Public AutoGenerateSQL As Boolean
        Public SQLStatement As String

        Public ConnectionString As String
        Public PreferredSQLSyntax As String   'A serializable version of "LinkRecDef.SQLSyntaxName"

        Public Sub New()
            Name = ""
            ConnObject = New ConnectionObject
            ' A new object starts as an Excel source; the deserialization fallback for ConnObject
            ' does not set this type.
            ConnObject.ConnectionType = ConnectionTypes.Excel
            ConnectionString = ""
            OfficeFileName = ""
            OfficeVersion = ""
            ExcelHeaders = True
            ExcelReadIntermixedAsText = False

            AccessPassword = ""
            SelectedTable = ""
            SelectedFields = New ArrayList
            AutoGenerateSQL = True
            SQLStatement = ""

            PreferredSQLSyntax = ""
        End Sub

        ''' <summary>
        ''' Each field is read in its own Try block, so a missing or mistyped key resets only that
        ''' field and does not abort loading the rest.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            Try
                ' The throwaway instance exists only to supply the type for GetValue; the stored
                ' object replaces it, or a fresh one is made if reading fails.
                ConnObject = New ConnectionObject
                ConnObject = CType(info.GetValue("ConnObject", ConnObject.GetType), ConnectionObject)
            Catch ex As Exception
                ConnObject = New ConnectionObject
            End Try


            Try
                ConnectionString = CType(info.GetValue("ConnectionString", "".GetType), String)
            Catch ex As Exception
                ConnectionString = ""
            End Try

            Try
                OfficeFileName = CType(info.GetValue("OfficeFileName", "".GetType), String)
            Catch ex As Exception
                OfficeFileName = ""
            End Try

            Try
                OfficeVersion = CType(info.GetValue("OfficeVersion", "".GetType), String)
            Catch ex As Exception
                OfficeVersion = ""
            End Try

            Try
                ExcelHeaders = CType(info.GetValue("ExcelHeaders", True.GetType), Boolean)
            Catch ex As Exception
                ExcelHeaders = True
            End Try

            Try
                ExcelReadIntermixedAsText = CType(info.GetValue("ExcelReadIntermixedAsText", False.GetType), Boolean)
            Catch ex As Exception
                ExcelReadIntermixedAsText = False
            End Try

            Try
                AccessPassword = CType(info.GetValue("AccessPassword", "".GetType), String)
            Catch ex As Exception
                AccessPassword = ""
            End Try

            Try
                SelectedTable = CType(info.GetValue("SelectedTable", "".GetType), String)
            Catch ex As Exception
                SelectedTable = ""
            End Try

            Try
                ' As with ConnObject, the empty list only provides the ArrayList type for GetValue
                ' and is replaced by the stored list.
                SelectedFields = New ArrayList
                SelectedFields = CType(info.GetValue("SelectedFields", SelectedFields.GetType), ArrayList)
            Catch ex As Exception
                SelectedFields = New ArrayList
            End Try

            Try
                AutoGenerateSQL = CType(info.GetValue("AutoGenerateSQL", True.GetType), Boolean)
            Catch ex As Exception
                AutoGenerateSQL = True
            End Try

            Try
                SQLStatement = CType(info.GetValue("SQLStatement", "".GetType), String)
            Catch ex As Exception
                SQLStatement = ""
            End Try

            Try
                PreferredSQLSyntax = CType(info.GetValue("PreferredSQLSyntax", "".GetType), String)
            Catch ex As Exception
                ' Unlike the other string fields and the parameterless constructor, a failed read
                ' here leaves Nothing rather than an empty string.
                PreferredSQLSyntax = Nothing
            End Try

            Try
                Name = CType(info.GetValue("Name", "".GetType), String)
            Catch ex As Exception
                Name = ""
            End Try

        End Sub

        ''' <summary>
        ''' The key names here must match the ones the serialization constructor reads; a renamed or
        ''' missing key makes that field load with its fallback value.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData

            'You can use any custom name for your name-value pair. But make sure you
            'read the values with the same name. For ex:- If you add the value
            'as info.AddValue("Key", yourValue);
            'make sure you read it as returnValue = info.GetValue("Key",T);
            info.AddValue("ConnObject", ConnObject)
            info.AddValue("ConnectionString", ConnectionString)
            info.AddValue("OfficeFileName", OfficeFileName)
            info.AddValue("OfficeVersion", OfficeVersion)
            info.AddValue("ExcelHeaders", ExcelHeaders)
            info.AddValue("ExcelReadIntermixedAsText", ExcelReadIntermixedAsText)
            info.AddValue("AccessPassword", AccessPassword)
            info.AddValue("SelectedTable", SelectedTable)
            info.AddValue("SelectedFields", SelectedFields)
            info.AddValue("AutoGenerateSQL", AutoGenerateSQL)
            info.AddValue("SQLStatement", SQLStatement)
            info.AddValue("PreferredSQLSyntax", PreferredSQLSyntax)
            info.AddValue("Name", Name)
        End Sub

        ''' <summary>
        ''' Returns Nothing when SelectedFields is Nothing, and a zero-length array when the list is
        ''' empty, because ReDim fields(-1) creates no elements.
        ''' </summary>
        Public Function GetSelectedFieldsAsStringArray() As String()
            Dim item As String
            Dim pos As Integer
            Dim fields() As String = Nothing

            item = ""
            pos = 0
            If (Not SelectedFields Is Nothing) Then
                ' The upper bound is Count - 1, so a list of "A" and "B" gives ReDim fields(1), an
                ' array of two slots.
                ReDim fields(SelectedFields.Count - 1)
                ' Each element is assigned to the String variable item, and pos advances by one
                ' per element, filling slots 0 to Count - 1 in list order.
                For Each item In SelectedFields
                    fields(pos) = item
                    pos = pos + 1
                Next
            End If

            Return fields
        End Function
    End Class
End Namespace
