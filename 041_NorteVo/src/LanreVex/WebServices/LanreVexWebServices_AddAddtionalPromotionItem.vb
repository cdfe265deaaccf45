' Calls the remote AddAddtionalPromotionItem SOAP operation with eight string arguments, either
' blocking for a DataSet reply or running asynchronously. The synchronous path passes the
' arguments to Invoke and casts the first result. The asynchronous path hands the same array to
' InvokeAsync along with a reused completion callback. That callback then raises
' AddAddtionalPromotionItemCompleted, carrying the results, error, cancellation flag and the
' caller's userState.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The wrapped literal style sends each parameter as a child element named after it, so
        ''' renaming a parameter changes the wire message.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddAddtionalPromotionItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddAddtionalPromotionItem(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String) As System.Data.DataSet
            ' Invoke maps the array to this method's parameters by position, so the order must
            ' match the signature.
            Dim results() As Object = Me.Invoke("AddAddtionalPromotionItem", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert})
            ' Element zero holds the return value; a SOAP fault surfaces as an exception from
            ' Invoke instead.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub AddAddtionalPromotionItemAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String)
            ' With no userState, handlers cannot tell overlapping calls apart by state.
            Me.AddAddtionalPromotionItemAsync(sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert, Nothing)
        End Sub
        
        Public Overloads Sub AddAddtionalPromotionItemAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String, ByVal userState As Object)
            ' The callback delegate is created on first use and reused by later calls.
            If (Me.AddAddtionalPromotionItemOperationCompleted Is Nothing) Then
                Me.AddAddtionalPromotionItemOperationCompleted = AddressOf Me.OnAddAddtionalPromotionItemOperationCompleted
            End If
            Me.InvokeAsync("AddAddtionalPromotionItem", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert}, Me.AddAddtionalPromotionItemOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddAddtionalPromotionItemOperationCompleted(ByVal arg As Object)
            ' With no subscribers, the completed result and any error are dropped.
            If (Not (Me.AddAddtionalPromotionItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddAddtionalPromotionItemCompleted(Me, New AddAddtionalPromotionItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
