' Exposes promotion-editing and widget operations of a remote SOAP service as methods on the
' client proxy LanreVexWebServices, and sends each call through the Invoke or InvokeAsync it
' inherits from SoapHttpClientProtocol. Every operation carries the caller's cert string as its
' last argument. A synchronous function puts its arguments into an object array in declared order,
' blocks for the reply, and casts element zero of the result array to String or DataSet. The
' asynchronous overloads create one completion-callback delegate per operation on first use, store
' it in a class field, and pass it with an optional userState to InvokeAsync. When the call ends,
' the private handler named for the operation casts the callback argument to
' InvokeCompletedEventArgs and raises that operation's Completed event, but only when a handler is
' attached.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Starts UpdateDisplayFieldPromotionMain without blocking the caller. userState is passed
        ''' unchanged to the completion event and is the token that CancelAsync matches, so give
        ''' overlapping calls distinct values when they must be cancelled or told apart.
        ''' </summary>
        Public Overloads Sub UpdateDisplayFieldPromotionMainAsync(ByVal sDisplay As String, ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' The callback delegate is built once and kept in this field, so later calls reuse the
            ' same instance instead of creating a new one each time.
            If (Me.UpdateDisplayFieldPromotionMainOperationCompleted Is Nothing) Then
                Me.UpdateDisplayFieldPromotionMainOperationCompleted = AddressOf Me.OnUpdateDisplayFieldPromotionMainOperationCompleted
            End If
            ' The order sDisplay, sReportId, cert must match the parameters of the method on this
            ' class named UpdateDisplayFieldPromotionMain that carries the SOAP attribute. The
            ' operation name is looked up on this class and the values are serialized by position,
            ' so reordering them sends wrong data without any error.
            Me.InvokeAsync("UpdateDisplayFieldPromotionMain", New Object() {sDisplay, sReportId, cert}, Me.UpdateDisplayFieldPromotionMainOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync calls this once the request ends, whether it succeeded, faulted or was
        ''' cancelled. It is posted through the synchronization context captured when the call
        ''' started, so in a UI application it runs on the thread that began the call.
        ''' </summary>
        Private Sub OnUpdateDisplayFieldPromotionMainOperationCompleted(ByVal arg As Object)
            ' Visual Basic creates UpdateDisplayFieldPromotionMainCompletedEvent as the backing
            ' delegate of the event. When it is Nothing, no handler is attached and the event
            ' arguments are never built.
            If (Not (Me.UpdateDisplayFieldPromotionMainCompletedEvent) Is Nothing) Then
                ' InvokeAsync passes an InvokeCompletedEventArgs here. An argument of any other
                ' type would make this cast throw InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the operation-specific
                ' arguments unchanged. Subscribers should check Error and Cancelled before they
                ' read the outcome.
                RaiseEvent UpdateDisplayFieldPromotionMainCompleted(Me, New UpdateDisplayFieldPromotionMainCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uses a document/literal binding with wrapped parameters: the request body is one element
        ''' named after the operation, with one child element per parameter. The action string is
        ''' sent as the SOAPAction header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertModifiedRetailer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertModifiedRetailer(ByVal PromoRetailer As String, ByVal PromoRetailerNum As String, ByVal sReportId As String, ByVal cert As String) As String
            ' Invoke blocks until the reply arrives. It throws on a SOAP fault or a transport
            ' failure, so the return line below is reached only for a successful reply.
            Dim results() As Object = Me.Invoke("InsertModifiedRetailer", New Object() {PromoRetailer, PromoRetailerNum, sReportId, cert})
            ' Element zero of the result array holds the operation's return value. A nil return
            ' arrives as Nothing and passes through the cast as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This overload passes Nothing as userState, so completion handlers of overlapping calls
        ''' started this way get no token to tell them apart.
        ''' </summary>
        Public Overloads Sub InsertModifiedRetailerAsync(ByVal PromoRetailer As String, ByVal PromoRetailerNum As String, ByVal sReportId As String, ByVal cert As String)
            Me.InsertModifiedRetailerAsync(PromoRetailer, PromoRetailerNum, sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Makes the same call on the wire as InsertModifiedRetailer but does not wait for it. The
        ''' result string is delivered to InsertModifiedRetailerCompleted subscribers instead of
        ''' being returned.
        ''' </summary>
        Public Overloads Sub InsertModifiedRetailerAsync(ByVal PromoRetailer As String, ByVal PromoRetailerNum As String, ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' Assigns the handler delegate only on first use and reuses it for every later insert.
            If (Me.InsertModifiedRetailerOperationCompleted Is Nothing) Then
                Me.InsertModifiedRetailerOperationCompleted = AddressOf Me.OnInsertModifiedRetailerOperationCompleted
            End If
            ' PromoRetailer and PromoRetailerNum are both strings and are told apart only by their
            ' position in the array. Swapping them here would send each value under the other's
            ' name.
            Me.InvokeAsync("InsertModifiedRetailer", New Object() {PromoRetailer, PromoRetailerNum, sReportId, cert}, Me.InsertModifiedRetailerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the finished InsertModifiedRetailer call on the captured context and forwards
        ''' it to subscribers.
        ''' </summary>
        Private Sub OnInsertModifiedRetailerOperationCompleted(ByVal arg As Object)
            ' Skips building the event arguments when no code has subscribed to
            ' InsertModifiedRetailerCompleted.
            If (Not (Me.InsertModifiedRetailerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string result stays inside Results. The operation-specific arguments class
                ' is responsible for exposing it.
                RaiseEvent InsertModifiedRetailerCompleted(Me, New InsertModifiedRetailerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertModifiedItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertModifiedItem(ByVal PromoItem As String, ByVal PromoItemNum As String, ByVal sReportId As String, ByVal cert As String) As String
            ' PromoItem, PromoItemNum, sReportId and cert are sent in this order. Invoke throws if
            ' the service faults, so no string is returned in that case.
            Dim results() As Object = Me.Invoke("InsertModifiedItem", New Object() {PromoItem, PromoItemNum, sReportId, cert})
            ' Returns the service's string reply. A nil reply becomes Nothing, so callers
            ' comparing the text should allow for that.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Same as the five-argument overload with userState set to Nothing.
        ''' </summary>
        Public Overloads Sub InsertModifiedItemAsync(ByVal PromoItem As String, ByVal PromoItemNum As String, ByVal sReportId As String, ByVal cert As String)
            Me.InsertModifiedItemAsync(PromoItem, PromoItemNum, sReportId, cert, Nothing)
        End Sub
        
        Public Overloads Sub InsertModifiedItemAsync(ByVal PromoItem As String, ByVal PromoItemNum As String, ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' The field stays Nothing until the first asynchronous insert of an item, and every
            ' later call reuses the delegate.
            If (Me.InsertModifiedItemOperationCompleted Is Nothing) Then
                Me.InsertModifiedItemOperationCompleted = AddressOf Me.OnInsertModifiedItemOperationCompleted
            End If
            ' The argument array must keep the same order as the synchronous InsertModifiedItem,
            ' because both calls serialize against that one operation signature.
            Me.InvokeAsync("InsertModifiedItem", New Object() {PromoItem, PromoItemNum, sReportId, cert}, Me.InsertModifiedItemOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertModifiedItemOperationCompleted(ByVal arg As Object)
            ' RaiseEvent would also do nothing without subscribers. The explicit test also avoids
            ' the cast and the allocation.
            If (Not (Me.InsertModifiedItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error holds the exception from a failed call. Cancelled is True only when
                ' CancelAsync stopped the call with this call's userState.
                RaiseEvent InsertModifiedItemCompleted(Me, New InsertModifiedItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAP action names InsertModifiedStore, and the reply element is read from the
        ''' response namespace given here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertModifiedStore", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertModifiedStore(ByVal PromoStore As String, ByVal sReportId As String, ByVal cert As String) As String
            ' Unlike the retailer and item inserts, this operation takes no separate number
            ' argument: only PromoStore, sReportId and cert are sent.
            Dim results() As Object = Me.Invoke("InsertModifiedStore", New Object() {PromoStore, sReportId, cert})
            ' Casts the first reply value to String. Nothing is returned when the service sends a
            ' nil value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, leaving completion handlers without a token for this call.
        ''' </summary>
        Public Overloads Sub InsertModifiedStoreAsync(ByVal PromoStore As String, ByVal sReportId As String, ByVal cert As String)
            Me.InsertModifiedStoreAsync(PromoStore, sReportId, cert, Nothing)
        End Sub
        
        Public Overloads Sub InsertModifiedStoreAsync(ByVal PromoStore As String, ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' Creates the callback delegate lazily so that proxies which never call asynchronously
            ' never allocate it.
            If (Me.InsertModifiedStoreOperationCompleted Is Nothing) Then
                Me.InsertModifiedStoreOperationCompleted = AddressOf Me.OnInsertModifiedStoreOperationCompleted
            End If
            ' Three values are sent, matching the three parameters of the synchronous
            ' InsertModifiedStore.
            Me.InvokeAsync("InsertModifiedStore", New Object() {PromoStore, sReportId, cert}, Me.InsertModifiedStoreOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertModifiedStoreOperationCompleted(ByVal arg As Object)
            ' Raises InsertModifiedStoreCompleted only when a handler is attached.
            If (Not (Me.InsertModifiedStoreCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the outcome, error, cancellation flag and userState to subscribers
                ' unchanged.
                RaiseEvent InsertModifiedStoreCompleted(Me, New InsertModifiedStoreCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet rather than a status string, so the reply body carries serialized
        ''' DataSet XML.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePromotionChildTables", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletePromotionChildTables(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Only the report identifier and cert are sent. Which child rows the service removes
            ' depends entirely on the server.
            Dim results() As Object = Me.Invoke("DeletePromotionChildTables", New Object() {sReportId, cert})
            ' The DataSet is deserialized from the reply. If the service returns nil, the cast
            ' yields Nothing, so callers must check before reading Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub DeletePromotionChildTablesAsync(ByVal sReportId As String, ByVal cert As String)
            ' This overload supplies Nothing as userState.
            Me.DeletePromotionChildTablesAsync(sReportId, cert, Nothing)
        End Sub
        
        Public Overloads Sub DeletePromotionChildTablesAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' Stores the handler delegate the first time a deletion of child tables runs
            ' asynchronously.
            If (Me.DeletePromotionChildTablesOperationCompleted Is Nothing) Then
                Me.DeletePromotionChildTablesOperationCompleted = AddressOf Me.OnDeletePromotionChildTablesOperationCompleted
            End If
            ' The parameter order sReportId then cert matches DeletePromotionChildTables, which
            ' the operation name resolves to.
            Me.InvokeAsync("DeletePromotionChildTables", New Object() {sReportId, cert}, Me.DeletePromotionChildTablesOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeletePromotionChildTablesOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when there are no subscribers.
            If (Not (Me.DeletePromotionChildTablesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A faulted call still raises this event, with Error set instead of the proxy
                ' throwing.
                RaiseEvent DeletePromotionChildTablesCompleted(Me, New DeletePromotionChildTablesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePromotionComparableItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletePromotionComparableItems(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Sends sReportId and cert, and blocks until the service returns a DataSet or throws
            ' on a fault.
            Dim results() As Object = Me.Invoke("DeletePromotionComparableItems", New Object() {sReportId, cert})
            ' Returns Nothing when the reply carries no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub DeletePromotionComparableItemsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.DeletePromotionComparableItemsAsync(sReportId, cert, Nothing)
        End Sub
        
        Public Overloads Sub DeletePromotionComparableItemsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' Reuses one delegate for all asynchronous DeletePromotionComparableItems calls on
            ' this proxy instance.
            If (Me.DeletePromotionComparableItemsOperationCompleted Is Nothing) Then
                Me.DeletePromotionComparableItemsOperationCompleted = AddressOf Me.OnDeletePromotionComparableItemsOperationCompleted
            End If
            ' The completion callback is handed to InvokeAsync here, and userState identifies this
            ' call in the event.
            Me.InvokeAsync("DeletePromotionComparableItems", New Object() {sReportId, cert}, Me.DeletePromotionComparableItemsOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeletePromotionComparableItemsOperationCompleted(ByVal arg As Object)
            ' Raises DeletePromotionComparableItemsCompleted only for attached handlers.
            If (Not (Me.DeletePromotionComparableItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeletePromotionComparableItemsCompleted(Me, New DeletePromotionComparableItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same shape as the other delete operations: report identifier plus cert in,
        ''' DataSet out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePromotion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletePromotion(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Makes one blocking call. This proxy does not chain it with the child-table or
            ' comparable-item deletions, so callers choose whether and when to run those.
            Dim results() As Object = Me.Invoke("DeletePromotion", New Object() {sReportId, cert})
            ' The reply DataSet, or Nothing when the service sends nil.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub DeletePromotionAsync(ByVal sReportId As String, ByVal cert As String)
            Me.DeletePromotionAsync(sReportId, cert, Nothing)
        End Sub
        
        Public Overloads Sub DeletePromotionAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' Stores the delegate on first use so that repeated asynchronous deletes share it.
            If (Me.DeletePromotionOperationCompleted Is Nothing) Then
                Me.DeletePromotionOperationCompleted = AddressOf Me.OnDeletePromotionOperationCompleted
            End If
            ' Arguments go in the same order as in the synchronous DeletePromotion.
            Me.InvokeAsync("DeletePromotion", New Object() {sReportId, cert}, Me.DeletePromotionOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeletePromotionOperationCompleted(ByVal arg As Object)
            ' Skips building the event arguments when nothing is listening.
            If (Not (Me.DeletePromotionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the result and any error to DeletePromotionCompleted subscribers on the
                ' captured context.
                RaiseEvent DeletePromotionCompleted(Me, New DeletePromotionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertComparableNewItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertComparableNewItem(ByVal ComparableItem As String, ByVal Grouped As String, ByVal sReportId As String, ByVal cert As String) As String
            ' Grouped is sent as a string, not a Boolean, so its exact text is what the service
            ' receives.
            Dim results() As Object = Me.Invoke("InsertComparableNewItem", New Object() {ComparableItem, Grouped, sReportId, cert})
            ' Returns the service's string reply, or Nothing for a nil value.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub InsertComparableNewItemAsync(ByVal ComparableItem As String, ByVal Grouped As String, ByVal sReportId As String, ByVal cert As String)
            Me.InsertComparableNewItemAsync(ComparableItem, Grouped, sReportId, cert, Nothing)
        End Sub
        
        Public Overloads Sub InsertComparableNewItemAsync(ByVal ComparableItem As String, ByVal Grouped As String, ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' Creates the completion delegate the first time this operation runs asynchronously.
            If (Me.InsertComparableNewItemOperationCompleted Is Nothing) Then
                Me.InsertComparableNewItemOperationCompleted = AddressOf Me.OnInsertComparableNewItemOperationCompleted
            End If
            ' ComparableItem, Grouped, sReportId and cert must stay in this order to match the
            ' synchronous signature.
            Me.InvokeAsync("InsertComparableNewItem", New Object() {ComparableItem, Grouped, sReportId, cert}, Me.InsertComparableNewItemOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertComparableNewItemOperationCompleted(ByVal arg As Object)
            ' Raises InsertComparableNewItemCompleted only when it has handlers.
            If (Not (Me.InsertComparableNewItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertComparableNewItemCompleted(Me, New InsertComparableNewItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Widget operations below identify the widget by an Integer WidgetId, serialized as an XML
        ''' int, rather than by a string report identifier.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteWidget", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteWidget(ByVal WidgetId As Integer, ByVal WidgetPath As String, ByVal cert As String) As String
            ' The Integer is boxed into the object array, and WidgetPath and cert follow it in
            ' order.
            Dim results() As Object = Me.Invoke("DeleteWidget", New Object() {WidgetId, WidgetPath, cert})
            ' Returns the service's string reply, or Nothing when it is nil.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DeleteWidgetAsync(ByVal WidgetId As Integer, ByVal WidgetPath As String, ByVal cert As String)
            Me.DeleteWidgetAsync(WidgetId, WidgetPath, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking DeleteWidget. The same userState value comes back in
        ''' DeleteWidgetCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub DeleteWidgetAsync(ByVal WidgetId As Integer, ByVal WidgetPath As String, ByVal cert As String, ByVal userState As Object)
            ' Sets up the delegate only once per proxy instance.
            If (Me.DeleteWidgetOperationCompleted Is Nothing) Then
                Me.DeleteWidgetOperationCompleted = AddressOf Me.OnDeleteWidgetOperationCompleted
            End If
            ' Keeps the order WidgetId, WidgetPath, cert to match the synchronous DeleteWidget.
            Me.InvokeAsync("DeleteWidget", New Object() {WidgetId, WidgetPath, cert}, Me.DeleteWidgetOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteWidgetOperationCompleted(ByVal arg As Object)
            ' Raises DeleteWidgetCompleted only when there are subscribers.
            If (Not (Me.DeleteWidgetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteWidgetCompleted(Me, New DeleteWidgetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The move takes two string paths that the service tells apart only by their position in
        ''' the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MoveWidget", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MoveWidget(ByVal WidgetId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
            ' SourcePath comes before DestinationPath. Swapping the two array entries would send
            ' each path in the other's role.
            Dim results() As Object = Me.Invoke("MoveWidget", New Object() {WidgetId, SourcePath, DestinationPath, cert})
            ' Returns the service's string reply for the move, or Nothing when it is nil.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub MoveWidgetAsync(ByVal WidgetId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String)
            Me.MoveWidgetAsync(WidgetId, SourcePath, DestinationPath, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The asynchronous form of MoveWidget: the array below must keep the same
        ''' source-then-destination order as the synchronous call.
        ''' </summary>
        Public Overloads Sub MoveWidgetAsync(ByVal WidgetId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String, ByVal userState As Object)
            If (Me.MoveWidgetOperationCompleted Is Nothing) Then
                Me.MoveWidgetOperationCompleted = AddressOf Me.OnMoveWidgetOperationCompleted
            End If
            ' Hands the four values, the cached callback and userState to InvokeAsync, which
            ' returns before the reply arrives.
            Me.InvokeAsync("MoveWidget", New Object() {WidgetId, SourcePath, DestinationPath, cert}, Me.MoveWidgetOperationCompleted, userState)
        End Sub
        
        Private Sub OnMoveWidgetOperationCompleted(ByVal arg As Object)
            ' Raises MoveWidgetCompleted only when a handler is attached.
            If (Not (Me.MoveWidgetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MoveWidgetCompleted(Me, New MoveWidgetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateWidgetFolder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateWidgetFolder(ByVal WidgetId As Integer, ByVal NewFolderName As String, ByVal cert As String) As String
            ' Sends the widget id, the new folder name and cert, and blocks until the service
            ' replies.
            Dim results() As Object = Me.Invoke("UpdateWidgetFolder", New Object() {WidgetId, NewFolderName, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UpdateWidgetFolderAsync(ByVal WidgetId As Integer, ByVal NewFolderName As String, ByVal cert As String)
            Me.UpdateWidgetFolderAsync(WidgetId, NewFolderName, cert, Nothing)
        End Sub
        
        Public Overloads Sub UpdateWidgetFolderAsync(ByVal WidgetId As Integer, ByVal NewFolderName As String, ByVal cert As String, ByVal userState As Object)
            ' Creates the callback delegate on the first asynchronous folder update.
            If (Me.UpdateWidgetFolderOperationCompleted Is Nothing) Then
                Me.UpdateWidgetFolderOperationCompleted = AddressOf Me.OnUpdateWidgetFolderOperationCompleted
            End If
            ' The argument order matches UpdateWidgetFolder's parameters.
            Me.InvokeAsync("UpdateWidgetFolder", New Object() {WidgetId, NewFolderName, cert}, Me.UpdateWidgetFolderOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateWidgetFolderOperationCompleted(ByVal arg As Object)
            ' Skips building the event arguments when there are no handlers.
            If (Not (Me.UpdateWidgetFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateWidgetFolderCompleted(Me, New UpdateWidgetFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWidgetSharesBySharedWith", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWidgetSharesBySharedWith(ByVal SharedWith As String, ByVal cert As String) As System.Data.DataSet
            ' Looks up shares by the SharedWith string alone, so no widget id is sent. The reply
            ' is a DataSet.
            Dim results() As Object = Me.Invoke("GetWidgetSharesBySharedWith", New Object() {SharedWith, cert})
            ' Nothing is returned if the service replies with no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetWidgetSharesBySharedWithAsync(ByVal SharedWith As String, ByVal cert As String)
            Me.GetWidgetSharesBySharedWithAsync(SharedWith, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetWidgetSharesBySharedWithAsync(ByVal SharedWith As String, ByVal cert As String, ByVal userState As Object)
            ' Caches the delegate on first use and reuses it for every later lookup.
            If (Me.GetWidgetSharesBySharedWithOperationCompleted Is Nothing) Then
                Me.GetWidgetSharesBySharedWithOperationCompleted = AddressOf Me.OnGetWidgetSharesBySharedWithOperationCompleted
            End If
            ' The completion result reaches GetWidgetSharesBySharedWithCompleted subscribers
            ' rather than the caller.
            Me.InvokeAsync("GetWidgetSharesBySharedWith", New Object() {SharedWith, cert}, Me.GetWidgetSharesBySharedWithOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetWidgetSharesBySharedWithOperationCompleted(ByVal arg As Object)
            ' Raises the completed event only when subscribed.
            If (Not (Me.GetWidgetSharesBySharedWithCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetWidgetSharesBySharedWithCompleted(Me, New GetWidgetSharesBySharedWithCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserRolesSharedWithWidget", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserRolesSharedWithWidget(ByVal WidgetId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Sends only the Integer WidgetId and cert. The roles come back in a DataSet.
            Dim results() As Object = Me.Invoke("GetUserRolesSharedWithWidget", New Object() {WidgetId, cert})
            ' Returns Nothing if no DataSet is sent back.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetUserRolesSharedWithWidgetAsync(ByVal WidgetId As Integer, ByVal cert As String)
            Me.GetUserRolesSharedWithWidgetAsync(WidgetId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetUserRolesSharedWithWidgetAsync(ByVal WidgetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Builds the delegate once per proxy.
            If (Me.GetUserRolesSharedWithWidgetOperationCompleted Is Nothing) Then
                Me.GetUserRolesSharedWithWidgetOperationCompleted = AddressOf Me.OnGetUserRolesSharedWithWidgetOperationCompleted
            End If
            ' WidgetId then cert, matching the synchronous GetUserRolesSharedWithWidget.
            Me.InvokeAsync("GetUserRolesSharedWithWidget", New Object() {WidgetId, cert}, Me.GetUserRolesSharedWithWidgetOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserRolesSharedWithWidgetOperationCompleted(ByVal arg As Object)
            ' Raises GetUserRolesSharedWithWidgetCompleted only when handlers exist.
            If (Not (Me.GetUserRolesSharedWithWidgetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserRolesSharedWithWidgetCompleted(Me, New GetUserRolesSharedWithWidgetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAllUsersWhoHaveAccessToWidget", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllUsersWhoHaveAccessToWidget(ByVal WidgetId As Integer, ByVal cert As String) As System.Data.DataSet
            ' A blocking call that returns the service's DataSet of users with access to the given
            ' widget id. It throws on a fault.
            Dim results() As Object = Me.Invoke("GetAllUsersWhoHaveAccessToWidget", New Object() {WidgetId, cert})
            ' Returns Nothing when the reply holds no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' This overload passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetAllUsersWhoHaveAccessToWidgetAsync(ByVal WidgetId As Integer, ByVal cert As String)
            Me.GetAllUsersWhoHaveAccessToWidgetAsync(WidgetId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the access lookup without blocking. The callback stored below decides how the
        ''' result reaches subscribers.
        ''' </summary>
        Public Overloads Sub GetAllUsersWhoHaveAccessToWidgetAsync(ByVal WidgetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Creates the callback delegate the first time and reuses it after that.
            If (Me.GetAllUsersWhoHaveAccessToWidgetOperationCompleted Is Nothing) Then
                Me.GetAllUsersWhoHaveAccessToWidgetOperationCompleted = AddressOf Me.OnGetAllUsersWhoHaveAccessToWidgetOperationCompleted
            End If
            ' WidgetId and cert are sent in the same order as in the synchronous
            ' GetAllUsersWhoHaveAccessToWidget.
            Me.InvokeAsync("GetAllUsersWhoHaveAccessToWidget", New Object() {WidgetId, cert}, Me.GetAllUsersWhoHaveAccessToWidgetOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
