' Example host: signs a PDF with a PFX file. Usage: SignPdfExample.exe in.pdf out.pdf signer.pfx password
Module Program
    Function Main(args As String()) As Integer
        Dim message As String = ""
        If New DigitalSignature.Dig_Sig().SignPdf(args(0), args(1), False, message, , True, args(2), args(3)) Then
            Console.WriteLine("Signed: " & args(1))
            Return 0
        End If
        Console.WriteLine("Not signed: " & message)
        Return 1
    End Function
End Module
