' Stand-in for C1.C1Zip (ComponentOne's zip library), which no registry serves. It holds only the
' members that cCatalog calls and hands the work on to System.IO.Compression.

Namespace C1.C1Zip

    Public Class C1ZipFile

        Private ReadOnly archive As ZipArchive

        Public Sub New(ByVal fileName As String, ByVal create As Boolean)
            archive = ZipFile.Open(fileName, If(create, ZipArchiveMode.Create, ZipArchiveMode.Update))
            Entries = New C1ZipEntryCollection(archive)
        End Sub

        Public ReadOnly Property Entries As C1ZipEntryCollection

        Public Sub Close()
            archive.Dispose()
        End Sub

    End Class

    Public Class C1ZipEntryCollection

        Private ReadOnly archive As ZipArchive

        Friend Sub New(ByVal archive As ZipArchive)
            Me.archive = archive
        End Sub

        ''' <summary>Adds the file under its own name.</summary>
        Public Sub Add(ByVal fileName As String)
            archive.CreateEntryFromFile(fileName, Path.GetFileName(fileName))
        End Sub

    End Class

End Namespace
