' Stand-in for SQL Server: a small TDS 7.4 server on 127.0.0.1 for the SqlClient of ZenlaLix, which
' keeps the database "ant" in a SQLite file (created from the schema script on the first start).
' Usage: mono SqlServer.exe <port> <schema .sql> <database file>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Mono.Data.Sqlite

Namespace SqlServer
    Module Program
        Friend DbPath As String

        Sub Main(args As String())
            DbPath = Path.GetFullPath(args(2))
            Dim nueva = Not File.Exists(DbPath)
            Dim db = Abre()
            Try
                If nueva Then
                    Ejecuta(db, "PRAGMA journal_mode=WAL")
                    Ejecuta(db, "BEGIN")
                    For Each s In TSql.Sentencias(File.ReadAllText(args(1)))
                        Dim sql = New TSql(s, Nothing).Sql
                        If sql <> "" Then Ejecuta(db, sql)
                        TSql.LeeEsquema(db)
                    Next
                    Ejecuta(db, "COMMIT")
                End If
                TSql.LeeEsquema(db)
                db.Close()
            Catch
                db.Close()
                If nueva Then File.Delete(DbPath)
                Throw
            End Try
            Dim l As New TcpListener(IPAddress.Loopback, CInt(args(0)))
            l.Start()
            Console.WriteLine("SqlServer: 127.0.0.1," & args(0) & " " & DbPath)
            Do
                Dim t As New Thread(AddressOf New Sesion(l.AcceptTcpClient()).Atiende) With {.IsBackground = True}
                t.Start()
            Loop
        End Sub

        Friend Function Abre() As SqliteConnection
            ' a statement waits up to 5 s for the write lock of another connection's transaction
            Dim db As New SqliteConnection("Data Source=" & DbPath & ";Default Timeout=5")
            db.Open()
            Return db
        End Function

        Friend Sub Ejecuta(db As SqliteConnection, sql As String)
            Using c As New SqliteCommand(sql, db)
                c.ExecuteNonQuery()
            End Using
        End Sub
    End Module

    ' One client connection: reads TDS requests and answers each with a tabular response.
    Friend Class Sesion
        Private ReadOnly Cli As TcpClient, Red As Stream
        Private Db As SqliteConnection
        Private Tx, Sig As Long   ' descriptor of the open transaction (0: none)
        Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

        Sub New(c As TcpClient)
            Cli = c : Red = c.GetStream()
        End Sub

        Sub Atiende()
            Try
                Do
                    Dim h = Lee(8)
                    If h Is Nothing Then Exit Do
                    Dim p As New MemoryStream, tipo = h(0)
                    ' A connection reset only rolls back an open transaction; SQL Server also
                    ' restores the rest of the session state.
                    If (h(1) And 8) <> 0 Then Deshace()   ' reset of a pooled connection
                    Do
                        Dim b = Lee(h(2) * 256 + h(3) - 8)
                        p.Write(b, 0, b.Length)
                        If (h(1) And 1) <> 0 Then Exit Do
                        h = Lee(8)
                    Loop
                    Dim o As New MemoryStream, w As New BinaryWriter(o)
                    Select Case tipo
                        Case &H12 : w.Write(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2, 0, 0})
                        Case &H10 : Login(w)
                        Case &H1 : Lote(w, Encoding.Unicode.GetString(p.ToArray()).Substring(BitConverter.ToInt32(p.ToArray(), 0) \ 2), Nothing, Nothing, False)
                        Case &H3 : Rpc(w, p.ToArray())
                        Case &HE : Tm(w, p.ToArray())
                        ' An attention is only acknowledged; SQL Server would also stop the
                        ' running request, but here each request has already finished before the
                        ' next packet is read.
                        Case &H6 : Done(w, &HFD, &H20, 0)
                    End Select
                    Envia(o.ToArray())
                Loop
            Catch ex As Exception
                If Not TypeOf ex Is IOException Then Console.Error.WriteLine(ex)
            Finally
                If Db IsNot Nothing Then Db.Close()
                Cli.Close()
            End Try
        End Sub

        Private Function Lee(n As Integer) As Byte()
            Dim b(n - 1) As Byte, k = 0
            While k < n
                Dim m = Red.Read(b, k, n - k)
                If m <= 0 Then Return Nothing
                k += m
            End While
            Return b
        End Function

        Private Sub Envia(d As Byte())
            Dim off = 0, id = 1
            Do
                ' Packets are at most 4096 bytes with the header, whatever size the login asked
                ' for; SQL Server uses the negotiated size.
                Dim n = Math.Min(4088, d.Length - off), fin = off + n >= d.Length
                Red.Write(New Byte() {4, If(fin, 1, 0), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, CByte(id And 255), 0}, 0, 8)
                Red.Write(d, off, n)
                off += n : id += 1
                If fin Then Exit Do
            Loop
        End Sub

        Private Shared Sub BVar(w As BinaryWriter, s As String)
            w.Write(CByte(s.Length)) : w.Write(Encoding.Unicode.GetBytes(s))
        End Sub

        Private Shared Sub Done(w As BinaryWriter, tok As Byte, estado As Integer, n As Long, Optional cmd As Integer = 0)
            w.Write(tok) : w.Write(CUShort(estado)) : w.Write(CUShort(cmd)) : w.Write(n)
        End Sub

        Private Sub Login(w As BinaryWriter)
            ' Any login is accepted: user, password and requested database are not read, and every
            ' session uses the one SQLite file.
            Db = Abre()
            For Each e In {New String() {"1", "ant", "master"}, New String() {"4", "4096", "4096"}}
                w.Write(CByte(&HE3)) : w.Write(CUShort(3 + 2 * (e(1).Length + e(2).Length))) : w.Write(CByte(e(0))) : BVar(w, e(1)) : BVar(w, e(2))
            Next
            w.Write(CByte(&HE3)) : w.Write(CUShort(8)) : w.Write(CByte(7)) : w.Write(CByte(5)) : w.Write(Collation) : w.Write(CByte(0))
            w.Write(CByte(&HAD)) : w.Write(CUShort(28)) : w.Write(CByte(1)) : w.Write(New Byte() {&H74, 0, 0, 4})
            BVar(w, "SqlServer") : w.Write(New Byte() {15, 0, 7, &HD0})
            Done(w, &HFD, 0, 0)
        End Sub

        Private Sub Deshace()
            If Tx = 0 Then Return
            Tx = 0
            Try
                Ejecuta(Db, "ROLLBACK")
            Catch ex As SqliteException
            End Try
        End Sub

        ' Transaction manager request: begin (5), commit (7), rollback (8).
        Private Sub Tm(w As BinaryWriter, p As Byte())
            Dim req = BitConverter.ToUInt16(p, BitConverter.ToInt32(p, 0)), viejo = Tx
            Try
                ' The isolation level of a begin request is ignored, as BEGIN IMMEDIATE is always
                ' used; other requests, such as save points, do nothing but are acknowledged like
                ' a rollback.
                Select Case req
                    Case 5 : Ejecuta(Db, "BEGIN IMMEDIATE") : Sig += 1 : Tx = Sig
                    Case 7 : Ejecuta(Db, "COMMIT") : Tx = 0
                    Case 8 : Deshace()
                End Select
                w.Write(CByte(&HE3)) : w.Write(CUShort(11)) : w.Write(CByte(If(req = 5, 8, If(req = 7, 9, 10))))
                If req = 5 Then w.Write(CByte(8)) : w.Write(Tx) : w.Write(CByte(0)) Else w.Write(CByte(0)) : w.Write(CByte(8)) : w.Write(viejo)
                Done(w, &HFD, 0, 0)
            Catch ex As Exception
                Errores(w, ex) : Done(w, &HFD, 2, 0)
            End Try
        End Sub

        ' RPC sp_executesql: statement, declarations, then the parameters.
        Private Sub Rpc(w As BinaryWriter, p As Byte())
            Dim r As New BinaryReader(New MemoryStream(p))
            ' The procedure name or id is skipped, so every RPC runs as sp_executesql: the first
            ' parameter is the statement, the second (the declarations) is dropped and the rest
            ' are bound by name; SQL Server runs the named procedure.
            r.BaseStream.Position = r.ReadInt32()
            Dim nl = r.ReadUInt16()
            r.ReadBytes(If(nl = &HFFFF, 2, nl * 2)) : r.ReadUInt16()
            Dim sql As String = Nothing, n = 0
            Dim vs As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase), ts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            While r.BaseStream.Position < p.Length
                Dim nombre = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2)), tipo As String = Nothing
                r.ReadByte()
                Dim v = LeeValor(r, tipo)
                If n = 0 Then sql = CStr(v)
                If n > 1 Then vs(nombre) = v : ts(nombre) = tipo
                n += 1
            End While
            Lote(w, sql, vs, ts, True)
        End Sub

        Private Shared Function LeeValor(r As BinaryReader, ByRef tipo As String) As Object
            Dim t = r.ReadByte(), b As Byte() = Nothing
            Select Case t
                Case &H26, &H68, &H6D, &H6F, &H6E   ' int, bit, float, datetime, money
                    r.ReadByte()
                    Dim n = r.ReadByte()
                    tipo = If(t = &H26, "int", If(t = &H68, "bit", If(t = &H6D, "float", If(t = &H6F, "datetime", "money"))))
                    If n = 0 Then Return DBNull.Value
                    b = r.ReadBytes(n)
                    Select Case t
                        Case &H26 : Return If(n = 8, BitConverter.ToInt64(b, 0), If(n = 4, BitConverter.ToInt32(b, 0), If(n = 2, BitConverter.ToInt16(b, 0), CLng(b(0)))))
                        Case &H68 : Return b(0) <> 0
                        Case &H6D : Return If(n = 8, BitConverter.ToDouble(b, 0), BitConverter.ToSingle(b, 0))
                        Case &H6F : Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(BitConverter.ToUInt32(b, 4) / 0.3)
                        Case Else : Return (CDec(BitConverter.ToInt32(b, 0)) * 4294967296D + BitConverter.ToUInt32(b, 4)) / 10000D
                    End Select
                Case &H6A, &H6C   ' decimal, numeric
                    r.ReadByte() : r.ReadByte()
                    Dim escala = r.ReadByte(), n = r.ReadByte()
                    tipo = "decimal(38," & escala & ")"
                    If n = 0 Then Return DBNull.Value
                    Dim signo = r.ReadByte()
                    b = r.ReadBytes(n - 1) : ReDim Preserve b(15)
                    Return New Decimal(BitConverter.ToInt32(b, 0), BitConverter.ToInt32(b, 4), BitConverter.ToInt32(b, 8), signo = 0, escala)
                Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD   ' (n)(var)char, (var)binary
                    Dim max = r.ReadUInt16()
                    If t <> &HA5 AndAlso t <> &HAD Then r.ReadBytes(5)
                    If max = &HFFFF Then
                        If r.ReadUInt64() <> ULong.MaxValue Then
                            Dim m As New MemoryStream, c = r.ReadInt32()
                            While c > 0 : m.Write(r.ReadBytes(c), 0, c) : c = r.ReadInt32() : End While
                            b = m.ToArray()
                        End If
                    Else
                        Dim n = r.ReadUInt16()
                        If n <> &HFFFF Then b = r.ReadBytes(n)
                    End If
                Case &H22, &H23, &H63   ' image, text, ntext
                    r.ReadInt32()
                    If t <> &H22 Then r.ReadBytes(5)
                    Dim n = r.ReadInt32()
                    If n <> -1 Then b = r.ReadBytes(n)
                Case Else
                    ' Other types end the connection silently, as Atiende closes on IOException
                    ' without an error reply; SQL Server accepts every TDS type.
                    Throw New IOException("TDS type " & t & " not handled")
            End Select
            tipo = If(t = &HA5 OrElse t = &HAD OrElse t = &H22, "varbinary", "nvarchar")
            If b Is Nothing Then Return DBNull.Value
            If tipo = "varbinary" Then Return b
            Return If(t = &HE7 OrElse t = &HEF OrElse t = &H63, Encoding.Unicode.GetString(b), Encoding.GetEncoding(1252).GetString(b))
        End Function

        ' Runs a batch or the statement of an RPC and writes its results, row counts or error.
        Private Sub Lote(w As BinaryWriter, sql As String, vs As Dictionary(Of String, Object), ts As Dictionary(Of String, String), rpc As Boolean)
            Dim fin As Byte = If(rpc, &HFE, &HFD), dentro As Byte = If(rpc, &HFF, &HFD)
            Try
                Dim tr As New TSql(sql, ts)
                Using c As New SqliteCommand(tr.Sql, Db)
                    If vs IsNot Nothing Then
                        For Each kv In vs
                            Dim p = c.CreateParameter()
                            p.ParameterName = kv.Key
                            p.Value = TSql.Convierte(kv.Value, If(tr.Destinos.ContainsKey(kv.Key), tr.Destinos(kv.Key), ""))
                            c.Parameters.Add(p)
                        Next
                    End If
                    Using r = c.ExecuteReader()
                        Do
                            If r.FieldCount = 0 Then Continue Do
                            Dim filas As New List(Of Object())
                            While r.Read()
                                Dim v(r.FieldCount - 1) As Object
                                r.GetValues(v) : filas.Add(v)
                            End While
                            Dim cols = Enumerable.Range(0, r.FieldCount).Select(Function(i) tr.Columna(i, r.FieldCount, r.GetName(i), r.GetDataTypeName(i), filas)).ToList()
                            Resultado(w, cols, filas)
                            Done(w, dentro, &H11, filas.Count, &HC1)
                        Loop While r.NextResult()
                        Done(w, fin, If(r.RecordsAffected >= 0, &H10, 0), Math.Max(r.RecordsAffected, 0))
                    End Using
                End Using
            Catch ex As Exception
                Errores(w, ex) : Done(w, fin, 2, 0)
            End Try
        End Sub

        Private Shared Sub Errores(w As BinaryWriter, ex As Exception)
            Dim m = ex.Message
            If TypeOf ex Is SqliteException Then m = m.Substring(m.IndexOf(vbLf) + 1).Trim()
            w.Write(CByte(&HAA)) : w.Write(CUShort(4 + 1 + 1 + 2 + m.Length * 2 + 1 + 18 + 1 + 4))
            ' Every error carries number 50000, state 1 and class 16; SQL Server sends those of
            ' the actual error.
            w.Write(50000) : w.Write(CByte(1)) : w.Write(CByte(16))
            w.Write(CUShort(m.Length)) : w.Write(Encoding.Unicode.GetBytes(m))
            BVar(w, "SqlServer") : w.Write(CByte(0)) : w.Write(1)
        End Sub

        ' COLMETADATA and ROW tokens; cols holds {name, T-SQL type} for each column.
        Private Shared Sub Resultado(w As BinaryWriter, cols As List(Of String()), filas As List(Of Object()))
            Dim cs(cols.Count - 1) As String, esc(cols.Count - 1) As Integer
            For i = 0 To cols.Count - 1
                cs(i) = TSql.Clase(cols(i)(1))
                esc(i) = TSql.Escala(cols(i)(1))
            Next
            ' Column descriptions come from TSql.Clase rather than declared types: all strings get
            ' one nvarchar description and collation, all binaries one varbinary, decimals
            ' precision 38 and integers 4 bytes, unlike SQL Server, which describes each column as
            ' declared.
            w.Write(CByte(&H81)) : w.Write(CUShort(cols.Count))
            For i = 0 To cols.Count - 1
                w.Write(0) : w.Write(CUShort(1))
                Select Case cs(i)
                    Case "int" : w.Write(New Byte() {&H26, 4})
                    Case "float" : w.Write(New Byte() {&H6D, 8})
                    Case "decimal" : w.Write(New Byte() {&H6A, 17, 38, CByte(esc(i))})
                    Case "bit" : w.Write(New Byte() {&H68, 1})
                    Case "datetime" : w.Write(New Byte() {&H6F, 8})
                    Case "varbinary" : w.Write(New Byte() {&HA5, &HFF, &HFF})
                    Case Else : w.Write(New Byte() {&HE7, &HFF, &HFF}) : w.Write(Collation)
                End Select
                BVar(w, Left(cols(i)(0), 128))
            Next
            For Each f In filas
                w.Write(CByte(&HD1))
                For i = 0 To cols.Count - 1
                    Dim v = f(i)
                    If TypeOf v Is DBNull Then
                        If cs(i) = "nvarchar" OrElse cs(i) = "varbinary" Then w.Write(-1L) Else w.Write(CByte(0))
                        Continue For
                    End If
                    Select Case cs(i)
                        Case "int" : w.Write(CByte(4)) : w.Write(CInt(v))
                        Case "float" : w.Write(CByte(8)) : w.Write(CDbl(v))
                        Case "bit" : w.Write(CByte(1)) : w.Write(CByte(If(CBool(v), 1, 0)))
                        Case "datetime"
                            Dim d = CDate(v)
                            w.Write(CByte(8)) : w.Write((d.Date - New DateTime(1900, 1, 1)).Days) : w.Write(CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3)))
                        Case "decimal"
                            Dim d = Math.Round(CDec(v), esc(i), MidpointRounding.AwayFromZero), b = Decimal.GetBits(Decimal.Truncate(Math.Abs(d) * CDec(Math.Pow(10, esc(i)))))
                            w.Write(CByte(17)) : w.Write(CByte(If(d < 0, 0, 1))) : w.Write(b(0)) : w.Write(b(1)) : w.Write(b(2)) : w.Write(0)
                        Case Else
                            Dim b = If(cs(i) = "varbinary", CType(v, Byte()), Encoding.Unicode.GetBytes(CStr(v)))
                            w.Write(CLng(b.Length))
                            If b.Length > 0 Then w.Write(b.Length) : w.Write(b)
                            w.Write(0)
                    End Select
                Next
            Next
        End Sub
    End Class
End Namespace
