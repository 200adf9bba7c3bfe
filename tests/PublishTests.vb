
''' <summary>
''' Tests that cCatalog.Generate writes the catalog CSV from the Detail rows in both layouts, zips
''' it only when Compress is set, and returns False with a message when the shop list is bad or the
''' database cannot be reached. The constructor reloads the rows before each test. Configure moves
''' into a new working folder, so the relative file names refer only to that test's files.
''' </summary>
Public Class PublishTests

    Public Sub New()
        LoadRows()
    End Sub

    <Fact>
    Public Sub SixColumnLayoutHoldsTheListedShopsOrderedWithoutArticleZero()
        Configure(defs.outputFormatEnum.socloz, False)
        Dim result = ""
        Assert.True(cCatalog.Generate(result), result)
        ' Of the five StockMag rows, shop 3 is not in "1;2" and article 0 is left out. pv keeps
        ' two decimals (10.5 becomes 10.50), and a NULL PVSolde leaves the last field empty.
        Assert.Equal({"idMag;EAN;idArt;qtt;pv;pvSolde",
                      "1;3760000000005;5;2;10.50;",
                      "2;3760000000005;5;4;10.50;8.25",
                      "1;3760000000007;7;3;19.90;"}, File.ReadAllLines("ExtractSocloz.csv"))
        Assert.False(File.Exists("ExtractSocloz.csv.zip"))
    End Sub

    <Fact>
    Public Sub FourColumnLayoutZippedWhenCompressIsSet()
        Configure(defs.outputFormatEnum.kiki, True)
        Dim result = ""
        Assert.True(cCatalog.Generate(result), result)
        Dim expected = {"EAN;idMag;qtt;pv",
                        "3760000000005;1;2;10.50",
                        "3760000000005;2;4;10.50",
                        "3760000000007;1;3;19.90"}
        Assert.Equal(expected, File.ReadAllLines("ExtractCatalog.csv"))
        Using zip = ZipFile.OpenRead("ExtractCatalog.csv.zip")
            Dim entry = Assert.Single(zip.Entries)
            Assert.Equal("ExtractCatalog.csv", entry.FullName)
            Using r As New StreamReader(entry.Open())
                Assert.Equal(File.ReadAllText("ExtractCatalog.csv"), r.ReadToEnd())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub BadShopListIsReported()
        Configure(defs.outputFormatEnum.socloz, False)
        Settings.magList = "1;x"
        Dim result = ""
        Assert.False(cCatalog.Generate(result))
        Assert.Equal("Erreur de chargement de la liste des magasins", result)
    End Sub

    <Fact>
    Public Sub UnreachableDatabaseIsReported()
        Configure(defs.outputFormatEnum.socloz, False)
        Settings("DetailConnectionString") = "Data Source=127.0.0.1,1434;Initial Catalog=Detail;User ID=export;Password=export;Connect Timeout=3"
        Try
            Dim result = ""
            Assert.False(cCatalog.Generate(result))
            Assert.Contains("SqlException", result)
        Finally
            ' Reload drops the unsaved connection string, so later tests use the saved one.
            Settings.Reload()
        End Try
    End Sub

End Class
