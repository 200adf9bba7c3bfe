' What the tests share: the hosts that stubs/hosts.sh starts, the Detail rows, and the handling of
' the modal dialogs that the program opens.

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Hosts

    Public Const FtpFolder As String = "/tmp/extExportSrv-hosts/ftp"
    Public Const UpdateFolder As String = "/tmp/extExportSrv-hosts/www/transfer/ExtMod"
    Private Const MariaDb As String = "Server=/run/mysqld/mysqld.sock;Protocol=Unix;User ID=export;Password=export;Database=dbo"

    Public ReadOnly Property Settings As extExportSrv.My.MySettings = extExportSrv.My.MySettings.Default

    ''' <summary>
    ''' Settings as a user saves them in the dialog, and a new working folder for the files that
    ''' Generate writes.
    ''' </summary>
    Public Sub Configure(ByVal format As defs.outputFormatEnum, ByVal compress As Boolean)
        Settings.magList = "1;2"
        Settings.OutputFormat = format
        Settings.Compress = compress
        Settings.FTPServer = "127.0.0.1"
        Settings.FTPUser = "export"
        Settings.FTPPass = "export"
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Sub

    ''' <summary>
    ''' Replaces the Detail rows: articles 0, 5 and 7, and stock in shops 1, 2 and 3.
    ''' </summary>
    Public Sub LoadRows()
        Using cn As New MySqlConnection(MariaDb)
            cn.Open()
            Run(cn, "SET SESSION sql_mode = 'NO_AUTO_VALUE_ON_ZERO'")
            Run(cn, "DELETE FROM StockMag")
            Run(cn, "DELETE FROM Article")
            For Each a In {({0L, "0000000000000"}), ({5L, "3760000000005"}), ({7L, "3760000000007"})}
                Run(cn, "INSERT INTO Article (id, idMod, idCoul, idTail, dernierPA, codeB_EAN) VALUES (@id, 1, 1, 1, 1, @ean)",
                    "@id", a(0), "@ean", a(1))
            Next
            For Each s As Object() In New Object()() {New Object() {1, 7L, 3, 19.9D, Nothing}, New Object() {2, 5L, 4, 10.5D, 8.25D},
                                       New Object() {1, 5L, 2, 10.5D, Nothing}, New Object() {3, 5L, 9, 1D, 1D}, New Object() {1, 0L, 1, 1D, 1D}}
                Run(cn, "INSERT INTO StockMag VALUES (@mag, @art, @qtt, @pv, @solde)",
                    "@mag", s(0), "@art", s(1), "@qtt", s(2), "@pv", s(3), "@solde", s(4))
            Next
        End Using
    End Sub

    Private Sub Run(ByVal cn As MySqlConnection, ByVal sql As String, ByVal ParamArray values As Object())
        Using cmd As New MySqlCommand(sql, cn)
            For i As Integer = 0 To values.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(values(i)), values(i + 1))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Runs action; each modal form that opens meanwhile is handed to answer (by default it is
    ''' closed). Returns the titles of those forms.
    ''' </summary>
    Public Function Dialogs(ByVal action As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of Form)
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick,
                Sub()
                    For Each f In Application.OpenForms.OfType(Of Form)().Where(Function(x) x.Modal AndAlso Not seen.Contains(x)).ToList()
                        seen.Add(f)
                        f.BeginInvoke(Sub() If answer Is Nothing Then f.Close() Else answer(f))
                    Next
                End Sub
            t.Start()
            action()
        End Using
        Return seen.Select(Function(f) f.Text).ToList()
    End Function

End Module
