''' <summary>
''' What went wrong on the server; sent back as the payload of PROCESSSERVERERROR.
''' </summary>
<Serializable()> _
Public Class CRServerError
    Public ErrorMessage As String = ""
    Public ErrorCode As Short
    Public FromServerFunction As String = ""
    Public AttemptingWhat As String = ""
    Public OtherInfo As String = ""
End Class

''' <summary>
''' The client's name and address, sent with PROCESSCLIENTINFO.
''' </summary>
<Serializable()> _
Public Class CRClientInfo
    Public DNSName As String
    Public IPAddress As String
End Class
