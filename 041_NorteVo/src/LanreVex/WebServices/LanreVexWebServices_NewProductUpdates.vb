' Wraps a set of remote SOAP operations for reading, updating, inserting and deleting new-product
' and replaced-product records, exposing each as an ordinary method on a SoapHttpClientProtocol
' subclass. Each operation follows one pattern: a blocking function packs its arguments into an
' object array, calls Invoke and casts the first result, while an Async overload pair forwards to
' InvokeAsync and a private handler turns the completion data into a typed Completed event. The
' callback delegate for each operation is created on first async use and kept in a class field for
' later calls. Every operation except AddAddtionalNewProductItem takes sReportId and cert as its
' last two arguments, in that order.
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
        ''' The attribute fixes the SOAPAction header and the request and response element
        ''' namespaces; Literal with Wrapped style means the parameters travel as child elements of
        ''' a wrapper named after the method, so renaming a parameter changes the XML the server
        ''' receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExistingNewProductItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExistingNewProductItems(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Invoke finds this method's SOAP metadata by the name string, so the string must
            ' match the method name exactly, and the array must list the parameters in declaration
            ' order. A SOAP fault from the server surfaces here as an exception rather than a
            ' return value.
            Dim results() As Object = Me.Invoke("GetExistingNewProductItems", New Object() {sReportId, cert})
            ' The return value comes back as element zero of the results array; if the server
            ' returns nothing for it, the cast yields Nothing and callers must check before
            ' reading tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as the user state, so the completion event
        ''' carries no caller token and the call can't be told apart from other pending calls of the
        ''' same operation.
        ''' </summary>
        Public Overloads Sub GetExistingNewProductItemsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.GetExistingNewProductItemsAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' A non-null userState is handed back in the completion event and also identifies the
        ''' pending call to the base class, for example when calling CancelAsync, so it should be
        ''' unique among calls still in flight.
        ''' </summary>
        Public Overloads Sub GetExistingNewProductItemsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is built only once and then reused, so repeated async calls don't
            ' allocate a new callback each time.
            If (Me.GetExistingNewProductItemsOperationCompleted Is Nothing) Then
                Me.GetExistingNewProductItemsOperationCompleted = AddressOf Me.OnGetExistingNewProductItemsOperationCompleted
            End If
            ' InvokeAsync returns at once; the result later reaches
            ' OnGetExistingNewProductItemsOperationCompleted through the stored delegate, usually
            ' on the synchronization context that was current when this call began.
            Me.InvokeAsync("GetExistingNewProductItems", New Object() {sReportId, cert}, Me.GetExistingNewProductItemsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous GetExistingNewProductItems call finishes, whether it
        ''' succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnGetExistingNewProductItemsOperationCompleted(ByVal arg As Object)
            ' GetExistingNewProductItemsCompletedEvent is the backing field of the
            ' GetExistingNewProductItemsCompleted event; when no handler is attached the result,
            ' including any error, is silently dropped.
            If (Not (Me.GetExistingNewProductItemsCompletedEvent) Is Nothing) Then
                ' The base class always passes InvokeCompletedEventArgs through the callback's
                ' Object parameter, so this cast only restores the type.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the typed event args,
                ' which let the handler read the returned DataSet without casting.
                RaiseEvent GetExistingNewProductItemsCompleted(Me, New GetExistingNewProductItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same binding rules as the other operations here; the action string must stay in step
        ''' with the server's contract.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExistingReplacedProductItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExistingReplacedProductItems(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Argument order sReportId then cert must match the parameter order for Invoke to
            ' serialize them correctly.
            Dim results() As Object = Me.Invoke("GetExistingReplacedProductItems", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as the user state, like the other two-argument async overloads.
        ''' </summary>
        Public Overloads Sub GetExistingReplacedProductItemsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.GetExistingReplacedProductItemsAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates and caches the completion delegate on first use, then starts the non-blocking
        ''' call with the caller's userState.
        ''' </summary>
        Public Overloads Sub GetExistingReplacedProductItemsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetExistingReplacedProductItemsOperationCompleted Is Nothing) Then
                Me.GetExistingReplacedProductItemsOperationCompleted = AddressOf Me.OnGetExistingReplacedProductItemsOperationCompleted
            End If
            Me.InvokeAsync("GetExistingReplacedProductItems", New Object() {sReportId, cert}, Me.GetExistingReplacedProductItemsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetExistingReplacedProductItems; raises
        ''' GetExistingReplacedProductItemsCompleted only when a subscriber exists.
        ''' </summary>
        Private Sub OnGetExistingReplacedProductItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExistingReplacedProductItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExistingReplacedProductItemsCompleted(Me, New GetExistingReplacedProductItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Read operation returning a DataSet, bound with the same document-literal wrapped style
        ''' as its neighbours.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExistingNewProductDetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExistingNewProductDetails(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' The server receives the report id and cert string unchanged; no checking is done on
            ' the client side.
            Dim results() As Object = Me.Invoke("GetExistingNewProductDetails", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts the call without a user state; the event handler gets Nothing in UserState.
        ''' </summary>
        Public Overloads Sub GetExistingNewProductDetailsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.GetExistingNewProductDetailsAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The cached delegate field is shared by all async calls of this operation on this
        ''' instance.
        ''' </summary>
        Public Overloads Sub GetExistingNewProductDetailsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetExistingNewProductDetailsOperationCompleted Is Nothing) Then
                Me.GetExistingNewProductDetailsOperationCompleted = AddressOf Me.OnGetExistingNewProductDetailsOperationCompleted
            End If
            Me.InvokeAsync("GetExistingNewProductDetails", New Object() {sReportId, cert}, Me.GetExistingNewProductDetailsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards completion of GetExistingNewProductDetails to its typed event when a handler is
        ''' attached, otherwise does nothing.
        ''' </summary>
        Private Sub OnGetExistingNewProductDetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExistingNewProductDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExistingNewProductDetailsCompleted(Me, New GetExistingNewProductDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the widest argument list in this file; dates are passed as strings, so their
        ''' format is left entirely to the caller and the server, while the cost travels as a
        ''' Decimal.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateExistingNewProductMain", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateExistingNewProductMain(ByVal NewProdName As String, ByVal NewProdDesc As String, ByVal NewProdStartDt As String, ByVal NewProdEndDt As String, ByVal NewProdStartAnalyzeDt As String, ByVal NewProdEndAnalyzeDt As String, ByVal NewProdType As String, ByVal NewProdCost As Decimal, ByVal ModifyDt As String, ByVal Display As String, ByVal Shipments As String, ByVal sReportId As String, ByVal cert As String) As String
            ' Thirteen values are packed in declaration order; adding, removing or reordering a
            ' parameter needs the array changed the same way, or values land in the wrong SOAP
            ' elements.
            Dim results() As Object = Me.Invoke("UpdateExistingNewProductMain", New Object() {NewProdName, NewProdDesc, NewProdStartDt, NewProdEndDt, NewProdStartAnalyzeDt, NewProdEndAnalyzeDt, NewProdType, NewProdCost, ModifyDt, Display, Shipments, sReportId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards all thirteen values unchanged plus Nothing as the user state.
        ''' </summary>
        Public Overloads Sub UpdateExistingNewProductMainAsync(ByVal NewProdName As String, ByVal NewProdDesc As String, ByVal NewProdStartDt As String, ByVal NewProdEndDt As String, ByVal NewProdStartAnalyzeDt As String, ByVal NewProdEndAnalyzeDt As String, ByVal NewProdType As String, ByVal NewProdCost As Decimal, ByVal ModifyDt As String, ByVal Display As String, ByVal Shipments As String, ByVal sReportId As String, ByVal cert As String)
            Me.UpdateExistingNewProductMainAsync(NewProdName, NewProdDesc, NewProdStartDt, NewProdEndDt, NewProdStartAnalyzeDt, NewProdEndAnalyzeDt, NewProdType, NewProdCost, ModifyDt, Display, Shipments, sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same parameter list as the synchronous form with userState appended as the fourteenth
        ''' value.
        ''' </summary>
        Public Overloads Sub UpdateExistingNewProductMainAsync(ByVal NewProdName As String, ByVal NewProdDesc As String, ByVal NewProdStartDt As String, ByVal NewProdEndDt As String, ByVal NewProdStartAnalyzeDt As String, ByVal NewProdEndAnalyzeDt As String, ByVal NewProdType As String, ByVal NewProdCost As Decimal, ByVal ModifyDt As String, ByVal Display As String, ByVal Shipments As String, ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.UpdateExistingNewProductMainOperationCompleted Is Nothing) Then
                Me.UpdateExistingNewProductMainOperationCompleted = AddressOf Me.OnUpdateExistingNewProductMainOperationCompleted
            End If
            ' The array here must mirror the one in the synchronous method; userState is passed
            ' separately and never sent to the server.
            Me.InvokeAsync("UpdateExistingNewProductMain", New Object() {NewProdName, NewProdDesc, NewProdStartDt, NewProdEndDt, NewProdStartAnalyzeDt, NewProdEndAnalyzeDt, NewProdType, NewProdCost, ModifyDt, Display, Shipments, sReportId, cert}, Me.UpdateExistingNewProductMainOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completion data of UpdateExistingNewProductMain, whose result is a String, in
        ''' its typed event args.
        ''' </summary>
        Private Sub OnUpdateExistingNewProductMainOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateExistingNewProductMainCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateExistingNewProductMainCompleted(Me, New UpdateExistingNewProductMainCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Updates a single display value for the report identified by sReportId and returns the
        ''' server's String reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateDisplayFieldNewProductMain", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDisplayFieldNewProductMain(ByVal sDisplay As String, ByVal sReportId As String, ByVal cert As String) As String
            ' Three values are sent: the display text first, then the report id and cert.
            Dim results() As Object = Me.Invoke("UpdateDisplayFieldNewProductMain", New Object() {sDisplay, sReportId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorter overload for callers that don't need to correlate the completion event.
        ''' </summary>
        Public Overloads Sub UpdateDisplayFieldNewProductMainAsync(ByVal sDisplay As String, ByVal sReportId As String, ByVal cert As String)
            Me.UpdateDisplayFieldNewProductMainAsync(sDisplay, sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily assigns the completion delegate, then queues the request without blocking the
        ''' caller.
        ''' </summary>
        Public Overloads Sub UpdateDisplayFieldNewProductMainAsync(ByVal sDisplay As String, ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.UpdateDisplayFieldNewProductMainOperationCompleted Is Nothing) Then
                Me.UpdateDisplayFieldNewProductMainOperationCompleted = AddressOf Me.OnUpdateDisplayFieldNewProductMainOperationCompleted
            End If
            Me.InvokeAsync("UpdateDisplayFieldNewProductMain", New Object() {sDisplay, sReportId, cert}, Me.UpdateDisplayFieldNewProductMainOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises UpdateDisplayFieldNewProductMainCompleted only when at least one handler is
        ''' subscribed.
        ''' </summary>
        Private Sub OnUpdateDisplayFieldNewProductMainOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateDisplayFieldNewProductMainCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateDisplayFieldNewProductMainCompleted(Me, New UpdateDisplayFieldNewProductMainCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a retailer name and number for a report and returns the server's String reply;
        ''' both values are strings, so any numeric form of the number is up to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertNewProductModifiedRetailer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertNewProductModifiedRetailer(ByVal NewProdRetailer As String, ByVal NewProdRetailerNum As String, ByVal sReportId As String, ByVal cert As String) As String
            ' The retailer values come before sReportId and cert, matching the declared parameter
            ' order.
            Dim results() As Object = Me.Invoke("InsertNewProductModifiedRetailer", New Object() {NewProdRetailer, NewProdRetailerNum, sReportId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state to the full async overload.
        ''' </summary>
        Public Overloads Sub InsertNewProductModifiedRetailerAsync(ByVal NewProdRetailer As String, ByVal NewProdRetailerNum As String, ByVal sReportId As String, ByVal cert As String)
            Me.InsertNewProductModifiedRetailerAsync(NewProdRetailer, NewProdRetailerNum, sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same delegate instance is reused across calls once assigned.
        ''' </summary>
        Public Overloads Sub InsertNewProductModifiedRetailerAsync(ByVal NewProdRetailer As String, ByVal NewProdRetailerNum As String, ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.InsertNewProductModifiedRetailerOperationCompleted Is Nothing) Then
                Me.InsertNewProductModifiedRetailerOperationCompleted = AddressOf Me.OnInsertNewProductModifiedRetailerOperationCompleted
            End If
            Me.InvokeAsync("InsertNewProductModifiedRetailer", New Object() {NewProdRetailer, NewProdRetailerNum, sReportId, cert}, Me.InsertNewProductModifiedRetailerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for InsertNewProductModifiedRetailer; an Error in the completion data
        ''' is passed to the handler, not thrown here.
        ''' </summary>
        Private Sub OnInsertNewProductModifiedRetailerOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertNewProductModifiedRetailerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertNewProductModifiedRetailerCompleted(Me, New InsertNewProductModifiedRetailerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Mirrors the retailer insert but carries an item name and item number.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertNewProductModifiedItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertNewProductModifiedItem(ByVal NewProdItem As String, ByVal NewProdItemNum As String, ByVal sReportId As String, ByVal cert As String) As String
            ' Four values in declaration order; the String result is taken from the first slot of
            ' the results.
            Dim results() As Object = Me.Invoke("InsertNewProductModifiedItem", New Object() {NewProdItem, NewProdItemNum, sReportId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards to the full overload with no user state.
        ''' </summary>
        Public Overloads Sub InsertNewProductModifiedItemAsync(ByVal NewProdItem As String, ByVal NewProdItemNum As String, ByVal sReportId As String, ByVal cert As String)
            Me.InsertNewProductModifiedItemAsync(NewProdItem, NewProdItemNum, sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Builds the callback on first use and starts the non-blocking request.
        ''' </summary>
        Public Overloads Sub InsertNewProductModifiedItemAsync(ByVal NewProdItem As String, ByVal NewProdItemNum As String, ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.InsertNewProductModifiedItemOperationCompleted Is Nothing) Then
                Me.InsertNewProductModifiedItemOperationCompleted = AddressOf Me.OnInsertNewProductModifiedItemOperationCompleted
            End If
            Me.InvokeAsync("InsertNewProductModifiedItem", New Object() {NewProdItem, NewProdItemNum, sReportId, cert}, Me.InsertNewProductModifiedItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the completion data of InsertNewProductModifiedItem into its typed event when a
        ''' listener is attached.
        ''' </summary>
        Private Sub OnInsertNewProductModifiedItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertNewProductModifiedItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertNewProductModifiedItemCompleted(Me, New InsertNewProductModifiedItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one replaced-item value for the report and returns a String reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateReplacedProductItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateReplacedProductItem(ByVal ReplacedProdItem As String, ByVal sReportId As String, ByVal cert As String) As String
            ' The replaced item is the first of the three values sent.
            Dim results() As Object = Me.Invoke("UpdateReplacedProductItem", New Object() {ReplacedProdItem, sReportId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without a user state, forwarding Nothing.
        ''' </summary>
        Public Overloads Sub UpdateReplacedProductItemAsync(ByVal ReplacedProdItem As String, ByVal sReportId As String, ByVal cert As String)
            Me.UpdateReplacedProductItemAsync(ReplacedProdItem, sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate before the first asynchronous call of this operation.
        ''' </summary>
        Public Overloads Sub UpdateReplacedProductItemAsync(ByVal ReplacedProdItem As String, ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.UpdateReplacedProductItemOperationCompleted Is Nothing) Then
                Me.UpdateReplacedProductItemOperationCompleted = AddressOf Me.OnUpdateReplacedProductItemOperationCompleted
            End If
            Me.InvokeAsync("UpdateReplacedProductItem", New Object() {ReplacedProdItem, sReportId, cert}, Me.UpdateReplacedProductItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises UpdateReplacedProductItemCompleted only if subscribed; cancellation is reported
        ''' through the Cancelled flag.
        ''' </summary>
        Private Sub OnUpdateReplacedProductItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateReplacedProductItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateReplacedProductItemCompleted(Me, New UpdateReplacedProductItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a single store value for the report and returns the server's String reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertNewProductModifiedStore", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertNewProductModifiedStore(ByVal NewProdStore As String, ByVal sReportId As String, ByVal cert As String) As String
            ' Store value first, then sReportId and cert, as the parameters are declared.
            Dim results() As Object = Me.Invoke("InsertNewProductModifiedStore", New Object() {NewProdStore, sReportId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing so the completion event's UserState is empty.
        ''' </summary>
        Public Overloads Sub InsertNewProductModifiedStoreAsync(ByVal NewProdStore As String, ByVal sReportId As String, ByVal cert As String)
            Me.InsertNewProductModifiedStoreAsync(NewProdStore, sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses the cached callback delegate once created.
        ''' </summary>
        Public Overloads Sub InsertNewProductModifiedStoreAsync(ByVal NewProdStore As String, ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.InsertNewProductModifiedStoreOperationCompleted Is Nothing) Then
                Me.InsertNewProductModifiedStoreOperationCompleted = AddressOf Me.OnInsertNewProductModifiedStoreOperationCompleted
            End If
            Me.InvokeAsync("InsertNewProductModifiedStore", New Object() {NewProdStore, sReportId, cert}, Me.InsertNewProductModifiedStoreOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for InsertNewProductModifiedStore, forwarding results, error, cancel
        ''' flag and user state unchanged.
        ''' </summary>
        Private Sub OnInsertNewProductModifiedStoreOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertNewProductModifiedStoreCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertNewProductModifiedStoreCompleted(Me, New InsertNewProductModifiedStoreCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the update calls, these delete operations return a DataSet rather than a String;
        ''' its content is whatever the server sends back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteNewProductChildTables", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteNewProductChildTables(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Only the report id and cert are sent, so the server decides the scope of the delete
            ' from the report id alone.
            Dim results() As Object = Me.Invoke("DeleteNewProductChildTables", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts the delete without a user state.
        ''' </summary>
        Public Overloads Sub DeleteNewProductChildTablesAsync(ByVal sReportId As String, ByVal cert As String)
            Me.DeleteNewProductChildTablesAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Assigns the completion delegate on first use and queues the request.
        ''' </summary>
        Public Overloads Sub DeleteNewProductChildTablesAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.DeleteNewProductChildTablesOperationCompleted Is Nothing) Then
                Me.DeleteNewProductChildTablesOperationCompleted = AddressOf Me.OnDeleteNewProductChildTablesOperationCompleted
            End If
            Me.InvokeAsync("DeleteNewProductChildTables", New Object() {sReportId, cert}, Me.DeleteNewProductChildTablesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DeleteNewProductChildTablesCompleted when a handler exists; otherwise the outcome
        ''' of the delete, including any error, is not reported.
        ''' </summary>
        Private Sub OnDeleteNewProductChildTablesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteNewProductChildTablesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteNewProductChildTablesCompleted(Me, New DeleteNewProductChildTablesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Another report-scoped delete returning a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteNewProductComparableItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteNewProductComparableItems(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' The DataSet result, possibly Nothing, comes from the first slot of the results
            ' array.
            Dim results() As Object = Me.Invoke("DeleteNewProductComparableItems", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Convenience overload passing Nothing as the user state.
        ''' </summary>
        Public Overloads Sub DeleteNewProductComparableItemsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.DeleteNewProductComparableItemsAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy delegate creation followed by the non-blocking call.
        ''' </summary>
        Public Overloads Sub DeleteNewProductComparableItemsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.DeleteNewProductComparableItemsOperationCompleted Is Nothing) Then
                Me.DeleteNewProductComparableItemsOperationCompleted = AddressOf Me.OnDeleteNewProductComparableItemsOperationCompleted
            End If
            Me.InvokeAsync("DeleteNewProductComparableItems", New Object() {sReportId, cert}, Me.DeleteNewProductComparableItemsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards completion of DeleteNewProductComparableItems to its typed event when
        ''' subscribed.
        ''' </summary>
        Private Sub OnDeleteNewProductComparableItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteNewProductComparableItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteNewProductComparableItemsCompleted(Me, New DeleteNewProductComparableItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Deletes by report id and returns a DataSet; the proxy itself imposes no order among the
        ''' delete calls, so any order the data needs is the caller's responsibility.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteNewProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteNewProduct(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Sends the report id and cert in declared order and casts the first result.
            Dim results() As Object = Me.Invoke("DeleteNewProduct", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards to the full async overload with Nothing.
        ''' </summary>
        Public Overloads Sub DeleteNewProductAsync(ByVal sReportId As String, ByVal cert As String)
            Me.DeleteNewProductAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the callback and starts the delete without waiting for it.
        ''' </summary>
        Public Overloads Sub DeleteNewProductAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.DeleteNewProductOperationCompleted Is Nothing) Then
                Me.DeleteNewProductOperationCompleted = AddressOf Me.OnDeleteNewProductOperationCompleted
            End If
            Me.InvokeAsync("DeleteNewProduct", New Object() {sReportId, cert}, Me.DeleteNewProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DeleteNewProductCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnDeleteNewProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteNewProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteNewProductCompleted(Me, New DeleteNewProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Differs from the other operations: it takes no report id, only lists of retailers, items
        ''' and stores as strings together with analysis and promotion start and end dates, and cert
        ''' comes last.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddAddtionalNewProductItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddAddtionalNewProductItem(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String) As System.Data.DataSet
            ' Eight values are sent in declaration order; the two date pairs follow the three
            ' lists, so swapping analysis and promotion dates here would go unnoticed by the
            ' client.
            Dim results() As Object = Me.Invoke("AddAddtionalNewProductItem", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Async form with the same eight parameters as the blocking call.
        ''' </summary>
        Public Overloads Sub AddAddtionalNewProductItemAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String)
            ' Forwards to the overload that takes a user state, passing Nothing, so completion
            ' can't be matched to a caller token.
            Me.AddAddtionalNewProductItemAsync(sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert, Nothing)
        End Sub
        
    End Class
    
End Namespace
