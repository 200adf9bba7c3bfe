' Member stand-in for My.Computer.Network.DownloadFile, compiled into extExportSrv. Mono's
' Microsoft.VisualBasic throws NullReferenceException when showUI is True (its progress dialog is
' never built) and does not create a missing destination folder; this one creates the folder and
' hands on to the runtime's download without the dialog.
Namespace My

    Partial Friend Class MyComputer

        Private ReadOnly downloader As New MyNetwork

        Public Shadows ReadOnly Property Network As MyNetwork
            Get
                Return downloader
            End Get
        End Property

    End Class

    Friend Class MyNetwork
        Inherits Global.Microsoft.VisualBasic.Devices.Network

        Public Shadows Sub DownloadFile(ByVal address As String, ByVal destinationFileName As String,
                                        ByVal userName As String, ByVal password As String, ByVal showUI As Boolean,
                                        ByVal connectionTimeout As Integer, ByVal overwrite As Boolean)
            Dim file As String = destinationFileName.Replace("\"c, IO.Path.DirectorySeparatorChar)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
            MyBase.DownloadFile(address, file, userName, password, False, connectionTimeout, overwrite)
        End Sub

    End Class

End Namespace
