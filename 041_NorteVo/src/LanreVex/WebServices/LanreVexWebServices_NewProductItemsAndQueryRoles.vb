' A partial SOAP client proxy: each member sends one named operation to the remote web service and
' returns what comes back. A blocking call packs its arguments into an object array in signature
' order, passes it with the operation name to Invoke, and casts element 0 of the reply to a
' DataSet or String. Each async call first stores a completion delegate in that operation's field
' if the field is still empty, then starts the call through InvokeAsync. When the call finishes,
' the matching private handler wraps the results, the error, the cancellation flag and the caller
' state into an event-args object. It raises the operation's Completed event only if a handler is
' attached. The blocking call, the async calls and the handler of one operation share only that
' operation's delegate field and event.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Starts AddAddtionalNewProductItem without blocking; callers learn the outcome only
        ''' through the AddAddtionalNewProductItemCompleted event. InvokeAsync finds the SOAP
        ''' description by the name string, so the string must match a method of this class that
        ''' carries the SOAP attribute.
        ''' </summary>
        Public Overloads Sub AddAddtionalNewProductItemAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is built once and kept in the field, so every later call of this
            ' operation reuses the same callback instead of creating a new one.
            If (Me.AddAddtionalNewProductItemOperationCompleted Is Nothing) Then
                Me.AddAddtionalNewProductItemOperationCompleted = AddressOf Me.OnAddAddtionalNewProductItemOperationCompleted
            End If
            ' InvokeAsync returns at once and later calls the delegate through the synchronization
            ' context that was current when it was called, so in a UI app the event fires on the
            ' UI thread. userState comes back unchanged in the event args and is the token
            ' CancelAsync takes.
            Me.InvokeAsync("AddAddtionalNewProductItem", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert}, Me.AddAddtionalNewProductItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for AddAddtionalNewProductItem; it converts the generic completion
        ''' data into the operation-specific event args.
        ''' </summary>
        Private Sub OnAddAddtionalNewProductItemOperationCompleted(ByVal arg As Object)
            ' VB keeps each event's subscribers in a hidden field named after the event plus
            ' "Event"; testing it for Nothing skips the cast and the allocation when nobody
            ' listens, so the outcome is simply dropped.
            If (Not (Me.AddAddtionalNewProductItemCompletedEvent) Is Nothing) Then
                ' The async machinery passes an InvokeCompletedEventArgs as a plain Object; the
                ' cast relies on that and would throw for any other type.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is passed on, not only element 0; when the call failed,
                ' Error holds the exception, and Cancelled tells whether CancelAsync stopped it.
                RaiseEvent AddAddtionalNewProductItemCompleted(Me, New AddAddtionalNewProductItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The first attribute argument is sent as the SOAPAction header. Literal use with Wrapped
        ''' style serializes the eight parameters by name as child elements of one wrapper element
        ''' named after the operation, so renaming a parameter changes the message the server
        ''' receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddAddtionalOldProductItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddAddtionalOldProductItem(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String) As System.Data.DataSet
            ' Invoke blocks until the reply arrives; a SOAP fault from the service surfaces as a
            ' SoapException and an HTTP failure as a WebException, so errors reach the caller as
            ' exceptions.
            Dim results() As Object = Me.Invoke("AddAddtionalOldProductItem", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert})
            ' With no ByRef parameters the reply array has one slot, the return value at index 0;
            ' a null return gives Nothing, and a value of another type throws
            ' InvalidCastException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Convenience overload for callers that do not need to tell calls apart.
        ''' </summary>
        Public Overloads Sub AddAddtionalOldProductItemAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String)
            ' Forwards with Nothing as state, so handlers of concurrent AddAddtionalOldProductItem
            ' calls see the same UserState and cannot match results to requests by it.
            Me.AddAddtionalOldProductItemAsync(sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same eight arguments, in the same order, as the blocking AddAddtionalOldProductItem, so
        ''' both forms send identical requests.
        ''' </summary>
        Public Overloads Sub AddAddtionalOldProductItemAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String, ByVal userState As Object)
            ' The field starts empty and is filled on the first async call of this operation only.
            If (Me.AddAddtionalOldProductItemOperationCompleted Is Nothing) Then
                Me.AddAddtionalOldProductItemOperationCompleted = AddressOf Me.OnAddAddtionalOldProductItemOperationCompleted
            End If
            ' The array order must match the parameter order of the blocking method, because the
            ' serializer maps array positions to that method's parameters; swapping sPromoStart
            ' and sPromoEnd here would silently swap them on the wire.
            Me.InvokeAsync("AddAddtionalOldProductItem", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert}, Me.AddAddtionalOldProductItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an AddAddtionalOldProductItem async call finishes, with or without an error.
        ''' </summary>
        Private Sub OnAddAddtionalOldProductItemOperationCompleted(ByVal arg As Object)
            ' No subscriber means no event args are built and the returned DataSet is discarded.
            If (Not (Me.AddAddtionalOldProductItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddAddtionalOldProductItemCompleted(Me, New AddAddtionalOldProductItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same eight-argument shape as the non-grouped operation, but a different SOAPAction and
        ''' wrapper element, so the server routes it to a separate operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddAddtionalNewProductItemGrouped", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddAddtionalNewProductItemGrouped(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String) As System.Data.DataSet
            ' Sends the eight strings as given; nothing here checks the dates or lists for format
            ' or emptiness, so an empty string is sent as an empty element.
            Dim results() As Object = Me.Invoke("AddAddtionalNewProductItemGrouped", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert})
            ' Element 0 of the reply is cast to DataSet; Nothing comes back as Nothing, so callers
            ' must handle a missing result.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Delegates to the state-taking overload with Nothing as state.
        ''' </summary>
        Public Overloads Sub AddAddtionalNewProductItemGroupedAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String)
            Me.AddAddtionalNewProductItemGroupedAsync(sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Builds the same argument array as the blocking AddAddtionalNewProductItemGrouped so that
        ''' both forms produce the same request.
        ''' </summary>
        Public Overloads Sub AddAddtionalNewProductItemGroupedAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String, ByVal userState As Object)
            If (Me.AddAddtionalNewProductItemGroupedOperationCompleted Is Nothing) Then
                Me.AddAddtionalNewProductItemGroupedOperationCompleted = AddressOf Me.OnAddAddtionalNewProductItemGroupedOperationCompleted
            End If
            ' Passes this operation's delegate field; sharing one field per operation keeps each
            ' operation's completions apart from the others.
            Me.InvokeAsync("AddAddtionalNewProductItemGrouped", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert}, Me.AddAddtionalNewProductItemGroupedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler specific to AddAddtionalNewProductItemGrouped; it raises the Grouped
        ''' event, never the non-grouped one.
        ''' </summary>
        Private Sub OnAddAddtionalNewProductItemGroupedOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddAddtionalNewProductItemGroupedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddAddtionalNewProductItemGroupedCompleted(Me, New AddAddtionalNewProductItemGroupedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fourth variant of the eight-argument product-item call; only the operation name and
        ''' SOAPAction differ from the three above.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddAddtionalOldProductItemGrouped", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddAddtionalOldProductItemGrouped(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String) As System.Data.DataSet
            ' Blocks the calling thread for the whole round trip, so on a UI thread the async
            ' overloads keep the interface responsive.
            Dim results() As Object = Me.Invoke("AddAddtionalOldProductItemGrouped", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as state, so CancelAsync cannot target this call by a state token
        ''' of its own.
        ''' </summary>
        Public Overloads Sub AddAddtionalOldProductItemGroupedAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String)
            Me.AddAddtionalOldProductItemGroupedAsync(sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily sets the completion delegate, then starts the call; the order matters because
        ''' InvokeAsync receives the field's current value.
        ''' </summary>
        Public Overloads Sub AddAddtionalOldProductItemGroupedAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String, ByVal userState As Object)
            If (Me.AddAddtionalOldProductItemGroupedOperationCompleted Is Nothing) Then
                Me.AddAddtionalOldProductItemGroupedOperationCompleted = AddressOf Me.OnAddAddtionalOldProductItemGroupedOperationCompleted
            End If
            ' The operation-name string must equal the method name exactly; a typo fails at run
            ' time, not at compile time.
            Me.InvokeAsync("AddAddtionalOldProductItemGrouped", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert}, Me.AddAddtionalOldProductItemGroupedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the finished AddAddtionalOldProductItemGrouped call into its Completed event.
        ''' </summary>
        Private Sub OnAddAddtionalOldProductItemGroupedOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddAddtionalOldProductItemGroupedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddAddtionalOldProductItemGroupedCompleted(Me, New AddAddtionalOldProductItemGroupedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a String reply instead of a DataSet; Grouped is sent as text like the other
        ''' arguments, and nothing here checks or converts its value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertNewProductComparableItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertNewProductComparableItem(ByVal ComparableItem As String, ByVal Grouped As String, ByVal sReportId As String, ByVal cert As String) As String
            ' The four arguments go in the order ComparableItem, Grouped, sReportId, cert,
            ' matching the signature as the wrapped style requires.
            Dim results() As Object = Me.Invoke("InsertNewProductComparableItem", New Object() {ComparableItem, Grouped, sReportId, cert})
            ' The String at index 0 is returned as is; a null reply gives Nothing rather than an
            ' empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' State-less form; for example, two quick calls both carry UserState Nothing, so their
        ''' completions can be told apart only by order of arrival.
        ''' </summary>
        Public Overloads Sub InsertNewProductComparableItemAsync(ByVal ComparableItem As String, ByVal Grouped As String, ByVal sReportId As String, ByVal cert As String)
            Me.InsertNewProductComparableItemAsync(ComparableItem, Grouped, sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of InsertNewProductComparableItem taking a caller state that comes back in
        ''' the event args.
        ''' </summary>
        Public Overloads Sub InsertNewProductComparableItemAsync(ByVal ComparableItem As String, ByVal Grouped As String, ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.InsertNewProductComparableItemOperationCompleted Is Nothing) Then
                Me.InsertNewProductComparableItemOperationCompleted = AddressOf Me.OnInsertNewProductComparableItemOperationCompleted
            End If
            ' Starts the insert without waiting; an exception thrown by the server arrives later
            ' in the event's Error instead of being thrown here.
            Me.InvokeAsync("InsertNewProductComparableItem", New Object() {ComparableItem, Grouped, sReportId, cert}, Me.InsertNewProductComparableItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises InsertNewProductComparableItemCompleted with the String result slot, the error
        ''' and the state of the finished call.
        ''' </summary>
        Private Sub OnInsertNewProductComparableItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertNewProductComparableItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertNewProductComparableItemCompleted(Me, New InsertNewProductComparableItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches a DataSet keyed by sReportId, plus the cert string that every operation in this
        ''' class sends as its last argument.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchNewProductComparableItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FetchNewProductComparableItems(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Two-element argument array: index 0 is sReportId and index 1 is cert.
            Dim results() As Object = Me.Invoke("FetchNewProductComparableItems", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards to the three-argument overload with Nothing as state.
        ''' </summary>
        Public Overloads Sub FetchNewProductComparableItemsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.FetchNewProductComparableItemsAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The state object lets a caller with several report fetches pending match each DataSet to
        ''' its sReportId.
        ''' </summary>
        Public Overloads Sub FetchNewProductComparableItemsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.FetchNewProductComparableItemsOperationCompleted Is Nothing) Then
                Me.FetchNewProductComparableItemsOperationCompleted = AddressOf Me.OnFetchNewProductComparableItemsOperationCompleted
            End If
            ' Only sReportId and cert are sent; all filtering beyond them is done by the service.
            Me.InvokeAsync("FetchNewProductComparableItems", New Object() {sReportId, cert}, Me.FetchNewProductComparableItemsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the finished fetch into FetchNewProductComparableItemsCompleted event args;
        ''' without subscribers the returned DataSet is dropped.
        ''' </summary>
        Private Sub OnFetchNewProductComparableItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchNewProductComparableItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchNewProductComparableItemsCompleted(Me, New FetchNewProductComparableItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same eight-parameter order as the product-item operations: three list strings, two
        ''' analysis-period and two promotion-period strings, then cert.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchNewProdPromoShipments", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FetchNewProdPromoShipments(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String) As System.Data.DataSet
            ' Dates travel as strings, so their format is whatever the caller supplies; no parsing
            ' happens on this side.
            Dim results() As Object = Me.Invoke("FetchNewProdPromoShipments", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as state.
        ''' </summary>
        Public Overloads Sub FetchNewProdPromoShipmentsAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String)
            Me.FetchNewProdPromoShipmentsAsync(sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of FetchNewProdPromoShipments with a caller state.
        ''' </summary>
        Public Overloads Sub FetchNewProdPromoShipmentsAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String, ByVal userState As Object)
            If (Me.FetchNewProdPromoShipmentsOperationCompleted Is Nothing) Then
                Me.FetchNewProdPromoShipmentsOperationCompleted = AddressOf Me.OnFetchNewProdPromoShipmentsOperationCompleted
            End If
            ' The array mirrors the blocking method's parameters in order, which keeps the async
            ' and blocking requests identical.
            Me.InvokeAsync("FetchNewProdPromoShipments", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert}, Me.FetchNewProdPromoShipmentsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises FetchNewProdPromoShipmentsCompleted once the shipment fetch finishes, errors
        ''' included.
        ''' </summary>
        Private Sub OnFetchNewProdPromoShipmentsOperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchNewProdPromoShipmentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchNewProdPromoShipmentsCompleted(Me, New FetchNewProdPromoShipmentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Separate operation from FetchNewProdPromoShipments with the same inputs; it differs only
        ''' in its name and SOAPAction, so the server chooses what to return.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchNewProdPromoShipmentsExportGrid", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FetchNewProdPromoShipmentsExportGrid(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String) As System.Data.DataSet
            ' Blocking call; the whole DataSet is deserialized in memory before this line returns.
            Dim results() As Object = Me.Invoke("FetchNewProdPromoShipmentsExportGrid", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as state.
        ''' </summary>
        Public Overloads Sub FetchNewProdPromoShipmentsExportGridAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String)
            Me.FetchNewProdPromoShipmentsExportGridAsync(sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of the export-grid fetch; keep the argument order in line with the blocking
        ''' method when editing either one.
        ''' </summary>
        Public Overloads Sub FetchNewProdPromoShipmentsExportGridAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String, ByVal userState As Object)
            If (Me.FetchNewProdPromoShipmentsExportGridOperationCompleted Is Nothing) Then
                Me.FetchNewProdPromoShipmentsExportGridOperationCompleted = AddressOf Me.OnFetchNewProdPromoShipmentsExportGridOperationCompleted
            End If
            ' Uses its own delegate field, so completions of this operation never fire the plain
            ' FetchNewProdPromoShipments event.
            Me.InvokeAsync("FetchNewProdPromoShipmentsExportGrid", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert}, Me.FetchNewProdPromoShipmentsExportGridOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the export-grid fetch.
        ''' </summary>
        Private Sub OnFetchNewProdPromoShipmentsExportGridOperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchNewProdPromoShipmentsExportGridCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchNewProdPromoShipmentsExportGridCompleted(Me, New FetchNewProdPromoShipmentsExportGridCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends new notes text for one report and returns the service's String reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateExistingNewProductNotes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateExistingNewProductNotes(ByVal sReportId As String, ByVal sNotes As String, ByVal cert As String) As String
            ' sNotes is sent as text inside an XML element; the serializer escapes markup
            ' characters, so notes may contain "<" or "&".
            Dim results() As Object = Me.Invoke("UpdateExistingNewProductNotes", New Object() {sReportId, sNotes, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as state.
        ''' </summary>
        Public Overloads Sub UpdateExistingNewProductNotesAsync(ByVal sReportId As String, ByVal sNotes As String, ByVal cert As String)
            Me.UpdateExistingNewProductNotesAsync(sReportId, sNotes, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of the notes update; the String reply arrives in the event args.
        ''' </summary>
        Public Overloads Sub UpdateExistingNewProductNotesAsync(ByVal sReportId As String, ByVal sNotes As String, ByVal cert As String, ByVal userState As Object)
            If (Me.UpdateExistingNewProductNotesOperationCompleted Is Nothing) Then
                Me.UpdateExistingNewProductNotesOperationCompleted = AddressOf Me.OnUpdateExistingNewProductNotesOperationCompleted
            End If
            ' Argument order sReportId, sNotes, cert must match the blocking method.
            Me.InvokeAsync("UpdateExistingNewProductNotes", New Object() {sReportId, sNotes, cert}, Me.UpdateExistingNewProductNotesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises UpdateExistingNewProductNotesCompleted when the update returns or fails.
        ''' </summary>
        Private Sub OnUpdateExistingNewProductNotesOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateExistingNewProductNotesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateExistingNewProductNotesCompleted(Me, New UpdateExistingNewProductNotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Reads notes for one report as a DataSet; it pairs with UpdateExistingNewProductNotes,
        ''' which uses the same sReportId.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchNewProductNotes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FetchNewProductNotes(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Two arguments, sReportId then cert.
            Dim results() As Object = Me.Invoke("FetchNewProductNotes", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as state.
        ''' </summary>
        Public Overloads Sub FetchNewProductNotesAsync(ByVal sReportId As String, ByVal cert As String)
            Me.FetchNewProductNotesAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of the notes fetch.
        ''' </summary>
        Public Overloads Sub FetchNewProductNotesAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.FetchNewProductNotesOperationCompleted Is Nothing) Then
                Me.FetchNewProductNotesOperationCompleted = AddressOf Me.OnFetchNewProductNotesOperationCompleted
            End If
            ' Starts the fetch without waiting; a caller may still be running when the update's
            ' event fires, because the two operations' completions are not ordered.
            Me.InvokeAsync("FetchNewProductNotes", New Object() {sReportId, cert}, Me.FetchNewProductNotesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for FetchNewProductNotes.
        ''' </summary>
        Private Sub OnFetchNewProductNotesOperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchNewProductNotesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchNewProductNotesCompleted(Me, New FetchNewProductNotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' QueryId is an Integer, so it is boxed into the array and serialized as an XML integer,
        ''' unlike the string parameters elsewhere in this class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveQueryFromAllRoles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveQueryFromAllRoles(ByVal QueryId As Integer, ByVal cert As String) As String
            ' For example, QueryId 7 is sent as the element text "7" next to the cert element.
            Dim results() As Object = Me.Invoke("RemoveQueryFromAllRoles", New Object() {QueryId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as state.
        ''' </summary>
        Public Overloads Sub RemoveQueryFromAllRolesAsync(ByVal QueryId As Integer, ByVal cert As String)
            Me.RemoveQueryFromAllRolesAsync(QueryId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of RemoveQueryFromAllRoles.
        ''' </summary>
        Public Overloads Sub RemoveQueryFromAllRolesAsync(ByVal QueryId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RemoveQueryFromAllRolesOperationCompleted Is Nothing) Then
                Me.RemoveQueryFromAllRolesOperationCompleted = AddressOf Me.OnRemoveQueryFromAllRolesOperationCompleted
            End If
            ' The Integer is boxed when it is put into the array; the async path sends the same
            ' request as the blocking one.
            Me.InvokeAsync("RemoveQueryFromAllRoles", New Object() {QueryId, cert}, Me.RemoveQueryFromAllRolesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises RemoveQueryFromAllRolesCompleted with the String reply slot, the error and the
        ''' state.
        ''' </summary>
        Private Sub OnRemoveQueryFromAllRolesOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveQueryFromAllRolesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveQueryFromAllRolesCompleted(Me, New RemoveQueryFromAllRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Mirror of RemoveQueryFromAllRoles keyed by RoleId; it also sends an Integer and gets
        ''' back a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveRoleFromAllQueries", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveRoleFromAllQueries(ByVal RoleId As Integer, ByVal cert As String) As String
            ' RoleId is boxed into slot 0 and cert goes into slot 1.
            Dim results() As Object = Me.Invoke("RemoveRoleFromAllQueries", New Object() {RoleId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as state.
        ''' </summary>
        Public Overloads Sub RemoveRoleFromAllQueriesAsync(ByVal RoleId As Integer, ByVal cert As String)
            Me.RemoveRoleFromAllQueriesAsync(RoleId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of RemoveRoleFromAllQueries.
        ''' </summary>
        Public Overloads Sub RemoveRoleFromAllQueriesAsync(ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RemoveRoleFromAllQueriesOperationCompleted Is Nothing) Then
                Me.RemoveRoleFromAllQueriesOperationCompleted = AddressOf Me.OnRemoveRoleFromAllQueriesOperationCompleted
            End If
            ' Starts the call and returns at once; failures reach the caller only through the
            ' event's Error.
            Me.InvokeAsync("RemoveRoleFromAllQueries", New Object() {RoleId, cert}, Me.RemoveRoleFromAllQueriesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for RemoveRoleFromAllQueries.
        ''' </summary>
        Private Sub OnRemoveRoleFromAllQueriesOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveRoleFromAllQueriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised on the context captured when the async call started, so
                ' handlers can touch UI state there.
                RaiseEvent RemoveRoleFromAllQueriesCompleted(Me, New RemoveRoleFromAllQueriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
