' Plain data holder for one index column's position, name, sort-direction text and primary-key
' flag, defaulting to zero, empty strings and False.
Namespace DatabaseClasses
Public Class IndexColumn
    Public OrdinalPosition As Integer = 0
    Public ColumnName As String = ""
    Public AscDesc As String = ""
    Public IsPrimaryKey As Boolean = False

    Public Sub New()
        OrdinalPosition = 0
        ColumnName = ""
        AscDesc = ""
        IsPrimaryKey = False
    End Sub
End Class
End Namespace
