''' <summary>
''' Carries only a request status and message, which the constructor sets to Success and an empty
''' string.
''' </summary>
Public Class VISServerStatus
    Public Enum VISRequestStatusTypes
        Success
        [Error]
    End Enum

    Public RequestStatus As VISRequestStatusTypes
    Public RequestMessage As String

    Public Sub New()
        RequestStatus = VISRequestStatusTypes.Success
        RequestMessage = ""
    End Sub
End Class
