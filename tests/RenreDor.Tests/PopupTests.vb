Imports System.IO
Imports System.Reflection
Imports Npgsql
Imports Xunit
Imports RenreDor

' Needs PostgreSQL (database/start-postgres.sh), the stand-in server on 8765, Xvfb and MONO_IOMAP=all.
Public Class PopupTests
    ''' <summary>
    ''' ShownPopup points the popup's ApisUrl at this local endpoint.
    ''' </summary>
    Const Api As String = "http://127.0.0.1:8765/offlineproductsbackend/api/v1/offlineProducts/"
    Shared ReadOnly OutDir As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' The connection string is read from the config file the program itself uses, so the tests and
    ''' the program work on one database.
    ''' </summary>
    Shared ReadOnly Db As String = eTdsLiveUpdate.CommonFunc.ReadConnectionString(Path.Combine(OutDir, "eTDS2012.exe.config"))

    ' This project's own database, named in its eTDS2012.exe.config, made from database/schema.sql.
    Shared Sub New()
        ' Connects to the default postgres database, because the target database may not exist
        ' yet.
        Dim b As New NpgsqlConnectionStringBuilder(Db) With {.Database = "postgres"}
        Try
            Using con As New NpgsqlConnection(b.ConnectionString), cmd As New NpgsqlCommand("CREATE DATABASE " & New NpgsqlConnectionStringBuilder(Db).Database, con)
                con.Open()
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As PostgresException When ex.SqlState = "42P04" ' it exists
        End Try
        ' schema.sql is found five folders above the output folder. It runs again each time the
        ' class is first used in a process, so it must succeed against an existing schema.
        Using con As New NpgsqlConnection(Db), cmd As New NpgsqlCommand(File.ReadAllText(Path.Combine(OutDir, "..", "..", "..", "..", "..", "database", "schema.sql")), con)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Resets the update table to one installed update, 2600, so each test starts from the same
    ''' state. The VALUES list has no column names, so it follows the table's column order.
    ''' </summary>
    Private Shared Sub InstallOnly2600()
        Using con As New NpgsqlConnection(Db),
              cmd As New NpgsqlCommand("DELETE FROM ETdsLiveUpdate; INSERT INTO ETdsLiveUpdate VALUES ('2600', 'As on Jan 15, 2025', '15/01/2025')", con)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' OnClick is protected, so reflection raises Click with no real mouse input.
    ''' </summary>
    Private Shared Sub RaiseClick(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' The remind link is left out, so only the labels the popup builds from its lookups are
    ''' counted.
    ''' </summary>
    Private Shared Function Labels(ByVal f As Form1) As List(Of LinkLabel)
        Return f.Controls.OfType(Of LinkLabel)().Where(Function(l) l IsNot f.LinkLabel_Remind).ToList()
    End Function

    ' Starts the popup as the program does and lets its timer run until the labels are made.
    Private Shared Function ShownPopup() As Form1
        ' Deleting the Interval file removes any postponement left by an earlier test.
        InstallOnly2600()
        File.Delete(Path.Combine(Application.StartupPath, "Interval"))
        Dim f As New Form1
        f.ApisUrl = Api
        f.Show()
        ' Waits up to 15 seconds for two labels, pumping messages so the form's timer can fire. On
        ' timeout the form is returned anyway, and the assertions then report what is missing.
        Dim until As Date = Now.AddSeconds(15)
        While Labels(f).Count < 2 AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return f
    End Function

    <Fact>
    Public Sub P1_PopupShowsRenewalTextAndNewestUpdateFromStandIn()
        Dim f As Form1 = ShownPopup()
        ' Joining the texts with "|" lets one Contains call find each expected phrase, whatever
        ' the label order.
        Dim texts As String = String.Join("|", Labels(f).Select(Function(l) l.Text))
        Assert.Contains("is now available!", texts)
        Assert.Contains("Live update(s) availableNo 2601.", texts)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub P2_RenewalLinkTakesAccessIdOfStoredKey()
        ' The click builds the purchase URL from GetCDKEY; Mono here has no browser to open it, so the key lookup is checked.
        Dim f As New Form1
        ' The form is never shown in this test, so its connection string is assigned directly.
        f.strConnectionString = Db
        Dim xml As String = Path.Combine(Application.StartupPath, "XML", "ProductInformation.XML")
        Directory.CreateDirectory(Path.GetDirectoryName(xml))
        ' Two products are written. ACC-42 belongs to MasterKey 8663, so the lookup must choose by
        ' key rather than take the first entry.
        File.WriteAllText(xml, "<Products><Product MasterKey=""8665"" AccessID=""OTHER""/><Product MasterKey=""8663"" AccessID=""ACC-42""/></Products>")
        f.EncryptData(xml)
        ' GetCDKEY runs after EncryptData, so it must read the encrypted file.
        Assert.Equal("ACC-42", GetType(Form1).GetMethod("GetCDKEY", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing))
        ' Only the fixed leading marker of the encrypted output is checked.
        Assert.StartsWith("G$H01L2", File.ReadAllText(xml))
        Directory.Delete(Path.GetDirectoryName(xml), True)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub P3_UpdateLinkStartsLiveUpdateFromItsFolderAndEnds()
        ' The random marker lets the /proc scan below pick out the process the click started from
        ' all running processes.
        Dim mark As String = Guid.NewGuid().ToString("N")
        ' This test assembly runs as the child under mono. Its Driver clicks the update link,
        ' whose End would otherwise end the test host.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(OutDir, "RenreDor.Tests.exe") & """") With {.UseShellExecute = False, .WorkingDirectory = OutDir}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        psi.EnvironmentVariables("P3_RUN") = mark ' the updater that the click starts inherits it
        Using p As Process = Process.Start(psi)
            ' Waits at most 60 seconds; ExitCode throws if the child is still running.
            p.WaitForExit(60000)
            Assert.Equal(0, p.ExitCode) ' End; the driver exits with 3 if the popup went on
        End Using
        Dim started As Integer = 0, cmd As String = ""
        Dim until As Date = Now.AddSeconds(10)
        While started = 0 AndAlso Now < until
            ' Each /proc/<pid>/environ that holds the marker belongs to a process started with it.
            ' Entries that cannot be read, such as those of exited processes, are skipped by the
            ' empty Catch.
            For Each d As String In Directory.GetDirectories("/proc")
                Try
                    ' The folder name is the process id. cmdline holds the arguments separated by
                    ' NULs, which the final assertion relies on.
                    If File.ReadAllText(Path.Combine(d, "environ")).Contains(mark) Then started = CInt(Path.GetFileName(d)) : cmd = File.ReadAllText(Path.Combine(d, "cmdline"))
                Catch ex As Exception
                End Try
            Next
            Threading.Thread.Sleep(200)
        End While
        Assert.NotEqual(0, started)
        ' The updater is killed so it does not outlive the test.
        Process.GetProcessById(started).Kill()
        ' Mono takes the program's own folder, where Npgsql and eTDS2012.exe.config are, from the path it starts.
        Assert.EndsWith(vbNullChar & Path.Combine(OutDir, "eTdsLiveUpdate.exe") & vbNullChar, cmd)
    End Sub

    <Fact>
    Public Sub P4_ChosenIntervalIsWrittenAndClosingPostpones()
        Dim f As New Form1
        ' The Interval file, as written and read here, holds ToBinary of the next showing time, a
        ' semicolon, then the interval in minutes.
        Dim file As String = Path.Combine(Application.StartupPath, "Interval")
        ' A pick in the list: Mono raises SelectedIndexChanged, then SelectionChangeCommitted.
        f.ComboBox_Hours.SelectedItem = "2 Hours"
        ' Setting SelectedItem from code does not raise SelectionChangeCommitted, so it is invoked
        ' here to finish the sequence a user pick produces.
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.ComboBox_Hours, {EventArgs.Empty})
        Dim parts() As String = IO.File.ReadAllText(file).Split(";"c)
        Assert.Equal("120", parts(1))
        ' "2 Hours" gives 120 minutes, so the next showing should be now plus about 120 minutes.
        ' The one-minute margin on each side absorbs run time.
        Assert.InRange(DateTime.FromBinary(CLng(parts(0))), Now.AddMinutes(119), Now.AddMinutes(121))
        Assert.False(f.getIntervalToShowPopup())
        ' Once due, the popup shows; closing it puts the next showing the chosen interval away.
        IO.File.SetAttributes(file, FileAttributes.Normal)
        ' A time one minute in the past, with 120 kept, makes the popup due while keeping the
        ' chosen interval.
        IO.File.WriteAllText(file, Now.AddMinutes(-1).ToBinary() & ";120")
        Assert.True(f.getIntervalToShowPopup())
        ' Closing must move the next showing 120 minutes ahead, as the following checks confirm.
        RaiseClick(f.Button1)
        Assert.False(f.getIntervalToShowPopup())
        Assert.InRange(DateTime.FromBinary(CLng(IO.File.ReadAllText(file).Split(";"c)(0))), Now.AddMinutes(119), Now.AddMinutes(121))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub P4_ShrinkingAwayByItselfPutsTheNextShowingTheRememberedIntervalAway()
        Dim f As Form1 = ShownPopup()
        Dim file As String = Path.Combine(Application.StartupPath, "Interval")
        IO.File.SetAttributes(file, FileAttributes.Normal)
        IO.File.WriteAllText(file, Now.AddMinutes(-1).ToBinary() & ";1") ' due: each tick grows, holds, then shrinks the popup
        ' Timer1_Tick is private, so the test calls it directly, up to 1000 times, until the popup
        ' is no longer due.
        Dim tick As MethodInfo = GetType(Form1).GetMethod("Timer1_Tick", BindingFlags.Instance Or BindingFlags.NonPublic)
        For n As Integer = 1 To 1000
            tick.Invoke(f, {f.Timer1, EventArgs.Empty})
            If Not f.getIntervalToShowPopup() Then Exit For
        Next
        ' With an interval of 1 minute, the next showing lands about 60 seconds after the popup
        ' shrank away. The lower bound of 50 seconds allows for the time the ticks took.
        Assert.InRange(DateTime.FromBinary(CLng(IO.File.ReadAllText(file).Split(";"c)(0))), Now.AddSeconds(50), Now.AddSeconds(61))
        f.Dispose()
    End Sub
End Class
