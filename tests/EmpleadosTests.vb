Imports ZenlaLix

' The employees screen.
Public Class EmpleadosTests

    ''' <summary>
    ''' Resets the database, then pumps messages for 200 ms after Show so Load has filled the grid
    ''' and selected its first row before any assertion runs.
    ''' </summary>
    Private Function Abre() As frmEmpleados
        Datos.Prepara()
        Dim frm As New frmEmpleados()
        frm.Show()
        Ui.Pump(200)
        Return frm
    End Function

    ''' <summary>
    ''' Ui.Answering answers each message box raised by the save click with the next response, in
    ''' order. The result lists each box as "title|text", which the asserts compare.
    ''' </summary>
    Private Function Guarda(frm As frmEmpleados, ParamArray respuestas As String()) As List(Of String)
        Return Ui.Answering(respuestas, Sub() frm.biEmpSave.PerformClick())
    End Function

    <Fact>
    Sub ListaEligeActualizaEInserta()
        Dim frm = Abre()
        ' Three rows are the header plus the two employees. The first employee is selected on
        ' load, so its name is already in the editor.
        Assert.Equal(3, frm.fgEmp.Rows.Count)
        Assert.Equal("Ana López", frm.fgEmp.GetData(1, 0))
        Assert.Equal("Ana López", frm.txtNombre.Text)
        ' Clicking a cell of row 2 loads that employee into the editor; its inactive flag shows as
        ' an unchecked box.
        Ui.Clic(frm.fgEmp, 2, 5)
        Assert.Equal("Beto Ruiz", frm.txtNombre.Text)
        Assert.Equal("Sueldos y salarios", frm.cmbRegimen.Text)
        Assert.Equal("Quincenal", frm.cmbPeriodicidadPago.Text)
        Assert.Equal("Clase I", frm.cmbRiesgoPuesto.Text)
        Assert.False(frm.chbEstatus.Checked)

        frm.txtPuesto.Text = "Gerente"
        ' A save answered Yes and then OK shows the confirmation and the success box. The update
        ' touches only employee 2, and the count stays at two.
        Assert.Equal({"Guardar Información|Está seguro que quiere guardar la información",
                      "Información guardada|La información se guardó correctamente!"}, Guarda(frm, "Yes", "OK"))
        Assert.Equal("Gerente", Datos.Scalar("SELECT nemp_puesto FROM nomina_empleado WHERE nemp_id = 2"))
        Assert.Equal(2, Datos.Scalar("SELECT COUNT(*) FROM nomina_empleado"))

        ' Add clears the editor. The six boxes filled next are the required fields that
        ' FaltantesEnOrdenYRespuestaNo checks one by one.
        frm.biEmpAdd.PerformClick()
        Assert.Equal("", frm.txtNombre.Text)
        For Each t In {frm.txtNumero, frm.txtNombre, frm.txtRfc, frm.txtCurp, frm.txtPais, frm.txtEstado}
            t.Text = "Carla"
        Next
        ' The risk class's SelectedValue 3 is what lands in nrp_clave.
        frm.cmbRiesgoPuesto.SelectedValue = 3
        frm.txtSalarioBase.Text = "410.5"
        ' The new employee takes id 3 after the existing 1 and 2. The grid grows to four rows and
        ' keeps the new record selected.
        Assert.Equal(2, Guarda(frm, "Yes", "OK").Count)
        Assert.Equal("Carla", Datos.Scalar("SELECT nemp_nombre FROM nomina_empleado WHERE nemp_id = 3"))
        Assert.Equal(410.5, Datos.Scalar("SELECT nemp_salario_base FROM nomina_empleado WHERE nemp_id = 3"))
        Assert.Equal(3, Datos.Scalar("SELECT nrp_clave FROM nomina_empleado WHERE nemp_id = 3"))
        Assert.Equal(4, frm.fgEmp.Rows.Count)
        Assert.Equal("Carla", frm.txtNombre.Text)
        frm.Close()
    End Sub

    <Fact>
    Sub FaltantesEnOrdenYRespuestaNo()
        Dim frm = Abre()
        frm.biEmpAdd.PerformClick()
        Dim orden = {frm.txtNumero, frm.txtNombre, frm.txtRfc, frm.txtCurp, frm.txtPais, frm.txtEstado}
        Dim avisos = {"el número de empleado", "el nombre del empleado", "el RFC del empleado", "el CURP del empleado", "el país", "el estado"}
        For i = 0 To orden.Length - 1
            ' Each save reports only the first missing field, in this order. Skip(1) drops the
            ' confirmation box, and filling the field moves the complaint to the next one.
            Assert.Equal({"Falta información|Necesita capturar " & avisos(i) & "."}, Guarda(frm, "Yes", "OK").Skip(1))
            orden(i).Text = "X"
        Next
        ' A salary that does not parse as a number is reported as missing.
        frm.txtSalarioBase.Text = "mucho"
        Assert.Equal({"Falta información|Necesita capturar el salario base."}, Guarda(frm, "Yes", "OK").Skip(1))
        frm.txtSalarioBase.Text = "100"
        ' Answering No to the confirmation shows only that box and writes nothing, so the count
        ' stays at two.
        Assert.Single(Guarda(frm, "No"))
        Assert.Equal(2, Datos.Scalar("SELECT COUNT(*) FROM nomina_empleado"))
        frm.Close()
    End Sub

    <Fact>
    Sub AntiguedadEnSemanas()
        Dim frm = Abre()
        ' Seniority is shown in weeks and follows each change of start date. A start 20 days back
        ' gives 2, one 3 days back gives 1, and a start 15 days ahead gives a negative count, −2.
        frm.dtFechaIniRelLab.Value = Now.AddDays(-20)
        Assert.Equal("2", frm.txtAntiguedad.Text)
        frm.dtFechaIniRelLab.Value = Now.AddDays(-3)
        Assert.Equal("1", frm.txtAntiguedad.Text)
        frm.dtFechaIniRelLab.Value = Now.AddDays(15)
        Assert.Equal("-2", frm.txtAntiguedad.Text)
        frm.Close()
    End Sub

End Class
