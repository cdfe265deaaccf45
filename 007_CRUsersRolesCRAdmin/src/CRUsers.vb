Imports CREncryption.CRCryptographyServices

''' <summary>
''' One user of the CR server. The password is kept encrypted with the key its caller passes.
''' </summary>
<Serializable()> Public Class CRUser
    Public Username As String
    Public IsAdmin As Boolean
    Public CompanyCode As String = ""
    Public Email As String = ""
    Public Department As String = ""
    Private m_Password As String

    Sub New(ByVal Username As String, ByVal Pwd As String, ByVal Key As String)
        Me.Username = Username
        SetPassword(Pwd, Key)
    End Sub
    Sub New(ByVal Username As String, ByVal Pwd As String, ByVal Key As String, ByVal Company As String, ByVal Email As String, ByVal Dept As String)
        Me.New(Username, Pwd, Key)
        CompanyCode = Company
        Me.Email = Email
        Department = Dept
    End Sub

    Friend Sub SetPassword(ByVal Pwd As String, ByVal Key As String)
        m_Password = New Crypto(Key).EncryptString(Pwd)
    End Sub

    Public Function GetDecryptedPassword(ByVal Key As String) As String
        Return New Crypto(Key).DecryptString(m_Password)
    End Function
End Class

''' <summary>
''' The users file (Users.dat). User names are compared without regard to case.
''' </summary>
<Serializable()> Public Class CRUsers
    Inherits CollectionBase

    ''' <summary>
    ''' False when a user of that name is already there.
    ''' </summary>
    Public Function Add(ByVal User As CRUser) As Boolean
        If Not Item(User.Username) Is Nothing Then Return False
        InnerList.Add(User)
        Return True
    End Function

    ''' <summary>
    ''' Nothing when there is no user of that name.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Username As String) As CRUser
        Get
            For Each u As CRUser In InnerList
                If u.Username.ToUpper = Username.ToUpper Then Return u
            Next
            Return Nothing
        End Get
    End Property

    Public Function Remove(ByVal Username As String) As Boolean
        Dim u As CRUser = Item(Username)
        If u Is Nothing Then Return False
        InnerList.Remove(u)
        Return True
    End Function

    ''' <summary>
    ''' True when the user exists and the password, decrypted with Key, is Pwd (case counts).
    ''' </summary>
    Public Function ValidateUser(ByVal Username As String, ByVal Pwd As String, ByVal Key As String) As Boolean
        Dim u As CRUser = Item(Username)
        If u Is Nothing Then Return False
        Return u.GetDecryptedPassword(Key) = Pwd
    End Function

    Public Function UpdateUser(ByVal Username As String, ByVal Pwd As String, ByVal Key As String, ByVal Company As String, ByVal Email As String, ByVal Dept As String) As Boolean
        Dim u As CRUser = Item(Username)
        If u Is Nothing Then Return False
        u.SetPassword(Pwd, Key)
        u.CompanyCode = Company
        u.Email = Email
        u.Department = Dept
        Return True
    End Function

    Public Function ChangeUserPassword(ByVal Username As String, ByVal Pwd As String, ByVal Key As String) As Boolean
        Dim u As CRUser = Item(Username)
        If u Is Nothing Then Return False
        u.SetPassword(Pwd, Key)
        Return True
    End Function

    Public Function SetAdminBit(ByVal Username As String, ByVal IsAdmin As Boolean) As Boolean
        Dim u As CRUser = Item(Username)
        If u Is Nothing Then Return False
        u.IsAdmin = IsAdmin
        Return True
    End Function

    Public Function GetUsersList() As ArrayList
        Dim al As New ArrayList
        For Each u As CRUser In InnerList
            al.Add(u.Username)
        Next
        Return al
    End Function

    Public Function GetUsersListByCompany(ByVal Company As String) As ArrayList
        Dim al As New ArrayList
        For Each u As CRUser In InnerList
            If u.CompanyCode.ToUpper = Company.ToUpper Then al.Add(u.Username)
        Next
        Return al
    End Function
End Class

''' <summary>
''' A role in one application domain.
''' </summary>
<Serializable()> Public Class CRRole
    Public Rolename As String
    Public AppDomainName As String

    Sub New(ByVal Rolename As String, ByVal AppDomainName As String)
        Me.Rolename = Rolename
        Me.AppDomainName = AppDomainName
    End Sub
End Class

''' <summary>
''' The roles file (Roles.dat). A role is its name and domain, compared without regard to case.
''' </summary>
<Serializable()> Public Class CRRoles
    Inherits CollectionBase

    Private Function Find(ByVal Rolename As String, ByVal AppDomainName As String) As CRRole
        For Each r As CRRole In InnerList
            If r.Rolename.ToUpper = Rolename.ToUpper And r.AppDomainName.ToUpper = AppDomainName.ToUpper Then Return r
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' False when the role is already in that domain.
    ''' </summary>
    Public Function Add(ByVal Role As CRRole) As Boolean
        If Not Find(Role.Rolename, Role.AppDomainName) Is Nothing Then Return False
        InnerList.Add(Role)
        Return True
    End Function

    Public Function Remove(ByVal Rolename As String, ByVal AppDomainName As String) As Boolean
        Dim r As CRRole = Find(Rolename, AppDomainName)
        If r Is Nothing Then Return False
        InnerList.Remove(r)
        Return True
    End Function

    Public Function GetRolesList() As ArrayList
        Dim al As New ArrayList
        For Each r As CRRole In InnerList
            al.Add(r.Rolename)
        Next
        Return al
    End Function
End Class

''' <summary>
''' A user in a role of one application domain (UserRoles.dat).
''' </summary>
<Serializable()> Public Class CRUserRole
    Public Username As String
    Public Rolename As String
    Public AppDomainName As String

    Sub New()
    End Sub
    Sub New(ByVal Username As String, ByVal Rolename As String, ByVal AppDomainName As String)
        Me.Username = Username
        Me.Rolename = Rolename
        Me.AppDomainName = AppDomainName
    End Sub
End Class
