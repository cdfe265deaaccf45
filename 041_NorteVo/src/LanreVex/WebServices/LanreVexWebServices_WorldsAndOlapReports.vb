' Exposes a remote SOAP service's operations on worlds and OLAP reports as ordinary methods on a
' client proxy, so callers can fetch, look up, move, delete and save them. Each operation comes in
' up to three forms: a blocking call that returns the first result value, an async overload
' without user state that forwards Nothing, and an async overload that starts the request in the
' background. When the background request finishes, the base protocol calls a private completion
' handler, which wraps the outcome in the operation's own event-args type and raises the matching
' Completed event. Every call sends the cert string along with its other arguments.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
Partial Public Class LanreVexWebServices
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

    '''<remarks/>
    Public Overloads Sub GetWorldPathAsync(ByVal WorldId As Integer, ByVal cert As String, ByVal userState As Object)
        ' The completion delegate is created only on the first async call and kept in this field.
        ' Later calls pass the same delegate instead of building a new one each time.
        If (Me.GetWorldPathOperationCompleted Is Nothing) Then
            Me.GetWorldPathOperationCompleted = AddressOf Me.OnGetWorldPathOperationCompleted
        End If
        ' InvokeAsync returns at once; the request runs in the background and its outcome reaches
        ' OnGetWorldPathOperationCompleted. The object array must list the values in the same
        ' order as the service method's parameters, here WorldId then cert. Reusing a non-Nothing
        ' userState while an earlier call with it is still running raises an error, so give each
        ' concurrent call its own state object.
        Me.InvokeAsync("GetWorldPath", New Object() {WorldId, cert}, Me.GetWorldPathOperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Receives the outcome of an async GetWorldPath call from the base protocol and turns it into
    ''' the public GetWorldPathCompleted event.
    ''' </summary>
    Private Sub OnGetWorldPathOperationCompleted(ByVal arg As Object)
        ' GetWorldPathCompletedEvent is the hidden backing field Visual Basic creates for the
        ' event, and it is Nothing while no handler is attached. In that case the result is
        ' discarded, and so is any error the call produced.
        If (Not (Me.GetWorldPathCompletedEvent) Is Nothing) Then
            ' arg is the InvokeCompletedEventArgs that InvokeAsync passes to its callback, so the
            ' CType only narrows it to its real type.
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Results, Error, Cancelled and UserState are passed through unchanged. A failed
            ' request therefore reaches the handler through Error instead of being thrown here.
            RaiseEvent GetWorldPathCompleted(Me, New GetWorldPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWorldRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetWorldRecord(ByVal WorldId As Integer, ByVal cert As String) As System.Data.DataSet
        ' Invoke blocks until the response arrives. The string must match this method's own name,
        ' because the base class finds the SoapDocumentMethod attribute by that name, so renaming
        ' the method without changing the string breaks the call. A SOAP fault from the server is
        ' thrown from here as an exception.
        Dim results() As Object = Me.Invoke("GetWorldRecord", New Object() {WorldId, cert})
        ' The return value is at index 0 of results. The CType throws InvalidCastException if the
        ' value is not a DataSet, and a Nothing value passes through as Nothing.
        Return CType(results(0), System.Data.DataSet)
    End Function

    '''<remarks/>
    Public Overloads Sub GetWorldRecordAsync(ByVal WorldId As Integer, ByVal cert As String)
        ' Forwards Nothing as userState. Such a call has no token for telling its completion apart
        ' from another call's or for cancelling it alone.
        Me.GetWorldRecordAsync(WorldId, cert, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetWorldRecordAsync(ByVal WorldId As Integer, ByVal cert As String, ByVal userState As Object)
        ' Same lazy, one-time binding of the completion delegate as for the other operations. Each
        ' operation has its own field, so the handlers never mix.
        If (Me.GetWorldRecordOperationCompleted Is Nothing) Then
            Me.GetWorldRecordOperationCompleted = AddressOf Me.OnGetWorldRecordOperationCompleted
        End If
        ' Sends WorldId and cert in that order; the resulting DataSet arrives later in
        ' GetWorldRecordCompletedEventArgs.
        Me.InvokeAsync("GetWorldRecord", New Object() {WorldId, cert}, Me.GetWorldRecordOperationCompleted, userState)
    End Sub

    Private Sub OnGetWorldRecordOperationCompleted(ByVal arg As Object)
        ' With no subscriber to GetWorldRecordCompleted, the fetched DataSet is dropped.
        If (Not (Me.GetWorldRecordCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The event-args type is specific to this operation; pairing it with another
            ' operation's completion would give handlers the wrong result type.
            RaiseEvent GetWorldRecordCompleted(Me, New GetWorldRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWorldIdFromPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetWorldIdFromPath(ByVal WorldPath As String, ByVal cert As String) As String
        ' The world path is sent and the id comes back. The id comes back typed as a String, not
        ' an Integer, so callers must convert it themselves before passing it to methods such as
        ' GetWorldRecord that take an Integer.
        Dim results() As Object = Me.Invoke("GetWorldIdFromPath", New Object() {WorldPath, cert})
        ' CStr converts the first result value to a String; it is returned without any check.
        Return CStr(results(0))
    End Function

    '''<remarks/>
    Public Overloads Sub GetWorldIdFromPathAsync(ByVal WorldPath As String, ByVal cert As String)
        ' Delegates to the three-argument overload with Nothing as userState.
        Me.GetWorldIdFromPathAsync(WorldPath, cert, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetWorldIdFromPathAsync(ByVal WorldPath As String, ByVal cert As String, ByVal userState As Object)
        ' Binds the completion delegate once, on the first async lookup by path.
        If (Me.GetWorldIdFromPathOperationCompleted Is Nothing) Then
            Me.GetWorldIdFromPathOperationCompleted = AddressOf Me.OnGetWorldIdFromPathOperationCompleted
        End If
        ' The values are listed path first, then cert, to match the server-side method's parameter
        ' order.
        Me.InvokeAsync("GetWorldIdFromPath", New Object() {WorldPath, cert}, Me.GetWorldIdFromPathOperationCompleted, userState)
    End Sub

    Private Sub OnGetWorldIdFromPathOperationCompleted(ByVal arg As Object)
        ' Without a subscribed handler, the looked-up id is lost.
        If (Not (Me.GetWorldIdFromPathCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Raises the event on the thread or context the base protocol uses for completions.
            RaiseEvent GetWorldIdFromPathCompleted(Me, New GetWorldIdFromPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetWorld(ByVal WorldPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
        ' Compressed is passed to the server as given. This method does not change the returned
        ' string in any way, so any compressed content reaches the caller as the raw string.
        Dim results() As Object = Me.Invoke("GetWorld", New Object() {WorldPath, Compressed, cert})
        ' The world content is returned as a single String taken from the first result value.
        Return CStr(results(0))
    End Function

    '''<remarks/>
    Public Overloads Sub GetWorldAsync(ByVal WorldPath As String, ByVal Compressed As Boolean, ByVal cert As String)
        ' Passes Nothing as userState, so this call cannot be told apart from another GetWorld
        ' call by its state.
        Me.GetWorldAsync(WorldPath, Compressed, cert, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetWorldAsync(ByVal WorldPath As String, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
        ' Lazy one-time binding of the GetWorld completion delegate.
        If (Me.GetWorldOperationCompleted Is Nothing) Then
            Me.GetWorldOperationCompleted = AddressOf Me.OnGetWorldOperationCompleted
        End If
        ' Three values are sent in order: WorldPath, Compressed, cert. Adding or reordering
        ' parameters means changing this array in the same way.
        Me.InvokeAsync("GetWorld", New Object() {WorldPath, Compressed, cert}, Me.GetWorldOperationCompleted, userState)
    End Sub

    Private Sub OnGetWorldOperationCompleted(ByVal arg As Object)
        ' If no handler is attached, the downloaded world string is not kept anywhere.
        If (Not (Me.GetWorldCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetWorldCompleted(Me, New GetWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesWorldExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function DoesWorldExist(ByVal WorldPath As String, ByVal cert As String) As String
        ' The existence check comes back as a String, not a Boolean; this method passes that text
        ' through as is, so callers must interpret it themselves.
        Dim results() As Object = Me.Invoke("DoesWorldExist", New Object() {WorldPath, cert})
        ' CStr converts the first result value to a String without parsing it.
        Return CStr(results(0))
    End Function

    '''<remarks/>
    Public Overloads Sub DoesWorldExistAsync(ByVal WorldPath As String, ByVal cert As String)
        ' Forwards with a Nothing userState.
        Me.DoesWorldExistAsync(WorldPath, cert, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub DoesWorldExistAsync(ByVal WorldPath As String, ByVal cert As String, ByVal userState As Object)
        ' Binds the DoesWorldExist completion delegate on first use only.
        If (Me.DoesWorldExistOperationCompleted Is Nothing) Then
            Me.DoesWorldExistOperationCompleted = AddressOf Me.OnDoesWorldExistOperationCompleted
        End If
        ' Path and cert are sent in that order.
        Me.InvokeAsync("DoesWorldExist", New Object() {WorldPath, cert}, Me.DoesWorldExistOperationCompleted, userState)
    End Sub

    Private Sub OnDoesWorldExistOperationCompleted(ByVal arg As Object)
        ' With no handler attached, the existence result is dropped.
        If (Not (Me.DoesWorldExistCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent DoesWorldExistCompleted(Me, New DoesWorldExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function DeleteWorld(ByVal WorldId As Integer, ByVal WorldPath As String, ByVal cert As String) As String
        ' Both the id and the path of the world are sent. The service receives them together, so
        ' the caller is responsible for keeping them consistent. The string result is returned as
        ' is.
        Dim results() As Object = Me.Invoke("DeleteWorld", New Object() {WorldId, WorldPath, cert})
        Return CStr(results(0))
    End Function

    '''<remarks/>
    Public Overloads Sub DeleteWorldAsync(ByVal WorldId As Integer, ByVal WorldPath As String, ByVal cert As String)
        ' Nothing userState; a delete started this way cannot be singled out later by its state
        ' object.
        Me.DeleteWorldAsync(WorldId, WorldPath, cert, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub DeleteWorldAsync(ByVal WorldId As Integer, ByVal WorldPath As String, ByVal cert As String, ByVal userState As Object)
        ' Binds the DeleteWorld completion delegate on first use only.
        If (Me.DeleteWorldOperationCompleted Is Nothing) Then
            Me.DeleteWorldOperationCompleted = AddressOf Me.OnDeleteWorldOperationCompleted
        End If
        ' Order is WorldId, WorldPath, cert, matching the synchronous DeleteWorld.
        Me.InvokeAsync("DeleteWorld", New Object() {WorldId, WorldPath, cert}, Me.DeleteWorldOperationCompleted, userState)
    End Sub

    Private Sub OnDeleteWorldOperationCompleted(ByVal arg As Object)
        ' With no subscriber to DeleteWorldCompleted, the outcome of the delete, including any
        ' error, is not seen by the caller.
        If (Not (Me.DeleteWorldCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent DeleteWorldCompleted(Me, New DeleteWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MoveWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function MoveWorld(ByVal WorldId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
        ' Builds a four-element array: WorldId, SourcePath, DestinationPath, cert. For example,
        ' moving world 7 sends {7, SourcePath, DestinationPath, cert}, and swapping the two paths
        ' would send the move in the opposite direction.
        Dim results() As Object = Me.Invoke("MoveWorld", New Object() {WorldId, SourcePath, DestinationPath, cert})
        Return CStr(results(0))
    End Function

    '''<remarks/>
    Public Overloads Sub MoveWorldAsync(ByVal WorldId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String)
        ' Forwards all four values plus a Nothing userState.
        Me.MoveWorldAsync(WorldId, SourcePath, DestinationPath, cert, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub MoveWorldAsync(ByVal WorldId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String, ByVal userState As Object)
        ' Binds the MoveWorld completion delegate once.
        If (Me.MoveWorldOperationCompleted Is Nothing) Then
            Me.MoveWorldOperationCompleted = AddressOf Me.OnMoveWorldOperationCompleted
        End If
        ' Same four-value order as the synchronous MoveWorld, followed by the callback and the
        ' caller's state.
        Me.InvokeAsync("MoveWorld", New Object() {WorldId, SourcePath, DestinationPath, cert}, Me.MoveWorldOperationCompleted, userState)
    End Sub

    Private Sub OnMoveWorldOperationCompleted(ByVal arg As Object)
        ' With no handler attached, the move's result is discarded.
        If (Not (Me.MoveWorldCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent MoveWorldCompleted(Me, New MoveWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveOlapReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SaveOlapReport(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal ReportXML As String, ByVal Compressed As Boolean, ByVal ReportName As String, ByVal ReportDescription As String, ByVal Owner As String, ByVal cert As String) As String
        ' Sends eight values in a fixed order: ReportId, ReportPath, ReportXML, Compressed,
        ' ReportName, ReportDescription, Owner, cert. Several of them are Strings, so swapping two
        ' of them still compiles but sends them to the wrong server parameters.
        Dim results() As Object = Me.Invoke("SaveOlapReport", New Object() {ReportId, ReportPath, ReportXML, Compressed, ReportName, ReportDescription, Owner, cert})
        Return CStr(results(0))
    End Function

    '''<remarks/>
    Public Overloads Sub SaveOlapReportAsync(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal ReportXML As String, ByVal Compressed As Boolean, ByVal ReportName As String, ByVal ReportDescription As String, ByVal Owner As String, ByVal cert As String)
        ' Passes all eight values through unchanged and adds Nothing as userState.
        Me.SaveOlapReportAsync(ReportId, ReportPath, ReportXML, Compressed, ReportName, ReportDescription, Owner, cert, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub SaveOlapReportAsync(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal ReportXML As String, ByVal Compressed As Boolean, ByVal ReportName As String, ByVal ReportDescription As String, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
        ' Binds the SaveOlapReport completion delegate on first use only.
        If (Me.SaveOlapReportOperationCompleted Is Nothing) Then
            Me.SaveOlapReportOperationCompleted = AddressOf Me.OnSaveOlapReportOperationCompleted
        End If
        ' The eight-value array must stay identical in order to the one in the synchronous
        ' SaveOlapReport.
        Me.InvokeAsync("SaveOlapReport", New Object() {ReportId, ReportPath, ReportXML, Compressed, ReportName, ReportDescription, Owner, cert}, Me.SaveOlapReportOperationCompleted, userState)
    End Sub

    Private Sub OnSaveOlapReportOperationCompleted(ByVal arg As Object)
        ' With no subscriber, the save's result and any error go unreported.
        If (Not (Me.SaveOlapReportCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent SaveOlapReportCompleted(Me, New SaveOlapReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOlapReportPathById", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetOlapReportPathById(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String) As String
        ' The lookup is keyed by both ReportId and Owner, so the same id can give different
        ' results for different owners. The path comes back as a String.
        Dim results() As Object = Me.Invoke("GetOlapReportPathById", New Object() {ReportId, Owner, cert})
        Return CStr(results(0))
    End Function

    '''<remarks/>
    Public Overloads Sub GetOlapReportPathByIdAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String)
        ' Nothing userState forwarded.
        Me.GetOlapReportPathByIdAsync(ReportId, Owner, cert, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetOlapReportPathByIdAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
        ' Binds the completion delegate once per proxy instance.
        If (Me.GetOlapReportPathByIdOperationCompleted Is Nothing) Then
            Me.GetOlapReportPathByIdOperationCompleted = AddressOf Me.OnGetOlapReportPathByIdOperationCompleted
        End If
        ' Order is ReportId, Owner, cert.
        Me.InvokeAsync("GetOlapReportPathById", New Object() {ReportId, Owner, cert}, Me.GetOlapReportPathByIdOperationCompleted, userState)
    End Sub

    Private Sub OnGetOlapReportPathByIdOperationCompleted(ByVal arg As Object)
        ' Result dropped when no handler is attached.
        If (Not (Me.GetOlapReportPathByIdCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetOlapReportPathByIdCompleted(Me, New GetOlapReportPathByIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOlapReportNameById", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetOlapReportNameById(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String) As String
        ' Like GetOlapReportPathById, but the server returns the report's name; both ReportId and
        ' Owner are sent.
        Dim results() As Object = Me.Invoke("GetOlapReportNameById", New Object() {ReportId, Owner, cert})
        Return CStr(results(0))
    End Function

    '''<remarks/>
    Public Overloads Sub GetOlapReportNameByIdAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String)
        ' Forwards with Nothing as userState.
        Me.GetOlapReportNameByIdAsync(ReportId, Owner, cert, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetOlapReportNameByIdAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
        ' Binds the completion delegate on first use only.
        If (Me.GetOlapReportNameByIdOperationCompleted Is Nothing) Then
            Me.GetOlapReportNameByIdOperationCompleted = AddressOf Me.OnGetOlapReportNameByIdOperationCompleted
        End If
        ' Same three-value order as the synchronous call.
        Me.InvokeAsync("GetOlapReportNameById", New Object() {ReportId, Owner, cert}, Me.GetOlapReportNameByIdOperationCompleted, userState)
    End Sub

    Private Sub OnGetOlapReportNameByIdOperationCompleted(ByVal arg As Object)
        ' With no handler attached, the name is discarded.
        If (Not (Me.GetOlapReportNameByIdCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetOlapReportNameByIdCompleted(Me, New GetOlapReportNameByIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOlapReportOwnerInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetOlapReportOwnerInfo(ByVal ReportId As Integer, ByVal cert As String) As String
        ' Takes only the report id, with no owner, and returns the owner information as one
        ' String.
        Dim results() As Object = Me.Invoke("GetOlapReportOwnerInfo", New Object() {ReportId, cert})
        Return CStr(results(0))
    End Function

    '''<remarks/>
    Public Overloads Sub GetOlapReportOwnerInfoAsync(ByVal ReportId As Integer, ByVal cert As String)
        ' Nothing userState forwarded.
        Me.GetOlapReportOwnerInfoAsync(ReportId, cert, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetOlapReportOwnerInfoAsync(ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
        ' Binds the completion delegate once.
        If (Me.GetOlapReportOwnerInfoOperationCompleted Is Nothing) Then
            Me.GetOlapReportOwnerInfoOperationCompleted = AddressOf Me.OnGetOlapReportOwnerInfoOperationCompleted
        End If
        ' Sends ReportId then cert.
        Me.InvokeAsync("GetOlapReportOwnerInfo", New Object() {ReportId, cert}, Me.GetOlapReportOwnerInfoOperationCompleted, userState)
    End Sub

    Private Sub OnGetOlapReportOwnerInfoOperationCompleted(ByVal arg As Object)
        ' Result dropped if no one subscribes.
        If (Not (Me.GetOlapReportOwnerInfoCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetOlapReportOwnerInfoCompleted(Me, New GetOlapReportOwnerInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOlapReportRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetOlapReportRecord(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String) As System.Data.DataSet
        ' Returns the report's record as a DataSet, filtered by owner as well as id. The CType
        ' throws if the server's value is not a DataSet.
        Dim results() As Object = Me.Invoke("GetOlapReportRecord", New Object() {ReportId, Owner, cert})
        Return CType(results(0), System.Data.DataSet)
    End Function

    '''<remarks/>
    Public Overloads Sub GetOlapReportRecordAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String)
        ' Forwards with Nothing userState.
        Me.GetOlapReportRecordAsync(ReportId, Owner, cert, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetOlapReportRecordAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
        ' Binds the GetOlapReportRecord completion delegate once.
        If (Me.GetOlapReportRecordOperationCompleted Is Nothing) Then
            Me.GetOlapReportRecordOperationCompleted = AddressOf Me.OnGetOlapReportRecordOperationCompleted
        End If
        ' Order is ReportId, Owner, cert.
        Me.InvokeAsync("GetOlapReportRecord", New Object() {ReportId, Owner, cert}, Me.GetOlapReportRecordOperationCompleted, userState)
    End Sub

    Private Sub OnGetOlapReportRecordOperationCompleted(ByVal arg As Object)
        ' The DataSet is lost if no handler is attached.
        If (Not (Me.GetOlapReportRecordCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetOlapReportRecordCompleted(Me, New GetOlapReportRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOlapReportIdFromPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetOlapReportIdFromPath(ByVal ReportPath As String, ByVal cert As String) As String
        ' Path-to-id lookup for reports; the id comes back typed as a String, so callers must
        ' convert it before passing it to the Integer ReportId parameters above.
        Dim results() As Object = Me.Invoke("GetOlapReportIdFromPath", New Object() {ReportPath, cert})
        Return CStr(results(0))
    End Function

    '''<remarks/>
    Public Overloads Sub GetOlapReportIdFromPathAsync(ByVal ReportPath As String, ByVal cert As String)
        ' Forwards with Nothing userState.
        Me.GetOlapReportIdFromPathAsync(ReportPath, cert, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetOlapReportIdFromPathAsync(ByVal ReportPath As String, ByVal cert As String, ByVal userState As Object)
        ' Binds the completion delegate once.
        If (Me.GetOlapReportIdFromPathOperationCompleted Is Nothing) Then
            Me.GetOlapReportIdFromPathOperationCompleted = AddressOf Me.OnGetOlapReportIdFromPathOperationCompleted
        End If
        ' Sends ReportPath then cert.
        Me.InvokeAsync("GetOlapReportIdFromPath", New Object() {ReportPath, cert}, Me.GetOlapReportIdFromPathOperationCompleted, userState)
    End Sub

    Private Sub OnGetOlapReportIdFromPathOperationCompleted(ByVal arg As Object)
        ' Result dropped when no handler is attached.
        If (Not (Me.GetOlapReportIdFromPathCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetOlapReportIdFromPathCompleted(Me, New GetOlapReportIdFromPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateOlapReportOwner", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function UpdateOlapReportOwner(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String) As String
        ' Sends the report id and the new Owner value, and returns the server's string reply
        ' unchanged.
        Dim results() As Object = Me.Invoke("UpdateOlapReportOwner", New Object() {ReportId, Owner, cert})
        Return CStr(results(0))
    End Function

    '''<remarks/>
    Public Overloads Sub UpdateOlapReportOwnerAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String)
        ' Nothing userState forwarded.
        Me.UpdateOlapReportOwnerAsync(ReportId, Owner, cert, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub UpdateOlapReportOwnerAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
        ' Binds the completion delegate on first use only.
        If (Me.UpdateOlapReportOwnerOperationCompleted Is Nothing) Then
            Me.UpdateOlapReportOwnerOperationCompleted = AddressOf Me.OnUpdateOlapReportOwnerOperationCompleted
        End If
        ' Order is ReportId, Owner, cert.
        Me.InvokeAsync("UpdateOlapReportOwner", New Object() {ReportId, Owner, cert}, Me.UpdateOlapReportOwnerOperationCompleted, userState)
    End Sub

    Private Sub OnUpdateOlapReportOwnerOperationCompleted(ByVal arg As Object)
        ' With no subscriber, the outcome of the ownership change is never seen.
        If (Not (Me.UpdateOlapReportOwnerCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UpdateOlapReportOwnerCompleted(Me, New UpdateOlapReportOwnerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOlapReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetOlapReport(ByVal ReportPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
        ' Fetches a report by path; Compressed is passed through as given, and the content is
        ' returned as the raw String from the first result value.
        Dim results() As Object = Me.Invoke("GetOlapReport", New Object() {ReportPath, Compressed, cert})
        Return CStr(results(0))
    End Function

    '''<remarks/>
    Public Overloads Sub GetOlapReportAsync(ByVal ReportPath As String, ByVal Compressed As Boolean, ByVal cert As String)
        ' Forwards the three values with Nothing as userState, so this request cannot be cancelled
        ' or matched by its own state object.
        Me.GetOlapReportAsync(ReportPath, Compressed, cert, Nothing)
    End Sub

End Class

End Namespace
