''' <summary>
''' Carries one application domain's descriptive strings, all defaulting to empty, plus a request
''' status and message that the constructor sets to Success and empty.
''' </summary>
Public Class ApplicationDomain
    Public Enum ApplicationDomainRequestStatusTypes
        Success
        [Error]
    End Enum

    Public RequestStatus As ApplicationDomainRequestStatusTypes
    Public RequestMessage As String
    Public FilePath As String = ""
    Public ApplicationDomainName As String = ""
    Public Version As String = ""
    Public CreatedOn As String = ""
    Public UserWhoCreated As String = ""

    Public Sub New()
        RequestStatus = ApplicationDomainRequestStatusTypes.Success
        RequestMessage = ""
    End Sub
End Class
