''' <summary>
''' Generates a catalog file locally and sends it with cCatalog.Transfer to the FTP folder set up by
''' Configure, comparing the bytes on both sides. It then checks that a refused login and an
''' unreachable server give different failure messages.
''' </summary>
Public Class TransferTests

    Public Sub New()
        LoadRows()
    End Sub

    <Fact>
    Public Sub CatalogReplacesTheFileOnTheServer()
        Configure(defs.outputFormatEnum.socloz, False)
        ' Stale content in the server copy proves that the upload overwrites an existing file.
        File.WriteAllText(Path.Combine(FtpFolder, "ExtractSocloz.csv"), "older catalog")
        Dim result = ""
        Assert.True(cCatalog.Generate(result), result)
        Assert.True(cCatalog.Transfer(result), result)
        Assert.Equal(File.ReadAllBytes("ExtractSocloz.csv"), File.ReadAllBytes(Path.Combine(FtpFolder, "ExtractSocloz.csv")))
    End Sub

    <Fact>
    Public Sub ZipIsSentWhenCompressIsSet()
        Configure(defs.outputFormatEnum.kiki, True)
        ' Removing the zip first means it can only be present afterwards because of this transfer.
        File.Delete(Path.Combine(FtpFolder, "ExtractCatalog.csv.zip"))
        Dim result = ""
        Assert.True(cCatalog.Generate(result), result)
        Assert.True(cCatalog.Transfer(result), result)
        Assert.Equal(File.ReadAllBytes("ExtractCatalog.csv.zip"), File.ReadAllBytes(Path.Combine(FtpFolder, "ExtractCatalog.csv.zip")))
    End Sub

    <Fact>
    Public Sub RefusedLoginAndUnreachableServerHaveTheirOwnMessages()
        Configure(defs.outputFormatEnum.socloz, False)
        Dim result = ""
        Assert.True(cCatalog.Generate(result), result)
        Settings.FTPPass = "wrong"
        Assert.False(cCatalog.Transfer(result))
        Assert.StartsWith("L'authentification sur le serveur a échoué.", result)
        ' The same result string is reused, so the new address must replace the authentication
        ' message with the contact message.
        Settings.FTPServer = "127.0.0.2"
        Assert.False(cCatalog.Transfer(result))
        Assert.StartsWith("Le serveur n'a pas pu être contacté.", result)
    End Sub

End Class
