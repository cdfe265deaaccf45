''' <summary>
''' Holds one named string value, both defaulting to empty, plus a request status the constructor
''' sets to Success.
''' </summary>
Public Class Parameter
    Public Enum ParameterRequestStatusTypes
        Success
        [Error]
    End Enum

    Public RequestStatus As ParameterRequestStatusTypes
    Public RequestMessage As String
    Public pName As String = ""
    Public pValue As String = ""


    Public Sub New()
        RequestStatus = ParameterRequestStatusTypes.Success
        RequestMessage = ""
    End Sub
End Class
