' Formats a log entry from four public text fields into one multi-line string. BuildMessage writes
' the type, then a blank line, the header and the body, another blank line, and the exception
' text. A field that is Nothing or only spaces is left out, but the two blank-line separators are
' always written.
Imports System.Text

Namespace CRTextFiles
    Public Class LogMessageEx

        Public MessageType As String
        Public ExceptionError As String
        Public MessageHeader As String
        Public MessageBody As String

        Public Sub New(ByVal MsgType As String, ByVal ExceptErr As String, ByVal MsgHeader As String, ByVal MsgBody As String)
            MessageType = MsgType
            ExceptionError = ExceptErr
            MessageHeader = MsgHeader
            MessageBody = MsgBody
        End Sub

        Public Function BuildMessage() As String
            ' For example, ("Error", "", "Column name does not exist", "Attempting to access
            ' Column: Qty") gives the type line, a blank line, the header and body lines, and a
            ' final blank line, with no exception line.
            Dim sb As New StringBuilder : Dim NL As String = vbCrLf
            If Not MessageType Is Nothing Then
                If Not MessageType.Trim = "" Then : sb.Append("MessageType: " & MessageType & NL) : End If
            End If
            sb.Append(NL)
            If Not MessageHeader Is Nothing Then
                If Not MessageHeader.Trim = "" Then : sb.Append("MessageHeader: " & MessageHeader & NL) : End If
            End If
            If Not MessageBody Is Nothing Then
                If Not MessageBody.Trim = "" Then : sb.Append("MessageBody: " & MessageBody & NL) : End If
            End If
            sb.Append(NL)
            If Not ExceptionError Is Nothing Then
                If Not ExceptionError.Trim = "" Then : sb.Append("ExceptionError: " & ExceptionError & NL) : End If
            End If
            Return sb.ToString
        End Function

    End Class
End Namespace
