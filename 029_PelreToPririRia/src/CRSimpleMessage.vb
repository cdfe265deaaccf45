''' <summary>
''' A text message with seven free text fields and one object, the payload of most commands.
''' </summary>
<Serializable()> _
Public Class CRSimpleMessage
    Public Message As String
    Public UDF1 As String = ""
    Public UDF2 As String = ""
    Public UDF3 As String = ""
    Public UDF4 As String = ""
    Public UDF5 As String = ""
    Public UDF6 As String = ""
    Public UDF7 As String = ""
    Public Obj As Object

    Public Sub New(ByVal msg As String)
        Message = msg
    End Sub
End Class
