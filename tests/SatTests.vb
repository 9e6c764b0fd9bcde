Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports ZenlaLix

' mSAT's seal routines, computed for real on the key and certificates made for the tests
' (tests/Data: ca.cer, csd.cer and csd.key with the password the routines use).
Public Class SatTests

    ' Runs a routine where the files it names stand, and returns what it wrote.
    Private Function Salida(rutina As Action) As String
        ' Every run copies into the same temp folder and overwrites the files, so each call of
        ' Salida starts from the test data again, even after a routine or test has changed a file
        ' there.
        Dim dir = Path.Combine(Path.GetTempPath(), "zl-sat")
        Directory.CreateDirectory(dir)
        ' One certificate is copied under two names, so the routines find the test certificate
        ' under either name.
        File.Copy(Path.Combine(Datos.Dir, "csd.cer"), Path.Combine(dir, "aaa010101aaa_CSD_01.cer"), True)
        File.Copy(Path.Combine(Datos.Dir, "csd.cer"), Path.Combine(dir, "AAA010101AAAsd.cer"), True)
        File.Copy(Path.Combine(Datos.Dir, "csd.key"), Path.Combine(dir, "aaa010101aaa_CSD_01.key"), True)
        ' The test CA certificate stands as the issuer that Mex_ValidateCert checks against;
        ' FallasDeLlaveYEmisor overwrites this copy to make the check fail.
        File.Copy(Path.Combine(Datos.Dir, "ca.cer"), Path.Combine(dir, "AC_SAT2048.cer"), True)
        ' The 'ñ' makes the sample non-ASCII, so its UTF-8 and Latin-1 bytes differ.
        File.WriteAllText(Path.Combine(dir, "Muestra-v2_PipedString-UTF8.txt"), "||3.2|Peña|1.00||")
        ' The current directory and Console.Out are shared by the whole process. They are restored
        ' in Finally even if the routine throws, so later tests do not run in the temp folder or
        ' write to this StringWriter.
        Dim antes = Environment.CurrentDirectory, consola = Console.Out, texto As New StringWriter
        Environment.CurrentDirectory = dir
        Console.SetOut(texto)
        Try
            rutina()
        Finally
            Console.SetOut(consola)
            Environment.CurrentDirectory = antes
        End Try
        Return texto.ToString()
    End Function

    Private Function Verifica(texto As String, sello As String) As Boolean
        ' The public key of the same certificate that pairs with csd.key checks an RSA signature
        ' over SHA-1 of the UTF-8 bytes.
        Dim rsa As RSACryptoServiceProvider = New X509Certificate2(Path.Combine(Datos.Dir, "csd.cer")).PublicKey.Key
        Return rsa.VerifyData(Text.Encoding.UTF8.GetBytes(texto), "SHA1", Convert.FromBase64String(sello))
    End Function

    <Fact>
    Sub SelloYComprobaciones()
        Dim sello = mSAT.GeneraSelloDigital("||3.2|Peña|1.00||", Path.Combine(Datos.Dir, "csd.key"), "a0123456789")
        Assert.True(Verifica("||3.2|Peña|1.00||", sello))

        Dim cert As New X509Certificate2(Path.Combine(Datos.Dir, "csd.cer"))
        Dim s = Salida(AddressOf mSAT.CreaSignature)
        ' RSA PKCS#1 v1.5 signing is deterministic, so CreaSignature must print exactly this seal
        ' if it signs the same text with the same key.
        Assert.Contains("SIGNATURE VALUE=" & sello, s)
        Assert.Contains("OK, key strings match.", Salida(AddressOf mSAT.Mex_CheckKeyAndCertMatch))
        s = Salida(AddressOf mSAT.Mex_ValidateCert)
        Assert.Contains("OK, cert was signed by issuer.", s)
        Assert.Contains("OK, cert is still valid now.", s)
        s = Salida(AddressOf mSAT.Mex_CertToBase64String)
        Assert.Contains(Convert.ToBase64String(cert.RawData), s)
        ' Thumbprint is the SHA-1 of the raw certificate in uppercase hex, so LCase is applied to
        ' match the routine's output.
        Assert.Contains("SHA-1(file)  =" & LCase(cert.Thumbprint), s)
        Assert.Contains("Certificates are identical", s)
        Assert.Contains("Decoded SAT Format ='30001000000300023708'", Salida(AddressOf mSAT.Mex_SAT_SerialNumber))
        s = Salida(AddressOf mSAT.Mex_QueryCertString)
        Assert.Contains("SUBJECT=[", s)
        Assert.Contains("Expires on: 2010-08-21", s)
        Assert.Contains("signatureAlgorithm=sha1WithRSAEncryption", s)
        ' 40 hex characters are the 20 bytes of a SHA-1 digest.
        Assert.Equal(40, mSAT.Mex_CreateDigestFromString().Length)
        Assert.Contains("CNV.CheckUTF8 returns 0 (0 => Not valid UTF-8)", Salida(AddressOf mSAT.Mex_Convert_Latin1_To_UTF8))
    End Sub

    ' The embedded sample signature holds an MD5 digest: extracted for real, it differs from the
    ' SHA-1 digest of the sample text, and ValidaSignature says so.
    <Fact>
    Sub FirmaDeMuestra()
        Dim s = Salida(AddressOf mSAT.ValidaSignature)
        Assert.Contains("MD5 DIGEST AS HEX: 834E9E8CE7D4AD4A56AE963E80CEE1DF", s.ToUpper())
        Assert.Contains("ERROR: Invalid signature", s)
    End Sub

    <Fact>
    Sub FallasDeLlaveYEmisor()
        ' The wrong password gives an empty seal and one message box with an empty caption,
        ' answered "OK".
        Dim vistos = Ui.Answering({"OK"}, Sub() Assert.Equal("", mSAT.GeneraSelloDigital("||x||", Path.Combine(Datos.Dir, "csd.key"), "otra")))
        Assert.Equal({"|ERROR: Failed to read private key"}, vistos)
        Assert.Contains("ERROR: Validation failed", Salida(Sub()
                                                             ' Relative names resolve in Salida's temp folder.
                                                             ' Copying the CSD certificate over the issuer file
                                                             ' means the certificate is no longer signed by that
                                                             ' issuer.
                                                             File.Copy("aaa010101aaa_CSD_01.cer", "AC_SAT2048.cer", True)
                                                             mSAT.Mex_ValidateCert()
                                                         End Sub))
    End Sub

End Class
