' Describes one column of a text file: its alias, actual name, key flag, datatype name, size and
' decimal count. The alias is what CRTextFileStructure and CRTextRow look up. Datatype picks the
' conversion in CRTextColumn.GetValue and CRTextRow.ConvertValueToString. Custom ISerializable
' code writes and reads each field under a fixed entry name, and both sides must keep those names
' identical.
Imports System.Runtime.Serialization
Imports System.Text

Namespace CRTextFiles
    <Serializable()> _
    Public Class TextFileStructure
        Implements ISerializable

        Public AliasColumnName As String = ""
        Public ActualColumnName As String = ""
        Public IsKey As Boolean = False
        ''' <summary>
        ''' Must exactly match one of the names tested in CRTextColumn, such as "Integer" or
        ''' "Varchar". Anything else is treated as a string.
        ''' </summary>
        Public Datatype As String = ""
        Public ColumnSize As Integer = 0
        Public ColumnDecs As Integer = 0

        ''' <summary>
        ''' Used by CRTextFileStructure.Add, which then fills the public fields one by one.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub 'New

        Public Sub New( _
                ByVal info As SerializationInfo, _
                ByVal context As StreamingContext)

            ' Each field is read in its own Try. A stream that lacks an entry, or holds it with an
            ' unconvertible type, still produces an object, with that field at its default.
            Try : AliasColumnName = info.GetString("AliasColumnName")
            Catch ex As Exception : AliasColumnName = "" : End Try
            Try : ActualColumnName = info.GetString("ActualColumnName")
            Catch ex As Exception : ActualColumnName = "" : End Try
            Try : IsKey = info.GetBoolean("IsKey")
            Catch ex As Exception : IsKey = False : End Try
            Try : Datatype = info.GetString("Datatype")
            Catch ex As Exception : Datatype = "" : End Try
            Try : ColumnSize = info.GetInt32("ColumnSize")
            Catch ex As Exception : ColumnSize = 0 : End Try
            Try : ColumnDecs = info.GetInt32("ColumnDecs")
            Catch ex As Exception : ColumnDecs = 0 : End Try

        End Sub

        ' GetObjectData is an interface method that must be implemented.
        ' It is called when the object is serialized.

        Private Sub GetObjectData(ByVal info As SerializationInfo, _
                                 ByVal context As StreamingContext) _
                                 Implements ISerializable.GetObjectData

            ' Serialize each field.

            If AliasColumnName Is Nothing Then
                ' Writing "" in place of Nothing means the deserializing constructor always finds
                ' a string under this name.
                info.AddValue("AliasColumnName", "")
            Else
                info.AddValue("AliasColumnName", AliasColumnName)
            End If
            If ActualColumnName Is Nothing Then
                info.AddValue("ActualColumnName", "")
            Else
                info.AddValue("ActualColumnName", ActualColumnName)
            End If
            If IsNothing(IsKey) Then
                info.AddValue("IsKey", False)
            Else
                info.AddValue("IsKey", IsKey)
            End If
            ' A Nothing datatype round-trips as "", which CRTextColumn then treats as a string
            ' column.
            If Datatype Is Nothing Then
                info.AddValue("Datatype", "")
            Else
                info.AddValue("Datatype", Datatype)
            End If
            If IsNothing(ColumnSize) Then
                info.AddValue("ColumnSize", 0)
            Else
                info.AddValue("ColumnSize", ColumnSize)
            End If
            If IsNothing(ColumnDecs) Then
                info.AddValue("ColumnDecs", 0)
            Else
                info.AddValue("ColumnDecs", ColumnDecs)
            End If
        End Sub

    End Class
End Namespace
