Imports ZenlaLix

' The login dialog. The licence date (PP) of each company stays in force: only an expired
' one is written here, and the licensed state is prepared the way Load leaves it.
Public Class LoginTests

    Private Function Abre() As frmLogin
        Datos.Prepara()
        ' The settings are written before the form is created so that Load reads them. This
        ' company reaches dtRazonesSociales with status 0 but is not offered in the combo.
        SaveSetting("ANT", "SystemInfo", "ANTBOF", "Empresa vencida:V1")
        SaveSetting("ANT", "ANTBOFV1", "PP", ")!)!@)@)")
        Dim frm As New frmLogin()
        frm.Show()
        Ui.Pump(200)
        Return frm
    End Function

    ' What Load leaves for a licensed company: the company in the list and its server setting.
    Private Sub Licenciada(frm As frmLogin)
        ' The server setting is stored under the key T1, which matches the Key column of the row
        ' added next.
        SaveSetting("ANT", "ANTBOFT1", "LOCAL", Datos.Servidor)
        ' The sixth value, 1, fills Estatus.
        modZenlaLix.dtRazonesSociales.Rows.Add(1, "Empresa de Pruebas", "AAA010101AAA", "T1", "", 1, Datos.Servidor, "")
        ' Only these columns are bound to the combo, showing RazonSocial.
        Dim activas = modZenlaLix.dtRazonesSociales.DefaultView.ToTable(False, "Id", "RazonSocial", "RFC", "Key", "Fecha", "Local", "Remoto")
        frm.cmbRazonSocial.DataSource = activas
        frm.cmbRazonSocial.ValueMember = "id"
        frm.cmbRazonSocial.DisplayMember = "RazonSocial"
        ' Selecting LOCAL picks the server setting written above.
        frm.cmbServidor.SelectedValue = "LOCAL"
    End Sub

    <Fact>
    Sub SoloLicenciadasYEntra()
        Dim frm = Abre()
        ' The expired company is listed with status 0, and the combo offers nothing.
        Assert.Equal("Empresa vencida", modZenlaLix.dtRazonesSociales.Rows(0)("RazonSocial"))
        Assert.Equal(0, modZenlaLix.dtRazonesSociales.Rows(0)("Estatus"))
        Assert.Equal(0, frm.cmbRazonSocial.Items.Count)

        Licenciada(frm)
        ' strUsrId is cleared so the next assertion shows that the login itself set it.
        modZenlaLix.strUsrId = ""
        frm.txtUsr.Text = "admin"
        frm.txtPwd.Text = "secreto"
        ' No message may appear. The dialog closes with OK and copies the company's server into
        ' strServidor.
        Assert.Empty(Ui.Answering({}, Sub() frm.btnLogin.PerformClick()))
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        Assert.Equal("admin", modZenlaLix.strUsrId)
        Assert.Equal(Datos.Servidor, modZenlaLix.strServidor)
        Assert.True(frm.IsDisposed OrElse Not frm.Visible)
    End Sub

    <Fact>
    Sub Mensajes()
        Dim frm = Abre()
        Dim intento = Function(usr As String, pwd As String)
                          frm.txtUsr.Text = usr
                          frm.txtPwd.Text = pwd
                          Return Ui.Answering({"OK"}, Sub() frm.btnLogin.PerformClick())
                      End Function
        ' Each attempt shows one box, checked in this order: the company first, then the user,
        ' where a blank " " counts as missing, then the password.
        Assert.Equal({"FALTA INFORMACION|Falta especificar la Razón Social."}, intento("admin", "secreto"))
        Licenciada(frm)
        Assert.Equal({"FALTA INFORMACION|Falta especificar el Usuario."}, intento(" ", "secreto"))
        Assert.Equal({"FALTA INFORMACION|Falta especificar el Password."}, intento("admin", ""))
        Assert.Equal({"DATOS INCORRECTOS|El usuario o password son incorrectos."}, intento("admin", "otra"))
        ' An inactive user with the right password gets the same refusal as a wrong password.
        Assert.Equal({"DATOS INCORRECTOS|El usuario o password son incorrectos."}, intento("baja", "secreto"))
        frm.Close()
    End Sub

End Class
