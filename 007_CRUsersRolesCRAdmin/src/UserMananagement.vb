Option Explicit On 

Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

Imports CRAppConfig.CR

Public Class CRUserRoleFunctions

#Region "Private consts"
    Public Const eValidateMe As String = "REPLACE_WITH_VALIDATION_KEY"
#End Region

#Region "Private Member Vars"
    Private m_UserFilename As String = ""
    Private m_RoleFilename As String = ""
    Private m_UserRoleFilename As String = ""
    Private m_LastError As ErrorTypes
    Private m_LastErrorString As String
    Private m_FileTimeout As Integer
#End Region

#Region "Constructors"
    Sub New()
        Dim oCon As New CRConfigFile
        Dim nScrTimeout As Integer
        'get our standard timeout value
        nScrTimeout = oCon.ConfigSettings.ServerTimeout
        oCon.Cleanup()
        oCon = Nothing
        m_FileTimeout = nScrTimeout
    End Sub
    Sub New(ByVal UserFilename As String)
        m_UserFilename = UserFilename
        m_RoleFilename = ""
        m_UserRoleFilename = ""
        ValidateUserFile()
        Dim oCon As New CRConfigFile
        Dim nScrTimeout As Integer
        'get our standard timeout value
        nScrTimeout = oCon.ConfigSettings.ServerTimeout
        oCon.Cleanup()
        oCon = Nothing
        m_FileTimeout = nScrTimeout
    End Sub
    Sub New(ByVal UserFilename As String, ByVal RoleFilename As String, ByVal UserRoleFilename As String)
        m_UserFilename = UserFilename
        m_RoleFilename = RoleFilename
        m_UserRoleFilename = UserRoleFilename
        ValidateUserFile()
        ValidateRoleFile()
        ValidateUserRoleFile()
        Dim oCon As New CRConfigFile
        Dim nScrTimeout As Integer
        'get our standard timeout value
        nScrTimeout = oCon.ConfigSettings.ServerTimeout
        oCon.Cleanup()
        oCon = Nothing
        m_FileTimeout = nScrTimeout
    End Sub
#End Region

#Region "Public Properties"
    Public Enum ErrorTypes
        InvalidEncryptionKey
        InvalidFilename
    End Enum

    Public ReadOnly Property LastError() As ErrorTypes
        Get
            Return m_LastError
        End Get
    End Property
    Public ReadOnly Property LastErrorString() As String
        Get
            Return m_LastErrorString
        End Get
    End Property


    Public Property UserFilename() As String
        Get
            Return m_UserFilename
        End Get
        Set(ByVal Value As String)
            m_UserFilename = Value
        End Set
    End Property
    Public Property RoleFilename() As String
        Get
            Return m_RoleFilename
        End Get
        Set(ByVal Value As String)
            m_RoleFilename = Value
        End Set
    End Property
    Public Property UserRoleFilename() As String
        Get
            Return m_UserRoleFilename
        End Get
        Set(ByVal Value As String)
            m_UserRoleFilename = Value
        End Set
    End Property

#End Region

