''' <summary>
''' Example host of 001's licence class: passes its settings (master key, control file, trial days, image,
''' database connection string, title, exe name) to ComClassGlobal.crypto, then shows Form1 on its own loop.
''' The licence engine stand-in refuses, so the option form opens. Usage: CryptoHost.exe [MasterCDKey]
''' </summary>
Module Program
    Sub Main(ByVal args() As String)
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim licence As New CryptoImplement.ComClassGlobal
        licence.crypto(0, If(args.Length > 0, args(0), "0"), IO.Path.Combine(dir, "CryptoHost.ctl"), 30, IO.Path.Combine(dir, "logo.png"),
                       "Data Source=" & IO.Path.Combine(dir, "datasql", "etds.mdb"), "Crypto Host", "CryptoHost")
        Console.WriteLine("Registered: " & licence.bRegisteredUserNew)
        licence.ShowForm1()
    End Sub
End Module
