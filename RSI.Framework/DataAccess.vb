Namespace DataAccess

    ''' <summary>The connection the framework's data access uses (kept by the environment).</summary>
    Public Class ConnectionProperties
    End Class

    ''' <summary>The outcome of a framework server call: success, or the error to show the user.</summary>
    Public Class ExecutionResults
        Public Property IsSuccess As Boolean
        Public Property UserError As String = ""
    End Class

    ''' <summary>
    ''' The framework's server settings: the server file timeouts document (an XML text) kept under the application's
    ''' settings.
    ''' </summary>
    Public NotInheritable Class cLanreVex

        Private Const TimeoutKey As String = "ServerFileTimeout"

        Private Sub New()
        End Sub

        ''' <summary>The stored timeouts document, "" when none was stored.</summary>
        Public Shared Function zentavioGetServerFileTimeout(ByRef Results As ExecutionResults) As String
            Results = New ExecutionResults
            Try
                Dim xml As String = Utility.GetSetting(TimeoutKey)
                Results.IsSuccess = True
                Return xml
            Catch ex As Exception
                Results.UserError = ex.Message
                Return ""
            End Try
        End Function

        ''' <summary>Stores the timeouts document and returns it as stored.</summary>
        Public Shared Function zentavioSetServerFileTimeout(ByVal Xml As String, ByRef Results As ExecutionResults) As String
            Results = New ExecutionResults
            Try
                Utility.SaveSetting(TimeoutKey, Xml)
                Results.IsSuccess = True
                Return Utility.GetSetting(TimeoutKey)
            Catch ex As Exception
                Results.UserError = ex.Message
                Return ""
            End Try
        End Function

    End Class

End Namespace
