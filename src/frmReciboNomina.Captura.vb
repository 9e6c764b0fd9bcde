' Captures a payroll receipt. Loading the form or pressing New calls NuevaCaptura, which
' re-enables the panels, sets dblFolio to 0 and the totals to "0", and refills the document-type,
' employee and bank-account lists from SQL Server. The buttons hand off to the listing form, to
' Guardar and to Cancelar, each behind a Yes/No prompt where one is asked. Cancel acts only when
' dblFolio is not 0. The date pickers reject a start date later than the end date and fill the
' paid-days count.
Imports System.Data.SqlClient

Partial Public Class frmReciboNomina
    Inherits System.Windows.Forms.Form

#Region "Eventos del formulario y controles"
    Private Sub frmReciboNomina_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        NuevaCaptura()
    End Sub

    Private Sub biBuscar_Click(sender As Object, e As EventArgs) Handles biBuscar.Click
        ' Gives the listing form a reference to this form before showing it.
        frmReciboNominaListado.VentanaRecibo = Me
        frmReciboNominaListado.BringToFront()
        frmReciboNominaListado.Opacity = 100
        frmReciboNominaListado.Show()
    End Sub

    Private Sub biNuevo_Click(sender As Object, e As EventArgs) Handles biNuevo.Click
        NuevaCaptura()
    End Sub

    Private Sub biGuardar_Click(sender As Object, e As EventArgs) Handles biGuardar.Click
        ' Guardar runs only when the user answers Yes.
        If MessageBox.Show("Está seguro que quiere guardar la información", "Guardar Información", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Guardar()
        End If
    End Sub

    Private Sub biCancelar_Click(sender As Object, e As EventArgs) Handles biCancelar.Click
        ' A folio of 0 means a new, unsaved capture, since NuevaCaptura sets it to 0, so Cancel
        ' does nothing for it.
        If dblFolio <> 0 Then
            If MessageBox.Show("Está seguro quiere cancelar este recibo?", "CANCELAR RECIBO", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Cancelar()
            End If
        End If
    End Sub

    Private Sub biCerrar_Click(sender As Object, e As EventArgs) Handles biCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The display text comes from CuentasBancarias as "name(clabe)". The account is the text after
    ''' the first "(" with the last character dropped. For "BANCO(012345)", InStr gives 6, Mid from
    ''' 7 gives "012345)", and trimming leaves "012345". With no "(", InStr returns 0, so the whole
    ''' text is kept minus its last character. An account whose name or CLABE is NULL reads as an
    ''' empty text and leaves the account empty.
    ''' </summary>
    Private Sub cmbBanco_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBanco.SelectedIndexChanged
        ' SelectedValue is Nothing while the list is being cleared or rebound, such as when
        ' CuentasBancarias sets DataSource to Nothing, so the account box is left alone then.
        If cmbBanco.SelectedValue IsNot Nothing Then
            Dim Cuenta As String = Mid(cmbBanco.Text, InStr(cmbBanco.Text, "(") + 1)
            If Cuenta.Length > 0 Then Cuenta = Mid(Cuenta, 1, Cuenta.Length - 1)
            txtCuenta.Text = Cuenta
        End If
    End Sub

    Private Sub dtFechaIniPago_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dtFechaIniPago.Validating
        ' Both pickers test the same condition, so the reversed range is caught whichever one
        ' loses focus. Setting e.Cancel keeps the focus in the picker.
        If dtFechaIniPago.Value > dtFechaFinPago.Value Then
            MessageBox.Show("La fecha de inicio de pago no puede ser mayor a la fecha final de pago.", "Fecha incorrecta", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
    End Sub

    Private Sub dtFechaFinPago_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dtFechaFinPago.Validating
        If dtFechaIniPago.Value > dtFechaFinPago.Value Then
            MessageBox.Show("La fecha final de pago no puede ser menor a la fecha inicial de pago.", "Fecha incorrecta", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
    End Sub

    Private Sub dtFechaIniPago_ValueChanged(sender As Object, e As EventArgs) Handles dtFechaIniPago.ValueChanged
        ' DateDiff counts day boundaries crossed, so the time of day is ignored, and the +1 makes
        ' the count include both ends. From the 1st to the 15th gives 14 + 1 = 15. A start date on
        ' the 10th with an end date on the 5th gives -5 + 1 = -4.
        txtDiasPagados.Text = DateDiff(DateInterval.Day, dtFechaIniPago.Value, dtFechaFinPago.Value) + 1
    End Sub

#End Region

#Region "Metodo y funciones del formulario"
    ''' <summary>
    ''' Reloading the lists each time picks up rows added or disabled since the last capture.
    ''' </summary>
    Public Sub NuevaCaptura()
        ipDatosGenerales.Enabled = True
        fgDes.AllowEditing = True
        ipTotales.Enabled = True
        tbDesglose.Enabled = True
        biGuardar.Enabled = True
        biCancelar.Enabled = True
        lblCancelado.Visibility = C1.Win.C1InputPanel.Visibility.Collapsed
        dblFolio = 0
        strFolioFiscal(0) = ""
        ConfiguraDesglose(True)

        txtFolio.Text = ""
        dtFechaCaptura.Value = Now
        TiposDocumento()
        Empleados()
        CuentasBancarias()
        dtFechaIniPago.Value = Now
        dtFechaFinPago.Value = Now
        ' Setting the start date above can raise ValueChanged against the previous end date, so
        ' the paid-days count is reset to 0 afterward.
        txtDiasPagados.Text = 0
        dtFechaPago.Value = Now
        txtConcepto.Text = ""

        'items del desglose
        txtIvaTrasladado.Text = "0"
        txtIvaRetenido.Text = "0"
        txtIsrRetenido.Text = "0"

        txtTotalPercepciones.Text = "0"
        txtTotalDeducciones.Text = "0"
        txtTotalPagar.Text = "0"
    End Sub

    ''' <summary>
    ''' Fills the document-type list with active types (estatus 1) of classification 6. Each name is
    ''' joined with its branch's trade name, as "name (branch)". If DbConn returns Nothing, the list
    ''' stays empty.
    ''' </summary>
    Private Sub TiposDocumento()
        ' A bound ComboBox does not allow Items.Clear, so the binding is removed first.
        cmbTipoDocumento.DataSource = Nothing
        cmbTipoDocumento.Items.Clear()
        cmbTipoDocumento.Text = ""
        Dim cnn As SqlConnection
        cnn = DbConn()
        If Not cnn Is Nothing Then
            Dim cmd As New SqlCommand
            cmd.Connection = cnn
            Dim strsql As String
            strsql = "SELECT "
            strsql &= "a.tipdoc_id, "
            strsql &= "(a.tipdoc_nombre + ' (' + b.suc_nombre_comercial + ')') AS tipdoc_nombre "
            strsql &= "FROM "
            strsql &= "tipo_documento a, "
            strsql &= "sucursal b "
            strsql &= "WHERE "
            strsql &= "a.suc_id = b.suc_id AND "
            strsql &= "a.tipdoc_clasificacion = 6 AND "
            strsql &= "a.tipdoc_estatus = 1 "
            cmd.CommandText = strsql
            Dim dad As New SqlDataAdapter
            dad.SelectCommand = cmd
            Dim ds As New DataSet
            dad.Fill(ds, "TipoDoc")
            cmbTipoDocumento.ValueMember = "tipdoc_id"
            cmbTipoDocumento.DisplayMember = "tipdoc_nombre"
            ' ValueMember and DisplayMember are set before DataSource, so the new binding uses
            ' those columns.
            cmbTipoDocumento.DataSource = ds.Tables("TipoDoc")
            cnn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills the employee list with active employees (estatus 1), sorted by name, with nemp_id as
    ''' the value.
    ''' </summary>
    Private Sub Empleados()
        cmbEmpleado.DataSource = Nothing
        cmbEmpleado.Items.Clear()
        cmbEmpleado.Text = ""
        Dim cnn As SqlConnection
        cnn = DbConn()
        If Not cnn Is Nothing Then
            Dim cmd As New SqlCommand
            cmd.Connection = cnn
            Dim strsql As String
            strsql = "SELECT "
            strsql &= "nemp_id, "
            strsql &= "nemp_nombre "
            strsql &= "FROM "
            strsql &= "nomina_empleado "
            strsql &= "WHERE "
            strsql &= "nemp_estatus = 1 "
            strsql &= "ORDER BY nemp_nombre ASC"
            cmd.CommandText = strsql
            Dim dad As New SqlDataAdapter
            dad.SelectCommand = cmd
            Dim ds As New DataSet
            dad.Fill(ds, "Empleados")
            cmbEmpleado.ValueMember = "nemp_id"
            cmbEmpleado.DisplayMember = "nemp_nombre"
            cmbEmpleado.DataSource = ds.Tables("Empleados")
            cnn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills the bank list. The value is "bank key-account number" and the display text is "bank
    ''' name(CLABE)", sorted by that display text.
    ''' </summary>
    Private Sub CuentasBancarias()
        cmbBanco.DataSource = Nothing
        cmbBanco.Items.Clear()
        cmbBanco.Text = ""
        Dim cnn As SqlConnection
        cnn = DbConn()
        If Not cnn Is Nothing Then
            Dim cmd As New SqlCommand
            cmd.Connection = cnn
            Dim strsql As String
            strsql = "SELECT "
            ' In SQL Server, + with a NULL operand yields NULL by default, so a missing account
            ' number makes the whole key NULL.
            strsql &= "(cb_clave_banco+'-'+cc_numero) AS clave, "
            strsql &= "cb_nombre_banco + '(' + cb_numero_clabe + ')' AS banco "
            strsql &= "FROM "
            strsql &= "cuenta_bancaria "
            strsql &= "WHERE "
            ' Comparing NULL with '' is never true, so this excludes rows whose bank key is NULL
            ' as well as those where it is empty.
            strsql &= "cb_clave_banco <> '' "
            strsql &= "ORDER BY cb_nombre_banco + '(' + cb_numero_clabe + ')' ASC"
            cmd.CommandText = strsql
            Dim dad As New SqlDataAdapter
            dad.SelectCommand = cmd
            Dim ds As New DataSet
            dad.Fill(ds, "Banco")
            cmbBanco.ValueMember = "clave"
            cmbBanco.DisplayMember = "banco"
            cmbBanco.DataSource = ds.Tables("Banco")
            cnn.Close()
        End If
    End Sub

#End Region
End Class
