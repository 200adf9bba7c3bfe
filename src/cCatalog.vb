' Builds a semicolon-separated stock export for the stores listed in settings, writes it as a
' local UTF-8 file, optionally zips it, and uploads it by FTP. Generate sets the shared file names
' from the OutputFormat setting, and Transfer reads them back, so Generate must run first in the
' same process. Both return True on success and put an error text into the ByRef result on
' failure.
Imports extExportSrv.defs
Imports Syvoza.slTools

Public Class cCatalog

    Private Shared fileName, compressedFile As String

    Friend Shared Function Generate(ByRef result As String) As Boolean

        ' Any OutputFormat value other than the two cases leaves the names unchanged, and the
        ' later Select blocks then write no header and no rows.
        Select Case CType(My.Settings.OutputFormat, outputFormatEnum)
            Case outputFormatEnum.socloz
                fileName = "ExtractSocloz.csv"
                compressedFile = "ExtractSocloz.csv.zip"
            Case outputFormatEnum.kiki
                fileName = "ExtractCatalog.csv"
                compressedFile = "ExtractCatalog.csv.zip"
        End Select
        Try

            Dim sb As New Text.StringBuilder
            Dim sp As New cStringSeparator(";")
            Dim magList As New List(Of Integer)

            Try
                ' The setting is split on ";" and each part trimmed and converted, so "12; 7;30"
                ' gives 12, 7 and 30; an empty or non-numeric part, such as one left by a trailing
                ' ";", makes CType throw and Generate returns False.
                For Each v In My.Settings.magList.Split(";")
                    magList.Add(CType(v.Trim, Integer))
                Next
            Catch ex As Exception
                result = "Erreur de chargement de la liste des magasins"
                Return False
            End Try

            ' Each header's column order matches the order in which the loop below adds that
            ' format's fields.
            Select Case CType(My.Settings.OutputFormat, outputFormatEnum)
                Case outputFormatEnum.socloz
                    sb.AppendLine("idMag;EAN;idArt;qtt;pv;pvSolde")
                Case outputFormatEnum.kiki
                    sb.AppendLine("EAN;idMag;qtt;pv")
            End Select

            Using enDB As New dcExportDataContext(cxString)
                With enDB
                    ' The EAN comes from the linked Article row; rows are kept only for listed
                    ' stores and a non-zero idArt, and sorting by idArt then idMag groups all
                    ' stores of one article together.
                    Dim requete = (From a In .StockMags
                                   Select a.idMag, a.Article.codeB_EAN, a.idArt, a.quantite, a.prixVente, a.PVSolde
                                   Where magList.Contains(idMag) _
                                    And idArt <> 0
                                   Order By idArt, idMag)
                    Select Case CType(My.Settings.OutputFormat, outputFormatEnum)
                        Case outputFormatEnum.socloz
                            ' Each row's fields are added to sp, Build's result is appended as one
                            ' line, and Clean is called before the next row is built.
                            For Each resStock In requete
                                sp.AddElement(resStock.idMag)
                                sp.AddElement(resStock.codeB_EAN)
                                sp.AddElement(resStock.idArt)
                                sp.AddElement(resStock.quantite)
                                sp.AddElement(resStock.prixVente)
                                sp.AddElement(resStock.PVSolde)
                                sb.AppendLine(sp.Build)
                                sp.Clean()
                            Next
                        Case outputFormatEnum.kiki
                            For Each resStock In requete
                                sp.AddElement(resStock.codeB_EAN)
                                sp.AddElement(resStock.idMag)
                                sp.AddElement(resStock.quantite)
                                sp.AddElement(resStock.prixVente)
                                sb.AppendLine(sp.Build)
                                sp.Clean()
                            Next
                    End Select

                    ' The whole text is written at once, overwriting any existing file, into a
                    ' path relative to the current directory.
                    My.Computer.FileSystem.WriteAllText(fileName, sb.ToString, False, Text.Encoding.UTF8) ' write to file

                    If My.Settings.Compress = True Then
                        ' Deleting the old archive first means the new one holds only the file
                        ' just written; Finally closes the archive even if adding the entry fails.
                        If My.Computer.FileSystem.FileExists(compressedFile) Then My.Computer.FileSystem.DeleteFile(compressedFile)
                        Dim enZip As New C1.C1Zip.C1ZipFile(compressedFile, True)
                        Try
                            enZip.Entries.Add(fileName)
                        Finally
                            enZip.Close()
                        End Try
                    End If

                End With
            End Using
        Catch ex As Exception
            result = ex.ToString()
            Return False
        End Try
        Return True
    End Function

    Friend Shared Function Transfer(ByRef result As String) As Boolean

        Using ftp As New EnterpriseDT.Net.Ftp.FTPConnection

            ' Specifiy server address.
            ftp.ServerAddress = My.Settings.FTPServer
            ' Specifiy server port to use (21).
            ftp.ServerPort = 21
            ' Specifiy user name and password
            ftp.UserName = My.Settings.FTPUser
            ftp.Password = My.Settings.FTPPass
            ' Set timeout to 10 seconds.
            ftp.Timeout = 10000


            ' The Compress setting picks which local file is sent, and it keeps the same name on
            ' the server.
            Dim workingFile As String = If(My.Settings.Compress = True, compressedFile, fileName)

            Try

                ftp.Connect() ' Try connect.

                ' Any remote file with that name is removed before the upload.
                If ftp.Exists(workingFile) Then ftp.DeleteFile(workingFile)

                ftp.UploadFile(workingFile, workingFile)

                ' Returning from inside Try still runs Finally, so the connection is closed on
                ' success as well.
                Return True

            Catch ex1 As EnterpriseDT.Net.Ftp.FTPAuthenticationException
                ' Authentication and socket failures get fixed French messages for the user; any
                ' other error returns the full exception text.
                result = "L'authentification sur le serveur a échoué. Vérifiez votre nom d'utilisateur et votre mot de passe."
                Return False
            Catch ex2 As System.Net.Sockets.SocketException
                result = "Le serveur n'a pas pu être contacté. Vérifiez l'adresse du serveur et votre connexion Internet."
                Return False
            Catch ex As Exception
                result = ex.ToString()
                Return False
            Finally
                ' Close runs only when Connect succeeded; the Using block then disposes the
                ' connection either way.
                If ftp.IsConnected Then ftp.Close()
            End Try

        End Using

    End Function


End Class
