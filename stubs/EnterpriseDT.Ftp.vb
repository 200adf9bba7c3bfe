' Stand-in for EnterpriseDT.Net.Ftp (edtFTPnet), which no registry serves. It holds only the
' members that cCatalog.Transfer calls and hands the work on to FluentFTP.

Namespace EnterpriseDT.Net.Ftp

    Public Class FTPAuthenticationException
        Inherits Exception

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

    End Class

    Public Class FTPConnection
        Implements IDisposable

        Private client As FtpClient

        Public Property ServerAddress As String
        Public Property ServerPort As Integer
        Public Property UserName As String
        Public Property Password As String
        ''' <summary>Milliseconds.</summary>
        Public Property Timeout As Integer

        ''' <summary>
        ''' Connects and logs in. A refused login throws FTPAuthenticationException and a server
        ''' that cannot be reached a SocketException.
        ''' </summary>
        Public Sub Connect()
            client = New FtpClient(ServerAddress, UserName, Password, ServerPort)
            If Timeout > 0 Then
                client.Config.ConnectTimeout = Timeout
                client.Config.ReadTimeout = Timeout
                client.Config.DataConnectionConnectTimeout = Timeout
                client.Config.DataConnectionReadTimeout = Timeout
            End If
            Try
                client.Connect()
            Catch ex As Exceptions.FtpAuthenticationException
                Throw New FTPAuthenticationException(ex.Message, ex)
            Catch ex As TimeoutException
                ' FluentFTP reports a refused or silent address as a time-out.
                Throw New System.Net.Sockets.SocketException(System.Net.Sockets.SocketError.TimedOut)
            End Try
        End Sub

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return client IsNot Nothing AndAlso client.IsConnected
            End Get
        End Property

        Public Function Exists(ByVal remoteFile As String) As Boolean
            Return client.FileExists(remoteFile)
        End Function

        Public Sub DeleteFile(ByVal remoteFile As String)
            client.DeleteFile(remoteFile)
        End Sub

        Public Sub UploadFile(ByVal localPath As String, ByVal remoteFile As String)
            If client.UploadFile(localPath, remoteFile, FtpRemoteExists.Overwrite) = FtpStatus.Failed Then
                Throw New Exceptions.FtpException("Upload of " & localPath & " failed")
            End If
        End Sub

        Public Sub Close()
            client.Disconnect()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If client IsNot Nothing Then client.Dispose()
        End Sub

    End Class

End Namespace