#Region "User Management"
    ''' <summary>
    ''' Adds a user to the user file
    ''' </summary>
    ''' <returns>t/f indicating success</returns>
    Public Function AddUser(ByVal Username As String, ByVal Pwd As String, ByVal IsAdmin As Boolean) As Boolean

        Dim bRtn As Boolean
        Dim oUser As CRUser
        Dim oUsers As CRUsers

        bRtn = False
        ValidateUserFile()
        'read the users file
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            oUser = New CRUser(Username, Pwd, eValidateMe)
            oUser.IsAdmin = IsAdmin
            bRtn = oUsers.Add(oUser)
            bRtn = WriteUserFile(oUsers) AndAlso bRtn
        End If
        Return bRtn
    End Function
    Public Function AddUser(ByVal Username As String, ByVal Pwd As String, ByVal Company As String, ByVal Email As String, ByVal Dept As String) As Boolean

        Dim bRtn As Boolean
        Dim oUser As CRUser
        Dim oUsers As CRUsers

        bRtn = False
        ValidateUserFile()
        'read the users file
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            oUser = New CRUser(Username, Pwd, eValidateMe, Company, Email, Dept)
            oUser.IsAdmin = False
            bRtn = oUsers.Add(oUser)
            bRtn = WriteUserFile(oUsers) AndAlso bRtn
        End If
        Return bRtn
    End Function

    ''' <summary>
    ''' Creates a new user with the privileges of an existing user
    ''' </summary>
    ''' <param name="fromUser"> the user you want to copy..</param>
    ''' <param name="toUser"> the new user you want to create..</param>
    ''' <param name="pwd"> the password for the new user..</param>
    ''' <returns>t/f</returns>
    Public Function CreateUserLike(ByVal fromUser As String, ByVal toUser As String, ByVal Pwd As String, ByVal Company As String, ByVal Email As String, ByVal Dept As String) As Boolean
        Dim bRtn As Boolean
        Dim thisRole As String
        Dim thisAppDomain As String
        Dim oUserRole As CRUserRole
        Dim oUserRoles As CRUserRoles
        Dim oArrayList As ArrayList
        'create the user
        bRtn = False
        bRtn = AddUser(toUser, Pwd, Company, Email, Dept)
        If (bRtn = True) Then
            'read the user role file
            ValidateUserRoleFile()
            oUserRoles = ReadUserRoleFile()
            If (IsNothing(oUserRoles) = False) Then
                'loop through assining the new user the roles of the old user..
                oArrayList = oUserRoles.GetRoles(fromUser)
                For Each oUserRole In oArrayList
                    thisRole = oUserRole.Rolename
                    thisAppDomain = oUserRole.AppDomainName
                    bRtn = oUserRoles.Add(toUser, thisRole, thisAppDomain)
                Next
                WriteUserRoleFile(oUserRoles)
            End If
        End If
        oArrayList = Nothing
        Return bRtn
    End Function
    ''' <summary>
    ''' Removes the user from the user file
    ''' </summary>
    Private Function DeleteUser(ByVal Username As String) As Boolean

        Dim bRtn As Boolean
        Dim oUsers As CRUsers

        'we will not let anyone delete the administrator account
        bRtn = False
        If (Username.ToUpper = "ADMINISTRATOR") Then
            Return bRtn
        End If

        ValidateUserFile()

        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            bRtn = oUsers.Remove(Username)
            bRtn = WriteUserFile(oUsers) AndAlso bRtn
        End If
        Return bRtn
    End Function
    ''' <summary>
    ''' Updates a users company info
    ''' </summary>
    Public Function UpdateUserInfo(ByVal Username As String, ByVal Pwd As String, ByVal Company As String, ByVal Email As String, ByVal Dept As String) As Boolean

        Dim oUser As CRUser
        Dim oUsers As CRUsers
        Dim bRtn As Boolean

        bRtn = False
        ValidateUserFile()
        'read the users file
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            If (Pwd.Trim = "") Then
                'the pwd is blank, so get the user, decrypt the old on, and set it as the new pwd
                oUser = oUsers.Item(Username)
                If (IsNothing(oUser) = True) Then
                    Return bRtn
                End If
                Pwd = oUser.GetDecryptedPassword(eValidateMe)
            End If
            bRtn = oUsers.UpdateUser(Username, Pwd, eValidateMe, Company, Email, Dept)
            bRtn = WriteUserFile(oUsers) AndAlso bRtn
        End If
        Return bRtn
    End Function

    Public Function ChangeUserPassword(ByVal Username As String, ByVal Pwd As String) As Boolean
        Dim bRtn As Boolean
        Dim oUsers As CRUsers

        ValidateUserFile()
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            bRtn = oUsers.ChangeUserPassword(Username, Pwd, eValidateMe)
            bRtn = WriteUserFile(oUsers) AndAlso bRtn
        End If
        Return bRtn
    End Function
    Public Function SetAdminBit(ByVal Username As String, ByVal IsAdmin As Boolean) As Boolean
        Dim bRtn As Boolean
        Dim oUsers As CRUsers

        ValidateUserFile()
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            bRtn = oUsers.SetAdminBit(Username, IsAdmin)
            bRtn = WriteUserFile(oUsers) AndAlso bRtn
        End If
        Return bRtn
    End Function

    ''' <summary>
    ''' Validates a user / pwd combination
    ''' </summary>
    ''' <returns>t/f</returns>
    Public Function ValidateUser(ByVal Username As String, ByVal Pwd As String) As Boolean

        'Validates the user / password agains the user file

        Dim bRtn As Boolean
        Dim oUsers As CRUsers

        bRtn = False
        ValidateUserFile()
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            bRtn = oUsers.ValidateUser(Username, Pwd, eValidateMe)
            WriteUserFile(oUsers)
        End If
        Return bRtn
    End Function
    Public Function GetUser(ByVal Username As String) As CRUser
        Dim bRtn As Boolean
        Dim oUsers As CRUsers
        Dim oUser As CRUser = Nothing

        bRtn = False
        ValidateUserFile()
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            oUser = oUsers.Item(Username)
        End If
        Return oUser
    End Function

    Public Function GetUsersDepartment(ByVal Username As String) As String
        Dim bRtn As Boolean
        Dim oUsers As CRUsers
        Dim oUser As CRUser
        Dim sRet As String

        bRtn = False
        sRet = ""
        ValidateUserFile()
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            oUser = oUsers.Item(Username)
            If (IsNothing(oUser) = False) Then
                sRet = oUser.Department
            End If
        End If
        Return sRet
    End Function
    Public Function GetUsersCompany(ByVal Username As String) As String
        Dim bRtn As Boolean
        Dim oUsers As CRUsers
        Dim oUser As CRUser
        Dim sRet As String

        bRtn = False
        sRet = ""
        ValidateUserFile()
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            oUser = oUsers.Item(Username)
            If (IsNothing(oUser) = False) Then
                sRet = oUser.CompanyCode
            End If
        End If
        Return sRet
    End Function
    Public Function GetUsersEMail(ByVal Username As String) As String
        Dim bRtn As Boolean
        Dim oUsers As CRUsers
        Dim oUser As CRUser
        Dim sRet As String

        bRtn = False
        sRet = ""
        ValidateUserFile()
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            oUser = oUsers.Item(Username)
            If (IsNothing(oUser) = False) Then
                sRet = oUser.Email
            End If
        End If
        Return sRet
    End Function

    Public Function GetUserDecryptedPassword(ByVal Username As String) As String
        Dim bRtn As Boolean
        Dim oUsers As CRUsers
        Dim oUser As CRUser

        Dim sRet As String

        bRtn = False
        ValidateUserFile()
        sRet = ""
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            oUser = oUsers.Item(Username)
            If (IsNothing(oUser) = False) Then
                sRet = oUser.GetDecryptedPassword(eValidateMe)
                If (sRet <> "" AndAlso sRet.Chars(0) = ChrW(34)) Then
                    sRet = sRet.Substring(1) 'get rid of quote, if it exists.
                End If
            End If
        End If
        Return sRet
    End Function

    ''' <summary>
    ''' Validates that the file exists - if it doesnt, then we need to add the ultimate user, so we create a new file!
    ''' </summary>
    Private Sub ValidateUserFile()

        'Validates that the user file exists - if not, create a default one

        'If file does not exist, then create a default one with the 
        'administrator/manager username and pwd

        If (File.Exists(m_UserFilename) = False) Then
            CreateNewUserFile()
        End If

    End Sub

    ''' <summary>
    ''' Creates a new user file with the administrator/manager credentials
    ''' </summary>
    Private Sub CreateNewUserFile()
        Dim oUser As CRUser
        Dim oUsers As New CRUsers
        'create the ultimate admin ("administrator" and "manager")
        oUser = New CRUser("administrator", "manager", eValidateMe)
        oUsers.Add(oUser)
        WriteUserFile(oUsers)
    End Sub


    Private Function WriteUserFile(ByVal Users As CRUsers) As Boolean

        'Writes the user / password collection to disk

        Dim bRtn As Boolean
        Dim f As FileStream = Nothing
        Dim bf As BinaryFormatter = Nothing
        bRtn = True
        Try

            f = GetLockedFileHandle(m_UserFilename, m_FileTimeout, FileMode.Create, FileAccess.Write)
            If (f Is Nothing = False) Then
                bf = New BinaryFormatter
                bf.Serialize(f, Users)
            Else
                bRtn = False
                'file could not be opened..
            End If
        Catch ex As Exception

            bRtn = False
            m_LastErrorString = ParseException(ex)
        Finally
            CleanUpFileStream(f)
            If (bf Is Nothing = False) Then
                bf = Nothing
            End If
        End Try
        Return bRtn

    End Function

    Private Function ReadUserFile() As CRUsers

        'reads a user/password collection from disk

        Dim f As FileStream = Nothing
        Dim bf As BinaryFormatter = Nothing

        Try
            f = GetLockedFileHandle(m_UserFilename, m_FileTimeout, FileMode.Open, FileAccess.Read)
            If (f Is Nothing = False) Then
                bf = New BinaryFormatter
                Return CType(bf.Deserialize(f), CRUsers)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            m_LastErrorString = ParseException(ex)
            Return Nothing
        Finally
            CleanUpFileStream(f)
            If (bf Is Nothing = False) Then
                bf = Nothing
            End If

        End Try

    End Function
    ''' <summary>
    ''' Returns an array list of users just from the user file
    ''' </summary>
    ''' <returns>ArrayList</returns>
    Public Function GetUsersList() As ArrayList

        Dim AL As ArrayList = Nothing
        Dim oUsers As CRUsers

        ValidateUserFile()
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            AL = oUsers.GetUsersList
        End If
        Return AL
    End Function

    Public Function DoesUserExist(ByVal Username As String) As Boolean
        Dim al As ArrayList = Nothing
        Dim oUsers As CRUsers
        Dim u As CRUser
        Dim bRtn As Boolean

        bRtn = False
        ValidateUserFile()
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            For Each u In oUsers
                If (u.Username.ToUpper = Username.ToUpper) Then
                    'found 'em
                    bRtn = True
                    Exit For
                End If
            Next

        End If
        Return bRtn
    End Function
    Public Function GetUsersListByCompany(ByVal sCompany As String) As ArrayList

        Dim AL As ArrayList = Nothing
        Dim oUsers As CRUsers

        ValidateUserFile()
        oUsers = ReadUserFile()
        If (IsNothing(oUsers) = False) Then
            AL = oUsers.GetUsersListByCompany(sCompany)
        End If
        Return AL
    End Function

#End Region

#Region "Role Management"

    'role management

    Private Sub ValidateRoleFile()

        'Validates that the role file exists - if not, create a default one

        'If file does not exist, then create a default one with the 
        'administrator role
        If (File.Exists(m_RoleFilename) = False) Then
            CreateNewRoleFile()
        End If

    End Sub

    Private Sub CreateNewRoleFile()

        Dim oRole As CRRole
        Dim oRoles As New CRRoles

        'create the "administrator" role in the  shared domain
        oRole = New CRRole("administrator", "SharedDomain")
        oRoles.Add(oRole)
        WriteRoleFile(oRoles)

    End Sub

    Private Function WriteRoleFile(ByVal Roles As CRRoles) As Boolean

        'Writes the role collection to disk
        Dim bRtn As Boolean
        Dim f As FileStream = Nothing
        Dim bf As BinaryFormatter = Nothing
        bRtn = True
        Try
            f = GetLockedFileHandle(m_RoleFilename, m_FileTimeout, FileMode.Create, FileAccess.Write)
            If (f Is Nothing = False) Then
                bf = New BinaryFormatter
                bf.Serialize(f, Roles)
            Else
                bRtn = False
                'file could not be opened..
            End If
        Catch ex As Exception
            bRtn = False
            m_LastErrorString = ParseException(ex)
        Finally
            CleanUpFileStream(f)
            If (bf Is Nothing = False) Then
                bf = Nothing
            End If
        End Try
        Return bRtn

    End Function

    Private Function ReadRoleFile() As CRRoles

        ' reads a role collection from disk
        Dim f As FileStream = Nothing
        Dim bf As BinaryFormatter = Nothing

        Try
            f = GetLockedFileHandle(m_RoleFilename, m_FileTimeout, FileMode.Open, FileAccess.Read)
            If (f Is Nothing = False) Then
                bf = New BinaryFormatter
                Return CType(bf.Deserialize(f), CRRoles)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            m_LastErrorString = ParseException(ex)
            Return Nothing
        Finally
            CleanUpFileStream(f)
            If (bf Is Nothing = False) Then
                bf = Nothing
            End If
        End Try

    End Function

    Public Function AddRole(ByVal Rolename As String, ByVal sAppDomain As String) As Boolean

        'Adds a new role to the collection - the role file is read from disk, the role
        'added, then rewritten to disk

        Dim bRtn As Boolean
        Dim oRole As CRRole
        Dim oRoles As CRRoles

        bRtn = False
        ValidateRoleFile()
        'read the roles file
        oRoles = ReadRoleFile()
        If (IsNothing(oRoles) = False) Then
            oRole = New CRRole(Rolename, sAppDomain)
            bRtn = oRoles.Add(oRole)
            WriteRoleFile(oRoles)
        End If
        Return bRtn
    End Function

    Private Function DeleteRole(ByVal Rolename As String, ByVal sAppDomain As String) As Boolean
        Dim bRtn As Boolean
        Dim oRoles As CRRoles

        bRtn = False
        ValidateRoleFile()

        oRoles = ReadRoleFile()
        If (IsNothing(oRoles) = False) Then
            bRtn = oRoles.Remove(Rolename, sAppDomain)
            WriteRoleFile(oRoles)
        End If
        Return bRtn
    End Function
    Public Function GetRolesList() As ArrayList

        Dim AL As ArrayList = Nothing
        Dim oRoles As CRRoles

        ValidateRoleFile()
        oRoles = ReadRoleFile()
        If (IsNothing(oRoles) = False) Then
            AL = oRoles.GetRolesList
        End If
        Return AL

    End Function


#End Region

#Region "User Role Management"

    Private Sub ValidateUserRoleFile()

        'Validates that the userrole file exists - if not, create a default one

        'If file does not exist, then create a default one with the 
        'administrator user in the Administer role
        If (File.Exists(m_UserRoleFilename) = False) Then
            CreateNewUserRoleFile()
        End If

    End Sub


    Private Sub CreateNewUserRoleFile()

        Dim oUserRole As CRUserRole
        Dim oUserRoles As New CRUserRoles

        oUserRole = New CRUserRole("administrator", "Administer", "SharedDomain")
        oUserRoles.Add(oUserRole)
        WriteUserRoleFile(oUserRoles)

    End Sub

    Private Function WriteUserRoleFile(ByVal UserRoles As CRUserRoles) As Boolean

        'Writes the userrole collection to disk


        Dim bRtn As Boolean
        Dim f As FileStream = Nothing
        Dim bf As BinaryFormatter = Nothing
        bRtn = True
        Try
            f = GetLockedFileHandle(m_UserRoleFilename, m_FileTimeout, FileMode.Create, FileAccess.Write)
            If (f Is Nothing = False) Then
                bf = New BinaryFormatter
                bf.Serialize(f, UserRoles)
            Else
                bRtn = False
                'file could not be opened..
            End If
        Catch ex As Exception
            bRtn = False
            m_LastErrorString = ParseException(ex)
        Finally
            CleanUpFileStream(f)
            If (bf Is Nothing = False) Then
                bf = Nothing
            End If
        End Try
        Return bRtn

    End Function

    Private Function ReadUserRoleFile() As CRUserRoles

        'reads a userrole collection from disk

        Dim f As FileStream = Nothing
        Dim bf As BinaryFormatter = Nothing

        Try
            f = GetLockedFileHandle(m_UserRoleFilename, m_FileTimeout, FileMode.Open, FileAccess.Read)
            If (f Is Nothing = False) Then
                bf = New BinaryFormatter
                Return CType(bf.Deserialize(f), CRUserRoles)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            m_LastErrorString = ParseException(ex)
            Return Nothing
        Finally
            CleanUpFileStream(f)
            If (bf Is Nothing = False) Then
                bf = Nothing
            End If

        End Try

    End Function

    Public Function AddUserToRole(ByVal User As String, ByVal Role As String, ByVal sAppDomain As String) As Boolean

        'Adds a role to a user - the userrole file is read from disk, the update
        'made, then rewritten to disk

        Dim bRtn As Boolean
        Dim oUserRole As CRUserRole
        Dim oUserRoles As CRUserRoles

        bRtn = False
        ValidateUserRoleFile()
        'read the roles file
        oUserRoles = ReadUserRoleFile()
        If (IsNothing(oUserRoles) = False) Then
            oUserRole = New CRUserRole(User, Role, sAppDomain)
            bRtn = oUserRoles.Add(oUserRole)
            WriteUserRoleFile(oUserRoles)
        End If
        Return bRtn

    End Function

    Public Function RemoveUserFromRole(ByVal User As String, ByVal Role As String, ByVal sAppDomain As String) As Boolean
        Dim bRtn As Boolean
        Dim oUserRoles As CRUserRoles

        bRtn = False
        ValidateUserRoleFile()

        'Removes a role from a user - the userrole file is read from disk, the update
        'made, then rewritten to disk

        oUserRoles = ReadUserRoleFile()
        If (IsNothing(oUserRoles) = False) Then
            bRtn = oUserRoles.RemoveUserFromRole(User, Role, sAppDomain)
            WriteUserRoleFile(oUserRoles)
        End If
        Return bRtn

    End Function

    Public Function GetRolesForUser(ByVal User As String) As ArrayList

        'Returns a list of roles for a given user - the userrole file is read from disk
        Dim AL As ArrayList = Nothing
        Dim oUserRoles As CRUserRoles

        ValidateUserRoleFile()
        oUserRoles = ReadUserRoleFile()
        If (IsNothing(oUserRoles) = False) Then
            AL = oUserRoles.GetRoles(User)
        End If
        Return AL

    End Function

    Public Function GetUsersForRole(ByVal Role As String, ByVal sAppDomain As String) As ArrayList

        'Returns a list of users for roles - the userrole file is read from disk
        Dim AL As ArrayList = Nothing
        Dim oUserRoles As CRUserRoles

        ValidateUserRoleFile()
        oUserRoles = ReadUserRoleFile()
        If (IsNothing(oUserRoles) = False) Then
            AL = oUserRoles.GetUsers(Role, sAppDomain)
        End If
        Return AL

    End Function

    Public Function IsUserInRole(ByVal User As String, ByVal Role As String, ByVal sAppDomain As String) As Boolean

        'Checks if a user is in a given role - the userrole file is read from disk
        Dim bRtn As Boolean
        Dim oUserRoles As CRUserRoles

        bRtn = False
        ValidateUserRoleFile()
        oUserRoles = ReadUserRoleFile()
        If (IsNothing(oUserRoles) = False) Then
            bRtn = oUserRoles.IsUserInRole(User, Role, sAppDomain)
        End If
        Return bRtn

    End Function

    Public Function GetAllUserRoles() As CRUserRoles

        ' returns the userrole collection
        Dim oUserRoles As CRUserRoles = Nothing

        ValidateUserRoleFile()
        oUserRoles = ReadUserRoleFile()
        Return oUserRoles

    End Function

#End Region

#Region "Method to delete the user everywhere."


    Public Function DeleteAllTracesOfUser(ByVal Username As String) As Boolean
        'deletes the user from the user role file and the user file.
        Dim bRtn As Boolean
        Dim oUserRoles As CRUserRoles

        'we will not let anyone delete the administrator account
        If (Username.ToUpper = "ADMINISTRATOR") Then
            Return False
        End If

        bRtn = False

        ValidateUserRoleFile()
        'read the current userroles
        oUserRoles = ReadUserRoleFile()
        If (IsNothing(oUserRoles) = False) Then
            'remove all traces of the user from the userroles collection
            oUserRoles.RemoveAllTracesOfUser(Username)
            'write back userroles collection
            WriteUserRoleFile(oUserRoles)
        End If

        'delete all traces of the user from the user file
        bRtn = DeleteUser(Username)

        Return bRtn
    End Function

#End Region

#Region "Method to Delete a Role everywhere"

    Public Function DeleteAllTracesOfRole(ByVal Rolename As String, ByVal sAppDomain As String) As Boolean
        'deletes any of these roles from the role file, the userrole file
        Dim bRtn As Boolean
        Dim bRemoved As Boolean
        Dim oUserRoles As CRUserRoles
        Dim nCount As Integer = 1000 'don`t want an infinite loop lurking here..

        If (sAppDomain.ToUpper = "SHAREDDOMAIN") Then
            Return False
        End If

        bRtn = False

        ValidateUserRoleFile()
        'read the current userroles
        oUserRoles = ReadUserRoleFile()
        If (IsNothing(oUserRoles) = False) Then
            'remove all roles with a particular rolename fromt he userroles collection
            bRemoved = oUserRoles.RemoveAllTracesOfRole(Rolename, sAppDomain)
            'write back userroles collection
            WriteUserRoleFile(oUserRoles)
        End If

        'delete all traces of the role from the role file
        bRtn = DeleteRole(Rolename, sAppDomain)

        Return bRtn
    End Function

#End Region

#Region "Method to get all the Users, Roles, and UserRoles and return in one container"

    Public Function GetAllUserAndRoleData() As CRUsersAndRoleData
        Dim oUsers As CRUsers
        Dim oRoles As CRRoles
        Dim oUserRoles As CRUserRoles

        'get the users file
        ValidateUserFile()
        oUsers = ReadUserFile()
        'get the roles file
        ValidateRoleFile()
        oRoles = ReadRoleFile()
        'get the user roles
        ValidateUserRoleFile()
        oUserRoles = ReadUserRoleFile()
        'now put in container
        Return New CRUsersAndRoleData(oUserRoles, oUsers, oRoles)
    End Function

#End Region

#Region "Private helper functions for the users, roles, userroles files"
    ''' <summary>
    ''' Creates a FileStream object that is locked from access by other processes.
    ''' </summary>
    ''' <returns>FileStream</returns>
    ''' <remarks>
    ''' Note: this function has an internal timeout based on the 
    ''' ServerTimeout in the CRConfig file
    ''' </remarks>
    Private Function GetLockedFileHandle(ByVal FileName As String, ByVal FileTimeout As Integer, ByVal fm As FileMode, ByVal fa As FileAccess) As FileStream

        'Attempts to create a locked file handle for reading a file - tries for the allotted
        'timeout period - if unsuccessful, returns nothing

        Dim f As FileStream = Nothing
        Dim bContinue As Boolean = True
        Dim bSuccess As Boolean = False


        Dim nLoopCounter As Integer = 0
        While (bContinue = True)
            Try
                f = New FileStream(FileName, fm, fa, FileShare.None)
                bSuccess = True
                bContinue = False
            Catch ex As Exception
                f = Nothing
                bContinue = True
            Finally
                If (bSuccess = False) Then
                    nLoopCounter += 1
                    'we failed - sleep for 1000ms and then try again
                    Threading.Thread.Sleep(1000)
                    'then try again till we reach governor
                    If (nLoopCounter > FileTimeout) Then
                        bContinue = False
                    End If
                Else
                    'we have success and fs is our locked file
                    bContinue = False
                End If
            End Try
        End While
        If (f Is Nothing = True) Then
            bSuccess = False
        End If
        Return f
    End Function

    Private Sub CleanUpFileStream(ByVal fs As FileStream)
        If (fs Is Nothing = False) Then
            fs.Close()
            fs = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Passed an exception it will parse the exception and stacktrace 
    ''' in order to get as much info as possible from the exception and 
    ''' returns it as a string..
    ''' </summary>
    ''' <remarks>
    ''' It is up to the code that is receiving the exception to 
    ''' actually write the error info this function returns to the Eventlog, 
    ''' Debug window, database, status bar, etc..
    ''' </remarks>
    Private Function ParseException(ByVal Ex As Exception) As String

        Dim sCrLf As String
        Dim sRet As String

        sCrLf = Chr(13) & Chr(10)
        sRet = ""

        If (Ex Is Nothing = False) Then
            If (Ex.Message Is Nothing = False) Then
                sRet = Ex.Message
            End If
            If (Ex.InnerException Is Nothing = False) Then
                sRet = sRet & sCrLf & " [" & Ex.InnerException.Message & "]"
            End If
            If (Ex.StackTrace Is Nothing = False) Then
                sRet = sRet & sCrLf & sCrLf & Ex.StackTrace
            End If
        End If

        Return sRet

    End Function
#End Region

End Class
<Serializable()> _
Public Class CRUsersAndRoleData
    Sub New(ByVal vUserRoles As CRUserRoles, ByVal vUsers As CRUsers, ByVal vRoles As CRRoles)
        Users = vUsers
        Roles = vRoles
        UserRoles = vUserRoles
    End Sub
    Public Users As CRUsers
    Public Roles As CRRoles
    Public UserRoles As CRUserRoles
End Class


Public Class CRSecurityCheck

    'Given the arraylist of crUserRoles create this class with the param..

    Public urData As ArrayList

    Sub New(ByVal CurRoles As ArrayList)
        urData = CurRoles
    End Sub

    Public Enum SecurityAnswers

        Yes
        No

    End Enum

    Public Function IsUserAnAdministrator() As CRSecurityCheck.SecurityAnswers
        'returns yes if the user is the administrator rolename

        Dim sTemp As SecurityAnswers = SecurityAnswers.No
        For Each ur As CRUserRole In urData
            If (ur.Rolename.ToUpper = "ADMINISTRATOR") Then
                sTemp = SecurityAnswers.Yes
                Exit For
            End If
        Next
        Return sTemp

    End Function
    Public Function DoesUserHaveAnyDesignCapability() As CRSecurityCheck.SecurityAnswers
        'returns yes if the user is an administrator or has administer or design rights anywhere

        If (Me.IsUserAnAdministrator = SecurityAnswers.Yes) Then Return SecurityAnswers.Yes

        Dim sTemp As SecurityAnswers = SecurityAnswers.No
        For Each ur As CRUserRole In urData
            If ((ur.Rolename = "Administer") Or (ur.Rolename = "Design")) Then
                sTemp = SecurityAnswers.Yes
                Exit For
            End If
        Next
        Return sTemp

    End Function
    Public Function DoesUserHaveAnyJobControlCapability() As CRSecurityCheck.SecurityAnswers
        'returns yes if the user is an administrator or has administer or job control rights anywhere

        If (Me.IsUserAnAdministrator = SecurityAnswers.Yes) Then Return SecurityAnswers.Yes

        Dim sTemp As SecurityAnswers = SecurityAnswers.No
        For Each ur As CRUserRole In urData
            If ((ur.Rolename = "Administer") Or (ur.Rolename = "JobControl")) Then
                sTemp = SecurityAnswers.Yes
                Exit For
            End If
        Next
        Return sTemp
    End Function
    Public Function CanUserDesignIn(ByVal appDom As String) As CRSecurityCheck.SecurityAnswers

        'in the given domain, does the user have either administer or design rights?
        'can they design?
        If (Me.IsUserAnAdministrator = SecurityAnswers.Yes) Then Return SecurityAnswers.Yes

        Dim sTemp As SecurityAnswers = SecurityAnswers.No
        For Each ur As CRUserRole In urData
            If ((ur.AppDomainName.ToUpper = appDom.ToUpper) AndAlso _
               ((ur.Rolename = "Administer") Or (ur.Rolename = "Design"))) Then
                sTemp = SecurityAnswers.Yes
                Exit For
            End If
        Next
        Return sTemp

    End Function

    Public Function CanUserJobControlIn(ByVal appDom As String) As CRSecurityCheck.SecurityAnswers

        'in the given domain, does the user have either administer or job control rights?
        'can they control jobs?
        If (Me.IsUserAnAdministrator = SecurityAnswers.Yes) Then Return SecurityAnswers.Yes

        Dim sTemp As SecurityAnswers = SecurityAnswers.No
        For Each ur As CRUserRole In urData
            If ((ur.AppDomainName.ToUpper = appDom.ToUpper) AndAlso _
               ((ur.Rolename = "Administer") Or (ur.Rolename = "JobControl"))) Then
                sTemp = SecurityAnswers.Yes
                Exit For
            End If
        Next
        Return sTemp

    End Function

    Public Function CanUserAdministerIn(ByVal appDom As String) As CRSecurityCheck.SecurityAnswers

        'in the given domain, does the user have administer rights?
        If (Me.IsUserAnAdministrator = SecurityAnswers.Yes) Then Return SecurityAnswers.Yes

        Dim sTemp As SecurityAnswers = SecurityAnswers.No
        For Each ur As CRUserRole In urData
            If ((ur.AppDomainName.ToUpper = appDom.ToUpper) AndAlso _
               ((ur.Rolename = "Administer"))) Then
                sTemp = SecurityAnswers.Yes
                Exit For
            End If
        Next
        Return sTemp

    End Function

End Class
