Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports DigitalSignature
Imports Xunit

Public Class DigSigTests
    ''' <summary>
    ''' A unique folder per test instance; MakePdf creates it, and it is not removed afterwards.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "digsig-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The test certificate in the output folder, opened with password "secret"; its subject
    ''' contains "Test Signer".
    ''' </summary>
    Private ReadOnly Pfx As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "signer.pfx")

    Public Sub New()
        ' Windows always has the personal store; Mono makes it on its first ReadWrite open.
        Dim store As New X509Store("My", StoreLocation.CurrentUser)
        store.Open(OpenFlags.ReadWrite)
        store.Close()
    End Sub

    Private Function MakePdf() As String
        Directory.CreateDirectory(Dir)
        ' Each call overwrites in.pdf in this instance's folder.
        Dim file As String = Path.Combine(Dir, "in.pdf")
        Dim doc As New Document()
        Using fs As New FileStream(file, FileMode.Create)
            ' The version is set before doc.Open so the file header is written as PDF 1.7.
            PdfWriter.GetInstance(doc, fs).PdfVersion = PdfWriter.VERSION_1_7
            doc.Open()
            doc.Add(New Paragraph("Form 16A"))
            doc.Close()
        End Using
        Return file
    End Function

    Private Shared Sub AssertSignedBy(file As String, cn As String)
        ' Expects exactly one signature; Verify checks the signed digest, and the subject DN must
        ' contain cn.
        Dim fields As AcroFields = New PdfReader(file).AcroFields
        Dim names = fields.GetSignatureNames()
        Assert.Equal(1, names.Count)
        Dim pkcs7 As PdfPkcs7 = fields.VerifySignature(CStr(names(0)))
        Assert.True(pkcs7.Verify())
        Assert.Contains(cn, pkcs7.SigningCertificate.SubjectDN.ToString())
    End Sub

    <Fact>
    Public Sub SignPdf_WithPfx_WritesAVerifiableSignature()
        Dim msg As String = ""
        Dim output As String = Path.Combine(Dir, "out.pdf")
        Dim input As String = MakePdf()
        ' The empty argument leaves the certificate index at its default; True with a pfx path and
        ' password signs from the file, and msg becomes the assertion message on failure.
        Assert.True(New Dig_Sig().SignPdf(input, output, False, msg, , True, Pfx, "secret"), msg)
        AssertSignedBy(output, "Test Signer")
        ' The signed file keeps the input's header version.
        Assert.Equal(File.ReadAllLines(input)(0), File.ReadAllLines(output)(0))
    End Sub

    <Fact>
    Public Sub SignPdf_WrongPfxPassword_GivesFalseAndMessage()
        Dim msg As String = ""
        Dim output As String = Path.Combine(Dir, "out.pdf")
        Assert.False(New Dig_Sig().SignPdf(MakePdf(), output, False, msg, , True, Pfx, "wrong"))
        Assert.Equal("Invalid Certificate or invalid password", msg)
        ' A failed signing must not leave an output file.
        Assert.False(File.Exists(output))
    End Sub

    Private Shared Sub Certmgr(args As String)
        ' Standard output is read to the end before WaitForExit, so a full pipe cannot block the
        ' tool.
        Using p As Process = Process.Start(New ProcessStartInfo("certmgr", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            p.StandardOutput.ReadToEnd()
            p.WaitForExit()
        End Using
    End Sub

    <Fact>
    Public Sub StoreCertificate_IsListedAndSignsByIndex()
        ' Mono's X509Store.Add keeps no private key: certmgr imports the certificate and its key.
        Dim cert As New X509Certificate2(Pfx, "secret")
        ' Imports the pfx, with its key, into the current user's My store under the password
        ' "secret".
        Certmgr("-add -c -p secret My """ & Pfx & """")
        Try
            Dim signer As New Dig_Sig()
            Dim index As Integer = -1
            ' Finds the imported certificate in the browser list by thumbprint; index ends as the
            ' last match, or -1 if none.
            For i As Integer = 0 To signer.GetBrowserCertColl().Count - 1
                If signer.GetBrowserCertColl()(i).Thumbprint = cert.Thumbprint Then index = i
            Next
            Assert.True(index >= 0)
            ' The store certificate must not also show up in the token list.
            For Each token As X509Certificate2 In signer.GetTokenCertColl()
                Assert.NotEqual(cert.Thumbprint, token.Thumbprint)
            Next
            Dim msg As String = ""
            Dim output As String = Path.Combine(Dir, "store.pdf")
            ' Signs with the store certificate chosen by index, without a pfx.
            Assert.True(signer.SignPdf(MakePdf(), output, False, msg, index), msg)
            AssertSignedBy(output, "Test Signer")
        Finally
            ' Runs in the Finally, so the certificate is removed by thumbprint even when an
            ' assertion fails.
            Certmgr("-del -c My " & cert.Thumbprint)
        End Try
    End Sub
End Class
