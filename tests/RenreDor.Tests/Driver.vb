Imports System.Reflection
Imports RenreDor

' Child-process driver for P3: clicking the update label ends the process with End.
Public Module Driver
    Public Sub Main(ByVal args() As String)
        Dim f As New Form1
        Dim lbl As New LinkLabel With {.Text = "Live update(s) availableNo 2601."}
        GetType(Form1).GetMethod("HyperLinkOpen", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {lbl, EventArgs.Empty})
        Environment.Exit(3)
    End Sub
End Module
