''' <summary>
''' Login dialog that reads the list of business names (razones sociales) kept in the application's
''' registry settings, keeps those whose date has not yet passed, and checks a user name and
''' password against the usuario table. frmLogin_Load parses the ANTBOF setting into
''' dtRazonesSociales, filters it into dtRazonesSocialesActivas and binds both combos.
''' btnLogin_Click then maps the chosen Id back to its key, reads the LOCAL or REMOTO server setting
''' into strServidor and runs the count query. A successful login sets strUsrId and closes with
''' DialogResult OK; every other way out ends with Cancel.
''' </summary>
Public Class frmLogin

    ''' <summary>
    ''' Rows of dtRazonesSociales whose Estatus is 1, copied with the same Id so a combo value can
    ''' be matched back to the full table; this table is bound to cmbRazonSocial.
    ''' </summary>
    Private dtRazonesSocialesActivas As DataTable
    ''' <summary>
    ''' Key of the row last selected in cmbRazonSocial, set by cmbRazonSocial_SelectedIndexChanged.
    ''' </summary>
    Private strKeyTabla As String = ""
    ''' <summary>
    ''' Set True only after the credential query finds a match; frmLogin_FormClosing reads it to
    ''' decide whether to force a Cancel result.
    ''' </summary>
    Private bLoginOk As Boolean = False

    Private Sub frmLogin_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim strRecord As String
        Dim drRazonSocial As DataRow = Nothing
        Dim drActivas As DataRow

        Dim intLenRegistro As Integer = 0
        Dim intCont As Integer
        Dim strDato As String
        Dim strPosKey As String
        Dim intId As Integer
        Dim strAnio As String
        Dim strMes As String
        Dim strDia As String
        Dim intRazonPosible As Integer
        Dim intRazonCaduca As Integer

        strRecord = ""
        intCont = 1
        strDato = ""
        intId = 0
        intRazonPosible = 0
        intRazonCaduca = 0

        'Tabla que almacenara las Razones Sociales y sus Key de encriptacion
        dtRazonesSociales = New DataTable()
        dtRazonesSociales.Columns.Add("Id", GetType(Integer))
        dtRazonesSociales.Columns.Add("RazonSocial", GetType(String))
        dtRazonesSociales.Columns.Add("RFC", GetType(String))
        dtRazonesSociales.Columns.Add("Key", GetType(String))
        dtRazonesSociales.Columns.Add("Fecha", GetType(String))
        dtRazonesSociales.Columns.Add("Estatus", GetType(Integer))
        dtRazonesSociales.Columns.Add("Local", GetType(String))
        dtRazonesSociales.Columns.Add("Remoto", GetType(String))

        ' Obtener todas las razones sociales 
        intLenRegistro = Len(GetSetting("ANT", "SystemInfo", "ANTBOF", ""))

        ' The setting holds records shaped as name:key, separated by @. The last record needs no
        ' trailing @, because the final character also closes a record. For "A:k1@B:k2" the loop
        ' yields rows (A, k1) and (B, k2). An empty setting gives no rows and an empty combo.
        strRecord = GetSetting("ANT", "SystemInfo", "ANTBOF", "")
        While intCont <= intLenRegistro
            ' Ordinary characters are accumulated here. The last character is excluded so that the
            ' Else branch both appends it and closes the record.
            If Not Mid(strRecord, intCont, 1) = "@" And Not Mid(strRecord, intCont, 1) = ":" And Not intCont = intLenRegistro Then
                strDato = strDato + Mid(strRecord, intCont, 1)
            ElseIf Mid(strRecord, intCont, 1) = ":" Then
                ' A colon starts a new row. Every key must follow a name and a colon, since the
                ' closing branch writes into drRazonSocial.
                drRazonSocial = dtRazonesSociales.NewRow()
                drRazonSocial("RazonSocial") = strDato
                strDato = ""
            Else
                ' Reached on @ or on the final character; the @ separator itself is not added to
                ' the key.
                If Mid(strRecord, intCont, 1) = "@" Then
                    strDato = strDato
                Else
                    strDato = strDato + Mid(strRecord, intCont, 1)
                End If
                drRazonSocial("Key") = strDato
                ' Each record's details live in their own settings section, named ANTBOF plus the
                ' key.
                strPosKey = "ANTBOF" + strDato
                Dim fecha As String = ""
                ' Fecha keeps the raw stored text; only the local copy below is converted.
                drRazonSocial("Fecha") = GetSetting("ANT", strPosKey, "PP", "")

                fecha = GetSetting("ANT", strPosKey, "PP", "")
                ' The stored date uses symbols in place of digits. These replacements turn !
                ' through ( into 1 through 9 and ) into 0, so "!@" becomes "12".
                fecha = Replace(fecha, "!", "1")
                fecha = Replace(fecha, "@", "2")
                fecha = Replace(fecha, "#", "3")
                fecha = Replace(fecha, "$", "4")
                fecha = Replace(fecha, "%", "5")
                fecha = Replace(fecha, "^", "6")
                fecha = Replace(fecha, "&", "7")
                fecha = Replace(fecha, "*", "8")
                fecha = Replace(fecha, "(", "9")
                fecha = Replace(fecha, ")", "0")

                ' The converted text is read as two digits of month, two of day and four of year,
                ' then joined as month/day/year for CDate.
                strMes = Mid(fecha, 1, 2)
                strDia = Mid(fecha, 3, 2)
                strAnio = Mid(fecha, 5, 4)

                ' DateDiff counts days from now to that date. Zero or less (today or earlier)
                ' marks the row expired with Estatus 0; a later date gives Estatus 1.
                If DateDiff(DateInterval.Day, Now, CDate(strMes + "/" + strDia + "/" + strAnio)) <= 0 Then
                    drRazonSocial("Estatus") = 0
                    intRazonCaduca = 1
                Else
                    drRazonSocial("Estatus") = 1
                    intRazonPosible = 1
                End If

                drRazonSocial("RFC") = GetSetting("ANT", strPosKey, "RFC", "")
                drRazonSocial("Local") = GetSetting("ANT", strPosKey, "LOCAL", "")
                drRazonSocial("Remoto") = GetSetting("ANT", strPosKey, "REMOTO", "")

                ' Ids run from 1 in record order and are the only link between the combo and
                ' dtRazonesSociales.
                intId = intId + 1
                drRazonSocial("Id") = intId
                dtRazonesSociales.Rows.Add(drRazonSocial)
                strDato = ""
            End If
            intCont = intCont + 1
        End While
        'Fin obtener razones sociales

        'Agregar a la tabla si esta activa y proxima su fecha
        dtRazonesSocialesActivas = New DataTable()
        dtRazonesSocialesActivas.Columns.Add("Id", GetType(Integer))
        dtRazonesSocialesActivas.Columns.Add("RazonSocial", GetType(String))
        dtRazonesSocialesActivas.Columns.Add("RFC", GetType(String))
        dtRazonesSocialesActivas.Columns.Add("Key", GetType(String))
        dtRazonesSocialesActivas.Columns.Add("Fecha", GetType(String))
        dtRazonesSocialesActivas.Columns.Add("Local", GetType(String))
        dtRazonesSocialesActivas.Columns.Add("Remoto", GetType(String))

        ' Only unexpired rows reach the combo; expired ones stay in dtRazonesSociales.
        For Each drRazonSocial In dtRazonesSociales.Rows
            If drRazonSocial("Estatus") = 1 Then
                drActivas = dtRazonesSocialesActivas.NewRow()
                drActivas("Id") = drRazonSocial("Id")
                drActivas("RazonSocial") = drRazonSocial("RazonSocial")
                drActivas("RFC") = drRazonSocial("RFC")
                drActivas("Key") = drRazonSocial("Key")
                drActivas("Fecha") = drRazonSocial("Fecha")
                drActivas("Local") = drRazonSocial("Local")
                drActivas("Remoto") = drRazonSocial("Remoto")
                dtRazonesSocialesActivas.Rows.Add(drActivas)
            End If
        Next
        'Fin agregar tabla

        'Obtener Razon Sociales y llenar combo
        cmbRazonSocial.DataSource = Nothing
        ' DataSource is cleared first because a bound ComboBox does not allow Items.Clear.
        cmbRazonSocial.Items.Clear()
        cmbRazonSocial.Text = ""
        cmbRazonSocial.SelectedValue = ""
        cmbRazonSocial.DataSource = dtRazonesSocialesActivas
        cmbRazonSocial.ValueMember = "id"
        cmbRazonSocial.DisplayMember = "RazonSocial"
        'Fin Obtener Razon Sociales y llenar combo

        'Obtener Servidor y llenar combo
        Dim dtServidor As DataTable
        Dim drServidor As DataRow
        cmbServidor.DataSource = Nothing
        cmbServidor.Items.Clear()
        cmbServidor.Text = ""
        cmbServidor.SelectedValue = ""

        dtServidor = New DataTable()
        dtServidor.Columns.Add("Servidor", GetType(String))
        drServidor = dtServidor.NewRow()
        ' These two values are also the setting names read into Local and Remoto. btnLogin_Click
        ' uses the chosen text as the setting name for strServidor.
        drServidor("Servidor") = "LOCAL"
        dtServidor.Rows.Add(drServidor)
        drServidor = dtServidor.NewRow()
        drServidor("Servidor") = "REMOTO"
        dtServidor.Rows.Add(drServidor)

        cmbServidor.DataSource = dtServidor

        cmbServidor.ValueMember = "Servidor"
        cmbServidor.DisplayMember = "Servidor"
        'Fin Obtener Servidor y llenar combo

        'Poner Foco
        txtUsr.Focus()
    End Sub

    Private Sub btnLogin_Click(sender As System.Object, e As System.EventArgs) Handles btnLogin.Click
        'Validaciones de los texbox
        If Len(Trim(txtUsr.Text & "")) = 0 Then
            MessageBox.Show("Falta especificar el Usuario.", "FALTA INFORMACION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtUsr.Focus()
            Exit Sub
        End If

        If Len(Trim(txtPwd.Text & "")) = 0 Then
            MessageBox.Show("Falta especificar el Password.", "FALTA INFORMACION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtPwd.Focus()
            Exit Sub
        End If

        'Validar accesos Buscar la KEY en base al RFC-ID
        Dim dr As DataRow
        Dim dv As DataRowView
        Dim intIdRazonSocial As Integer
        Dim strRazonSocial As String = ""
        Dim strKey As String = ""
        Dim strReg As String = "ANTBOF"

        ' SelectedItem is a DataRowView of dtRazonesSocialesActivas, whose column 0 is Id.
        dv = cmbRazonSocial.SelectedItem
        If dv Is Nothing Then
            MessageBox.Show("Falta especificar la Razón Social.", "FALTA INFORMACION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cmbRazonSocial.Focus()
            Exit Sub
        End If
        intIdRazonSocial = dv(0)
        strRazonSocial = cmbRazonSocial.Text

        ' The Id is looked up in the full table to rebuild the same section name used when
        ' loading.
        For Each dr In dtRazonesSociales.Rows
            'Buscamos la razon social de la key en base a la razon social texto
            If dr("Id") = intIdRazonSocial Then
                strKey = strReg & dr("Key")
            End If
        Next
        'Fin validacion Accesos

        strServidor = GetSetting("ANT", strKey, cmbServidor.Text, "")

        'Validar Accesos Buscar razon social con campo key=strKey para validar si es priority
        Dim conBD As SqlClient.SqlConnection
        Dim sSQL As String = ""
        Dim command As SqlClient.SqlCommand

        ' strServidor has just been filled from the key's section, under the LOCAL or REMOTO name
        ' picked in cmbServidor. If no connection comes back, the click does nothing further.
        conBD = DbConn()

        If Not conBD Is Nothing Then

            ' The query counts active users whose id and password both match, passed as
            ' parameters; any count above zero is accepted.
            sSQL = "SELECT COUNT(*) "
            sSQL = sSQL & "FROM "
            sSQL = sSQL & "usuario "
            sSQL = sSQL & "WHERE "
            sSQL = sSQL & "usr_id = @usr_id AND "
            sSQL = sSQL & "usr_password = @usr_password AND "
            sSQL = sSQL & "usr_activo = 1 "

            command = New SqlClient.SqlCommand(sSQL, conBD)
            command.Parameters.AddWithValue("@usr_id", txtUsr.Text)
            command.Parameters.AddWithValue("@usr_password", txtPwd.Text)

            ' On failure the form stays open for another try.
            If CInt(command.ExecuteScalar) = 0 Then
                bLoginOk = False
                MessageBox.Show("El usuario o password son incorrectos.", "DATOS INCORRECTOS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                conBD.Close()
                Exit Sub
            Else
                ' bLoginOk is set before Close so that frmLogin_FormClosing leaves the OK result
                ' in place.
                strUsrId = txtUsr.Text
                conBD.Close()
                bLoginOk = True
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        ' The caller sees Cancel and no user id is stored.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmbRazonSocial_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbRazonSocial.SelectedIndexChanged
        Dim dr As DataRow
        Try
            ' Filters active rows by the selected Id and keeps the Key of the match. The empty Try
            ' ignores errors from the filter, for example when SelectedValue is not an Id while
            ' the combo is being bound.
            For Each dr In dtRazonesSocialesActivas.Select("Id = " & CStr(cmbRazonSocial.SelectedValue), "Id ASC", DataViewRowState.CurrentRows)
                strKeyTabla = dr("Key")
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmLogin_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any close other than a successful login, including the window's close box, ends with
        ' DialogResult Cancel.
        If Not bLoginOk Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

End Class
