' Part of a SOAP client proxy that calls a remote service over HTTP for grouped promotion items,
' comparable items, promotion notes and new-product records. Each operation has a blocking method
' that passes its arguments to the inherited Invoke and casts the first returned value to a
' DataSet or String. Most operations also have two asynchronous overloads that send the same call
' through InvokeAsync. Each of those keeps its completion callback in a delegate field created on
' first use; the callback wraps the base class's completion arguments in an operation-specific
' type and raises the matching Completed event. Every operation sends a cert string as its last
' argument.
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
        ''' The attribute makes this a document/literal, wrapped SOAP call: the request body is one
        ''' element named after the method, with one child element per parameter named after the VB
        ''' parameter. Renaming a parameter therefore changes the XML the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddAddtionalPromotionItemGrouped", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddAddtionalPromotionItemGrouped(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String) As System.Data.DataSet
            ' The string must exactly match this method's own name, spelling included, because
            ' Invoke uses it to find the method and read its SOAP attribute. The array must list
            ' the values in the same order as the parameters. The call blocks until the response
            ' arrives, and a SOAP fault is thrown here as an exception.
            Dim results() As Object = Me.Invoke("AddAddtionalPromotionItemGrouped", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert})
            ' Invoke returns the response's out values in an array, and element 0 is the return
            ' value. If the service sends no DataSet, the cast gives Nothing rather than failing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the state object. Callers who need to tell overlapping calls apart in
        ''' the Completed event should use the overload that takes userState.
        ''' </summary>
        Public Overloads Sub AddAddtionalPromotionItemGroupedAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String)
            Me.AddAddtionalPromotionItemGroupedAsync(sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once. The result arrives later only through the
        ''' AddAddtionalPromotionItemGroupedCompleted event, so subscribe to it before calling.
        ''' </summary>
        Public Overloads Sub AddAddtionalPromotionItemGroupedAsync(ByVal sRetailers As String, ByVal sItems As String, ByVal sStores As String, ByVal sAnalStart As String, ByVal sAnalEnd As String, ByVal sPromoStart As String, ByVal sPromoEnd As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created on the first asynchronous call and then reused, so repeated
            ' calls do not allocate a new callback each time.
            If (Me.AddAddtionalPromotionItemGroupedOperationCompleted Is Nothing) Then
                Me.AddAddtionalPromotionItemGroupedOperationCompleted = AddressOf Me.OnAddAddtionalPromotionItemGroupedOperationCompleted
            End If
            ' InvokeAsync keys the pending call by userState. The base class rejects a second
            ' outstanding call that uses the same state object, and that includes two calls that
            ' both pass Nothing.
            Me.InvokeAsync("AddAddtionalPromotionItemGrouped", New Object() {sRetailers, sItems, sStores, sAnalStart, sAnalEnd, sPromoStart, sPromoEnd, cert}, Me.AddAddtionalPromotionItemGroupedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class calls this when the call finishes, succeeds, fails or is cancelled, on
        ''' the context captured when InvokeAsync was called. In a UI application that is normally
        ''' the UI thread.
        ''' </summary>
        Private Sub OnAddAddtionalPromotionItemGroupedOperationCompleted(ByVal arg As Object)
            ' Tests the event's backing delegate, so when nothing is subscribed the result is
            ' dropped and no event-args object is built.
            If (Not (Me.AddAddtionalPromotionItemGroupedCompletedEvent) Is Nothing) Then
                ' The callback's parameter is typed Object, so the base class's
                ' InvokeCompletedEventArgs has to be cast back before its fields can be read.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are all forwarded. A handler must check
                ' Error and Cancelled before it reads the result, because the raw Results array is
                ' empty of a usable value when the call failed.
                RaiseEvent AddAddtionalPromotionItemGroupedCompleted(Me, New AddAddtionalPromotionItemGroupedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped literal binding. The child elements sReportId and cert take their names
        ''' from the parameters below.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchComparableItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FetchComparableItems(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Sends the report identifier and cert in that order. The sync and async paths use the
            ' same operation name, so both reach the same server method.
            Dim results() As Object = Me.Invoke("FetchComparableItems", New Object() {sReportId, cert})
            ' Gives Nothing when the response has no DataSet element. Callers should test for that
            ' before reading Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' A convenience overload with no state object. It goes through the same single completion
        ''' delegate as the full overload.
        ''' </summary>
        Public Overloads Sub FetchComparableItemsAsync(ByVal sReportId As String, ByVal cert As String)
            Me.FetchComparableItemsAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares the lazily created FetchComparableItemsOperationCompleted delegate with every
        ''' later call on this proxy instance.
        ''' </summary>
        Public Overloads Sub FetchComparableItemsAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.FetchComparableItemsOperationCompleted Is Nothing) Then
                Me.FetchComparableItemsOperationCompleted = AddressOf Me.OnFetchComparableItemsOperationCompleted
            End If
            ' Both arguments go in an Object array. Any value placed there must be serializable as
            ' the parameter's declared type, here String.
            Me.InvokeAsync("FetchComparableItems", New Object() {sReportId, cert}, Me.FetchComparableItemsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the typed event only after the async call has finished. It does nothing when no
        ''' handler is attached.
        ''' </summary>
        Private Sub OnFetchComparableItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchComparableItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is passed back unchanged, so a handler can match this completion to
                ' the call that started it.
                RaiseEvent FetchComparableItemsCompleted(Me, New FetchComparableItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the fetch operations, this one returns a String instead of a DataSet. The wire
        ''' format stays the same: document/literal, wrapped.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateExistingPromotionNotes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateExistingPromotionNotes(ByVal sReportId As String, ByVal sNotes As String, ByVal cert As String) As String
            ' The order must be report id, then notes, then cert. Swapping the notes and report id
            ' would still compile, because all three are Strings, but the server would store the
            ' wrong values.
            Dim results() As Object = Me.Invoke("UpdateExistingPromotionNotes", New Object() {sReportId, sNotes, cert})
            ' The service's reply string is returned as it arrives. Its meaning, such as a status
            ' or a message, is set by the server and is not read here.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Hands Nothing to the full overload as the state object.
        ''' </summary>
        Public Overloads Sub UpdateExistingPromotionNotesAsync(ByVal sReportId As String, ByVal sNotes As String, ByVal cert As String)
            Me.UpdateExistingPromotionNotesAsync(sReportId, sNotes, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The result is delivered through UpdateExistingPromotionNotesCompleted. Starting a second
        ''' update before the first finishes needs a different userState.
        ''' </summary>
        Public Overloads Sub UpdateExistingPromotionNotesAsync(ByVal sReportId As String, ByVal sNotes As String, ByVal cert As String, ByVal userState As Object)
            If (Me.UpdateExistingPromotionNotesOperationCompleted Is Nothing) Then
                Me.UpdateExistingPromotionNotesOperationCompleted = AddressOf Me.OnUpdateExistingPromotionNotesOperationCompleted
            End If
            ' Sends the same three-value array as the synchronous UpdateExistingPromotionNotes, in
            ' the same order.
            Me.InvokeAsync("UpdateExistingPromotionNotes", New Object() {sReportId, sNotes, cert}, Me.UpdateExistingPromotionNotesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per finished async update and turns the generic completion into
        ''' UpdateExistingPromotionNotesCompletedEventArgs.
        ''' </summary>
        Private Sub OnUpdateExistingPromotionNotesOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateExistingPromotionNotesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateExistingPromotionNotesCompleted(Me, New UpdateExistingPromotionNotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches the notes for one report. It pairs with UpdateExistingPromotionNotes, which
        ''' writes them through the same sReportId key.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FetchPromotionNotes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FetchPromotionNotes(ByVal sReportId As String, ByVal cert As String) As System.Data.DataSet
            ' Two arguments: the report identifier first, then cert.
            Dim results() As Object = Me.Invoke("FetchPromotionNotes", New Object() {sReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Overload with no state object. It forwards to the overload that takes one.
        ''' </summary>
        Public Overloads Sub FetchPromotionNotesAsync(ByVal sReportId As String, ByVal cert As String)
            Me.FetchPromotionNotesAsync(sReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Follows the same create-once delegate pattern as the other async starters in this class.
        ''' </summary>
        Public Overloads Sub FetchPromotionNotesAsync(ByVal sReportId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.FetchPromotionNotesOperationCompleted Is Nothing) Then
                Me.FetchPromotionNotesOperationCompleted = AddressOf Me.OnFetchPromotionNotesOperationCompleted
            End If
            ' The call goes on a background request, and the method returns before the server
            ' answers.
            Me.InvokeAsync("FetchPromotionNotes", New Object() {sReportId, cert}, Me.FetchPromotionNotesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the completion into a FetchPromotionNotesCompleted event, and only when a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnFetchPromotionNotesOperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchPromotionNotesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchPromotionNotesCompleted(Me, New FetchPromotionNotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation and CreateNewProductItems, CreateNewProductStores and
        ''' CreateNewProductMain each send separate pieces of new-product data. Each returns a
        ''' String from the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateNewProductRetailers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateNewProductRetailers(ByVal NewProdRetailer As String, ByVal NewProdRetailerNum As String, ByVal cert As String) As String
            ' Sends the retailer value, then its number value, then cert. The array order must
            ' follow the parameter list.
            Dim results() As Object = Me.Invoke("CreateNewProductRetailers", New Object() {NewProdRetailer, NewProdRetailerNum, cert})
            ' Returns whatever string the server sends. Nothing is returned if the element is
            ' absent.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub CreateNewProductRetailersAsync(ByVal NewProdRetailer As String, ByVal NewProdRetailerNum As String, ByVal cert As String)
            Me.CreateNewProductRetailersAsync(NewProdRetailer, NewProdRetailerNum, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each async operation has its own completion delegate field, so
        ''' CreateNewProductRetailersCompleted fires only for this operation.
        ''' </summary>
        Public Overloads Sub CreateNewProductRetailersAsync(ByVal NewProdRetailer As String, ByVal NewProdRetailerNum As String, ByVal cert As String, ByVal userState As Object)
            If (Me.CreateNewProductRetailersOperationCompleted Is Nothing) Then
                Me.CreateNewProductRetailersOperationCompleted = AddressOf Me.OnCreateNewProductRetailersOperationCompleted
            End If
            ' Posts the same three values as the synchronous call.
            Me.InvokeAsync("CreateNewProductRetailers", New Object() {NewProdRetailer, NewProdRetailerNum, cert}, Me.CreateNewProductRetailersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the base class's completion into CreateNewProductRetailersCompletedEventArgs and
        ''' raises the event if anyone is listening.
        ''' </summary>
        Private Sub OnCreateNewProductRetailersOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateNewProductRetailersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateNewProductRetailersCompleted(Me, New CreateNewProductRetailersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the new items and the items they replace as two separate strings. How each string
        ''' is laid out inside is up to the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateNewProductItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateNewProductItems(ByVal NewProdItems As String, ByVal ReplacedItems As String, ByVal cert As String) As String
            ' NewProdItems must come before ReplacedItems. Both are Strings, so swapping them
            ' would not be caught at compile time.
            Dim results() As Object = Me.Invoke("CreateNewProductItems", New Object() {NewProdItems, ReplacedItems, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorter overload. It supplies Nothing as the state object.
        ''' </summary>
        Public Overloads Sub CreateNewProductItemsAsync(ByVal NewProdItems As String, ByVal ReplacedItems As String, ByVal cert As String)
            Me.CreateNewProductItemsAsync(NewProdItems, ReplacedItems, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Results arrive through CreateNewProductItemsCompleted, on the context captured when this
        ''' method runs.
        ''' </summary>
        Public Overloads Sub CreateNewProductItemsAsync(ByVal NewProdItems As String, ByVal ReplacedItems As String, ByVal cert As String, ByVal userState As Object)
            If (Me.CreateNewProductItemsOperationCompleted Is Nothing) Then
                Me.CreateNewProductItemsOperationCompleted = AddressOf Me.OnCreateNewProductItemsOperationCompleted
            End If
            Me.InvokeAsync("CreateNewProductItems", New Object() {NewProdItems, ReplacedItems, cert}, Me.CreateNewProductItemsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards Results, Error, Cancelled and UserState into the operation-specific event
        ''' arguments.
        ''' </summary>
        Private Sub OnCreateNewProductItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateNewProductItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateNewProductItemsCompleted(Me, New CreateNewProductItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends only the store data and cert. It has the fewest arguments of the create
        ''' operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateNewProductStores", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateNewProductStores(ByVal NewProdStores As String, ByVal cert As String) As String
            ' A two-element array in parameter order.
            Dim results() As Object = Me.Invoke("CreateNewProductStores", New Object() {NewProdStores, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub CreateNewProductStoresAsync(ByVal NewProdStores As String, ByVal cert As String)
            Me.CreateNewProductStoresAsync(NewProdStores, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the completion delegate on first use, then starts the asynchronous request.
        ''' </summary>
        Public Overloads Sub CreateNewProductStoresAsync(ByVal NewProdStores As String, ByVal cert As String, ByVal userState As Object)
            If (Me.CreateNewProductStoresOperationCompleted Is Nothing) Then
                Me.CreateNewProductStoresOperationCompleted = AddressOf Me.OnCreateNewProductStoresOperationCompleted
            End If
            Me.InvokeAsync("CreateNewProductStores", New Object() {NewProdStores, cert}, Me.CreateNewProductStoresOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CreateNewProductStoresCompleted only if a handler is attached.
        ''' </summary>
        Private Sub OnCreateNewProductStoresOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateNewProductStoresCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateNewProductStoresCompleted(Me, New CreateNewProductStoresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the most arguments of the operations here. NewProdCost is the only non-String
        ''' parameter in the file and goes on the wire as an XML decimal. The dates are plain
        ''' Strings, so their format is not checked here; it is left to the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateNewProductMain", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateNewProductMain(ByVal NewProdName As String, ByVal NewProdDesc As String, ByVal NewProdStartDt As String, ByVal NewProdEndDt As String, ByVal NewProdStartAnalyzeDt As String, ByVal NewProdEndAnalyzeDt As String, ByVal NewProdType As String, ByVal NewProdCost As Decimal, ByVal Display As String, ByVal NewProdCreateDt As String, ByVal Shipments As String, ByVal cert As String) As String
            ' Twelve values in strict parameter order. Several neighbours are Strings, such as the
            ' start and end date pairs, so a misordered value would compile and go to the server
            ' unnoticed.
            Dim results() As Object = Me.Invoke("CreateNewProductMain", New Object() {NewProdName, NewProdDesc, NewProdStartDt, NewProdEndDt, NewProdStartAnalyzeDt, NewProdEndAnalyzeDt, NewProdType, NewProdCost, Display, NewProdCreateDt, Shipments, cert})
            ' The server's string reply is returned as-is.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards all twelve values plus Nothing as userState to the full overload.
        ''' </summary>
        Public Overloads Sub CreateNewProductMainAsync(ByVal NewProdName As String, ByVal NewProdDesc As String, ByVal NewProdStartDt As String, ByVal NewProdEndDt As String, ByVal NewProdStartAnalyzeDt As String, ByVal NewProdEndAnalyzeDt As String, ByVal NewProdType As String, ByVal NewProdCost As Decimal, ByVal Display As String, ByVal NewProdCreateDt As String, ByVal Shipments As String, ByVal cert As String)
            Me.CreateNewProductMainAsync(NewProdName, NewProdDesc, NewProdStartDt, NewProdEndDt, NewProdStartAnalyzeDt, NewProdEndAnalyzeDt, NewProdType, NewProdCost, Display, NewProdCreateDt, Shipments, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the same twelve values as CreateNewProductMain, plus a state object that is echoed
        ''' back in the Completed event.
        ''' </summary>
        Public Overloads Sub CreateNewProductMainAsync(ByVal NewProdName As String, ByVal NewProdDesc As String, ByVal NewProdStartDt As String, ByVal NewProdEndDt As String, ByVal NewProdStartAnalyzeDt As String, ByVal NewProdEndAnalyzeDt As String, ByVal NewProdType As String, ByVal NewProdCost As Decimal, ByVal Display As String, ByVal NewProdCreateDt As String, ByVal Shipments As String, ByVal cert As String, ByVal userState As Object)
            If (Me.CreateNewProductMainOperationCompleted Is Nothing) Then
                Me.CreateNewProductMainOperationCompleted = AddressOf Me.OnCreateNewProductMainOperationCompleted
            End If
            ' The array must match the synchronous method's order exactly, since both go to the
            ' same server operation.
            Me.InvokeAsync("CreateNewProductMain", New Object() {NewProdName, NewProdDesc, NewProdStartDt, NewProdEndDt, NewProdStartAnalyzeDt, NewProdEndAnalyzeDt, NewProdType, NewProdCost, Display, NewProdCreateDt, Shipments, cert}, Me.CreateNewProductMainOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CreateNewProductMainCompleted with the wrapped results once the request finishes.
        ''' </summary>
        Private Sub OnCreateNewProductMainOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateNewProductMainCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateNewProductMainCompleted(Me, New CreateNewProductMainCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A lookup that takes only cert and returns a DataSet, the same shape as the other
        ''' GetNewProduct operations below.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNewProductRetailers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewProductRetailers(ByVal cert As String) As System.Data.DataSet
            ' A single-element argument array holding just cert.
            Dim results() As Object = Me.Invoke("GetNewProductRetailers", New Object() {cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as the state object.
        ''' </summary>
        Public Overloads Sub GetNewProductRetailersAsync(ByVal cert As String)
            Me.GetNewProductRetailersAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate and then starts the call.
        ''' </summary>
        Public Overloads Sub GetNewProductRetailersAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetNewProductRetailersOperationCompleted Is Nothing) Then
                Me.GetNewProductRetailersOperationCompleted = AddressOf Me.OnGetNewProductRetailersOperationCompleted
            End If
            Me.InvokeAsync("GetNewProductRetailers", New Object() {cert}, Me.GetNewProductRetailersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the completion into GetNewProductRetailersCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetNewProductRetailersOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewProductRetailersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewProductRetailersCompleted(Me, New GetNewProductRetailersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A cert-only lookup returning a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNewProductItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewProductItems(ByVal cert As String) As System.Data.DataSet
            ' The operation name string must match this method's name for Invoke to find its SOAP
            ' settings.
            Dim results() As Object = Me.Invoke("GetNewProductItems", New Object() {cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetNewProductItemsAsync(ByVal cert As String)
            Me.GetNewProductItemsAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' GetNewProductItemsCompleted is where callers receive the DataSet.
        ''' </summary>
        Public Overloads Sub GetNewProductItemsAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetNewProductItemsOperationCompleted Is Nothing) Then
                Me.GetNewProductItemsOperationCompleted = AddressOf Me.OnGetNewProductItemsOperationCompleted
            End If
            Me.InvokeAsync("GetNewProductItems", New Object() {cert}, Me.GetNewProductItemsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Does nothing when no handler is subscribed, so a result that nobody listens for is
        ''' silently discarded.
        ''' </summary>
        Private Sub OnGetNewProductItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewProductItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewProductItemsCompleted(Me, New GetNewProductItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A cert-only lookup. Its result is cast to a DataSet like the other Get operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNewProductReplacementItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewProductReplacementItems(ByVal cert As String) As System.Data.DataSet
            ' Sends just cert under the GetNewProductReplacementItems operation name.
            Dim results() As Object = Me.Invoke("GetNewProductReplacementItems", New Object() {cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetNewProductReplacementItemsAsync(ByVal cert As String)
            Me.GetNewProductReplacementItemsAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own completion delegate field, separate from GetNewProductItems, so the two
        ''' lookups can run side by side.
        ''' </summary>
        Public Overloads Sub GetNewProductReplacementItemsAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetNewProductReplacementItemsOperationCompleted Is Nothing) Then
                Me.GetNewProductReplacementItemsOperationCompleted = AddressOf Me.OnGetNewProductReplacementItemsOperationCompleted
            End If
            Me.InvokeAsync("GetNewProductReplacementItems", New Object() {cert}, Me.GetNewProductReplacementItemsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetNewProductReplacementItemsCompleted with the forwarded result, error,
        ''' cancellation flag and state.
        ''' </summary>
        Private Sub OnGetNewProductReplacementItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewProductReplacementItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewProductReplacementItemsCompleted(Me, New GetNewProductReplacementItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A cert-only lookup. The DataSet's tables and columns are decided by the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNewProductItemBrandsCategories", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewProductItemBrandsCategories(ByVal cert As String) As System.Data.DataSet
            ' One argument, cert, under the GetNewProductItemBrandsCategories operation name.
            Dim results() As Object = Me.Invoke("GetNewProductItemBrandsCategories", New Object() {cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetNewProductItemBrandsCategoriesAsync(ByVal cert As String)
            Me.GetNewProductItemBrandsCategoriesAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the callback once per proxy instance, then posts the request.
        ''' </summary>
        Public Overloads Sub GetNewProductItemBrandsCategoriesAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetNewProductItemBrandsCategoriesOperationCompleted Is Nothing) Then
                Me.GetNewProductItemBrandsCategoriesOperationCompleted = AddressOf Me.OnGetNewProductItemBrandsCategoriesOperationCompleted
            End If
            Me.InvokeAsync("GetNewProductItemBrandsCategories", New Object() {cert}, Me.GetNewProductItemBrandsCategoriesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the completion into GetNewProductItemBrandsCategoriesCompletedEventArgs and
        ''' raises it if anyone is subscribed.
        ''' </summary>
        Private Sub OnGetNewProductItemBrandsCategoriesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewProductItemBrandsCategoriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewProductItemBrandsCategoriesCompleted(Me, New GetNewProductItemBrandsCategoriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A cert-only store lookup returning a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNewProductStores", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewProductStores(ByVal cert As String) As System.Data.DataSet
            ' Blocks the calling thread until the DataSet arrives or a fault is thrown.
            Dim results() As Object = Me.Invoke("GetNewProductStores", New Object() {cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetNewProductStoresAsync(ByVal cert As String)
            Me.GetNewProductStoresAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Results come back through GetNewProductStoresCompleted.
        ''' </summary>
        Public Overloads Sub GetNewProductStoresAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetNewProductStoresOperationCompleted Is Nothing) Then
                Me.GetNewProductStoresOperationCompleted = AddressOf Me.OnGetNewProductStoresOperationCompleted
            End If
            Me.InvokeAsync("GetNewProductStores", New Object() {cert}, Me.GetNewProductStoresOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the typed event when the store lookup finishes.
        ''' </summary>
        Private Sub OnGetNewProductStoresOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewProductStoresCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewProductStoresCompleted(Me, New GetNewProductStoresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Offered here only as a blocking call; this file defines no asynchronous overload or
        ''' Completed event for it. Like the other lookups, it sends only cert.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNewProductStoreStateRegDMA", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewProductStoreStateRegDMA(ByVal cert As String) As System.Data.DataSet
            ' Invoke finds the operation by this exact name and returns the reply body's values in
            ' an array. Element 0 is cast to a DataSet on the next line.
            Dim results() As Object = Me.Invoke("GetNewProductStoreStateRegDMA", New Object() {cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
    End Class
    
End Namespace
