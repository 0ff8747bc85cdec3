' Example for 006 FldRight: prints this machine's facts from SysInfoCls and shares a folder with
' SharedFolder (recorded by the System.Management stand-in in $WMI_SHARES_FILE or ~/.wmi-standin/Win32_Share.tsv).
' Usage: FldRightExample.exe [folder [share name]]
Imports System.IO
Imports FldRight

Module Program
    Sub Main(args As String())
        Dim info As New ClsSystemInfo.SysInfoCls()
        For Each p In GetType(ClsSystemInfo.SysInfoCls).GetProperties()
            Console.WriteLine("{0,-24} {1}", p.Name, p.GetValue(info))
        Next
        Dim folder As String = If(args.Length > 0, args(0), Path.Combine(Path.GetTempPath(), "FldRightShare"))
        Dim name As String = If(args.Length > 1, args(1), "FldRightShare")
        Directory.CreateDirectory(folder)
        ClsFldRight.SharedFolder(folder, "Shared by FldRightExample", name)
        Console.WriteLine("Shared {0} as {1}", folder, name)
    End Sub
End Module
