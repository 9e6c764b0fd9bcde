' Maintains payroll employee records. A grid lists employees by name with their id in a hidden
' column, and selecting a row loads that employee into the edit controls. Saving writes the
' controls back inside one SQL Server transaction. The field intEmpId ties the flow together: 0
' means the controls hold a new employee and Guardar inserts, while any other value means they
' show an existing row and Guardar updates it. Three lookup combos are filled from catalog tables
' before any employee is loaded so the stored keys can be selected, and after a save the grid is
' reloaded and the saved employee shown again.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1InputPanel
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.ComponentModel

Public Class frmEmpleados

    ''' <summary>
    ''' Id of the employee being edited, with 0 marking a new, unsaved record. NuevaCaptura and a
    ''' failed insert set it to 0, ObtieneDatosEmpleado sets it from the row it reads, and Guardar
    ''' assigns the next free id just before inserting.
    ''' </summary>
    Dim intEmpId As Integer = 0

    Private Sub frmEmpleados_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Fills the combos first so the employee loaded next can select its stored keys in them.
        NuevaCaptura()

        ' intEmpId is 0 at this point, so the first employee in the grid, if there is one, is
        ' loaded.
        ObtieneEmpleados()

    End Sub

    Private Sub biEmpAdd_Click(sender As System.Object, e As System.EventArgs) Handles biEmpAdd.Click

        ' Resetting intEmpId to 0 makes the next save insert instead of update. All three combos
        ' are also reloaded from the database.
        NuevaCaptura()

    End Sub

    Private Sub biEmpSave_Click(sender As System.Object, e As System.EventArgs) Handles biEmpSave.Click

        If MessageBox.Show("Está seguro que quiere guardar la información", "Guardar Información",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Call Guardar()
        End If

    End Sub

    ''' <summary>
    ''' Clears the edit controls for a new employee after refilling the three lookup combos, each
    ''' through its own connection.
    ''' </summary>
    Private Sub NuevaCaptura()

        Call Regimen()
        Call PeriodicidadPago()
        Call Riesgo()

        txtNumero.Text = ""
        txtNombre.Text = ""
        txtRfc.Text = ""
        txtCurp.Text = ""

        txtCalle.Text = ""
        txtNoExt.Text = ""
        txtNoInt.Text = ""
        txtColonia.Text = ""
        txtMunicipio.Text = ""
        txtCp.Text = ""
        txtPais.Text = ""
        txtEstado.Text = ""
        txtCiudad.Text = ""
        txtEmail.Text = ""

        txtNumSegSocial.Text = ""
        txtDepartamento.Text = ""
        ' Setting the date can raise ValueChanged, which writes an antigüedad. The next line then
        ' overrides it with 0.
        dtFechaIniRelLab.Value = Now()
        txtAntiguedad.Text = "0"
        txtPuesto.Text = ""
        txtTipoContrato.Text = ""
        txtTipoJornada.Text = ""
        txtSalarioBase.Text = "0"

        txtSalarioInt.Text = "0"

        chbEstatus.Checked = True

        intEmpId = 0

    End Sub

    ''' <summary>
    ''' Prepares the grid. With bLimpiar it unbinds the grid and leaves only the header row and two
    ''' columns. Without it, it only relabels and sizes the columns that binding created. The rest
    ''' of the form reads the name from column 0 and the id from column 1, matching the column order
    ''' of the SELECT in ObtieneEmpleados.
    ''' </summary>
    Private Sub ConfiguraEmpleados(bLimpiar As Boolean)

        If bLimpiar Then
            fgEmp.DataSource = Nothing
            fgEmp.Rows.Count = 1
            fgEmp.Cols.Count = 2
        End If

        fgEmp.Cols(0).Caption = "Empleado"

        fgEmp.Cols(1).Visible = False

        fgEmp.AutoSizeCols()

    End Sub

    Private Sub ObtieneEmpleados()

        ' Clears the grid before querying, so a missing connection leaves it empty instead of
        ' stale.
        ConfiguraEmpleados(True)

        Dim Conn As SqlClient.SqlConnection = DbConn()

        If Conn IsNot Nothing Then

            Dim Comm As New SqlClient.SqlCommand

            Comm.Connection = Conn

            Dim Adapter As New SqlDataAdapter

            Dim Table As DataTable = New DataTable()

            Dim strSQL As String = ""

            strSQL = "SELECT nemp_nombre, nemp_id "
            strSQL += "FROM nomina_empleado "
            strSQL += "ORDER BY nemp_nombre ASC"

            Comm.CommandText = strSQL

            Adapter.SelectCommand = Comm

            Adapter.Fill(Table)

            fgEmp.DataSource = Table

            ConfiguraEmpleados(False)

            Conn.Close()

            ' After a save intEmpId holds the saved id, so that employee is shown again. Otherwise
            ' the first data row, row 1 below the header, is loaded. An empty table leaves the
            ' controls as they were.
            If intEmpId = 0 Then
                If fgEmp.Rows.Count > 1 Then
                    ObtieneDatosEmpleado(fgEmp.GetData(1, 1))
                End If
            Else
                ObtieneDatosEmpleado(intEmpId)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Loads the employee whose id sits in hidden column 1 of the newly selected row. Row 0 is the
    ''' header, so moving onto it is ignored.
    ''' </summary>
    Private Sub fgEmp_AfterRowColChange(sender As System.Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgEmp.AfterRowColChange

        Dim irg As CellRange = e.NewRange

        If irg.r1 > 0 Then
            ObtieneDatosEmpleado(fgEmp.GetData(e.NewRange.r1, 1))
        End If

    End Sub

    Private Sub Regimen()

        ' The data source has to be removed before Items.Clear, which throws while a ComboBox is
        ' bound.
        cmbRegimen.DataSource = Nothing

        cmbRegimen.Items.Clear()

        cmbRegimen.Text = ""

        Dim Conn As SqlClient.SqlConnection = DbConn()

        If Conn IsNot Nothing Then

            Dim Command As New SqlClient.SqlCommand

            Command.Connection = Conn

            Dim strSQL As String = "SELECT "
            strSQL += "nomrct_clave, "
            strSQL += "nomrct_descripcion "
            strSQL += "FROM "
            strSQL += "nomina_regimen_contratacion_trabajador "
            strSQL += "ORDER BY nomrct_descripcion ASC"

            Command.CommandText = strSQL

            Dim sda As SqlDataAdapter = New SqlDataAdapter()
            sda.SelectCommand = Command
            Dim ds As DataSet = New DataSet()
            sda.Fill(ds, "Regimen")

            ' The value is the key stored in the employee row, so ObtieneDatosEmpleado can select
            ' it through SelectedValue and AgregaParametros can save it back.
            cmbRegimen.ValueMember = "nomrct_clave"
            cmbRegimen.DisplayMember = "nomrct_descripcion"
            cmbRegimen.DataSource = ds.Tables("Regimen")

            Conn.Close()

        End If

    End Sub
    ''' <summary>
    ''' Same pattern as Regimen, for the payment periodicity catalog.
    ''' </summary>
    Private Sub PeriodicidadPago()

        cmbPeriodicidadPago.DataSource = Nothing

        cmbPeriodicidadPago.Items.Clear()

        cmbPeriodicidadPago.Text = ""

        Dim Conn As SqlClient.SqlConnection = DbConn()

        If Conn IsNot Nothing Then

            Dim Command As New SqlClient.SqlCommand

            Command.Connection = Conn

            Dim strSQL As String = "SELECT "
            strSQL += "npp_descripcion "
            strSQL += "FROM "
            strSQL += "nomina_periodicidad_pago "
            strSQL += "ORDER BY npp_descripcion ASC"

            Command.CommandText = strSQL

            Dim sda As SqlDataAdapter = New SqlDataAdapter()
            sda.SelectCommand = Command
            Dim ds As DataSet = New DataSet()
            sda.Fill(ds, "PerPago")

            ' Value and display are both the description, because the employee row stores the
            ' description itself and AgregaParametros sends the combo's Text.
            cmbPeriodicidadPago.ValueMember = "npp_descripcion"
            cmbPeriodicidadPago.DisplayMember = "npp_descripcion"
            cmbPeriodicidadPago.DataSource = ds.Tables("PerPago")

            Conn.Close()

        End If

    End Sub

    ''' <summary>
    ''' Same pattern as Regimen, for the job risk catalog keyed by nrp_clave.
    ''' </summary>
    Private Sub Riesgo()

        cmbRiesgoPuesto.DataSource = Nothing

        cmbRiesgoPuesto.Items.Clear()

        cmbRiesgoPuesto.Text = ""

        Dim Conn As SqlClient.SqlConnection = DbConn()

        If Conn IsNot Nothing Then

            Dim Command As New SqlClient.SqlCommand

            Command.Connection = Conn

            Dim strSQL As String = "SELECT "
            strSQL += "nrp_clave, "
            strSQL += "nrp_descripcion "
            strSQL += "FROM "
            strSQL += "nomina_riesgo_puesto "
            strSQL += "ORDER BY nrp_descripcion ASC"

            Command.CommandText = strSQL

            Dim sda As SqlDataAdapter = New SqlDataAdapter()
            sda.SelectCommand = Command
            Dim ds As DataSet = New DataSet()
            sda.Fill(ds, "Riesgo")

            cmbRiesgoPuesto.ValueMember = "nrp_clave"
            cmbRiesgoPuesto.DisplayMember = "nrp_descripcion"
            cmbRiesgoPuesto.DataSource = ds.Tables("Riesgo")

            Conn.Close()

        End If

    End Sub

    ''' <summary>
    ''' Loads one employee by id into the controls and sets intEmpId from the row read. If no row
    ''' matches, the loop never runs and the controls and intEmpId keep their previous values. The
    ''' id is an Integer, so the concatenated SQL only ever holds digits. Each column is assigned
    ''' through implicit conversion. A value that cannot convert raises an error that is shown in a
    ''' message, and the fields assigned before it stay filled.
    ''' </summary>
    Private Sub ObtieneDatosEmpleado(intConsEmpId As Integer)

        Dim Conn As SqlConnection = DbConn()

        If Conn IsNot Nothing Then

            Dim Comm As New SqlClient.SqlCommand

            Comm.Connection = Conn

            Dim rdr As SqlDataReader

            Dim strSQL As String = "SELECT * FROM nomina_empleado WHERE nemp_id = " & intConsEmpId

            Comm.CommandText = strSQL

            Try

                ' ExecuteReader needs an open connection and nothing here opens one, so DbConn
                ' must hand it back already open.
                rdr = Comm.ExecuteReader()

                While rdr.Read

                    intEmpId = rdr("nemp_id")

                    txtNumero.Text = rdr("nemp_numero")
                    txtNombre.Text = rdr("nemp_nombre")
                    txtRfc.Text = rdr("nemp_rfc")
                    txtCurp.Text = rdr("nemp_curp")

                    txtCalle.Text = rdr("nemp_calle")
                    txtNoExt.Text = rdr("nemp_no_exterior")
                    txtNoInt.Text = rdr("nemp_no_interior")
                    txtColonia.Text = rdr("nemp_colonia")
                    txtMunicipio.Text = rdr("nemp_municipio")
                    txtCp.Text = rdr("nemp_cp")
                    txtPais.Text = rdr("nemp_pais")
                    txtEstado.Text = rdr("nemp_estado")
                    txtCiudad.Text = rdr("nemp_ciudad")
                    txtEmail.Text = rdr("nemp_email")

                    ' The key picks the matching catalog row loaded by Regimen, which is why the
                    ' combos are filled before any employee is read.
                    cmbRegimen.SelectedValue = CInt(rdr("nomrct_clave"))

                    txtNumSegSocial.Text = rdr("nemp_numero_seguridad_social")
                    txtDepartamento.Text = rdr("nemp_departamento")
                    ' Assigning the date raises ValueChanged, so antigüedad is recomputed from the
                    ' date rather than read from nemp_antiguedad.
                    dtFechaIniRelLab.Value = rdr("nemp_fecha_inicio_relacion_laboral")
                    txtPuesto.Text = rdr("nemp_puesto")
                    txtTipoContrato.Text = rdr("nemp_tipo_contrato")
                    txtTipoJornada.Text = rdr("nemp_tipo_jornada")

                    cmbPeriodicidadPago.SelectedValue = rdr("nemp_periodicidad_pago")
                    txtSalarioBase.Text = rdr("nemp_salario_base")

                    cmbRiesgoPuesto.SelectedValue = CInt(rdr("nrp_clave"))
                    txtSalarioInt.Text = rdr("nemp_salario_diario_integrado")

                    ' Guardar writes this column as 1 for checked and 0 for unchecked, and the
                    ' value is converted back to Boolean here.
                    chbEstatus.Checked = rdr("nemp_estatus")

                End While

                rdr.Close()

            Catch ex As Exception

                Conn.Close()

                MessageBox.Show("Ocurrió el siguiente error: '" + ex.Message + "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Exit Sub

            End Try

            Conn.Close()

        End If

    End Sub

    ''' <summary>
    ''' Shows antigüedad in whole weeks, because DateDiff with DateInterval.Weekday counts weeks
    ''' from the start date to now. A start 20 days ago gives 2. A start less than 7 days ago gives
    ''' 0, which is shown as 1. A future start gives a negative count, such as -1 for 10 days ahead.
    ''' </summary>
    Private Sub dtFechaIniRelLab_ValueChanged(sender As Object, e As EventArgs) Handles dtFechaIniRelLab.ValueChanged

        If DateDiff(DateInterval.Weekday, dtFechaIniRelLab.Value, Now) = 0 Then

            txtAntiguedad.Text = "1"

        Else

            txtAntiguedad.Text = DateDiff(DateInterval.Weekday, dtFechaIniRelLab.Value, Now).ToString

        End If

    End Sub

    ''' <summary>
    ''' Cancelling keeps focus in the box until the text is numeric. IsNumeric rejects an empty
    ''' string, so a cleared box holds focus until a number is typed.
    ''' </summary>
    Private Sub txtSalarioBase_Validating(sender As Object, e As CancelEventArgs) Handles txtSalarioBase.Validating

        If Not IsNumeric(txtSalarioBase.Text) Then e.Cancel = True

    End Sub

    ''' <summary>
    ''' Same rule as the base salary box, applied to the integrated daily salary.
    ''' </summary>
    Private Sub txtSalarioInt_Validating(sender As Object, e As CancelEventArgs) Handles txtSalarioInt.Validating

        If Not IsNumeric(txtSalarioInt.Text) Then e.Cancel = True

    End Sub

    ''' <summary>
    ''' Validates the required fields in a fixed order and stops at the first gap, showing a message
    ''' and focusing that control. It then inserts or updates inside one transaction. Each failure
    ''' path rolls back, closes the connection and exits before the commit, so a failed save leaves
    ''' no partial write. On success it commits and reloads the grid.
    ''' </summary>
    Private Sub Guardar()

        If txtNumero.Text.Length = 0 Then

            MessageBox.Show("Necesita capturar el número de empleado.", "Falta información", MessageBoxButtons.OK, MessageBoxIcon.Error)

            txtNumero.Focus()

            Exit Sub

        End If

        If txtNombre.Text.Length = 0 Then

            MessageBox.Show("Necesita capturar el nombre del empleado.", "Falta información", MessageBoxButtons.OK, MessageBoxIcon.Error)

            txtNombre.Focus()

            Exit Sub

        End If

        If txtRfc.Text.Length = 0 Then

            MessageBox.Show("Necesita capturar el RFC del empleado.", "Falta información", MessageBoxButtons.OK, MessageBoxIcon.Error)

            txtRfc.Focus()

            Exit Sub

        End If

        If txtCurp.Text.Length = 0 Then

            MessageBox.Show("Necesita capturar el CURP del empleado.", "Falta información", MessageBoxButtons.OK, MessageBoxIcon.Error)

            txtCurp.Focus()

            Exit Sub

        End If

        If txtPais.Text.Length = 0 Then

            MessageBox.Show("Necesita capturar el país.", "Falta información", MessageBoxButtons.OK, MessageBoxIcon.Error)

            txtPais.Focus()

            Exit Sub

        End If

        If txtEstado.Text.Length = 0 Then

            MessageBox.Show("Necesita capturar el estado.", "Falta información", MessageBoxButtons.OK, MessageBoxIcon.Error)

            txtEstado.Focus()

            Exit Sub

        End If

        If cmbRegimen.Text.Length = 0 Then

            MessageBox.Show("Necesita capturar el régimen.", "Falta información", MessageBoxButtons.OK, MessageBoxIcon.Error)

            cmbRegimen.Focus()

            Exit Sub

        End If

        If cmbPeriodicidadPago.Text.Length = 0 Then

            MessageBox.Show("Necesita capturar la periodicidad de pago.", "Falta información", MessageBoxButtons.OK, MessageBoxIcon.Error)

            cmbPeriodicidadPago.Focus()

            Exit Sub

        End If

        ' Validating only fires when focus leaves the box, so the salary is checked again here
        ' before it is sent.
        If Not IsNumeric(txtSalarioBase.Text) Then

            MessageBox.Show("Necesita capturar el salario base.", "Falta información", MessageBoxButtons.OK, MessageBoxIcon.Error)

            txtSalarioBase.Focus()

            Exit Sub

        End If

        Dim Conn As SqlConnection = DbConn()

        If Conn IsNot Nothing Then

            Dim Command As SqlClient.SqlCommand

            Dim strSQL As String

            ' The id lookup and the write both run in this transaction, so the locks taken by the
            ' id query last until the commit or rollback.
            Dim Transaction As SqlClient.SqlTransaction = Conn.BeginTransaction

            Command = New SqlClient.SqlCommand

            Command.Connection = Conn

            Command.Transaction = Transaction

            If intEmpId = 0 Then

                ' ISNULL gives 1 for an empty table. Otherwise the result is the highest id plus
                ' one, so ids 1, 2 and 5 yield 6. The locks are held until the transaction ends, so
                ' a second user saving at the same time waits and then takes the next id.
                strSQL = "SELECT ISNULL(MAX(nemp_id),0) + 1 FROM nomina_empleado WITH (UPDLOCK, HOLDLOCK) "

                Command.CommandText = strSQL

                Try

                    ' ExecuteScalar returns the first column of the first row, which is converted
                    ' implicitly to Integer.
                    intEmpId = Command.ExecuteScalar()

                Catch ex As Exception

                    Transaction.Rollback()

                    Conn.Close()

                    ' Reset so that a retry inserts again instead of updating an id that was never
                    ' stored.
                    intEmpId = 0

                    MessageBox.Show("Ocurrió el siguiente error: '" + ex.Message + "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Exit Sub

                End Try

                If intEmpId <> 0 Then

                    ' No column list is given, so the values must follow the table's column order:
                    ' the id, the personal and address fields, régimen, the labor fields,
                    ' periodicity, base salary, risk, integrated salary and status.
                    strSQL = "INSERT INTO nomina_empleado "
                    strSQL += "VALUES("
                    strSQL &= intEmpId
                    strSQL += ",@numero"
                    strSQL += ",@nombre"
                    strSQL += ",@rfc"
                    strSQL += ",@curp"

                    strSQL += ",@calle"
                    strSQL += ",@no_exterior"
                    strSQL += ",@no_interior"
                    strSQL += ",@colonia"
                    strSQL += ",@municipio"
                    strSQL += ",@cp"
                    strSQL += ",@pais"
                    strSQL += ",@estado"
                    strSQL += ",@ciudad"
                    strSQL += ",@email"

                    strSQL += ",@regimen"
                    strSQL += ",@num_seg_social"
                    strSQL += ",@departamento"
                    strSQL += ",@fecha_ini_rel_lab"
                    strSQL += ",@antiguedad"
                    strSQL += ",@puesto"
                    strSQL += ",@tipo_contrato"
                    strSQL += ",@tipo_jornada"

                    strSQL += ",@periodicidad_pago"
                    strSQL += ",@salario_base"

                    strSQL += ",@riesgo_puesto"
                    strSQL += ",@salario_int"
                    ' Status is written as a literal 1 or 0 rather than as a parameter.
                    If chbEstatus.Checked Then
                        strSQL += ",1)"
                    Else
                        strSQL += ",0)"
                    End If

                    ' The parameter names that AgregaParametros adds must match the names used in
                    ' this text.
                    AgregaParametros(Command)

                    Command.CommandText = strSQL

                    Try

                        ' An INSERT returns no result set, so ExecuteScalar is used here only to
                        ' run the statement.
                        Command.ExecuteScalar()

                    Catch ex As Exception

                        Transaction.Rollback()

                        Conn.Close()

                        intEmpId = 0

                        MessageBox.Show("Ocurrió el siguiente error: '" + ex.Message + "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Exit Sub

                    End Try

                End If

            Else

                strSQL = "UPDATE nomina_empleado "
                strSQL += "SET "
                strSQL += "nemp_numero = @numero"
                strSQL += ",nemp_nombre = @nombre"
                strSQL += ",nemp_rfc = @rfc"
                strSQL += ",nemp_curp = @curp"

                strSQL += ",nemp_calle = @calle"
                strSQL += ",nemp_no_exterior = @no_exterior"
                strSQL += ",nemp_no_interior = @no_interior"
                strSQL += ",nemp_colonia = @colonia"
                strSQL += ",nemp_municipio = @municipio"
                strSQL += ",nemp_cp = @cp"
                strSQL += ",nemp_pais = @pais"
                strSQL += ",nemp_estado = @estado"
                strSQL += ",nemp_ciudad = @ciudad"
                strSQL += ",nemp_email = @email"

                strSQL += ",nomrct_clave = @regimen"
                strSQL += ",nemp_numero_seguridad_social = @num_seg_social"
                strSQL += ",nemp_departamento = @departamento"
                strSQL += ",nemp_fecha_inicio_relacion_laboral = @fecha_ini_rel_lab"
                strSQL += ",nemp_antiguedad = @antiguedad"
                strSQL += ",nemp_puesto = @puesto"
                strSQL += ",nemp_tipo_contrato = @tipo_contrato"
                strSQL += ",nemp_tipo_jornada = @tipo_jornada"

                strSQL += ",nemp_periodicidad_pago = @periodicidad_pago"
                strSQL += ",nemp_salario_base = @salario_base"

                strSQL += ",nrp_clave = @riesgo_puesto"
                strSQL += ",nemp_salario_diario_integrado = @salario_int"

                If chbEstatus.Checked Then
                    strSQL += ",nemp_estatus = 1 "
                Else
                    strSQL += ",nemp_estatus = 0 "
                End If

                strSQL += "WHERE "
                ' intEmpId is an Integer, so only digits are appended. An id with no matching row
                ' updates nothing and raises no error.
                strSQL += "nemp_id = " & intEmpId

                AgregaParametros(Command)

                Command.CommandText = strSQL

                Try

                    Command.ExecuteScalar()

                Catch ex As Exception

                    Transaction.Rollback()

                    Conn.Close()

                    ' intEmpId is kept after an update failure, so the controls still refer to the
                    ' existing employee.
                    MessageBox.Show("Ocurrió el siguiente error: '" + ex.Message + "'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Exit Sub

                End Try

            End If

            Transaction.Commit()

            Conn.Close()

            MessageBox.Show("La información se guardó correctamente!", "Información guardada", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' intEmpId now holds the saved id, so the reload shows this employee again instead of
            ' the first row.
            Call ObtieneEmpleados()

        End If

    End Sub

    ''' <summary>
    ''' Binds every control value that the INSERT and UPDATE texts use. AddWithValue takes the SQL
    ''' type from the .NET value, so text box contents are sent as strings and SQL Server converts
    ''' them for numeric columns.
    ''' </summary>
    Private Sub AgregaParametros(Command As SqlClient.SqlCommand)

        ' Clearing first means each name is added only once, even when the command has been used
        ' before.
        Command.Parameters.Clear()

        Command.Parameters.AddWithValue("@numero", txtNumero.Text)
        Command.Parameters.AddWithValue("@nombre", txtNombre.Text)
        Command.Parameters.AddWithValue("@rfc", txtRfc.Text)
        Command.Parameters.AddWithValue("@curp", txtCurp.Text)

        Command.Parameters.AddWithValue("@calle", txtCalle.Text)
        Command.Parameters.AddWithValue("@no_exterior", txtNoExt.Text)
        Command.Parameters.AddWithValue("@no_interior", txtNoInt.Text)
        Command.Parameters.AddWithValue("@colonia", txtColonia.Text)
        Command.Parameters.AddWithValue("@municipio", txtMunicipio.Text)
        Command.Parameters.AddWithValue("@cp", txtCp.Text)
        Command.Parameters.AddWithValue("@pais", txtPais.Text)
        Command.Parameters.AddWithValue("@estado", txtEstado.Text)
        Command.Parameters.AddWithValue("@ciudad", txtCiudad.Text)
        Command.Parameters.AddWithValue("@email", txtEmail.Text)

        Command.Parameters.AddWithValue("@regimen", cmbRegimen.SelectedValue)
        Command.Parameters.AddWithValue("@num_seg_social", txtNumSegSocial.Text)
        Command.Parameters.AddWithValue("@departamento", txtDepartamento.Text)
        ' The date is sent as yyyyMMdd text, a form SQL Server reads as a date whatever its
        ' language setting. The time of day is dropped.
        Command.Parameters.AddWithValue("@fecha_ini_rel_lab", Format(dtFechaIniRelLab.Value, "yyyyMMdd"))
        ' Sends the week count shown in the box, as computed by the date's ValueChanged handler.
        Command.Parameters.AddWithValue("@antiguedad", txtAntiguedad.Text)
        Command.Parameters.AddWithValue("@puesto", txtPuesto.Text)
        Command.Parameters.AddWithValue("@tipo_contrato", txtTipoContrato.Text)
        Command.Parameters.AddWithValue("@tipo_jornada", txtTipoJornada.Text)

        ' Uses Text rather than SelectedValue, because this combo's value and display are the same
        ' description column.
        Command.Parameters.AddWithValue("@periodicidad_pago", cmbPeriodicidadPago.Text)
        Command.Parameters.AddWithValue("@salario_base", txtSalarioBase.Text)

        Command.Parameters.AddWithValue("@riesgo_puesto", cmbRiesgoPuesto.SelectedValue)
        Command.Parameters.AddWithValue("@salario_int", txtSalarioInt.Text)

    End Sub

End Class
