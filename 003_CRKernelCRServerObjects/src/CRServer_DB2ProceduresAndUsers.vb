Imports PelreTo.PririRia
Imports CRUsersRoles.CRAdmin
Imports System.Data.Common

Partial Public Class CRServer
    Inherits PelreTo.PririRia.SmartConnection
    Implements IServer, IServerFactory

    Private Sub ProcessCreateDB2Procedure(ByVal obj As Object)
        Dim Proc As CRProcessCommand
        Dim bolRetval As Boolean
        Dim ConnectInfo As String = ""
        Dim ResultsTable As DataTable = Nothing
        Dim SchemaName As String = ""
        Dim ProcName As String = ""
        Dim DropOption As String = ""
        Dim DropProcName As String = ""
        Dim ProcCode As String = ""
        Dim ErrString As String = ""


        Dim DBI As DBInstance.DatabaseClasses.DBInstance
        Dim Conn As DbConnection

        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessCreateDB2Procedure", "a. Request to create a DB2 Stored Procedure", "")
            Exit Sub
        End If


        Try

            Dim MyConnDef As CRSimpleMessage = CType(obj, CRSimpleMessage)

            ConnectInfo = MyConnDef.Message
            SchemaName = MyConnDef.UDF1
            ProcName = MyConnDef.UDF2
            ProcCode = MyConnDef.UDF3
            DropOption = MyConnDef.UDF4
            DropProcName = MyConnDef.UDF5

            If DropOption Is Nothing Then DropOption = "NODROP"
            If DropOption.Trim = "" Then DropOption = "NODROP"

            DBI = New DBInstance.DatabaseClasses.DBInstance(ConnectInfo, DBInstance.DatabaseClasses.ConnectionTypes.DB2)

            Conn = DBI.Connect()

            Try
                'Drop if need be
                If DropOption = "DROP" Then
                    If Conn IsNot Nothing Then
                        If DropProcName Is Nothing Then DropProcName = ""
                        If DropProcName.Trim <> "" Then
                            Dim DropProcCommand As String = "DROP PROCEDURE " & DropProcName

                            DBI.RunNonQuery(Conn, DropProcCommand, 30, ErrString)

                        End If

                    End If
                End If
            Catch ex As Exception
                ErrString = FormatEx(ex)
            End Try

            'Now that it is dropped, create it again
            bolRetval = DBI.CreateProcedure(ProcCode)


            If bolRetval = True Then
                'Then find the procedure that was created:
                ResultsTable = DBI.GetProcedureParameters(SchemaName, ProcName)
            Else
                CRServer_SendError("Unable to create DB2 Stored Procedure", 0, "ProcessCreateDB2Procedure", "b. Request to create a DB2 Stored Procedure", ErrString)
                Exit Sub
            End If

            Proc = New CRProcessCommand("PROCESSCREATEDB2PROCEDURE", CRProcessCommand.CRCommandState.Complete)
            Proc.ObjectToProcess = ResultsTable
            Send(Proc)


        Catch exProc As Exception
            CRServer_SendError(FormatEx(exProc), 0, "ProcessCreateDB2Procedure", "c. Request to create a DB2 Stored Procedure", "Connect String: " & ConnectInfo)
        Finally

            ResultsTable = Nothing

            If Not DBI Is Nothing Then DBI.Close()
            DBI = Nothing

        End Try

    End Sub

    Private Sub ProcessRequestDB2Procedures(ByVal obj As Object)
        Dim Proc As CRProcessCommand
        Dim ConnectInfo As String = ""
        Dim ResultsTable As DataTable
        Dim SchemaDefault As String = ""

        Dim DBI As DBInstance.DatabaseClasses.DBInstance

        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting Connect String", 0, "ProcessRequestDB2Procedures", "a. Obtaining a list of procedures from a DB2 Data Source", "")
            Exit Sub
        End If


        Try

            Dim MyConnDef As CRSimpleMessage = CType(obj, CRSimpleMessage)

            ConnectInfo = MyConnDef.Message
            DBI = New DBInstance.DatabaseClasses.DBInstance(ConnectInfo, DBInstance.DatabaseClasses.ConnectionTypes.DB2)

            DBI.Connect()

            'Return all procedure names available
            ResultsTable = DBI.GetProcedures("*")

            Proc = New CRProcessCommand("PROCESSREQUESTDB2PROCEDURES", CRProcessCommand.CRCommandState.Complete)
            Proc.ObjectToProcess = ResultsTable
            Send(Proc)


        Catch exOCI As Exception
            CRServer_SendError(FormatEx(exOCI), 0, "ProcessRequestDB2Procedures", "c. Obtaining a list of procedures from a DB2 Data Source", "Connect String: " & ConnectInfo)
        Finally

            ResultsTable = Nothing

            If Not DBI Is Nothing Then DBI.Close()
            DBI = Nothing

        End Try

    End Sub


    Private Sub ProcessRequestDB2ProcedureParams(ByVal obj As Object)

        Dim Proc As CRProcessCommand
        Dim ConnectInfo As String = ""
        Dim ResultsTable As DataTable
        Dim ProcName As String = ""
        Dim SchemaName As String = ""

        Dim DBI As DBInstance.DatabaseClasses.DBInstance


        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting Connect String", 0, "ProcessRequestDB2ProcedureParams", "a. Obtaining a list of procedure parameters from a DB2 Data Source", "")
            Exit Sub
        End If

        Try

            Dim MyConnDef As CRSimpleMessage = CType(obj, CRSimpleMessage)

            ConnectInfo = MyConnDef.Message
            SchemaName = MyConnDef.UDF1
            ProcName = MyConnDef.UDF2
            DBI = New DBInstance.DatabaseClasses.DBInstance(ConnectInfo, DBInstance.DatabaseClasses.ConnectionTypes.DB2)

            DBI.Connect()

            ResultsTable = DBI.GetProcedureParameters(SchemaName, ProcName)

            Proc = New CRProcessCommand("PROCESSREQUESTDB2PROCEDUREPARAMS", CRProcessCommand.CRCommandState.Complete)
            Proc.ObjectToProcess = ResultsTable
            Send(Proc)


        Catch exOCI As Exception
            CRServer_SendError(FormatEx(exOCI), 0, "ProcessRequestDB2ProcedureParams", "c. Obtaining a list of procedure parameters from a DB2 Data Source", "Connect String: " & ConnectInfo)
        Finally

            ResultsTable = Nothing

            If Not DBI Is Nothing Then DBI.Close()
            DBI = Nothing

        End Try

    End Sub

    Private Sub ProcessGetDB2ProcedureCode(ByVal obj As Object)
        Dim Proc As CRProcessCommand
        Dim ConnectInfo As String = ""
        Dim ResultsTable As DataTable = Nothing
        Dim SchemaName As String = ""
        Dim ProcName As String = ""
        Dim ProcCode As String = ""

        Dim DBI As DBInstance.DatabaseClasses.DBInstance

        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessGetDB2ProcedureCode", "a. Request to retrieve DB2 Procedure definition", "")
            Exit Sub
        End If


        Try

            Dim MyConnDef As CRSimpleMessage = CType(obj, CRSimpleMessage)

            ConnectInfo = MyConnDef.Message
            SchemaName = MyConnDef.UDF1
            ProcName = MyConnDef.UDF2

            DBI = New DBInstance.DatabaseClasses.DBInstance(ConnectInfo, DBInstance.DatabaseClasses.ConnectionTypes.DB2)

            DBI.Connect()

            ProcCode = DBI.GetDB2ProcedureCode(SchemaName.Trim, ProcName.Trim)

            Proc = New CRProcessCommand("PROCESSGETDB2PROCEDURECODE", CRProcessCommand.CRCommandState.Complete)
            Proc.ObjectToProcess = ProcCode
            Send(Proc)


        Catch exProc As Exception
            CRServer_SendError(FormatEx(exProc), 0, "ProcessGetDB2ProcedureCode", "c.  Request to retrieve DB2 Procedure definition", "Connect String: " & ConnectInfo)
        Finally

            ResultsTable = Nothing

            If Not DBI Is Nothing Then DBI.Close()
            DBI = Nothing

        End Try

    End Sub

    Private Sub ProcessRequestUsersAndRoles(ByVal obj As Object)


        Dim Proc As CRProcessCommand

        Try

            Dim UsersAndRoleData As CRUsersAndRoleData = UserRoleFunctions.GetAllUserAndRoleData()

            Proc = New CRProcessCommand( _
                "PROCESSUSERSANDROLES", _
                CRProcessCommand.CRCommandState.Complete)

            Proc.ObjectToProcess = UsersAndRoleData

            Send(Proc)


        Catch exNFS As Exception
            CRServer_SendError(FormatEx(exNFS), _
                              0, _
                              "ProcessRequestUsersAndRoles", _
                              "c. Attempting GetAllUserAndRoleData()", _
                              "")
        Finally
        End Try

    End Sub

    Private Sub ProcessAddUser(ByVal obj As Object)

        Dim Proc As CRProcessCommand
        Dim MyUser As CRSimpleMessage
        Dim bolAdminBit As Boolean

        Dim bolRet As Boolean = False

        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage Structure with username and password", _
                              0, _
                              "ProcessAddUser", _
                              "a. Checking for valid structure in ProcessAddUser", _
                              "")
            Exit Sub
        End If

        Try

            MyUser = CType(obj, CRSimpleMessage)

            If MyUser.UDF2 = "True" Then
                bolAdminBit = True
            Else
                bolAdminBit = False
            End If

            bolRet = UserRoleFunctions.AddUser(MyUser.Message, MyUser.UDF1, bolAdminBit)

            If bolRet = True Then
                Dim OkMsg As CRSimpleMessage = New CRSimpleMessage("OK")

                Proc = New CRProcessCommand("PROCESSADDUSERS", CRProcessCommand.CRCommandState.Complete)
                Proc.ObjectToProcess = OkMsg
                Send(Proc)

            Else
                CRServer_SendError("Error attempting to create user", _
                                   0, _
                                   "ProcessAddUser", _
                                   "b. Attempting to create user", _
                                   UserRoleFunctions.LastErrorString)

            End If

        Catch exNFS As Exception
            CRServer_SendError(FormatEx(exNFS), _
                              0, _
                              "ProcessAddUser", _
                              "c. Attempting to create user", _
                              "")
        Finally
        End Try

    End Sub

    Private Sub ProcessAddUserLike(ByVal obj As Object)
        Dim Proc As CRProcessCommand
        Dim MyUser As CRSimpleMessage
        Dim bolRet As Boolean = False

        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage Structure with username and password", _
                              0, _
                              "ProcessAddUserLike", _
                              "a. Checking for valid structure in ProcessAddUserLike", _
                              "")
            Exit Sub
        End If

        Try

            MyUser = CType(obj, CRSimpleMessage)

            bolRet = UserRoleFunctions.CreateUserLike(MyUser.Message, MyUser.UDF1, MyUser.UDF2, "", "", "")

            If bolRet = True Then

                Dim OkMsg As CRSimpleMessage = New CRSimpleMessage("OK")

                Proc = New CRProcessCommand("PROCESSADDUSERS", CRProcessCommand.CRCommandState.Complete)
                Proc.ObjectToProcess = OkMsg
                Send(Proc)

            Else
                CRServer_SendError("Error attempting to create user", _
                                   0, _
                                   "ProcessAddUserLike", _
                                   "b. Attempting to create user like another user", _
                                   UserRoleFunctions.LastErrorString)

            End If

        Catch exNFS As Exception
            CRServer_SendError(FormatEx(exNFS), _
                              0, _
                              "ProcessAddUserLike", _
                              "c. Attempting to create user like another user", _
                              "")
        Finally
        End Try

    End Sub


    'ChangePassword needs to pass the user and the password in clear text (unencrypted)
    Private Sub ProcessChangePassword(ByVal obj As Object)

        Dim Proc As CRProcessCommand
        Dim MyUser As CRSimpleMessage = Nothing
        Dim bolRet As Boolean = False

        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage Structure with username and password", _
                              0, _
                              "ProcessChangePassword", _
                              "a. Checking for valid structure in ProcessChangePassword", _
                              "")
            Exit Sub
        End If

        Try

            MyUser = CType(obj, CRSimpleMessage)

            bolRet = UserRoleFunctions.ChangeUserPassword(MyUser.Message, MyUser.UDF1)

            If bolRet = True Then

                Dim OkMsg As CRSimpleMessage = New CRSimpleMessage("OK")

                Proc = New CRProcessCommand("PROCESSCHANGEPASSWORD", CRProcessCommand.CRCommandState.Complete)
                Proc.ObjectToProcess = OkMsg
                Send(Proc)

            Else
                CRServer_SendError("Error attempting to change user password", _
                                   0, _
                                   "ProcessChangePassword", _
                                   "b. Attempting to change password", _
                                   UserRoleFunctions.LastErrorString)

            End If

        Catch exNFS As Exception
            CRServer_SendError(FormatEx(exNFS), _
                              0, _
                              "ProcessChangePassword", _
                              "c. Attempting to Change password", _
                              MyUser.Message)
        Finally
        End Try

    End Sub


    'Handle OLE AUTOMATION interactions with the Cr Server
    Private Sub ProcessGetPassword(ByVal obj As Object)

        Dim Proc As CRProcessCommand
        Dim MyUser As CRSimpleMessage = Nothing
        Dim bolRet As Boolean = False

        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage Structure with username and SystemKey", _
                              0, _
                              "ProcessGetPassword", _
                              "a. Checking for valid structure in ProcessGetPassword", _
                              "")
            Exit Sub
        End If

        Try

            MyUser = CType(obj, CRSimpleMessage)

            'Do not do anything until we are sure we are talking to the SYSTEM
            If MyUser.UDF1 Is Nothing Then MyUser.UDF1 = ""
            If MyUser.UDF1 <> "SYSTEM_KEY_PLACEHOLDER" Then
                CRServer_SendError("Expecting CRSimpleMessage Structure with username and SystemKey - Invalid System Key given", _
                                   0, _
                                   "ProcessGetPassword", _
                                   "a. Checking for valid structure in ProcessGetPassword", _
                                   "")
                Exit Sub
            End If

            Dim strRetVal As String = UserRoleFunctions.GetUserDecryptedPassword(MyUser.Message)

            'Return the result regardless 
            If strRetVal Is Nothing Then strRetVal = ""
            Dim ReturnMsg As CRSimpleMessage = New CRSimpleMessage(strRetVal)

            Proc = New CRProcessCommand("PROCESSGETPASSWORD", CRProcessCommand.CRCommandState.Complete)
            Proc.ObjectToProcess = ReturnMsg
            Send(Proc)

        Catch exNFS As Exception
            CRServer_SendError(FormatEx(exNFS), _
                              0, _
                              "ProcessGetPassword", _
                              "c. Attempting to Get password", _
                              MyUser.Message)
        Finally
        End Try

    End Sub

    'Set the admin bit for any user
    Private Sub ProcessSetUserAdminBit(ByVal obj As Object)

        Dim Proc As CRProcessCommand
        Dim MyUser As CRSimpleMessage = Nothing
        Dim bolRet As Boolean = False
        Dim bolAdminBit As Boolean

        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage Structure with username and Admin Bit", _
                              0, _
                              "ProcessSetUserAdminBit", _
                              "a. Checking for valid structure in ProcessSetUserAdminBit", _
                              "")
            Exit Sub
        End If

        Try

            MyUser = CType(obj, CRSimpleMessage)

            If MyUser.UDF1 = "True" Then
                bolAdminBit = True
            Else
                bolAdminBit = False
            End If

            bolRet = UserRoleFunctions.SetAdminBit(MyUser.Message, bolAdminBit)

            If bolRet = True Then

                Dim OkMsg As CRSimpleMessage = New CRSimpleMessage("OK")

                Proc = New CRProcessCommand("PROCESSUSERADMINBIT", CRProcessCommand.CRCommandState.Complete)
                Proc.ObjectToProcess = OkMsg
                Send(Proc)

            Else
                CRServer_SendError("Error attempting to change user admin bit", _
                                   0, _
                                   "ProcessSetUserAdminBit", _
                                   "b. Attempting to change admin bit", _
                                   MyUser.Message)

            End If

        Catch exNFS As Exception
            CRServer_SendError(FormatEx(exNFS), _
                              0, _
                              "ProcessSetUserAdminBit", _
                              "c. Attempting to set user admin bit", _
                              MyUser.Message)
        Finally
        End Try

    End Sub
    Private Sub ProcessDeleteUser(ByVal obj As Object)

        Dim Proc As CRProcessCommand
        Dim MyUser As CRSimpleMessage = Nothing
        Dim bolRet As Boolean = False

        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage Structure with username", _
                              0, _
                              "ProcessDeleteUser", _
                              "a. Checking for valid structure in ProcessDeleteUser", _
                              "")
            Exit Sub
        End If

        Try

            MyUser = CType(obj, CRSimpleMessage)

            bolRet = UserRoleFunctions.DeleteAllTracesOfUser(MyUser.Message)

            If bolRet = True Then

                Dim OkMsg As CRSimpleMessage = New CRSimpleMessage("OK")

                Proc = New CRProcessCommand("PROCESSDELETEUSER", CRProcessCommand.CRCommandState.Complete)
                Proc.ObjectToProcess = OkMsg
                Send(Proc)

            Else
                CRServer_SendError("Error attempting to remove user account", _
                                   0, _
                                   "ProcessDeleteUser", _
                                   "b. Attempting to delete a user account", _
                                   UserRoleFunctions.LastErrorString)

            End If

        Catch exNFS As Exception
            CRServer_SendError(FormatEx(exNFS), _
                              0, _
                              "ProcessDeleteUser", _
                              "c. Attempting to delete a user account", _
                              MyUser.Message)
        Finally
        End Try

    End Sub


    Private Sub ProcessAddUserToRole(ByVal obj As Object)

        Dim Proc As CRProcessCommand
        Dim Req As CRSimpleMessage = Nothing
        Dim bolRet As Boolean = False

        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage Structure with username and role", _
                              0, _
                              "ProcessAddUserToRole", _
                              "a. Checking for valid structure in ProcessAddUserToRole", _
                              "")
            Exit Sub
        End If

        Try

            Req = CType(obj, CRSimpleMessage)

            bolRet = UserRoleFunctions.AddUserToRole(Req.Message, Req.UDF1, Req.UDF2)

            If bolRet = True Then

                Dim OkMsg As CRSimpleMessage = New CRSimpleMessage("OK")

                Proc = New CRProcessCommand("PROCESSADDUSERTOROLE", CRProcessCommand.CRCommandState.Complete)
                Proc.ObjectToProcess = OkMsg
                Send(Proc)

            Else
                CRServer_SendError("Error attempting to add user to role", _
                                  0, _
                                  "ProcessAddUserToRole", _
                                  "b. Attempting to user to Role", _
                                  Req.Message & " - " & Req.UDF1 & vbCrLf & _
                                  UserRoleFunctions.LastErrorString)
            End If

        Catch exNFS As Exception
            CRServer_SendError(FormatEx(exNFS), _
                              0, _
                              "ProcessAddUserToRole", _
                              "c. Attempting to add user to Role", _
                              Req.Message & " - " & Req.UDF1)
        Finally
        End Try

    End Sub

    Private Sub ProcessRemoveUserFromRole(ByVal obj As Object)

        Dim Proc As CRProcessCommand
        Dim Req As CRSimpleMessage = Nothing
        Dim bolRet As Boolean = False

        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage Structure with username and role", _
                              0, _
                              "ProcessAddUserToRole", _
                              "a. Checking for valid structure in ProcessRemoveUserFromRole", _
                              "")
            Exit Sub
        End If

        Try

            Req = CType(obj, CRSimpleMessage)

            bolRet = UserRoleFunctions.RemoveUserFromRole(Req.Message, Req.UDF1, Req.UDF2)

            If bolRet = True Then

                Dim OkMsg As CRSimpleMessage = New CRSimpleMessage("OK")

                Proc = New CRProcessCommand("PROCESSREMOVEUSERFROMROLE", CRProcessCommand.CRCommandState.Complete)
                Proc.ObjectToProcess = OkMsg
                Send(Proc)

            Else
                CRServer_SendError("Error attempting to remove user from role", _
                                  0, _
                                  "ProcessRemoveUserFromRole", _
                                  "b. Attempting to Remove User From Role", _
                                  Req.Message & " - " & Req.UDF1 & vbCrLf & _
                                  UserRoleFunctions.LastErrorString)
            End If

        Catch exNFS As Exception
            CRServer_SendError(FormatEx(exNFS), _
                              0, _
                              "ProcessRemoveUserFromRole", _
                              "c. Attempting to remove user from role", _
                              Req.Message & " - " & Req.UDF1)
        Finally
        End Try

    End Sub

    'Handle Work Flow and creation of folders:
    Private Sub ProcessDirectory(ByVal obj As Object)
        Dim Proc As CRProcessCommand
        Dim CmdString As String
        Dim Req As CRSimpleMessage = Nothing
        Dim bolRet As Boolean = False

        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage Structure with directory command", _
                              0, _
                              "ProcessDirectory", _
                              "a. Checking for valid structure in ProcessDirectory", _
                              "")
            Exit Sub
        End If

        Try

            Req = CType(obj, CRSimpleMessage)

            CmdString = Req.Message

            Dim FolderName As String = Req.UDF1

            If CmdString = "CREATEDIR" Then

                'Check for the existance a directory
                If System.IO.Directory.Exists(FolderName) Then
                    'That directory already exists.
                    Dim Resp As New CRSimpleMessage("Folder already exists")
                    Dim MyCmd As New CRProcessCommand("FILEIO_DIRECTORYCREATED", CRProcessCommand.CRCommandState.Complete)
                    MyCmd.ObjectToProcess = Resp
                    Me.Send(MyCmd)
                Else
                    'Try to create that directory (or folder path)
                    System.IO.Directory.CreateDirectory(FolderName)
                    If System.IO.Directory.Exists(FolderName) Then
                        'The folder (directory) has been successfully created
                        Dim Resp As New CRSimpleMessage("OK")
                        Dim MyCmd As New CRProcessCommand("FILEIO_DIRECTORYCREATED", CRProcessCommand.CRCommandState.Complete)
                        MyCmd.ObjectToProcess = Resp
                        Me.Send(MyCmd)
                    Else
                        'Return an error here.
                        CRServer_SendError("Error creating folder", _
                                          0, _
                                          "ProcessCreateDirectory", _
                                          "b. Attempting to create new folder", _
                                          Req.Message & " - " & Req.UDF1)

                    End If
                End If
            End If


        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), _
                              0, _
                              "ProcessCreateDirecotory", _
                              "c. Attempting to create new folder", _
                              Req.Message & " - " & Req.UDF1)
        End Try

    End Sub

    Private Sub ProcessRemoveDirectory(ByVal obj As Object)

        Dim Proc As CRProcessCommand
        Dim CmdString As String
        Dim Req As CRSimpleMessage = Nothing
        Dim bolRet As Boolean = False

        If TypeOf (obj) IsNot CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage Structure with directory command", _
                              0, _
                              "ProcessRemoveDirectory", _
                              "a. Checking for valid structure in ProcessRemoveDirectory", _
                              "")
            Exit Sub
        End If

        Try

            Req = CType(obj, CRSimpleMessage)

            CmdString = Req.Message

            Dim FolderName As String = Req.UDF1

            If CmdString = "REMOVEDIR" Then

                'Check for the existance a directory
                If Not System.IO.Directory.Exists(FolderName) Then
                    'That directory does not exist.
                    Dim Resp As New CRSimpleMessage("Folder does not exist")
                    Dim MyCmd As New CRProcessCommand("FILEIO_DIRECTORYREMOVED", CRProcessCommand.CRCommandState.Complete)
                    MyCmd.ObjectToProcess = Resp
                    Me.Send(MyCmd)
                Else

                    'Try to remove that directory (or folder path)
                    Dim RemoveError As String
                    Try
                        RemoveError = ""
                        System.IO.Directory.Delete(FolderName)
                    Catch exR As Exception
                        RemoveError = PelreTo.PririRia.StreamHelper.ParseException(exR)
                    End Try

                    If Not System.IO.Directory.Exists(FolderName) Then
                        'The folder (directory) has been successfully removed
                        Dim Resp As New CRSimpleMessage("OK")
                        Dim MyCmd As New CRProcessCommand("FILEIO_DIRECTORYREMOVED", CRProcessCommand.CRCommandState.Complete)
                        MyCmd.ObjectToProcess = Resp
                        Me.Send(MyCmd)
                    Else
                        'Return an error here.
                        Dim Resp As CRSimpleMessage
                        If InStr(RemoveError.ToUpper, "EMPTY") > 0 Then
                            Resp = New CRSimpleMessage("Unable to remove folder, it is not empty")
                        Else
                            Resp = New CRSimpleMessage("Unable to remove folder" & vbCrLf & RemoveError)
                        End If
                        Dim MyCmd As New CRProcessCommand("FILEIO_DIRECTORYREMOVED", CRProcessCommand.CRCommandState.Complete)
                        MyCmd.ObjectToProcess = Resp
                        Me.Send(MyCmd)
                    End If

                End If
            End If


        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), _
                              0, _
                              "ProcessRemoveDirecotory", _
                              "c. Attempting to remove folder", _
                              Req.Message & " - " & Req.UDF1)
        End Try

    End Sub


End Class
