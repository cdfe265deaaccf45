''' <summary>
''' Holds an integer ID and two strings as public, mutable fields, with no logic.
''' </summary>
Public Class PublishedQuery
    Public QueryId As Integer
    Public QueryName As String
    Public QueryDesc As String
End Class
