Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports DBFavoritesBookshelf
Imports DBFavoritesBookshelf.DBFavoritesObjects

' 015: the favourite connections panel and its file FavDbs.xml beside the program.
Public Class FavoritesTests

    Private Shared ReadOnly FavPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FavDbs.xml")

    Private Shared Function Connection(ByVal name As String, ByVal type As ConnectionObject.ConnectionTypes, ByVal pwd As String) As ConnectionObject
        Dim co As New ConnectionObject
        co.ConnectionName = name
        co.ConnectionType = type
        co.Server = "db01"
        co.Catalog = "Sales"
        co.UserName = "rpt"
        co.Password = pwd
        Return co
    End Function

    ''' <summary>The panel on a shown form, as the wizards host it; showing it loads the file.</summary>
    Private Shared Function Shown() As DBFavorites
        Dim frm As New Form
        Dim panel As New DBFavorites
        frm.Controls.Add(panel)
        frm.Show()
        Application.DoEvents()
        Return panel
    End Function

    Private Shared Sub Raise(ByVal ctrl As Control, ByVal handler As String)
        ctrl.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctrl, New Object() {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub Favorites_AddRemoveAndReadBack()
        If File.Exists(FavPath) Then File.Delete(FavPath)
        Dim panel As DBFavorites = Shown()
        panel.Add(Connection("Sales on db01", ConnectionObject.ConnectionTypes.MsSql, "s3cret"))
        panel.Add(Connection("Old ODBC", ConnectionObject.ConnectionTypes.Odbc, "x"))
        Assert.DoesNotContain("s3cret", File.ReadAllText(FavPath))

        Dim list As ListView = CType(panel.Controls.Find("DbList", True)(0), ListView)
        Assert.Equal(2, list.Items.Count)
        ' The list is sorted by name, so "Old ODBC" comes first.
        list.Items(0).Selected = True
        Raise(panel.Controls.Find("lblDelete", True)(0), "OnClick")

        panel.FindForm().Close()
        Dim again As DBFavorites = Shown()
        list = CType(again.Controls.Find("DbList", True)(0), ListView)
        Assert.Equal(1, list.Items.Count)
        Assert.Equal("Sales on db01", list.Items(0).Text)
        Assert.Equal(2, list.Items(0).ImageIndex)

        Dim picked As ConnectionObject = Nothing
        AddHandler again.DBFavorites_ItemSelected, Sub(co As ConnectionObject) picked = co
        list.Items(0).Selected = True
        Raise(list, "OnDoubleClick")
        Assert.Equal("s3cret", picked.Password)
        Assert.Equal("db01", picked.Server)
        Assert.Equal(ConnectionObject.ConnectionTypes.MsSql, picked.ConnectionType)
        again.FindForm().Close()
    End Sub

    <Fact>
    Public Sub FavoritesFile_UnreadableFileGivesEmptyListAndNoPasswordStaysNone()
        File.WriteAllText(FavPath, "<not a favourites file")
        Dim broken As New FavoritesFile("FavDbs.xml")
        Assert.NotNull(broken.Favorites)
        Assert.Equal(0, broken.Favorites.Count)

        broken.Favorites.Add(Connection("NoPwd", ConnectionObject.ConnectionTypes.Oracle, Nothing))
        Assert.True(broken.WriteFavoritesFile())
        Assert.False(broken.Favorites.Remove("missing"))
        Dim back As New FavoritesFile("FavDbs.xml")
        Assert.Equal(1, back.Favorites.Count)
        Assert.Null(back.Favorites(0).Password)
        back.Cleanup()
    End Sub
End Class
