' Signs text with RSA over a SHA-1 digest and checks such signatures, using the CryptoSysPKI Hash,
' Rsa, Cnv, X509 and Wipe classes. GeneraSelloDigital is the reusable path. It takes the UTF-8
' bytes of its input, makes a SHA-1 digest, decrypts the private key, encodes the digest into a
' block as long as the key, applies the raw private-key transform and returns base64 text. The
' other routines run the same steps, or certificate checks, on fixed files and strings and print
' results to the console. ValidaSignature joins two of them: it recovers a digest from a fixed
' signature with a certificate's public key and compares it with a freshly computed digest of a
' fixed string.
Imports System.Text
Imports CryptoSysPKI

Module mSAT


#Region "Firma Digital"
  ''' <summary>
  ''' Returns the base64 signature of strCadenaOriginal, made with the encrypted key file strKeyFile
  ''' and its password. When the digest, the key or the encoded block comes back empty, it shows a
  ''' message box and returns an empty string, so callers must treat an empty result as failure.
  ''' Example: a 1024-bit key gives KeyBytes 128, so the signed block is 128 bytes and the base64
  ''' result is 172 characters.
  ''' </summary>
  Public Function GeneraSelloDigital(strCadenaOriginal As String, strKeyFile As String, strPassword As String) As String
    Dim TextBytes As Byte() ' Text (UTF-8)
    Dim DigestBytes As Byte() ' Digest (SHA-1)
    Dim SignatureBlock As Byte() ' RSA Signature block
    Dim KeyBytes As Integer ' Length of RSA key in bytes
    Dim EncryptedSigB64 As String = ""
    '
    Dim sbPrivateKey As StringBuilder = New StringBuilder()
    ' 1. Create the digest of the original string
    TextBytes = Encoding.UTF8.GetBytes(strCadenaOriginal) ' ensure UTF-8!
    ' SHA-1 yields 20 bytes, and the check below treats an empty array as failure.
    DigestBytes = Hash.BytesFromBytes(TextBytes, HashAlgorithm.SHA1)
    If DigestBytes.Length <= 0 Then
      MessageBox.Show("ERROR: Failed to create hash of file.")
      Return ""
    End If
    Console.WriteLine("Digest=" & Cnv.ToHex(DigestBytes))
    ' 2. Read private key (need to supply password to decrypt)
    sbPrivateKey = Rsa.ReadEncPrivateKey(strKeyFile, strPassword)
    ' An empty builder means the key file could not be read or decrypted with the given password,
    ' and nothing is signed.
    If sbPrivateKey.Length = 0 Then
      MessageBox.Show("ERROR: Failed to read private key")
      Return ""
    End If
    ' The key length must be known before encoding, because Rsa.EncodeDigestForSignature pads the
    ' 20-byte digest out to exactly this many bytes for the raw transform.
    KeyBytes = Rsa.KeyBytes(sbPrivateKey.ToString)
    ' 3. Encode the digest for signing
    SignatureBlock = Rsa.EncodeDigestForSignature(KeyBytes, DigestBytes, HashAlgorithm.SHA1)
    If SignatureBlock.Length = 0 Then
      MessageBox.Show("ERROR with Rsa.EncodeDigestForSignature")
      Return ""
    End If
    ' 4. Apply RSA 'private' transform
    SignatureBlock = Rsa.RawPrivate(SignatureBlock, sbPrivateKey.ToString)
    ' 5. Clean up sensitive string
    Wipe.String(sbPrivateKey)
    ' Base64 encode signature block
    EncryptedSigB64 = Convert.ToBase64String(SignatureBlock)
    Return EncryptedSigB64
  End Function
#End Region

#Region "Valida Sello Digital"
  ''' <summary>
  ''' Recovers the digest from a fixed base64 signature using the public key of a certificate
  ''' embedded as text, and returns it as lowercase hex. It returns an empty string when the key
  ''' cannot be read, when the signature length differs from the key length, or when the public
  ''' transform returns nothing. ValidaSignature compares this value with
  ''' Mex_CreateDigestFromString.
  ''' </summary>
  Public Function Mex_ExtractDigestFromSignature() As String
    Dim strCheckDigest As String = ""
    Dim StrEncryptedSig As String = "mYY31cXTQ5WcjNSwpuuwG4tXUoTYcqDBCxUsdyNmgZzbOjJjmcgRFaTEDySEn7oWlsQKrofw+fjEbpNV3jNdRMKJ9eOcGNtzAAyomVXZh+gcDet7ZxgsgwwWcriPHSI8QaIIV6ECMo7XnC6PlLNNhqhJAcWae1AGr233DvybU5U="
    ' Certificate in base64 string form. The same text is also embedded in Mex_QueryCertString, so
    ' a change here does not carry over there.
    Dim strCerCSD As String = "MIIDhDCCAmygAwIBAgIUMTAwMDEyMDAwMDAwMDAwMjI1MTcwDQYJKoZIhvcNAQEFBQAwgcMxGTAXBgNVBAcTEENpdWRhZCBkZSBNZXhpY28xFTATBgNVBAgTDE1leGljbywgRC5GLjELMAkGA1UEBhMCTVgxGjAYBgNVBAMTEUFDIGRlIFBydWViYXMgU0FUMTYwNAYDVQQLFC1BZG1pbmlzdHJhY2nzbiBkZSBTZWd1cmlkYWQgZGUgbGEgSW5mb3JtYWNp824xLjAsBgNVBAoUJVNlcnZpY2lvIGRlIEFkbWluaXN0cmFjafNuIFRyaWJ1dGFyaWEwHhcNMDgwODIxMTUyMjA4WhcNMTAwODIxMTUyMjA4WjCBmDElMCMGA1UELRMcQUFBMDEwMTAxQUFBIC8gQUFBQTAxMDEwMUFBQTEeMBwGA1UEBRMVIC8gQUFBQTAxMDEwMUhERlJYWDAxMRIwEAYDVQQKEwlNYXRyaXogU0ExEzARBgNVBAsTClVuaWRhZCAxMCAxEjAQBgNVBAMTCU1hdHJpeiBTQTESMBAGA1UEKRMJTWF0cml6IFNBMIGfMA0GCSqGSIb3DQEBAQUAA4GNADCBiQKBgQDpmiW1q9gyzCFtMcbaFDJexk2IpLoTdNXg4ToGRZ/f+hIjmj3N6ODWX1ARNFGYocEHf113GpW5Oe/mj6UqhBpiH4JRTNR4Udb8myJTArIlODynVHuIUuyhKo7gbMbDdXjilTAYY2XWQuQ7aDtWwntUmNg4vAC/F3OtRz3+y9wM5QIDAQABox0wGzAMBgNVHRMBAf8EAjAAMAsGA1UdDwQEAwIGwDANBgkqhkiG9w0BAQUFAAOCAQEAafyD4gMsOvq7E3raPntmQlJTxpWwNySqskE7fe23HVL9UKFCUlWWx/W8gluxIX9S19y17iWnGbtmbNddHxG5PznPsy/a8PlwNHjDW0FOpia2LsvDrNcdPiJhzL/1OVagkenffFf8bLEetF3ktxZ7ifcH1yxVxpZ7PS/pe8YIOpWRuMmTV4ypGdsw9TW3HVP5IJ/canuQGPTb3LQ8ojihW2dHnC6ojaWW4GHFSZAPhQJ/DaH/UgFjaQke/RBtoAketfROdG+1qYeA1q/is04O4AXNmMByGp7ZnvGNrO9LDBvs3eKN4ZYcQyjxFEbr1X/xUqHCRF1VEkkC5jJQ1ktC4g=="
    Dim baSignature As Byte()
    Dim baMD5Digest As Byte()
    Dim sbPublicKey As StringBuilder
    ' 1. Read the public key from the certificate string
    sbPublicKey = Rsa.GetPublicKeyFromCert(strCerCSD)
    If sbPublicKey.Length = 0 Then
      Console.WriteLine("ERROR: failed to read Certificado string")
      Return strCheckDigest
    End If
    '
    Console.WriteLine("Public key is " & Rsa.KeyBits(sbPublicKey.ToString()) & " bits long")
    ' 2. Convert base64-encoded signature to block of bytes
    baSignature = Convert.FromBase64String(StrEncryptedSig)
    Dim SigLen As Integer = baSignature.Length
    Console.WriteLine("Signature bytes=" & SigLen)
    ' CRITICAL: Length of signature must be same as key length
    Console.WriteLine("Key bytes =" & Rsa.KeyBytes(sbPublicKey.ToString))
    ' The raw public transform works on a block exactly as long as the key modulus. A signature
    ' made with a different key size is therefore rejected here, before any RSA step.
    If SigLen <> Rsa.KeyBytes(sbPublicKey.ToString) Then
      Console.WriteLine("ERROR: key length does not match signature")
      Return strCheckDigest
    End If
    ' 3. Apply RSA 'public' transform
    baSignature = Rsa.RawPublic(baSignature, sbPublicKey.ToString)
    Console.WriteLine("RSA_RawPublic returns " & baSignature.Length & " bytes (expected >0)")
    ' 4. If nothing returned then signature decryption has failed
    If baSignature.Length = 0 Then
      Console.WriteLine("ERROR: failed to decrypt RSA signature.")
      Return strCheckDigest
    End If
    ' 5. Display decrypted data block
    Console.WriteLine("Decrypted signature=" & vbCrLf & Cnv.ToHex(baSignature))
    ' 6. Extract digest from encoded signature string
    baMD5Digest = Rsa.DecodeDigestForSignature(baSignature)
    Dim strDigestHex As String
    strDigestHex = Cnv.ToHex(baMD5Digest)
    Console.WriteLine("MD5 digest as hex: " & strDigestHex)
    ' The result is lowercase hex. ValidaSignature also compares ignoring case, so either case
    ' would match there.
    strCheckDigest = LCase(Cnv.ToHex(baMD5Digest))
    Return strCheckDigest
  End Function
  ''' <summary>
  ''' Computes the SHA-1 digest of a fixed pipe-delimited string, taken as UTF-8, and returns it as
  ''' hex from Hash.HexFromBytes.
  ''' </summary>
  Public Function Mex_CreateDigestFromString() As String
    Dim TextToSign As String
    Dim TextToSignBytes As Byte()
    Dim fileDigest As String
    ' Calcula SHA1 de la cadena original
    ' Output digest as hexadecimal
    ' Pipe-delimited original string that opens and closes with "||". Every character counts,
    ' including accents and spaces, so any edit changes the digest and breaks the match in
    ' ValidaSignature.
    TextToSign = "||2.0|A|1|2010-02-23T17:39:02|1|2009|ingreso|Una sola exhibición|80.00|0.00|92.00|ISP900909Q88|Industrias del Sur Poniente, S.A. de C.V.|Alvaro Obregón|37|3|Col. Roma Norte|México|Cuahutémoc|Distrito Federal|México|06700|Alvaro Obregón|37|3|Col. Roma Norte|México|Cuahutémoc|Distrito Federal|México|06700|SCM9311013S5|SCA CONSUMIDOR MEXICO, S.A. DE C.V.|Topochico|52|Jardines del Valle|México|Monterrey|Nuevo León|México|95465|1|Servicio|CARGO POR SERVICIO NOTA 60676 INTRJET S2MRWL|80.00|80.00|IVA|15.00|12.00||"
    Console.WriteLine("INPUT=" & TextToSign)
    ' Create hash using SHA-1
    TextToSignBytes = Encoding.UTF8.GetBytes(TextToSign) ' ensure UTF-8!
    ' UTF-8 must be used for this digest to match one made elsewhere from the same text. Accented
    ' letters such as 'ó' are one character but two UTF-8 bytes, so any other encoding changes the
    ' bytes hashed.
    fileDigest = Hash.HexFromBytes(TextToSignBytes, HashAlgorithm.SHA1)
    Console.WriteLine("Digest=" & fileDigest)
    Return fileDigest
  End Function
  ''' <summary>
  ''' Reads the private key from the encrypted key file and the public key from the certificate
  ''' file, then asks Rsa.KeyMatch whether they form a pair and prints the outcome. Each read is
  ''' checked for an empty result, and the routine prints an error and returns early when one fails.
  ''' </summary>
  Public Sub Mex_CheckKeyAndCertMatch()
    Dim Status As Integer ' Return status
    Dim sbPublicKey As StringBuilder = New StringBuilder()
    Dim sbPrivateKey As StringBuilder = New StringBuilder()
    Dim sbPassword As StringBuilder = New StringBuilder()
    Dim strCerCSD As String = "aaa010101aaa_CSD_01.cer"
    Dim strKeyCSD As String = "aaa010101aaa_CSD_01.key"
    ' Notes:
    '  - The data in the cert file must match the data in the private key file.
    sbPassword.Append("a0123456789")
    sbPrivateKey = Rsa.ReadEncPrivateKey(strKeyCSD, sbPassword.ToString())
    If sbPrivateKey.Length > 0 Then
      Console.WriteLine("Private key is " & Rsa.KeyBits(sbPrivateKey.ToString()) & " bits")
    Else
      Console.WriteLine("ERROR: Cannot read private key file.")
      Return
    End If
    ' Clean up 
    Wipe.String(sbPassword)
    ' The password builder has already been wiped at this point; only the decrypted key string is
    ' still needed for the match.
    sbPublicKey = Rsa.GetPublicKeyFromCert(strCerCSD)
    If sbPublicKey.Length > 0 Then
      Console.WriteLine("Public key is " & Rsa.KeyBits(sbPublicKey.ToString()) & " bits")
    Else
      Console.WriteLine("ERROR: Cannot read certificate file.")
      Return
    End If
    ' A status of 0 means the private and public keys match; any other value is reported as a
    ' mismatch.
    Status = Rsa.KeyMatch(sbPrivateKey.ToString(), sbPublicKey.ToString())
    If Status = 0 Then
      Console.WriteLine("OK, key strings match.")
    Else
      Console.WriteLine("FAILED: key strings do not match.")
    End If
    ' Clean up 
    Wipe.String(sbPrivateKey)
  End Sub
  ''' <summary>
  ''' Checks a literal with accented letters using Cnv.CheckUTF8, passes it through its UTF-8 bytes,
  ''' and checks the result again. It prints both strings and both return codes, where 0 means not
  ''' valid UTF-8 and 1 to 3 mean valid, as the printed labels state.
  ''' </summary>
  Public Sub Mex_Convert_Latin1_To_UTF8()
    Dim ValidUTF8 As Integer
    Dim sData As String
    sData = "Asociación Mexicana de Estándares para el Comercio Electrónico A.C.|México|"
    Console.WriteLine("INPUT:   " & sData)
    ValidUTF8 = Cnv.CheckUTF8(sData)
    Console.WriteLine("CNV.CheckUTF8 returns " & ValidUTF8 & " (0 => Not valid UTF-8)")
    ' The UTF-8 bytes are decoded back with Encoding.Default, so the resulting characters depend
    ' on the system's default encoding. Under a single-byte code page every byte, including both
    ' bytes of 'ó', becomes its own character.
    Dim sUTF8 As String = System.Text.Encoding.Default.GetString(System.Text.Encoding.UTF8.GetBytes(sData)) ' ensure UTF-8!

    Console.WriteLine("UTF-8:   " & sUTF8)
    ValidUTF8 = Cnv.CheckUTF8(sUTF8)
    Console.WriteLine("CNV.CheckUTF8 returns " & ValidUTF8 & " (1,2,3 => Valid UTF-8)")
  End Sub
  ''' <summary>
  ''' Checks the certificate file against the issuer certificate file with X509.VerifyCert, then
  ''' checks its validity period against the current time with X509.CertIsValidNow. Both results are
  ''' printed, and neither check stops the other.
  ''' </summary>
  Public Sub Mex_ValidateCert()
    Dim Status As Integer
    Dim valid As Boolean
    Dim strCerCSD As String = "aaa010101aaa_CSD_01.cer"
    Dim strCertActSAT As String = "AC_SAT2048.cer"
    ' Validate CSD
    Status = X509.VerifyCert(strCerCSD, strCertActSAT)
    Console.WriteLine("X509_VerifyCert returns " & Status)
    ' A negative status is a failed verification. A positive status is a library error code,
    ' turned into text with General.ErrorLookup. Zero means the issuer signed the certificate.
    If Status < 0 Then
      Console.WriteLine("ERROR: Validation failed")
    ElseIf Status > 0 Then
      Console.WriteLine("ERROR: " & General.ErrorLookup(Status))
    Else
      Console.WriteLine("OK, cert was signed by issuer.")
    End If
    ' Check validity period (examine cert)
    valid = X509.CertIsValidNow(strCerCSD)
    Console.WriteLine("X509_CertIsValidNow returns " & valid)
    If Not valid Then
      Console.WriteLine("ERROR: cert has expired")
    Else
      Console.WriteLine("OK, cert is still valid now.")

    End If
  End Sub
  ''' <summary>
  ''' Reads the certificate file into its base64 string form and prints it, then takes SHA-1
  ''' thumbprints of both the file and that string. X509.CertThumb accepts either form, so equal
  ''' thumbprints show the string encodes the same certificate.
  ''' </summary>
  Public Sub Mex_CertToBase64String()
    ' Convert .CER file to "Certificado" string format
    Dim s As String
    Dim strCerCSD As String = "aaa010101aaa_CSD_01.cer"
    s = X509.ReadStringFromFile(strCerCSD)
    Console.WriteLine("For certificate '" & strCerCSD & "':")
    Console.WriteLine(s)
    Dim strThumbPrintFile As String
    Dim strThumbPrintCadena As String
    strThumbPrintFile = X509.CertThumb(strCerCSD, HashAlgorithm.SHA1)
    strThumbPrintCadena = X509.CertThumb(s, HashAlgorithm.SHA1)
    Console.WriteLine("SHA-1(file)  =" & strThumbPrintFile)
    Console.WriteLine("SHA-1(string)=" & strThumbPrintCadena)
    If strThumbPrintFile = strThumbPrintCadena Then
      Console.WriteLine("Certificates are identical")
    Else
      Console.WriteLine("ERROR: certificates do not match")
    End If
  End Sub
  ''' <summary>
  ''' Prints the certificate serial number as hex, then turns those hex digits into bytes with
  ''' Cnv.FromHex and reads the bytes as text in the default encoding.
  ''' </summary>
  Public Sub Mex_SAT_SerialNumber()
    Dim strNumeroCertificado As String
    Dim strCerCSD As String = "AAA010101AAAsd.cer"
    Dim strSerialSATFormat As String

    strNumeroCertificado = X509.CertSerialNumber(strCerCSD)
    Console.WriteLine("X.509 Serial Number=0x" & strNumeroCertificado)

    strSerialSATFormat = System.Text.Encoding.Default.GetString(Cnv.FromHex(strNumeroCertificado))
    Console.WriteLine("Decoded SAT Format ='" & strSerialSATFormat & "'")
  End Sub
  ''' <summary>
  ''' Prints the issuer, subject, serial number, expiry and signature algorithm of a certificate
  ''' given as a base64 string rather than a file. The issuer and subject fields are joined with
  ''' ';'.
  ''' </summary>
  Public Sub Mex_QueryCertString()
    ' Query certificate object in "Certificado" string format
    Dim strName As String
    Dim strCertificado As String = "MIIDhDCCAmygAwIBAgIUMTAwMDEyMDAwMDAwMDAwMjI1MTcwDQYJKoZIhvcNAQEFBQAwgcMxGTAXBgNVBAcTEENpdWRhZCBkZSBNZXhpY28xFTATBgNVBAgTDE1leGljbywgRC5GLjELMAkGA1UEBhMCTVgxGjAYBgNVBAMTEUFDIGRlIFBydWViYXMgU0FUMTYwNAYDVQQLFC1BZG1pbmlzdHJhY2nzbiBkZSBTZWd1cmlkYWQgZGUgbGEgSW5mb3JtYWNp824xLjAsBgNVBAoUJVNlcnZpY2lvIGRlIEFkbWluaXN0cmFjafNuIFRyaWJ1dGFyaWEwHhcNMDgwODIxMTUyMjA4WhcNMTAwODIxMTUyMjA4WjCBmDElMCMGA1UELRMcQUFBMDEwMTAxQUFBIC8gQUFBQTAxMDEwMUFBQTEeMBwGA1UEBRMVIC8gQUFBQTAxMDEwMUhERlJYWDAxMRIwEAYDVQQKEwlNYXRyaXogU0ExEzARBgNVBAsTClVuaWRhZCAxMCAxEjAQBgNVBAMTCU1hdHJpeiBTQTESMBAGA1UEKRMJTWF0cml6IFNBMIGfMA0GCSqGSIb3DQEBAQUAA4GNADCBiQKBgQDpmiW1q9gyzCFtMcbaFDJexk2IpLoTdNXg4ToGRZ/f+hIjmj3N6ODWX1ARNFGYocEHf113GpW5Oe/mj6UqhBpiH4JRTNR4Udb8myJTArIlODynVHuIUuyhKo7gbMbDdXjilTAYY2XWQuQ7aDtWwntUmNg4vAC/F3OtRz3+y9wM5QIDAQABox0wGzAMBgNVHRMBAf8EAjAAMAsGA1UdDwQEAwIGwDANBgkqhkiG9w0BAQUFAAOCAQEAafyD4gMsOvq7E3raPntmQlJTxpWwNySqskE7fe23HVL9UKFCUlWWx/W8gluxIX9S19y17iWnGbtmbNddHxG5PznPsy/a8PlwNHjDW0FOpia2LsvDrNcdPiJhzL/1OVagkenffFf8bLEetF3ktxZ7ifcH1yxVxpZ7PS/pe8YIOpWRuMmTV4ypGdsw9TW3HVP5IJ/canuQGPTb3LQ8ojihW2dHnC6ojaWW4GHFSZAPhQJ/DaH/UgFjaQke/RBtoAketfROdG+1qYeA1q/is04O4AXNmMByGp7ZnvGNrO9LDBvs3eKN4ZYcQyjxFEbr1X/xUqHCRF1VEkkC5jJQ1ktC4g=="
    strName = X509.CertIssuerName(strCertificado, ";")
    Console.WriteLine("ISSUER= [" & strName & "]")
    strName = X509.CertSubjectName(strCertificado, ";")
    Console.WriteLine("SUBJECT=[" & strName & "]")
    strName = X509.CertSerialNumber(strCertificado)
    Console.WriteLine("X.509 Serial Number=0x" & strName)
    strName = X509.CertExpiresOn(strCertificado)
    Console.WriteLine("Expires on: " & strName)
    Dim QueryString As String
    QueryString = "signatureAlgorithm"
    ' X509.QueryCert takes a field name, so changing QueryString selects another certificate
    ' field.
    strName = X509.QueryCert(strCertificado, QueryString)
    Console.WriteLine(QueryString & "=" & strName)

  End Sub
  ''' <summary>
  ''' Signs a file the way GeneraSelloDigital signs a string, but hashes the file's raw bytes with
  ''' Hash.BytesFromFile. The file must already hold UTF-8 text for its digest to equal that of the
  ''' same text passed through GeneraSelloDigital. It prints the digest, the encoded block before
  ''' and after the private transform, and the base64 signature, and it returns early after any
  ''' empty result.
  ''' </summary>
  Public Sub CreaSignature()
    Dim baDigest As Byte() ' Digest (SHA-1)
    Dim baSignature As Byte() ' RSA 'raw' signature block
    Dim KeyBytes As Integer ' Length of RSA key in bytes
    Dim szMyKeyEnc As New StringBuilder() ' Encrypted private key in PEM format
    Dim szPassword As String ' Password for private key
    Dim Base64EncString As String
    '
    Dim fileName As String = "Muestra-v2_PipedString-UTF8.txt"
    Dim fileKey As String = "aaa010101aaa_CSD_01.key"
    ' Notes:
    '  - We calculate the digest using the SHA-1 algorithm
    '
    szPassword = "a0123456789"
    ' Step 1. Create digest of file
    baDigest = Hash.BytesFromFile(fileName, HashAlgorithm.SHA1)
    If baDigest.Length <= 0 Then
      Console.WriteLine("ERROR: Failed to create hash of file.")
      Return
    End If
    Console.WriteLine("Digest=" & Cnv.ToHex(baDigest))
    ' Step 2. Read RSA private key file
    szMyKeyEnc = Rsa.ReadEncPrivateKey(fileKey, szPassword)
    If szMyKeyEnc.Length = 0 Then
      Console.WriteLine("ERROR: Failed to read private key")
      Return
    End If
    Console.WriteLine("Private key is " & Rsa.KeyBits(szMyKeyEnc.ToString()) & " bits long")
    ' Step 3. Encode digest for signing
    KeyBytes = Rsa.KeyBytes(szMyKeyEnc.ToString())
    ' The encoded block is KeyBytes long; printed as INPUT BLOCK, it shows the padding around the
    ' 20-byte digest.
    baSignature = Rsa.EncodeDigestForSignature(KeyBytes, baDigest, HashAlgorithm.SHA1)
    If baSignature.Length = 0 Then
      Console.WriteLine("ERROR with Rsa.EncodeDigestForSignature")
      Return
    End If
    Console.WriteLine("INPUT BLOCK= " & Cnv.ToHex(baSignature))
    ' Step 4. Apply RSA 'private key' transform
    baSignature = Rsa.RawPrivate(baSignature, szMyKeyEnc.ToString())
    Console.WriteLine("OUTPUT BLOCK=" & Cnv.ToHex(baSignature))
    ' Step 5. Clean up sensitive string
    Wipe.String(szMyKeyEnc)
    ' Base64 encode signature and write to a message
    Base64EncString = Convert.ToBase64String(baSignature)
    Console.WriteLine("SIGNATURE VALUE=" & Base64EncString)
    Return
  End Sub
  ''' <summary>
  ''' Prints VALID SIGNATURE when the digest recovered from the fixed signature equals the SHA-1 of
  ''' the fixed string, ignoring case. A failed extraction yields an empty string, which never
  ''' equals a 40-character hex digest, so it is reported as invalid.
  ''' </summary>
  Public Sub ValidaSignature()
    Dim MexSignature As String = "" 'Digest extracted from encrypted signature
    Dim EspSignature As String = "" 'Digest of the original string
    '
    MexSignature = Mex_ExtractDigestFromSignature()
    EspSignature = Mex_CreateDigestFromString()
    If String.Compare(MexSignature, EspSignature, True) = 0 Then
      Console.WriteLine("VALID SIGNATURE")
    Else
      Console.WriteLine("ERROR: Invalid signature")
    End If
  End Sub
#End Region

End Module
