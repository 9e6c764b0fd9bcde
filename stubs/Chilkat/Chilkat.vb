' Stand-in for Chilkat (ChilkatDotNet): the Zip, Cert and PrivateKey calls of frmReciboNomina, done
' with System.IO.Compression and BouncyCastle.
Imports System.IO
Imports System.IO.Compression
Imports Org.BouncyCastle.Asn1.Pkcs
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509

Namespace Chilkat

    Public Class Zip
        ' The licence check stays in force: UnlockComponent answers False for every code. Only a
        ' test may set this switch; nothing else in the project sets it.
        Public Shared UnlockedForTests As Boolean = False

        Private zipPath As String
        Private ReadOnly files As New List(Of String)

        Public Function UnlockComponent(unlockCode As String) As Boolean
            Return UnlockedForTests
        End Function

        Public Function NewZip(path As String) As Boolean
            zipPath = path
            files.Clear()
            Return True
        End Function

        ' Each file is stored under its own file name, without folders.
        Public Function AppendOneFileOrDir(path As String) As Boolean
            If Not File.Exists(path) Then Return False
            files.Add(path)
            Return True
        End Function

        Public Function WriteZipAndClose() As Boolean
            Try
                Using a As New ZipArchive(File.Create(zipPath), ZipArchiveMode.Create)
                    For Each f As String In files
                        Using s As Stream = a.CreateEntry(Path.GetFileName(f)).Open()
                            Dim b As Byte() = File.ReadAllBytes(f)
                            s.Write(b, 0, b.Length)
                        End Using
                    Next
                End Using
                files.Clear()
                Return True
            Catch
                Return False
            End Try
        End Function

        Public Function OpenZip(path As String) As Boolean
            zipPath = path
            Return File.Exists(path)
        End Function

        ' Extracts every file into dirPath (created if missing); the count of files, or -1.
        Public Function Unzip(dirPath As String) As Integer
            Try
                Directory.CreateDirectory(dirPath)
                Using a As New ZipArchive(File.OpenRead(zipPath))
                    Dim n As Integer = 0
                    For Each e As ZipArchiveEntry In a.Entries
                        If e.Name = "" Then Continue For
                        Dim target As String = Path.Combine(dirPath, e.FullName)
                        Directory.CreateDirectory(Path.GetDirectoryName(target))
                        Using s As Stream = e.Open(), o As FileStream = File.Create(target)
                            s.CopyTo(o)
                        End Using
                        n += 1
                    Next
                    Return n
                End Using
            Catch
                Return -1
            End Try
        End Function
    End Class

    Public Class PrivateKey
        Friend Key As AsymmetricKeyParameter

        Public Function LoadPkcs8EncryptedFile(path As String, password As String) As Boolean
            Try
                Key = PrivateKeyFactory.DecryptKey(password.ToCharArray(), File.ReadAllBytes(path))
                Return True
            Catch
                Return False
            End Try
        End Function
    End Class

    Public Class Cert
        Private cer As X509Certificate
        Private key As AsymmetricKeyParameter

        Public Function LoadFromFile(path As String) As Boolean
            Try
                cer = New X509CertificateParser().ReadCertificate(File.ReadAllBytes(path))
                key = Nothing
            Catch
                cer = Nothing
            End Try
            Return cer IsNot Nothing
        End Function

        Public Function HasPrivateKey() As Boolean
            Return key IsNot Nothing
        End Function

        ' Takes the key only if it is the private half of the certificate's public key.
        Public Function SetPrivateKey(privKey As PrivateKey) As Boolean
            Dim k As RsaPrivateCrtKeyParameters = TryCast(privKey.Key, RsaPrivateCrtKeyParameters)
            Dim p As RsaKeyParameters = If(cer Is Nothing, Nothing, TryCast(cer.GetPublicKey(), RsaKeyParameters))
            If k Is Nothing OrElse p Is Nothing OrElse Not k.Modulus.Equals(p.Modulus) Then Return False
            key = k
            Return True
        End Function

        ' Writes a PKCS#12 file (3DES-protected key and certificate) with the certificate and, when
        ' set, its private key. Only the certificate itself is known, so there is no chain to add.
        Public Function ExportToPfxFile(path As String, password As String, includeChain As Boolean) As Boolean
            If cer Is Nothing Then Return False
            Try
                Dim store As Pkcs12Store = New Pkcs12StoreBuilder().SetKeyAlgorithm(PkcsObjectIdentifiers.PbeWithShaAnd3KeyTripleDesCbc).SetCertAlgorithm(PkcsObjectIdentifiers.PbeWithShaAnd3KeyTripleDesCbc).Build()
                Dim entry As New X509CertificateEntry(cer)
                If key Is Nothing Then
                    store.SetCertificateEntry("cert", entry)
                Else
                    store.SetKeyEntry("cert", New AsymmetricKeyEntry(key), {entry})
                End If
                Using f As FileStream = File.Create(path)
                    store.Save(f, password.ToCharArray(), New SecureRandom())
                End Using
                Return True
            Catch
                Return False
            End Try
        End Function
    End Class

End Namespace
