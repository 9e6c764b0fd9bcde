' Stand-in for CryptoSys PKI (diCrSysPKINet): the hash, RSA, conversion and X.509 calls of mSAT,
' done with .NET hashing and BouncyCastle. Key strings are Base64 DER: PKCS#8 PrivateKeyInfo for a
' private key, SubjectPublicKeyInfo for a public key.
Imports System.IO
Imports System.Text
Imports Org.BouncyCastle.Asn1
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Math
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509

Namespace CryptoSysPKI

    ''' <summary>
    ''' Only SHA1 is listed here; CryptoSys PKI's HashAlgorithm also offers the SHA-2 family and
    ''' other digests.
    ''' </summary>
    Public Enum HashAlgorithm
        SHA1
    End Enum

    Friend Module Pki
        Friend ReadOnly Empty As Byte() = {}

        ' A certificate from a file (DER or PEM) or from its Base64 text; Nothing if unreadable.
        Friend Function ReadCert(s As String) As X509Certificate
            Try
                Return New X509CertificateParser().ReadCertificate(If(File.Exists(s), File.ReadAllBytes(s), Convert.FromBase64String(s)))
            Catch
                Return Nothing
            End Try
        End Function

        ' A key string of this library back to its RSA key; Nothing if it is not one.
        Friend Function ReadKey(s As String) As RsaKeyParameters
            Try
                Dim b As Byte() = Convert.FromBase64String(s)
                Try
                    Return PrivateKeyFactory.CreateKey(b)
                Catch
                    Return PublicKeyFactory.CreateKey(b)
                End Try
            Catch
                Return Nothing
            End Try
        End Function

        ' The raw RSA transform of a block as long as the modulus, with the private or public key.
        Friend Function RawRsa(data As Byte(), s As String, priv As Boolean) As Byte()
            Dim k As RsaKeyParameters = ReadKey(s)
            If k Is Nothing OrElse k.IsPrivate <> priv Then Return Empty
            Dim n As Integer = (k.Modulus.BitLength + 7) \ 8
            Dim m As New BigInteger(1, data)
            If data.Length <> n OrElse m.CompareTo(k.Modulus) >= 0 Then Return Empty
            Dim r As Byte() = m.ModPow(k.Exponent, k.Modulus).ToByteArrayUnsigned()
            Dim o(n - 1) As Byte
            Array.Copy(r, 0, o, n - r.Length, r.Length)
            Return o
        End Function
    End Module

    Public NotInheritable Class Hash
        Public Shared Function BytesFromBytes(data As Byte(), alg As HashAlgorithm) As Byte()
            Return System.Security.Cryptography.HashAlgorithm.Create(alg.ToString()).ComputeHash(data)
        End Function

        Public Shared Function HexFromBytes(data As Byte(), alg As HashAlgorithm) As String
            Return LCase(Cnv.ToHex(BytesFromBytes(data, alg)))
        End Function

        Public Shared Function BytesFromFile(fileName As String, alg As HashAlgorithm) As Byte()
            Try
                Return BytesFromBytes(File.ReadAllBytes(fileName), alg)
            Catch
                Return Empty
            End Try
        End Function
    End Class

    Public NotInheritable Class Rsa
        ' Decrypts a PKCS#8 EncryptedPrivateKeyInfo (DER) file; empty if the file or password fails.
        Public Shared Function ReadEncPrivateKey(fileName As String, password As String) As StringBuilder
            Try
                Dim k = PrivateKeyFactory.DecryptKey(password.ToCharArray(), File.ReadAllBytes(fileName))
                ' The result is the plain Base64 PrivateKeyInfo, usable anywhere; CryptoSys PKI
                ' instead returns an internal key string that is encrypted and valid only in the
                ' current session.
                Return New StringBuilder(Convert.ToBase64String(PrivateKeyInfoFactory.CreatePrivateKeyInfo(k).GetEncoded()))
            Catch
                Return New StringBuilder()
            End Try
        End Function

        Public Shared Function GetPublicKeyFromCert(cert As String) As StringBuilder
            Dim c As X509Certificate = ReadCert(cert)
            If c Is Nothing Then Return New StringBuilder()
            Return New StringBuilder(Convert.ToBase64String(c.CertificateStructure.SubjectPublicKeyInfo.GetEncoded()))
        End Function

        Public Shared Function KeyBits(key As String) As Integer
            Dim k As RsaKeyParameters = ReadKey(key)
            Return If(k Is Nothing, 0, k.Modulus.BitLength)
        End Function

        Public Shared Function KeyBytes(key As String) As Integer
            Return (KeyBits(key) + 7) \ 8
        End Function

        ' 0 when the private key and the public key are the two halves of one pair.
        Public Shared Function KeyMatch(privateKey As String, publicKey As String) As Integer
            Dim a = ReadKey(privateKey), b = ReadKey(publicKey)
            If a Is Nothing OrElse b Is Nothing OrElse Not TypeOf a Is RsaPrivateCrtKeyParameters Then Return -1
            Return If(a.Modulus.Equals(b.Modulus) AndAlso CType(a, RsaPrivateCrtKeyParameters).PublicExponent.Equals(b.Exponent), 0, -1)
        End Function

        ' PKCS#1 v1.5 block 00 01 FF..FF 00 DigestInfo, keyBytes long.
        Public Shared Function EncodeDigestForSignature(keyBytes As Integer, digest As Byte(), alg As HashAlgorithm) As Byte()
            Dim oid As String = System.Security.Cryptography.CryptoConfig.MapNameToOID(alg.ToString())
            Dim t As Byte() = New DigestInfo(New AlgorithmIdentifier(New DerObjectIdentifier(oid), DerNull.Instance), digest).GetEncoded()
            If keyBytes < t.Length + 11 Then Return Empty
            Dim b(keyBytes - 1) As Byte
            b(1) = 1
            For i As Integer = 2 To keyBytes - t.Length - 2
                b(i) = &HFF
            Next
            Array.Copy(t, 0, b, keyBytes - t.Length, t.Length)
            Return b
        End Function

        ' The digest inside such a block; empty if the block is not one.
        Public Shared Function DecodeDigestForSignature(block As Byte()) As Byte()
            Try
                Dim i As Integer = 2
                While block(i) = &HFF
                    i += 1
                End While
                If block(0) <> 0 OrElse block(1) <> 1 OrElse block(i) <> 0 OrElse i < 10 Then Return Empty
                Dim t(block.Length - i - 2) As Byte
                Array.Copy(block, i + 1, t, 0, t.Length)
                Return DigestInfo.GetInstance(Asn1Object.FromByteArray(t)).Digest.GetOctets()
            Catch
                Return Empty
            End Try
        End Function

        Public Shared Function RawPrivate(data As Byte(), privateKey As String) As Byte()
            Return RawRsa(data, privateKey, True)
        End Function

        Public Shared Function RawPublic(data As Byte(), publicKey As String) As Byte()
            Return RawRsa(data, publicKey, False)
        End Function
    End Class

    Public NotInheritable Class Cnv
        Public Shared Function ToHex(data As Byte()) As String
            Return BitConverter.ToString(data).Replace("-", "")
        End Function

        Public Shared Function FromHex(hex As String) As Byte()
            Try
                Return Org.BouncyCastle.Utilities.Encoders.Hex.Decode(hex)
            Catch
                Return Empty
            End Try
        End Function

        ' Reads each character as one byte: 0 = not valid UTF-8, 1 = plain ASCII, 2 = valid UTF-8 up
        ' to 2-byte sequences, 3 = valid UTF-8 with longer sequences.
        Public Shared Function CheckUTF8(s As String) As Integer
            Dim b(s.Length - 1) As Byte
            For i As Integer = 0 To s.Length - 1
                If AscW(s(i)) > 255 Then Return 0
                b(i) = AscW(s(i))
            Next
            Try
                Dim t As String = New UTF8Encoding(False, True).GetString(b)
                If t.Length = b.Length Then Return 1
                For Each c As Char In t
                    If AscW(c) >= &H800 Then Return 3
                Next
                Return 2
            Catch
                Return 0
            End Try
        End Function
    End Class

    Public NotInheritable Class Wipe
        Public Shared Sub [String](sb As StringBuilder)
            For i As Integer = 0 To sb.Length - 1
                sb(i) = ChrW(0)
            Next
            sb.Length = 0
        End Sub
    End Class

    Public NotInheritable Class X509
        ' 0 when the issuer's certificate signed the certificate, -1 when it did not, 1 when either
        ' certificate cannot be read.
        Public Shared Function VerifyCert(cert As String, issuerCert As String) As Integer
            Dim c = ReadCert(cert), issuer = ReadCert(issuerCert)
            If c Is Nothing OrElse issuer Is Nothing Then Return 1
            Try
                c.Verify(issuer.GetPublicKey())
                Return 0
            Catch
                Return -1
            End Try
        End Function

        Public Shared Function CertIsValidNow(cert As String) As Boolean
            Dim c = ReadCert(cert)
            Return c IsNot Nothing AndAlso c.IsValidNow
        End Function

        Public Shared Function ReadStringFromFile(cert As String) As String
            Dim c = ReadCert(cert)
            Return If(c Is Nothing, "", Convert.ToBase64String(c.GetEncoded()))
        End Function

        Public Shared Function CertThumb(cert As String, alg As HashAlgorithm) As String
            Dim c = ReadCert(cert)
            Return If(c Is Nothing, "", Hash.HexFromBytes(c.GetEncoded(), alg))
        End Function

        Public Shared Function CertSerialNumber(cert As String) As String
            Dim c = ReadCert(cert)
            Return If(c Is Nothing, "", Cnv.ToHex(c.SerialNumber.ToByteArrayUnsigned()))
        End Function

        Public Shared Function CertIssuerName(cert As String, separator As String) As String
            Dim c = ReadCert(cert)
            Return If(c Is Nothing, "", Names(c.IssuerDN, separator))
        End Function

        Public Shared Function CertSubjectName(cert As String, separator As String) As String
            Dim c = ReadCert(cert)
            Return If(c Is Nothing, "", Names(c.SubjectDN, separator))
        End Function

        Private Shared Function Names(n As X509Name, separator As String) As String
            Dim oids = n.GetOidList(), values = n.GetValueList(), parts As New List(Of String)
            For i As Integer = 0 To oids.Count - 1
                Dim k As String = Nothing
                If Not X509Name.DefaultSymbols.TryGetValue(oids(i), k) Then k = oids(i).Id
                parts.Add(k & "=" & values(i))
            Next
            Return String.Join(separator, parts)
        End Function

        Public Shared Function CertExpiresOn(cert As String) As String
            Dim c = ReadCert(cert)
            Return If(c Is Nothing, "", c.NotAfter.ToUniversalTime().ToString("yyyy-MM-dd'T'HH:mm:ss'Z'"))
        End Function

        Public Shared Function QueryCert(cert As String, query As String) As String
            Dim c = ReadCert(cert)
            ' Only the signatureAlgorithm query is answered here and any other gives an empty
            ' string, while CryptoSys PKI's QueryCert also answers many other queries about the
            ' certificate's fields.
            If c Is Nothing OrElse query <> "signatureAlgorithm" Then Return ""
            Select Case c.SigAlgOid
                Case "1.2.840.113549.1.1.5" : Return "sha1WithRSAEncryption"
                Case "1.2.840.113549.1.1.11" : Return "sha256WithRSAEncryption"
                Case Else : Return c.SigAlgOid
            End Select
        End Function
    End Class

    Public NotInheritable Class General
        Public Shared Function ErrorLookup(code As Integer) As String
            ' Only code 1 has a message here; CryptoSys PKI's ErrorLookup gives a message for each
            ' of its own error codes.
            Return If(code = 1, "Cannot read the certificate", "Unknown error " & code)
        End Function
    End Class

End Namespace
