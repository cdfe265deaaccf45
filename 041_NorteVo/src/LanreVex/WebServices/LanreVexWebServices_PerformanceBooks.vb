' Client-side calls to a SOAP web service that manages performance books and their reports:
' creating, renaming, deleting, finding by path, and reading or writing their files. Each
' operation has a blocking method that sends the request through the base class's Invoke and
' returns the first result. Each also has two async overloads that queue the same request through
' InvokeAsync. A per-operation callback field, created on first use, routes the async completion
' into a private handler, which turns the base class's InvokeCompletedEventArgs into an
' operation-specific event. Async calls find their SOAP metadata by the string name of the
' matching blocking method, so that name and its attribute must stay in step.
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
        ''' Completion callback for the async CreatePerformanceBook call. The base class calls it
        ''' with an InvokeCompletedEventArgs once a response, a fault or a cancellation arrives. The
        ''' call is posted through the synchronization context captured when the request was queued,
        ''' so UI subscribers run on their own thread.
        ''' </summary>
        Private Sub OnCreatePerformanceBookOperationCompleted(ByVal arg As Object)
            ' Reading the event's backing field skips building the argument object when nothing is
            ' subscribed. Not applies to the whole Is test, so the body runs only when a handler
            ' is attached.
            If (Not (Me.CreatePerformanceBookCompletedEvent) Is Nothing) Then
                ' The callback signature only supplies Object, so this cast relies on the base
                ' class passing InvokeCompletedEventArgs; any other type would throw
                ' InvalidCastException here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' All four values go through unchanged, so handlers can tell success, fault and
                ' cancellation apart and match the reply to its call by UserState. Results is only
                ' meaningful when Error is Nothing and Cancelled is False.
                RaiseEvent CreatePerformanceBookCompleted(Me, New CreatePerformanceBookCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The first attribute argument is the SOAPAction header. Literal use with Wrapped style
        ''' puts the parameters inside one element named after the operation, and each parameter
        ''' becomes a child element named after the VB parameter, so renaming PBId, Name,
        ''' Description or cert changes the message on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePerformanceBookAttributes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatePerformanceBookAttributes(ByVal PBId As Integer, ByVal Name As String, ByVal Description As String, ByVal cert As String) As String
            ' Invoke blocks until the reply arrives and raises SoapException for a server fault or
            ' WebException for a transport failure. Values are serialized by position, so the
            ' array order must match the parameter order declared on this method.
            Dim results() As Object = Me.Invoke("UpdatePerformanceBookAttributes", New Object() {PBId, Name, Description, cert})
            ' Element 0 holds the operation's return value; a nil result element comes back as
            ' Nothing, so callers should not assume a non-empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the update with no user state. Handlers then cannot tell concurrent calls apart,
        ''' so callers running several updates at once should use the overload that takes userState.
        ''' </summary>
        Public Overloads Sub UpdatePerformanceBookAttributesAsync(ByVal PBId As Integer, ByVal Name As String, ByVal Description As String, ByVal cert As String)
            Me.UpdatePerformanceBookAttributesAsync(PBId, Name, Description, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns immediately; the outcome arrives later through
        ''' UpdatePerformanceBookAttributesCompleted. userState is handed back in the event args and
        ''' is also the key CancelAsync uses to cancel this particular call.
        ''' </summary>
        Public Overloads Sub UpdatePerformanceBookAttributesAsync(ByVal PBId As Integer, ByVal Name As String, ByVal Description As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is built on first use and cached in the field, so later async calls on
            ' the same proxy instance reuse it instead of creating a new one each time.
            If (Me.UpdatePerformanceBookAttributesOperationCompleted Is Nothing) Then
                Me.UpdatePerformanceBookAttributesOperationCompleted = AddressOf Me.OnUpdatePerformanceBookAttributesOperationCompleted
            End If
            ' InvokeAsync looks up the SOAP metadata by this string, so it must equal the blocking
            ' method's name exactly. The argument array mirrors the blocking call so that both
            ' paths send the same message.
            Me.InvokeAsync("UpdatePerformanceBookAttributes", New Object() {PBId, Name, Description, cert}, Me.UpdatePerformanceBookAttributesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the raw completion data into UpdatePerformanceBookAttributesCompletedEventArgs
        ''' for subscribers, following the same steps as every other handler in this class.
        ''' </summary>
        Private Sub OnUpdatePerformanceBookAttributesOperationCompleted(ByVal arg As Object)
            ' Skipped when no handler is attached; the server call has still completed, and its
            ' result is simply dropped.
            If (Not (Me.UpdatePerformanceBookAttributesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdatePerformanceBookAttributesCompleted(Me, New UpdatePerformanceBookAttributesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Removes a performance book by its integer id. The server's string reply is returned
        ''' untouched, so the caller must interpret whatever status text it carries.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePerformanceBook", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletePerformanceBook(ByVal PerformanceBookId As Integer, ByVal cert As String) As String
            ' Only the id and cert travel in the request, in that order, as child elements
            ' PerformanceBookId and cert.
            Dim results() As Object = Me.Invoke("DeletePerformanceBook", New Object() {PerformanceBookId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Blocking-free variant without user state; a handler sees Nothing as UserState for calls
        ''' started here.
        ''' </summary>
        Public Overloads Sub DeletePerformanceBookAsync(ByVal PerformanceBookId As Integer, ByVal cert As String)
            Me.DeletePerformanceBookAsync(PerformanceBookId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState given here is the value a DeletePerformanceBookCompleted handler uses to
        ''' recognise this deletion among several pending ones.
        ''' </summary>
        Public Overloads Sub DeletePerformanceBookAsync(ByVal PerformanceBookId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The callback is cached per proxy instance, so it is created once no matter how many
            ' deletions are queued.
            If (Me.DeletePerformanceBookOperationCompleted Is Nothing) Then
                Me.DeletePerformanceBookOperationCompleted = AddressOf Me.OnDeletePerformanceBookOperationCompleted
            End If
            ' Same SOAP operation name and argument order as the blocking DeletePerformanceBook,
            ' so both paths produce identical requests.
            Me.InvokeAsync("DeletePerformanceBook", New Object() {PerformanceBookId, cert}, Me.DeletePerformanceBookOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers deletion results to DeletePerformanceBookCompleted subscribers, carrying any
        ''' fault in Error rather than throwing it.
        ''' </summary>
        Private Sub OnDeletePerformanceBookOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeletePerformanceBookCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeletePerformanceBookCompleted(Me, New DeletePerformanceBookCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches a book's name by id; the return is the raw string from the response, and a nil
        ''' element becomes Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPerformanceBookName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPerformanceBookName(ByVal PerformanceBookId As Integer, ByVal cert As String) As String
            ' Blocks the calling thread until the reply arrives; on a UI thread, the async
            ' overloads below avoid freezing the interface.
            Dim results() As Object = Me.Invoke("GetPerformanceBookName", New Object() {PerformanceBookId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the name lookup with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetPerformanceBookNameAsync(ByVal PerformanceBookId As Integer, ByVal cert As String)
            Me.GetPerformanceBookNameAsync(PerformanceBookId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The name arrives through GetPerformanceBookNameCompleted with this userState attached,
        ''' so callers can match replies to requests.
        ''' </summary>
        Public Overloads Sub GetPerformanceBookNameAsync(ByVal PerformanceBookId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Cached on first use; later lookups reuse the same delegate.
            If (Me.GetPerformanceBookNameOperationCompleted Is Nothing) Then
                Me.GetPerformanceBookNameOperationCompleted = AddressOf Me.OnGetPerformanceBookNameOperationCompleted
            End If
            ' The operation name string must stay identical to the blocking method's name for the
            ' metadata lookup to succeed.
            Me.InvokeAsync("GetPerformanceBookName", New Object() {PerformanceBookId, cert}, Me.GetPerformanceBookNameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the base class's completion data into GetPerformanceBookNameCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetPerformanceBookNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPerformanceBookNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPerformanceBookNameCompleted(Me, New GetPerformanceBookNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up a performance book by a path string instead of an id. The id comes back as a
        ''' String, so callers needing the Integer taken by DeletePerformanceBook or
        ''' ReadPerformanceBookTabFile must convert it themselves; for example, a reply of "42"
        ''' parses to 42, while Nothing or non-numeric text fails to parse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPerformanceBookIdFromPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPerformanceBookIdFromPath(ByVal PBPath As String, ByVal cert As String) As String
            ' The path is sent as text exactly as given, with no normalisation on this side.
            Dim results() As Object = Me.Invoke("GetPerformanceBookIdFromPath", New Object() {PBPath, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Path lookup with no user state.
        ''' </summary>
        Public Overloads Sub GetPerformanceBookIdFromPathAsync(ByVal PBPath As String, ByVal cert As String)
            Me.GetPerformanceBookIdFromPathAsync(PBPath, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState lets a GetPerformanceBookIdFromPathCompleted handler tell which path a
        ''' returned id belongs to.
        ''' </summary>
        Public Overloads Sub GetPerformanceBookIdFromPathAsync(ByVal PBPath As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetPerformanceBookIdFromPathOperationCompleted Is Nothing) Then
                Me.GetPerformanceBookIdFromPathOperationCompleted = AddressOf Me.OnGetPerformanceBookIdFromPathOperationCompleted
            End If
            ' Same arguments and operation name as the blocking lookup.
            Me.InvokeAsync("GetPerformanceBookIdFromPath", New Object() {PBPath, cert}, Me.GetPerformanceBookIdFromPathOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Passes the path lookup's outcome, including any fault, to subscribers.
        ''' </summary>
        Private Sub OnGetPerformanceBookIdFromPathOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPerformanceBookIdFromPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPerformanceBookIdFromPathCompleted(Me, New GetPerformanceBookIdFromPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the book's tab file content as one string; the content is whatever the service
        ''' put in the response element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ReadPerformanceBookTabFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadPerformanceBookTabFile(ByVal PerformanceBookId As Integer, ByVal cert As String) As String
            ' A large file is held in memory twice, once as the response and once as this string,
            ' because Invoke reads the whole reply before returning.
            Dim results() As Object = Me.Invoke("ReadPerformanceBookTabFile", New Object() {PerformanceBookId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Reads the tab file asynchronously with no user state.
        ''' </summary>
        Public Overloads Sub ReadPerformanceBookTabFileAsync(ByVal PerformanceBookId As Integer, ByVal cert As String)
            Me.ReadPerformanceBookTabFileAsync(PerformanceBookId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The file text arrives later through ReadPerformanceBookTabFileCompleted, together with
        ''' this userState.
        ''' </summary>
        Public Overloads Sub ReadPerformanceBookTabFileAsync(ByVal PerformanceBookId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Cached callback shared by all tab file reads on this proxy.
            If (Me.ReadPerformanceBookTabFileOperationCompleted Is Nothing) Then
                Me.ReadPerformanceBookTabFileOperationCompleted = AddressOf Me.OnReadPerformanceBookTabFileOperationCompleted
            End If
            ' Queued through InvokeAsync with the same operation name and argument order as the
            ' blocking read.
            Me.InvokeAsync("ReadPerformanceBookTabFile", New Object() {PerformanceBookId, cert}, Me.ReadPerformanceBookTabFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds ReadPerformanceBookTabFileCompletedEventArgs from the raw completion data for
        ''' subscribers.
        ''' </summary>
        Private Sub OnReadPerformanceBookTabFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadPerformanceBookTabFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadPerformanceBookTabFileCompleted(Me, New ReadPerformanceBookTabFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' TabXML travels as the text content of a single string element, so the serializer escapes
        ''' its markup (a "&lt;" becomes "&amp;lt;") rather than embedding it as XML; the service
        ''' sees the original text after decoding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WritePerformanceBookTabFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WritePerformanceBookTabFile(ByVal PerformanceBookId As Integer, ByVal TabXML As String, ByVal cert As String) As String
            ' Argument order is id, tab text, cert, matching the parameter list above.
            Dim results() As Object = Me.Invoke("WritePerformanceBookTabFile", New Object() {PerformanceBookId, TabXML, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Writes the tab file without blocking and with no user state.
        ''' </summary>
        Public Overloads Sub WritePerformanceBookTabFileAsync(ByVal PerformanceBookId As Integer, ByVal TabXML As String, ByVal cert As String)
            Me.WritePerformanceBookTabFileAsync(PerformanceBookId, TabXML, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The write's outcome arrives through WritePerformanceBookTabFileCompleted; userState
        ''' tells concurrent writes apart.
        ''' </summary>
        Public Overloads Sub WritePerformanceBookTabFileAsync(ByVal PerformanceBookId As Integer, ByVal TabXML As String, ByVal cert As String, ByVal userState As Object)
            ' Created once, then reused for every later write on this instance.
            If (Me.WritePerformanceBookTabFileOperationCompleted Is Nothing) Then
                Me.WritePerformanceBookTabFileOperationCompleted = AddressOf Me.OnWritePerformanceBookTabFileOperationCompleted
            End If
            ' The same three values as the blocking write, sent in the same order.
            Me.InvokeAsync("WritePerformanceBookTabFile", New Object() {PerformanceBookId, TabXML, cert}, Me.WritePerformanceBookTabFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Reports the write's outcome, or the fault that stopped it, to subscribers.
        ''' </summary>
        Private Sub OnWritePerformanceBookTabFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.WritePerformanceBookTabFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WritePerformanceBookTabFileCompleted(Me, New WritePerformanceBookTabFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The one operation here that returns a DataSet. The serializer rebuilds it from the
        ''' schema and rows in the response, so its tables and columns are whatever the reply
        ''' describes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPerformanceBookReports", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPerformanceBookReports(ByVal cert As String) As System.Data.DataSet
            ' The request carries no filter other than cert.
            Dim results() As Object = Me.Invoke("GetPerformanceBookReports", New Object() {cert})
            ' The cast to DataSet fails with InvalidCastException if element 0 holds anything
            ' else, and yields Nothing if the reply's element was nil.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Lists reports asynchronously with no user state.
        ''' </summary>
        Public Overloads Sub GetPerformanceBookReportsAsync(ByVal cert As String)
            Me.GetPerformanceBookReportsAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The DataSet arrives through GetPerformanceBookReportsCompleted along with this
        ''' userState.
        ''' </summary>
        Public Overloads Sub GetPerformanceBookReportsAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetPerformanceBookReportsOperationCompleted Is Nothing) Then
                Me.GetPerformanceBookReportsOperationCompleted = AddressOf Me.OnGetPerformanceBookReportsOperationCompleted
            End If
            ' Sends only cert, exactly as the blocking version does.
            Me.InvokeAsync("GetPerformanceBookReports", New Object() {cert}, Me.GetPerformanceBookReportsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds GetPerformanceBookReportsCompletedEventArgs from the raw completion data.
        ''' </summary>
        Private Sub OnGetPerformanceBookReportsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPerformanceBookReportsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPerformanceBookReportsCompleted(Me, New GetPerformanceBookReportsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Seven values go out in this fixed order. CreateDate is a plain string, so its format is
        ''' whatever the caller supplies and nothing here checks it, while UserId is serialized as
        ''' an integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreatePerformanceBookReportRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreatePerformanceBookReportRecord(ByVal Name As String, ByVal Description As String, ByVal Location As String, ByVal URL As String, ByVal UserId As Integer, ByVal CreateDate As String, ByVal cert As String) As String
            ' A mismatch between this array and the parameter list would put values under the
            ' wrong element names, because serialization is positional.
            Dim results() As Object = Me.Invoke("CreatePerformanceBookReportRecord", New Object() {Name, Description, Location, URL, UserId, CreateDate, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Creates a report record asynchronously with no user state.
        ''' </summary>
        Public Overloads Sub CreatePerformanceBookReportRecordAsync(ByVal Name As String, ByVal Description As String, ByVal Location As String, ByVal URL As String, ByVal UserId As Integer, ByVal CreateDate As String, ByVal cert As String)
            Me.CreatePerformanceBookReportRecordAsync(Name, Description, Location, URL, UserId, CreateDate, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The created record's reply arrives through CreatePerformanceBookReportRecordCompleted
        ''' with this userState.
        ''' </summary>
        Public Overloads Sub CreatePerformanceBookReportRecordAsync(ByVal Name As String, ByVal Description As String, ByVal Location As String, ByVal URL As String, ByVal UserId As Integer, ByVal CreateDate As String, ByVal cert As String, ByVal userState As Object)
            ' Cached callback; created only by the first async create on this instance.
            If (Me.CreatePerformanceBookReportRecordOperationCompleted Is Nothing) Then
                Me.CreatePerformanceBookReportRecordOperationCompleted = AddressOf Me.OnCreatePerformanceBookReportRecordOperationCompleted
            End If
            ' Same operation name and seven-value order as the blocking create.
            Me.InvokeAsync("CreatePerformanceBookReportRecord", New Object() {Name, Description, Location, URL, UserId, CreateDate, cert}, Me.CreatePerformanceBookReportRecordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CreatePerformanceBookReportRecordCompleted with the results, error, cancel flag
        ''' and user state.
        ''' </summary>
        Private Sub OnCreatePerformanceBookReportRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreatePerformanceBookReportRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreatePerformanceBookReportRecordCompleted(Me, New CreatePerformanceBookReportRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Updates name, description, location and URL of an existing report chosen by ReportId.
        ''' UpdatePerformanceBookReportAttributes below changes only name and description.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePerformanceBookReportRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatePerformanceBookReportRecord(ByVal ReportId As Integer, ByVal Name As String, ByVal Description As String, ByVal Location As String, ByVal URL As String, ByVal cert As String) As String
            ' ReportId leads the array, followed by the four text fields and then cert.
            Dim results() As Object = Me.Invoke("UpdatePerformanceBookReportRecord", New Object() {ReportId, Name, Description, Location, URL, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Record update with no user state.
        ''' </summary>
        Public Overloads Sub UpdatePerformanceBookReportRecordAsync(ByVal ReportId As Integer, ByVal Name As String, ByVal Description As String, ByVal Location As String, ByVal URL As String, ByVal cert As String)
            Me.UpdatePerformanceBookReportRecordAsync(ReportId, Name, Description, Location, URL, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState comes back with the result in UpdatePerformanceBookReportRecordCompleted.
        ''' </summary>
        Public Overloads Sub UpdatePerformanceBookReportRecordAsync(ByVal ReportId As Integer, ByVal Name As String, ByVal Description As String, ByVal Location As String, ByVal URL As String, ByVal cert As String, ByVal userState As Object)
            If (Me.UpdatePerformanceBookReportRecordOperationCompleted Is Nothing) Then
                Me.UpdatePerformanceBookReportRecordOperationCompleted = AddressOf Me.OnUpdatePerformanceBookReportRecordOperationCompleted
            End If
            ' Mirrors the blocking update's operation name and argument order.
            Me.InvokeAsync("UpdatePerformanceBookReportRecord", New Object() {ReportId, Name, Description, Location, URL, cert}, Me.UpdatePerformanceBookReportRecordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises UpdatePerformanceBookReportRecordCompleted with the raw completion data.
        ''' </summary>
        Private Sub OnUpdatePerformanceBookReportRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdatePerformanceBookReportRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdatePerformanceBookReportRecordCompleted(Me, New UpdatePerformanceBookReportRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Narrower update that sends only Name and Description for the given ReportId; location
        ''' and URL are not part of this request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePerformanceBookReportAttributes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatePerformanceBookReportAttributes(ByVal ReportId As Integer, ByVal Name As String, ByVal Description As String, ByVal cert As String) As String
            ' Four values, ordered like the parameter list.
            Dim results() As Object = Me.Invoke("UpdatePerformanceBookReportAttributes", New Object() {ReportId, Name, Description, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Attribute update with no user state.
        ''' </summary>
        Public Overloads Sub UpdatePerformanceBookReportAttributesAsync(ByVal ReportId As Integer, ByVal Name As String, ByVal Description As String, ByVal cert As String)
            Me.UpdatePerformanceBookReportAttributesAsync(ReportId, Name, Description, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Outcome delivered through UpdatePerformanceBookReportAttributesCompleted together with
        ''' this userState.
        ''' </summary>
        Public Overloads Sub UpdatePerformanceBookReportAttributesAsync(ByVal ReportId As Integer, ByVal Name As String, ByVal Description As String, ByVal cert As String, ByVal userState As Object)
            If (Me.UpdatePerformanceBookReportAttributesOperationCompleted Is Nothing) Then
                Me.UpdatePerformanceBookReportAttributesOperationCompleted = AddressOf Me.OnUpdatePerformanceBookReportAttributesOperationCompleted
            End If
            ' Same name string and values as the blocking attribute update.
            Me.InvokeAsync("UpdatePerformanceBookReportAttributes", New Object() {ReportId, Name, Description, cert}, Me.UpdatePerformanceBookReportAttributesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises UpdatePerformanceBookReportAttributesCompleted with the raw completion data.
        ''' </summary>
        Private Sub OnUpdatePerformanceBookReportAttributesOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdatePerformanceBookReportAttributesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdatePerformanceBookReportAttributesCompleted(Me, New UpdatePerformanceBookReportAttributesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Removes a report by ReportId; the reply string is passed back unchanged for the caller
        ''' to interpret.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePerformanceBookReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletePerformanceBookReport(ByVal ReportId As Integer, ByVal cert As String) As String
            ' Only the report id and cert are sent.
            Dim results() As Object = Me.Invoke("DeletePerformanceBookReport", New Object() {ReportId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Report deletion with no user state.
        ''' </summary>
        Public Overloads Sub DeletePerformanceBookReportAsync(ByVal ReportId As Integer, ByVal cert As String)
            Me.DeletePerformanceBookReportAsync(ReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState identifies this deletion in DeletePerformanceBookReportCompleted and for
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub DeletePerformanceBookReportAsync(ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.DeletePerformanceBookReportOperationCompleted Is Nothing) Then
                Me.DeletePerformanceBookReportOperationCompleted = AddressOf Me.OnDeletePerformanceBookReportOperationCompleted
            End If
            ' Same operation name and arguments as the blocking delete.
            Me.InvokeAsync("DeletePerformanceBookReport", New Object() {ReportId, cert}, Me.DeletePerformanceBookReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DeletePerformanceBookReportCompleted with the raw completion data.
        ''' </summary>
        Private Sub OnDeletePerformanceBookReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeletePerformanceBookReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeletePerformanceBookReportCompleted(Me, New DeletePerformanceBookReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Resolves a report path to its id, returned as a String. Callers passing it to the
        ''' Integer-taking report methods must convert it first; for example, "7" becomes 7.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPerformanceBookReportIdFromPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPerformanceBookReportIdFromPath(ByVal ReportPath As String, ByVal cert As String) As String
            ' The path is forwarded exactly as given.
            Dim results() As Object = Me.Invoke("GetPerformanceBookReportIdFromPath", New Object() {ReportPath, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Report path lookup with no user state.
        ''' </summary>
        Public Overloads Sub GetPerformanceBookReportIdFromPathAsync(ByVal ReportPath As String, ByVal cert As String)
            Me.GetPerformanceBookReportIdFromPathAsync(ReportPath, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState lets a handler match the returned id to the path it asked about.
        ''' </summary>
        Public Overloads Sub GetPerformanceBookReportIdFromPathAsync(ByVal ReportPath As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetPerformanceBookReportIdFromPathOperationCompleted Is Nothing) Then
                Me.GetPerformanceBookReportIdFromPathOperationCompleted = AddressOf Me.OnGetPerformanceBookReportIdFromPathOperationCompleted
            End If
            ' Same operation name and argument order as the blocking lookup.
            Me.InvokeAsync("GetPerformanceBookReportIdFromPath", New Object() {ReportPath, cert}, Me.GetPerformanceBookReportIdFromPathOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetPerformanceBookReportIdFromPathCompleted with the raw completion data.
        ''' </summary>
        Private Sub OnGetPerformanceBookReportIdFromPathOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPerformanceBookReportIdFromPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPerformanceBookReportIdFromPathCompleted(Me, New GetPerformanceBookReportIdFromPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a report's file content as a single string read from the response element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ReadPerformanceBookReportFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadPerformanceBookReportFile(ByVal ReportId As Integer, ByVal cert As String) As String
            ' Blocks until the whole reply has been received and deserialized.
            Dim results() As Object = Me.Invoke("ReadPerformanceBookReportFile", New Object() {ReportId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Reads the report file asynchronously with no user state.
        ''' </summary>
        Public Overloads Sub ReadPerformanceBookReportFileAsync(ByVal ReportId As Integer, ByVal cert As String)
            Me.ReadPerformanceBookReportFileAsync(ReportId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues the read; this userState also serves as the key for CancelAsync.
        ''' </summary>
        Public Overloads Sub ReadPerformanceBookReportFileAsync(ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The callback field is set once and reused by every later report file read on this
            ' proxy.
            If (Me.ReadPerformanceBookReportFileOperationCompleted Is Nothing) Then
                Me.ReadPerformanceBookReportFileOperationCompleted = AddressOf Me.OnReadPerformanceBookReportFileOperationCompleted
            End If
            ' Sends the same id and cert as the blocking read, under the same operation name.
            Me.InvokeAsync("ReadPerformanceBookReportFile", New Object() {ReportId, cert}, Me.ReadPerformanceBookReportFileOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
