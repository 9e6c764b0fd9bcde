' Stand-in for the PAC stamping web service (CFDi SOAP 1.1): stamps, test-stamps and cancels on 127.0.0.1.
' Usage: mono EdicomPac.exe [port]   (default 8765)
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Security
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports Org.BouncyCastle.Pkcs

Namespace EdicomPac
    Module Server
        Const NS As String = "http://cfdi.service.ediwinws.edicom.com"
        Const SOAP As String = "http://schemas.xmlsoap.org/soap/envelope/"
        Const NoCertSAT As String = "00001000000000000001"
        ReadOnly Rsa As New RSACryptoServiceProvider(2048)

        Class PacFault
            Inherits Exception
            Public Cod As Integer
            Public Sub New(cod As Integer, text As String)
                MyBase.New(text)
                Me.Cod = cod
            End Sub
        End Class

        Sub Main(args As String())
            Dim port As String = If(args.Length > 0, args(0), "8765")
            Dim lis As New HttpListener
            lis.Prefixes.Add("http://127.0.0.1:" & port & "/")
            lis.Start()
            Console.WriteLine("PAC listening on http://127.0.0.1:" & port & "/CFDi")
            Do
                Dim ctx As HttpListenerContext = lis.GetContext()
                Dim body As String, status As Integer = 200
                Try
                    Dim req As New XmlDocument
                    req.Load(ctx.Request.InputStream)
                    Dim op As XmlElement = Nothing
                    For Each n As XmlNode In req.DocumentElement.GetElementsByTagName("Body", SOAP)(0).ChildNodes
                        If TypeOf n Is XmlElement Then op = n : Exit For
                    Next
                    If op Is Nothing Then Throw New PacFault(301, "Solicitud SOAP sin operación")
                    body = "<" & op.LocalName & "Response xmlns=""" & NS & """>" & Answer(op) & "</" & op.LocalName & "Response>"
                Catch ex As Exception
                    Dim f As PacFault = TryCast(ex, PacFault)
                    If f Is Nothing Then f = New PacFault(300, ex.Message)
                    Dim t As String = SecurityElement.Escape(f.Message)
                    status = 500
                    ' Mono's WCF client reads only a DataContract ExceptionDetail as the first detail entry (no XmlSerializer
                    ' faults), so one goes before the contract's CFDiException; both clients then show the faultstring.
                    body = "<s:Fault><faultcode>s:Server</faultcode><faultstring>" & t & "</faultstring><detail><ExceptionDetail xmlns=""http://schemas.datacontract.org/2004/07/System.ServiceModel""><Message>" & t & "</Message></ExceptionDetail><fault xmlns=""" & NS & """><cod>" & f.Cod & "</cod><text>" & t & "</text></fault></detail></s:Fault>"
                End Try
                Dim bytes As Byte() = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><s:Envelope xmlns:s=""" & SOAP & """><s:Body>" & body & "</s:Body></s:Envelope>")
                ctx.Response.StatusCode = status
                ctx.Response.ContentType = "text/xml; charset=utf-8"
                ctx.Response.ContentLength64 = bytes.Length
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                ctx.Response.Close()
            Loop
        End Sub

        Function Part(op As XmlElement, name As String) As String
            Dim n As XmlNode = op.Item(name, NS)
            Return If(n Is Nothing, "", n.InnerText)
        End Function

        ' Body of the wrapped <operation>Response.
        Function Answer(op As XmlElement) As String
            Select Case op.LocalName
                Case "getCfdi", "getCfdiTest"
                    Return "<" & op.LocalName & "Return>" & Convert.ToBase64String(Stamp(Convert.FromBase64String(Part(op, "file")))) & "</" & op.LocalName & "Return>"
                Case "cancelaCFDi"
                    Return "<cancelaCFDiReturn>" & Cancel(op) & "</cancelaCFDiReturn>"
            End Select
            Throw New PacFault(302, "Operación no soportada: " & op.LocalName)
        End Function

        ' Reads <folio>.xml from the zip, checks the seal and returns a zip with SIGN_<folio>.xml carrying the TimbreFiscalDigital.
        Function Stamp(zipBytes As Byte()) As Byte()
            Dim name As String = Nothing
            Dim doc As New XmlDocument With {.PreserveWhitespace = True, .XmlResolver = Nothing}
            Try
                Using za As New ZipArchive(New MemoryStream(zipBytes), ZipArchiveMode.Read)
                    For Each en As ZipArchiveEntry In za.Entries
                        If en.Name.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then
                            name = en.Name
                            Using s As Stream = en.Open() : doc.Load(s) : End Using
                            Exit For
                        End If
                    Next
                End Using
            Catch ex As Exception
                Throw New PacFault(101, "El archivo recibido no es un zip con un XML válido: " & ex.Message)
            End Try
            If name Is Nothing Then Throw New PacFault(102, "El zip no contiene ningún XML")
            Dim c As XmlElement = doc.DocumentElement
            If c.LocalName <> "Comprobante" OrElse c.NamespaceURI <> "http://www.sat.gob.mx/cfd/3" Then Throw New PacFault(103, "El XML no es un cfdi:Comprobante")
            ' Only the presence of sello, noCertificado and certificado is checked here; the seal
            ' itself is not verified against the certificate, which a PAC does before it stamps.
            For Each a As String In {"sello", "noCertificado", "certificado"}
                If c.GetAttribute(a) = "" Then Throw New PacFault(104, "El comprobante no está sellado: falta el atributo " & a)
            Next
            Dim uuid As String = Guid.NewGuid().ToString().ToUpper()
            Dim fecha As String = Now.ToString("yyyy-MM-ddTHH:mm:ss")
            Dim sello As String = c.GetAttribute("sello")
            Dim cadena As String = "||1.0|" & uuid & "|" & fecha & "|" & sello & "|" & NoCertSAT & "||"
            Const TFD As String = "http://www.sat.gob.mx/TimbreFiscalDigital"
            Dim comp As XmlElement = c.Item("Complemento", c.NamespaceURI)
            If comp Is Nothing Then comp = c.AppendChild(doc.CreateElement(c.Prefix, "Complemento", c.NamespaceURI))
            Dim t As XmlElement = comp.AppendChild(doc.CreateElement("tfd", "TimbreFiscalDigital", TFD))
            t.SetAttribute("xmlns:tfd", TFD)
            t.SetAttribute("version", "1.0")
            t.SetAttribute("UUID", uuid)
            t.SetAttribute("FechaTimbrado", fecha)
            t.SetAttribute("selloCFD", sello)
            t.SetAttribute("noCertificadoSAT", NoCertSAT)
            ' selloSAT is signed with an RSA key made fresh at each start of this program, and
            ' noCertificadoSAT is a fixed number, so the stamp cannot be verified with a SAT
            ' certificate as a real stamp can.
            t.SetAttribute("selloSAT", Convert.ToBase64String(Rsa.SignData(Encoding.UTF8.GetBytes(cadena), "SHA1")))
            Dim ms As New MemoryStream
            Using za As New ZipArchive(ms, ZipArchiveMode.Create)
                Using s As Stream = za.CreateEntry("SIGN_" & name).Open()
                    doc.Save(s)
                End Using
            End Using
            Return ms.ToArray()
        End Function

        ' Opens the PFX with its password and answers a CancelaResponse listing the cancelled UUIDs.
        Function Cancel(op As XmlElement) As String
            Dim store As Pkcs12Store = New Pkcs12StoreBuilder().Build()
            Try
                store.Load(New MemoryStream(Convert.FromBase64String(Part(op, "pfx"))), Part(op, "pfxPassword").ToCharArray())
            Catch ex As Exception
                Throw New PacFault(201, "No se pudo abrir el certificado pfx: " & ex.Message)
            End Try
            ' Only the PFX opening with its password is checked; no cancellation request is signed
            ' or sent to SAT, and each non-empty UUID is reported cancelled whether or not it was
            ' ever stamped, where a real cancellation goes through SAT.
            Dim items As New StringBuilder
            For Each u As XmlNode In op.GetElementsByTagName("uuid", NS)
                If u.InnerText.Trim() = "" Then Throw New PacFault(202, "UUID vacío")
                items.Append("<item>" & SecurityElement.Escape(u.InnerText.Trim()) & "</item>")
            Next
            If items.Length = 0 Then Throw New PacFault(203, "No se indicó ningún UUID a cancelar")
            Return "<ack xsi:nil=""true"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""/><text>Cancelado RFC " & SecurityElement.Escape(Part(op, "rfc")) & " " & Now.ToString("yyyy-MM-ddTHH:mm:ss") & "</text><uuids>" & items.ToString() & "</uuids>"
        End Function
    End Module
End Namespace
