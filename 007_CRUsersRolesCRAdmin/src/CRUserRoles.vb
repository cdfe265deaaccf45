' Keeps a serializable list of CRUserRole entries, each tying a username to a role name inside an
' app-domain name, and compares every name case-insensitively through ToUpper. Both Add overloads
' call IsUserInRole, which builds its answer from GetUsers, so a username/role/domain triple added
' through them is stored at most once. Lookups walk InnerList with an enumerator and, where
' several entries match, keep the last one. The bulk removals first gather their matches and only
' remove them after the walk, because changing an ArrayList during enumeration makes its
' enumerator throw on the next MoveNext.
Imports CREncryption.CRUsersRolesEncryption
Imports CRAppConfig.AppConfigKeysManager.AppConfigKeysCollection

#Region " CRUserRoles "
<Serializable()> Public Class CRUserRoles
    Inherits CollectionBase

#Region " Public methods and properties "

    Public Enum RemoveTypes
        User = 0
        Role = 1
    End Enum

    ' Add
    '-------------------------------------------------------------------------------------
    Public Overloads Function Add(ByVal Value As CRUserRole) As Boolean
        Dim bReturnValue As Boolean = False
        ' don't allow identical entries
        If IsUserInRole(Value.Username, Value.Rolename, Value.AppDomainName) = False Then
            InnerList.Add(Value)
            bReturnValue = True
        End If

        Add = bReturnValue
    End Function
    '-------------------------------------------------------------------------------------

    ' Add overloaded
    '-------------------------------------------------------------------------------------
    Public Overloads Function Add(ByVal Username As String, _
                                  ByVal Rolename As String, _
                                  ByVal sAppDomain As String) As Boolean
        Dim bReturnValue As Boolean = False
        Dim oNewItem As CRUserRole = New CRUserRole

        ' changed so that the add could silently pass
        ' for items already existing
        oNewItem.Username = Username
        oNewItem.Rolename = Rolename
        oNewItem.AppDomainName = sAppDomain

        ' The result is True before the duplicate check, so an existing triple returns True
        ' without adding a second copy, unlike the object overload, which returns False for the
        ' same case.
        bReturnValue = True

        ' don't allow identical entries
        If IsUserInRole(Username, Rolename, sAppDomain) = False Then
            Try
                InnerList.Add(oNewItem)
                bReturnValue = True
            Catch
                ' Any exception from the insert is turned into a False result instead of reaching
                ' the caller.
                bReturnValue = False
            End Try
        End If

        Return bReturnValue
    End Function
    '-------------------------------------------------------------------------------------

    ' StructureItemCount
    '-------------------------------------------------------------------------------------
    Public Function StructureItemCount() As Integer
        ' Gives the same number as the inherited Count, since both read the inner list.
        Return InnerList.Count
    End Function
    '-------------------------------------------------------------------------------------

    ' Get item overloaded
    '-------------------------------------------------------------------------------------
    Public Overloads Function Item(ByVal Index As Integer) As CRUserRole
        ' An index outside 0 to Count - 1 makes the ArrayList throw ArgumentOutOfRangeException.
        Return CType(InnerList.Item(Index), CRUserRole)
    End Function
    '-------------------------------------------------------------------------------------

    ' Get item overloaded by Username
    '-------------------------------------------------------------------------------------
    Public Overloads Function Item(ByVal Username As String) As CRUserRole
        ' i stays -1 unless a username matches; the loop never exits early, so the last matching
        ' entry wins, whatever its role or domain. With entries alice/Admin and ALICE/Reader,
        ' Item("Alice") returns the ALICE/Reader entry.
        Dim i As Integer = -1
        Dim oTmp As CRUserRole
        Dim oTmp2 As CRUserRole
        Dim oEnumer As IEnumerator

        oEnumer = InnerList.GetEnumerator
        Do While oEnumer.MoveNext
            oTmp = CType(oEnumer.Current, CRUserRole)

            If oTmp.Username.ToUpper = Username.ToUpper Then
                ' IndexOf finds the first entry equal to oTmp, so the index always points at a
                ' matching entry.
                i = InnerList.IndexOf(oTmp)
            End If
        Loop

        If i = -1 Then
            oTmp2 = Nothing
        Else
            oTmp2 = CType(InnerList.Item(i), CRUserRole)
        End If

        Item = oTmp2
    End Function
    '-------------------------------------------------------------------------------------

    ' Get Roles for a specific user
    '-------------------------------------------------------------------------------------
    Public Function GetRoles(ByVal Username As String) As ArrayList
        Dim oTmp As CRUserRole
        Dim oColl As New ArrayList
        Dim oEnumer As IEnumerator

        oEnumer = InnerList.GetEnumerator
        Do While oEnumer.MoveNext
            oTmp = CType(oEnumer.Current, CRUserRole)
            If oTmp.Username.ToUpper = Username.ToUpper Then
                oColl.Add(oTmp)
            End If
        Loop

        GetRoles = oColl
    End Function
    '-------------------------------------------------------------------------------------

    ' Get Users for a specific domain app
    '-------------------------------------------------------------------------------------
    Public Function GetUsers(ByVal Rolename As String, _
                             ByVal sAppDomain As String) As ArrayList
        Dim oTmp As CRUserRole
        Dim oColl As New ArrayList
        Dim oEnumer As IEnumerator

        oEnumer = InnerList.GetEnumerator
        Do While oEnumer.MoveNext
            oTmp = CType(oEnumer.Current, CRUserRole)
            ' And, unlike AndAlso, evaluates both comparisons, so role and domain are always both
            ' read for each entry. Only the usernames are added, as strings.
            If oTmp.Rolename.ToUpper = Rolename.ToUpper And oTmp.AppDomainName.ToUpper = sAppDomain.ToUpper Then
                oColl.Add(oTmp.Username)
            End If
        Loop

        GetUsers = oColl
    End Function
    '-------------------------------------------------------------------------------------

    ' Is user in role
    '-------------------------------------------------------------------------------------
    Public Function IsUserInRole(ByVal Username As String, _
                                 ByVal Rolename As String, _
                                 ByVal sAppDomain As String) As Boolean
        Dim colUsers As New ArrayList
        Dim iLoop As Integer
        Dim iFound As Integer = -1

        ' this line was changed from GetRoles to GetUsers
        ' otherwise, this would return the opposite of what
        ' was really going on
        '--------------------------------------------------
        colUsers = GetUsers(Rolename, sAppDomain)

        For iLoop = 0 To (colUsers.Count - 1)
            ' Item returns Object, so ToUpper is resolved late-bound at run time. With users bob
            ' and Alice, "ALICE" sets iFound to 1 and the result is True; no early exit, so iFound
            ' holds the last match.
            If colUsers.Item(iLoop).ToUpper = Username.ToUpper Then
                iFound = iLoop
            End If
        Next

        If iFound >= 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    '-------------------------------------------------------------------------------------

    ' Get Index For Item
    '-------------------------------------------------------------------------------------
    Public Function IndexOf(ByVal UserRoleObj As CRUserRole) As Integer
        Dim oIndex As Integer

        ' Returns -1 when no equal entry is stored.
        oIndex = InnerList.IndexOf(UserRoleObj)

        Return oIndex
    End Function
    '-------------------------------------------------------------------------------------

    ' Get item overloaded by UserRoleObj
    '-------------------------------------------------------------------------------------
    Public Overloads Function Item(ByVal UserRoleObj As CRUserRole) As CRUserRole
        Dim oIndex As Integer

        oIndex = InnerList.IndexOf(UserRoleObj)

        ' When the object is not in the list, oIndex is -1 and InnerList.Item throws
        ' ArgumentOutOfRangeException instead of returning Nothing.
        Return CType(InnerList.Item(oIndex), CRUserRole)
    End Function
    '-------------------------------------------------------------------------------------

    ' Remove overloaded for object
    '-------------------------------------------------------------------------------------
    Public Overloads Sub Remove(ByVal UserRoleObj As CRUserRole)
        ' ArrayList.Remove drops only the first equal entry and does nothing when none is found.
        InnerList.Remove(UserRoleObj)
    End Sub
    '-------------------------------------------------------------------------------------

    ' Remove UserRole (User) from Role
    '-------------------------------------------------------------------------------------
    Public Function RemoveUserFromRole(ByVal User As String, _
                                        ByVal Role As String, _
                                        ByVal sAppDomain As String) As Boolean
        Dim i As Integer = -1
        Dim bReturnValue As Boolean = False
        Dim oTmp As CRUserRole
        Dim sUsername As String
        Dim sRolename As String
        Dim sAppDomainName As String
        Dim oEnumer As IEnumerator

        ' Only the index is recorded during the walk; removal waits until after the loop so the
        ' enumerator is not invalidated.
        oEnumer = InnerList.GetEnumerator
        Do While oEnumer.MoveNext
            oTmp = CType(oEnumer.Current, CRUserRole)
            sUsername = oTmp.Username
            sRolename = oTmp.Rolename
            sAppDomainName = oTmp.AppDomainName

            ' All three names must match, ignoring case; since no early exit is taken, i ends at
            ' the last matching entry.
            If User.ToUpper = sUsername.ToUpper _
                And Role.ToUpper = sRolename.ToUpper _
                And sAppDomain.ToUpper = sAppDomainName.ToUpper Then
                i = InnerList.IndexOf(oTmp)
            End If
        Loop

        ' if greater or equal to zero, then Index was found
        If i > -1 Then
            ' At most one entry is removed per call, even if the list holds more matches.
            InnerList.RemoveAt(i)
            bReturnValue = True
        Else
            bReturnValue = False
        End If

        Return bReturnValue
    End Function
    '-------------------------------------------------------------------------------------

    ' Remove all traces of a user
    '-------------------------------------------------------------------------------------
    Public Function RemoveAllTracesOfUser(ByVal sUser As String) As Boolean
        Dim bReturnValue As Boolean = True
        Dim oTmp As CRUserRole
        Dim oColl As ArrayList
        Dim j As CRUserRole
        Dim oEnumer As IEnumerator
        Dim i As Integer = -1
        Dim blnFound As Boolean = False

        Try
            ' Phase one gathers every entry for the user in any role and domain into oColl without
            ' touching InnerList.
            oColl = New ArrayList
            oEnumer = InnerList.GetEnumerator
            Do While oEnumer.MoveNext
                oTmp = CType(oEnumer.Current, CRUserRole)
                If oTmp.Username.ToUpper = sUser.ToUpper Then
                    oColl.Add(oTmp)
                End If
            Loop

            If oColl.Count > 0 Then
                ' Phase two removes the gathered entries one by one; each Remove drops the first
                ' equal entry still in the list.
                For Each j In oColl
                    InnerList.Remove(j)
                Next
            End If
        Catch oEx As Exception
            ' If an exception occurs, entries already removed stay removed and only the result
            ' reports False.
            bReturnValue = False
        Finally
            oColl = Nothing
        End Try

        Return bReturnValue
    End Function
    '-------------------------------------------------------------------------------------

    ' Remove all traces of an AppDomain (usually when an application is removed from 
    ' the CRUsersRoles store)
    '-------------------------------------------------------------------------------------
    Public Function RemoveAllTracesOfAppDomain(ByVal sAppDomain As String) As Boolean
        Dim bReturnValue As Boolean = True
        Dim oTmp As CRUserRole
        Dim oColl As ArrayList
        Dim j As CRUserRole
        Dim oEnumer As IEnumerator
        Dim i As Integer = -1
        Dim blnFound As Boolean = False

        Try
            oColl = New ArrayList
            oEnumer = InnerList.GetEnumerator
            Do While oEnumer.MoveNext
                oTmp = CType(oEnumer.Current, CRUserRole)
                ' Matching is on the domain alone, so every user's entry for every role in that
                ' domain goes.
                If oTmp.AppDomainName.ToUpper = sAppDomain.ToUpper Then
                    oColl.Add(oTmp)
                End If
            Loop

            If oColl.Count > 0 Then
                ' Removal runs after the walk over the same gathered list, for the same enumerator
                ' reason as the other bulk removals.
                For Each j In oColl
                    InnerList.Remove(j)
                Next
            End If
        Catch oEx As Exception
            bReturnValue = False
        Finally
            oColl = Nothing
        End Try

        Return bReturnValue
    End Function
    '-------------------------------------------------------------------------------------

    ' Remove all traces of a role
    '-------------------------------------------------------------------------------------
    Public Function RemoveAllTracesOfRole(ByVal Rolename As String, ByVal sAppDomain As String) As Boolean
        Dim bReturnValue As Boolean = True
        Dim oTmp As CRUserRole
        Dim oColl As ArrayList
        Dim j As CRUserRole
        Dim oEnumer As IEnumerator
        Dim i As Integer = -1
        Dim blnFound As Boolean = False

        Try
            oColl = New ArrayList
            oEnumer = InnerList.GetEnumerator
            Do While oEnumer.MoveNext
                oTmp = CType(oEnumer.Current, CRUserRole)
                ' Both role and domain must match, so the same role name in other domains is kept.
                If oTmp.Rolename.ToUpper = Rolename.ToUpper And _
                    oTmp.AppDomainName.ToUpper = sAppDomain.ToUpper Then
                    oColl.Add(oTmp)
                End If
            Loop

            If oColl.Count > 0 Then
                For Each j In oColl
                    InnerList.Remove(j)
                Next
            End If
        Catch oEx As Exception
            ' A failure part way through leaves the earlier removals in place and returns False.
            bReturnValue = False
        Finally
            oColl = Nothing
        End Try

        Return bReturnValue
    End Function
    '-------------------------------------------------------------------------------------

    ' Remove overloaded for Index
    '-------------------------------------------------------------------------------------
    Public Overloads Sub Remove(ByVal Index As Integer)
        ' An out-of-range Index throws from InnerList.Item before the Nothing check is reached.
        Dim UserRoleObj As CRUserRole = CType(InnerList.Item(Index), CRUserRole)
        If (UserRoleObj Is Nothing) = False Then
            ' Removal is by value, so it drops the first entry equal to the one at Index, which is
            ' that same entry unless an earlier one compares equal.
            InnerList.Remove(UserRoleObj)
        End If
    End Sub
    '-------------------------------------------------------------------------------------
#End Region

End Class
#End Region
