' Splits the current user's personal certificate store into two collections: certificates whose
' private key reports a hardware device, and the rest. It then signs PDF files with a certificate
' picked from either collection or loaded from a PFX file. The constructor builds both collections
' once. Callers read them through the getters to choose an index, then pass that index with the
' matching IsToken flag to SignPdf. The result is a detached CMS signature using SHA-256, shown as
' a visible text box on page 1.
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.RSACryptoServiceProvider
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.security
Imports System.IO


Public Class Dig_Sig

    ''' <summary>
    ''' Store certificates without hardware-backed keys; certificates with no private key, or whose
    ''' key cannot be read, stay in both collections.
    ''' </summary>
    Private BrowserCertColl As X509Certificate2Collection
    ''' <summary>
    ''' Store certificates whose key container reports a hardware device, plus the same undecidable
    ''' certificates kept in the browser collection.
    ''' </summary>
    Private TokenCertColl As X509Certificate2Collection

    Private Sub MakeCertColl()
        'Create certificate collection
        Dim store As New X509Store("My", StoreLocation.CurrentUser)
        ' OpenExistingOnly makes the open fail rather than create the store when it is absent.
        store.Open(OpenFlags.OpenExistingOnly)
        Dim UserCert As X509Certificate2
        Dim Loopcount As Integer
        Dim FoundToken As Boolean
        BrowserCertColl = New X509Certificate2Collection
        TokenCertColl = New X509Certificate2Collection
        BrowserCertColl = store.Certificates()
        ' Built as its own new collection so that removals from one list do not disturb the other.
        TokenCertColl = New X509Certificate2Collection(store.Certificates())

        Loopcount = 0
        ' Each pass removes at most one certificate and rescans, because RemoveAt shifts later
        ' items down while the For bound stays fixed. For items [soft, hw, hw], pass one removes
        ' index 1, pass two removes the new index 1, and pass three finds nothing and ends the
        ' loop.
        Do Until Loopcount = 1
            'Token check and removal for browser collection
            FoundToken = False
            For i As Integer = 0 To BrowserCertColl.Count - 1
                UserCert = BrowserCertColl.Item(i)
                If UserCert.HasPrivateKey Then
                    Dim prvkey As System.Security.Cryptography.RSACryptoServiceProvider
                    Try
                        ' A key that cannot be read as an RSA provider throws here, so that
                        ' certificate is skipped and kept.
                        prvkey = UserCert.PrivateKey
                    Catch ex As Exception
                        Continue For
                    End Try

                    If Not IsNothing(prvkey) Then
                        If prvkey.CspKeyContainerInfo.HardwareDevice Then
                            FoundToken = True
                            BrowserCertColl.RemoveAt(i)
                            Exit For
                        End If
                    End If
                End If
            Next
            If Not FoundToken Then Loopcount = 1
        Loop
        Loopcount = 0
        ' Same rescan scheme as above, now keeping only hardware-backed certificates.
        Do Until Loopcount = 1
            'Browser check and removal for token collection
            FoundToken = False
            For i As Integer = 0 To TokenCertColl.Count - 1
                UserCert = TokenCertColl.Item(i)
                If UserCert.HasPrivateKey Then
                    Dim prvkey As System.Security.Cryptography.RSACryptoServiceProvider
                    Try
                        prvkey = UserCert.PrivateKey
                    Catch ex As Exception
                        Continue For
                    End Try

                    If Not IsNothing(prvkey) Then
                        If Not prvkey.CspKeyContainerInfo.HardwareDevice Then
                            FoundToken = True
                            TokenCertColl.RemoveAt(i)
                            Exit For
                        End If
                    End If
                End If
            Next
            If Not FoundToken Then Loopcount = 1
        Loop
    End Sub

    Public Sub New()
        MakeCertColl()
    End Sub

    Public Function GetBrowserCertColl() As X509Certificate2Collection
        Return BrowserCertColl
    End Function
    Public Function GetTokenCertColl() As X509Certificate2Collection
        Return TokenCertColl
    End Function

    ''' <summary>
    ''' Returns True on success, or False with StrErrMsg set. IsPfx takes precedence over IsToken.
    ''' Otherwise CollIndex must be a valid index into the collection that IsToken selects.
    ''' </summary>
    Public Function SignPdf(ByVal InpFile As String, ByVal OutFile As String, ByVal IsToken As Boolean, ByRef StrErrMsg As String, _
                            Optional ByVal CollIndex As Integer = -1, Optional ByVal IsPfx As Boolean = False, _
                            Optional ByVal PfxPath As String = "", Optional ByVal PfxPwd As String = "") As Boolean

        'Create certificate object
        Dim StoreCert As X509Certificate2

        If IsPfx Then
            Try
                StoreCert = New X509Certificate2(PfxPath, PfxPwd)
            Catch ex As Exception
                StrErrMsg = "Invalid Certificate or invalid password"
                Return False
            End Try

        Else

            If IsToken Then
                StoreCert = TokenCertColl.Item(CollIndex)
            Else
                StoreCert = BrowserCertColl.Item(CollIndex)
            End If

        End If


        Dim reader As PdfReader = Nothing
        Dim fout As FileStream = Nothing
        Try
            'Load certificate chain
            Dim BccX509CertParser As Org.BouncyCastle.X509.X509CertificateParser = New Org.BouncyCastle.X509.X509CertificateParser()
            ' The chain holds only the signer's own certificate, with no intermediates.
            Dim BccX509CertChain(0) As Org.BouncyCastle.X509.X509Certificate

            BccX509CertChain(0) = BccX509CertParser.ReadCertificate(StoreCert.RawData)

            'Get the hash algorithm
            Dim pk As IExternalSignature = New X509Certificate2Signature(StoreCert, "SHA-256")

            'Create the signature appearance
            Dim rect As iTextSharp.text.Rectangle
            reader = New PdfReader(InpFile)
            fout = New FileStream(OutFile, FileMode.Create)
            ' A null version character keeps the input's PDF version.
            Dim stamper As PdfStamper = PdfStamper.CreateSignature(reader, fout, ControlChars.NullChar)
            Dim appearance As PdfSignatureAppearance = stamper.SignatureAppearance
            ' The constructor values are all overwritten below, so the box spans x 400 to 500
            ' between y 12 and 35.
            rect = New iTextSharp.text.Rectangle(50, 50, 85, 80)
            rect.Top = 12
            rect.Left = 400
            rect.Right = 500
            rect.Bottom = 35
            appearance.Acro6Layers = False
            appearance.SignDate = DateTime.Now
            ' The signature is placed on page 1 only.
            appearance.SetVisibleSignature(rect, 1, Nothing)
            ' Description rendering draws only the signature text, with no graphic.
            appearance.Render = iTextSharp.text.pdf.PdfSignatureAppearance.SignatureRender.Description

            ' No CRL, OCSP or timestamp clients are passed, and a size of 0 lets the library
            ' estimate the space reserved for the signature.
            MakeSignature.SignDetached(appearance, pk, BccX509CertChain, Nothing, Nothing, Nothing, 0, CryptoStandard.CMS)

            Return True
        Catch ex As Exception
            ' The output file and the input document are released.
            If fout IsNot Nothing Then fout.Close()
            If reader IsNot Nothing Then reader.Close()
            ' The exception text is passed back unchanged to the caller.
            StrErrMsg = ex.Message
            Return False
        End Try

    End Function

End Class
