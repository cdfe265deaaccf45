' Stand-in for the vendor's messages web service that 016's ELDENIAMessages panel calls through its proxy
' (CyroVia.ELDENIAMessagesWebService.ELDENIAMessageClass): its one web method answers the message lines kept in
' ELDENIAMessages.txt beside it for the AppId and LiveOrTrial asked. Host.vb serves it beside the LanreVex service, at
' http://127.0.0.1:<Port>/LanreVex/ELDENIAMessagesService.asmx.
Imports System.Web
Imports System.Web.Services

<WebService(Namespace:="http://tempuri.org/ELDENIAMessages/ELDENIAMessageClass")>
<WebServiceBinding(Name:="ELDENIAMessageClassSoap")>
Public Class ELDENIAMessageClass
    Inherits WebService

    ''' <summary>The file's lines are AppId|LiveOrTrial|message, the message "a|b|c" as the panel shows it.</summary>
    <WebMethod()>
    Public Function ELDENIAMessages(ByVal AppId As String, ByVal LiveOrTrial As String) As Object()
        Dim lines As New List(Of Object)
        For Each line As String In File.ReadAllLines(Path.Combine(HttpRuntime.AppDomainAppPath, "ELDENIAMessages.txt"))
            Dim f() As String = line.Split(New Char() {"|"c}, 3)
            If f.Length = 3 AndAlso f(0) = AppId AndAlso f(1) = LiveOrTrial Then lines.Add(f(2))
        Next
        Return lines.ToArray
    End Function

End Class
