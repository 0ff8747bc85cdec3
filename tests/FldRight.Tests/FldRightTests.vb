Imports System.IO
Imports System.Net.NetworkInformation
Imports FldRight
Imports Xunit

Public Class FldRightTests

    ' F1: SysInfoCls reports what this machine reports itself.
    <Fact>
    Public Sub F1_SystemInfoAgreesWithThisMachine()
        ' Each expected value comes from Linux /proc files or the .NET network API, so the test
        ' passes only on a Linux host where SysInfoCls reports the same values.
        Dim info As New ClsSystemInfo.SysInfoCls()
        Assert.Equal(File.ReadAllText("/proc/sys/kernel/hostname").Trim(), info.ComputerName)
        ' Takes MemTotal's second non-empty token, the kilobyte count. For example, "MemTotal:
        ' 16384000 kB" gives "16384000", which the next assertion divides by 1024 to expect
        ' "16000".
        Dim memKb = File.ReadAllLines("/proc/meminfo").First(Function(l) l.StartsWith("MemTotal:")).Split(" "c).Where(Function(s) s <> "")(1)
        Assert.Equal((CDbl(memKb) / 1024).ToString(), info.RAM)
        ' Only interfaces that hold at least one unicast address are candidates, so the reported
        ' MAC must belong to an addressed interface.
        Dim macs = NetworkInterface.GetAllNetworkInterfaces().
            Where(Function(n) n.GetIPProperties().UnicastAddresses.Count > 0).
            Select(Function(n) n.GetPhysicalAddress().ToString())
        Assert.Contains(CStr(info.MACAddress), macs)
        Assert.Contains("model name" & vbTab & ": " & info.ProcessorName, File.ReadAllText("/proc/cpuinfo"))
    End Sub

    ' F2: SharedFolder creates the share (Win32_Share.Create), recorded by the WMI stand-in.
    <Fact>
    Public Sub F2_SharedFolderRecordsTheShare()
        ' A GUID-named folder keeps repeated or parallel runs apart. The share record goes to a
        ' sibling .tsv file, which WMI_SHARES_FILE points to.
        Dim dir = Path.Combine(Path.GetTempPath(), "FldRightTest" & Guid.NewGuid().ToString("N"))
        Dim shares = dir & ".tsv"
        Directory.CreateDirectory(dir)
        Environment.SetEnvironmentVariable("WMI_SHARES_FILE", shares)
        Try
            ClsFldRight.SharedFolder(dir, "Test data", "ETDSDATA")
            ' Exactly one tab-separated record is expected: name, path, description, then "0" and
            ' an empty last field.
            Assert.Equal({"ETDSDATA" & vbTab & dir & vbTab & "Test data" & vbTab & "0" & vbTab & vbTab}, File.ReadAllLines(shares))
        Finally
            ' Clearing the variable and deleting both paths in Finally keeps later tests from
            ' seeing this record.
            Environment.SetEnvironmentVariable("WMI_SHARES_FILE", Nothing)
            Directory.Delete(dir)
            File.Delete(shares)
        End Try
    End Sub

    ' F3: Win32_Share answers that are not 0 (a name already shared, a name not shared) raise a ManagementException.
    <Fact>
    Public Sub F3_RefusedShareCallsRaiseAnError()
        Dim dir = Path.Combine(Path.GetTempPath(), "FldRightTest" & Guid.NewGuid().ToString("N"))
        Dim shares = dir & ".tsv"
        Directory.CreateDirectory(dir)
        Environment.SetEnvironmentVariable("WMI_SHARES_FILE", shares)
        Try
            ClsFldRight.SharedFolder(dir, "Test data", "ETDSDATA")
            ' Sharing the same name a second time must throw rather than add a second record.
            Assert.Throws(Of System.Management.ManagementException)(Sub() ClsFldRight.SharedFolder(dir, "Test data", "ETDSDATA"))
            ' The path given here was never created, yet the existing record is still updated, as
            ' the next assertion shows by expecting the single record to end with the new
            ' description and the Everyone entry.
            ClsFldRight.SetEveryone_FullControl_Win7(dir & "-unused", "ETDSDATA", "Shared data")
            Assert.EndsWith(vbTab & "Shared data" & vbTab & "0" & vbTab & Int32.MaxValue & vbTab & "Everyone:2032127;", File.ReadAllLines(shares).Single())
            ' Changing a name that was never shared must also throw.
            Assert.Throws(Of System.Management.ManagementException)(Sub() ClsFldRight.SetEveryone_FullControl_Win7(dir & "-unused", "NOSHARE", "Shared data"))
        Finally
            Environment.SetEnvironmentVariable("WMI_SHARES_FILE", Nothing)
            Directory.Delete(dir)
            File.Delete(shares)
        End Try
    End Sub
End Class
