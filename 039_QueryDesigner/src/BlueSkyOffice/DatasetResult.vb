' Carries the outcome of a dataset operation in public fields whose defaults mean nothing has
' happened yet: the id and row count start at -1, there is no table, and the query is not marked
' as executed.
Namespace BlueSkyOffice
Public Class DatasetResult

#Region " Public enums "

    Enum ReturnTypes As Integer
        Saved
        NotSaved
        Cancelled
        HasErrors
    End Enum

#End Region

#Region " Class variables "

    Public DatasetId As Integer = -1
    Public DatasetPath As String = ""
    Public RowsReturned As Integer = -1
    Public ResultsTable As DataTable = Nothing
    Public QueryType As QueryDesigner.Documents.DatasetDocument.ValtaTecOfficeQueryTypes = QueryDesigner.Documents.DatasetDocument.ValtaTecOfficeQueryTypes.QuickQuery
    ''' <summary>
    ''' Starts as Cancelled, so a result that is never filled in reads as cancelled.
    ''' </summary>
    Public ReturnType As ReturnTypes = ReturnTypes.Cancelled
    Public QueryWasExecuted As Boolean = False
    Public ErrorString As String = ""

#End Region

End Class
End Namespace
