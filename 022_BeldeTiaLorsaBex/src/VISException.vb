''' <summary>
''' Exception type with the three standard constructors, each passing its message and inner
''' exception to Exception.
''' </summary>
Public Class VISException
    Inherits Exception

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class
