Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports CryptoSysPKI
Imports System.ServiceModel
Imports System.Net.Security
Imports System.Xml.Schema
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Partial Public Class frmReciboNomina
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the payroll receipt on the form and turns it into a stamped electronic invoice. It
    ''' checks the input, then inserts the receipt and its detail rows in one transaction. It writes
    ''' a CFDI 3.2 XML with a nomina 1.1 complement while building the matching original string,
    ''' signs that string, and sends the file zipped to the stamping web service. It then stores the
    ''' returned stamp data and a QR image, advances the folio, commits, exports a PDF and
    ''' optionally prints it.
    ''' </summary>
    Private Sub Guardar()
        ' The concept is the only free-text field checked up front; it also becomes the
        ' descripcion of the single cfdi:Concepto and one field of the original string.
        If txtConcepto.Text.Length = 0 Then
            MessageBox.Show("Necesito capturar el concepto del recibo.", "Falta Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtConcepto.Focus()
            Exit Sub
        End If
        ' A non-numeric ISR and an ISR of exactly 0 lead to the same Yes/No question. No returns
        ' focus to the field and stops. Yes lets the save go on with the text as typed.
        If IsNumeric(txtIsrRetenido.Text) = False Then
            If MessageBox.Show("No ha indicado el importe del ISR retenido, quiere continuar?", "ISR RETENIDO", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                txtIsrRetenido.Focus()
                Exit Sub
            End If
        Else
            ' CDec is reached only after IsNumeric has accepted the text, so the conversion here
            ' does not throw on letters.
            If CDec(txtIsrRetenido.Text) = 0 Then
                If MessageBox.Show("No ha indicado el importe del ISR retenido, quiere continuar?", "ISR RETENIDO", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    txtIsrRetenido.Focus()
                    Exit Sub
                End If
            End If
        End If
        ' Row 0 of fgDes is the header row, so a count of 1 means the grid holds no movement rows
        ' at all.
        If fgDes.Rows.Count = 1 Then
            MessageBox.Show("Necesita capturar al menos un movimiento.", "Falta Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' A tax left without an amount counts as 0, in the receipt's row and in its XML alike.
        If IsNumeric(txtIvaTrasladado.Text) = False Then txtIvaTrasladado.Text = "0"
        If IsNumeric(txtIvaRetenido.Text) = False Then txtIvaRetenido.Text = "0"
        If IsNumeric(txtIsrRetenido.Text) = False Then txtIsrRetenido.Text = "0"
        ' BeginTransaction fails on a closed connection, so DbConn must hand back an open one. A
        ' Nothing result skips everything and the method ends with no message and nothing saved.
        Dim Cnn As SqlConnection = DbConn()
        If Cnn IsNot Nothing Then
            Dim Trans As SqlTransaction
            ' Every statement below, from the folio read to the folio increment, shares this one
            ' transaction. Any rollback therefore discards the receipt row, its detail rows, the
            ' stamp data and the QR row together.
            Trans = Cnn.BeginTransaction
            Dim Cmd As SqlCommand = New SqlCommand
            Cmd.Connection = Cnn
            Cmd.Transaction = Trans
            ' A timeout of 0 lets each statement on this command wait without a time limit.
            Cmd.CommandTimeout = 0
            ' @tipdoc_id is added once and reused by nearly every later query on this same
            ' command. The & "" turns a Nothing selection into an empty string instead of a
            ' missing value.
            Cmd.Parameters.AddWithValue("@tipdoc_id", cmbTipoDocumento.SelectedValue & "")
            Dim Sql As String = ""
            Dim RdrAux As SqlDataReader
            Dim Hora As String = ""
            Dim existe_percepcion As Boolean = False
            Dim existe_deduccion As Boolean = False
            ' The next folio is read here but only incremented near the end, inside the same
            ' transaction. A failed save therefore leaves the counter as it was, and the next
            ' attempt reuses the same number and the same TempXML file names.
            Sql = "SELECT "
            Sql &= "tipdoc_folio "
            Sql &= "FROM "
            Sql &= "tipo_documento "
            Sql &= "WHERE "
            Sql &= "tipdoc_id = @tipdoc_id"
            Cmd.CommandText = Sql
            ' dblFolio is form-level state, not a local. It is set here, used to name files and
            ' rows throughout, and reset to 0 by the failure branches that roll back.
            Try
                dblFolio = Cmd.ExecuteScalar
            Catch ex As Exception
                ' Each failure branch rolls back, closes the connection and clears dblFolio before
                ' showing the message, so the form is left with no half-saved receipt.
                Trans.Rollback()
                Cnn.Close()
                dblFolio = 0
                MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            ' A folio of 0 or less, which includes a missing type row, skips all the work. The
            ' matching Else only closes the connection.
            If dblFolio > 0 Then
                ' Style 108 returns the server clock as hh:mi:ss, for example "14:05:09". The same
                ' Hora text goes into the receipt row, the fecha attribute and the original
                ' string, so all three agree.
                Sql = "SELECT CONVERT([varchar](10),getdate(),(108))"
                Cmd.CommandText = Sql
                Try
                    Hora = Cmd.ExecuteScalar()
                Catch ex As Exception
                    Trans.Rollback()
                    Cnn.Close()
                    dblFolio = 0
                    MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                ' The INSERT names no columns, so the values below must follow the column order of
                ' nomina_recibo exactly. Dates go in as yyyyMMdd literals, and the empty strings
                ' and NULLs fill columns this save does not set.
                Sql = "INSERT INTO nomina_recibo "
                Sql &= "VALUES("
                Sql &= "@tipdoc_id"
                Sql &= "," & CType(dblFolio, String)
                Sql &= ",'" & Format(dtFechaCaptura.Value, "yyyyMMdd") & "'"
                Sql &= ",'" & Hora & "'"
                Sql &= ",@nemp_id"
                Sql &= ",'" & Format(dtFechaIniPago.Value, "yyyyMMdd") & "'"
                Sql &= ",'" & Format(dtFechaFinPago.Value, "yyyyMMdd") & "'"
                Sql &= ",@dias_pagados"
                Sql &= ",@concepto"
                Sql &= ",@banco"
                Sql &= ",''"
                Sql &= ",''"
                Sql &= ",''"
                Sql &= ",''"
                Sql &= ",''"
                Sql &= ",@usr_id"
                Sql &= ",''"
                Sql &= ",NULL"
                Sql &= ",NULL"
                Sql &= ",1"
                ' Each tax amount is converted with CType to Decimal and concatenated into the
                ' statement as a literal rather than passed as a parameter.
                If IsNumeric(txtIvaTrasladado.Text) Then
                    Sql &= "," & CType(txtIvaTrasladado.Text, Decimal)
                Else
                    Sql &= ",0"
                End If
                If IsNumeric(txtIvaRetenido.Text) Then
                    Sql &= "," & CType(txtIvaRetenido.Text, Decimal)
                Else
                    Sql &= ",0"
                End If
                If IsNumeric(txtIsrRetenido.Text) Then
                    Sql &= "," & CType(txtIsrRetenido.Text, Decimal)
                Else
                    Sql &= ",0"
                End If
                ' The last column holds the text NumeroALetra returns for the total to pay; the
                ' closing parenthesis of VALUES is appended with it.
                Sql &= ",'" & NumeroALetra(txtTotalPagar.Text, 1) & "')"
                Cmd.CommandText = Sql
                ' These parameters are added only after the statement text is complete. @nemp_id
                ' stays on the command and is reused later to read the employee for cfdi:Receptor.
                Cmd.Parameters.AddWithValue("@nemp_id", cmbEmpleado.SelectedValue)
                Cmd.Parameters.AddWithValue("@dias_pagados", txtDiasPagados.Text)
                Cmd.Parameters.AddWithValue("@concepto", txtConcepto.Text)
                ' Only the part after the first dash of the bank value is stored; "002-XYZ" stores
                ' "XYZ". The Banco attribute of the complement later takes the part before the
                ' dash, "002". With no dash, InStr gives 0 and the whole value is stored.
                Cmd.Parameters.AddWithValue("@banco", Mid(CStr(cmbBanco.SelectedValue), InStr(cmbBanco.SelectedValue, "-") + 1) & "")
                Cmd.Parameters.AddWithValue("@usr_id", strUsrId & "")
                Try
                    Cmd.ExecuteScalar()
                Catch ex As Exception
                    Trans.Rollback()
                    Cnn.Close()
                    dblFolio = 0
                    MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                Dim i As Integer = 0
                Dim linea As Integer = 0
                ' @clave and @concepto_desglose are added once with empty values, and only their
                ' Value changes per row. The command therefore carries one parameter of each name
                ' across all detail inserts.
                Cmd.Parameters.AddWithValue("@clave", "")
                Cmd.Parameters.AddWithValue("@concepto_desglose", "")
                ' linea counts only rows that have a value in column 0, so stored line numbers
                ' stay consecutive (1, 2, 3…) even when blank grid rows are skipped.
                For i = 1 To fgDes.Rows.Count - 1
                    If IsNothing(fgDes.GetData(i, 0)) = False Then
                        linea = linea + 1
                        Sql = "INSERT INTO nomina_recibo_desglose "
                        Sql &= "VALUES("
                        Sql &= "@tipdoc_id"
                        Sql &= "," & CType(dblFolio, String)
                        Sql &= "," & CType(linea, String)
                        ' The first displayed character of column 0 decides the kind: "P" is a
                        ' perception and any other value is stored as a deduction. The key is the
                        ' raw text between the first character and the dash. For "P001-017", InStr
                        ' gives 5 and Mid(…, 2, 3) yields "001".
                        If Mid(fgDes.GetDataDisplay(i, 0), 1, 1) = "P" Then
                            existe_percepcion = True
                            Cmd.Parameters("@clave").Value = Mid(fgDes.GetData(i, 0), 2, InStr(fgDes.GetData(i, 0), "-") - 2)
                            Sql &= ",@clave"
                            ' Perception rows put the key in the first key column and leave the
                            ' second empty. Deduction rows do the reverse, so each key lands in
                            ' the column for its kind.
                            Sql &= ",''"
                            Cmd.Parameters("@concepto_desglose").Value = fgDes.GetData(i, 1) & ""
                            Sql &= ",@concepto_desglose"
                            ' Perception amounts come from grid columns 2 and 3, and deductions
                            ' from 4 and 5. Column 6 is written for both. All of them are
                            ' concatenated as literals.
                            Sql &= "," & fgDes.GetData(i, 2)
                            Sql &= "," & fgDes.GetData(i, 3)
                            Sql &= "," & fgDes.GetData(i, 6) & ")"
                        Else
                            ' Setting existe_deduccion here later decides whether the
                            ' nomina:Deducciones element is written at all.
                            existe_deduccion = True
                            Sql &= ",''"
                            Cmd.Parameters("@clave").Value = Mid(fgDes.GetData(i, 0), 2, InStr(fgDes.GetData(i, 0), "-") - 2)
                            Sql &= ",@clave"
                            Cmd.Parameters("@concepto_desglose").Value = fgDes.GetData(i, 1) & ""
                            Sql &= ",@concepto_desglose"
                            Sql &= "," & fgDes.GetData(i, 4)
                            Sql &= "," & fgDes.GetData(i, 5)
                            Sql &= "," & fgDes.GetData(i, 6) & ")"
                        End If
                        Cmd.CommandText = Sql
                        Try
                            Cmd.ExecuteScalar()
                        Catch ex As Exception
                            Trans.Rollback()
                            Cnn.Close()
                            dblFolio = 0
                            MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End Try
                    End If
                Next
                ' The machine name is the key for the printer lookup and for the output directory
                ' lookup below. Each PC therefore needs its own rows in impresora and
                ' tipo_documento_directorio.
                Dim NombreEquipo As String = My.Computer.Name
                Dim EsTest As Boolean = False
                Dim Imprime As Boolean = False
                Dim numcopias As Integer = 1
                Dim nomimp As String = ""
                Cmd.Parameters.AddWithValue("@pc", NombreEquipo)
                Sql = "SELECT "
                Sql &= "tipdoc_imprime_digital "
                Sql &= "FROM "
                Sql &= "tipo_documento "
                Sql &= "WHERE "
                Sql &= "tipdoc_id = @tipdoc_id"
                Cmd.CommandText = Sql
                ' A tipdoc_imprime_digital value of 1 turns on printing after the PDF is exported;
                ' any other value means export only.
                If CType(Cmd.ExecuteScalar, Integer) = 1 Then
                    Imprime = True
                Else
                    Imprime = False
                End If
                'CONSULTAMOS LA IMPRESORA
                Sql = "SELECT "
                Sql &= "imp_impresora "
                Sql &= "FROM "
                Sql &= "impresora "
                Sql &= "WHERE "
                Sql &= "tipdoc_id = @tipdoc_id AND "
                Sql &= "imp_pc = @pc"
                Cmd.CommandText = Sql
                Try
                    ' Only the first matching printer row is used. If there is none, nomimp stays
                    ' an empty string.
                    RdrAux = Cmd.ExecuteReader
                    If RdrAux.Read Then
                        nomimp = RdrAux("imp_impresora")
                    End If
                    RdrAux.Close()
                Catch ex As Exception
                    Trans.Rollback()
                    Cnn.Close()
                    dblFolio = 0
                    MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                ' A value of 1 routes the stamping call to the service's test method. A missing
                ' row converts to 0, and a null value throws into the Catch; both end up using the
                ' production method.
                Sql = "SELECT tipdocide_cfdi_prueba FROM tipo_documento_ide WHERE tipdoc_id = @tipdoc_id"
                Cmd.CommandText = Sql
                Try
                    If CType(Cmd.ExecuteScalar(), Integer) = 1 Then
                        EsTest = True
                    Else
                        EsTest = False
                    End If
                Catch ex As Exception
                    EsTest = False
                End Try
                ' TempXML under the startup folder holds the working files of this receipt:
                ' <folio>.xml, <folio>.zip, <folio>_Timbre.zip and QRCode.png. Files left by an
                ' earlier attempt with the same folio are overwritten.
                If Directory.Exists(Application.StartupPath & "\TempXML\") = False Then
                    Directory.CreateDirectory(Application.StartupPath & "\TempXML\")
                End If
                ' Formatting.None keeps indentation whitespace out of the file. The whole XML is
                ' written first, with the sello attribute set to "@SELLO". That attribute is
                ' overwritten with the computed seal once the file is complete.
                Dim Writer As New XmlTextWriter(Application.StartupPath & "\TempXML\" & CType(dblFolio, String) & ".xml", System.Text.Encoding.UTF8)
                Writer.WriteStartDocument()
                Writer.Formatting = Formatting.None
                Writer.WriteStartElement("cfdi:Comprobante")
                ' The root's extra attributes, such as namespace declarations, come from this
                ' table, one attribute per row in idens_id order.
                Sql = "SELECT "
                Sql &= "idens_id, "
                Sql &= "idens_prefix, "
                Sql &= "idens_localname, "
                Sql &= "idens_namespace, "
                Sql &= "idens_value "
                Sql &= "FROM "
                Sql &= "informacion_documento_electronico_namespace_nomina "
                Sql &= "ORDER BY "
                Sql &= "idens_id ASC"
                Cmd.CommandText = Sql
                Dim prefix As String
                Dim localname As String
                Dim namespac As String
                Dim value As String
                Try
                    RdrAux = Cmd.ExecuteReader
                    Do While RdrAux.Read
                        ' Empty columns are passed as Nothing, so WriteAttributeString treats that
                        ' part as absent. When the namespace column is empty, rows whose prefix is
                        ' "xmlns" pass Nothing, as the writer expects for namespace declarations,
                        ' and all other rows pass an empty string.
                        If CStr(RdrAux("idens_prefix")).Length > 0 Then
                            prefix = RdrAux("idens_prefix")
                        Else
                            prefix = Nothing
                        End If
                        If CStr(RdrAux("idens_localname")).Length > 0 Then
                            localname = RdrAux("idens_localname")
                        Else
                            localname = Nothing
                        End If
                        If CStr(RdrAux("idens_namespace")).Length > 0 Then
                            namespac = RdrAux("idens_namespace")
                        Else
                            If CStr(RdrAux("idens_prefix")) = "xmlns" Then
                                namespac = Nothing
                            Else
                                namespac = ""
                            End If
                        End If
                        If CStr(RdrAux("idens_value")).Length > 0 Then
                            value = RdrAux("idens_value")
                        Else
                            value = Nothing
                        End If
                        Writer.WriteAttributeString(prefix, localname, namespac, value)
                    Loop
                    RdrAux.Close()
                Catch ex As Exception
                    ' Flushing and closing the writer releases TempXML\<folio>.xml before the
                    ' transaction is rolled back.
                    Writer.Flush()
                    Writer.Close()
                    Trans.Rollback()
                    Cnn.Close()
                    dblFolio = 0
                    MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                Dim CFD_metodoDePago As String = ""
                Dim CFD_numCtaPago As String = ""
                Dim CFD_LugarExpedicion As String = ""
                Dim CFD_Moneda As String = ""
                Dim CFD_TipoCambio As String = ""
                Dim CFD_directorio As String = ""
                Dim CFD_formato As String = ""
                Dim CFD_Ruta_Clave As String = ""
                Dim CFD_Pass_Clave As String = ""
                Dim cadenaoriginal As String = ""
                Dim CFD_serie As String = ""
                Dim CFD_NoSerie_Certificado As String = ""
                Dim Fecha As String = Format(dtFechaCaptura.Value, "yyyy-MM-dd")
                Dim CFD_certificadosat As String = ""
                ' These payment values are fixed in code and used both as Comprobante attributes
                ' and as original-string fields. NumCtaPago takes the last four characters of
                ' txtCuenta, or all of it when the text is shorter.
                CFD_metodoDePago = "TRANSFERENCIA"
                CFD_numCtaPago = Strings.Right(txtCuenta.Text, 4)
                CFD_LugarExpedicion = "MEXICO, DF"
                CFD_Moneda = "MXN"
                CFD_TipoCambio = "1.0000"
                ' The output root comes from the document type and the PC. It is joined directly
                ' with "XML\" and "PDF\", so the stored path must end with a backslash.
                Sql = "SELECT tipdocdir_directorio FROM tipo_documento_directorio "
                Sql &= "WHERE "
                Sql &= "tipdoc_id = @tipdoc_id AND "
                Sql &= "tipdocdir_pc = @pc"
                Cmd.CommandText = Sql
                Try
                    CFD_directorio = Cmd.ExecuteScalar()
                Catch ex As Exception
                    Writer.Flush()
                    Writer.Close()
                    Trans.Rollback()
                    Cnn.Close()
                    dblFolio = 0
                    MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                ' Each row of tipo_documento_ide supplies the SAT certificate number, the report
                ' layout name, and the key file and password used for signing. Each row also adds
                ' the Comprobante attributes and the leading fields of the original string.
                Sql = "SELECT * "
                Sql &= "FROM "
                Sql &= "tipo_documento_ide "
                Sql &= "WHERE "
                Sql &= "tipdoc_id = @tipdoc_id"
                Cmd.CommandText = Sql
                Try
                    RdrAux = Cmd.ExecuteReader
                    Do While RdrAux.Read
                        CFD_certificadosat = RdrAux("tipdocide_certificado_sat")
                        CFD_formato = RdrAux("tipdocide_formato")
                        'Datos del Certificado de Sello Digital
                        CFD_Ruta_Clave = RdrAux("tipdocide_ruta_clave")
                        CFD_Pass_Clave = RdrAux("tipdocide_password_clave")
                        'Creamos cadena original
                        cadenaoriginal = "||"
                        cadenaoriginal &= "3.2" & "|"
                        If Len(RdrAux("tipdocide_serie") & "") > 0 Then
                            CFD_serie = RdrAux("tipdocide_serie")
                        Else
                            CFD_serie = ""
                        End If
                        CFD_NoSerie_Certificado = CType(dblFolio, String)
                        ' The fecha field is yyyy-MM-ddThh:mm:ss, built from the capture date and
                        ' the server time read earlier.
                        cadenaoriginal &= Fecha & "T" & Hora & "|"
                        cadenaoriginal &= LCase(RdrAux("tipdocide_tipocomprobante")) & "|"
                        cadenaoriginal &= "PAGO EN UNA SOLA EXHIBICION" & "|"
                        ' The total goes through Double and back to text with default formatting,
                        ' so 1500.50 becomes "1500.5". subTotal and total in the XML use the same
                        ' conversion, so the string and the attributes carry identical text. The
                        ' descuento field is always "0.00".
                        cadenaoriginal &= CType(txtTotalPagar.Text, Double) & "|"
                        cadenaoriginal &= "0.00" & "|"
                        cadenaoriginal &= CFD_TipoCambio & "|"
                        cadenaoriginal &= CFD_Moneda & "|"
                        cadenaoriginal &= CType(txtTotalPagar.Text, Double) & "|"
                        cadenaoriginal &= CFD_metodoDePago & "|"
                        cadenaoriginal &= CFD_LugarExpedicion & "|"
                        cadenaoriginal &= CFD_numCtaPago & "|"
                        ' On XmlTextWriter, each WriteStartAttribute closes the attribute still
                        ' open before it. Only the last attribute of an element needs an explicit
                        ' WriteEndAttribute, and that is the pattern used throughout this method.
                        Writer.WriteStartAttribute("version")
                        Writer.WriteValue("3.2")
                        ' serie is written only when the column holds text; an empty value leaves
                        ' the attribute out.
                        If Len(RdrAux("tipdocide_serie") & "") > 0 Then
                            Writer.WriteStartAttribute("serie")
                            Writer.WriteValue(RdrAux("tipdocide_serie"))
                        End If
                        Writer.WriteStartAttribute("folio")
                        Writer.WriteValue(CType(dblFolio, String))
                        Writer.WriteStartAttribute("fecha")
                        Writer.WriteValue(Fecha & "T" & Hora)
                        Writer.WriteStartAttribute("tipoDeComprobante")
                        Writer.WriteValue(LCase(RdrAux("tipdocide_tipocomprobante")))
                        Writer.WriteStartAttribute("formaDePago")
                        Writer.WriteValue("PAGO EN UNA SOLA EXHIBICION")
                        Writer.WriteStartAttribute("subTotal")
                        Writer.WriteValue(CStr(CType(txtTotalPagar.Text, Double)))
                        Writer.WriteStartAttribute("descuento")
                        Writer.WriteValue("0.00")
                        Writer.WriteStartAttribute("TipoCambio")
                        Writer.WriteValue(CFD_TipoCambio)
                        Writer.WriteStartAttribute("Moneda")
                        Writer.WriteValue(CFD_Moneda)
                        Writer.WriteStartAttribute("total")
                        Writer.WriteValue(CStr(CType(txtTotalPagar.Text, Double)))
                        Writer.WriteStartAttribute("metodoDePago")
                        Writer.WriteValue(CFD_metodoDePago)
                        Writer.WriteStartAttribute("LugarExpedicion")
                        Writer.WriteValue(CFD_LugarExpedicion)
                        Writer.WriteStartAttribute("NumCtaPago")
                        Writer.WriteValue(CFD_numCtaPago)
                        Writer.WriteStartAttribute("noCertificado")
                        Writer.WriteValue(RdrAux("tipdocide_nocertificado"))
                        Writer.WriteStartAttribute("certificado")
                        Writer.WriteValue(RdrAux("tipdocide_certificado"))
                        ' sello is the last attribute. Its value is replaced after
                        ' GeneraSelloDigital signs the finished original string.
                        Writer.WriteStartAttribute("sello")
                        Writer.WriteValue("@SELLO")
                        Writer.WriteEndAttribute()
                    Loop
                    RdrAux.Close()
                Catch ex As Exception
                    Writer.Flush()
                    Writer.Close()
                    Trans.Rollback()
                    Cnn.Close()
                    dblFolio = 0
                    MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                Dim Emisor_Domicilio_Fiscal_rfc As String = ""
                Dim Receptor_Domicilio_Fiscal_rfc As String = ""
                Dim emisor_registropatronal As String = ""
                Dim receptor_numempleado As String = ""
                Dim receptor_curp As String = ""
                Dim receptor_tiporegimen As String = ""
                Dim receptor_numSeguridadSocial As String = ""
                Dim receptor_departamento As String = ""
                Dim receptor_fecha_inicio_relacion_laboral As String = ""
                Dim receptor_Antiguedad As String = ""
                Dim receptor_puesto As String = ""
                Dim receptor_tipocontrato As String = ""
                Dim receptor_tipojornada As String = ""
                Dim receptor_periodicidadpago As String = ""
                Dim receptor_Salariobase As String = ""
                Dim receptor_riesgopuesto As String = ""
                Dim receptor_salariodiariointegrado As String = ""
                ' cfdi:Emisor is opened before the query and closed after the loop. Every row this
                ' join returns appends its fields to the original string and writes into that same
                ' element.
                Writer.WriteStartElement("cfdi:Emisor")
                Sql = "SELECT * "
                Sql &= "FROM "
                Sql &= "razon_social a, "
                Sql &= "informacion_documento_fiscal_domiciliofiscal b "
                Sql &= "WHERE "
                Sql &= "a.rs_id = b.rs_id "
                Cmd.CommandText = Sql
                Try
                    RdrAux = Cmd.ExecuteReader
                    Do While RdrAux.Read
                        emisor_registropatronal = RdrAux("idedf_registro_patronal")
                        ' The RFC has dashes and spaces removed and is then trimmed, so
                        ' "ABC-010101 XY1" becomes "ABC010101XY1". The same value is kept for the
                        ' re= part of the QR text.
                        Emisor_Domicilio_Fiscal_rfc = Trim(Replace(Replace(RdrAux("rs_rfc"), "-", ""), " ", ""))
                        cadenaoriginal &= Trim(Replace(Replace(RdrAux("rs_rfc"), "-", ""), " ", "")) & "|"
                        cadenaoriginal &= Trim(RdrAux("rs_nombre")) & "|"
                        cadenaoriginal &= Trim(RdrAux("idedf_calle")) & "|"
                        ' An empty exterior number still adds a field holding one space (" |").
                        ' Empty interior number and colonia add no field at all. Localidad through
                        ' postal code are always added.
                        If CStr(RdrAux("idedf_noexterior")).Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("idedf_noexterior")) & "|"
                        Else
                            cadenaoriginal &= " |"
                        End If
                        If CStr(RdrAux("idedf_nointerior")).Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("idedf_nointerior")) & "|"
                        End If
                        If CStr(RdrAux("idedf_colonia")).Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("idedf_colonia")) & "|"
                        End If
                        cadenaoriginal &= Trim(RdrAux("idedf_localidad")) & "|"
                        cadenaoriginal &= Trim(RdrAux("idedf_municipio")) & "|"
                        cadenaoriginal &= Trim(RdrAux("idedf_estado")) & "|"
                        cadenaoriginal &= Trim(RdrAux("idedf_pais")) & "|"
                        cadenaoriginal &= Trim(RdrAux("idedf_cp")) & "|"
                        ' The same address fields are appended a second time because the XML
                        ' repeats the address in cfdi:ExpedidoEn after cfdi:DomicilioFiscal. The
                        ' fiscal regime comes last, as in cfdi:RegimenFiscal.
                        cadenaoriginal &= Trim(RdrAux("idedf_calle")) & "|"
                        If CStr(RdrAux("idedf_noexterior")).Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("idedf_noexterior")) & "|"
                        Else
                            cadenaoriginal &= " |"
                        End If
                        If CStr(RdrAux("idedf_nointerior")).Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("idedf_nointerior")) & "|"
                        End If
                        If CStr(RdrAux("idedf_colonia")).Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("idedf_colonia")) & "|"
                        End If
                        cadenaoriginal &= Trim(RdrAux("idedf_localidad")) & "|"
                        cadenaoriginal &= Trim(RdrAux("idedf_municipio")) & "|"
                        cadenaoriginal &= Trim(RdrAux("idedf_estado")) & "|"
                        cadenaoriginal &= Trim(RdrAux("idedf_pais")) & "|"
                        cadenaoriginal &= Trim(RdrAux("idedf_cp")) & "|"
                        cadenaoriginal &= Trim(RdrAux("idedf_regimen_fiscal")) & "|"
                        'INICIO DE ATRIBUTOS EMISOR
                        Writer.WriteStartAttribute("rfc")
                        Writer.WriteValue(Trim(Replace(Replace(RdrAux("rs_rfc"), "-", ""), " ", "")))
                        Writer.WriteStartAttribute("nombre")
                        Writer.WriteValue(Trim(RdrAux("rs_nombre")))
                        ' Closing nombre here ends the Emisor attributes before the
                        ' cfdi:DomicilioFiscal child element starts.
                        Writer.WriteEndAttribute()
                        'INICIO DE DOMICILIO FISCAL
                        Writer.WriteStartElement("cfdi:DomicilioFiscal")
                        Writer.WriteStartAttribute("calle")
                        Writer.WriteValue(Trim(RdrAux("idedf_calle")))
                        If CStr(RdrAux("idedf_noexterior")).Length > 0 Then
                            Writer.WriteStartAttribute("noExterior")
                            Writer.WriteValue(Trim(RdrAux("idedf_noexterior")))
                        End If
                        If CStr(RdrAux("idedf_nointerior")).Length > 0 Then
                            Writer.WriteStartAttribute("noInterior")
                            Writer.WriteValue(Trim(RdrAux("idedf_nointerior")))
                        End If
                        If CStr(RdrAux("idedf_colonia")).Length > 0 Then
                            Writer.WriteStartAttribute("colonia")
                            Writer.WriteValue(Trim(RdrAux("idedf_colonia")))
                        End If
                        Writer.WriteStartAttribute("localidad")
                        Writer.WriteValue(Trim(RdrAux("idedf_localidad")))
                        Writer.WriteStartAttribute("municipio")
                        Writer.WriteValue(Trim(RdrAux("idedf_municipio")))
                        Writer.WriteStartAttribute("estado")
                        Writer.WriteValue(Trim(RdrAux("idedf_estado")))
                        Writer.WriteStartAttribute("pais")
                        Writer.WriteValue(Trim(RdrAux("idedf_pais")))
                        Writer.WriteStartAttribute("codigoPostal")
                        Writer.WriteValue(Trim(RdrAux("idedf_cp")))
                        Writer.WriteEndAttribute()
                        Writer.WriteEndElement()
                        'FIN DE DOMICILIO FISCAL
                        'INICIO DE LUGAR EXPEDICION
                        Writer.WriteStartElement("cfdi:ExpedidoEn")
                        Writer.WriteStartAttribute("calle")
                        Writer.WriteValue(Trim(RdrAux("idedf_calle")))
                        If CStr(RdrAux("idedf_noexterior")).Length > 0 Then
                            Writer.WriteStartAttribute("noExterior")
                            Writer.WriteValue(Trim(RdrAux("idedf_noexterior")))
                        End If
                        If CStr(RdrAux("idedf_nointerior")).Length > 0 Then
                            Writer.WriteStartAttribute("noInterior")
                            Writer.WriteValue(Trim(RdrAux("idedf_nointerior")))
                        End If
                        If CStr(RdrAux("idedf_colonia")).Length > 0 Then
                            Writer.WriteStartAttribute("colonia")
                            Writer.WriteValue(Trim(RdrAux("idedf_colonia")))
                        End If
                        Writer.WriteStartAttribute("localidad")
                        Writer.WriteValue(Trim(RdrAux("idedf_localidad")))
                        Writer.WriteStartAttribute("municipio")
                        Writer.WriteValue(Trim(RdrAux("idedf_municipio")))
                        Writer.WriteStartAttribute("estado")
                        Writer.WriteValue(Trim(RdrAux("idedf_estado")))
                        Writer.WriteStartAttribute("pais")
                        Writer.WriteValue(Trim(RdrAux("idedf_pais")))
                        Writer.WriteStartAttribute("codigoPostal")
                        Writer.WriteValue(Trim(RdrAux("idedf_cp")))
                        Writer.WriteEndAttribute()
                        Writer.WriteEndElement()
                        'FIN DE LUGAR EXPEDICION
                        'INICIO REGIMEN FISCAL
                        Writer.WriteStartElement("cfdi:RegimenFiscal")
                        Writer.WriteStartAttribute("Regimen")
                        Writer.WriteValue(Trim(RdrAux("idedf_regimen_fiscal")))
                        Writer.WriteEndAttribute()
                        Writer.WriteEndElement()
                        'FIN REGIMEN FISCAL
                        'FIN DE ATRIBUTOS EMISOR
                    Loop
                    RdrAux.Close()
                    ' Closes cfdi:Emisor, which was opened before the query.
                    Writer.WriteEndElement()
                Catch ex As Exception
                    Writer.Flush()
                    Writer.Close()
                    Trans.Rollback()
                    Cnn.Close()
                    dblFolio = 0
                    MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                ' cfdi:Receptor is opened here, but its matching WriteEndElement sits inside the
                ' loop. The nesting therefore comes out balanced only when the query returns
                ' exactly one employee row.
                Writer.WriteStartElement("cfdi:Receptor")
                Sql = "SELECT * "
                Sql &= "FROM "
                Sql &= "nomina_empleado "
                Sql &= "WHERE "
                Sql &= "nemp_id = @nemp_id"
                Cmd.CommandText = Sql
                Try
                    RdrAux = Cmd.ExecuteReader
                    Do While RdrAux.Read
                        ' The employee number is left-padded with zeros to six characters, so "42"
                        ' becomes "000042". Longer numbers give a resta of 0 or less, so the loop
                        ' does not run and they stay as stored.
                        receptor_numempleado = RdrAux("nemp_numero")
                        Dim resta As Integer = (6 - receptor_numempleado.Length)
                        For v As Integer = 1 To resta
                            receptor_numempleado = "0" & receptor_numempleado
                        Next v
                        receptor_curp = RdrAux("nemp_curp")
                        receptor_tiporegimen = RdrAux("nomrct_clave")
                        receptor_numSeguridadSocial = RdrAux("nemp_numero_seguridad_social")
                        receptor_departamento = RdrAux("nemp_departamento")
                        ' The start date is reformatted to yyyy-MM-dd. Both salaries use "f", two
                        ' decimals, so 250 becomes "250.00".
                        receptor_fecha_inicio_relacion_laboral = Format(CDate(RdrAux("nemp_fecha_inicio_relacion_laboral")), "yyyy-MM-dd")
                        receptor_Antiguedad = RdrAux("nemp_antiguedad")
                        receptor_puesto = RdrAux("nemp_puesto")
                        receptor_tipocontrato = RdrAux("nemp_tipo_contrato")
                        receptor_tipojornada = RdrAux("nemp_tipo_jornada")
                        receptor_periodicidadpago = RdrAux("nemp_periodicidad_pago")
                        receptor_Salariobase = Format(CDbl(RdrAux("nemp_salario_base")), "f")
                        receptor_riesgopuesto = RdrAux("nrp_clave")
                        receptor_salariodiariointegrado = Format(CDbl(RdrAux("nemp_salario_diario_integrado")), "f")
                        'INICIO RECEPTOR
                        Receptor_Domicilio_Fiscal_rfc = Replace(Replace(RdrAux("nemp_rfc"), "-", ""), " ", "")
                        cadenaoriginal &= Replace(Replace(RdrAux("nemp_rfc"), "-", ""), " ", "") & "|"
                        cadenaoriginal &= Trim(RdrAux("nemp_nombre")) & "|"
                        ' Receiver address fields are appended only when non-empty, with no space
                        ' field for blanks. Estado and pais fall back to "DF" and "MEXICO", the
                        ' same defaults the Domicilio element receives.
                        If RdrAux("nemp_calle").ToString.Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("nemp_calle")) & "|"
                        End If
                        If RdrAux("nemp_no_exterior").ToString.Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("nemp_no_exterior")) & "|"
                        End If
                        If RdrAux("nemp_no_interior").ToString.Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("nemp_no_interior")) & "|"
                        End If
                        If RdrAux("nemp_colonia").ToString.Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("nemp_colonia")) & "|"
                        End If
                        If RdrAux("nemp_ciudad").ToString.Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("nemp_ciudad")) & "|"
                        End If
                        If RdrAux("nemp_municipio").ToString.Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("nemp_municipio")) & "|"
                        End If
                        If RdrAux("nemp_estado").ToString.Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("nemp_estado")) & "|"
                        Else
                            cadenaoriginal &= "DF|"
                        End If
                        If RdrAux("nemp_pais").ToString.Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("nemp_pais")) & "|"
                        Else
                            cadenaoriginal &= "MEXICO|"
                        End If
                        If RdrAux("nemp_cp").ToString.Length > 0 Then
                            cadenaoriginal &= Trim(RdrAux("nemp_cp")) & "|"
                        End If
                        'INICIO DE ATRIBUTOS RECEPTOR
                        Writer.WriteStartAttribute("rfc")
                        Writer.WriteValue(Trim(Replace(Replace(RdrAux("nemp_rfc"), "-", ""), " ", "")))
                        Writer.WriteStartAttribute("nombre")
                        Writer.WriteValue(Trim(RdrAux("nemp_nombre")))
                        ' Closing nombre ends the Receptor attributes before its cfdi:Domicilio
                        ' child starts.
                        Writer.WriteEndAttribute()
                        'INICIO DE DOMICILIO RECEPTOR
                        Writer.WriteStartElement("cfdi:Domicilio")
                        If RdrAux("nemp_calle").ToString.Length > 0 Then
                            Writer.WriteStartAttribute("calle")
                            Writer.WriteValue(Trim(RdrAux("nemp_calle")))
                        End If
                        If RdrAux("nemp_no_exterior").ToString.Length > 0 Then
                            Writer.WriteStartAttribute("noExterior")
                            Writer.WriteValue(Trim(RdrAux("nemp_no_exterior")))
                        End If
                        If RdrAux("nemp_no_interior").ToString.Length > 0 Then
                            Writer.WriteStartAttribute("noInterior")
                            Writer.WriteValue(Trim(RdrAux("nemp_no_interior")))
                        End If
                        If RdrAux("nemp_colonia").ToString.Length > 0 Then
                            Writer.WriteStartAttribute("colonia")
                            Writer.WriteValue(Trim(RdrAux("nemp_colonia")))
                        End If
                        If RdrAux("nemp_ciudad").ToString.Length > 0 Then
                            Writer.WriteStartAttribute("localidad")
                            Writer.WriteValue(Trim(RdrAux("nemp_ciudad")))
                        End If
                        If RdrAux("nemp_municipio").ToString.Length > 0 Then
                            Writer.WriteStartAttribute("municipio")
                            Writer.WriteValue(Trim(RdrAux("nemp_municipio")))
                        End If
                        If RdrAux("nemp_estado").ToString.Length > 0 Then
                            Writer.WriteStartAttribute("estado")
                            Writer.WriteValue(Trim(RdrAux("nemp_estado")))
                        Else
                            Writer.WriteStartAttribute("estado")
                            Writer.WriteValue("DF")
                        End If
                        If RdrAux("nemp_pais").ToString.Length > 0 Then
                            Writer.WriteStartAttribute("pais")
                            Writer.WriteValue(Trim(RdrAux("nemp_pais")))
                        Else
                            Writer.WriteStartAttribute("pais")
                            Writer.WriteValue("MEXICO")
                        End If
                        If RdrAux("nemp_cp").ToString.Length > 0 Then
                            Writer.WriteStartAttribute("codigoPostal")
                            Writer.WriteValue(Trim(RdrAux("nemp_cp")))
                        End If
                        Writer.WriteEndAttribute()
                        Writer.WriteEndElement()
                        'FIN DE DOMICILIO RECEPTOR
                        'FIN DE ATRIBUTOS RECEPTOR
                        Writer.WriteEndElement()
                        'FIN RECEPTOR
                    Loop
                    RdrAux.Close()
                Catch ex As Exception
                    ' The reader is closed in the Catch too, so the command is free for the
                    ' rollback that follows.
                    RdrAux.Close()
                    Writer.Flush()
                    Writer.Close()
                    Trans.Rollback()
                    Cnn.Close()
                    dblFolio = 0
                    MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                ' Conceptos always holds one concept: quantity 1, unit SERVICIO, the receipt
                ' concept text, and the total as both unit value and amount. The original string
                ' takes them in the order cantidad, unidad, descripcion, valorUnitario, importe.
                Writer.WriteStartElement("cfdi:Conceptos")
                '************INICIO DE CONCEPTOS RECIBO DE NÓMINA************
                'valor fijo
                cadenaoriginal &= "1|"
                'valor fijo
                cadenaoriginal &= "SERVICIO|"
                'concepto
                cadenaoriginal &= txtConcepto.Text & "|"
                cadenaoriginal &= CType(txtTotalPagar.Text, Double) & "|"
                cadenaoriginal &= CType(txtTotalPagar.Text, Double) & "|"
                Writer.WriteStartElement("cfdi:Concepto")
                'cantidad
                Writer.WriteStartAttribute("cantidad")
                Writer.WriteValue("1")
                'unidad
                Writer.WriteStartAttribute("unidad")
                Writer.WriteValue("SERVICIO")
                'descripcion
                Writer.WriteStartAttribute("descripcion")
                Writer.WriteValue(txtConcepto.Text)
                Writer.WriteStartAttribute("importe")
                Writer.WriteValue(CStr(CType(txtTotalPagar.Text, Double)))
                'valor unitario
                Writer.WriteStartAttribute("valorUnitario")
                Writer.WriteValue(CStr(CType(txtTotalPagar.Text, Double)))
                Writer.WriteEndAttribute()
                Writer.WriteEndElement()
                Writer.WriteEndElement()
                '***************FIN DE CONCEPTOS**************
                Writer.WriteStartElement("cfdi:Impuestos")
                ' The retained total is IVA retained plus ISR retained in "f" format, so 0 and
                ' 150.25 give "150.25". The transferred total is the transferred IVA alone.
                Writer.WriteStartAttribute("totalImpuestosRetenidos")
                Writer.WriteValue(Format(CDbl(txtIvaRetenido.Text) + CDbl(txtIsrRetenido.Text), "f"))
                Writer.WriteEndAttribute()

                Writer.WriteStartAttribute("totalImpuestosTrasladados")
                Writer.WriteValue(Format(CDbl(txtIvaTrasladado.Text), "f"))
                Writer.WriteEndAttribute()
                ' Both Retencion elements are written even with zero amounts. The original string
                ' takes IVA, its amount, ISR, its amount, and then the retained total.
                Writer.WriteStartElement("cfdi:Retenciones")
                'cadena impuesto
                cadenaoriginal &= "IVA|"
                cadenaoriginal &= Format(CDbl(txtIvaRetenido.Text), "f") & "|"
                cadenaoriginal &= "ISR|"
                'valor cadena
                cadenaoriginal &= Format(CDbl(txtIsrRetenido.Text), "f") & "|"

                'impuesto
                Writer.WriteStartElement("cfdi:Retencion")
                Writer.WriteStartAttribute("impuesto")
                Writer.WriteValue("IVA")
                Writer.WriteStartAttribute("importe")
                'valor decimal
                Writer.WriteValue(Format(CDbl(txtIvaRetenido.Text), "f"))
                Writer.WriteEndAttribute()
                Writer.WriteEndElement()

                Writer.WriteStartElement("cfdi:Retencion")
                Writer.WriteStartAttribute("impuesto")
                Writer.WriteValue("ISR")
                Writer.WriteStartAttribute("importe")
                'valor decimal
                Writer.WriteValue(Format(CDbl(txtIsrRetenido.Text), "f"))
                Writer.WriteEndAttribute()
                Writer.WriteEndElement()
                'total
                cadenaoriginal &= Format(CDbl(txtIvaRetenido.Text) + CDbl(txtIsrRetenido.Text), "f") & "|"
                Writer.WriteEndElement()
                'FIN Retenciones
                Writer.WriteStartElement("cfdi:Traslados")
                cadenaoriginal &= "IVA|"
                ' The rate is not derived from the amounts: any positive transferred IVA gives
                ' "16.00", and zero gives "0.00". For example, 160 gives rate "16.00" and amount
                ' "160.00".
                If CDbl(txtIvaTrasladado.Text) > 0 Then
                    cadenaoriginal &= "16.00|"
                Else
                    cadenaoriginal &= "0.00|"
                End If
                cadenaoriginal &= Format(CDbl(txtIvaTrasladado.Text), "f") & "|"

                'impuesto
                Writer.WriteStartElement("cfdi:Traslado")
                Writer.WriteStartAttribute("impuesto")
                Writer.WriteValue("IVA")

                'tasa
                Writer.WriteStartAttribute("tasa")
                ' This repeats the rate rule used for the original string, so the tasa attribute
                ' always matches the field appended above.
                If CDbl(txtIvaTrasladado.Text) > 0 Then
                    Writer.WriteValue("16.00")
                Else
                    Writer.WriteValue("0.00")
                End If

                Writer.WriteStartAttribute("importe")
                'valor decimal
                Writer.WriteValue(Format(CDbl(txtIvaTrasladado.Text), "f"))
                Writer.WriteEndAttribute()
                Writer.WriteEndElement()
                'Total
                cadenaoriginal &= Format(CDbl(txtIvaTrasladado.Text), "f") & "|"

                'FIN Traslados
                Writer.WriteEndElement()
                'FIN Impuestos
                Writer.WriteEndElement()
                '***************INICIO DE COMPLEMENTOS**************
                Writer.WriteStartElement("cfdi:Complemento")
                ' From here on, every complement attribute is written right beside its
                ' original-string field. Adding, dropping or reordering an attribute needs the
                ' same change to cadenaoriginal, because the seal is computed from that string.
                Writer.WriteStartElement("nomina:Nomina")
                'INICIO ATRIBUTOS COMPLEMENTO
                Writer.WriteStartAttribute("Version")
                Writer.WriteValue("1.1")
                cadenaoriginal &= "1.1|"
                Writer.WriteStartAttribute("RegistroPatronal")
                Writer.WriteValue(emisor_registropatronal)
                cadenaoriginal &= emisor_registropatronal & "|"
                Writer.WriteStartAttribute("NumEmpleado")
                Writer.WriteValue(receptor_numempleado)
                cadenaoriginal &= receptor_numempleado & "|"
                Writer.WriteStartAttribute("CURP")
                Writer.WriteValue(receptor_curp)
                cadenaoriginal &= receptor_curp & "|"
                Writer.WriteStartAttribute("TipoRegimen")
                Writer.WriteValue(receptor_tiporegimen)
                cadenaoriginal &= receptor_tiporegimen & "|"
                ' Optional values are skipped in both the XML and the string when empty, which
                ' keeps the two aligned.
                If receptor_numSeguridadSocial.Length > 0 Then
                    Writer.WriteStartAttribute("NumSeguridadSocial")
                    Writer.WriteValue(receptor_numSeguridadSocial)
                    cadenaoriginal &= receptor_numSeguridadSocial & "|"
                End If
                Writer.WriteStartAttribute("FechaPago")
                Writer.WriteValue(Format(dtFechaPago.Value, "yyyy-MM-dd"))
                cadenaoriginal &= Format(dtFechaPago.Value, "yyyy-MM-dd") & "|"
                Writer.WriteStartAttribute("FechaInicialPago")
                Writer.WriteValue(Format(dtFechaIniPago.Value, "yyyy-MM-dd"))
                cadenaoriginal &= Format(dtFechaIniPago.Value, "yyyy-MM-dd") & "|"
                Writer.WriteStartAttribute("FechaFinalPago")
                Writer.WriteValue(Format(dtFechaFinPago.Value, "yyyy-MM-dd"))
                cadenaoriginal &= Format(dtFechaFinPago.Value, "yyyy-MM-dd") & "|"
                Writer.WriteStartAttribute("NumDiasPagados")
                Writer.WriteValue(txtDiasPagados.Text)
                cadenaoriginal &= txtDiasPagados.Text & "|"
                If receptor_departamento.Length > 0 Then
                    Writer.WriteStartAttribute("Departamento")
                    Writer.WriteValue(receptor_departamento)
                    cadenaoriginal &= receptor_departamento & "|"
                End If
                ' CLABE takes the full account text, while NumCtaPago above took only its last
                ' four characters.
                If txtCuenta.Text.Length > 0 Then
                    Writer.WriteStartAttribute("CLABE")
                    Writer.WriteValue(txtCuenta.Text)
                    cadenaoriginal &= txtCuenta.Text & "|"
                End If
                ' Banco takes the text before the first dash of the bank value. With no dash, Mid
                ' receives a length of -1 and throws.
                If cmbBanco.SelectedValue IsNot Nothing Then
                    Writer.WriteStartAttribute("Banco")
                    Writer.WriteValue(Mid(CStr(cmbBanco.SelectedValue), 1, InStr(cmbBanco.SelectedValue, "-") - 1))
                    cadenaoriginal &= Mid(CStr(cmbBanco.SelectedValue), 1, InStr(cmbBanco.SelectedValue, "-") - 1) & "|"
                End If
                If receptor_fecha_inicio_relacion_laboral.Length > 0 Then
                    Writer.WriteStartAttribute("FechaInicioRelLaboral")
                    Writer.WriteValue(receptor_fecha_inicio_relacion_laboral)
                    cadenaoriginal &= receptor_fecha_inicio_relacion_laboral & "|"
                End If
                If receptor_Antiguedad.Length > 0 Then
                    Writer.WriteStartAttribute("Antiguedad")
                    Writer.WriteValue(receptor_Antiguedad)
                    cadenaoriginal &= receptor_Antiguedad & "|"
                End If
                If receptor_puesto.Length > 0 Then
                    Writer.WriteStartAttribute("Puesto")
                    Writer.WriteValue(receptor_puesto)
                    cadenaoriginal &= receptor_puesto & "|"
                End If
                If receptor_tipocontrato.Length > 0 Then
                    Writer.WriteStartAttribute("TipoContrato")
                    Writer.WriteValue(receptor_tipocontrato)
                    cadenaoriginal &= receptor_tipocontrato & "|"
                End If
                If receptor_tipojornada.Length > 0 Then
                    Writer.WriteStartAttribute("TipoJornada")
                    Writer.WriteValue(receptor_tipojornada)
                    cadenaoriginal &= receptor_tipojornada & "|"
                End If
                Writer.WriteStartAttribute("PeriodicidadPago")
                Writer.WriteValue(receptor_periodicidadpago)
                cadenaoriginal &= receptor_periodicidadpago & "|"
                If receptor_Salariobase.Length > 0 Then
                    Writer.WriteStartAttribute("SalarioBaseCotApor")
                    Writer.WriteValue(receptor_Salariobase)
                    cadenaoriginal &= receptor_Salariobase & "|"
                End If
                If receptor_riesgopuesto.Length > 0 Then
                    Writer.WriteStartAttribute("RiesgoPuesto")
                    Writer.WriteValue(receptor_riesgopuesto)
                    cadenaoriginal &= receptor_riesgopuesto & "|"
                End If
                If receptor_salariodiariointegrado.Length > 0 Then
                    Writer.WriteStartAttribute("SalarioDiarioIntegrado")
                    Writer.WriteValue(receptor_salariodiariointegrado)
                    cadenaoriginal &= receptor_salariodiariointegrado & "|"
                End If
                ' This closes whichever complement attribute was written last.
                Writer.WriteEndAttribute()
                'FIN ATRIBUTOS DE COMPLEMENTO

                'PERCEPCIONES
                Dim TotalPercepcionesGravado As Double = 0
                Dim TotalPercepcionesExento As Double = 0
                Dim TotalDeduccionesGravado As Double = 0
                Dim TotalDeduccionesExento As Double = 0
                Dim tipoPercepDeduc As String = ""
                Dim numeroPercepDeduc As String = ""
                ' The deduction totals used by nomina:Deducciones further down are summed in this
                ' same loop. Every grid row is added, whatever its kind.
                If existe_percepcion = True Then
                    For i = 1 To fgDes.Rows.Count - 1
                        TotalPercepcionesGravado = TotalPercepcionesGravado + CDbl(fgDes.GetData(i, 2))
                        TotalPercepcionesExento = TotalPercepcionesExento + CDbl(fgDes.GetData(i, 3))
                        TotalDeduccionesGravado = TotalDeduccionesGravado + CDbl(fgDes.GetData(i, 4))
                        TotalDeduccionesExento = TotalDeduccionesExento + CDbl(fgDes.GetData(i, 5))
                    Next
                    'INICIO PERCEPCIONES
                    Writer.WriteStartElement("nomina:Percepciones")
                    Writer.WriteStartAttribute("TotalGravado")
                    Writer.WriteValue(Format(TotalPercepcionesGravado, "f"))
                    cadenaoriginal &= Format(TotalPercepcionesGravado, "f") & "|"
                    Writer.WriteStartAttribute("TotalExento")
                    Writer.WriteValue(Format(TotalPercepcionesExento, "f"))
                    cadenaoriginal &= Format(TotalPercepcionesExento, "f") & "|"
                    Writer.WriteEndAttribute()
                    ' A second pass writes one Percepcion for each row whose display starts with
                    ' "P". The type is the text between the first character and the dash, and
                    ' Clave is the text after the dash. "P001-017" gives TipoPercepcion "001" and
                    ' Clave "017".
                    For i = 1 To fgDes.Rows.Count - 1
                        tipoPercepDeduc = ""
                        numeroPercepDeduc = ""
                        If Mid(fgDes.GetDataDisplay(i, 0), 1, 1) = "P" Then
                            Writer.WriteStartElement("nomina:Percepcion")
                            tipoPercepDeduc = Mid(fgDes.GetData(i, 0), 2, InStr(fgDes.GetData(i, 0), "-") - 2)
                            numeroPercepDeduc = Mid(fgDes.GetData(i, 0), InStr(fgDes.GetData(i, 0), "-") + 1)
                            Writer.WriteStartAttribute("TipoPercepcion")
                            Writer.WriteValue(tipoPercepDeduc)
                            cadenaoriginal &= tipoPercepDeduc & "|"
                            Writer.WriteStartAttribute("Clave")
                            Writer.WriteValue(numeroPercepDeduc)
                            cadenaoriginal &= numeroPercepDeduc & "|"
                            Writer.WriteStartAttribute("Concepto")
                            Writer.WriteValue(fgDes.GetData(i, 1))
                            cadenaoriginal &= fgDes.GetData(i, 1) & "|"
                            Writer.WriteStartAttribute("ImporteGravado")
                            Writer.WriteValue(Format(CDbl(fgDes.GetData(i, 2)), "f"))
                            cadenaoriginal &= Format(CDbl(fgDes.GetData(i, 2)), "f") & "|"
                            Writer.WriteStartAttribute("ImporteExento")
                            Writer.WriteValue(Format(CDbl(fgDes.GetData(i, 3)), "f"))
                            cadenaoriginal &= Format(CDbl(fgDes.GetData(i, 3)), "f") & "|"
                            Writer.WriteEndAttribute()
                            Writer.WriteEndElement()
                        End If

                    Next
                    Writer.WriteEndElement()
                    'FIN PERCEPCIONES
                End If
                ' The detail insert treated every non-"P" row as a deduction, but only rows whose
                ' display starts with "D" become nomina:Deduccion elements here.
                If existe_deduccion = True Then
                    Writer.WriteStartElement("nomina:Deducciones")
                    Writer.WriteStartAttribute("TotalGravado")
                    Writer.WriteValue(Format(TotalDeduccionesGravado, "f"))
                    cadenaoriginal &= Format(TotalDeduccionesGravado, "f") & "|"
                    Writer.WriteStartAttribute("TotalExento")
                    Writer.WriteValue(Format(TotalDeduccionesExento, "f"))
                    cadenaoriginal &= Format(TotalDeduccionesExento, "f") & "|"
                    Writer.WriteEndAttribute()
                    For i = 1 To fgDes.Rows.Count - 1
                        tipoPercepDeduc = ""
                        numeroPercepDeduc = ""
                        If Mid(fgDes.GetDataDisplay(i, 0), 1, 1) = "D" Then
                            Writer.WriteStartElement("nomina:Deduccion")
                            tipoPercepDeduc = Mid(fgDes.GetData(i, 0), 2, InStr(fgDes.GetData(i, 0), "-") - 2)
                            numeroPercepDeduc = Mid(fgDes.GetData(i, 0), InStr(fgDes.GetData(i, 0), "-") + 1)
                            Writer.WriteStartAttribute("TipoDeduccion")
                            Writer.WriteValue(tipoPercepDeduc)
                            cadenaoriginal &= tipoPercepDeduc & "|"
                            Writer.WriteStartAttribute("Clave")
                            Writer.WriteValue(numeroPercepDeduc)
                            cadenaoriginal &= numeroPercepDeduc & "|"
                            Writer.WriteStartAttribute("Concepto")
                            Writer.WriteValue(fgDes.GetData(i, 1))
                            cadenaoriginal &= fgDes.GetData(i, 1) & "|"
                            Writer.WriteStartAttribute("ImporteGravado")
                            Writer.WriteValue(Format(CDbl(fgDes.GetData(i, 4)), "f"))
                            cadenaoriginal &= Format(CDbl(fgDes.GetData(i, 4)), "f") & "|"
                            Writer.WriteStartAttribute("ImporteExento")
                            Writer.WriteValue(Format(CDbl(fgDes.GetData(i, 5)), "f"))
                            cadenaoriginal &= Format(CDbl(fgDes.GetData(i, 5)), "f") & "|"
                            Writer.WriteEndAttribute()
                            Writer.WriteEndElement()
                        End If
                    Next
                    Writer.WriteEndElement()
                End If
                ' These close nomina:Nomina, cfdi:Complemento and cfdi:Comprobante, in that order.
                Writer.WriteEndElement()
                Writer.WriteEndElement()
                Writer.WriteEndElement()
                'FIN DE COMPLEMENTOS
                Writer.Flush()
                Writer.Close()
                ' The final "|" ends the string with a double pipe, as in "...|last||", matching
                ' the "||" it started with.
                cadenaoriginal &= "|"
                ' GeneraSelloDigital signs the string with the key file and password from
                ' tipo_documento_ide. An empty result is treated as a signing failure and rolls
                ' everything back.
                Dim strSelloDigital As String = GeneraSelloDigital(cadenaoriginal, CFD_Ruta_Clave, CFD_Pass_Clave)
                If strSelloDigital.Length = 0 Then
                    RdrAux.Close()
                    If Writer.WriteState <> WriteState.Closed Then Writer.Flush()
                    Writer.Close()
                    Trans.Rollback()
                    Cnn.Close()
                    dblFolio = 0
                    MessageBox.Show("No se pudo generar el sello digital'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                'Cargamos el xml para cambiar el sello
                Dim xmlSelloCargado As New XmlDataDocument
                Dim xmlnodeSelloCargado As XmlNodeList
                ' The unsigned XML is loaded back in. XmlResolver = Nothing keeps the document
                ' from resolving any external resources.
                Dim fsSelloCargado As New FileStream(Application.StartupPath & "\TempXML\" & CType(dblFolio, String) & ".xml", FileMode.Open, FileAccess.Read)
                Dim iSelloCargado As Integer = 0
                Dim jSelloCargado As Integer = 0
                xmlSelloCargado.XmlResolver = Nothing
                xmlSelloCargado.Load(fsSelloCargado)
                ' Every element with tag name "cfdi:Comprobante" has its sello attribute text
                ' replaced with the seal; the other attributes are left untouched.
                xmlnodeSelloCargado = xmlSelloCargado.GetElementsByTagName("cfdi:Comprobante")
                For iSelloCargado = 0 To xmlnodeSelloCargado.Count - 1
                    For jSelloCargado = 0 To xmlnodeSelloCargado(iSelloCargado).Attributes.Count - 1
                        If xmlnodeSelloCargado(iSelloCargado).Attributes(jSelloCargado).Name = "sello" Then
                            xmlnodeSelloCargado(iSelloCargado).Attributes(jSelloCargado).Value = strSelloDigital
                        End If
                    Next
                Next
                ' The read stream is closed before Save writes to the same path, since an open
                ' handle on the file would block the overwrite.
                fsSelloCargado.Flush()
                fsSelloCargado.Close()
                xmlSelloCargado.Save(Application.StartupPath & "\TempXML\" & CType(dblFolio, String) & ".xml")
                Dim selloSAT As String = ""
                Dim FolioFiscal As String = ""
                Dim strCadenaSAT As String = "|"
                'VERSION WEB SERVICE
                Dim zip As New Chilkat.Zip
                Dim success As Boolean = zip.UnlockComponent("CHILKAT_UNLOCK_CODE")
                If success = True Then
                    ' The zip holds only the signed XML. It is written only if appending the file
                    ' succeeded.
                    zip.NewZip(Application.StartupPath & "\TempXML\" & CType(dblFolio, String) & ".zip")
                    If zip.AppendOneFileOrDir(Application.StartupPath & "\TempXML\" & CType(dblFolio, String) & ".xml") = True Then
                        zip.WriteZipAndClose()
                    End If
                    ' The whole zip is read into an array sized to the file length and passed to
                    ' the service in a single call.
                    Dim zipStream As FileStream = File.Open(Application.StartupPath & "\TempXML\" & CType(dblFolio, String) & ".zip", FileMode.Open, FileAccess.Read)
                    Dim fileLength As Integer = Convert.ToInt32(zipStream.Length)
                    Dim fileContent(fileLength - 1) As Byte
                    zipStream.Read(fileContent, 0, fileLength)
                    zipStream.Close()
                    Try
                        ' The credentials come from the PacUsuarioTimbrado and PacPassword app
                        ' settings, and EsTest selects the test or production method. Any
                        ' exception from here on that no inner handler takes lands in the outer
                        ' Catch below.
                        Dim clienteCFDI As New ZenlaLix.wsEdicomCFDI.CFDiClient
                        'valor fijo
                        If EsTest = True Then
                            fileContent = clienteCFDI.getCfdiTest(ConfigurationManager.AppSettings("PacUsuarioTimbrado"), ConfigurationManager.AppSettings("PacPassword"), fileContent)
                        Else
                            fileContent = clienteCFDI.getCfdi(ConfigurationManager.AppSettings("PacUsuarioTimbrado"), ConfigurationManager.AppSettings("PacPassword"), fileContent)
                        End If
                        ' The returned bytes are saved as <folio>_Timbre.zip and extracted into
                        ' <directory>XML\<employee as shown in the combo>\. The code then opens
                        ' SIGN_<folio>.xml from that folder.
                        zipStream = File.Open(Application.StartupPath & "\TempXML\" & CType(dblFolio, String) & "_Timbre.zip", FileMode.Create)
                        zipStream.Write(fileContent, 0, fileContent.Length)
                        zipStream.Close()
                        zip.OpenZip(Application.StartupPath & "\TempXML\" & CType(dblFolio, String) & "_Timbre.zip")
                        zip.Unzip(CFD_directorio & "XML\" & cmbEmpleado.Text & "\")
                        selloSAT = ""
                        FolioFiscal = ""
                        strCadenaSAT = "|"
                        Dim fs As FileStream = File.Open(CFD_directorio & "XML\" & cmbEmpleado.Text & "\SIGN_" & CType(dblFolio, String) & ".xml", FileMode.Open, FileAccess.Read)
                        Dim xmlTimbre As New XmlDataDocument
                        Dim xmlnodeTimbre As XmlNodeList
                        Dim iTimbre As Integer = 0
                        Dim jTimbre As Integer = 0
                        xmlTimbre.XmlResolver = Nothing
                        xmlTimbre.Load(fs)
                        ' Four attributes of tfd:TimbreFiscalDigital are read: version, UUID,
                        ' FechaTimbrado and selloSAT. strCadenaSAT starts as "|", and each value
                        ' adds "|value" in attribute order. selloSAT is followed by "|", the SAT
                        ' certificate number and "||". With values 1.0, U, F, S and certificate C,
                        ' the result is "||1.0|U|F|S|C||".
                        xmlnodeTimbre = xmlTimbre.GetElementsByTagName("tfd:TimbreFiscalDigital")
                        For iTimbre = 0 To xmlnodeTimbre.Count - 1
                            For jTimbre = 0 To xmlnodeTimbre(iTimbre).Attributes.Count - 1
                                If xmlnodeTimbre(iTimbre).Attributes(jTimbre).Name = "version" Then
                                    strCadenaSAT = strCadenaSAT & "|" & xmlnodeTimbre(iTimbre).Attributes(jTimbre).Value
                                End If
                                If xmlnodeTimbre(iTimbre).Attributes(jTimbre).Name = "UUID" Then
                                    ' The UUID is kept as FolioFiscal; it is stored on the receipt
                                    ' and becomes the id= part of the QR text.
                                    FolioFiscal = xmlnodeTimbre(iTimbre).Attributes(jTimbre).Value
                                    strCadenaSAT = strCadenaSAT & "|" & xmlnodeTimbre(iTimbre).Attributes(jTimbre).Value
                                End If
                                If xmlnodeTimbre(iTimbre).Attributes(jTimbre).Name = "FechaTimbrado" Then
                                    strCadenaSAT = strCadenaSAT & "|" & xmlnodeTimbre(iTimbre).Attributes(jTimbre).Value
                                End If
                                If xmlnodeTimbre(iTimbre).Attributes(jTimbre).Name = "selloSAT" Then
                                    selloSAT = xmlnodeTimbre(iTimbre).Attributes(jTimbre).Value
                                    strCadenaSAT = strCadenaSAT & "|" & xmlnodeTimbre(iTimbre).Attributes(jTimbre).Value & "|" & CFD_certificadosat & "||"
                                End If
                            Next
                        Next
                        fs.Flush()
                        fs.Close()
                        ' The original string, the seal, the SAT seal, the UUID and the stamp
                        ' string are stored on the receipt row found by document type and folio.
                        ' These parameter names are new to the command, so adding them here does
                        ' not clash.
                        Sql = "UPDATE nomina_recibo "
                        Sql &= "SET "
                        Sql &= "nrec_cadena_original = @cadena_original"
                        Sql &= ",nrec_sello = @sello"
                        Sql &= ",nrec_sello_sat = @sello_sat"
                        Sql &= ",nrec_folio_fiscal = @folio_fiscal"
                        Sql &= ",nrec_cadena_cfdi = @cadena_cfdi "
                        Sql &= "WHERE "
                        Sql &= "tipdoc_id = @tipdoc_id AND "
                        Sql &= "nrec_folio = " & dblFolio
                        Cmd.CommandText = Sql
                        Cmd.Parameters.AddWithValue("@cadena_original", cadenaoriginal)
                        Cmd.Parameters.AddWithValue("@sello", strSelloDigital)
                        Cmd.Parameters.AddWithValue("@sello_sat", selloSAT)
                        Cmd.Parameters.AddWithValue("@folio_fiscal", FolioFiscal)
                        Cmd.Parameters.AddWithValue("@cadena_cfdi", strCadenaSAT)
                        Try
                            Cmd.ExecuteScalar()
                        Catch ex As Exception
                            Trans.Rollback()
                            Cnn.Close()
                            dblFolio = 0
                            MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End Try
                        'QRCODE
                        Dim Codigo_QR As String = "?re=" & Emisor_Domicilio_Fiscal_rfc & "&rr=" & Receptor_Domicilio_Fiscal_rfc & "&tt=" & CType(txtTotalPagar.Text, Double) & "&id=" & FolioFiscal
                        ' Error-correction level H is the highest the encoder offers. The renderer
                        ' draws modules at size 5 in black on white.
                        Dim qe As Gma.QrCodeNet.Encoding.QrEncoder = New Gma.QrCodeNet.Encoding.QrEncoder(Gma.QrCodeNet.Encoding.ErrorCorrectionLevel.H)
                        Dim qr As Gma.QrCodeNet.Encoding.QrCode = qe.Encode(Codigo_QR)
                        Dim qrRenderer As Gma.QrCodeNet.Encoding.Windows.Controls.Renderer = New Gma.QrCodeNet.Encoding.Windows.Controls.Renderer(5, Brushes.Black, Brushes.White)
                        ' A missing folder is created. Otherwise the previous QRCode.png is
                        ' deleted, and File.Delete does not throw when that file is absent.
                        If Directory.Exists(Application.StartupPath & "\TempXML\") = False Then
                            Directory.CreateDirectory(Application.StartupPath & "\TempXML\")
                        Else
                            File.Delete(Application.StartupPath & "\TempXML\QRCode.png")
                        End If
                        qrRenderer.CreateImageFile(qr.Matrix, Application.StartupPath & "\TempXML\QRCode.png", System.Drawing.Imaging.ImageFormat.Png)
                        ' Deleting before inserting keeps a single row per branch '1', document
                        ' type and folio, even when the same folio is saved again.
                        Sql = "DELETE FROM documento_codigo_bd "
                        Sql &= "WHERE "
                        Sql &= "suc_id = '1' AND "
                        Sql &= "tipdoc_id = @tipdoc_id AND "
                        Sql &= "doc_folio = " & dblFolio
                        Cmd.CommandText = Sql
                        Try
                            Cmd.ExecuteScalar()
                        Catch ex As Exception
                            Trans.Rollback()
                            Cnn.Close()
                            dblFolio = 0
                            MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End Try
                        ' The row is inserted with a NULL image first. The PNG bytes are then set
                        ' with a separate UPDATE through a typed Image parameter.
                        Sql = "INSERT INTO documento_codigo_bd "
                        Sql &= "VALUES("
                        Sql &= "'1', "
                        Sql &= "@tipdoc_id, "
                        Sql &= CType(dblFolio, String) & ", "
                        Sql &= "NULL)"
                        Cmd.CommandText = Sql
                        Try
                            Cmd.ExecuteScalar()
                            Dim fInfo As System.IO.FileInfo = New System.IO.FileInfo(Application.StartupPath & "\TempXML\QRCode.png")
                            ' The PNG is read in one call into an array sized from the file
                            ' length.
                            Dim imgQR(Convert.ToInt32(fInfo.Length) - 1) As Byte
                            Dim fStream As System.IO.FileStream = New System.IO.FileStream(Application.StartupPath & "\TempXML\QRCode.png", System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                            Dim bytesLeidos As Integer = fStream.Read(imgQR, 0, Convert.ToInt32(fInfo.Length))
                            fStream.Close()
                            Cmd.CommandText = "UPDATE documento_codigo_bd SET doccbd_imagen = @logo WHERE suc_id = '1' AND tipdoc_id = @tipdoc_id AND doc_folio = " & CType(dblFolio, String)
                            Cmd.Parameters.Add("@logo", SqlDbType.Image)
                            Cmd.Parameters("@logo").Value = imgQR
                            Cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            Trans.Rollback()
                            Cnn.Close()
                            dblFolio = 0
                            MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End Try
                        ' The folio counter is advanced only here, after stamping, and inside the
                        ' transaction, so any rollback before the commit leaves it unchanged.
                        Sql = "UPDATE tipo_documento "
                        Sql &= "SET "
                        Sql &= "tipdoc_folio = tipdoc_folio + 1 "
                        Sql &= "WHERE "
                        Sql &= "tipdoc_id = @tipdoc_id"
                        Cmd.CommandText = Sql
                        Cmd.ExecuteScalar()
                        txtFolio.Text = dblFolio
                        ' The copy count is read only when printing is on; ISNULL turns a null
                        ' column into 0.
                        If Imprime = True Then
                            Sql = "SELECT "
                            Sql &= "ISNULL(tipdoc_copias, 0) "
                            Sql &= "FROM "
                            Sql &= "tipo_documento "
                            Sql &= "WHERE "
                            Sql &= "tipdoc_id = @tipdoc_id"
                            Cmd.CommandText = Sql
                            numcopias = CType(Cmd.ExecuteScalar, Integer)
                        End If
                        ' Past the commit the receipt is saved for good. Later report or printing
                        ' errors only show a message.
                        Trans.Commit()
                        Cnn.Close()
                        'IMPRESION DE DOCUMENTO
                        Dim rpt As New C1.C1Report.C1Report
                        ' The layout file is Reportes\Formatos\<formato>.xml, and the report
                        ' inside it is loaded by that same name.
                        rpt.Load(Application.StartupPath & "\Reportes\Formatos\" & CFD_formato & ".xml", CFD_formato)
                        Dim strSQLDocu As String = rpt.DataSource.RecordSource
                        ' A record source that declares parameters is cut down to the text from
                        ' "SELECT" after the first ";", with the placeholders replaced. For
                        ' example, "PARAMETERS …; SELECT * FROM t WHERE id=[tipdocid] AND
                        ' f=[docfolio]" becomes "SELECT * FROM t WHERE id='X' AND f=15".
                        If InStr(1, strSQLDocu, "PARAMETERS") > 0 Then
                            strSQLDocu = Mid(strSQLDocu, InStr(1, strSQLDocu, ";") + 1)
                            strSQLDocu = Mid(strSQLDocu, InStr(1, strSQLDocu, "SELECT"))
                            strSQLDocu = Replace(strSQLDocu, "[tipdocid]", "'" & cmbTipoDocumento.SelectedValue & "'")
                            strSQLDocu = Replace(strSQLDocu, "[docfolio]", CStr(dblFolio))
                        End If
                        ' The report uses its own "reporte" connection string, with the server
                        ' taken from strServidor appended as Data Source.
                        rpt.DataSource.ConnectionString = ConfigurationManager.ConnectionStrings("reporte").ConnectionString & ";Data Source=" & strServidor
                        rpt.DataSource.RecordSource = strSQLDocu
                        rpt.DataSource.ParentReport.Layout.MarginBottom = 0
                        rpt.DataSource.ParentReport.Layout.MarginTop = 0
                        rpt.DataSource.ParentReport.Layout.MarginLeft = 0
                        rpt.DataSource.ParentReport.Layout.MarginRight = 0
                        ' The report is rendered once; both the PDF export and the print use this
                        ' rendered document.
                        rpt.Render()

                        Try
                            Dim PDF As New C1.C1Preview.Export.PdfExporter
                            PDF.Document = rpt.C1Document
                            PDF.ShowOptions = False
                            PDF.Preview = False
                            If Directory.Exists(CFD_directorio & "PDF\" & cmbEmpleado.Text & "\") = False Then
                                Directory.CreateDirectory(CFD_directorio & "PDF\" & cmbEmpleado.Text & "\")
                            End If
                            ' The PDF path mirrors the XML one: <directory>PDF\<employee as shown
                            ' in the combo>\<folio>.pdf.
                            PDF.Export(CFD_directorio & "PDF\" & cmbEmpleado.Text & "\" & CType(dblFolio, String) & ".pdf")
                            If Imprime = True Then
                                Dim prnSettings As New System.Drawing.Printing.PrinterSettings
                                ' The printer name comes from the impresora lookup for this PC,
                                ' and the copy count from tipo_documento.
                                prnSettings.PrinterName = nomimp
                                prnSettings.Copies = CType(numcopias, Short)
                                rpt.Document.PrinterSettings = prnSettings
                                rpt.Document.Print()
                            End If
                        Catch ex As Exception
                            ' The receipt is already committed at this point. This Exit Sub also
                            ' skips the code below that locks the form.
                            MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End Try
                        'Finalizar
                        ipDatosGenerales.Enabled = False
                        fgDes.AllowEditing = False
                        ipTotales.Enabled = False
                        tbDesglose.Enabled = False
                        biGuardar.Enabled = False
                        MessageBox.Show("El recibo se generó correctamente", "Recibo Generado", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Catch ex As Exception
                        Trans.Rollback()
                        Cnn.Close()
                        dblFolio = 0
                        MessageBox.Show("Ocurrió el siguiente error: '" & ex.Message & "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End Try
                Else
                    ' Reached when the zip component does not unlock. Closing the connection with
                    ' the transaction still open discards the receipt rows, and no message is
                    ' shown.
                    Cnn.Close()
                End If
            Else
                ' Reached when the document type has no positive folio. Nothing has been written,
                ' so closing the connection is all that is needed.
                Cnn.Close()
            End If
        End If
    End Sub
End Class
