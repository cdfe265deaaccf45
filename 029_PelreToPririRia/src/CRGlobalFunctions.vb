Public Class CRGlobalFunctions

    ''' <summary>
    ''' True while conn is open. Otherwise False, after telling the user when ShowMessage is set.
    ''' </summary>
    Public Function ValidateConnection(ByVal conn As SmartConnection, ByVal ShowMessage As Boolean) As Boolean
        If Not conn Is Nothing AndAlso conn.ConnectionValid Then Return True
        If ShowMessage Then MsgBox("There is no connection to the server.", MsgBoxStyle.Exclamation, "Server Agent")
        Return False
    End Function

End Class
