Imports System.Data.SqlClient
Imports System.IO
Imports ZenlaLix

''' <summary>
''' The tests' own rows in the database ant of the SQL Server stand-in (README.md), and the server
''' setting that a login leaves behind.
''' </summary>
Module Datos
    ''' <summary>
    ''' The ZENLALIX_SQL environment variable wins. When it is unset, GetEnvironmentVariable returns
    ''' Nothing and If falls back to the address in the string. Prepara and the login tests copy
    ''' this value into the program's own server settings, so the program and the tests reach the
    ''' same database.
    ''' </summary>
    Public ReadOnly Servidor As String = If(Environment.GetEnvironmentVariable("ZENLALIX_SQL"), "127.0.0.1,14330")
    ''' <summary>
    ''' The certificate and key files are looked up in the Data folder beside the test assembly.
    ''' Prepara stores paths built from this folder in the signing row.
    ''' </summary>
    Public ReadOnly Dir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data")
    ''' <summary>
    ''' The trailing slash lets callers append subfolders by plain concatenation, as GuardaYTimbra
    ''' does with "XML/..." and "PDF/...".
    ''' </summary>
    Public ReadOnly Salida As String = Path.Combine(Path.GetTempPath(), "zl-recibos") & "/"

    ''' <summary>
    ''' Each call opens a fresh connection to catalog ant, which the caller must dispose. Scalar
    ''' does this with Using, so no connection outlives a statement.
    ''' </summary>
    Function Conexion() As SqlConnection
        Dim c As New SqlConnection("data source=" & Servidor & ";initial catalog=ant;user id=ant;password=pruebas")
        c.Open()
        Return c
    End Function

    Function Scalar(sql As String, ParamArray valores As Object()) As Object
        Using c = Conexion(), cmd As New SqlCommand(sql, c)
            For i = 0 To valores.Length - 1
                ' A Nothing value is sent as DBNull so that a NULL can be written. The parameter
                ' type is inferred from each value's .NET type.
                cmd.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Runs a statement only for its effect and discards the scalar result; each call uses its own
    ''' connection.
    ''' </summary>
    Sub Exec(sql As String, ParamArray valores As Object())
        Scalar(sql, valores)
    End Sub

    ''' <summary>Empties the company's tables and puts in the rows of one company with its catalogs.</summary>
    Sub Prepara()
        ' The program's module-level server and user are set before any form is created, so every
        ' form a test opens reads this database as admin.
        modZenlaLix.strServidor = Servidor
        modZenlaLix.strUsrId = "admin"
        ' Only rows are deleted; the tables themselves must already exist in ant. Every table the
        ' tests touch is emptied, so each test starts from the same rows whatever earlier tests
        ' wrote.
        For Each t In {"usuario", "razon_social", "informacion_documento_fiscal_domiciliofiscal", "sucursal", "tipo_documento",
                       "tipo_documento_ide", "tipo_documento_directorio", "impresora", "cuenta_bancaria", "nomina_tipo_percepcion",
                       "nomina_tipo_deduccion", "nomina_empleado", "nomina_recibo", "nomina_recibo_desglose", "documento_codigo_bd"}
            Exec("DELETE FROM " & t)
        Next
        ' Two users share a password, but the second is stored with the flag False, and LoginTests
        ' expects that user to be refused like a wrong password.
        Exec("INSERT INTO usuario VALUES (@p0, @p1, @p2)", "admin", "secreto", True)
        Exec("INSERT INTO usuario VALUES (@p0, @p1, @p2)", "baja", "secreto", False)
        Exec("INSERT INTO razon_social VALUES (1, @p0, @p1)", "AAA-010101 AAA", "Empresa de Pruebas SA")
        Exec("INSERT INTO informacion_documento_fiscal_domiciliofiscal VALUES (1, @p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10)",
             "B5510768108", "Reforma", "100", "", "Centro", "Ciudad de México", "Cuauhtémoc", "DF", "México", "06000", "Régimen general")
        Exec("INSERT INTO sucursal VALUES ('1', @p0)", "Matriz")
        Exec("INSERT INTO tipo_documento VALUES ('NOM', '1', @p0, 6, 1, 1, 0, 1)", "Recibo de nómina")
        Exec("INSERT INTO tipo_documento VALUES ('FAC', '1', @p0, 1, 1, 1, 0, 1)", "Factura")
        ' The signing data of the NOM type: the certificate goes in both as base64 of the file's
        ' bytes and as a path, next to the key's path. Tests later blank tipdocide_nocertificado
        ' or change tipdocide_password_clave in this row to make saving or cancelling fail.
        Exec("INSERT INTO tipo_documento_ide VALUES ('NOM', 'A', 'EGRESO', 'ReciboNomina', @p0, @p1, @p2, @p3, @p4, @p5, 1)",
             "30001000000300023708", Convert.ToBase64String(File.ReadAllBytes(Path.Combine(Dir, "csd.cer"))),
             Path.Combine(Dir, "csd.cer"), Path.Combine(Dir, "csd.key"), "a0123456789", "20001000000100005761")
        ' The output folder is keyed by this machine's name and points at Salida.
        Exec("INSERT INTO tipo_documento_directorio VALUES ('NOM', @p0, @p1)", My.Computer.Name, Salida)
        ' The receipt tests select this account as "012-1234567890". Its CLABE ends in 7891, which
        ' the stamped XML carries as NumCtaPago="7891".
        Exec("INSERT INTO cuenta_bancaria VALUES ('1234567890', '012', 'BANCO', '012180001234567891')")
        ' One earning and one deduction type; the receipt grid offers them as "P - Sueldos" and "D
        ' - ISR".
        Exec("INSERT INTO nomina_tipo_percepcion VALUES ('001', 'P001', 'Sueldos')")
        Exec("INSERT INTO nomina_tipo_deduccion VALUES ('002', 'D002', 'ISR')")
        ' Employee 1 is active and employee 2 is not; the receipt form's employee list holds a
        ' single item.
        Empleado(1, "Ana López", True)
        Empleado(2, "Beto Ruiz", False)
        ' The concept map is cleared and reloaded so it reflects the catalogs just inserted, not
        ' those of an earlier test.
        modZenlaLix.mapConceptos.Clear()
        modZenlaLix.ObtieneConceptos()
    End Sub

    ''' <summary>A receipt of employee 1 with an earnings line (1000 + 200) and a deduction line (150).</summary>
    Sub Recibo(folio As Integer, vigente As Boolean, uuid As String, emision As Date)
        ' @p1, the emission date, fills three date columns. The concept is "Quincena " plus the
        ' folio, so folio 2 reads "Quincena 2".
        Exec("INSERT INTO nomina_recibo VALUES ('NOM', @p0, @p1, '10:00:00', 1, @p1, @p1, 15, @p2, '1234567890', '', '', '', @p3, '', " &
             "'admin', '', NULL, NULL, @p4, 0, 0, 100, '')", folio, emision, "Quincena " & folio, uuid, vigente)
        ' An earning of 1000 + 200 leaves 1200 in the last column.
        Exec("INSERT INTO nomina_recibo_desglose VALUES ('NOM', @p0, 1, '001', '', 'Sueldo', 1000, 200, 1200)", folio)
        ' The deduction of 150 brings the running net to 1200 − 150 = 1050, which the list shows
        ' as $1,050.00.
        Exec("INSERT INTO nomina_recibo_desglose VALUES ('NOM', @p0, 2, '', '002', 'Impuesto', 150, 0, 1050)", folio)
    End Sub

    Sub Empleado(id As Integer, nombre As String, activo As Boolean)
        ' @p1 is id + 14 as text, so employee 1 gets "15". Apart from id, name and the active flag
        ' @p3, every employee gets the same fixed data.
        Exec("INSERT INTO nomina_empleado VALUES (@p0, @p1, @p2, 'LOAA800101XX1', 'LOAA800101MDFPNN01', 'Pino', '5', '', 'Roma', " &
             "'Cuauhtémoc', '06700', 'México', 'DF', 'México', 'ana@example.com', 2, '12345678901', 'Ventas', '20200106', 52, " &
             "'Cajera', 'Base', 'Diurna', 'Quincenal', 300, 1, 315.5, @p3)", id, CStr(id + 14), nombre, activo)
    End Sub
End Module
