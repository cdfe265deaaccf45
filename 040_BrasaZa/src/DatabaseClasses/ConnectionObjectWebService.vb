Imports System.Runtime.CompilerServices
Imports DBInstance.DatabaseClasses

Namespace DatabaseClasses

' ConnectionObject moved to 005 (DBInstance.DatabaseClasses) so that DBInstance and BrasaZa share one;
' its web-service copy needs BrasaZa's LanreVex proxy and stays here.
Module ConnectionObjectWebService

    ''' <summary>
    ''' As with Clone, the name is left empty and DefaultRowsPerTransaction is not copied.
    ''' </summary>
    <Extension()> Public Function CloneForWebService(ByVal ConnObj As ConnectionObject) As LanreVex.ConnectionObject

        Dim loConnectionObjectWS As New LanreVex.ConnectionObject

        loConnectionObjectWS.DescriptiveName = ""
        ' The two ConnectionTypes enums number their members differently, so the type goes by name.
        loConnectionObjectWS.ConnectionType = CType([Enum].Parse(GetType(LanreVex.ConnectionTypes), ConnObj.ConnectionType.ToString), LanreVex.ConnectionTypes)
        loConnectionObjectWS.Driver = ConnObj.Driver
        loConnectionObjectWS.Server = ConnObj.Server
        loConnectionObjectWS.UseAlternateServerForRunDirect = ConnObj.UseAlternateServerForRunDirect
        loConnectionObjectWS.ServerForRunDirect = ConnObj.ServerForRunDirect
        loConnectionObjectWS.Catalog = ConnObj.Catalog
        loConnectionObjectWS.UserName = ConnObj.UserName
        loConnectionObjectWS.Password = ConnObj.Password
        loConnectionObjectWS.OtherParams = ConnObj.OtherParams
        loConnectionObjectWS.DefaultDateFormat = ConnObj.DefaultDateFormat
        loConnectionObjectWS.DatabaseMatrixMapping = ConnObj.DatabaseMatrixMapping

        Return loConnectionObjectWS

    End Function

End Module

End Namespace
