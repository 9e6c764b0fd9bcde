<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmpleados
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmpleados))
        Me.SplitContainerAdv1 = New Syncfusion.Windows.Forms.Tools.SplitContainerAdv()
        Me.fgEmp = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tbEmpleadosListado = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar()
        Me.sbiEmpleadosListado = New Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem()
        Me.ipEmpleados = New C1.Win.C1InputPanel.C1InputPanel()
        Me.ighDatosEmpleado = New C1.Win.C1InputPanel.InputGroupHeader()
        Me.lblNumero = New C1.Win.C1InputPanel.InputLabel()
        Me.txtNumero = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblNombre = New C1.Win.C1InputPanel.InputLabel()
        Me.txtNombre = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblRfc = New C1.Win.C1InputPanel.InputLabel()
        Me.txtRfc = New C1.Win.C1InputPanel.InputMaskedTextBox()
        Me.lblCurp = New C1.Win.C1InputPanel.InputLabel()
        Me.txtCurp = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblCalle = New C1.Win.C1InputPanel.InputLabel()
        Me.txtCalle = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblNoExt = New C1.Win.C1InputPanel.InputLabel()
        Me.txtNoExt = New C1.Win.C1InputPanel.InputTextBox()
        Me.lnlNoInt = New C1.Win.C1InputPanel.InputLabel()
        Me.txtNoInt = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblColonia = New C1.Win.C1InputPanel.InputLabel()
        Me.txtColonia = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblMunicipio = New C1.Win.C1InputPanel.InputLabel()
        Me.txtMunicipio = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblCp = New C1.Win.C1InputPanel.InputLabel()
        Me.txtCp = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblPais = New C1.Win.C1InputPanel.InputLabel()
        Me.txtPais = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblEstado = New C1.Win.C1InputPanel.InputLabel()
        Me.txtEstado = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblCiudad = New C1.Win.C1InputPanel.InputLabel()
        Me.txtCiudad = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblEmail = New C1.Win.C1InputPanel.InputLabel()
        Me.txtEmail = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblRegimen = New C1.Win.C1InputPanel.InputLabel()
        Me.cmbRegimen = New C1.Win.C1InputPanel.InputComboBox()
        Me.lblNumSegSocial = New C1.Win.C1InputPanel.InputLabel()
        Me.txtNumSegSocial = New C1.Win.C1InputPanel.InputMaskedTextBox()
        Me.lblDepartamento = New C1.Win.C1InputPanel.InputLabel()
        Me.txtDepartamento = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblFechaIniRelLab = New C1.Win.C1InputPanel.InputLabel()
        Me.dtFechaIniRelLab = New C1.Win.C1InputPanel.InputDatePicker()
        Me.lblAntiguedad = New C1.Win.C1InputPanel.InputLabel()
        Me.txtAntiguedad = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblPuesto = New C1.Win.C1InputPanel.InputLabel()
        Me.txtPuesto = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblTipoContrato = New C1.Win.C1InputPanel.InputLabel()
        Me.txtTipoContrato = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblTipoJornada = New C1.Win.C1InputPanel.InputLabel()
        Me.txtTipoJornada = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblPeriodicidadPago = New C1.Win.C1InputPanel.InputLabel()
        Me.cmbPeriodicidadPago = New C1.Win.C1InputPanel.InputComboBox()
        Me.lblSalarioBase = New C1.Win.C1InputPanel.InputLabel()
        Me.txtSalarioBase = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblSalarioInt = New C1.Win.C1InputPanel.InputLabel()
        Me.txtSalarioInt = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblRiesgoPuesto = New C1.Win.C1InputPanel.InputLabel()
        Me.cmbRiesgoPuesto = New C1.Win.C1InputPanel.InputComboBox()
        Me.chbEstatus = New C1.Win.C1InputPanel.InputCheckBox()
        Me.tbEmpleadosEdicion = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar()
        Me.biEmpAdd = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem()
        Me.biEmpSave = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem()
        Me.biEmpDel = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem()
        CType(Me.SplitContainerAdv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerAdv1.Panel1.SuspendLayout()
        Me.SplitContainerAdv1.Panel2.SuspendLayout()
        Me.SplitContainerAdv1.SuspendLayout()
        CType(Me.fgEmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ipEmpleados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainerAdv1
        '
        Me.SplitContainerAdv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAdv1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerAdv1.Name = "SplitContainerAdv1"
        '
        'SplitContainerAdv1.Panel1
        '
        Me.SplitContainerAdv1.Panel1.BackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(252, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.SplitContainerAdv1.Panel1.Controls.Add(Me.fgEmp)
        Me.SplitContainerAdv1.Panel1.Controls.Add(Me.tbEmpleadosListado)
        '
        'SplitContainerAdv1.Panel2
        '
        Me.SplitContainerAdv1.Panel2.BackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(252, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.SplitContainerAdv1.Panel2.Controls.Add(Me.ipEmpleados)
        Me.SplitContainerAdv1.Panel2.Controls.Add(Me.tbEmpleadosEdicion)
        Me.SplitContainerAdv1.Size = New System.Drawing.Size(1008, 729)
        Me.SplitContainerAdv1.SplitterDistance = 265
        Me.SplitContainerAdv1.Style = CType(2, Syncfusion.Windows.Forms.Tools.Enums.Style)
        Me.SplitContainerAdv1.TabIndex = 0
        Me.SplitContainerAdv1.Text = "SplitContainerAdv1"
        '
        'fgEmp
        '
        Me.fgEmp.AllowEditing = False
        Me.fgEmp.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.fgEmp.ColumnInfo = "10,0,0,0,0,100,Columns:"
        Me.fgEmp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgEmp.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.fgEmp.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.fgEmp.Location = New System.Drawing.Point(0, 25)
        Me.fgEmp.Name = "fgEmp"
        Me.fgEmp.Rows.DefaultSize = 20
        Me.fgEmp.Size = New System.Drawing.Size(265, 704)
        Me.fgEmp.StyleInfo = resources.GetString("fgEmp.StyleInfo")
        Me.fgEmp.TabIndex = 1
        Me.fgEmp.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'tbEmpleadosListado
        '
        Me.tbEmpleadosListado.BackColor = System.Drawing.Color.Transparent
        Me.tbEmpleadosListado.Bar.BarName = ""
        Me.tbEmpleadosListado.Bar.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.sbiEmpleadosListado})
        Me.tbEmpleadosListado.Bar.Manager = Nothing
        Me.tbEmpleadosListado.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbEmpleadosListado.Location = New System.Drawing.Point(0, 0)
        Me.tbEmpleadosListado.MetroColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.tbEmpleadosListado.Name = "tbEmpleadosListado"
        Me.tbEmpleadosListado.Size = New System.Drawing.Size(265, 25)
        Me.tbEmpleadosListado.Style = Syncfusion.Windows.Forms.VisualStyle.Metro
        Me.tbEmpleadosListado.TabIndex = 0
        '
        'sbiEmpleadosListado
        '
        Me.sbiEmpleadosListado.BarName = "sbiEmpleadosListado"
        Me.sbiEmpleadosListado.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.sbiEmpleadosListado.ID = "Empleados"
        Me.sbiEmpleadosListado.ShowToolTipInPopUp = False
        Me.sbiEmpleadosListado.SizeToFit = True
        Me.sbiEmpleadosListado.Text = "Empleados"
        '
        'ipEmpleados
        '
        Me.ipEmpleados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ipEmpleados.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ipEmpleados.Items.Add(Me.ighDatosEmpleado)
        Me.ipEmpleados.Items.Add(Me.lblNumero)
        Me.ipEmpleados.Items.Add(Me.txtNumero)
        Me.ipEmpleados.Items.Add(Me.lblNombre)
        Me.ipEmpleados.Items.Add(Me.txtNombre)
        Me.ipEmpleados.Items.Add(Me.lblRfc)
        Me.ipEmpleados.Items.Add(Me.txtRfc)
        Me.ipEmpleados.Items.Add(Me.lblCurp)
        Me.ipEmpleados.Items.Add(Me.txtCurp)
        Me.ipEmpleados.Items.Add(Me.lblCalle)
        Me.ipEmpleados.Items.Add(Me.txtCalle)
        Me.ipEmpleados.Items.Add(Me.lblNoExt)
        Me.ipEmpleados.Items.Add(Me.txtNoExt)
        Me.ipEmpleados.Items.Add(Me.lnlNoInt)
        Me.ipEmpleados.Items.Add(Me.txtNoInt)
        Me.ipEmpleados.Items.Add(Me.lblColonia)
        Me.ipEmpleados.Items.Add(Me.txtColonia)
        Me.ipEmpleados.Items.Add(Me.lblMunicipio)
        Me.ipEmpleados.Items.Add(Me.txtMunicipio)
        Me.ipEmpleados.Items.Add(Me.lblCp)
        Me.ipEmpleados.Items.Add(Me.txtCp)
        Me.ipEmpleados.Items.Add(Me.lblPais)
        Me.ipEmpleados.Items.Add(Me.txtPais)
        Me.ipEmpleados.Items.Add(Me.lblEstado)
        Me.ipEmpleados.Items.Add(Me.txtEstado)
        Me.ipEmpleados.Items.Add(Me.lblCiudad)
        Me.ipEmpleados.Items.Add(Me.txtCiudad)
        Me.ipEmpleados.Items.Add(Me.lblEmail)
        Me.ipEmpleados.Items.Add(Me.txtEmail)
        Me.ipEmpleados.Items.Add(Me.lblRegimen)
        Me.ipEmpleados.Items.Add(Me.cmbRegimen)
        Me.ipEmpleados.Items.Add(Me.lblNumSegSocial)
        Me.ipEmpleados.Items.Add(Me.txtNumSegSocial)
        Me.ipEmpleados.Items.Add(Me.lblDepartamento)
        Me.ipEmpleados.Items.Add(Me.txtDepartamento)
        Me.ipEmpleados.Items.Add(Me.lblFechaIniRelLab)
        Me.ipEmpleados.Items.Add(Me.dtFechaIniRelLab)
        Me.ipEmpleados.Items.Add(Me.lblAntiguedad)
        Me.ipEmpleados.Items.Add(Me.txtAntiguedad)
        Me.ipEmpleados.Items.Add(Me.lblPuesto)
        Me.ipEmpleados.Items.Add(Me.txtPuesto)
        Me.ipEmpleados.Items.Add(Me.lblTipoContrato)
        Me.ipEmpleados.Items.Add(Me.txtTipoContrato)
        Me.ipEmpleados.Items.Add(Me.lblTipoJornada)
        Me.ipEmpleados.Items.Add(Me.txtTipoJornada)
        Me.ipEmpleados.Items.Add(Me.lblPeriodicidadPago)
        Me.ipEmpleados.Items.Add(Me.cmbPeriodicidadPago)
        Me.ipEmpleados.Items.Add(Me.lblSalarioBase)
        Me.ipEmpleados.Items.Add(Me.txtSalarioBase)
        Me.ipEmpleados.Items.Add(Me.lblSalarioInt)
        Me.ipEmpleados.Items.Add(Me.txtSalarioInt)
        Me.ipEmpleados.Items.Add(Me.lblRiesgoPuesto)
        Me.ipEmpleados.Items.Add(Me.cmbRiesgoPuesto)
        Me.ipEmpleados.Items.Add(Me.chbEstatus)
        Me.ipEmpleados.Location = New System.Drawing.Point(0, 25)
        Me.ipEmpleados.Name = "ipEmpleados"
        Me.ipEmpleados.Size = New System.Drawing.Size(736, 704)
        Me.ipEmpleados.TabIndex = 2
        Me.ipEmpleados.VisualStyle = C1.Win.C1InputPanel.VisualStyle.Office2010Blue
        '
        'ighDatosEmpleado
        '
        Me.ighDatosEmpleado.Name = "ighDatosEmpleado"
        Me.ighDatosEmpleado.Text = "Datos Empleado"
        '
        'lblNumero
        '
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.Width = 100
        '
        'txtNumero
        '
        Me.txtNumero.MaxLength = 15
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Width = 200
        '
        'lblNombre
        '
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Text = "Nombre:"
        Me.lblNombre.Width = 100
        '
        'txtNombre
        '
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Width = 300
        '
        'lblRfc
        '
        Me.lblRfc.Name = "lblRfc"
        Me.lblRfc.Text = "R.F.C.:"
        Me.lblRfc.Width = 100
        '
        'txtRfc
        '
        Me.txtRfc.Mask = "CCCC-CCCCCC-CCC"
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Text = "    -      -"
        Me.txtRfc.Width = 200
        '
        'lblCurp
        '
        Me.lblCurp.Name = "lblCurp"
        Me.lblCurp.Text = "CURP:"
        Me.lblCurp.Width = 100
        '
        'txtCurp
        '
        Me.txtCurp.MaxLength = 18
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.Width = 200
        '
        'lblCalle
        '
        Me.lblCalle.Name = "lblCalle"
        Me.lblCalle.Text = "Calle:"
        Me.lblCalle.Width = 100
        '
        'txtCalle
        '
        Me.txtCalle.Name = "txtCalle"
        Me.txtCalle.Width = 300
        '
        'lblNoExt
        '
        Me.lblNoExt.Name = "lblNoExt"
        Me.lblNoExt.Text = "No. Ext.:"
        Me.lblNoExt.Width = 100
        '
        'txtNoExt
        '
        Me.txtNoExt.Name = "txtNoExt"
        Me.txtNoExt.Width = 200
        '
        'lnlNoInt
        '
        Me.lnlNoInt.Name = "lnlNoInt"
        Me.lnlNoInt.Text = "No. Int.:"
        Me.lnlNoInt.Width = 100
        '
        'txtNoInt
        '
        Me.txtNoInt.Name = "txtNoInt"
        Me.txtNoInt.Width = 200
        '
        'lblColonia
        '
        Me.lblColonia.Name = "lblColonia"
        Me.lblColonia.Text = "Colonia:"
        Me.lblColonia.Width = 100
        '
        'txtColonia
        '
        Me.txtColonia.Name = "txtColonia"
        Me.txtColonia.Width = 200
        '
        'lblMunicipio
        '
        Me.lblMunicipio.Name = "lblMunicipio"
        Me.lblMunicipio.Text = "Municipio:"
        Me.lblMunicipio.Width = 100
        '
        'txtMunicipio
        '
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.Width = 200
        '
        'lblCp
        '
        Me.lblCp.Name = "lblCp"
        Me.lblCp.Text = "C.P.:"
        Me.lblCp.Width = 100
        '
        'txtCp
        '
        Me.txtCp.Name = "txtCp"
        '
        'lblPais
        '
        Me.lblPais.Name = "lblPais"
        Me.lblPais.Text = "País:"
        Me.lblPais.Width = 100
        '
        'txtPais
        '
        Me.txtPais.Name = "txtPais"
        Me.txtPais.Width = 200
        '
        'lblEstado
        '
        Me.lblEstado.Name = "lblEstado"
        Me.lblEstado.Text = "Estado:"
        Me.lblEstado.Width = 100
        '
        'txtEstado
        '
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.Width = 200
        '
        'lblCiudad
        '
        Me.lblCiudad.Name = "lblCiudad"
        Me.lblCiudad.Text = "Ciudad:"
        Me.lblCiudad.Width = 100
        '
        'txtCiudad
        '
        Me.txtCiudad.Name = "txtCiudad"
        Me.txtCiudad.Width = 200
        '
        'lblEmail
        '
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Text = "Email:"
        Me.lblEmail.Width = 100
        '
        'txtEmail
        '
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Width = 300
        '
        'lblRegimen
        '
        Me.lblRegimen.Name = "lblRegimen"
        Me.lblRegimen.Text = "Régimen:"
        Me.lblRegimen.Width = 100
        '
        'cmbRegimen
        '
        Me.cmbRegimen.DropDownStyle = C1.Win.C1InputPanel.InputComboBoxStyle.DropDownList
        Me.cmbRegimen.Name = "cmbRegimen"
        Me.cmbRegimen.Width = 300
        '
        'lblNumSegSocial
        '
        Me.lblNumSegSocial.Name = "lblNumSegSocial"
        Me.lblNumSegSocial.Text = "No. Seg. Social:"
        Me.lblNumSegSocial.Width = 100
        '
        'txtNumSegSocial
        '
        Me.txtNumSegSocial.Mask = "00-00-00-0000-0"
        Me.txtNumSegSocial.Name = "txtNumSegSocial"
        Me.txtNumSegSocial.Text = "  -  -  -    -"
        Me.txtNumSegSocial.Width = 200
        '
        'lblDepartamento
        '
        Me.lblDepartamento.Name = "lblDepartamento"
        Me.lblDepartamento.Text = "Departamento:"
        Me.lblDepartamento.Width = 100
        '
        'txtDepartamento
        '
        Me.txtDepartamento.Name = "txtDepartamento"
        Me.txtDepartamento.Width = 200
        '
        'lblFechaIniRelLab
        '
        Me.lblFechaIniRelLab.Name = "lblFechaIniRelLab"
        Me.lblFechaIniRelLab.Text = "Fecha Ingreso:"
        Me.lblFechaIniRelLab.Width = 100
        '
        'dtFechaIniRelLab
        '
        Me.dtFechaIniRelLab.Name = "dtFechaIniRelLab"
        '
        'lblAntiguedad
        '
        Me.lblAntiguedad.Name = "lblAntiguedad"
        Me.lblAntiguedad.Text = "Antiguedad:"
        Me.lblAntiguedad.Width = 100
        '
        'txtAntiguedad
        '
        Me.txtAntiguedad.Break = C1.Win.C1InputPanel.BreakType.Column
        Me.txtAntiguedad.Name = "txtAntiguedad"
        Me.txtAntiguedad.ReadOnly = True
        '
        'lblPuesto
        '
        Me.lblPuesto.Name = "lblPuesto"
        Me.lblPuesto.Text = "Puesto:"
        Me.lblPuesto.Width = 100
        '
        'txtPuesto
        '
        Me.txtPuesto.Name = "txtPuesto"
        Me.txtPuesto.Width = 300
        '
        'lblTipoContrato
        '
        Me.lblTipoContrato.Name = "lblTipoContrato"
        Me.lblTipoContrato.Text = "Tipo Contrato:"
        Me.lblTipoContrato.Width = 100
        '
        'txtTipoContrato
        '
        Me.txtTipoContrato.Name = "txtTipoContrato"
        Me.txtTipoContrato.Width = 300
        '
        'lblTipoJornada
        '
        Me.lblTipoJornada.Name = "lblTipoJornada"
        Me.lblTipoJornada.Text = "Tipo Jornada:"
        Me.lblTipoJornada.Width = 100
        '
        'txtTipoJornada
        '
        Me.txtTipoJornada.Name = "txtTipoJornada"
        Me.txtTipoJornada.Width = 300
        '
        'lblPeriodicidadPago
        '
        Me.lblPeriodicidadPago.Name = "lblPeriodicidadPago"
        Me.lblPeriodicidadPago.Text = "Periodicidad Pago:"
        Me.lblPeriodicidadPago.Width = 100
        '
        'cmbPeriodicidadPago
        '
        Me.cmbPeriodicidadPago.DropDownStyle = C1.Win.C1InputPanel.InputComboBoxStyle.DropDownList
        Me.cmbPeriodicidadPago.Name = "cmbPeriodicidadPago"
        Me.cmbPeriodicidadPago.Width = 200
        '
        'lblSalarioBase
        '
        Me.lblSalarioBase.Name = "lblSalarioBase"
        Me.lblSalarioBase.Text = "Salario Base:"
        Me.lblSalarioBase.Width = 100
        '
        'txtSalarioBase
        '
        Me.txtSalarioBase.Name = "txtSalarioBase"
        '
        'lblSalarioInt
        '
        Me.lblSalarioInt.Name = "lblSalarioInt"
        Me.lblSalarioInt.Text = "Salario Integrado:"
        Me.lblSalarioInt.Width = 100
        '
        'txtSalarioInt
        '
        Me.txtSalarioInt.Name = "txtSalarioInt"
        '
        'lblRiesgoPuesto
        '
        Me.lblRiesgoPuesto.Name = "lblRiesgoPuesto"
        Me.lblRiesgoPuesto.Text = "Riesgo Puesto:"
        Me.lblRiesgoPuesto.Width = 100
        '
        'cmbRiesgoPuesto
        '
        Me.cmbRiesgoPuesto.DropDownStyle = C1.Win.C1InputPanel.InputComboBoxStyle.DropDownList
        Me.cmbRiesgoPuesto.Name = "cmbRiesgoPuesto"
        Me.cmbRiesgoPuesto.Width = 200
        '
        'chbEstatus
        '
        Me.chbEstatus.Name = "chbEstatus"
        Me.chbEstatus.Padding = New System.Windows.Forms.Padding(0, 2, 2, 2)
        Me.chbEstatus.Text = "Empleado Activo"
        '
        'tbEmpleadosEdicion
        '
        Me.tbEmpleadosEdicion.BackColor = System.Drawing.Color.Transparent
        Me.tbEmpleadosEdicion.Bar.BarName = ""
        Me.tbEmpleadosEdicion.Bar.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.biEmpAdd, Me.biEmpSave, Me.biEmpDel})
        Me.tbEmpleadosEdicion.Bar.Manager = Nothing
        Me.tbEmpleadosEdicion.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbEmpleadosEdicion.Location = New System.Drawing.Point(0, 0)
        Me.tbEmpleadosEdicion.MetroColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.tbEmpleadosEdicion.Name = "tbEmpleadosEdicion"
        Me.tbEmpleadosEdicion.Size = New System.Drawing.Size(736, 25)
        Me.tbEmpleadosEdicion.Style = Syncfusion.Windows.Forms.VisualStyle.Metro
        Me.tbEmpleadosEdicion.TabIndex = 1
        '
        'biEmpAdd
        '
        Me.biEmpAdd.BarName = "biEmpAdd"
        Me.biEmpAdd.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biEmpAdd.ID = "Nuevo"
        Me.biEmpAdd.Image = CType(resources.GetObject("biEmpAdd.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biEmpAdd.PaintStyle = Syncfusion.Windows.Forms.Tools.XPMenus.PaintStyle.Custom
        Me.biEmpAdd.ShowToolTipInPopUp = False
        Me.biEmpAdd.SizeToFit = True
        Me.biEmpAdd.Text = "Nuevo Empleado"
        '
        'biEmpSave
        '
        Me.biEmpSave.BarName = "biEmpSave"
        Me.biEmpSave.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biEmpSave.ID = "Guardar Cambios"
        Me.biEmpSave.Image = CType(resources.GetObject("biEmpSave.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biEmpSave.PaintStyle = Syncfusion.Windows.Forms.Tools.XPMenus.PaintStyle.Custom
        Me.biEmpSave.ShowToolTipInPopUp = False
        Me.biEmpSave.SizeToFit = True
        Me.biEmpSave.Text = "Guardar Cambios"
        '
        'biEmpDel
        '
        Me.biEmpDel.BarName = "biEmpDel"
        Me.biEmpDel.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biEmpDel.ID = "Eliminar Empleado"
        Me.biEmpDel.Image = CType(resources.GetObject("biEmpDel.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biEmpDel.PaintStyle = Syncfusion.Windows.Forms.Tools.XPMenus.PaintStyle.Custom
        Me.biEmpDel.ShowToolTipInPopUp = False
        Me.biEmpDel.SizeToFit = True
        Me.biEmpDel.Text = "Eliminar Empleado"
        '
        'frmEmpleados
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.SplitContainerAdv1)
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEmpleados"
        Me.Text = "Empleados"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainerAdv1.Panel1.ResumeLayout(False)
        Me.SplitContainerAdv1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerAdv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerAdv1.ResumeLayout(False)
        CType(Me.fgEmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ipEmpleados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainerAdv1 As Syncfusion.Windows.Forms.Tools.SplitContainerAdv
    Friend WithEvents fgEmp As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tbEmpleadosListado As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents ipEmpleados As C1.Win.C1InputPanel.C1InputPanel
    Friend WithEvents tbEmpleadosEdicion As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents ighDatosEmpleado As C1.Win.C1InputPanel.InputGroupHeader
    Friend WithEvents lblNumero As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtNumero As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblNombre As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtNombre As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblRfc As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtRfc As C1.Win.C1InputPanel.InputMaskedTextBox
    Friend WithEvents lblCurp As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtCurp As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblCalle As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtCalle As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblNoExt As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtNoExt As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lnlNoInt As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtNoInt As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblColonia As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtColonia As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblMunicipio As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtMunicipio As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblCp As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtCp As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblPais As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtPais As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblEstado As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtEstado As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblCiudad As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtCiudad As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblEmail As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtEmail As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblRegimen As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents cmbRegimen As C1.Win.C1InputPanel.InputComboBox
    Friend WithEvents lblNumSegSocial As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtNumSegSocial As C1.Win.C1InputPanel.InputMaskedTextBox
    Friend WithEvents lblDepartamento As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtDepartamento As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblFechaIniRelLab As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents dtFechaIniRelLab As C1.Win.C1InputPanel.InputDatePicker
    Friend WithEvents lblAntiguedad As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtAntiguedad As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblPuesto As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtPuesto As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblTipoContrato As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtTipoContrato As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblTipoJornada As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtTipoJornada As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblPeriodicidadPago As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents cmbPeriodicidadPago As C1.Win.C1InputPanel.InputComboBox
    Friend WithEvents lblSalarioBase As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtSalarioBase As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblSalarioInt As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtSalarioInt As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblRiesgoPuesto As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents cmbRiesgoPuesto As C1.Win.C1InputPanel.InputComboBox
    Friend WithEvents chbEstatus As C1.Win.C1InputPanel.InputCheckBox
    Friend WithEvents sbiEmpleadosListado As Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem
    Friend WithEvents biEmpAdd As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents biEmpSave As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents biEmpDel As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
End Class
