' Serializable container that carries a server's paths, server type, application domains, user and
' role data, assembly list and license text as one object, with no behavior beyond holding them.
Imports CRUsersRoles
Imports CRAppConfig


Namespace CRAdmin
    <Serializable()> Public Class CRConnObject
        Public AppDomains() As CRApplicationDomain = Nothing
        Public ServerPath As String
        Public UserRoles As CRUsersRoles.CRAdmin.CRUsersAndRoleData = Nothing
        Public ServerTempPath As String
        Public ServerCachePath As String
        Public DBBuilderLocation As String
        Public DBWatermarkLocation As String
        Public ServerType As String
        Public VISAssemblies As CRAssemblyCollection
        Public SAPLicense As String = ""

        Sub New()

        End Sub
    End Class
End Namespace
