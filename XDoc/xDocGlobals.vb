Imports PelreTo.PririRia

''' <summary>Trace files of the server's longer requests, and the round trip to the server that the dialogs make.</summary>
Public Module xDocGlobals

    ''' <summary>Appends a time-stamped line to the trace file.</summary>
    Public Sub TraceLogServer(ByVal FileName As String, ByVal Message As String)
        Try
            IO.File.AppendAllText(FileName, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Message & Environment.NewLine)
        Catch ex As Exception
            ' A trace that cannot be written must not stop the request it traces.
        End Try
    End Sub

    ''' <summary>Starts a trace afresh.</summary>
    Public Sub DeleteTraceLogServer(ByVal FileName As String)
        Try
            If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Sends Command with Payload to the server and waits for the reply named Expected; the reply's object,
    ''' or Nothing after a time-out.</summary>
    Friend Function AskServer(ByVal Conn As SmartConnection, ByVal WaitTime As Integer, ByVal Command As String, ByVal Payload As Object,
                              ByVal Expected As String) As Object
        Dim wait As New CRSendAndWaitForm(Conn, WaitTime)
        Try
            Dim cmd As New CRProcessCommand(Command, CRProcessCommand.CRCommandState.Ask)
            cmd.ObjectToProcess = Payload
            wait.SendObject = cmd
            wait.SendOnShowDialog = True
            wait.ExpectedReturnCommand = Expected
            wait.ShowDialog()
            If wait.TimedOutFlag OrElse Not TypeOf wait.ReturnObject Is CRProcessCommand Then Return Nothing
            Return CType(wait.ReturnObject, CRProcessCommand).ObjectToProcess
        Finally
            wait.Reset(Conn, WaitTime)
            wait.UnHookEvents()
            wait.Dispose()
        End Try
    End Function

End Module
