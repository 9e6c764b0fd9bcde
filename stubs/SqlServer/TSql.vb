' Stand-in for SQL Server: turns the T-SQL that ZenlaLix sends into SQLite SQL, and knows the
' T-SQL type of each column so that values are converted and sent back as SQL Server would.
Imports System.Globalization
Imports System.Linq
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace SqlServer
    Friend Class TSql
        ' Column name -> T-SQL type, and table -> types of its columns in order (from the database).
        Public Shared ColType As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public Shared TableCols As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
        Public Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Public Const Canon As String = "yyyy-MM-dd HH:mm:ss"   ' how datetime values are stored
        Private Shared ReadOnly Lexer As New Regex("--[^\n]*|'(?:[^']|'')*'|\[[^\]]*\]|@@?\w+|\d+(?:\.\d+)?|[\p{L}_#][\w#$]*|<=|>=|<>|!=|\S")

        Public Sql As String
        ' Parameter -> type of the column it is written into or compared with.
        Public Destinos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly Tk As List(Of String)
        Private ReadOnly Ps As Dictionary(Of String, String)
        Private ReadOnly Valores As New Dictionary(Of Integer, String)
        Private Items, Fines As List(Of Integer)
        Private ReadOnly Crear As Boolean

        Sub New(texto As String, tiposParam As Dictionary(Of String, String))
            Ps = If(tiposParam, New Dictionary(Of String, String))
            Tk = (From m As Match In Lexer.Matches(texto) Where Not m.Value.StartsWith("--") Select m.Value).ToList()
            Crear = Tk.Count > 0 AndAlso Up(0) = "CREATE"
            For i = 0 To Tk.Count - 3
                ' INSERT INTO t VALUES(...): each value takes the type of the column at its position
                If Up(i) <> "INSERT" Then Continue For
                Dim j = If(Up(i + 1) = "INTO", i + 2, i + 1), pos = 0, d = 0
                If Up(j + 1) <> "VALUES" OrElse Not TableCols.ContainsKey(Nombre(Tk(j))) Then Continue For
                Dim cols = TableCols(Nombre(Tk(j)))
                For k = j + 2 To Tk.Count - 1
                    If Tk(k) = "(" Then
                        d += 1 : If d = 1 Then pos = 0
                    ElseIf Tk(k) = ")" Then
                        d -= 1 : If d = 0 AndAlso Nx(k) <> "," Then Exit For
                    ElseIf Tk(k) = "," AndAlso d = 1 Then
                        pos += 1
                    ElseIf d >= 1 AndAlso pos < cols.Count Then
                        Valores(k) = cols(pos)
                    End If
                Next
            Next
            ' The first select list names and types the result columns.
            Dim s = Tk.FindIndex(Function(x) x.ToUpperInvariant() = "SELECT")
            If s >= 0 Then
                Items = New List(Of Integer) From {s + 1} : Fines = New List(Of Integer)
                Dim k = s + 1, d = 0
                While k < Tk.Count AndAlso d >= 0 AndAlso Not (d = 0 AndAlso (Up(k) = "FROM" OrElse Tk(k) = ";"))
                    If Tk(k) = "(" Then d += 1
                    If Tk(k) = ")" Then d -= 1
                    If d = 0 AndAlso Tk(k) = "," Then Fines.Add(k) : Items.Add(k + 1)
                    If Tk(k) = "*" AndAlso (k = Items.Last() OrElse Tk(k - 1) = ".") Then Items = Nothing : Exit While
                    k += 1
                End While
                If Items IsNot Nothing Then Fines.Add(k)
            End If
            Sql = Tr(0, Tk.Count)
            ' a table keeps its rows in primary key order, as a clustered index does
            If Crear AndAlso Tk.Exists(Function(x) x.ToUpperInvariant() = "PRIMARY") Then Sql &= " WITHOUT ROWID"
        End Sub

        Private Function Up(i As Integer) As String
            Return If(i < Tk.Count, Tk(i).ToUpperInvariant(), "")
        End Function

        Private Function Nx(i As Integer) As String
            Return If(i + 1 < Tk.Count, Tk(i + 1), "")
        End Function

        Private Shared Function Nombre(t As String) As String
            Return t.Trim("["c, "]"c)
        End Function

        Private Shared Function EsIdent(t As String) As Boolean
            Return t <> "" AndAlso (Char.IsLetter(t(0)) OrElse t(0) = "_"c OrElse t(0) = "["c)
        End Function

        Private Function Cierra(i As Integer) As Integer
            Dim d = 0
            For k = i To Tk.Count - 1
                If Tk(k) = "(" Then d += 1
                If Tk(k) = ")" Then d -= 1 : If d = 0 Then Return k
            Next
            Return Tk.Count - 1
        End Function

        Private Function Coma(a As Integer, b As Integer) As Integer
            Dim d = 0
            For k = a To b - 1
                If Tk(k) = "(" Then d += 1
                If Tk(k) = ")" Then d -= 1
                If d = 0 AndAlso Tk(k) = "," Then Return k
            Next
            Return b
        End Function

        ' First token of the operand that ends at token j.
        Private Function Inicio(j As Integer) As Integer
            If Tk(j) = ")" Then
                Dim d = 0
                For k = j To 0 Step -1
                    If Tk(k) = ")" Then d += 1
                    If Tk(k) = "(" Then d -= 1 : If d = 0 Then j = k : Exit For
                Next
                If j > 0 AndAlso EsIdent(Tk(j - 1)) Then j -= 1
            ElseIf j > 1 AndAlso Tk(j - 1) = "." Then
                j -= 2
            End If
            Return j
        End Function

        ' T-SQL type of the expression starting at token i (up to fin): its first typed token decides.
        Private Function ExprType(i As Integer, Optional fin As Integer = Integer.MaxValue) As String
            While i >= 0 AndAlso i < Math.Min(fin, Tk.Count)
                Dim t = Tk(i), u = t.ToUpperInvariant()
                If t(0) = "'"c Then Return "nvarchar"
                If Char.IsDigit(t(0)) Then Return If(t.Contains("."), "decimal(38," & (t.Length - t.IndexOf("."c) - 1) & ")", "int")
                If t(0) = "@"c Then Return If(Ps.ContainsKey(t), Ps(t), "")
                If EsIdent(t) Then
                    If Nx(i) = "(" Then
                        Select Case u
                            Case "LEN", "COUNT", "YEAR", "MONTH", "DAY" : Return "int"
                            Case "GETDATE" : Return "datetime"
                            ' CONVERT is typed as nvarchar whatever its first argument names,
                            ' while SQL Server gives the result the target type written there.
                            Case "CONVERT" : Return "nvarchar"
                        End Select
                    ElseIf u = "CASE" Then
                        ' the branch type of highest precedence, as SQL Server types a CASE
                        Dim mejor = "", d = 0
                        For k = i + 1 To Tk.Count - 1
                            If Up(k) = "CASE" Then d += 1
                            If Up(k) = "END" Then d -= 1 : If d < 0 Then Exit For
                            If d = 0 AndAlso (Up(k) = "THEN" OrElse Up(k) = "ELSE") AndAlso Rango(ExprType(k + 1)) > Rango(mejor) Then mejor = ExprType(k + 1)
                        Next
                        Return mejor
                    ElseIf Nx(i) <> "." AndAlso ColType.ContainsKey(Nombre(t)) Then
                        Return ColType(Nombre(t))
                    End If
                End If
                i += 1
            End While
            Return ""
        End Function

        ' Type of the column that the literal or parameter at token i is written into or compared with.
        Private Function Destino(i As Integer) As String
            If Valores.ContainsKey(i) Then Return Valores(i)
            Select Case If(i > 0, Tk(i - 1), "")
                Case "=", "<", ">", "<=", ">=", "<>", "!="
                    If i >= 2 AndAlso (EsIdent(Tk(i - 2)) OrElse Tk(i - 2) = ")") Then Return ExprType(Inicio(i - 2))
            End Select
            Return ""
        End Function

        Private Function Tr(a As Integer, b As Integer) As String
            Dim o As New StringBuilder, i = a
            While i < b
                Dim t = Tk(i), u = t.ToUpperInvariant(), s = t
                If (u = "YEAR" OrElse u = "MONTH") AndAlso Nx(i) = "(" Then
                    Dim e = Cierra(i + 1)
                    s = "CAST(strftime('" & If(u = "YEAR", "%Y", "%m") & "'," & Tr(i + 2, e) & ") AS INTEGER)" : i = e
                ElseIf u = "CONVERT" AndAlso Nx(i) = "(" Then
                    ' CONVERT(type, expr, 108): the time of day
                    Dim e = Cierra(i + 1), c1 = Coma(i + 2, e)
                    ' The target type and the style number are both ignored here, so every CONVERT
                    ' yields the HH:MM:SS time of day, while SQL Server formats by the style given
                    ' (108 is only one of them).
                    s = "strftime('%H:%M:%S'," & Tr(c1 + 1, Coma(c1 + 1, e)) & ")" : i = e
                ElseIf u = "GETDATE" AndAlso Nx(i) = "(" Then
                    ' SQLite's datetime() keeps whole seconds only, while SQL Server's GETDATE
                    ' also returns milliseconds.
                    s = "datetime('now','localtime')" : i += 2
                ElseIf u = "WITH" AndAlso Nx(i) = "(" Then
                    ' a table hint: BEGIN IMMEDIATE already holds the write lock for the whole transaction
                    s = "" : i = Cierra(i + 1)
                ElseIf u = "ISNULL" Then
                    s = "IFNULL"
                ElseIf u = "LEN" Then
                    ' SQLite's LENGTH counts trailing spaces, while SQL Server's LEN leaves them
                    ' out, so 'ab  ' gives 4 here and 2 there.
                    s = "LENGTH"
                ElseIf t = "(" AndAlso Up(i + 1) = "MAX" AndAlso Up(i + 2) = ")" Then
                    s = "" : i += 2
                ElseIf t = "+" AndAlso (Kind(ExprType(Inicio(i - 1))) = "S"c OrElse Kind(ExprType(i + 1)) = "S"c) Then
                    s = "||"
                ElseIf Crear AndAlso EsIdent(t) AndAlso i > 0 AndAlso EsIdent(Tk(i - 1)) AndAlso Kind(t) = "S"c Then
                    ' text columns compare and sort without regard to case, as SQL Server's default collation
                    Dim e = If(Nx(i) = "(", Cierra(i + 1), i)
                    ' SQLite's NOCASE folds only ASCII letters, so 'É' and 'é' still differ here,
                    ' while SQL Server's case-insensitive collations fold every letter.
                    s = t & Tr(i + 1, e + 1) & " COLLATE NOCASE" : i = e
                ElseIf t(0) = "'"c AndAlso Kind(Destino(i)) = "D"c Then
                    s = "'" & CStr(Convierte(t.Substring(1, t.Length - 2).Replace("''", "'"), "datetime")) & "'"
                ElseIf t(0) = "@"c AndAlso Destino(i) <> "" Then
                    Destinos(t) = Destino(i)
                End If
                If o.Length > 0 AndAlso s <> "" AndAlso "(.".IndexOf(o(o.Length - 1)) < 0 AndAlso "(),.".IndexOf(s(0)) < 0 Then o.Append(" "c)
                o.Append(s)
                i += 1
            End While
            Return o.ToString()
        End Function

        Private Shared Function Rango(t As String) As Integer
            Return Array.IndexOf({"nvarchar", "bit", "int", "decimal", "float", "datetime"}, Clase(t))
        End Function

        ' S text, D date, B binary, N number, ? unknown.
        Public Shared Function Kind(t As String) As Char
            t = t.ToLowerInvariant()
            If t = "" Then Return "?"c
            If Regex.IsMatch(t, "^(n?(var)?char|n?text)\b") Then Return "S"c
            If t.StartsWith("date") OrElse t.StartsWith("smalldate") Then Return "D"c
            If Regex.IsMatch(t, "^(var)?binary\b") OrElse t = "image" Then Return "B"c
            Return "N"c
        End Function

        ' The type a result column is sent as: int, float, decimal, bit, datetime, nvarchar, varbinary.
        Public Shared Function Clase(t As String) As String
            t = t.ToLowerInvariant()
            Select Case Kind(t)
                Case "S"c : Return "nvarchar"
                Case "D"c : Return "datetime"
                Case "B"c : Return "varbinary"
                Case "N"c
                    If t.StartsWith("bit") Then Return "bit"
                    ' bigint, smallint and tinyint all become int here, while SQL Server sends
                    ' bigint as a 64-bit value; a bigint value too large for Int32 makes Valor
                    ' throw, so Columna falls back to nvarchar.
                    If t.Contains("int") Then Return "int"
                    If t.StartsWith("dec") OrElse t.StartsWith("num") OrElse t.Contains("money") Then Return "decimal"
                    Return "float"
            End Select
            Return ""
        End Function

        Public Shared Function Escala(t As String) As Integer
            Return CInt("0" & Regex.Match(t, ",\s*(\d+)").Groups(1).Value)
        End Function

        ' Converts a parameter or literal value for the column type d, as SQL Server converts it.
        Public Shared Function Convierte(v As Object, d As String) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            Dim k = Kind(d), c = Clase(d)
            If TypeOf v Is String AndAlso (k = "D"c OrElse k = "N"c) Then
                Dim s = CStr(v).Trim(), x As Double, f As DateTime
                If k = "D"c Then
                    If s = "" Then
                        f = New DateTime(1900, 1, 1)
                    ElseIf Not DateTime.TryParseExact(s, {"yyyyMMdd", "yyyyMMdd HH:mm:ss", Canon, "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss"}, Inv, DateTimeStyles.None, f) AndAlso Not DateTime.TryParse(s, Inv, DateTimeStyles.None, f) Then
                        Throw New Exception("Conversion failed when converting date and/or time from character string.")
                    End If
                    v = f
                ElseIf c = "bit" AndAlso (s.ToLowerInvariant() = "true" OrElse s.ToLowerInvariant() = "false") Then
                    v = s.ToLowerInvariant() = "true"
                ElseIf s = "" AndAlso c <> "decimal" Then
                    v = 0L
                ElseIf Double.TryParse(s, NumberStyles.Float, Inv, x) AndAlso (c = "float" OrElse c = "decimal" OrElse x = Math.Floor(x)) Then
                    v = x
                Else
                    Throw New Exception("Error converting data type nvarchar to " & d & ".")
                End If
            End If
            ' Canon has no fractional part, so milliseconds are dropped, while a SQL Server
            ' datetime keeps them to about 3 ms.
            If TypeOf v Is DateTime Then Return CDate(v).ToString(Canon, Inv)
            If c = "decimal" AndAlso (TypeOf v Is Double OrElse TypeOf v Is Decimal) Then v = Math.Round(CDec(v), Escala(d), MidpointRounding.AwayFromZero)
            If TypeOf v Is Decimal Then Return CDbl(v)
            If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
            If c = "int" AndAlso TypeOf v Is Double Then Return CLng(v)
            Return v
        End Function

        ' Name and T-SQL type of result column i: names of unnamed expressions are empty, as in SQL Server.
        Public Function Columna(i As Integer, n As Integer, nombre As String, decl As String, filas As List(Of Object())) As String()
            Dim t = decl
            If Items IsNot Nothing AndAlso Items.Count = n Then
                Dim a = Items(i), b = Fines(i)
                If Not (b - a = 1 OrElse (b - a = 3 AndAlso Tk(a + 1) = ".") OrElse (b - a > 2 AndAlso Up(b - 2) = "AS")) Then nombre = ""
                If t = "" Then t = ExprType(a, b)
            End If
            If Clase(t) = "" Then
                ' unknown: the values decide
                t = ""
                For Each f In filas
                    Dim v = f(i)
                    If TypeOf v Is DBNull Then Continue For
                    Dim k = If(TypeOf v Is Long OrElse TypeOf v Is Integer, "int", If(TypeOf v Is Double OrElse TypeOf v Is Decimal, "float",
                            If(TypeOf v Is Byte(), "varbinary", If(TypeOf v Is DateTime, "datetime", If(TypeOf v Is Boolean, "bit", "nvarchar")))))
                    t = If(t = "" OrElse t = k, k, If((t & k).Replace("int", "").Replace("float", "") = "", "float", "nvarchar"))
                Next
                If t = "" Then t = "nvarchar"
            End If
            Try
                For Each f In filas
                    f(i) = Valor(f(i), Clase(t))
                Next
            Catch ex As Exception
                t = "nvarchar"
                For Each f In filas
                    f(i) = Valor(f(i), t)
                Next
            End Try
            Return {nombre, t}
        End Function

        ' A value read from SQLite as the .NET type of the TDS type it is sent as.
        Private Shared Function Valor(v As Object, c As String) As Object
            If TypeOf v Is DBNull Then Return v
            Select Case c
                Case "int" : Return Convert.ToInt32(v, Inv)
                Case "float" : Return Convert.ToDouble(v, Inv)
                Case "decimal" : Return Convert.ToDecimal(v, Inv)
                Case "bit" : Return Convert.ToBoolean(v, Inv)
                Case "datetime" : Return If(TypeOf v Is DateTime, v, DateTime.ParseExact(CStr(v), Canon, Inv))
                Case "varbinary" : Return CType(v, Byte())
            End Select
            Return If(TypeOf v Is DateTime, CDate(v).ToString(Canon, Inv), Convert.ToString(v, Inv))
        End Function

        ' Statements of a script, split at the semicolons outside literals and comments.
        Public Shared Function Sentencias(texto As String) As List(Of String)
            Dim l As New List(Of String), ini = 0
            For Each m As Match In Lexer.Matches(texto)
                If m.Value = ";" Then l.Add(texto.Substring(ini, m.Index - ini)) : ini = m.Index + 1
            Next
            l.Add(texto.Substring(ini))
            Return l
        End Function

        Public Shared Sub LeeEsquema(db As SqliteConnection)
            ColType.Clear() : TableCols.Clear()
            Dim tablas As New List(Of String)
            Using c As New SqliteCommand("SELECT name FROM sqlite_master WHERE type = 'table'", db), r = c.ExecuteReader()
                While r.Read() : tablas.Add(r.GetString(0)) : End While
            End Using
            For Each t In tablas
                TableCols(t) = New List(Of String)
                Using c As New SqliteCommand("PRAGMA table_info([" & t & "])", db), r = c.ExecuteReader()
                    While r.Read()
                        TableCols(t).Add(r.GetString(2))
                        If Not ColType.ContainsKey(r.GetString(1)) Then ColType(r.GetString(1)) = r.GetString(2)
                    End While
                End Using
            Next
        End Sub
    End Class
End Namespace
