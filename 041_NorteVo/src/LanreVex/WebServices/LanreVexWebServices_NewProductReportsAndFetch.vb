' Exposes a set of remote report and lookup operations as typed calls on a SOAP client, and each
' one maps to a single server method that returns a DataSet. Each operation comes in three forms.
' A blocking function calls Invoke and casts the first result. An Async pair starts the call
' without waiting. A private callback turns the framework's completion arguments into an event
' specific to that operation. The async path relies on per-operation delegate fields that are
' filled on first use and reused afterwards, and results reach callers only through the matching
' Completed event, so handlers must be attached before the call finishes. Parameters travel by
' position, so every object array must keep the same order as the method signature it is built
' from.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Passes Nothing as the user state, so the completion event carries no caller token and
        ''' the call cannot be told apart from others by state.
        ''' </summary>
        Public Overloads Sub GetNewProductStoreStateRegDMAAsync(ByVal cert As String)
            Me.GetNewProductStoreStateRegDMAAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the GetNewProductStoreStateRegDMA request and returns at once; the DataSet
        ''' arrives later, only through GetNewProductStoreStateRegDMACompleted.
        ''' </summary>
        Public Overloads Sub GetNewProductStoreStateRegDMAAsync(ByVal cert As String, ByVal userState As Object)
            ' Creates the callback delegate once per client instance and keeps it in the field, so
            ' later calls reuse the same SendOrPostCallback instead of building a new one each
            ' time.
            If (Me.GetNewProductStoreStateRegDMAOperationCompleted Is Nothing) Then
                Me.GetNewProductStoreStateRegDMAOperationCompleted = AddressOf Me.OnGetNewProductStoreStateRegDMAOperationCompleted
            End If
            ' The string must match the name of a method on this class that carries the SOAP
            ' attributes, because the protocol looks up serialization metadata by that name; cert
            ' is the only element, in that method's parameter order.
            Me.InvokeAsync("GetNewProductStoreStateRegDMA", New Object() {cert}, Me.GetNewProductStoreStateRegDMAOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the framework reports that the request has ended, on the synchronization
        ''' context captured when InvokeAsync was called, which in a Windows Forms or WPF
        ''' application is the UI thread.
        ''' </summary>
        Private Sub OnGetNewProductStoreStateRegDMAOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the completion is discarded, including any error or
            ' cancellation, so a handler attached after the call ends never sees that result.
            If (Not (Me.GetNewProductStoreStateRegDMACompletedEvent) Is Nothing) Then
                ' The framework hands InvokeCompletedEventArgs to this callback; its Results
                ' property is the raw object array whose first element is the returned DataSet.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState pass through unchanged, so a handler should check
                ' Error and Cancelled before it uses the results.
                RaiseEvent GetNewProductStoreStateRegDMACompleted(Me, New GetNewProductStoreStateRegDMACompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Document/literal with wrapped parameters: the first argument becomes the SOAPAction
        ''' header, and the request and response elements are named after the operation in the given
        ''' namespace, with each parameter as a child element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSavedNewProducts", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSavedNewProducts(ByVal cert As String) As System.Data.DataSet
            ' Invoke blocks until the response arrives; a SOAP fault surfaces as a SoapException
            ' and a transport failure as a WebException, so in those cases no value is returned.
            Dim results() As Object = Me.Invoke("GetSavedNewProducts", New Object() {cert})
            ' results(0) is the deserialized return value; if the response element is nil,
            ' results(0) is Nothing and CType returns Nothing rather than throwing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Delegates to the two-argument overload with Nothing as the state.
        ''' </summary>
        Public Overloads Sub GetSavedNewProductsAsync(ByVal cert As String)
            Me.GetSavedNewProductsAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Follows the same lazy-delegate pattern as the other async starters; only the operation
        ''' name and the cached field differ.
        ''' </summary>
        Public Overloads Sub GetSavedNewProductsAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetSavedNewProductsOperationCompleted Is Nothing) Then
                Me.GetSavedNewProductsOperationCompleted = AddressOf Me.OnGetSavedNewProductsOperationCompleted
            End If
            ' A non-Nothing userState comes back in the completion event and is the key
            ' CancelAsync uses to abort this particular pending call.
            Me.InvokeAsync("GetSavedNewProducts", New Object() {cert}, Me.GetSavedNewProductsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completion only when GetSavedNewProductsCompleted has at least one handler.
        ''' </summary>
        Private Sub OnGetSavedNewProductsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSavedNewProductsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSavedNewProductsCompleted(Me, New GetSavedNewProductsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two-parameter operation: on the wire, sReportId comes before cert, matching the
        ''' signature below.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNewProductsStats", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewProductsStats(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Swapping sReportId and cert here would still compile, since both are strings, but
            ' each value would be sent under the other's element name.
            Dim results() As Object = Me.Invoke("GetNewProductsStats", New Object() {sReportId, cert})
            ' Follows the same cast rule as the other fetches: when the server sends no DataSet,
            ' the result is Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state to the three-argument overload.
        ''' </summary>
        Public Overloads Sub GetNewProductsStatsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.GetNewProductsStatsAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts GetNewProductsStats without blocking; the outcome is delivered only through
        ''' GetNewProductsStatsCompleted.
        ''' </summary>
        Public Overloads Sub GetNewProductsStatsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetNewProductsStatsOperationCompleted Is Nothing) Then
                Me.GetNewProductsStatsOperationCompleted = AddressOf Me.OnGetNewProductsStatsOperationCompleted
            End If
            ' The argument order must stay the same as in the synchronous call's array, because
            ' both use the same method metadata.
            Me.InvokeAsync("GetNewProductsStats", New Object() {sReportId, cert}, Me.GetNewProductsStatsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Dispatches like the other callbacks, wrapping the framework results in
        ''' GetNewProductsStatsCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetNewProductsStatsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewProductsStatsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewProductsStatsCompleted(Me, New GetNewProductsStatsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape as GetNewProductsStats, with its own SOAPAction and element names.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOldProductsStats", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOldProductsStats(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Blocks the calling thread for the full round trip, up to the client's Timeout
            ' setting.
            Dim results() As Object = Me.Invoke("GetOldProductsStats", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state.
        ''' </summary>
        Public Overloads Sub GetOldProductsStatsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.GetOldProductsStatsAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the delegate on first use, then dispatches sReportId and cert without waiting.
        ''' </summary>
        Public Overloads Sub GetOldProductsStatsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetOldProductsStatsOperationCompleted Is Nothing) Then
                Me.GetOldProductsStatsOperationCompleted = AddressOf Me.OnGetOldProductsStatsOperationCompleted
            End If
            ' The array order matches GetOldProductsStats, so the server receives the report id
            ' first.
            Me.InvokeAsync("GetOldProductsStats", New Object() {sReportId, cert}, Me.GetOldProductsStatsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Discards the completion when no handler is attached to GetOldProductsStatsCompleted.
        ''' </summary>
        Private Sub OnGetOldProductsStatsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOldProductsStatsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOldProductsStatsCompleted(Me, New GetOldProductsStatsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Single-parameter operation that takes only cert, like GetSavedNewProducts.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSavedNewProductGrid", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSavedNewProductGrid(ByVal cert As String) As System.Data.DataSet
            ' The one-element array maps to the lone cert parameter.
            Dim results() As Object = Me.Invoke("GetSavedNewProductGrid", New Object() {cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state.
        ''' </summary>
        Public Overloads Sub GetSavedNewProductGridAsync(ByVal cert As String)
            Me.GetSavedNewProductGridAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses the cached GetSavedNewProductGridOperationCompleted delegate once it exists.
        ''' </summary>
        Public Overloads Sub GetSavedNewProductGridAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetSavedNewProductGridOperationCompleted Is Nothing) Then
                Me.GetSavedNewProductGridOperationCompleted = AddressOf Me.OnGetSavedNewProductGridOperationCompleted
            End If
            Me.InvokeAsync("GetSavedNewProductGrid", New Object() {cert}, Me.GetSavedNewProductGridOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the framework's completion into GetSavedNewProductGridCompleted for any
        ''' subscribers.
        ''' </summary>
        Private Sub OnGetSavedNewProductGridOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSavedNewProductGridCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSavedNewProductGridCompleted(Me, New GetSavedNewProductGridCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Eight-parameter report request in which every filter and date travels as a string; list
        ''' separators and date formats are chosen by the caller and read by the server, and nothing
        ''' here checks them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNewProductReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewProductReport(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String) As System.Data.DataSet
            ' The order is retailers, items, stores, analysis start and end, promo start and end,
            ' then cert; swapping two adjacent date strings still compiles and sends, but the
            ' server reads each as the other.
            Dim results() As Object = Me.Invoke("GetNewProductReport", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state and forwards all eight strings in the same order.
        ''' </summary>
        Public Overloads Sub GetNewProductReportAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String)
            Me.GetNewProductReportAsync(sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the same eight strings plus userState; the array below must mirror the synchronous
        ''' version element for element.
        ''' </summary>
        Public Overloads Sub GetNewProductReportAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetNewProductReportOperationCompleted Is Nothing) Then
                Me.GetNewProductReportOperationCompleted = AddressOf Me.OnGetNewProductReportOperationCompleted
            End If
            ' Returns immediately; the report DataSet arrives only in
            ' GetNewProductReportCompleted.
            Me.InvokeAsync("GetNewProductReport", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert}, Me.GetNewProductReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetNewProductReportCompleted with the results, error, cancellation flag and state
        ''' from the framework.
        ''' </summary>
        Private Sub OnGetNewProductReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewProductReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewProductReportCompleted(Me, New GetNewProductReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same eight-string signature and ordering as GetNewProductReport, sent to a different
        ''' server method.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOldProductReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOldProductReport(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String) As System.Data.DataSet
            ' Blocks until the server returns the report or a fault; the array order must match
            ' the parameter list above.
            Dim results() As Object = Me.Invoke("GetOldProductReport", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state.
        ''' </summary>
        Public Overloads Sub GetOldProductReportAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String)
            Me.GetOldProductReportAsync(sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the completion delegate on first use, then starts the request without waiting.
        ''' </summary>
        Public Overloads Sub GetOldProductReportAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetOldProductReportOperationCompleted Is Nothing) Then
                Me.GetOldProductReportOperationCompleted = AddressOf Me.OnGetOldProductReportOperationCompleted
            End If
            ' Must list the eight values in the same order as the synchronous GetOldProductReport
            ' call.
            Me.InvokeAsync("GetOldProductReport", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert}, Me.GetOldProductReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the result through GetOldProductReportCompleted only when it has a subscriber.
        ''' </summary>
        Private Sub OnGetOldProductReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOldProductReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOldProductReportCompleted(Me, New GetOldProductReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A third report with the same eight-string parameter list, so one set of filter strings
        ''' can be passed to all three report calls unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNewProductComparableItemReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewProductComparableItemReport(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String) As System.Data.DataSet
            ' Blocks for the round trip; a fault raises an exception instead of returning a
            ' DataSet.
            Dim results() As Object = Me.Invoke("GetNewProductComparableItemReport", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state and keeps the argument order.
        ''' </summary>
        Public Overloads Sub GetNewProductComparableItemReportAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String)
            Me.GetNewProductComparableItemReportAsync(sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup as the other report starters, keyed to this operation's own
        ''' field.
        ''' </summary>
        Public Overloads Sub GetNewProductComparableItemReportAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetNewProductComparableItemReportOperationCompleted Is Nothing) Then
                Me.GetNewProductComparableItemReportOperationCompleted = AddressOf Me.OnGetNewProductComparableItemReportOperationCompleted
            End If
            ' The argument order must stay aligned with the synchronous call above.
            Me.InvokeAsync("GetNewProductComparableItemReport", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert}, Me.GetNewProductComparableItemReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the framework results in GetNewProductComparableItemReportCompletedEventArgs
        ''' before raising the event.
        ''' </summary>
        Private Sub OnGetNewProductComparableItemReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewProductComparableItemReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewProductComparableItemReportCompleted(Me, New GetNewProductComparableItemReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lookup keyed by sReportId; the retailer, item, store and detail fetches below all share
        ''' this two-string shape.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchNewProductRetailers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FetchNewProductRetailers(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' sReportId goes first and cert second, matching the declared parameters.
            Dim results() As Object = Me.Invoke("FetchNewProductRetailers", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state.
        ''' </summary>
        Public Overloads Sub FetchNewProductRetailersAsync(ByVal sReportId As String, ByVal cert As String)
            Me.FetchNewProductRetailersAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the retailer fetch without blocking, creating the callback delegate only on the
        ''' first call.
        ''' </summary>
        Public Overloads Sub FetchNewProductRetailersAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.FetchNewProductRetailersOperationCompleted Is Nothing) Then
                Me.FetchNewProductRetailersOperationCompleted = AddressOf Me.OnFetchNewProductRetailersOperationCompleted
            End If
            Me.InvokeAsync("FetchNewProductRetailers", New Object() {sReportId, cert}, Me.FetchNewProductRetailersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises FetchNewProductRetailersCompleted; with no handler, the result and any error are
        ''' discarded.
        ''' </summary>
        Private Sub OnFetchNewProductRetailersOperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchNewProductRetailersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchNewProductRetailersCompleted(Me, New FetchNewProductRetailersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Item lookup for a report id, with the same wire shape as the retailer fetch.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchNewProductItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FetchNewProductItems(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Each element maps by position to the parameters of FetchNewProductItems.
            Dim results() As Object = Me.Invoke("FetchNewProductItems", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub FetchNewProductItemsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.FetchNewProductItemsAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses the cached delegate after the first call, then dispatches the request.
        ''' </summary>
        Public Overloads Sub FetchNewProductItemsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.FetchNewProductItemsOperationCompleted Is Nothing) Then
                Me.FetchNewProductItemsOperationCompleted = AddressOf Me.OnFetchNewProductItemsOperationCompleted
            End If
            Me.InvokeAsync("FetchNewProductItems", New Object() {sReportId, cert}, Me.FetchNewProductItemsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards completion data unchanged to FetchNewProductItemsCompleted subscribers.
        ''' </summary>
        Private Sub OnFetchNewProductItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchNewProductItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchNewProductItemsCompleted(Me, New FetchNewProductItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Store lookup for a report id, using the same document/literal wrapped binding as the
        ''' other fetches.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchNewProductStores", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FetchNewProductStores(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Blocks until the store DataSet or a fault comes back.
            Dim results() As Object = Me.Invoke("FetchNewProductStores", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub FetchNewProductStoresAsync(ByVal sReportId As String, ByVal cert As String)
            Me.FetchNewProductStoresAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the store fetch; the result arrives only through FetchNewProductStoresCompleted.
        ''' </summary>
        Public Overloads Sub FetchNewProductStoresAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.FetchNewProductStoresOperationCompleted Is Nothing) Then
                Me.FetchNewProductStoresOperationCompleted = AddressOf Me.OnFetchNewProductStoresOperationCompleted
            End If
            Me.InvokeAsync("FetchNewProductStores", New Object() {sReportId, cert}, Me.FetchNewProductStoresOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds FetchNewProductStoresCompletedEventArgs from the framework's results, error,
        ''' cancellation flag and state.
        ''' </summary>
        Private Sub OnFetchNewProductStoresOperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchNewProductStoresCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchNewProductStoresCompleted(Me, New FetchNewProductStoresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Detail lookup for a report id, with the same parameters as the other fetches.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchNewProductDetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FetchNewProductDetails(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Returns Nothing if the response carries no DataSet, following the shared cast rule.
            Dim results() As Object = Me.Invoke("FetchNewProductDetails", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub FetchNewProductDetailsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.FetchNewProductDetailsAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the delegate lazily, then starts the non-blocking detail request.
        ''' </summary>
        Public Overloads Sub FetchNewProductDetailsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.FetchNewProductDetailsOperationCompleted Is Nothing) Then
                Me.FetchNewProductDetailsOperationCompleted = AddressOf Me.OnFetchNewProductDetailsOperationCompleted
            End If
            Me.InvokeAsync("FetchNewProductDetails", New Object() {sReportId, cert}, Me.FetchNewProductDetailsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises FetchNewProductDetailsCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnFetchNewProductDetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchNewProductDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchNewProductDetailsCompleted(Me, New FetchNewProductDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a report id and cert, in the same order as the fetch operations, but calls a
        ''' separate server method.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExistingNewProductRetailers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExistingNewProductRetailers(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Blocks for the round trip and casts the first result to a DataSet.
            Dim results() As Object = Me.Invoke("GetExistingNewProductRetailers", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetExistingNewProductRetailersAsync(ByVal sReportId As String, ByVal cert As String)
            Me.GetExistingNewProductRetailersAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request without blocking; the outcome is delivered through
        ''' GetExistingNewProductRetailersCompleted.
        ''' </summary>
        Public Overloads Sub GetExistingNewProductRetailersAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetExistingNewProductRetailersOperationCompleted Is Nothing) Then
                Me.GetExistingNewProductRetailersOperationCompleted = AddressOf Me.OnGetExistingNewProductRetailersOperationCompleted
            End If
            Me.InvokeAsync("GetExistingNewProductRetailers", New Object() {sReportId, cert}, Me.GetExistingNewProductRetailersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Discards the completion when GetExistingNewProductRetailersCompleted has no subscriber.
        ''' </summary>
        Private Sub OnGetExistingNewProductRetailersOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExistingNewProductRetailersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExistingNewProductRetailersCompleted(Me, New GetExistingNewProductRetailersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Store counterpart of GetExistingNewProductRetailers, with the same two-string parameter
        ''' order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExistingNewProductStores", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExistingNewProductStores(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' sReportId first, then cert, matching the declared signature.
            Dim results() As Object = Me.Invoke("GetExistingNewProductStores", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetExistingNewProductStoresAsync(ByVal sReportId As String, ByVal cert As String)
            Me.GetExistingNewProductStoresAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Follows the same lazy delegate pattern, with its own
        ''' GetExistingNewProductStoresOperationCompleted field.
        ''' </summary>
        Public Overloads Sub GetExistingNewProductStoresAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetExistingNewProductStoresOperationCompleted Is Nothing) Then
                Me.GetExistingNewProductStoresOperationCompleted = AddressOf Me.OnGetExistingNewProductStoresOperationCompleted
            End If
            Me.InvokeAsync("GetExistingNewProductStores", New Object() {sReportId, cert}, Me.GetExistingNewProductStoresOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the framework completion in GetExistingNewProductStoresCompletedEventArgs and
        ''' raises it to subscribers.
        ''' </summary>
        Private Sub OnGetExistingNewProductStoresOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExistingNewProductStoresCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExistingNewProductStoresCompleted(Me, New GetExistingNewProductStoresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
