' Example host of 011 BraneRix: does the host program's part only. It sets the Activation properties a host sets,
' opens the licence / activation dialog with DoActivation and prints the result.
' Start: MONO_IOMAP=all xvfb-run -a mono examples/ActivationHost/bin/Debug/net48/ActivationHost.exe [product number, default 8557]
Module Program
    Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        BraneRix.Activation.CdKeyNo = If(args.Length > 0, args(0), "8557")
        BraneRix.Activation.CdControlFile = "DEFAE"
        BraneRix.Activation.ExpirationDays = 25591
        BraneRix.Activation.PurchaseUrl = "http://127.0.0.1:8765/bookstore/online-cd.aspx"
        BraneRix.Activation.FormBackgroundImage = New Bitmap(1, 1)
        BraneRix.Activation.ProductHeaderImage = New Bitmap(1, 1)
        Dim registered As Boolean
        Dim result As Boolean = New BraneRix.Activation().DoActivation(registered)
        Console.WriteLine("DoActivation returned " & result & ", registered user: " & registered)
    End Sub
End Module
