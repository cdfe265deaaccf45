Imports System.IO
Imports NorteVo
Imports NorteVo.CryptographyServices
Imports NorteVo.IxviVio
Imports Xunit

''' <summary>The library jobs that need no server: reply parsers, the call certificate, compression, crypto,
''' processes, settings, favourites and the spreadsheet export.</summary>
Public Class LibraryTests

    <Fact>
    Public Sub Ping_ReadsSeparatorServerAndCompression_AndAnErrorOrNoReplyIsAnError()
        Dim p As New Parsers.Ping("[OK]-|~|-Linux-FALSE-/srv/home")
        Assert.Equal(Parsers.ReturnTypes.OK, p.ReturnType)
        Assert.Equal("|~|", p.AppSeparator)
        Assert.Equal("Linux", p.ServerOS)
        Assert.False(p.UseCompression)
        Assert.Equal(Parsers.ReturnTypes.ERROR, New Parsers.Ping("[ERROR]-down").ReturnType)
        Assert.Equal(Parsers.ReturnTypes.ERROR, New Parsers.Ping(Nothing).ReturnType)
    End Sub

    <Fact>
    Public Sub UniqueIdReply_GivesTheIdOrTheServersError()
        Dim ok As New Parsers.GetUniqueId("[OK]|~|15", "|~|")
        Assert.Equal(Parsers.ReturnTypes.Success, ok.ReturnType)
        Assert.Equal(15, ok.UID)
        Dim bad As New Parsers.GetUniqueId("[ERROR]|~|no ids left", "|~|")
        Assert.Equal(Parsers.ReturnTypes.Failure, bad.ReturnType)
        Assert.Contains("no ids left", bad.ErrorMessage)
        Assert.Equal(Parsers.ReturnTypes.ERROR, New Parsers.GetUniqueId("garbage", "|~|").ReturnType)
    End Sub

    <Fact>
    Public Sub SignOnReply_MissingOrWithoutTheSeparator_IsAnErrorThatSaysWhy()
        Dim none As New Parsers.ValidateUserSignon(Nothing, "|~|")
        Assert.Equal(Parsers.ReturnTypes.ERROR, none.ReturnType)
        Assert.Contains("no response from the server", none.ErrorMessage)
        Dim odd As New Parsers.UpdateUser("garbage", "|~|")
        Assert.Equal(Parsers.ReturnTypes.ERROR, odd.ReturnType)
        Assert.Contains("[garbage]", odd.ErrorMessage)
        Assert.Contains("no response from the server", New Parsers.GetDatasetOwner("", "|~|").ErrorMessage)
    End Sub

    <Fact>
    Public Sub Replies_OfOnlySeparatorsOrWithAnErrorInPlaceOfTheOwnerId_AreErrors()
        Dim book As New Parsers.WritePerformanceBookFile("|~||~|", "|~|")
        Assert.Equal(Parsers.ReturnTypes.ERROR, book.ReturnType)
        Assert.Equal(Parsers.ReturnTypes.ERROR, New Parsers.GetQuery("|~|", "|~|").ReturnType)
        Dim owner As New Parsers.GetOwnerInfo("admin|~|7", "|~|")
        Assert.Equal("admin", owner.Owner)
        Assert.Equal(7, owner.OwnerId)
        Dim bad As New Parsers.GetOwnerInfo("[ERROR]|~|no such report", "|~|")
        Assert.Equal(Parsers.ReturnTypes.ERROR, bad.ReturnType)
        Assert.Contains("no such report", bad.ErrorMessage)
        Assert.Equal(Parsers.ReturnTypes.ERROR, New Parsers.GetOwnerInfo(Nothing, "|~|").ReturnType)
    End Sub

    <Fact>
    Public Sub DirectoryTreeReply_CompressedWithSolreVio_DeserializesToTheTree()
        Dim root As New BlueSkyDirectoryNode With {.Name = "World", .FullPath = "/h/World", .Type = BlueSkyDirectoryNode.NodeTypes.Directory}
        root.Nodes.Add(New BlueSkyDirectoryNode With {.Name = "Sales", .FullPath = "/h/World/Sales", .Type = BlueSkyDirectoryNode.NodeTypes.Directory})
        Dim packed As String = New BlueSkyDirectory().SerializeToXMLText(root, True)
        Dim parsed As New Parsers.GetDirectoryTree("[OK]|~|" & packed, "|~|")
        Assert.Equal(Parsers.ReturnTypes.OK, parsed.ReturnType)
        Dim tree As BlueSkyDirectoryNode = New BlueSkyDirectory().DeserializeFromXMLText(parsed.XMLString, True)
        Assert.Equal("World", tree.Name)
        Assert.Equal("Sales", tree.Nodes(0).Name)
    End Sub

    <Fact>
    Public Sub GenCert_IsTheMethodNameAndUtcTimeEncryptedWithTheServicePassphrase()
        Dim cert As String = Globals.GenCert(" ping ")
        Dim plain As String = New Crypto("CRYPTO_PASSWORD_PLACEHOLDER").DecryptString(cert)
        Assert.StartsWith("PING_", plain)
        Dim stamp As String = plain.Substring(5, 14)
        Dim t As Date = Date.ParseExact(stamp, "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture)
        Assert.InRange((Date.UtcNow - t).TotalSeconds, -5, 60)
    End Sub

    <Fact>
    Public Sub SolreVio_GZipAndDeflate_RoundTripAsDecimalBytes()
        Dim text As String = "Ünïcode text, repeated; repeated; repeated."
        For Each kind As SolreVio.CompressionTypes In {SolreVio.CompressionTypes.GZip, SolreVio.CompressionTypes.Deflate}
            Dim c As New SolreVio(kind)
            Dim packed As String = c.CompressString(text)
            Assert.Matches("^[0-9]+( [0-9]+)*$", packed.Trim)
            Assert.Equal(text, c.DecompressString(packed))
        Next
    End Sub

    <Fact>
    Public Sub Crypto_StringsAndFilesRoundTrip_AndAHashChecksAPassword()
        Dim c As New Crypto("a passphrase")
        Dim secret As String = c.EncryptString("connect string")
        Assert.NotEqual("connect string", secret)
        Assert.Equal("connect string", c.DecryptString(secret))
        Dim f As String = Path.GetTempFileName()
        Try
            File.WriteAllText(f, "file body")
            Assert.True(c.EncryptFile(f))
            Assert.NotEqual("file body", File.ReadAllText(f))
            Assert.True(c.DecryptFile(f))
            Assert.Equal("file body", File.ReadAllText(f))
        Finally
            File.Delete(f)
        End Try
        Dim hash As String = c.GetHashString("pw")
        Assert.True(c.ValidPassword("pw", hash))
        Assert.False(c.ValidPassword("other", hash))
    End Sub

    <Fact>
    Public Sub Crypto_KeepsSpacesOfAString_AndOverwritesLongerTargetFiles()
        Dim c As New Crypto("a passphrase")
        Assert.Equal("  two spaces  ", c.DecryptString(c.EncryptString("  two spaces  ")))
        Dim plain As String = Path.GetTempFileName(), cipher As String = Path.GetTempFileName(), back As String = Path.GetTempFileName()
        Try
            File.WriteAllText(plain, "short")
            File.WriteAllText(cipher, New String("x"c, 500))
            File.WriteAllText(back, New String("y"c, 500))
            Assert.True(c.EncryptFile(plain, cipher))
            Assert.True(c.DecryptFile(cipher, back))
            Assert.Equal("short", File.ReadAllText(back))
        Finally
            File.Delete(plain) : File.Delete(cipher) : File.Delete(back)
        End Try
    End Sub

    <Fact>
    Public Sub Crypto_DecryptFileWithTheWrongPassphrase_FailsAndLeavesTheFileFree()
        Dim f As String = Path.GetTempFileName()
        Try
            File.WriteAllText(f, "file body")
            Assert.True(New Crypto("a passphrase").EncryptFile(f))
            Assert.False(New Crypto("another one").DecryptFile(f, f & ".out"))
            Using New FileStream(f, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
        Finally
            File.Delete(f) : File.Delete(f & ".out")
        End Try
    End Sub

    <Fact>
    Public Sub RSIProcess_RunAndWait_ReturnsTheProgramsOutput()
        Dim p As New RSIProcess("echo", "hello there")
        Assert.Equal("hello there", p.RunAndWait().Trim)
    End Sub

    <Fact>
    Public Sub RSIProcess_RunAndWaitWithATimeout_ReturnsOutputLargerThanThePipe()
        Dim p As New RSIProcess("seq", "1 50000")
        p.Timeout = 10
        Assert.EndsWith(vbLf & "50000", p.RunAndWait().TrimEnd())
    End Sub

    <Fact>
    Public Sub WebServiceTimeout_BelowTheMinimumIsRaisedAndWrittenBack()
        Dim cfg As New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
        cfg.ConfigSettings.WSTimeoutSeconds = 10
        cfg.ConfigSettings.WSRunQueryTimeoutSeconds = 400
        cfg.WriteConfigFile()
        Assert.Equal(60, Globals.GetWebServiceTimeoutSeconds())
        Assert.Equal(400000, Globals.GetWebServiceRunQueryTimeoutMilliSeconds())
        Assert.Equal(60, New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings).ConfigSettings.WSTimeoutSeconds)
    End Sub

    <Fact>
    Public Sub DirectoryNodes_ItemData_FindsTheEntryOfAPath_AndNothingForAnUnknownOne()
        Dim nodes As New BlueSkyDirectoryNodes
        Dim sales = nodes.Add(New BlueSkyDirectoryNode With {.Name = "Sales", .FullPath = "/h/World/Sales"})
        Dim east = nodes.Add(New BlueSkyDirectoryNode With {.Name = "East", .FullPath = "/h/World/East"})
        Assert.Same(east, nodes.ItemData("/h/World/East"))
        Assert.Null(nodes.ItemData("/h/World/West"))
        Assert.Null(New BlueSkyDirectoryNodes().ItemData("/h/World/West"))
    End Sub

    <Fact>
    Public Sub FavoriteReports_GetReportPathByName_ReturnsThePath()
        Dim favs As New MyFavoriteReports
        favs.Add("Sales", "OWNER", "Q1", "/World/Q1.XML", "")
        Assert.Equal("/World/Q1.XML", favs.GetReportPathByName("Q1"))
        Assert.Equal("", favs.GetReportPathByName("Q2"))
    End Sub

End Class
