' Handles the breakdown grid of a payroll receipt form. It lets the user enter perception and
' deduction lines, limits which amount columns each line may edit, and keeps the running and
' overall totals up to date. Rows are added by button or by tabbing past the last cell, and every
' edit or deletion reruns CalculaTotales, which rewrites the Total column and the three total text
' boxes. ObtieneRecibo loads a stored receipt's header and breakdown, binds the breakdown to the
' grid, reapplies the column layout and totals, then either locks the form for viewing or unlocks
' it so the data can be saved as a new receipt. Grid columns 0 to 6 mean the same thing in every
' method here and match the aliases of the breakdown query.
Imports System.Security.Cryptography
Imports chilkat
Imports System.Data.SqlClient
Imports Gma.QrCodeNet.Encoding
Imports Gma.QrCodeNet.Encoding.Windows.Forms
Imports System.CodeDom.Compiler
Imports System.Security.Cryptography.X509Certificates
Imports System.ServiceModel
Imports System.ServiceModel.Security
Imports System.Net.Mail
Imports CryptoSysPKI

Partial Public Class frmReciboNomina
    Inherits System.Windows.Forms.Form

    'Construye el objeto almacen

    Private Sub dtFechaFinPago_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtFechaFinPago.ValueChanged

        ' Counts both ends of the period: from the 1st to the 15th DateDiff gives 14, plus one
        ' makes 15 paid days. Only a change of the end date triggers this, so changing the start
        ' date alone leaves the count unchanged.
        txtDiasPagados.Text = DateDiff(DateInterval.Day, dtFechaIniPago.Value, dtFechaFinPago.Value) + 1

    End Sub

    ''' <summary>
    ''' Sets captions, types and currency format for the seven breakdown columns. With bLimpiar it
    ''' first unbinds the grid and resets it to just the header row; without it, it only restyles
    ''' columns that are already bound, as ObtieneRecibo does after assigning a DataTable.
    ''' </summary>
    Private Sub ConfiguraDesglose(ByVal bLimpiar As Boolean)

        If bLimpiar Then
            fgDes.DataSource = Nothing
            fgDes.Rows.Count = 1
            fgDes.Cols.Count = 7
        End If

        fgDes.Cols(0).Caption = "Concepto"
        ' The concept's stored value starts with P or D, and that first letter is what
        ' fgDes_BeforeEdit reads to decide which amount columns are open.
        fgDes.Cols(0).DataMap = mapConceptos

        fgDes.Cols(1).Caption = "Descripción"

        fgDes.Cols(2).Caption = "Percepciones Gravadas"
        fgDes.Cols(2).DataType = GetType(System.Double)
        fgDes.Cols(2).Format = "c"

        fgDes.Cols(3).Caption = "Percepciones Exentas"
        fgDes.Cols(3).DataType = GetType(System.Double)
        fgDes.Cols(3).Format = "c"

        fgDes.Cols(4).Caption = "Deducciones Gravadas"
        fgDes.Cols(4).DataType = GetType(System.Double)
        fgDes.Cols(4).Format = "c"

        fgDes.Cols(5).Caption = "Deducciones Exentas"
        fgDes.Cols(5).DataType = GetType(System.Double)
        fgDes.Cols(5).Format = "c"

        fgDes.Cols(6).Caption = "Total"
        fgDes.Cols(6).DataType = GetType(System.Double)
        fgDes.Cols(6).Format = "c"

        fgDes.AutoSizeCols()

    End Sub

    ''' <summary>
    ''' Appends a blank line with no concept, so fgDes_BeforeEdit blocks its amount cells until a
    ''' concept is chosen; the amounts start at zero so CalculaTotales can add them.
    ''' </summary>
    Private Sub biDesAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biDesAdd.Click

        fgDes.Rows.Add()
        fgDes.TopRow = fgDes.Rows.Count - 1

        fgDes.SetData(fgDes.Rows.Count - 1, 0, Nothing)
        fgDes.SetData(fgDes.Rows.Count - 1, 1, "")
        fgDes.SetData(fgDes.Rows.Count - 1, 2, 0)
        fgDes.SetData(fgDes.Rows.Count - 1, 3, 0)
        fgDes.SetData(fgDes.Rows.Count - 1, 4, 0)
        fgDes.SetData(fgDes.Rows.Count - 1, 5, 0)
        fgDes.SetData(fgDes.Rows.Count - 1, 6, 0)

        fgDes.Select(fgDes.Rows.Count - 1, 0)
        fgDes.AutoSizeCols()

    End Sub

    Private Sub biDesDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles biDesDel.Click

        ' Row 0 is the header and Row is -1 when nothing is selected, so both are ignored; totals
        ' are recalculated so the removed line's amounts leave the running balance.
        If fgDes.Row > 0 Then
            fgDes.Rows.Remove(fgDes.Row)
            CalculaTotales()
        End If

    End Sub

    Private Sub fgDes_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgDes.BeforeEdit

        If e.Row > 0 Then

            ' The Total column is filled by CalculaTotales and is never typed in.
            If e.Col = 6 Then
                e.Cancel = True
                Exit Sub
            End If

            If Not IsNothing(fgDes.GetData(e.Row, 0)) Then
                ' A concept that is set but empty still blocks the four amount columns.
                If (e.Col = 2 Or e.Col = 3 Or e.Col = 4 Or e.Col = 5) And fgDes.GetData(e.Row, 0).ToString.Length = 0 Then
                    e.Cancel = True
                    Exit Sub
                End If
                Dim strTipo As String
                ' The concept's first letter decides the side: a line starting with P can fill
                ' columns 2 and 3 but not 4 and 5, and a line starting with D the reverse; any
                ' other first letter leaves all four open.
                Select Case e.Col
                    Case 2 To 3
                        strTipo = Mid(fgDes.GetData(e.Row, 0), 1, 1)
                        If strTipo = "D" Then
                            e.Cancel = True
                        End If
                    Case 4 To 5
                        strTipo = Mid(fgDes.GetData(e.Row, 0), 1, 1)
                        If strTipo = "P" Then
                            e.Cancel = True
                        End If
                End Select
            Else
                ' With no concept at all, no amount can be typed, while the concept and
                ' description cells stay editable.
                If (e.Col = 2 Or e.Col = 3 Or e.Col = 4 Or e.Col = 5) Then
                    e.Cancel = True
                End If
            End If

        End If

    End Sub

    Private Sub fgDes_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgDes.AfterEdit

        ' Runs after every edit, including concept and description edits, so column 6 and the text
        ' boxes never lag behind the grid.
        CalculaTotales()
        fgDes.AutoSizeCols()

    End Sub

    Private Sub fgDes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fgDes.KeyDown

        ' Tab from the Total cell of the last row starts a new line the same way biDesAdd does;
        ' SuppressKeyPress stops the Tab from also moving the cursor. On any other row or column
        ' Tab behaves normally.
        If e.KeyCode = Keys.Tab Then
            If fgDes.Col = 6 Then
                If fgDes.Row = fgDes.Rows.Count - 1 Then
                    e.SuppressKeyPress = True

                    fgDes.Rows.Add()
                    fgDes.TopRow = fgDes.Rows.Count - 1

                    fgDes.SetData(fgDes.Rows.Count - 1, 0, Nothing)
                    fgDes.SetData(fgDes.Rows.Count - 1, 1, "")
                    fgDes.SetData(fgDes.Rows.Count - 1, 2, 0)
                    fgDes.SetData(fgDes.Rows.Count - 1, 3, 0)
                    fgDes.SetData(fgDes.Rows.Count - 1, 4, 0)
                    fgDes.SetData(fgDes.Rows.Count - 1, 5, 0)
                    fgDes.SetData(fgDes.Rows.Count - 1, 6, 0)

                    fgDes.Select(fgDes.Rows.Count - 1, 0)
                    fgDes.AutoSizeCols()
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Walks the data rows from 1, since row 0 is the header, adding gravada plus exenta for each
    ''' side. Column 6 receives the running balance up to that row, not the row's own net:
    ''' perceptions of 1000 and 200 in row 1 and a deduction of 150 in row 2 give 1200 and then
    ''' 1050. A side is skipped for a row when either of its two cells is Nothing.
    ''' </summary>
    Private Sub CalculaTotales()

        Dim dblTotalPercepciones As Double = 0.0
        Dim dblTotalDeducciones As Double = 0.0

        For i As Integer = 1 To fgDes.Rows.Count - 1

            If Not IsNothing(fgDes.GetData(i, 2)) And Not IsNothing(fgDes.GetData(i, 3)) Then
                dblTotalPercepciones = dblTotalPercepciones + CDbl(fgDes.GetData(i, 2)) + CDbl(fgDes.GetData(i, 3))
            End If

            If Not IsNothing(fgDes.GetData(i, 4)) And Not IsNothing(fgDes.GetData(i, 5)) Then
                dblTotalDeducciones = dblTotalDeducciones + CDbl(fgDes.GetData(i, 4)) + CDbl(fgDes.GetData(i, 5))
            End If

            fgDes.SetData(i, 6, dblTotalPercepciones - dblTotalDeducciones)

        Next

        ' The amount to pay is perceptions minus deductions, so the example above shows 1200, 150
        ' and 1050.
        txtTotalPercepciones.Text = Format(dblTotalPercepciones, "c")
        txtTotalDeducciones.Text = Format(dblTotalDeducciones, "c")
        txtTotalPagar.Text = Format(dblTotalPercepciones - dblTotalDeducciones, "c")

    End Sub

    ''' <summary>
    ''' Loads the receipt identified by document type and folio. With bClonar the folio and concept
    ''' boxes keep their current text and the form is unlocked for saving as a new receipt;
    ''' otherwise the form becomes read-only.
    ''' </summary>
    Public Sub ObtieneRecibo(ByVal strTipoDocIdCon As String, ByVal dblFolioCon As Double, ByVal bClonar As Boolean)

        Dim cnnConsulta As SqlConnection = DbConn()

        ' When DbConn returns Nothing the method does nothing at all, not even the locking at its
        ' end.
        If cnnConsulta IsNot Nothing Then

            Dim cmdConsulta As New SqlCommand
            cmdConsulta.Connection = cnnConsulta
            ' A Nothing document type is sent as an empty string. The same parameter also serves
            ' the breakdown query below, because the command object is reused.
            cmdConsulta.Parameters.AddWithValue("@tipdoc_id", If(strTipoDocIdCon, ""))

            Dim drConsulta As SqlDataReader
            Dim strSql As String = ""
            Dim bCancelado As Boolean = False

            strSql = "SELECT * "
            strSql += "FROM "
            strSql += "nomina_recibo a, "
            strSql += "nomina_empleado c, "
            strSql += "cuenta_bancaria d "
            strSql += "WHERE "
            strSql += "a.nemp_id = c.nemp_id AND "
            strSql += "a.cc_numero = d.cc_numero AND "
            strSql += "a.tipdoc_id = @tipdoc_id AND "
            strSql += "a.nrec_folio = " + CStr(dblFolioCon)

            cmdConsulta.CommandText = strSql

            Try
                drConsulta = cmdConsulta.ExecuteReader()

                ' If several rows match, the controls end up holding the values of the last one.
                Do While drConsulta.Read()

                    If Not bClonar Then
                        txtFolio.Text = drConsulta("nrec_folio")
                    End If
                    dtFechaCaptura.Value = CDate(drConsulta("nrec_fecha_emision"))
                    cmbTipoDocumento.SelectedValue = drConsulta("tipdoc_id")
                    cmbEmpleado.SelectedValue = CInt(drConsulta("nemp_id"))
                    dtFechaIniPago.Value = CDate(drConsulta("nrec_fecha_inicial_pago"))
                    dtFechaFinPago.Value = CDate(drConsulta("nrec_fecha_final_pago"))
                    txtDiasPagados.Text = drConsulta("nrec_dias_pagados")
                    ' The payment date is filled from the emission date, the same column used for
                    ' the capture date.
                    dtFechaPago.Value = CDate(drConsulta("nrec_fecha_emision"))
                    ' The bank combo's key joins the bank key and the account number with a
                    ' hyphen.
                    cmbBanco.SelectedValue = drConsulta("cb_clave_banco") & "-" & drConsulta("cc_numero")
                    txtCuenta.Text = drConsulta("cb_numero_clabe")
                    If Not bClonar Then
                        txtConcepto.Text = drConsulta("nrec_concepto")
                    End If
                    txtIvaTrasladado.Text = Format(CDec(drConsulta("nrec_iva_trasladado")), "g")
                    txtIvaRetenido.Text = Format(CDec(drConsulta("nrec_iva_retenido")), "g")
                    txtIsrRetenido.Text = Format(CDec(drConsulta("nrec_isr_retenido")), "g")
                    strFolioFiscal(0) = drConsulta("nrec_folio_fiscal")
                    ' A false nrec_estatus marks the receipt as cancelled; bCancelado later keeps
                    ' biCancelar disabled.
                    If Not CBool(drConsulta("nrec_estatus")) Then
                        bCancelado = True
                        lblCancelado.Visibility = C1.Win.C1InputPanel.Visibility.Visible
                    Else
                        bCancelado = False
                        lblCancelado.Visibility = C1.Win.C1InputPanel.Visibility.Hidden
                    End If

                Loop

                ' The reader has to be closed before the same connection can run the next
                ' commands.
                drConsulta.Close()

                'Obtiene el rfc de la razón social
                strSql = "SELECT rs_rfc FROM razon_social"
                cmdConsulta.CommandText = strSql
                ' ExecuteScalar takes the first column of the first row, so if razon_social holds
                ' several rows only the first RFC is used.
                strRfc = CStr(cmdConsulta.ExecuteScalar())

                'Configura el desglose
                ConfiguraDesglose(True)

                'Consulta y despliega el desglose del recibo
                strSql = "SELECT "
                ' A line is a perception when ntp_clave has any length; its amounts then go to
                ' columns 2 and 3 and its concept gets a P prefix, otherwise they go to 4 and 5
                ' with a D prefix, matching the rule in fgDes_BeforeEdit.
                strSql += "(CASE WHEN LEN(a.ntp_clave) > 0 THEN 'P'+a.ntp_clave+'-'+b.ntp_clave_empresa ELSE 'D'+a.ntd_clave+'-'+c.ntd_clave_empresa END) AS [Concepto]"
                strSql += ",a.nrecdes_concepto AS [Descripción]"
                strSql += ",(CASE WHEN LEN(a.ntp_clave) > 0 THEN a.nrecdes_monto_gavado ELSE 0 END) AS [Percepciones Gravadas]"
                strSql += ",(CASE WHEN LEN(a.ntp_clave) > 0 THEN a.nrecdes_monto_exento ELSE 0 END) AS [Percepciones Exentas]"
                strSql += ",(CASE WHEN LEN(a.ntp_clave) > 0 THEN 0 ELSE a.nrecdes_monto_gavado END) AS [Deducciones Gravadas]"
                strSql += ",(CASE WHEN LEN(a.ntp_clave) > 0 THEN 0 ELSE a.nrecdes_monto_exento END) AS [Deducciones Exentas]"
                strSql += ",a.nrecdes_monto_total AS [Total] "
                strSql += "FROM "
                strSql += "nomina_recibo_desglose a LEFT OUTER JOIN nomina_tipo_percepcion b ON "
                strSql += "a.ntp_clave = b.ntp_clave LEFT OUTER JOIN nomina_tipo_deduccion c ON "
                strSql += "a.ntd_clave = c.ntd_clave "
                strSql += "WHERE "
                strSql += "a.tipdoc_id = @tipdoc_id AND "
                strSql += "a.nrec_folio = " + CStr(dblFolioCon)

                cmdConsulta.CommandText = strSql

                Dim adpDespliegue As New SqlDataAdapter
                Dim dtConsulta As New DataTable

                adpDespliegue.SelectCommand = cmdConsulta

                adpDespliegue.Fill(dtConsulta)

                ' Binding replaces the grid's column setup, which is why ConfiguraDesglose(False)
                ' runs right after.
                fgDes.DataSource = dtConsulta

                'Configura el desglose
                ConfiguraDesglose(False)

                ' Rewrites column 6 as the running balance, replacing the stored line totals that
                ' came from the query.
                CalculaTotales()

                'Actualiza almacen
                dblFolio = dblFolioCon

            Catch ex As Exception

                ' On an error the remaining steps are skipped, including the dblFolio update, but
                ' the connection close and the locking below still run.
                MessageBox.Show("Ocurrió el siguiente error: '" + ex.Message + "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

            cnnConsulta.Close()

            ' View mode locks every input; Cancel stays available only for receipts that are not
            ' already cancelled.
            If Not bClonar Then
                ipDatosGenerales.Enabled = False
                fgDes.AllowEditing = False
                ipTotales.Enabled = False
                tbDesglose.Enabled = False

                biGuardar.Enabled = False
                If bCancelado Then
                    biCancelar.Enabled = False
                Else
                    biCancelar.Enabled = True
                End If
            Else
                ' Clone mode unlocks everything so the loaded values can be edited and saved.
                ipDatosGenerales.Enabled = True
                fgDes.AllowEditing = True
                ipTotales.Enabled = True
                tbDesglose.Enabled = True

                biGuardar.Enabled = True
                biCancelar.Enabled = True
            End If

        End If

    End Sub

End Class
