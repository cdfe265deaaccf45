''' <summary>
''' The one message that client and server send each other: a command name and the object it
''' works on. The state tells what the sender means by it.
''' </summary>
<Serializable()> _
Public Class CRProcessCommand

    Public Enum CRCommandState
        CRS_NONE
        None
        NotDefined
        Unknown
        Normal
        Initialization
        Starting
        Running
        Ask
        Request
        REQUEST_VALID
        ClientRequest
        esClient
        Execute
        ExecuteOnServer
        CommandAction
        CRCommand
        Send
        Sending
        SendingToClient
        Response
        Replying
        CRSTATERESPONSE
        resultsdata
        OK
        Complete
        bTerminal
        Timedout
        Unhandled
    End Enum

    Public Command As String
    Public ObjectToProcess As Object
    Private m_State As CRCommandState

    Public Sub New(ByVal command As String, Optional ByVal state As CRCommandState = CRCommandState.CRS_NONE)
        Me.Command = command
        m_State = state
    End Sub

End Class
