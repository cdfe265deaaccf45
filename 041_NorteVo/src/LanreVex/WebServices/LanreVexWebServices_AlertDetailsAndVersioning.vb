' Calls a remote SOAP web service for alert user detail records, a KPI spreadsheet package, file
' versioning and shared workbooks, through the SoapHttpClientProtocol base class. Each operation
' has a blocking function that passes its arguments to Invoke and casts the reply. It also has a
' pair of Async overloads that start the same call through InvokeAsync and return at once. Each
' async call reports back through a private completion method, which wraps the reply in an
' operation-specific event args object and raises the matching Completed event. The delegate for
' each completion method is created on the first async call and kept in a per-operation field for
' later calls on the same instance.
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
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAlertUserDetailRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAlertUserDetailRecord(ByVal ReportId As Integer, ByVal UserId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Invoke finds the SOAP action by the name passed here and by this method's attribute,
            ' then serializes the array items by position. The array order must therefore match
            ' the parameter order of the signature: swapping ReportId and UserId would send each
            ' value under the other's element. Server faults come back as SoapException and
            ' transport failures as WebException, so callers of the blocking form must catch
            ' those.
            Dim results() As Object = Me.Invoke("GetAlertUserDetailRecord", New Object() {ReportId, UserId, cert})
            ' Element 0 of the reply array is always the operation's return value; any ByRef
            ' values would follow from index 1. A DataSet reply is deserialized as a new object
            ' for each call.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAlertUserDetailRecordAsync(ByVal ReportId As Integer, ByVal UserId As Integer, ByVal cert As String)
            ' Passing Nothing as the user state means the completed event cannot tell this call
            ' apart from other pending calls of the same operation.
            Me.GetAlertUserDetailRecordAsync(ReportId, UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAlertUserDetailRecordAsync(ByVal ReportId As Integer, ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The check fills the delegate field only once per proxy instance, so repeated async
            ' calls reuse one SendOrPostCallback instead of allocating a new one each time.
            If (Me.GetAlertUserDetailRecordOperationCompleted Is Nothing) Then
                Me.GetAlertUserDetailRecordOperationCompleted = AddressOf Me.OnGetAlertUserDetailRecordOperationCompleted
            End If
            ' InvokeAsync returns before the reply arrives. It later posts the callback through
            ' the synchronization context captured at this point, so in a UI application the
            ' completed event runs on the thread that started the call. The userState travels with
            ' the request and can also be passed to the base class's CancelAsync to abandon this
            ' particular call.
            Me.InvokeAsync("GetAlertUserDetailRecord", New Object() {ReportId, UserId, cert}, Me.GetAlertUserDetailRecordOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAlertUserDetailRecordOperationCompleted(ByVal arg As Object)
            ' The compiler-provided backing field of the event is Nothing when no handler is
            ' attached. In that case the reply, including any error it carries, is dropped without
            ' notice, so handlers must be attached before the async call is started.
            If (Not (Me.GetAlertUserDetailRecordCompletedEvent) Is Nothing) Then
                ' The base class always passes an InvokeCompletedEventArgs as the object argument
                ' here, which is why the cast is not guarded.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied as they are, and reading the
                ' typed result from the new args object is left to the handler. When Error is set
                ' or Cancelled is True, Results does not hold a usable reply.
                RaiseEvent GetAlertUserDetailRecordCompleted(Me, New GetAlertUserDetailRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateAlertUserDetailRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateAlertUserDetailRecords(ByVal ReportId As Integer, ByVal UserIds() As Object, ByVal cert As String) As Integer
            ' The UserIds array is sent as a single argument. Because its element type is Object,
            ' each element is serialized with its own runtime type, so a caller can mix Integers
            ' and Strings.
            Dim results() As Object = Me.Invoke("CreateAlertUserDetailRecords", New Object() {ReportId, UserIds, cert})
            ' With Option Strict Off, CType to Integer converts the boxed reply. A reply of
            ' Nothing would become 0, so a count of 0 does not by itself show that the service
            ' answered.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CreateAlertUserDetailRecordsAsync(ByVal ReportId As Integer, ByVal UserIds() As Object, ByVal cert As String)
            ' Delegates to the four-argument overload with no user state, as every short Async
            ' overload in this class does.
            Me.CreateAlertUserDetailRecordsAsync(ReportId, UserIds, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CreateAlertUserDetailRecordsAsync(ByVal ReportId As Integer, ByVal UserIds() As Object, ByVal cert As String, ByVal userState As Object)
            ' The field is per instance and is written without a lock. Starting async calls from
            ' several threads on one proxy instance could therefore race on this first assignment,
            ' though each thread would store an equal delegate.
            If (Me.CreateAlertUserDetailRecordsOperationCompleted Is Nothing) Then
                Me.CreateAlertUserDetailRecordsOperationCompleted = AddressOf Me.OnCreateAlertUserDetailRecordsOperationCompleted
            End If
            Me.InvokeAsync("CreateAlertUserDetailRecords", New Object() {ReportId, UserIds, cert}, Me.CreateAlertUserDetailRecordsOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateAlertUserDetailRecordsOperationCompleted(ByVal arg As Object)
            ' Every completion method follows this same pattern, so a change to how events are
            ' raised must be repeated for each operation.
            If (Not (Me.CreateAlertUserDetailRecordsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer reply is left inside invokeArgs.Results. The event args type is the
                ' one place that reads element 0 and converts it for the handler.
                RaiseEvent CreateAlertUserDetailRecordsCompleted(Me, New CreateAlertUserDetailRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateAlertUserDetailField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateAlertUserDetailField(ByVal ReportId As Integer, ByVal UserId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String) As String
            ' FieldName and Value are both sent as plain strings. Converting the value to a string
            ' is the caller's job, and which field names the server accepts cannot be checked on
            ' this side.
            Dim results() As Object = Me.Invoke("UpdateAlertUserDetailField", New Object() {ReportId, UserId, FieldName, Value, cert})
            ' CType on a Nothing reply yields Nothing rather than an empty string, so callers
            ' comparing the result should allow for both.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateAlertUserDetailFieldAsync(ByVal ReportId As Integer, ByVal UserId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String)
            Me.UpdateAlertUserDetailFieldAsync(ReportId, UserId, FieldName, Value, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateAlertUserDetailFieldAsync(ByVal ReportId As Integer, ByVal UserId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String, ByVal userState As Object)
            If (Me.UpdateAlertUserDetailFieldOperationCompleted Is Nothing) Then
                Me.UpdateAlertUserDetailFieldOperationCompleted = AddressOf Me.OnUpdateAlertUserDetailFieldOperationCompleted
            End If
            ' The five arguments go in the same order as in the synchronous call. The user state
            ' is kept apart from the request body and never reaches the server.
            Me.InvokeAsync("UpdateAlertUserDetailField", New Object() {ReportId, UserId, FieldName, Value, cert}, Me.UpdateAlertUserDetailFieldOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateAlertUserDetailFieldOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateAlertUserDetailFieldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The update's String reply reaches the handler only through the event args, and
                ' it holds no value when invokeArgs.Error is set.
                RaiseEvent UpdateAlertUserDetailFieldCompleted(Me, New UpdateAlertUserDetailFieldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteAlertUserDetailRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteAlertUserDetailRecords(ByVal ReportId As Integer, ByVal cert As String) As Integer
            ' Only ReportId and cert are sent, so this call addresses every detail record of the
            ' report at once, unlike the single-user delete further down.
            Dim results() As Object = Me.Invoke("DeleteAlertUserDetailRecords", New Object() {ReportId, cert})
            ' The Integer reply is converted the same way as in CreateAlertUserDetailRecords, and
            ' Nothing again maps to 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteAlertUserDetailRecordsAsync(ByVal ReportId As Integer, ByVal cert As String)
            Me.DeleteAlertUserDetailRecordsAsync(ReportId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteAlertUserDetailRecordsAsync(ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.DeleteAlertUserDetailRecordsOperationCompleted Is Nothing) Then
                Me.DeleteAlertUserDetailRecordsOperationCompleted = AddressOf Me.OnDeleteAlertUserDetailRecordsOperationCompleted
            End If
            ' The bulk delete and the single-user delete use separate delegate fields and events.
            ' A handler attached to one is never raised for the other.
            Me.InvokeAsync("DeleteAlertUserDetailRecords", New Object() {ReportId, cert}, Me.DeleteAlertUserDetailRecordsOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteAlertUserDetailRecordsOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteAlertUserDetailRecordsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteAlertUserDetailRecordsCompleted(Me, New DeleteAlertUserDetailRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteAlertUserDetailRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteAlertUserDetailRecord(ByVal ReportId As Integer, ByVal UserId As Integer, ByVal cert As String) As Integer
            ' The action name differs from the bulk delete by a single trailing "s", and a wrong
            ' name here would reach a different server operation with a mismatched argument list.
            Dim results() As Object = Me.Invoke("DeleteAlertUserDetailRecord", New Object() {ReportId, UserId, cert})
            ' For example, a boxed reply of 1 becomes the Integer 1. How the server counts or
            ' codes that value is decided on the server side.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteAlertUserDetailRecordAsync(ByVal ReportId As Integer, ByVal UserId As Integer, ByVal cert As String)
            Me.DeleteAlertUserDetailRecordAsync(ReportId, UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteAlertUserDetailRecordAsync(ByVal ReportId As Integer, ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.DeleteAlertUserDetailRecordOperationCompleted Is Nothing) Then
                Me.DeleteAlertUserDetailRecordOperationCompleted = AddressOf Me.OnDeleteAlertUserDetailRecordOperationCompleted
            End If
            Me.InvokeAsync("DeleteAlertUserDetailRecord", New Object() {ReportId, UserId, cert}, Me.DeleteAlertUserDetailRecordOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteAlertUserDetailRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteAlertUserDetailRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteAlertUserDetailRecordCompleted(Me, New DeleteAlertUserDetailRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAlertUserDetailFieldValueAsString", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAlertUserDetailFieldValueAsString(ByVal ReportId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String) As String
            ' This operation takes a UserRoleId in the second position where its sibling
            ' operations take a UserId. Callers must pass the value the server expects for that
            ' element name.
            Dim results() As Object = Me.Invoke("GetAlertUserDetailFieldValueAsString", New Object() {ReportId, UserRoleId, FieldName, cert})
            ' The service returns the field value already converted to a string, so parsing it
            ' back to a number or date is up to the caller.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAlertUserDetailFieldValueAsStringAsync(ByVal ReportId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String)
            Me.GetAlertUserDetailFieldValueAsStringAsync(ReportId, UserRoleId, FieldName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAlertUserDetailFieldValueAsStringAsync(ByVal ReportId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetAlertUserDetailFieldValueAsStringOperationCompleted Is Nothing) Then
                Me.GetAlertUserDetailFieldValueAsStringOperationCompleted = AddressOf Me.OnGetAlertUserDetailFieldValueAsStringOperationCompleted
            End If
            ' The user state given here is returned unchanged in the completed event's UserState,
            ' which lets a caller that requests several fields at once match each reply to its
            ' FieldName.
            Me.InvokeAsync("GetAlertUserDetailFieldValueAsString", New Object() {ReportId, UserRoleId, FieldName, cert}, Me.GetAlertUserDetailFieldValueAsStringOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAlertUserDetailFieldValueAsStringOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAlertUserDetailFieldValueAsStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' As in every completion method, the event is raised with Me as sender, so a
                ' handler shared by several proxy instances can tell which instance finished.
                RaiseEvent GetAlertUserDetailFieldValueAsStringCompleted(Me, New GetAlertUserDetailFieldValueAsStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetKPISpreadsheetPackage", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetKPISpreadsheetPackage(ByVal UserId As Integer, ByVal UserName As String, ByVal cert As String) As String
            ' UserName is sent next to UserId, and nothing on this side checks that the two refer
            ' to the same user.
            Dim results() As Object = Me.Invoke("GetKPISpreadsheetPackage", New Object() {UserId, UserName, cert})
            ' The package comes back as one String. Any further decoding of its contents happens
            ' in the code that calls this method.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetKPISpreadsheetPackageAsync(ByVal UserId As Integer, ByVal UserName As String, ByVal cert As String)
            Me.GetKPISpreadsheetPackageAsync(UserId, UserName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetKPISpreadsheetPackageAsync(ByVal UserId As Integer, ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetKPISpreadsheetPackageOperationCompleted Is Nothing) Then
                Me.GetKPISpreadsheetPackageOperationCompleted = AddressOf Me.OnGetKPISpreadsheetPackageOperationCompleted
            End If
            ' A large reply is downloaded in the background, and the event fires only after the
            ' whole response has been received and deserialized.
            Me.InvokeAsync("GetKPISpreadsheetPackage", New Object() {UserId, UserName, cert}, Me.GetKPISpreadsheetPackageOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetKPISpreadsheetPackageOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetKPISpreadsheetPackageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetKPISpreadsheetPackageCompleted(Me, New GetKPISpreadsheetPackageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VersioningGetVersionList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VersioningGetVersionList(ByVal ObjectFilePath As String, ByVal CurrentUserName As String, ByVal ObjectType As String, ByRef retString As String, ByVal cert As String) As VersionFile()
            ' retString is sent as the current value of the ByRef argument, so the server receives
            ' whatever the caller put in it before the call.
            Dim results() As Object = Me.Invoke("VersioningGetVersionList", New Object() {ObjectFilePath, CurrentUserName, ObjectType, retString, cert})
            ' The ByRef output comes back as element 1 of the reply array. Writing it into
            ' retString before returning is what makes it visible to the caller; without this line
            ' the caller would still see the value it passed in.
            retString = CType(results(1),String)
            ' The cast assumes element 0 was deserialized as a VersionFile array. An empty list
            ' arrives as a zero-length array or as Nothing, depending on the reply.
            Return CType(results(0),VersionFile())
        End Function
        
        '''<remarks/>
        Public Overloads Sub VersioningGetVersionListAsync(ByVal ObjectFilePath As String, ByVal CurrentUserName As String, ByVal ObjectType As String, ByVal retString As String, ByVal cert As String)
            ' retString is ByVal in the async overloads, so the caller's variable is never
            ' updated. The output string is only available at index 1 of the completed event's
            ' Results.
            Me.VersioningGetVersionListAsync(ObjectFilePath, CurrentUserName, ObjectType, retString, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub VersioningGetVersionListAsync(ByVal ObjectFilePath As String, ByVal CurrentUserName As String, ByVal ObjectType As String, ByVal retString As String, ByVal cert As String, ByVal userState As Object)
            If (Me.VersioningGetVersionListOperationCompleted Is Nothing) Then
                Me.VersioningGetVersionListOperationCompleted = AddressOf Me.OnVersioningGetVersionListOperationCompleted
            End If
            ' The same five items in the same order as the synchronous call, including the input
            ' value of retString.
            Me.InvokeAsync("VersioningGetVersionList", New Object() {ObjectFilePath, CurrentUserName, ObjectType, retString, cert}, Me.VersioningGetVersionListOperationCompleted, userState)
        End Sub
        
        Private Sub OnVersioningGetVersionListOperationCompleted(ByVal arg As Object)
            If (Not (Me.VersioningGetVersionListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args for the versioning calls carry both reply elements in Results.
                ' Handlers should check Error before reading either one.
                RaiseEvent VersioningGetVersionListCompleted(Me, New VersioningGetVersionListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VersioningCreateNewVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VersioningCreateNewVersion(ByVal ObjectFilePath As String, ByVal CurrentUserName As String, ByVal ObjectType As String, ByRef retString As String, ByVal cert As String) As VersionFile()
            ' The argument list and its order are the same as in VersioningGetVersionList, but the
            ' SOAP action is different. The two methods must not be swapped when editing.
            Dim results() As Object = Me.Invoke("VersioningCreateNewVersion", New Object() {ObjectFilePath, CurrentUserName, ObjectType, retString, cert})
            ' As in VersioningGetVersionList, element 1 holds the output string. It is copied back
            ' before the return so the caller receives it even though the return value is the
            ' version array.
            retString = CType(results(1),String)
            ' The returned array is cast with CType, and a reply of a different type would throw
            ' InvalidCastException here rather than inside Invoke.
            Return CType(results(0),VersionFile())
        End Function
        
        '''<remarks/>
        Public Overloads Sub VersioningCreateNewVersionAsync(ByVal ObjectFilePath As String, ByVal CurrentUserName As String, ByVal ObjectType As String, ByVal retString As String, ByVal cert As String)
            Me.VersioningCreateNewVersionAsync(ObjectFilePath, CurrentUserName, ObjectType, retString, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub VersioningCreateNewVersionAsync(ByVal ObjectFilePath As String, ByVal CurrentUserName As String, ByVal ObjectType As String, ByVal retString As String, ByVal cert As String, ByVal userState As Object)
            If (Me.VersioningCreateNewVersionOperationCompleted Is Nothing) Then
                Me.VersioningCreateNewVersionOperationCompleted = AddressOf Me.OnVersioningCreateNewVersionOperationCompleted
            End If
            ' The async form sends the request in the same shape. The new version array and the
            ' output string reach the handler as Results(0) and Results(1).
            Me.InvokeAsync("VersioningCreateNewVersion", New Object() {ObjectFilePath, CurrentUserName, ObjectType, retString, cert}, Me.VersioningCreateNewVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnVersioningCreateNewVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.VersioningCreateNewVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives the raw results without the retString write-back that the
                ' synchronous form performs.
                RaiseEvent VersioningCreateNewVersionCompleted(Me, New VersioningCreateNewVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VersioningRollbackVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VersioningRollbackVersion(ByVal VersionGroupStamp As String, ByVal CurrentUserName As String, ByVal ObjectType As String, ByRef retString As String, ByVal cert As String) As Object()
            ' The first argument is a version group stamp rather than a file path, so the caller
            ' must take it from an earlier version list reply.
            Dim results() As Object = Me.Invoke("VersioningRollbackVersion", New Object() {VersionGroupStamp, CurrentUserName, ObjectType, retString, cert})
            ' The output string is read from element 1 in the same way as in the other versioning
            ' calls.
            retString = CType(results(1),String)
            ' The reply is an untyped Object array, so each element is deserialized by its own
            ' schema type and callers must check or convert each one before use.
            Return CType(results(0),Object())
        End Function
        
        '''<remarks/>
        Public Overloads Sub VersioningRollbackVersionAsync(ByVal VersionGroupStamp As String, ByVal CurrentUserName As String, ByVal ObjectType As String, ByVal retString As String, ByVal cert As String)
            Me.VersioningRollbackVersionAsync(VersionGroupStamp, CurrentUserName, ObjectType, retString, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub VersioningRollbackVersionAsync(ByVal VersionGroupStamp As String, ByVal CurrentUserName As String, ByVal ObjectType As String, ByVal retString As String, ByVal cert As String, ByVal userState As Object)
            If (Me.VersioningRollbackVersionOperationCompleted Is Nothing) Then
                Me.VersioningRollbackVersionOperationCompleted = AddressOf Me.OnVersioningRollbackVersionOperationCompleted
            End If
            ' The rollback request is queued like the others. Several rollbacks started on one
            ' proxy are told apart only through their userState values.
            Me.InvokeAsync("VersioningRollbackVersion", New Object() {VersionGroupStamp, CurrentUserName, ObjectType, retString, cert}, Me.VersioningRollbackVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnVersioningRollbackVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.VersioningRollbackVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent VersioningRollbackVersionCompleted(Me, New VersioningRollbackVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLatestSharedWorkbooks", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLatestSharedWorkbooks(ByVal UserId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Only the user id and cert are sent, and the reply DataSet's tables and columns are
            ' whatever the server puts in them.
            Dim results() As Object = Me.Invoke("GetLatestSharedWorkbooks", New Object() {UserId, cert})
            ' An empty reply casts to Nothing here, not to an empty DataSet, so callers should
            ' check for Nothing before reading tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLatestSharedWorkbooksAsync(ByVal UserId As Integer, ByVal cert As String)
            Me.GetLatestSharedWorkbooksAsync(UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLatestSharedWorkbooksAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetLatestSharedWorkbooksOperationCompleted Is Nothing) Then
                Me.GetLatestSharedWorkbooksOperationCompleted = AddressOf Me.OnGetLatestSharedWorkbooksOperationCompleted
            End If
            ' The completed event hands the DataSet back through Results(0), to be read in the
            ' handler after Error has been checked.
            Me.InvokeAsync("GetLatestSharedWorkbooks", New Object() {UserId, cert}, Me.GetLatestSharedWorkbooksOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLatestSharedWorkbooksOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLatestSharedWorkbooksCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLatestSharedWorkbooksCompleted(Me, New GetLatestSharedWorkbooksCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddLatestSharedWorkbook", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddLatestSharedWorkbook(ByVal RptId As Integer, ByVal UserNames() As Object, ByVal cert As String) As String
            ' UserNames is an Object array, so each name is serialized with its runtime type.
            ' RptId goes first as the report key.
            Dim results() As Object = Me.Invoke("AddLatestSharedWorkbook", New Object() {RptId, UserNames, cert})
            ' The server's String reply is returned without interpretation, and Nothing passes
            ' through as Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddLatestSharedWorkbookAsync(ByVal RptId As Integer, ByVal UserNames() As Object, ByVal cert As String)
            Me.AddLatestSharedWorkbookAsync(RptId, UserNames, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddLatestSharedWorkbookAsync(ByVal RptId As Integer, ByVal UserNames() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.AddLatestSharedWorkbookOperationCompleted Is Nothing) Then
                Me.AddLatestSharedWorkbookOperationCompleted = AddressOf Me.OnAddLatestSharedWorkbookOperationCompleted
            End If
            ' The same three arguments and order as the synchronous call. The user state stays on
            ' the client.
            Me.InvokeAsync("AddLatestSharedWorkbook", New Object() {RptId, UserNames, cert}, Me.AddLatestSharedWorkbookOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddLatestSharedWorkbookOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddLatestSharedWorkbookCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddLatestSharedWorkbookCompleted(Me, New AddLatestSharedWorkbookCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CleanUpLatestShares", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CleanUpLatestShares(ByVal cert As String) As Boolean
            ' The request carries only cert, so the operation acts without any report or user
            ' filter from this side.
            Dim results() As Object = Me.Invoke("CleanUpLatestShares", New Object() {cert})
            ' With Option Strict Off, CType converts the boxed reply. A Nothing reply becomes
            ' False, which cannot be told apart from a reported False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CleanUpLatestSharesAsync(ByVal cert As String)
            ' Uses the four-argument pattern shortened to this method's single argument plus a
            ' Nothing user state.
            Me.CleanUpLatestSharesAsync(cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CleanUpLatestSharesAsync(ByVal cert As String, ByVal userState As Object)
            ' The delegate field is filled lazily here as in the other operations, and the method
            ' it points to is bound at this line.
            If (Me.CleanUpLatestSharesOperationCompleted Is Nothing) Then
                Me.CleanUpLatestSharesOperationCompleted = AddressOf Me.OnCleanUpLatestSharesOperationCompleted
            End If
            ' The cleanup request is sent asynchronously with only cert, and its Boolean reply
            ' reaches the caller through the completed callback's results.
            Me.InvokeAsync("CleanUpLatestShares", New Object() {cert}, Me.CleanUpLatestSharesOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
