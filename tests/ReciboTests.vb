Imports System.IO
Imports ZenlaLix

' Capturing, saving and stamping, cancelling and closing a receipt.
Public Class ReciboTests

    ''' <summary>
    ''' Shared and Friend so ListadoTests can open the same prepared form. Pumping for 200 ms lets
    ''' Load fill the combos and grid.
    ''' </summary>
    Friend Shared Function Abre() As frmReciboNomina
        Datos.Prepara()
        Dim frm As New frmReciboNomina()
        frm.Show()
        Ui.Pump(200)
        Return frm
    End Function

    ' A receipt of 1000 + 200 earnings and 150.25 deducted, with its concept and ISR.
    Private Shared Sub Captura(frm As frmReciboNomina)
        frm.txtConcepto.Text = "Primera quincena"
        frm.txtIsrRetenido.Text = "150.25"
        ' The bank's value is its code and account joined by a dash.
        frm.cmbBanco.SelectedValue = "012-1234567890"
        frm.biDesAdd.PerformClick()
        ' Each add appends a row, so i is the new row's index. Earnings are typed in columns 2 and
        ' 3 and the deduction in column 4. On a fresh form the net is 1000 + 200 − 150.25 =
        ' 1049.75.
        Dim i = frm.fgDes.Rows.Count - 1
        Ui.Elige(frm.fgDes, i, 0, "P - Sueldos")
        Ui.Escribe(frm.fgDes, i, 2, "1000")
        Ui.Escribe(frm.fgDes, i, 3, "200")
        frm.biDesAdd.PerformClick()
        Ui.Elige(frm.fgDes, i + 1, 0, "D - ISR")
        Ui.Escribe(frm.fgDes, i + 1, 4, "150.25")
    End Sub

    ''' <summary>
    ''' Each response answers the next message box the save raises. Boxes beyond the responses given
    ''' are not answered by the test.
    ''' </summary>
    Private Shared Function Guarda(frm As frmReciboNomina, ParamArray respuestas As String()) As List(Of String)
        Return Ui.Answering(respuestas, Sub() frm.biGuardar.PerformClick())
    End Function

    ' Saves with Chilkat unlocked by the test's own switch, so the receipt goes to the PAC.
    Private Shared Function GuardaDesbloqueado(frm As frmReciboNomina, ParamArray respuestas As String()) As List(Of String)
        ' The switch is reset in Finally, so a failing save cannot leave it on for later tests
        ' that expect the locked path.
        Chilkat.Zip.UnlockedForTests = True
        Try
            Return Guarda(frm, respuestas)
        Finally
            Chilkat.Zip.UnlockedForTests = False
        End Try
    End Function

    <Fact>
    Sub CapturaDeUnReciboNuevo()
        Dim frm = Abre()
        ' Only the NOM type with its branch is offered, and only the active employee.
        Assert.Equal("Recibo de nómina (Matriz)", frm.cmbTipoDocumento.Text)
        Assert.Equal(1, frm.cmbTipoDocumento.Items.Count)
        Assert.Equal("Ana López", frm.cmbEmpleado.Text)
        Assert.Equal(1, frm.cmbEmpleado.Items.Count)
        frm.cmbBanco.SelectedValue = "012-1234567890"
        ' Choosing the bank fills the account box with that account's CLABE.
        Assert.Equal("012180001234567891", frm.txtCuenta.Text)
        frm.dtFechaIniPago.Value = #1/1/2026#
        frm.dtFechaFinPago.Value = #1/15/2026#
        ' Days paid count both ends of the period: from day 1 to day 15 gives 15.
        Assert.Equal("15", frm.txtDiasPagados.Text)

        frm.biDesAdd.PerformClick()
        ' Elige returns True when the choice is accepted; the cell then holds the code pair
        ' "P001-P001".
        Assert.True(Ui.Elige(frm.fgDes, 1, 0, "P - Sueldos"))
        Assert.Equal("P001-P001", frm.fgDes.GetData(1, 0))
        Assert.True(Ui.Escribe(frm.fgDes, 1, 2, "1000"))
        ' A deduction amount is refused on an earning row, so Escribe returns False.
        Assert.False(Ui.Escribe(frm.fgDes, 1, 4, "5"))
        frm.fgDes.Select(1, 6)
        ' Tab from the last column, 6, appends a new row.
        Ui.Raise(frm.fgDes, "OnKeyDown", New KeyEventArgs(Keys.Tab))
        Assert.Equal(3, frm.fgDes.Rows.Count)
        Assert.True(Ui.Elige(frm.fgDes, 2, 0, "D - ISR"))
        Assert.True(Ui.Escribe(frm.fgDes, 2, 4, "150.25"))
        ' Totals are 1000 in earnings and 150.25 in deductions, so the net is 849.75, which column
        ' 6 also keeps for the deduction row.
        Assert.Equal("$1,000.00", frm.txtTotalPercepciones.Text)
        Assert.Equal("$150.25", frm.txtTotalDeducciones.Text)
        Assert.Equal("$849.75", frm.txtTotalPagar.Text)
        Assert.Equal(849.75, frm.fgDes.GetData(2, 6))

        frm.fgDes.Select(2, 1)
        ' Deleting the deduction row brings the net back to 1000.
        frm.biDesDel.PerformClick()
        Assert.Equal(2, frm.fgDes.Rows.Count)
        Assert.Equal("$1,000.00", frm.txtTotalPagar.Text)

        ' An account without a CLABE reads as an empty text: the account is left empty.
        Datos.Exec("INSERT INTO cuenta_bancaria VALUES ('555', '014', 'OTRO', NULL)")
        frm.biNuevo.PerformClick()
        frm.cmbBanco.SelectedValue = "012-1234567890"
        ' Choosing the first account and then the second forces a change of selection. The second
        ' account's NULL CLABE shows as "".
        frm.cmbBanco.SelectedValue = "014-555"
        Assert.Equal("", frm.txtCuenta.Text)
        frm.Close()
    End Sub

    <Fact>
    Sub RechazosDeEdicionYNetoAcumulado()
        Dim frm = Abre()
        frm.biDesAdd.PerformClick()
        ' A row without a concept refuses amounts and the net column but accepts a description.
        Assert.False(Ui.Escribe(frm.fgDes, 1, 2, "5"))
        Assert.False(Ui.Escribe(frm.fgDes, 1, 6, "5"))
        Assert.True(Ui.Escribe(frm.fgDes, 1, 1, "Sin concepto"))
        Captura(frm)
        ' The rows added by Captura are 2 and 3, and row 3 is a deduction, so an earning amount is
        ' refused. The net column runs 0, 1200 and then 1049.75.
        Assert.False(Ui.Escribe(frm.fgDes, 3, 2, "5"))
        Assert.Equal({0.0, 1200.0, 1049.75}, {1, 2, 3}.Select(Function(i) CDbl(frm.fgDes.GetData(i, 6))))
        Assert.Equal("$1,049.75", frm.txtTotalPagar.Text)
        frm.Close()
    End Sub

    <Fact>
    Sub PeriodoInvertido()
        Dim frm = Abre()
        ' The end date is set first, so the start date ends up later than it.
        frm.dtFechaFinPago.Value = #1/15/2026#
        frm.dtFechaIniPago.Value = #1/20/2026#
        frm.dtFechaIniPago.Focus()
        ' Leaving the start field shows the date error and keeps focus on it.
        Dim avisos = Ui.Answering({"OK"}, Sub() frm.txtConcepto.Focus())
        Assert.Equal({"Fecha incorrecta|La fecha de inicio de pago no puede ser mayor a la fecha final de pago."}, avisos)
        Assert.Same(frm.dtFechaIniPago, frm.ActiveControl)
        frm.dtFechaIniPago.Value = #1/10/2026#
        Assert.Empty(Ui.Answering({}, Sub() frm.txtConcepto.Focus()))
        ' A start on day 10 and an end on day 15 give 6 paid days.
        Assert.Equal("6", frm.txtDiasPagados.Text)
        frm.Close()
    End Sub

    <Fact>
    Sub GuardaYTimbra()
        Dim frm = Abre()
        ' Printed, as the document type says; a QR row left for the folio is replaced.
        Datos.Exec("UPDATE tipo_documento SET tipdoc_imprime_digital = 1")
        Datos.Exec("INSERT INTO documento_codigo_bd VALUES ('1', 'NOM', 1, NULL)")
        Captura(frm)
        ' After the Yes, the save gets stamped, printed and stored.
        Dim avisos = GuardaDesbloqueado(frm, "Yes")
        Assert.Equal({"Guardar Información|Está seguro que quiere guardar la información",
                      "Recibo Generado|El recibo se generó correctamente"}, avisos)
        ' The receipt takes folio 1, saving is disabled, and the type's folio counter moves on to
        ' 2.
        Assert.Equal("1", frm.txtFolio.Text)
        Assert.False(frm.biGuardar.Enabled)
        Dim uuid As String = Datos.Scalar("SELECT nrec_folio_fiscal FROM nomina_recibo WHERE tipdoc_id = 'NOM' AND nrec_folio = 1")
        ' The fiscal folio is a 36-character UUID.
        Assert.Equal(36, uuid.Length)
        Assert.NotEqual("", Datos.Scalar("SELECT nrec_sello_sat FROM nomina_recibo WHERE nrec_folio = 1"))
        ' The amount in words is that of the net, 1049.75.
        Assert.Equal("MIL CUARENTA Y NUEVE PESOS 75/100 M.N.", Datos.Scalar("SELECT nrec_importe_letra FROM nomina_recibo WHERE nrec_folio = 1"))
        Assert.Equal(2, Datos.Scalar("SELECT COUNT(*) FROM nomina_recibo_desglose WHERE nrec_folio = 1"))
        Assert.Equal(2, Datos.Scalar("SELECT tipdoc_folio FROM tipo_documento WHERE tipdoc_id = 'NOM'"))
        Dim qr As Byte() = Datos.Scalar("SELECT doccbd_imagen FROM documento_codigo_bd WHERE doc_folio = 1")
        ' 0x89 is the first byte of the PNG signature, so the QR row now holds an image.
        Assert.Equal(&H89, qr(0))
        ' The stamped XML and the PDF go under Salida, in folders named after the employee. The
        ' file names use the folio, with the XML prefixed SIGN_.
        Dim xml = File.ReadAllText(Datos.Salida & "XML/Ana López/SIGN_1.xml")
        Assert.Contains("UUID=""" & uuid & """", xml)
        ' 7891 is the last four digits of the account's CLABE.
        Assert.Contains("NumCtaPago=""7891""", xml)
        Assert.StartsWith("%PDF", File.ReadAllText(Datos.Salida & "PDF/Ana López/1.pdf"))
        frm.Close()
    End Sub

    <Fact>
    Sub ComprobacionesAlGuardar()
        Dim frm = Abre()
        ' The checks come in order after the confirmation. A missing concept comes first. A blank
        ' ISR then asks whether to continue, and No stops there. Yes goes on to the check for at
        ' least one line.
        Assert.Equal("Falta Información|Necesito capturar el concepto del recibo.", Guarda(frm, "Yes", "OK")(1))
        frm.txtConcepto.Text = "Quincena"
        Assert.Equal({"ISR RETENIDO|No ha indicado el importe del ISR retenido, quiere continuar?"}, Guarda(frm, "Yes", "No").Skip(1))
        Assert.Equal("Falta Información|Necesita capturar al menos un movimiento.", Guarda(frm, "Yes", "Yes", "OK")(2))
        Captura(frm)
        ' Chilkat's licence check stays in force: locked, the receipt is not kept.
        Assert.Single(Guarda(frm, "Yes"))
        Assert.Equal(0, Datos.Scalar("SELECT COUNT(*) FROM nomina_recibo"))
        ' The PAC refuses a receipt without noCertificado: its error is shown, nothing is kept.
        Datos.Exec("UPDATE tipo_documento_ide SET tipdocide_nocertificado = ''")
        ' With the certificate number blank, the stamping service's error is shown, nothing is
        ' stored and the folio counter stays at 1.
        Dim avisos = GuardaDesbloqueado(frm, "Yes", "OK")
        Assert.StartsWith("Error|Ocurrió el siguiente error: '", avisos(1))
        Assert.Contains("noCertificado", avisos(1))
        Assert.Equal(0, Datos.Scalar("SELECT COUNT(*) FROM nomina_recibo"))
        Assert.Equal(1, Datos.Scalar("SELECT tipdoc_folio FROM tipo_documento WHERE tipdoc_id = 'NOM'"))
        ' An ISR left blank, once accepted, counts as 0 in the XML; an account without a CLABE gives
        ' no digits of it.
        Datos.Exec("INSERT INTO cuenta_bancaria VALUES ('555', '014', 'OTRO', NULL)")
        ' NuevaCaptura clears the form before the same lines are captured again.
        frm.NuevaCaptura()
        Captura(frm)
        frm.cmbBanco.SelectedValue = "014-555"
        frm.txtIsrRetenido.Text = ""
        ' Accepting the blank ISR gives two boxes. The XML written to TempXML under the startup
        ' path shows 0.00 retained and an empty NumCtaPago for the account without a CLABE.
        Assert.Equal(2, Guarda(frm, "Yes", "Yes").Count)
        Dim rutaXml = Path.Combine(Application.StartupPath, "TempXML", "1.xml")
        Dim xml = File.ReadAllText(rutaXml)
        Assert.Contains("totalImpuestosRetenidos=""0.00""", xml)
        Assert.Contains("NumCtaPago=""""", xml)
        ' Without a bank chosen the receipt goes without one.
        frm.cmbBanco.SelectedIndex = -1
        Assert.Equal(2, Guarda(frm, "Yes", "Yes").Count)
        Assert.DoesNotContain(" Banco=", File.ReadAllText(rutaXml))
        ' Without the key's password there is no seal: its error is shown.
        Datos.Exec("UPDATE tipo_documento_ide SET tipdocide_password_clave = 'otra'")
        ' A wrong key password means no seal can be made. The last box reports it, and nothing is
        ' stored.
        Assert.Equal("Error|No se pudo generar el sello digital'", Guarda(frm, "Yes", "Yes", "OK", "OK").Last())
        Assert.Equal(0, Datos.Scalar("SELECT COUNT(*) FROM nomina_recibo"))
        frm.Close()
    End Sub

    <Fact>
    Sub CancelaUnReciboTimbrado()
        Dim frm = Abre()
        ' Folio 7 is written as active with a UUID and loaded. Cancelling, answered Yes and then
        ' OK, marks it inactive, shows the cancelled label and disables the button.
        Datos.Recibo(7, True, "6F5E4D3C-2B1A-4098-8765-43210FEDCBA9", Today)
        frm.ObtieneRecibo("NOM", 7, False)
        Dim avisos = Ui.Answering({"Yes", "OK"}, Sub() frm.biCancelar.PerformClick())
        Assert.Equal("RECIBO CANCELADO|El recibo se canceló correctamente!", avisos.Last())
        Assert.Equal(False, Datos.Scalar("SELECT nrec_estatus FROM nomina_recibo WHERE nrec_folio = 7"))
        Assert.Equal(C1.Win.C1InputPanel.Visibility.Visible, frm.lblCancelado.Visibility)
        Assert.False(frm.biCancelar.Enabled)
        frm.Close()
    End Sub

    <Fact>
    Sub CancelacionFallidaSeRevierte()
        Dim frm = Abre()
        ' The PAC refuses a receipt without its UUID, also when the call is retried.
        Datos.Recibo(8, True, "", Today)
        frm.ObtieneRecibo("NOM", 8, False)
        Dim avisos = Ui.Answering({"Yes", "OK"}, Sub() frm.biCancelar.PerformClick())
        Assert.Equal("ERROR|Ocurrió el siguiente error: 'UUID vacío'.", avisos.Last())
        Assert.Equal(True, Datos.Scalar("SELECT nrec_estatus FROM nomina_recibo WHERE nrec_folio = 8"))
        Assert.True(frm.biCancelar.Enabled)
        Datos.Recibo(7, True, "6F5E4D3C-2B1A-4098-8765-43210FEDCBA9", Today)
        ' With a valid UUID but a wrong key password, the private key cannot be read, so the
        ' receipt stays active.
        Datos.Exec("UPDATE tipo_documento_ide SET tipdocide_password_clave = 'otra'")
        frm.ObtieneRecibo("NOM", 7, False)
        avisos = Ui.Answering({"Yes", "OK"}, Sub() frm.biCancelar.PerformClick())
        Assert.Equal("ERROR|No se pudo obtener la clave privada para cancelar el documento digital", avisos.Last())
        Assert.Equal(True, Datos.Scalar("SELECT nrec_estatus FROM nomina_recibo WHERE nrec_folio = 7"))
        Assert.True(frm.biCancelar.Enabled)
        frm.Close()
    End Sub

    <Fact>
    Sub CerrarCierraTambienElListado()
        Dim frm = Abre()
        ' Buscar opens the list; closing the receipt form must dispose the list as well.
        frm.biBuscar.PerformClick()
        Ui.Pump(200)
        Dim listado = ZenlaLix.My.MyProject.Forms.frmReciboNominaListado
        Assert.True(listado.Visible)
        frm.biCerrar.PerformClick()
        Ui.Pump(100)
        Assert.True(frm.IsDisposed)
        Assert.True(listado.IsDisposed)
    End Sub

End Class
