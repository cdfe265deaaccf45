Namespace DBFavoritesObjects

    ''' <summary>
    ''' One favourite database connection as it is kept in the favourites file (FavDbs.xml): its
    ''' name, type and the fields a connect string is built from.
    ''' </summary>
    <Serializable()> Public Class ConnectionObject

        ''' <summary>
        ''' The first six follow the images of the favourites list (0 to 5).
        ''' </summary>
        Public Enum ConnectionTypes
            Odbc
            Oledb
            MsSql
            Oracle
            Teradata
            BlueSkyDatabase
            SQLite
            LocalFiles
            Custom
            MySQL
        End Enum

        Public Property ConnectionName As String
        Public Property ConnectionType As ConnectionTypes
        Public Property Driver As String
        Public Property Server As String
        Public Property Catalog As String
        Public Property UserName As String
        Public Property Password As String
        Public Property OtherParams As String

        Public Function Clone() As ConnectionObject
            Return CType(Me.MemberwiseClone(), ConnectionObject)
        End Function

        ''' <summary>
        ''' The connect string of the database connection classes for the same type and fields.
        ''' Types they have no builder for (Teradata, BlueSkyDatabase, LocalFiles, Custom) give
        ''' Nothing.
        ''' </summary>
        Public Function BuildConnectString() As String
            Dim co As New DBInstance.DatabaseClasses.ConnectionObject
            Select Case ConnectionType
                Case ConnectionTypes.Odbc
                    co.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.Odbc
                Case ConnectionTypes.Oledb
                    co.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.Oledb
                Case ConnectionTypes.MsSql
                    co.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.MsSql
                Case ConnectionTypes.Oracle
                    co.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.Oracle
                Case ConnectionTypes.SQLite
                    co.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.SqlLite
                Case ConnectionTypes.MySQL
                    co.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.MySQL
                Case Else
                    Return Nothing
            End Select
            co.Driver = Driver
            co.Server = Server
            co.Catalog = Catalog
            co.UserName = UserName
            co.Password = Password
            co.OtherParams = OtherParams
            Return co.BuildConnectString()
        End Function
    End Class

    ''' <summary>
    ''' The favourites, in the order they were added; the favourites file serializes this list.
    ''' </summary>
    <Serializable()> Public Class ConnectionObjectCollection
        Inherits CollectionBase

        Public Function Add(ByVal Value As ConnectionObject) As ConnectionObject
            Me.InnerList.Add(Value)
            Return Value
        End Function

        Default Public ReadOnly Property Item(ByVal idx As Integer) As ConnectionObject
            Get
                Return CType(Me.InnerList(idx), ConnectionObject)
            End Get
        End Property

        ''' <summary>
        ''' Removes the first favourite of that name (any case); False when there is none.
        ''' </summary>
        Public Function Remove(ByVal ConnectionName As String) As Boolean
            Dim idx As Integer
            For idx = 0 To Me.InnerList.Count - 1
                If String.Compare(Me.Item(idx).ConnectionName, ConnectionName, True) = 0 Then
                    Me.InnerList.RemoveAt(idx)
                    Return True
                End If
            Next
            Return False
        End Function
    End Class

End Namespace
