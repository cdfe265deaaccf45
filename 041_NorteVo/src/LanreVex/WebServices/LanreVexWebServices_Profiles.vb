' Client-side proxy methods that send SOAP requests to a remote profile service and return its
' replies, either by blocking or through completion events. Each remote operation is a group of
' four members. A blocking function calls the base class Invoke and casts the first result. A
' short async overload forwards with a Nothing user state. A full async overload creates the
' completion delegate on first use and calls InvokeAsync. A private handler turns the base class's
' InvokeCompletedEventArgs into the operation's own event args. The delegate fields and the events
' named after each operation are the state these members share, and every request carries a cert
' string as its last argument.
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
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfilesView", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfilesView(ByVal cert As String) As System.Data.DataSet
            ' Invoke finds this method by the name given and serializes the array into a wrapped
            ' document-literal body under the SOAP action from the attribute, then blocks until
            ' the reply arrives. A SOAP fault or transport error surfaces here as an exception
            ' rather than as a return value. The name string must match this function's own name,
            ' so renaming one without the other breaks the call.
            Dim results() As Object = Me.Invoke("GetProfilesView", New Object() {cert})
            ' Element 0 of the results array holds the deserialized return value; a nil result
            ' reaches the caller as Nothing rather than an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProfilesViewAsync(ByVal cert As String)
            ' Passing Nothing as user state means this call cannot later be singled out by
            ' CancelAsync, and the completion event reports Nothing in UserState.
            Me.GetProfilesViewAsync(cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProfilesViewAsync(ByVal cert As String, ByVal userState As Object)
            ' The delegate is built once and kept in a field, so every later async call for this
            ' operation reuses the same callback instead of creating a new one.
            If (Me.GetProfilesViewOperationCompleted Is Nothing) Then
                Me.GetProfilesViewOperationCompleted = AddressOf Me.OnGetProfilesViewOperationCompleted
            End If
            ' The base class tracks calls that are still in flight by userState, so a non-Nothing
            ' state must differ for each outstanding call or InvokeAsync rejects it. The callback
            ' is raised through the synchronization context captured when the call starts, which
            ' in a UI application is the caller's thread.
            Me.InvokeAsync("GetProfilesView", New Object() {cert}, Me.GetProfilesViewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when InvokeAsync finishes, whether the call succeeded, failed or was cancelled, and
        ''' receives the base class's InvokeCompletedEventArgs as a plain Object.
        ''' </summary>
        Private Sub OnGetProfilesViewOperationCompleted(ByVal arg As Object)
            ' The hidden backing field of a VB event is Nothing while no handler is attached, so
            ' with no subscriber the result, including any error, is discarded without notice.
            If (Not (Me.GetProfilesViewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are handed over unchanged; a failure is
                ' not thrown here but carried in the args for the handler to examine.
                RaiseEvent GetProfilesViewCompleted(Me, New GetProfilesViewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfileByName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfileByName(ByVal ProfileName As String, ByVal cert As String) As System.Data.DataSet
            ' Values go out in parameter order, ProfileName then cert, because Invoke matches the
            ' array to the method's parameters by position. For example,
            ' GetProfileByName("Default", c) sends a wrapper element holding a ProfileName child
            ' and then a cert child.
            Dim results() As Object = Me.Invoke("GetProfileByName", New Object() {ProfileName, cert})
            ' A reply without a result yields Nothing, so a caller should test for it before
            ' reading Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProfileByNameAsync(ByVal ProfileName As String, ByVal cert As String)
            ' Forwards with Nothing as user state, so concurrent calls through this overload need
            ' no distinct state but cannot be cancelled one by one.
            Me.GetProfileByNameAsync(ProfileName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProfileByNameAsync(ByVal ProfileName As String, ByVal cert As String, ByVal userState As Object)
            ' Created on first use; once set, the same delegate serves every later
            ' GetProfileByNameAsync call on this proxy instance.
            If (Me.GetProfileByNameOperationCompleted Is Nothing) Then
                Me.GetProfileByNameOperationCompleted = AddressOf Me.OnGetProfileByNameOperationCompleted
            End If
            ' The arguments are packed in the same order as in the blocking GetProfileByName, and
            ' the reply arrives through OnGetProfileByNameOperationCompleted.
            Me.InvokeAsync("GetProfileByName", New Object() {ProfileName, cert}, Me.GetProfileByNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProfileByNameOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the completed call's DataSet or error is dropped.
            If (Not (Me.GetProfileByNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives the raw Results array wrapped in the typed args, together
                ' with Error and Cancelled exactly as the base class reported them.
                RaiseEvent GetProfileByNameCompleted(Me, New GetProfileByNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfileById", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfileById(ByVal ProfileId As Integer, ByVal cert As String) As System.Data.DataSet
            ' ProfileId is boxed as an Integer in the array and serialized as an int element. For
            ' example, GetProfileById(7, c) sends 7 followed by the cert string.
            Dim results() As Object = Me.Invoke("GetProfileById", New Object() {ProfileId, cert})
            ' The cast expects the reply to deserialize to a DataSet, as for the two lookups
            ' above; Nothing comes back when the result is nil.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProfileByIdAsync(ByVal ProfileId As Integer, ByVal cert As String)
            ' Forwards with a Nothing user state.
            Me.GetProfileByIdAsync(ProfileId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProfileByIdAsync(ByVal ProfileId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and reused by all later GetProfileByIdAsync calls.
            If (Me.GetProfileByIdOperationCompleted Is Nothing) Then
                Me.GetProfileByIdOperationCompleted = AddressOf Me.OnGetProfileByIdOperationCompleted
            End If
            ' Uses the same two-element layout, Integer then String, as the blocking
            ' GetProfileById.
            Me.InvokeAsync("GetProfileById", New Object() {ProfileId, cert}, Me.GetProfileByIdOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProfileByIdOperationCompleted(ByVal arg As Object)
            ' Nothing here means no subscriber, in which case the outcome is not reported
            ' anywhere.
            If (Not (Me.GetProfileByIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState pass through untouched for the subscriber to
                ' inspect.
                RaiseEvent GetProfileByIdCompleted(Me, New GetProfileByIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateProfile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateProfile(ByVal ProfileName As String, ByVal Description As String, ByVal WorldId As Integer, ByVal TableName As String, ByVal TableAlias As String, ByVal ColumnName As String, ByVal ColumnType As String, ByVal sOperator As String, ByVal Value1 As String, ByVal Value2 As String, ByVal AsSQL As String, ByVal AsXPath As String, ByVal cert As String) As String
            ' Thirteen values go out, ending with cert. Only WorldId is numeric; all the others,
            ' including the operator and both values, travel as strings, so callers convert them
            ' before calling. Because Invoke pairs array slots with parameters by position,
            ' reordering this array without reordering the signature would send values under the
            ' wrong element names.
            Dim results() As Object = Me.Invoke("CreateProfile", New Object() {ProfileName, Description, WorldId, TableName, TableAlias, ColumnName, ColumnType, sOperator, Value1, Value2, AsSQL, AsXPath, cert})
            ' The reply is a string, passed back without parsing; Nothing is returned when the
            ' server sends a nil result.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CreateProfileAsync(ByVal ProfileName As String, ByVal Description As String, ByVal WorldId As Integer, ByVal TableName As String, ByVal TableAlias As String, ByVal ColumnName As String, ByVal ColumnType As String, ByVal sOperator As String, ByVal Value1 As String, ByVal Value2 As String, ByVal AsSQL As String, ByVal AsXPath As String, ByVal cert As String)
            ' Forwards all thirteen values unchanged, adding a Nothing user state as the
            ' fourteenth argument.
            Me.CreateProfileAsync(ProfileName, Description, WorldId, TableName, TableAlias, ColumnName, ColumnType, sOperator, Value1, Value2, AsSQL, AsXPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CreateProfileAsync(ByVal ProfileName As String, ByVal Description As String, ByVal WorldId As Integer, ByVal TableName As String, ByVal TableAlias As String, ByVal ColumnName As String, ByVal ColumnType As String, ByVal sOperator As String, ByVal Value1 As String, ByVal Value2 As String, ByVal AsSQL As String, ByVal AsXPath As String, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and reused by all later CreateProfileAsync calls.
            If (Me.CreateProfileOperationCompleted Is Nothing) Then
                Me.CreateProfileOperationCompleted = AddressOf Me.OnCreateProfileOperationCompleted
            End If
            ' This array must list the values in the same order as the one in the blocking
            ' CreateProfile; a value added to one and not the other would shift every later
            ' element.
            Me.InvokeAsync("CreateProfile", New Object() {ProfileName, Description, WorldId, TableName, TableAlias, ColumnName, ColumnType, sOperator, Value1, Value2, AsSQL, AsXPath, cert}, Me.CreateProfileOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateProfileOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, the string reply and any fault from the create call are
            ' dropped.
            If (Not (Me.CreateProfileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The subscriber gets the results array and the error state exactly as the base
                ' class reported them.
                RaiseEvent CreateProfileCompleted(Me, New CreateProfileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProfile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProfile(ByVal ProfileId As Integer, ByVal ProfileName As String, ByVal Description As String, ByVal WorldId As Integer, ByVal TableName As String, ByVal TableAlias As String, ByVal ColumnName As String, ByVal ColumnType As String, ByVal sOperator As String, ByVal Value1 As String, ByVal Value2 As String, ByVal AsSQL As String, ByVal AsXPath As String, ByVal cert As String) As String
            ' The same thirteen values as CreateProfile, with ProfileId placed first, fourteen in
            ' all. Keeping this layout in step with CreateProfile matters whenever a field is
            ' added to either operation.
            Dim results() As Object = Me.Invoke("UpdateProfile", New Object() {ProfileId, ProfileName, Description, WorldId, TableName, TableAlias, ColumnName, ColumnType, sOperator, Value1, Value2, AsSQL, AsXPath, cert})
            ' The reply is a string returned as received, or Nothing for a nil result.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateProfileAsync(ByVal ProfileId As Integer, ByVal ProfileName As String, ByVal Description As String, ByVal WorldId As Integer, ByVal TableName As String, ByVal TableAlias As String, ByVal ColumnName As String, ByVal ColumnType As String, ByVal sOperator As String, ByVal Value1 As String, ByVal Value2 As String, ByVal AsSQL As String, ByVal AsXPath As String, ByVal cert As String)
            ' Forwards the fourteen values and a Nothing user state.
            Me.UpdateProfileAsync(ProfileId, ProfileName, Description, WorldId, TableName, TableAlias, ColumnName, ColumnType, sOperator, Value1, Value2, AsSQL, AsXPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateProfileAsync(ByVal ProfileId As Integer, ByVal ProfileName As String, ByVal Description As String, ByVal WorldId As Integer, ByVal TableName As String, ByVal TableAlias As String, ByVal ColumnName As String, ByVal ColumnType As String, ByVal sOperator As String, ByVal Value1 As String, ByVal Value2 As String, ByVal AsSQL As String, ByVal AsXPath As String, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and reused by all later UpdateProfileAsync calls.
            If (Me.UpdateProfileOperationCompleted Is Nothing) Then
                Me.UpdateProfileOperationCompleted = AddressOf Me.OnUpdateProfileOperationCompleted
            End If
            ' The layout is identical to the blocking UpdateProfile array, ProfileId first and
            ' cert last.
            Me.InvokeAsync("UpdateProfile", New Object() {ProfileId, ProfileName, Description, WorldId, TableName, TableAlias, ColumnName, ColumnType, sOperator, Value1, Value2, AsSQL, AsXPath, cert}, Me.UpdateProfileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProfileOperationCompleted(ByVal arg As Object)
            ' No subscriber means the outcome of the update is never reported to the caller.
            If (Not (Me.UpdateProfileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes through the base class results unchanged.
                RaiseEvent UpdateProfileCompleted(Me, New UpdateProfileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProfile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteProfile(ByVal ProfileId As Integer, ByVal cert As String) As String
            ' Two values, ProfileId as Integer then cert; for example, DeleteProfile(12, c) sends
            ' 12 and then the cert string.
            Dim results() As Object = Me.Invoke("DeleteProfile", New Object() {ProfileId, cert})
            ' The reply is a string returned as received; a fault is thrown by Invoke above rather
            ' than reported here.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteProfileAsync(ByVal ProfileId As Integer, ByVal cert As String)
            ' Forwards with a Nothing user state.
            Me.DeleteProfileAsync(ProfileId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteProfileAsync(ByVal ProfileId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and reused for all later DeleteProfileAsync calls.
            If (Me.DeleteProfileOperationCompleted Is Nothing) Then
                Me.DeleteProfileOperationCompleted = AddressOf Me.OnDeleteProfileOperationCompleted
            End If
            ' Same two-element layout as the blocking DeleteProfile.
            Me.InvokeAsync("DeleteProfile", New Object() {ProfileId, cert}, Me.DeleteProfileOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteProfileOperationCompleted(ByVal arg As Object)
            ' Without a handler, the delete's reply and any fault are discarded.
            If (Not (Me.DeleteProfileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the error and cancellation flags through for the subscriber to examine.
                RaiseEvent DeleteProfileCompleted(Me, New DeleteProfileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesProfileExistById", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesProfileExistById(ByVal ProfileId As Integer, ByVal cert As String) As String
            ' Sends ProfileId and cert in that order and blocks until the reply arrives.
            Dim results() As Object = Me.Invoke("DoesProfileExistById", New Object() {ProfileId, cert})
            ' The answer is typed as String, not Boolean, so callers must interpret its text
            ' themselves; Nothing is possible when the result is nil.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoesProfileExistByIdAsync(ByVal ProfileId As Integer, ByVal cert As String)
            ' Forwards with a Nothing user state.
            Me.DoesProfileExistByIdAsync(ProfileId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoesProfileExistByIdAsync(ByVal ProfileId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and reused by all later DoesProfileExistByIdAsync calls.
            If (Me.DoesProfileExistByIdOperationCompleted Is Nothing) Then
                Me.DoesProfileExistByIdOperationCompleted = AddressOf Me.OnDoesProfileExistByIdOperationCompleted
            End If
            ' Same two-element layout as the blocking DoesProfileExistById.
            Me.InvokeAsync("DoesProfileExistById", New Object() {ProfileId, cert}, Me.DoesProfileExistByIdOperationCompleted, userState)
        End Sub
        
        Private Sub OnDoesProfileExistByIdOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the existence answer is lost.
            If (Not (Me.DoesProfileExistByIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the results and error state through unchanged.
                RaiseEvent DoesProfileExistByIdCompleted(Me, New DoesProfileExistByIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesProfileExistByName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesProfileExistByName(ByVal ProfileName As String, ByVal cert As String) As String
            ' The name-based counterpart of DoesProfileExistById; the lookup key travels as a
            ' string.
            Dim results() As Object = Me.Invoke("DoesProfileExistByName", New Object() {ProfileName, cert})
            ' The answer is typed as String, as in the id-based check, so callers interpret its
            ' text the same way.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoesProfileExistByNameAsync(ByVal ProfileName As String, ByVal cert As String)
            ' Forwards with a Nothing user state.
            Me.DoesProfileExistByNameAsync(ProfileName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoesProfileExistByNameAsync(ByVal ProfileName As String, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and reused by all later DoesProfileExistByNameAsync calls.
            If (Me.DoesProfileExistByNameOperationCompleted Is Nothing) Then
                Me.DoesProfileExistByNameOperationCompleted = AddressOf Me.OnDoesProfileExistByNameOperationCompleted
            End If
            ' Same two-string layout as the blocking DoesProfileExistByName.
            Me.InvokeAsync("DoesProfileExistByName", New Object() {ProfileName, cert}, Me.DoesProfileExistByNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnDoesProfileExistByNameOperationCompleted(ByVal arg As Object)
            ' Without a handler, the reply is dropped.
            If (Not (Me.DoesProfileExistByNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the results and error state through unchanged.
                RaiseEvent DoesProfileExistByNameCompleted(Me, New DoesProfileExistByNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfileId", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfileId(ByVal ProfileName As String, ByVal cert As String) As String
            ' Maps a profile name to its id on the server, using the same two-string layout as the
            ' other name-based calls.
            Dim results() As Object = Me.Invoke("GetProfileId", New Object() {ProfileName, cert})
            ' The id comes back as a String, although the other calls in this class take ProfileId
            ' as Integer, so a caller converts it before passing it on and must allow for Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProfileIdAsync(ByVal ProfileName As String, ByVal cert As String)
            ' Forwards with a Nothing user state.
            Me.GetProfileIdAsync(ProfileName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProfileIdAsync(ByVal ProfileName As String, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and reused by all later GetProfileIdAsync calls.
            If (Me.GetProfileIdOperationCompleted Is Nothing) Then
                Me.GetProfileIdOperationCompleted = AddressOf Me.OnGetProfileIdOperationCompleted
            End If
            ' Same layout as the blocking GetProfileId.
            Me.InvokeAsync("GetProfileId", New Object() {ProfileName, cert}, Me.GetProfileIdOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProfileIdOperationCompleted(ByVal arg As Object)
            ' No subscriber means the returned id is never delivered.
            If (Not (Me.GetProfileIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the results and error state through unchanged.
                RaiseEvent GetProfileIdCompleted(Me, New GetProfileIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddUserRoleToProfile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddUserRoleToProfile(ByVal UserRoleId As Integer, ByVal UserOrRole As String, ByVal ProfileId As Integer, ByVal cert As String) As String
            ' Four values go out in the order UserRoleId, UserOrRole, ProfileId, cert. UserOrRole
            ' is sent exactly as given, with no check made here, and the same integer slot carries
            ' either kind of id.
            Dim results() As Object = Me.Invoke("AddUserRoleToProfile", New Object() {UserRoleId, UserOrRole, ProfileId, cert})
            ' The reply is a string returned as received.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddUserRoleToProfileAsync(ByVal UserRoleId As Integer, ByVal UserOrRole As String, ByVal ProfileId As Integer, ByVal cert As String)
            ' Forwards the four values with a Nothing user state.
            Me.AddUserRoleToProfileAsync(UserRoleId, UserOrRole, ProfileId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddUserRoleToProfileAsync(ByVal UserRoleId As Integer, ByVal UserOrRole As String, ByVal ProfileId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and reused by all later AddUserRoleToProfileAsync calls.
            If (Me.AddUserRoleToProfileOperationCompleted Is Nothing) Then
                Me.AddUserRoleToProfileOperationCompleted = AddressOf Me.OnAddUserRoleToProfileOperationCompleted
            End If
            ' Same four-element order as the blocking AddUserRoleToProfile.
            Me.InvokeAsync("AddUserRoleToProfile", New Object() {UserRoleId, UserOrRole, ProfileId, cert}, Me.AddUserRoleToProfileOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddUserRoleToProfileOperationCompleted(ByVal arg As Object)
            ' Without a handler, the reply and any fault are dropped.
            If (Not (Me.AddUserRoleToProfileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the results and error state through unchanged.
                RaiseEvent AddUserRoleToProfileCompleted(Me, New AddUserRoleToProfileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveUserRoleFromProfile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveUserRoleFromProfile(ByVal UserRoleId As Integer, ByVal UserOrRole As String, ByVal ProfileId As Integer, ByVal cert As String) As String
            ' Uses the same four-value layout as AddUserRoleToProfile, so both calls receive the
            ' same UserRoleId, UserOrRole and ProfileId values for a given link.
            Dim results() As Object = Me.Invoke("RemoveUserRoleFromProfile", New Object() {UserRoleId, UserOrRole, ProfileId, cert})
            ' The reply is a string returned as received.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RemoveUserRoleFromProfileAsync(ByVal UserRoleId As Integer, ByVal UserOrRole As String, ByVal ProfileId As Integer, ByVal cert As String)
            ' Forwards with a Nothing user state.
            Me.RemoveUserRoleFromProfileAsync(UserRoleId, UserOrRole, ProfileId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RemoveUserRoleFromProfileAsync(ByVal UserRoleId As Integer, ByVal UserOrRole As String, ByVal ProfileId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and reused by all later RemoveUserRoleFromProfileAsync calls.
            If (Me.RemoveUserRoleFromProfileOperationCompleted Is Nothing) Then
                Me.RemoveUserRoleFromProfileOperationCompleted = AddressOf Me.OnRemoveUserRoleFromProfileOperationCompleted
            End If
            ' Same four-element order as the blocking RemoveUserRoleFromProfile.
            Me.InvokeAsync("RemoveUserRoleFromProfile", New Object() {UserRoleId, UserOrRole, ProfileId, cert}, Me.RemoveUserRoleFromProfileOperationCompleted, userState)
        End Sub
        
        Private Sub OnRemoveUserRoleFromProfileOperationCompleted(ByVal arg As Object)
            ' No subscriber means the removal's outcome is not reported.
            If (Not (Me.RemoveUserRoleFromProfileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the results and error state through unchanged.
                RaiseEvent RemoveUserRoleFromProfileCompleted(Me, New RemoveUserRoleFromProfileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveAllProfilesFromUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveAllProfilesFromUser(ByVal UserId As Integer, ByVal cert As String) As String
            ' Takes only a user id and cert, with no profile id, so the request is not tied to any
            ' single profile.
            Dim results() As Object = Me.Invoke("RemoveAllProfilesFromUser", New Object() {UserId, cert})
            ' The reply is a string returned as received.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RemoveAllProfilesFromUserAsync(ByVal UserId As Integer, ByVal cert As String)
            ' Forwards with a Nothing user state.
            Me.RemoveAllProfilesFromUserAsync(UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RemoveAllProfilesFromUserAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and reused by all later RemoveAllProfilesFromUserAsync calls.
            If (Me.RemoveAllProfilesFromUserOperationCompleted Is Nothing) Then
                Me.RemoveAllProfilesFromUserOperationCompleted = AddressOf Me.OnRemoveAllProfilesFromUserOperationCompleted
            End If
            ' Same two-element layout as the blocking RemoveAllProfilesFromUser.
            Me.InvokeAsync("RemoveAllProfilesFromUser", New Object() {UserId, cert}, Me.RemoveAllProfilesFromUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnRemoveAllProfilesFromUserOperationCompleted(ByVal arg As Object)
            ' Without a handler, the reply is dropped.
            If (Not (Me.RemoveAllProfilesFromUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the results and error state through unchanged.
                RaiseEvent RemoveAllProfilesFromUserCompleted(Me, New RemoveAllProfilesFromUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveAllProfilesFromRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveAllProfilesFromRole(ByVal RoleId As Integer, ByVal cert As String) As String
            ' The role-based counterpart of RemoveAllProfilesFromUser: it sends a role id and cert
            ' and names no profile.
            Dim results() As Object = Me.Invoke("RemoveAllProfilesFromRole", New Object() {RoleId, cert})
            ' The reply is a string returned as received.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RemoveAllProfilesFromRoleAsync(ByVal RoleId As Integer, ByVal cert As String)
            ' Forwards with a Nothing user state.
            Me.RemoveAllProfilesFromRoleAsync(RoleId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RemoveAllProfilesFromRoleAsync(ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and reused by all later RemoveAllProfilesFromRoleAsync calls.
            If (Me.RemoveAllProfilesFromRoleOperationCompleted Is Nothing) Then
                Me.RemoveAllProfilesFromRoleOperationCompleted = AddressOf Me.OnRemoveAllProfilesFromRoleOperationCompleted
            End If
            ' Same two-element layout as the blocking RemoveAllProfilesFromRole.
            Me.InvokeAsync("RemoveAllProfilesFromRole", New Object() {RoleId, cert}, Me.RemoveAllProfilesFromRoleOperationCompleted, userState)
        End Sub
        
        Private Sub OnRemoveAllProfilesFromRoleOperationCompleted(ByVal arg As Object)
            ' No subscriber means the reply and any fault are discarded.
            If (Not (Me.RemoveAllProfilesFromRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the results and error state through unchanged.
                RaiseEvent RemoveAllProfilesFromRoleCompleted(Me, New RemoveAllProfilesFromRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
    End Class
    
End Namespace
