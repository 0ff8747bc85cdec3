Imports System.IO
Imports System.Reflection
Imports Npgsql
Imports Xunit
Imports RenreDor

' Needs PostgreSQL (database/start-postgres.sh) with ETdsLiveUpdate, the stand-in server on 8765, Xvfb and MONO_IOMAP=all.
Public Class PopupTests
    Const Api As String = "http://127.0.0.1:8765/offlineproductsbackend/api/v1/offlineProducts/"
    Shared ReadOnly OutDir As String = AppDomain.CurrentDomain.BaseDirectory
    Const Db As String = "Host=127.0.0.1;Port=5432;Database=etds;Username=postgres;Password=postgres"

    Private Shared Sub InstallOnly2600()
        Using con As New NpgsqlConnection(Db),
              cmd As New NpgsqlCommand("DELETE FROM ETdsLiveUpdate; INSERT INTO ETdsLiveUpdate VALUES ('2600', 'As on Jan 15, 2025', '15/01/2025')", con)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Sub RaiseClick(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Function Labels(ByVal f As Form1) As List(Of LinkLabel)
        Return f.Controls.OfType(Of LinkLabel)().Where(Function(l) l IsNot f.LinkLabel_Remind).ToList()
    End Function

    ' Starts the popup as the program does and lets its timer run until the labels are made.
    Private Shared Function ShownPopup() As Form1
        InstallOnly2600()
        File.Delete(Path.Combine(Application.StartupPath, "Interval"))
        Dim f As New Form1
        f.ApisUrl = Api
        f.Show()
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
        Dim texts As String = String.Join("|", Labels(f).Select(Function(l) l.Text))
        Assert.Contains("is now available!", texts)
        Assert.Contains("Live update(s) availableNo 2601.", texts)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub P1_ServerMessagesAreListed()
        InstallOnly2600()
        Dim f As New Form1
        f.ApisUrl = Api
        f.strConnectionString = Db
        Assert.Contains("Renew your e-TDS licence for the new year.", f.CheckMessage().Cast(Of String)())
        f.Dispose()
    End Sub

    <Fact>
    Public Sub P2_RenewalLinkTakesAccessIdOfStoredKey()
        ' The click builds the purchase URL from GetCDKEY; Mono here has no browser to open it, so the key lookup is checked.
        Dim f As New Form1
        f.strConnectionString = Db
        Dim xml As String = Path.Combine(Application.StartupPath, "XML", "ProductInformation.XML")
        Directory.CreateDirectory(Path.GetDirectoryName(xml))
        File.WriteAllText(xml, "<Products><Product MasterKey=""8665"" AccessID=""OTHER""/><Product MasterKey=""8663"" AccessID=""ACC-42""/></Products>")
        f.EncryptData(xml)
        Assert.Equal("ACC-42", GetType(Form1).GetMethod("GetCDKEY", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing))
        Assert.StartsWith("G$H01L2", File.ReadAllText(xml))
        Directory.Delete(Path.GetDirectoryName(xml), True)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub P3_UpdateLinkStartsLiveUpdateBesideItAndEnds()
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(OutDir, "RenreDor.Tests.exe") & """") With {.UseShellExecute = False, .WorkingDirectory = OutDir}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            p.WaitForExit(60000)
            Assert.Equal(0, p.ExitCode) ' End; the driver exits with 3 if the popup went on
        End Using
        ' The started updater is found by its command line, then ended.
        Dim started As String = Nothing
        Dim until As Date = Now.AddSeconds(10)
        While started Is Nothing AndAlso Now < until
            For Each d As String In Directory.GetDirectories("/proc")
                Try
                    Dim cmd As String = File.ReadAllText(Path.Combine(d, "cmdline"))
                    If cmd.Contains("mono") AndAlso cmd.Contains("eTdsLiveUpdate.exe") AndAlso Not cmd.Contains("dotnet") Then started = d
                Catch ex As Exception
                End Try
            Next
            Threading.Thread.Sleep(200)
        End While
        Assert.NotNull(started)
        Assert.Contains(Path.Combine(OutDir, "eTdsLiveUpdate.exe").Replace("/", ""), File.ReadAllText(Path.Combine(started, "cmdline")).Replace("/", "").Replace("\", ""))
        Process.GetProcessById(CInt(Path.GetFileName(started))).Kill()
    End Sub

    <Fact>
    Public Sub P4_ChosenIntervalIsWrittenAndClosingPostpones()
        Dim f As New Form1
        Dim file As String = Path.Combine(Application.StartupPath, "Interval")
        f.ComboBox_Hours.SelectedItem = "2 Hours"
        Dim parts() As String = IO.File.ReadAllText(file).Split(";"c)
        Assert.Equal("120", parts(1))
        Assert.InRange(DateTime.FromBinary(CLng(parts(0))), Now.AddMinutes(119), Now.AddMinutes(121))
        Assert.False(f.getIntervalToShowPopup())
        ' Once due, the popup shows; closing it puts the next showing the chosen interval away.
        IO.File.SetAttributes(file, FileAttributes.Normal)
        IO.File.WriteAllText(file, Now.AddMinutes(-1).ToBinary() & ";120")
        Assert.True(f.getIntervalToShowPopup())
        RaiseClick(f.Button1)
        Assert.False(f.getIntervalToShowPopup())
        Assert.InRange(DateTime.FromBinary(CLng(IO.File.ReadAllText(file).Split(";"c)(0))), Now.AddMinutes(119), Now.AddMinutes(121))
        f.Dispose()
    End Sub
End Class
