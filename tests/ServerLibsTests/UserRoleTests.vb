Imports System.IO
Imports Xunit
Imports CRUsersRoles.CRAdmin

' 007: the server's users, roles and user-role files (conf\Users.dat, Roles.dat, UserRoles.dat).
Public Class UserRoleTests
    Inherits TempFolderTest

    ' Opened the way the server opens them at its start.
    Private Function Store() As CRUserRoleFunctions
        Return New CRUserRoleFunctions(Path.Combine(m_Dir, "Users.dat"), Path.Combine(m_Dir, "Roles.dat"), Path.Combine(m_Dir, "UserRoles.dat"))
    End Function

    <Fact>
    Public Sub SeededAdministrator_AddUserAndRole_ValidatePasswords()
        Dim s As CRUserRoleFunctions = Store()
        Assert.True(s.ValidateUser("administrator", "manager"))
        Assert.True(s.IsUserInRole("Administrator", "Administer", "SharedDomain"))

        Assert.True(s.AddUser("bob", "Secret1", "ACME", "bob@acme.test", "Sales"))
        Assert.True(s.AddRole("Design", "Finance"))
        Assert.True(s.AddUserToRole("bob", "Design", "Finance"))

        Dim again As CRUserRoleFunctions = Store()
        Assert.True(again.ValidateUser("BOB", "Secret1"))
        Assert.False(again.ValidateUser("bob", "secret1"))
        Assert.Equal("Sales", again.GetUsersDepartment("bob"))
        Dim data As CRUsersAndRoleData = again.GetAllUserAndRoleData()
        Assert.Equal(2, data.Users.Count)
        Assert.Equal(New ArrayList From {"administrator", "Design"}, data.Roles.GetRolesList())
        Dim sc As New CRSecurityCheck(again.GetRolesForUser("bob"))
        Assert.Equal(CRSecurityCheck.SecurityAnswers.Yes, sc.CanUserDesignIn("FINANCE"))
        Assert.Equal(CRSecurityCheck.SecurityAnswers.No, sc.CanUserDesignIn("SharedDomain"))
        Assert.Equal(CRSecurityCheck.SecurityAnswers.No, sc.CanUserJobControlIn("Finance"))
    End Sub

    <Fact>
    Public Sub NamesAreUniqueWithoutRegardToCase()
        Dim s As CRUserRoleFunctions = Store()
        Assert.False(s.AddUser("ADMINISTRATOR", "other", True))
        Assert.True(s.ValidateUser("administrator", "manager"))
        Assert.True(s.AddRole("Design", "Finance"))
        Assert.False(s.AddRole("design", "FINANCE"))
        Assert.True(s.AddRole("Design", "Sales"))
    End Sub

    <Fact>
    Public Sub ChangedPasswordReplacesTheOldOne()
        Dim s As CRUserRoleFunctions = Store()
        Assert.True(s.ChangeUserPassword("administrator", "n3w"))
        Assert.False(s.ValidateUser("administrator", "manager"))
        Assert.True(s.ValidateUser("administrator", "n3w"))
        Assert.Equal("n3w", s.GetUserDecryptedPassword("administrator"))
        Assert.False(s.ChangeUserPassword("nobody", "x"))
    End Sub

    <Fact>
    Public Sub DeletingAUserTakesItsRolesButTheAdministratorStays()
        Dim s As CRUserRoleFunctions = Store()
        Assert.True(s.AddUser("amy", "pw", False))
        Assert.True(s.AddUserToRole("amy", "JobControl", "Finance"))
        Assert.True(s.CreateUserLike("amy", "ann", "pw2", "", "", ""))
        Assert.True(s.IsUserInRole("ann", "JobControl", "Finance"))

        Assert.True(s.DeleteAllTracesOfUser("amy"))
        Assert.False(s.DoesUserExist("amy"))
        Assert.Equal(0, s.GetRolesForUser("amy").Count)
        Assert.True(s.IsUserInRole("ann", "JobControl", "Finance"))

        Assert.False(s.DeleteAllTracesOfUser("Administrator"))
        Assert.True(s.ValidateUser("administrator", "manager"))
    End Sub

End Class
