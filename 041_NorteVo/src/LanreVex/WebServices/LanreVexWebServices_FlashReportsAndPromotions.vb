' Gives callers typed access to SOAP operations on a remote service: portal flash-report lookups
' by user, by group and user, a group listing, and calls that create and read promotion data. Each
' operation uses the same three parts. A blocking function calls Invoke and casts the first
' result. Two Async overloads start the same request through InvokeAsync. A private completion
' method turns the library's InvokeCompletedEventArgs into that operation's own event. The Async
' path depends on per-operation callback fields and events declared in the rest of this partial
' class, and every request passes a cert string as its last argument without changing it.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion relay for CleanUpLatestShares. It receives the completion argument that the
        ''' library hands to the callback and forwards the outcome to subscribers of the operation's
        ''' own event.
        ''' </summary>
        Private Sub OnCleanUpLatestSharesOperationCompleted(ByVal arg As Object)
            ' Visual Basic creates CleanUpLatestSharesCompletedEvent as the backing field for the
            ' CleanUpLatestSharesCompleted event. It is Nothing while no handler is attached, and
            ' in that case the outcome of the call, including any error, goes nowhere.
            If (Not (Me.CleanUpLatestSharesCompletedEvent) Is Nothing) Then
                ' The argument is typed Object because it arrives through a SendOrPostCallback
                ' delegate. InvokeAsync passes an InvokeCompletedEventArgs to that callback, so
                ' the cast matches calls started through InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender is this proxy, so a handler shared by several proxies can tell which
                ' one finished. UserState is the value given when the call started, so a caller
                ' can match the event to its request.
                RaiseEvent CleanUpLatestSharesCompleted(Me, New CleanUpLatestSharesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Document/literal wrapped binding. The request body is a single element named after the
        ''' operation in the request namespace, with one child element per parameter. The first
        ''' string is sent as the SOAPAction value, which the server uses to pick the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPortalFlashReportByUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPortalFlashReportByUser(ByVal UserName As String, ByVal cert As String) As System.Data.DataSet
            ' Invoke looks up the operation's metadata by this method-name string, so the string
            ' must stay equal to the function's name. Values are matched to parameters by
            ' position, UserName first and then cert. The call blocks until the reply arrives, and
            ' a SOAP fault from the server is raised here as an exception.
            Dim results() As Object = Me.Invoke("GetPortalFlashReportByUser", New Object() {UserName, cert})
            ' Element 0 of the results array holds the operation's return value. CType passes
            ' Nothing through if the reply carried no DataSet, and throws InvalidCastException if
            ' some other type came back.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts the call with no user state, so UserState in the completed event will be Nothing.
        ''' </summary>
        Public Overloads Sub GetPortalFlashReportByUserAsync(ByVal UserName As String, ByVal cert As String)
            Me.GetPortalFlashReportByUserAsync(UserName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request without blocking. The DataSet reaches the caller only through the
        ''' GetPortalFlashReportByUserCompleted event, never as a return value.
        ''' </summary>
        Public Overloads Sub GetPortalFlashReportByUserAsync(ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is created on first use and stored in a field. Every later
            ' async call on this instance reuses the same SendOrPostCallback instead of creating a
            ' new one.
            If (Me.GetPortalFlashReportByUserOperationCompleted Is Nothing) Then
                Me.GetPortalFlashReportByUserOperationCompleted = AddressOf Me.OnGetPortalFlashReportByUserOperationCompleted
            End If
            ' The argument array must match the synchronous version's order. userState travels
            ' with the request and comes back in the completion args.
            Me.InvokeAsync("GetPortalFlashReportByUser", New Object() {UserName, cert}, Me.GetPortalFlashReportByUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPortalFlashReportByUserOperationCompleted(ByVal arg As Object)
            ' Subscribers are checked before the typed args object is built, so nothing is
            ' allocated when no one listens.
            If (Not (Me.GetPortalFlashReportByUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Because InvokeAsync captures the current synchronization context, handlers run
                ' in the context that started the request. In a Windows Forms application that
                ' means the UI thread, so handlers there can update controls directly.
                RaiseEvent GetPortalFlashReportByUserCompleted(Me, New GetPortalFlashReportByUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped literal shape as the per-user lookup, with GroupName as an extra first
        ''' child element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPortalFlashReportByGroupUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPortalFlashReportByGroupUser(ByVal GroupName As String, ByVal UserName As String, ByVal cert As String) As System.Data.DataSet
            ' Example: for GroupName "G1", UserName "U1" and cert "C1", the array is
            ' {"G1","U1","C1"}, and the body carries three child elements in that order. Swapping
            ' two entries would send the group value as the user name, and no error would be
            ' raised on this side.
            Dim results() As Object = Me.Invoke("GetPortalFlashReportByGroupUser", New Object() {GroupName, UserName, cert})
            ' The reply is read as a DataSet. Its tables and columns are whatever the service
            ' returns, and nothing here checks them.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards to the four-argument overload with Nothing as the state.
        ''' </summary>
        Public Overloads Sub GetPortalFlashReportByGroupUserAsync(ByVal GroupName As String, ByVal UserName As String, ByVal cert As String)
            Me.GetPortalFlashReportByGroupUserAsync(GroupName, UserName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking form of the group-and-user lookup. The result arrives through
        ''' GetPortalFlashReportByGroupUserCompleted.
        ''' </summary>
        Public Overloads Sub GetPortalFlashReportByGroupUserAsync(ByVal GroupName As String, ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is stored only once, so replacing
            ' OnGetPortalFlashReportByGroupUserOperationCompleted has no effect on an instance
            ' whose field is already set.
            If (Me.GetPortalFlashReportByGroupUserOperationCompleted Is Nothing) Then
                Me.GetPortalFlashReportByGroupUserOperationCompleted = AddressOf Me.OnGetPortalFlashReportByGroupUserOperationCompleted
            End If
            ' The three values go out in the same positions as in the synchronous call. A change
            ' to one array needs the same change in the other.
            Me.InvokeAsync("GetPortalFlashReportByGroupUser", New Object() {GroupName, UserName, cert}, Me.GetPortalFlashReportByGroupUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPortalFlashReportByGroupUserOperationCompleted(ByVal arg As Object)
            ' With no handler attached, a failed or cancelled group lookup is not reported
            ' anywhere.
            If (Not (Me.GetPortalFlashReportByGroupUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed along next to Results, so a handler should check
                ' them before it uses the returned data.
                RaiseEvent GetPortalFlashReportByGroupUserCompleted(Me, New GetPortalFlashReportByGroupUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Wrapped literal request for GetPortalFlashReportGroups. It has two children, UserName
        ''' and cert, and no group argument.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPortalFlashReportGroups", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPortalFlashReportGroups(ByVal UserName As String, ByVal cert As String) As System.Data.DataSet
            ' UserName is sent as given. Any filtering of groups by user happens on the service,
            ' not in this method.
            Dim results() As Object = Me.Invoke("GetPortalFlashReportGroups", New Object() {UserName, cert})
            ' An empty reply gives Nothing, so callers should handle that before they read tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetPortalFlashReportGroupsAsync(ByVal UserName As String, ByVal cert As String)
            Me.GetPortalFlashReportGroupsAsync(UserName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async group listing. The callback field is filled lazily, the same way as for the other
        ''' operations.
        ''' </summary>
        Public Overloads Sub GetPortalFlashReportGroupsAsync(ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetPortalFlashReportGroupsOperationCompleted Is Nothing) Then
                Me.GetPortalFlashReportGroupsOperationCompleted = AddressOf Me.OnGetPortalFlashReportGroupsOperationCompleted
            End If
            ' This array must keep UserName before cert to match the service's parameter order.
            Me.InvokeAsync("GetPortalFlashReportGroups", New Object() {UserName, cert}, Me.GetPortalFlashReportGroupsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPortalFlashReportGroupsOperationCompleted(ByVal arg As Object)
            ' The backing field of GetPortalFlashReportGroupsCompleted is checked so that no event
            ' is raised when no one is subscribed.
            If (Not (Me.GetPortalFlashReportGroupsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw object array from the library is wrapped in
                ' GetPortalFlashReportGroupsCompletedEventArgs, which gives handlers the completed
                ' call's data.
                RaiseEvent GetPortalFlashReportGroupsCompleted(Me, New GetPortalFlashReportGroupsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' First of the promotion write operations. Unlike the lookups above, its reply is read as
        ''' a String instead of a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreatePromotionRetailers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreatePromotionRetailers(ByVal PromoRetailer As String, ByVal PromoRetailerNum As String, ByVal cert As String) As String
            ' PromoRetailer, PromoRetailerNum and cert are sent as strings in that order. No
            ' format or length check is made before sending.
            Dim results() As Object = Me.Invoke("CreatePromotionRetailers", New Object() {PromoRetailer, PromoRetailerNum, cert})
            ' The String in element 0 is passed back as it was received. Its meaning is decided by
            ' the service.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts retailer creation with no state object.
        ''' </summary>
        Public Overloads Sub CreatePromotionRetailersAsync(ByVal PromoRetailer As String, ByVal PromoRetailerNum As String, ByVal cert As String)
            Me.CreatePromotionRetailersAsync(PromoRetailer, PromoRetailerNum, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking retailer creation. The service's string reply arrives through
        ''' CreatePromotionRetailersCompleted.
        ''' </summary>
        Public Overloads Sub CreatePromotionRetailersAsync(ByVal PromoRetailer As String, ByVal PromoRetailerNum As String, ByVal cert As String, ByVal userState As Object)
            If (Me.CreatePromotionRetailersOperationCompleted Is Nothing) Then
                Me.CreatePromotionRetailersOperationCompleted = AddressOf Me.OnCreatePromotionRetailersOperationCompleted
            End If
            ' Both retailer values sit before cert, the same as in the blocking call. The order is
            ' what places each value in its element.
            Me.InvokeAsync("CreatePromotionRetailers", New Object() {PromoRetailer, PromoRetailerNum, cert}, Me.CreatePromotionRetailersOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreatePromotionRetailersOperationCompleted(ByVal arg As Object)
            ' Retailer-creation results are dropped without notice when the event has no handler.
            If (Not (Me.CreatePromotionRetailersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState lets a caller that starts several retailer creations match each reply
                ' to its own request.
                RaiseEvent CreatePromotionRetailersCompleted(Me, New CreatePromotionRetailersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Promotion items go out as a single string element, so any list structure has to be
        ''' encoded by the caller inside PromoItems.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreatePromotionItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreatePromotionItems(ByVal PromoItems As String, ByVal cert As String) As String
            ' Only two values are sent, PromoItems and then cert.
            Dim results() As Object = Me.Invoke("CreatePromotionItems", New Object() {PromoItems, cert})
            ' The reply is cast to String. If the service sent no value, CType gives Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' State-less shortcut for the async item creation.
        ''' </summary>
        Public Overloads Sub CreatePromotionItemsAsync(ByVal PromoItems As String, ByVal cert As String)
            Me.CreatePromotionItemsAsync(PromoItems, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async item creation. It shares the lazily created delegate pattern, with its own field.
        ''' </summary>
        Public Overloads Sub CreatePromotionItemsAsync(ByVal PromoItems As String, ByVal cert As String, ByVal userState As Object)
            If (Me.CreatePromotionItemsOperationCompleted Is Nothing) Then
                Me.CreatePromotionItemsOperationCompleted = AddressOf Me.OnCreatePromotionItemsOperationCompleted
            End If
            ' The async request carries the same two values in the same order as the blocking one.
            Me.InvokeAsync("CreatePromotionItems", New Object() {PromoItems, cert}, Me.CreatePromotionItemsOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreatePromotionItemsOperationCompleted(ByVal arg As Object)
            ' Nothing is raised for item creation unless a handler is attached.
            If (Not (Me.CreatePromotionItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args class wraps the library's results so handlers can read the
                ' service's string reply.
                RaiseEvent CreatePromotionItemsCompleted(Me, New CreatePromotionItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Store creation mirrors item creation: one string payload and cert, with a string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreatePromotionStores", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreatePromotionStores(ByVal PromoStores As String, ByVal cert As String) As String
            ' PromoStores is sent unchanged. How the store data is laid out inside the string
            ' depends entirely on the caller.
            Dim results() As Object = Me.Invoke("CreatePromotionStores", New Object() {PromoStores, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts store creation with Nothing as the state.
        ''' </summary>
        Public Overloads Sub CreatePromotionStoresAsync(ByVal PromoStores As String, ByVal cert As String)
            Me.CreatePromotionStoresAsync(PromoStores, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async store creation. Its completion comes through CreatePromotionStoresCompleted.
        ''' </summary>
        Public Overloads Sub CreatePromotionStoresAsync(ByVal PromoStores As String, ByVal cert As String, ByVal userState As Object)
            If (Me.CreatePromotionStoresOperationCompleted Is Nothing) Then
                Me.CreatePromotionStoresOperationCompleted = AddressOf Me.OnCreatePromotionStoresOperationCompleted
            End If
            ' Argument order matches the synchronous CreatePromotionStores call.
            Me.InvokeAsync("CreatePromotionStores", New Object() {PromoStores, cert}, Me.CreatePromotionStoresOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreatePromotionStoresOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, store-creation results and errors are not surfaced.
            If (Not (Me.CreatePromotionStoresCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender is this proxy instance, followed by the completed call's results,
                ' error, cancel flag and state.
                RaiseEvent CreatePromotionStoresCompleted(Me, New CreatePromotionStoresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Widest operation in the class. Seventeen parameters become seventeen child elements of
        ''' one wrapped request, and the string reply is returned as is.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreatePromotionMain", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreatePromotionMain(ByVal PromoName As String, ByVal PromoDesc As String, ByVal PromoStartDt As String, ByVal PromoEndDt As String, ByVal PromoStartAnalyzeDt As String, ByVal PromoEndAnalyzeDt As String, ByVal PromoTypeAd As String, ByVal PromoTypeCoupon As String, ByVal PromoTypeDisplay As String, ByVal PromoTypeComm As String, ByVal PromoTypeBOGO As String, ByVal PromoType As String, ByVal PromoCost As Decimal, ByVal Display As String, ByVal Shipments As String, ByVal PromoCreateDt As String, ByVal cert As String) As String
            ' The seventeen values go out in the exact order of the parameters. Every date is a
            ' string whose format is left to the caller. PromoCost is the only non-string value
            ' and is written as an XML decimal, so a cost of 1234.5 uses a period as the separator
            ' whatever the machine's culture.
            Dim results() As Object = Me.Invoke("CreatePromotionMain", New Object() {PromoName, PromoDesc, PromoStartDt, PromoEndDt, PromoStartAnalyzeDt, PromoEndAnalyzeDt, PromoTypeAd, PromoTypeCoupon, PromoTypeDisplay, PromoTypeComm, PromoTypeBOGO, PromoType, PromoCost, Display, Shipments, PromoCreateDt, cert})
            ' The string reply in element 0 is returned without inspection.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards all seventeen arguments plus Nothing as the state.
        ''' </summary>
        Public Overloads Sub CreatePromotionMainAsync(ByVal PromoName As String, ByVal PromoDesc As String, ByVal PromoStartDt As String, ByVal PromoEndDt As String, ByVal PromoStartAnalyzeDt As String, ByVal PromoEndAnalyzeDt As String, ByVal PromoTypeAd As String, ByVal PromoTypeCoupon As String, ByVal PromoTypeDisplay As String, ByVal PromoTypeComm As String, ByVal PromoTypeBOGO As String, ByVal PromoType As String, ByVal PromoCost As Decimal, ByVal Display As String, ByVal Shipments As String, ByVal PromoCreateDt As String, ByVal cert As String)
            ' If a parameter is added or moved, this call, the overload below, the synchronous
            ' function and both arrays must all change together at the same position.
            Me.CreatePromotionMainAsync(PromoName, PromoDesc, PromoStartDt, PromoEndDt, PromoStartAnalyzeDt, PromoEndAnalyzeDt, PromoTypeAd, PromoTypeCoupon, PromoTypeDisplay, PromoTypeComm, PromoTypeBOGO, PromoType, PromoCost, Display, Shipments, PromoCreateDt, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of promotion creation, taking the same seventeen values followed by
        ''' userState.
        ''' </summary>
        Public Overloads Sub CreatePromotionMainAsync(ByVal PromoName As String, ByVal PromoDesc As String, ByVal PromoStartDt As String, ByVal PromoEndDt As String, ByVal PromoStartAnalyzeDt As String, ByVal PromoEndAnalyzeDt As String, ByVal PromoTypeAd As String, ByVal PromoTypeCoupon As String, ByVal PromoTypeDisplay As String, ByVal PromoTypeComm As String, ByVal PromoTypeBOGO As String, ByVal PromoType As String, ByVal PromoCost As Decimal, ByVal Display As String, ByVal Shipments As String, ByVal PromoCreateDt As String, ByVal cert As String, ByVal userState As Object)
            ' The CreatePromotionMainOperationCompleted field is set on first use only, so later
            ' calls skip the AddressOf.
            If (Me.CreatePromotionMainOperationCompleted Is Nothing) Then
                Me.CreatePromotionMainOperationCompleted = AddressOf Me.OnCreatePromotionMainOperationCompleted
            End If
            ' This array must stay identical in order to the one in CreatePromotionMain, or values
            ' would land in the wrong elements without any error.
            Me.InvokeAsync("CreatePromotionMain", New Object() {PromoName, PromoDesc, PromoStartDt, PromoEndDt, PromoStartAnalyzeDt, PromoEndAnalyzeDt, PromoTypeAd, PromoTypeCoupon, PromoTypeDisplay, PromoTypeComm, PromoTypeBOGO, PromoType, PromoCost, Display, Shipments, PromoCreateDt, cert}, Me.CreatePromotionMainOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreatePromotionMainOperationCompleted(ByVal arg As Object)
            ' Promotion-creation outcomes reach the caller only if CreatePromotionMainCompleted
            ' has a handler.
            If (Not (Me.CreatePromotionMainCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error should be checked in the handler before the reply string is used, since a
                ' failed request still raises this event.
                RaiseEvent CreatePromotionMainCompleted(Me, New CreatePromotionMainCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Read operation with no filter. The only child element sent is cert, and the reply is
        ''' read as a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPromotionRetailers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPromotionRetailers(ByVal cert As String) As System.Data.DataSet
            ' A one-element array because cert is the only parameter.
            Dim results() As Object = Me.Invoke("GetPromotionRetailers", New Object() {cert})
            ' The DataSet, or Nothing, is returned directly to the caller.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts the retailer lookup with no state.
        ''' </summary>
        Public Overloads Sub GetPromotionRetailersAsync(ByVal cert As String)
            Me.GetPromotionRetailersAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking retailer lookup. The DataSet arrives in GetPromotionRetailersCompleted.
        ''' </summary>
        Public Overloads Sub GetPromotionRetailersAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetPromotionRetailersOperationCompleted Is Nothing) Then
                Me.GetPromotionRetailersOperationCompleted = AddressOf Me.OnGetPromotionRetailersOperationCompleted
            End If
            ' Sends only cert, the same as the synchronous form.
            Me.InvokeAsync("GetPromotionRetailers", New Object() {cert}, Me.GetPromotionRetailersOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPromotionRetailersOperationCompleted(ByVal arg As Object)
            ' When nothing listens, the retailer lookup result is discarded.
            If (Not (Me.GetPromotionRetailersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results from the library are wrapped in the operation's typed args before
                ' handlers see them.
                RaiseEvent GetPromotionRetailersCompleted(Me, New GetPromotionRetailersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Item lookup, shaped like the retailer lookup: cert in, DataSet out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPromotionItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPromotionItems(ByVal cert As String) As System.Data.DataSet
            ' cert is the only value in the request body.
            Dim results() As Object = Me.Invoke("GetPromotionItems", New Object() {cert})
            ' The reply cast to DataSet is returned. A different type causes InvalidCastException
            ' here.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetPromotionItemsAsync(ByVal cert As String)
            Me.GetPromotionItemsAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async item lookup. The callback field is filled on first use.
        ''' </summary>
        Public Overloads Sub GetPromotionItemsAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetPromotionItemsOperationCompleted Is Nothing) Then
                Me.GetPromotionItemsOperationCompleted = AddressOf Me.OnGetPromotionItemsOperationCompleted
            End If
            ' The single-value array mirrors GetPromotionItems.
            Me.InvokeAsync("GetPromotionItems", New Object() {cert}, Me.GetPromotionItemsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPromotionItemsOperationCompleted(ByVal arg As Object)
            ' A missing subscriber means no item lookup result is delivered.
            If (Not (Me.GetPromotionItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive this proxy as sender plus the wrapped results and state.
                RaiseEvent GetPromotionItemsCompleted(Me, New GetPromotionItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Brand and category lookup for items. It takes only cert and returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPromotionItemBrandsCategories", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPromotionItemBrandsCategories(ByVal cert As String) As System.Data.DataSet
            ' The operation name passed to Invoke must equal this function's name so the library
            ' finds its binding metadata.
            Dim results() As Object = Me.Invoke("GetPromotionItemBrandsCategories", New Object() {cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' State-less shortcut for the brand and category lookup.
        ''' </summary>
        Public Overloads Sub GetPromotionItemBrandsCategoriesAsync(ByVal cert As String)
            Me.GetPromotionItemBrandsCategoriesAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async brand and category lookup, delivered through
        ''' GetPromotionItemBrandsCategoriesCompleted.
        ''' </summary>
        Public Overloads Sub GetPromotionItemBrandsCategoriesAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetPromotionItemBrandsCategoriesOperationCompleted Is Nothing) Then
                Me.GetPromotionItemBrandsCategoriesOperationCompleted = AddressOf Me.OnGetPromotionItemBrandsCategoriesOperationCompleted
            End If
            ' The request carries only cert.
            Me.InvokeAsync("GetPromotionItemBrandsCategories", New Object() {cert}, Me.GetPromotionItemBrandsCategoriesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPromotionItemBrandsCategoriesOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when the event has no handler.
            If (Not (Me.GetPromotionItemBrandsCategoriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Typed args give handlers the lookup's data together with its error and cancel
                ' status.
                RaiseEvent GetPromotionItemBrandsCategoriesCompleted(Me, New GetPromotionItemBrandsCategoriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Store lookup: cert in, DataSet out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPromotionStores", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPromotionStores(ByVal cert As String) As System.Data.DataSet
            ' A single-element array holding cert.
            Dim results() As Object = Me.Invoke("GetPromotionStores", New Object() {cert})
            ' The first result is cast to DataSet and returned.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetPromotionStoresAsync(ByVal cert As String)
            Me.GetPromotionStoresAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async store lookup. The callback field is set lazily, the same as for the other
        ''' operations.
        ''' </summary>
        Public Overloads Sub GetPromotionStoresAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetPromotionStoresOperationCompleted Is Nothing) Then
                Me.GetPromotionStoresOperationCompleted = AddressOf Me.OnGetPromotionStoresOperationCompleted
            End If
            ' Argument array matches the synchronous store lookup.
            Me.InvokeAsync("GetPromotionStores", New Object() {cert}, Me.GetPromotionStoresOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPromotionStoresOperationCompleted(ByVal arg As Object)
            ' Without a handler on GetPromotionStoresCompleted, the result is not delivered.
            If (Not (Me.GetPromotionStoresCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised in the context captured when the call started.
                RaiseEvent GetPromotionStoresCompleted(Me, New GetPromotionStoresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lookup named GetPromotionStoreStateRegDMA. It sends only cert and reads a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPromotionStoreStateRegDMA", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPromotionStoreStateRegDMA(ByVal cert As String) As System.Data.DataSet
            ' One-element request body carrying cert.
            Dim results() As Object = Me.Invoke("GetPromotionStoreStateRegDMA", New Object() {cert})
            ' Returns the DataSet from element 0, or Nothing if none was sent.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetPromotionStoreStateRegDMAAsync(ByVal cert As String)
            Me.GetPromotionStoreStateRegDMAAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form. The result arrives through GetPromotionStoreStateRegDMACompleted.
        ''' </summary>
        Public Overloads Sub GetPromotionStoreStateRegDMAAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetPromotionStoreStateRegDMAOperationCompleted Is Nothing) Then
                Me.GetPromotionStoreStateRegDMAOperationCompleted = AddressOf Me.OnGetPromotionStoreStateRegDMAOperationCompleted
            End If
            ' Sends cert alone, matching the blocking call.
            Me.InvokeAsync("GetPromotionStoreStateRegDMA", New Object() {cert}, Me.GetPromotionStoreStateRegDMAOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPromotionStoreStateRegDMAOperationCompleted(ByVal arg As Object)
            ' No subscriber means no notification, even when the call failed.
            If (Not (Me.GetPromotionStoreStateRegDMACompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed to the typed args unchanged.
                RaiseEvent GetPromotionStoreStateRegDMACompleted(Me, New GetPromotionStoreStateRegDMACompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lists saved promotions. It takes cert only and returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSavedPromotions", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSavedPromotions(ByVal cert As String) As System.Data.DataSet
            ' Blocks until the saved-promotions reply arrives, and raises an exception on a SOAP
            ' fault.
            Dim results() As Object = Me.Invoke("GetSavedPromotions", New Object() {cert})
            ' The DataSet from element 0 is returned to the caller.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetSavedPromotionsAsync(ByVal cert As String)
            Me.GetSavedPromotionsAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async saved-promotions lookup, delivered through GetSavedPromotionsCompleted.
        ''' </summary>
        Public Overloads Sub GetSavedPromotionsAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetSavedPromotionsOperationCompleted Is Nothing) Then
                Me.GetSavedPromotionsOperationCompleted = AddressOf Me.OnGetSavedPromotionsOperationCompleted
            End If
            ' The request body carries only cert.
            Me.InvokeAsync("GetSavedPromotions", New Object() {cert}, Me.GetSavedPromotionsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSavedPromotionsOperationCompleted(ByVal arg As Object)
            ' The backing field of GetSavedPromotionsCompleted is checked so that the event is
            ' raised only when someone is listening.
            If (Not (Me.GetSavedPromotionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers get this proxy as sender and the wrapped completion data, including the
                ' caller's state object.
                RaiseEvent GetSavedPromotionsCompleted(Me, New GetSavedPromotionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
