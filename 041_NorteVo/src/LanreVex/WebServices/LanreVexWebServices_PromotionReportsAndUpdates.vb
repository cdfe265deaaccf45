' Wraps a set of promotion-related SOAP operations as client calls, where each call sends its
' arguments to the remote service and hands back either a DataSet or a String. Every operation has
' three forms: a blocking function built on Invoke, a pair of asynchronous overloads built on
' InvokeAsync, and a private callback that turns the completion into a typed event. The async path
' keeps one callback delegate per operation, created on first use and reused for every later call
' on the same instance. Each parameter array must follow the order of the method's own parameters,
' and each operation name string must match the method name. The base class finds the call's SOAP
' metadata by that name and maps the array values by position.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex

    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Literal use with Wrapped style puts the request body in one element named after the
        ''' operation, in the given request namespace, with one child element per parameter. The
        ''' reply is read back out of the matching response element. The first argument is sent as
        ''' the SOAP action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSavedPromotionsGrid", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetSavedPromotionsGrid(ByVal cert As String) As System.Data.DataSet
            ' Invoke blocks until the reply arrives. It finds this method's SOAP metadata through
            ' the name string, so renaming the method without updating the string breaks the call.
            ' A SOAP fault from the server comes out here as an exception rather than as a
            ' returned value.
            Dim results() As Object = Me.Invoke("GetSavedPromotionsGrid", New Object() {cert})
            ' Element 0 of the results array holds the operation's return value. A nil element in
            ' the response yields Nothing, and a reply that is not a DataSet raises
            ' InvalidCastException at this cast.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Forwards Nothing as userState, so the completed event's args carry Nothing back and
        ''' callers cannot tell overlapping calls apart.
        ''' </summary>
        Public Overloads Sub GetSavedPromotionsGridAsync(ByVal cert As String)
            Me.GetSavedPromotionsGridAsync(cert, Nothing)
        End Sub

        ''' <summary>
        ''' userState is passed through InvokeAsync untouched and comes back as UserState in the
        ''' completed event, which lets a caller match results to the requests that produced them.
        ''' </summary>
        Public Overloads Sub GetSavedPromotionsGridAsync(ByVal cert As String, ByVal userState As Object)
            ' The callback delegate is created only on the first async call and then reused. Later
            ' calls find it already set and skip this assignment.
            If (Me.GetSavedPromotionsGridOperationCompleted Is Nothing) Then
                Me.GetSavedPromotionsGridOperationCompleted = AddressOf Me.OnGetSavedPromotionsGridOperationCompleted
            End If
            ' InvokeAsync returns at once. The callback runs when the reply arrives or the call
            ' fails, on the synchronization context captured when the call began, so UI handlers
            ' can touch controls directly.
            Me.InvokeAsync("GetSavedPromotionsGrid", New Object() {cert}, Me.GetSavedPromotionsGridOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' InvokeAsync always hands this callback an InvokeCompletedEventArgs, which is why the
        ''' cast below has no type check.
        ''' </summary>
        Private Sub OnGetSavedPromotionsGridOperationCompleted(ByVal arg As Object)
            ' GetSavedPromotionsGridCompletedEvent is the backing field Visual Basic creates for
            ' the event. When no handler is attached, the reply is dropped without building event
            ' args.
            If (Not (Me.GetSavedPromotionsGridCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error and Cancelled are all passed on. A handler has to inspect Error
                ' and Cancelled itself before relying on the result, because a failed call still
                ' reaches this point.
                RaiseEvent GetSavedPromotionsGridCompleted(Me, New GetSavedPromotionsGridCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Every filter and period bound is sent as a String, so the service receives whatever text
        ''' the caller supplies. No parsing or range checking happens on this side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPromotionReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetPromotionReport(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String) As System.Data.DataSet
            ' Array position decides which parameter element each value is sent under. For
            ' example, index 3 goes out as sAnalStart and index 5 as sPromoStart, so swapping two
            ' entries sends the wrong dates with no error.
            Dim results() As Object = Me.Invoke("GetPromotionReport", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert})
            ' Same unwrapping as the other DataSet calls: a nil response gives Nothing and any
            ' other type fails the cast.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Forwards all eight values unchanged and adds Nothing as the userState.
        ''' </summary>
        Public Overloads Sub GetPromotionReportAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String)
            Me.GetPromotionReportAsync(sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert, Nothing)
        End Sub

        ''' <summary>
        ''' The eight-value array below must stay in step with the synchronous GetPromotionReport
        ''' array, because both feed the same operation metadata.
        ''' </summary>
        Public Overloads Sub GetPromotionReportAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String, ByVal userState As Object)
            ' Lazily binds this operation's own completion handler once per client instance.
            If (Me.GetPromotionReportOperationCompleted Is Nothing) Then
                Me.GetPromotionReportOperationCompleted = AddressOf Me.OnGetPromotionReportOperationCompleted
            End If
            ' The argument order matches the synchronous call: retailers, items and stores first,
            ' then the two analysis bounds, then the two promotion bounds, then cert.
            Me.InvokeAsync("GetPromotionReport", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert}, Me.GetPromotionReportOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Fires GetPromotionReportCompleted only when someone has subscribed.
        ''' </summary>
        Private Sub OnGetPromotionReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPromotionReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap the raw results array, and the DataSet is taken from it by
                ' the event-args type.
                RaiseEvent GetPromotionReportCompleted(Me, New GetPromotionReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes exactly the same eight parameters as GetPromotionReport and differs only in the
        ''' operation it names. A change to one signature does not carry over to the other.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetComparableItemReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetComparableItemReport(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String) As System.Data.DataSet
            ' Sends the comparable-item operation with the same positional layout as the promotion
            ' report, with cert last at index 7.
            Dim results() As Object = Me.Invoke("GetComparableItemReport", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert})
            ' Returns the server's DataSet, or Nothing when the response element is nil.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Convenience overload with no caller state.
        ''' </summary>
        Public Overloads Sub GetComparableItemReportAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String)
            Me.GetComparableItemReportAsync(sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Builds the same eight-value array as the blocking form and routes completion through the
        ''' comparable-item callback.
        ''' </summary>
        Public Overloads Sub GetComparableItemReportAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is cached after the first call, so repeated report requests do not
            ' allocate a new one.
            If (Me.GetComparableItemReportOperationCompleted Is Nothing) Then
                Me.GetComparableItemReportOperationCompleted = AddressOf Me.OnGetComparableItemReportOperationCompleted
            End If
            ' Several requests may be outstanding at once. Each completes separately through the
            ' shared callback, carrying its own userState.
            Me.InvokeAsync("GetComparableItemReport", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert}, Me.GetComparableItemReportOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises the comparable-item completed event from the shared callback.
        ''' </summary>
        Private Sub OnGetComparableItemReportOperationCompleted(ByVal arg As Object)
            ' With no subscriber the reply is discarded, so async callers must attach a handler
            ' before calling.
            If (Not (Me.GetComparableItemReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Completion data is copied field by field into the operation-specific args type.
                RaiseEvent GetComparableItemReportCompleted(Me, New GetComparableItemReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This is the first of the two-argument lookups keyed by sReportId. The Fetch and
        ''' GetExisting calls that follow all share the signature (sReportId, cert) and differ only
        ''' in the operation name, so what each returns is decided by the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchPromotionRetailers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function FetchPromotionRetailers(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' The report id is sent as text ahead of cert, and the client does no conversion or
            ' validation of it.
            Dim results() As Object = Me.Invoke("FetchPromotionRetailers", New Object() {sReportId, cert})
            ' Returns the retailer DataSet or Nothing.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub FetchPromotionRetailersAsync(ByVal sReportId As String, ByVal cert As String)
            Me.FetchPromotionRetailersAsync(sReportId, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Same lazy-delegate and InvokeAsync pattern, applied to the retailer lookup.
        ''' </summary>
        Public Overloads Sub FetchPromotionRetailersAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.FetchPromotionRetailersOperationCompleted Is Nothing) Then
                Me.FetchPromotionRetailersOperationCompleted = AddressOf Me.OnFetchPromotionRetailersOperationCompleted
            End If
            ' Array order is sReportId then cert, matching the method's parameters.
            Me.InvokeAsync("FetchPromotionRetailers", New Object() {sReportId, cert}, Me.FetchPromotionRetailersOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for the retailer lookup.
        ''' </summary>
        Private Sub OnFetchPromotionRetailersOperationCompleted(ByVal arg As Object)
            ' Checks the event's backing field so that unsubscribed results cost nothing further.
            If (Not (Me.FetchPromotionRetailersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled travel with the result; a handler checks them before reading
                ' it.
                RaiseEvent FetchPromotionRetailersCompleted(Me, New FetchPromotionRetailersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Item lookup for a report id, with the same wire shape as the retailer lookup.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchPromotionItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function FetchPromotionItems(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Only the operation name separates this request from FetchPromotionRetailers and
            ' FetchPromotionStores.
            Dim results() As Object = Me.Invoke("FetchPromotionItems", New Object() {sReportId, cert})
            ' Returns the server DataSet or Nothing.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' No-state overload; the completed event reports a UserState of Nothing.
        ''' </summary>
        Public Overloads Sub FetchPromotionItemsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.FetchPromotionItemsAsync(sReportId, cert, Nothing)
        End Sub

        ''' <summary>
        ''' userState is handed back unchanged in FetchPromotionItemsCompleted.
        ''' </summary>
        Public Overloads Sub FetchPromotionItemsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' The callback is bound once per instance and reused by every item request.
            If (Me.FetchPromotionItemsOperationCompleted Is Nothing) Then
                Me.FetchPromotionItemsOperationCompleted = AddressOf Me.OnFetchPromotionItemsOperationCompleted
            End If
            ' Starts the request and returns before the server replies.
            Me.InvokeAsync("FetchPromotionItems", New Object() {sReportId, cert}, Me.FetchPromotionItemsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when the item request finishes, on the context captured at the start.
        ''' </summary>
        Private Sub OnFetchPromotionItemsOperationCompleted(ByVal arg As Object)
            ' With no handler attached the reply is dropped.
            If (Not (Me.FetchPromotionItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw completion into FetchPromotionItemsCompletedEventArgs for
                ' subscribers.
                RaiseEvent FetchPromotionItemsCompleted(Me, New FetchPromotionItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Store lookup for a report id, with the same wire shape as the other Fetch calls.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchPromotionStores", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function FetchPromotionStores(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Positional array: index 0 is sReportId and index 1 is cert.
            Dim results() As Object = Me.Invoke("FetchPromotionStores", New Object() {sReportId, cert})
            ' A nil reply gives Nothing, so callers should test for it before reading tables.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Supplies Nothing for userState.
        ''' </summary>
        Public Overloads Sub FetchPromotionStoresAsync(ByVal sReportId As String, ByVal cert As String)
            Me.FetchPromotionStoresAsync(sReportId, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Follows the same lazy-delegate pattern as the other async overloads.
        ''' </summary>
        Public Overloads Sub FetchPromotionStoresAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.FetchPromotionStoresOperationCompleted Is Nothing) Then
                Me.FetchPromotionStoresOperationCompleted = AddressOf Me.OnFetchPromotionStoresOperationCompleted
            End If
            ' Completion is delivered through FetchPromotionStoresOperationCompleted.
            Me.InvokeAsync("FetchPromotionStores", New Object() {sReportId, cert}, Me.FetchPromotionStoresOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Store lookup completion callback.
        ''' </summary>
        Private Sub OnFetchPromotionStoresOperationCompleted(ByVal arg As Object)
            ' Skips work when no handler is subscribed.
            If (Not (Me.FetchPromotionStoresCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the results, error, cancel flag and caller state through unchanged.
                RaiseEvent FetchPromotionStoresCompleted(Me, New FetchPromotionStoresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Detail lookup for a report id, returning a DataSet like the other Fetch calls.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchPromotionDetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function FetchPromotionDetails(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Sends the detail operation with the shared (sReportId, cert) layout.
            Dim results() As Object = Me.Invoke("FetchPromotionDetails", New Object() {sReportId, cert})
            ' The cast fails if the reply is anything other than a DataSet or nil.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Forwards to the state-taking overload with Nothing.
        ''' </summary>
        Public Overloads Sub FetchPromotionDetailsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.FetchPromotionDetailsAsync(sReportId, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Pairs each detail request with the caller's userState so that overlapping requests can
        ''' be told apart on completion.
        ''' </summary>
        Public Overloads Sub FetchPromotionDetailsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created on first use and kept afterwards.
            If (Me.FetchPromotionDetailsOperationCompleted Is Nothing) Then
                Me.FetchPromotionDetailsOperationCompleted = AddressOf Me.OnFetchPromotionDetailsOperationCompleted
            End If
            ' Non-blocking send; the result arrives only through FetchPromotionDetailsCompleted.
            Me.InvokeAsync("FetchPromotionDetails", New Object() {sReportId, cert}, Me.FetchPromotionDetailsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Detail lookup completion callback.
        ''' </summary>
        Private Sub OnFetchPromotionDetailsOperationCompleted(ByVal arg As Object)
            ' The handler check avoids building args nobody will read.
            If (Not (Me.FetchPromotionDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers get the typed args and must check Error first.
                RaiseEvent FetchPromotionDetailsCompleted(Me, New FetchPromotionDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The GetExisting family repeats the Fetch signatures under separate operation names, so
        ''' the two families can be changed independently on the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExistingPromotionRetailers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetExistingPromotionRetailers(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Same positional pair as the Fetch calls, sent under the
            ' GetExistingPromotionRetailers operation.
            Dim results() As Object = Me.Invoke("GetExistingPromotionRetailers", New Object() {sReportId, cert})
            ' Returns the DataSet or Nothing.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' No-state overload.
        ''' </summary>
        Public Overloads Sub GetExistingPromotionRetailersAsync(ByVal sReportId As String, ByVal cert As String)
            Me.GetExistingPromotionRetailersAsync(sReportId, cert, Nothing)
        End Sub

        ''' <summary>
        ''' The state-taking overload, where the actual async call starts.
        ''' </summary>
        Public Overloads Sub GetExistingPromotionRetailersAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' Cached delegate: built once and reused for later retailer requests.
            If (Me.GetExistingPromotionRetailersOperationCompleted Is Nothing) Then
                Me.GetExistingPromotionRetailersOperationCompleted = AddressOf Me.OnGetExistingPromotionRetailersOperationCompleted
            End If
            ' Returns immediately; completion arrives through the cached callback.
            Me.InvokeAsync("GetExistingPromotionRetailers", New Object() {sReportId, cert}, Me.GetExistingPromotionRetailersOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for existing retailers.
        ''' </summary>
        Private Sub OnGetExistingPromotionRetailersOperationCompleted(ByVal arg As Object)
            ' Without a subscriber the reply is silently discarded.
            If (Not (Me.GetExistingPromotionRetailersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards every completion field into the typed args.
                RaiseEvent GetExistingPromotionRetailersCompleted(Me, New GetExistingPromotionRetailersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Existing-store lookup by report id.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExistingPromotionStores", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetExistingPromotionStores(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Array index 0 is the report id and index 1 is cert.
            Dim results() As Object = Me.Invoke("GetExistingPromotionStores", New Object() {sReportId, cert})
            ' Returns the server DataSet, or Nothing for a nil reply.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Adds Nothing as userState and forwards.
        ''' </summary>
        Public Overloads Sub GetExistingPromotionStoresAsync(ByVal sReportId As String, ByVal cert As String)
            Me.GetExistingPromotionStoresAsync(sReportId, cert, Nothing)
        End Sub

        ''' <summary>
        ''' The delegate and InvokeAsync pattern for existing stores.
        ''' </summary>
        Public Overloads Sub GetExistingPromotionStoresAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' First call binds the callback; later calls reuse it.
            If (Me.GetExistingPromotionStoresOperationCompleted Is Nothing) Then
                Me.GetExistingPromotionStoresOperationCompleted = AddressOf Me.OnGetExistingPromotionStoresOperationCompleted
            End If
            ' Sends the request without waiting for it to finish.
            Me.InvokeAsync("GetExistingPromotionStores", New Object() {sReportId, cert}, Me.GetExistingPromotionStoresOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for existing stores.
        ''' </summary>
        Private Sub OnGetExistingPromotionStoresOperationCompleted(ByVal arg As Object)
            ' Handler presence check on the event backing field.
            If (Not (Me.GetExistingPromotionStoresCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetExistingPromotionStoresCompleted with the full completion state.
                RaiseEvent GetExistingPromotionStoresCompleted(Me, New GetExistingPromotionStoresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Existing-item lookup with the shared two-string signature.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExistingPromotionItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetExistingPromotionItems(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Operation name and method name must stay identical for Invoke to resolve the call.
            Dim results() As Object = Me.Invoke("GetExistingPromotionItems", New Object() {sReportId, cert})
            ' DataSet or Nothing.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Nothing becomes the userState reported on completion.
        ''' </summary>
        Public Overloads Sub GetExistingPromotionItemsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.GetExistingPromotionItemsAsync(sReportId, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Starts the existing-item request asynchronously.
        ''' </summary>
        Public Overloads Sub GetExistingPromotionItemsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' Lazy one-time binding of the completion handler.
            If (Me.GetExistingPromotionItemsOperationCompleted Is Nothing) Then
                Me.GetExistingPromotionItemsOperationCompleted = AddressOf Me.OnGetExistingPromotionItemsOperationCompleted
            End If
            ' Hands the cached delegate to InvokeAsync, which calls it once per request.
            Me.InvokeAsync("GetExistingPromotionItems", New Object() {sReportId, cert}, Me.GetExistingPromotionItemsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Existing-item completion callback.
        ''' </summary>
        Private Sub OnGetExistingPromotionItemsOperationCompleted(ByVal arg As Object)
            ' Unsubscribed results are dropped.
            If (Not (Me.GetExistingPromotionItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Typed args carry the result plus any error or cancellation.
                RaiseEvent GetExistingPromotionItemsCompleted(Me, New GetExistingPromotionItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Existing-detail lookup, the last of the report-id reads.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExistingPromotionDetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetExistingPromotionDetails(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Same positional layout as the other report-id calls.
            Dim results() As Object = Me.Invoke("GetExistingPromotionDetails", New Object() {sReportId, cert})
            ' Returns the details DataSet or Nothing.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' No-state convenience overload.
        ''' </summary>
        Public Overloads Sub GetExistingPromotionDetailsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.GetExistingPromotionDetailsAsync(sReportId, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Async form of the existing-detail lookup.
        ''' </summary>
        Public Overloads Sub GetExistingPromotionDetailsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' The callback delegate is created once per instance.
            If (Me.GetExistingPromotionDetailsOperationCompleted Is Nothing) Then
                Me.GetExistingPromotionDetailsOperationCompleted = AddressOf Me.OnGetExistingPromotionDetailsOperationCompleted
            End If
            ' Completion is reported through GetExistingPromotionDetailsCompleted.
            Me.InvokeAsync("GetExistingPromotionDetails", New Object() {sReportId, cert}, Me.GetExistingPromotionDetailsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Existing-detail completion callback.
        ''' </summary>
        Private Sub OnGetExistingPromotionDetailsOperationCompleted(ByVal arg As Object)
            ' Does nothing when no handler is attached.
            If (Not (Me.GetExistingPromotionDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion into GetExistingPromotionDetailsCompletedEventArgs.
                RaiseEvent GetExistingPromotionDetailsCompleted(Me, New GetExistingPromotionDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends all eighteen promotion fields in one request and returns the server's String reply
        ''' instead of a DataSet. PromoCost is the only non-String parameter and is serialized as a
        ''' decimal value. Every date and flag is sent as raw text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateExistingPromotionMain", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UpdateExistingPromotionMain(ByVal PromoName As String, ByVal PromoDesc As String, ByVal PromoStartDt As String, ByVal PromoEndDt As String, ByVal PromoStartAnalyzeDt As String, ByVal PromoEndAnalyzeDt As String, ByVal PromoTypeAd As String, ByVal PromoTypeCoupon As String, ByVal PromoTypeDisplay As String, ByVal PromoTypeComm As String, ByVal PromoTypeBOGO As String, ByVal PromoType As String, ByVal PromoCost As Decimal, ByVal Display As String, ByVal Shipments As String, ByVal ModifyDt As String, ByVal sReportId As String, ByVal cert As String) As String
            ' The array holds eighteen entries in signature order. PromoCost sits at index 12 as a
            ' boxed Decimal, and sReportId and cert are the last two at indexes 16 and 17, so
            ' inserting a field anywhere shifts every later value onto the wrong element.
            Dim results() As Object = Me.Invoke("UpdateExistingPromotionMain", New Object() {PromoName, PromoDesc, PromoStartDt, PromoEndDt, PromoStartAnalyzeDt, PromoEndAnalyzeDt, PromoTypeAd, PromoTypeCoupon, PromoTypeDisplay, PromoTypeComm, PromoTypeBOGO, PromoType, PromoCost, Display, Shipments, ModifyDt, sReportId, cert})
            ' Element 0 is cast to String; a nil reply yields Nothing.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Forwards all eighteen values and appends Nothing as userState, giving a
        ''' nineteen-argument call.
        ''' </summary>
        Public Overloads Sub UpdateExistingPromotionMainAsync(ByVal PromoName As String, ByVal PromoDesc As String, ByVal PromoStartDt As String, ByVal PromoEndDt As String, ByVal PromoStartAnalyzeDt As String, ByVal PromoEndAnalyzeDt As String, ByVal PromoTypeAd As String, ByVal PromoTypeCoupon As String, ByVal PromoTypeDisplay As String, ByVal PromoTypeComm As String, ByVal PromoTypeBOGO As String, ByVal PromoType As String, ByVal PromoCost As Decimal, ByVal Display As String, ByVal Shipments As String, ByVal ModifyDt As String, ByVal sReportId As String, ByVal cert As String)
            Me.UpdateExistingPromotionMainAsync(PromoName, PromoDesc, PromoStartDt, PromoEndDt, PromoStartAnalyzeDt, PromoEndAnalyzeDt, PromoTypeAd, PromoTypeCoupon, PromoTypeDisplay, PromoTypeComm, PromoTypeBOGO, PromoType, PromoCost, Display, Shipments, ModifyDt, sReportId, cert, Nothing)
        End Sub

        ''' <summary>
        ''' The array below must mirror the synchronous UpdateExistingPromotionMain array entry for
        ''' entry, because both map onto the same operation metadata.
        ''' </summary>
        Public Overloads Sub UpdateExistingPromotionMainAsync(ByVal PromoName As String, ByVal PromoDesc As String, ByVal PromoStartDt As String, ByVal PromoEndDt As String, ByVal PromoStartAnalyzeDt As String, ByVal PromoEndAnalyzeDt As String, ByVal PromoTypeAd As String, ByVal PromoTypeCoupon As String, ByVal PromoTypeDisplay As String, ByVal PromoTypeComm As String, ByVal PromoTypeBOGO As String, ByVal PromoType As String, ByVal PromoCost As Decimal, ByVal Display As String, ByVal Shipments As String, ByVal ModifyDt As String, ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' Binds the update callback once per instance.
            If (Me.UpdateExistingPromotionMainOperationCompleted Is Nothing) Then
                Me.UpdateExistingPromotionMainOperationCompleted = AddressOf Me.OnUpdateExistingPromotionMainOperationCompleted
            End If
            ' Starts the update without waiting. Its String result is available only through
            ' UpdateExistingPromotionMainCompleted.
            Me.InvokeAsync("UpdateExistingPromotionMain", New Object() {PromoName, PromoDesc, PromoStartDt, PromoEndDt, PromoStartAnalyzeDt, PromoEndAnalyzeDt, PromoTypeAd, PromoTypeCoupon, PromoTypeDisplay, PromoTypeComm, PromoTypeBOGO, PromoType, PromoCost, Display, Shipments, ModifyDt, sReportId, cert}, Me.UpdateExistingPromotionMainOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for the main promotion update.
        ''' </summary>
        Private Sub OnUpdateExistingPromotionMainOperationCompleted(ByVal arg As Object)
            ' With no subscriber the update still runs on the server, but its reply is discarded
            ' here.
            If (Not (Me.UpdateExistingPromotionMainCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A handler must check Error and Cancelled before trusting the String result.
                RaiseEvent UpdateExistingPromotionMainCompleted(Me, New UpdateExistingPromotionMainCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a single display value for one report id and returns the server's String reply. It
        ''' is a narrower update than UpdateExistingPromotionMain.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateDisplayFieldPromotionMain", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UpdateDisplayFieldPromotionMain(ByVal sDisplay As String, ByVal sReportId As String, ByVal cert As String) As String
            ' Array order is sDisplay, sReportId, cert, matching the parameters.
            Dim results() As Object = Me.Invoke("UpdateDisplayFieldPromotionMain", New Object() {sDisplay, sReportId, cert})
            ' Returns the reply String or Nothing.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' No-state overload of the display update.
        ''' </summary>
        Public Overloads Sub UpdateDisplayFieldPromotionMainAsync(ByVal sDisplay As String, ByVal sReportId As String, ByVal cert As String)
            ' Forwards the three values and Nothing as userState to the state-taking overload.
            Me.UpdateDisplayFieldPromotionMainAsync(sDisplay, sReportId, cert, Nothing)
        End Sub

    End Class

End Namespace
