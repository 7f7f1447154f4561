Imports System.Net
Imports System.Net.Sockets
Imports ExporterEditor

Public Class GeneralTests
    <Fact>
    Public Sub GeneralSettingsSaveTestFtpAndCheckLicense()
        Dim main As frmMain = FirstRun("P1", "Items", "Delimited")
        ' An FTP server from Debian's vsftpd, with its own folder and a free port, stopped by its pid.
        Dim root As String = Path.Combine(Path.GetTempPath(), "ftp-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "Prod_Input"))
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        File.WriteAllLines(Path.Combine(root, "vsftpd.conf"), {"listen=YES", "listen_address=127.0.0.1", "listen_port=" & port,
            "background=NO", "run_as_launching_user=YES", "anonymous_enable=YES", "anon_root=" & root, "local_enable=NO", "seccomp_sandbox=NO"})
        Dim ftpd As Process = Process.Start("/usr/sbin/vsftpd", Path.Combine(root, "vsftpd.conf"))
        Dim messages As New List(Of String)
        Try
            Assert.True(Until(Sub()
                              End Sub, Function() Listens(port), Sub(f)
                                                                 End Sub, 10))
            Dim url As String = "ftp://127.0.0.1:" & port & "/"
            Click(main.btnGeneral, Sub(f)
                                       If TypeOf f IsNot frmGeneral Then
                                           messages.Add(Message(f))
                                           Answer(f, "OK")
                                           Return
                                       End If
                                       Dim general = CType(f, frmGeneral)
                                       SetValue(general, "ftp", url & "Prod_Input")
                                       SetValue(general, "user", "editor")
                                       SetValue(general, "pass", "secret")
                                       general.btnTestCon.PerformClick()
                                       SetValue(general, "user", "anonymous")
                                       general.btnTestCon.PerformClick()
                                       SetValue(general, "authorizeurl", Environment.GetEnvironmentVariable("WEBAPI_URL") & "/BellatroIntegAPI.Setup.svc/V1/AuthorizeUser")
                                       general.btnTestApi.PerformClick()
                                       general.btnSave.PerformClick()
                                       general.Close()
                                   End Sub)
        Finally
            ftpd.Kill()
            Directory.Delete(root, True)
        End Try

        Assert.Equal(4, messages.Count)
        Assert.StartsWith("Not good...Message: ", messages(0))
        Assert.Equal("Connection is Ok!", messages(1))
        Assert.Equal("This account does not have Plugin License." & vbNewLine & "Please contact BELLATRO.", messages(2))
        Dim requests As String() = File.ReadAllLines(Path.Combine(Environment.GetEnvironmentVariable("WEBAPI_DIR"), "requests.log"))
        Dim request As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(requests(requests.Length - 1))
        Assert.Equal("/BellatroIntegAPI.Setup.svc/V1/AuthorizeUser", request.Value(Of String)("Path"))
        Assert.Equal("pluginId=generic", request.Value(Of String)("Query"))
        Assert.Equal("General Settings Saved!", messages(3))
        Dim saved = Keys("GeneralSettings", "row")
        Assert.Equal("ftp://127.0.0.1:" & port & "/Prod_Input", saved("ftp"))
        Assert.Equal("anonymous", saved("user"))
        main.Close()
    End Sub

    Private Function Listens(ByVal port As Integer) As Boolean
        Try
            Using client As New TcpClient("127.0.0.1", port)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    ''' <summary>Types a value into the row of the general settings grid that holds this key.</summary>
    Private Sub SetValue(ByVal general As frmGeneral, ByVal key As String, ByVal value As String)
        For Each row As DataGridViewRow In general.dgViewGeneral.Rows
            If Not row.IsNewRow AndAlso row.Cells("key").Value.ToString() = key Then row.Cells("value").Value = value
        Next
    End Sub
End Class
