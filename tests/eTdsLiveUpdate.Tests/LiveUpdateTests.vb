Imports System.IO
Imports Npgsql
Imports Xunit
Imports eTdsLiveUpdate

' Needs PostgreSQL (database/start-postgres.sh), Xvfb, MONO_IOMAP=all and the built stubs/StandInServer.
Public Class LiveUpdateTests
    ''' <summary>
    ''' {0} takes the port: 8765 for the shared server, 8766 for the server one test starts, and 1
    ''' where nothing listens.
    ''' </summary>
    Const Api As String = "http://127.0.0.1:{0}/offlineproductsbackend/api/v1/offlineProducts/"
    ''' <summary>
    ''' Repository root, five folders above the test output folder.
    ''' </summary>
    Shared ReadOnly Repo As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))

    ''' <summary>
    ''' Runs one SQL text on a fresh connection and returns the first column of the first row, or
    ''' Nothing when there is no row.
    ''' </summary>
    Private Shared Function Db(ByVal sql As String) As Object
        Using con As New NpgsqlConnection(CommonFunc.sConnectionString), cmd As New NpgsqlCommand(sql, con)
            con.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' This project's own database, named in its eTDS2012.exe.config, made from database/schema.sql.
    Shared Sub New()
        ' CommonFunc holds this connection string for the forms that run in this process.
        CommonFunc.sConnectionString = CommonFunc.ReadConnectionString(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "eTDS2012.exe.config"))
        Dim b As New NpgsqlConnectionStringBuilder(CommonFunc.sConnectionString) With {.Database = "postgres"}
        Try
            Using con As New NpgsqlConnection(b.ConnectionString), cmd As New NpgsqlCommand("CREATE DATABASE " & New NpgsqlConnectionStringBuilder(CommonFunc.sConnectionString).Database, con)
                con.Open()
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As PostgresException When ex.SqlState = "42P04" ' it exists
        End Try
        ' The whole schema file is sent as one command.
        Db(File.ReadAllText(Path.Combine(Repo, "database", "schema.sql")))
    End Sub

    ''' <summary>
    ''' Leaves exactly one installed update, 2600, which the offered updates are compared against.
    ''' </summary>
    Private Shared Sub InstallOnly2600()
        Db("DELETE FROM ETdsLiveUpdate")
        Db("INSERT INTO ETdsLiveUpdate VALUES ('2600', 'As on Jan 15, 2025', '15/01/2025')")
    End Sub

    ' Runs the driver (Driver.vb) as a child process and returns its output and exit code.
    Private Shared Function RunChild(ByVal mode As String, ByVal api As String) As Tuple(Of String, Integer)
        ' The child runs this assembly's own Driver, because the jobs under test end their process
        ' with End.
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "eTdsLiveUpdate.Tests.exe")
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & mode & " " & api)
        psi.UseShellExecute = False : psi.RedirectStandardOutput = True
        psi.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            ' Standard output is read to the end before waiting, so a child that writes a lot
            ' cannot block on a full pipe.
            Dim out As String = p.StandardOutput.ReadToEnd()
            ' Waits at most 120 seconds.
            p.WaitForExit(120000)
            Return Tuple.Create(out, p.ExitCode)
        End Using
    End Function

    <Fact>
    Public Sub U1_WelcomeListsInstalledAndOkOpensDownloaderWithNewerUpdates()
        ' Points at the shared server on 8765. Here it offers 2601, newer than the installed 2600,
        ' and the last test shows that nothing newer is offered once 2601 is installed.
        CommonFunc.ApisUrl = String.Format(Api, 8765)
        InstallOnly2600()
        Dim w As New Form_LiveUpdateSt1
        w.Show()
        ' The welcome list shows the installed row from the database, with the number first and
        ' the description in the second column.
        Assert.Equal("2600", w.ListView_DTL_LUpdt.Items(0).Text)
        Assert.Equal("As on Jan 15, 2025", w.ListView_DTL_LUpdt.Items(0).SubItems(1).Text)
        w.Button_Ok.PerformClick()
        ' Ok disposes the welcome form and opens the downloader in this process, which is found
        ' through OpenForms.
        Assert.True(w.IsDisposed)
        Dim d As FrmNewDownloader = Application.OpenForms.OfType(Of FrmNewDownloader)().Single()
        Assert.True(d.Visible)
        Assert.Equal("Update 2601", d.ListView_DTL_LUpdt.Items(0).Text)
        d.Close()
    End Sub

    <Fact>
    Public Sub U1_NoConnectionGivesItsMessageAndEnds()
        Dim r = RunChild("nonet", String.Format(Api, 1)) ' nothing listens on port 1
        ' Without a connection, the child must show its message and stop with End, never reaching
        ' the line after Application.Run.
        Assert.Contains("MSG: Internet is not Connected", r.Item1)
        Assert.DoesNotContain("EXIT without End", r.Item1)
    End Sub

    <Fact>
    Public Sub U2_DownloadsNewestPackageAppliesItAndRecordsIt()
        InstallOnly2600()
        ' A stand-in of its own on 8766, serving two updates; only the newest package (2602) is fetched.
        Dim data As String = Path.Combine(Path.GetTempPath(), "lu-standin-" & Guid.NewGuid().ToString("N"))
        ' The package folder name LU2602 matches the last field of the 2602 line below.
        Dim pkg As String = Path.Combine(data, "liveupdate", "LU2602")
        Directory.CreateDirectory(pkg)
        ' Each tab-separated line has five fields. The 2602 line's description and date are what
        ' the database must hold after the run.
        File.WriteAllText(Path.Combine(data, "liveupdates.txt"), "8663" & vbTab & "2601" & vbTab & "2026-11-01T10:00:00+05:30" & vbTab & "Update one" & vbTab & "LU2601" & vbLf &
                                                               "8663" & vbTab & "2602" & vbTab & "2026-12-01T10:00:00+05:30" & vbTab & "Update two" & vbTab & "LU2602" & vbLf)
        File.WriteAllText(Path.Combine(pkg, "Sample2602.txt"), "sample")
        ' The instructions make a directory, copy Sample2602.txt over the existing file and show a
        ' message, and each step is checked after the run. The backslash paths start at the root,
        ' and MONO_IOMAP=all maps them to /RenreDorData on Linux.
        File.WriteAllText(Path.Combine(pkg, "eTDSLiveUpdate.xml"), "<BaseVersion><ProductName><VersionNumber ID=""2602""><PerformAction>" &
            "<MakeDirectory><MDir DirectoryPath=""\RenreDorData\LU2602Made"" /></MakeDirectory>" &
            "<File><FileSpecifications SourceDirectory=""\RenreDorData\Downloads\LU2602\Sample2602.txt"" DestinationDirectory=""\Sample2602.txt"" OldFileName="""" /></File>" &
            "<Message><MsgText Content=""Applied 2602."" /></Message></PerformAction></VersionNumber></ProductName></BaseVersion>")
        Dim outDir As String = AppDomain.CurrentDomain.BaseDirectory
        File.WriteAllText(Path.Combine(outDir, "Sample2602.txt"), "old") ' the package replaces it
        ' Removing the directory first means its existence afterwards proves the package made it.
        If Directory.Exists("/RenreDorData/LU2602Made") Then Directory.Delete("/RenreDorData/LU2602Made")
        ' The server gets port 8766 and the data folder as its arguments.
        Dim server As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Repo, "stubs", "StandInServer", "bin", "Debug", "net48", "StandInServer.exe") & """ 8766 """ & data & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            ' Blocks until the server prints its first line, so the child cannot call the server
            ' before it listens.
            server.StandardOutput.ReadLine() ' "Stand-in server on ..." once it listens
            Dim r = RunChild("u2", String.Format(Api, 8766))
            Assert.Contains("ITEM: Update 2602 | Update two", r.Item1)
            Assert.Contains("MSG: Applied 2602.", r.Item1)
            ' Passing the output as the failure message shows the child's whole transcript if the
            ' check fails.
            Assert.True(r.Item1.Contains("MSG: Updated successfully."), r.Item1)
            Assert.True(Directory.Exists("/RenreDorData/LU2602Made"))
            Assert.Equal("sample", File.ReadAllText(Path.Combine(outDir, "Sample2602.txt")))
            ' The package stays in the download folder after it is applied.
            Assert.True(File.Exists(Path.Combine(outDir, "ValrelixeData", "ClientUpdate", "Downloads", "LU2602", "eTDSLiveUpdate.xml")))
            Assert.Equal("Update two", Db("SELECT Description FROM ETdsLiveUpdate WHERE LiveUpdateNo = '2602'"))
            ' The date 2026-12-01 is recorded month first, as 12/01/2026; StartsWith allows a time
            ' part after it.
            Assert.StartsWith("12/01/2026", CStr(Db("SELECT DateOfLiveUpdate FROM ETdsLiveUpdate WHERE LiveUpdateNo = '2602'")))
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub U2_PackageFromAServerThatAnswersAfterTwoSecondsIsDownloaded()
        ' A server of its own, on a free port, that answers two seconds after the request.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        ' Port 0 lets the OS pick a free port. The probe stops at once so the HttpListener can
        ' take that port.
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        ' Answers a single request, whatever its path, writing seven bytes after a two-second
        ' wait.
        Task.Run(Sub()
                     Dim ctx As Net.HttpListenerContext = listener.GetContext()
                     Threading.Thread.Sleep(2000)
                     ctx.Response.OutputStream.Write(Text.Encoding.ASCII.GetBytes("package"), 0, 7)
                     ctx.Response.Close()
                 End Sub)
        Try
            Dim r = RunChild("dl", "http://127.0.0.1:" & port & "/files/Slow.ZIP")
            ' Download must wait out the delay and return True.
            Assert.True(r.Item1.Contains("DOWNLOAD: True"), r.Item1)
        Finally
            ' Closing in Finally frees the port even when the assertion fails.
            listener.Close()
        End Try
    End Sub

    <Fact>
    Public Sub U2_NothingNewerOpensTheDownloaderWithAnEmptyList()
        InstallOnly2600()
        ' With 2601 installed, the server offers nothing newer. The driver closes the empty
        ' downloader, the run ends without End, and Trim removes the trailing line break.
        Db("INSERT INTO ETdsLiveUpdate VALUES ('2601', 'Sample live update 2601', '12/01/2026')")
        Assert.Equal("EXIT without End", RunChild("u2", String.Format(Api, 8765)).Item1.Trim())
    End Sub
End Class
