Partial Class frmReciboNomina
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReciboNomina))
        Me.tbReciboNomina = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        Me.sbiReciboNominaTitulo = New Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem
        Me.biBuscar = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.biNuevo = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.biGuardar = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.biCancelar = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.biCerrar = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.SplitContainerAdv1 = New Syncfusion.Windows.Forms.Tools.SplitContainerAdv
        Me.ipDatosGenerales = New C1.Win.C1InputPanel.C1InputPanel
        Me.ighDatosGenerales = New C1.Win.C1InputPanel.InputGroupHeader
        Me.lblFolio = New C1.Win.C1InputPanel.InputLabel
        Me.txtFolio = New C1.Win.C1InputPanel.InputTextBox
        Me.lblFechaCaptura = New C1.Win.C1InputPanel.InputLabel
        Me.dtFechaCaptura = New C1.Win.C1InputPanel.InputDatePicker
        Me.lblTipoDocumento = New C1.Win.C1InputPanel.InputLabel
        Me.cmbTipoDocumento = New C1.Win.C1InputPanel.InputComboBox
        Me.lblEmpleado = New C1.Win.C1InputPanel.InputLabel
        Me.cmbEmpleado = New C1.Win.C1InputPanel.InputComboBox
        Me.lblFechaIniPago = New C1.Win.C1InputPanel.InputLabel
        Me.dtFechaIniPago = New C1.Win.C1InputPanel.InputDatePicker
        Me.lblFechaFinPago = New C1.Win.C1InputPanel.InputLabel
        Me.dtFechaFinPago = New C1.Win.C1InputPanel.InputDatePicker
        Me.lblDiasPagados = New C1.Win.C1InputPanel.InputLabel
        Me.txtDiasPagados = New C1.Win.C1InputPanel.InputTextBox
        Me.lblFechaPago = New C1.Win.C1InputPanel.InputLabel
        Me.dtFechaPago = New C1.Win.C1InputPanel.InputDatePicker
        Me.lblBanco = New C1.Win.C1InputPanel.InputLabel
        Me.cmbBanco = New C1.Win.C1InputPanel.InputComboBox
        Me.lblCuenta = New C1.Win.C1InputPanel.InputLabel
        Me.txtCuenta = New C1.Win.C1InputPanel.InputTextBox
        Me.lblConcepto = New C1.Win.C1InputPanel.InputLabel
        Me.txtConcepto = New C1.Win.C1InputPanel.InputTextBox
        Me.SplitContainerAdv2 = New Syncfusion.Windows.Forms.Tools.SplitContainerAdv
        Me.fgDes = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.tbDesglose = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        Me.sbiDesgloseTitulo = New Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem
        Me.biDesAdd = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.biDesDel = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.ipTotales = New C1.Win.C1InputPanel.C1InputPanel
        Me.ighImpuestosTras = New C1.Win.C1InputPanel.InputGroupHeader
        Me.lblIvaTrasladado = New C1.Win.C1InputPanel.InputLabel
        Me.txtIvaTrasladado = New C1.Win.C1InputPanel.InputTextBox
        Me.ighImpuestosRet = New C1.Win.C1InputPanel.InputGroupHeader
        Me.lblIvaRetenido = New C1.Win.C1InputPanel.InputLabel
        Me.txtIvaRetenido = New C1.Win.C1InputPanel.InputTextBox
        Me.lblIsrRetenido = New C1.Win.C1InputPanel.InputLabel
        Me.txtIsrRetenido = New C1.Win.C1InputPanel.InputTextBox
        Me.ighTotales = New C1.Win.C1InputPanel.InputGroupHeader
        Me.lblTotalPercepciones = New C1.Win.C1InputPanel.InputLabel
        Me.txtTotalPercepciones = New C1.Win.C1InputPanel.InputTextBox
        Me.lblTotalDeducciones = New C1.Win.C1InputPanel.InputLabel
        Me.txtTotalDeducciones = New C1.Win.C1InputPanel.InputTextBox
        Me.lblTotalPagar = New C1.Win.C1InputPanel.InputLabel
        Me.txtTotalPagar = New C1.Win.C1InputPanel.InputTextBox
        Me.lblCancelado = New C1.Win.C1InputPanel.InputLabel
        CType(Me.SplitContainerAdv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerAdv1.Panel1.SuspendLayout()
        Me.SplitContainerAdv1.Panel2.SuspendLayout()
        Me.SplitContainerAdv1.SuspendLayout()
        CType(Me.ipDatosGenerales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerAdv2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerAdv2.Panel1.SuspendLayout()
        Me.SplitContainerAdv2.Panel2.SuspendLayout()
        Me.SplitContainerAdv2.SuspendLayout()
        CType(Me.fgDes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ipTotales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbReciboNomina
        '
        Me.tbReciboNomina.BackColor = System.Drawing.Color.Transparent
        Me.tbReciboNomina.Bar.BarName = ""
        Me.tbReciboNomina.Bar.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.sbiReciboNominaTitulo, Me.biBuscar, Me.biNuevo, Me.biGuardar, Me.biCancelar, Me.biCerrar})
        Me.tbReciboNomina.Bar.Manager = Nothing
        Me.tbReciboNomina.Bar.SeparatorIndices.AddRange(New Integer() {1, 5})
        Me.tbReciboNomina.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbReciboNomina.Location = New System.Drawing.Point(0, 0)
        Me.tbReciboNomina.MetroColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.tbReciboNomina.Name = "tbReciboNomina"
        Me.tbReciboNomina.SeparatorIndices.AddRange(New Integer() {1, 5})
        Me.tbReciboNomina.Size = New System.Drawing.Size(1008, 25)
        Me.tbReciboNomina.Style = Syncfusion.Windows.Forms.VisualStyle.Metro
        Me.tbReciboNomina.TabIndex = 1
        '
        'sbiReciboNominaTitulo
        '
        Me.sbiReciboNominaTitulo.BarName = "sbiReciboNominaTitulo"
        Me.sbiReciboNominaTitulo.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.sbiReciboNominaTitulo.ID = "Recibo Nómina"
        Me.sbiReciboNominaTitulo.ShowToolTipInPopUp = False
        Me.sbiReciboNominaTitulo.SizeToFit = True
        Me.sbiReciboNominaTitulo.Text = "Recibo Nómina"
        '
        'biBuscar
        '
        Me.biBuscar.BarName = "biBuscar"
        Me.biBuscar.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biBuscar.ID = "Buscar"
        Me.biBuscar.Image = CType(resources.GetObject("biBuscar.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biBuscar.PaintStyle = Syncfusion.Windows.Forms.Tools.XPMenus.PaintStyle.ImageAndText
        Me.biBuscar.ShowToolTipInPopUp = False
        Me.biBuscar.SizeToFit = True
        Me.biBuscar.Text = "Buscar"
        '
        'biNuevo
        '
        Me.biNuevo.BarName = "biNuevo"
        Me.biNuevo.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biNuevo.ID = "Nuevo"
        Me.biNuevo.Image = CType(resources.GetObject("biNuevo.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biNuevo.PaintStyle = Syncfusion.Windows.Forms.Tools.XPMenus.PaintStyle.ImageAndText
        Me.biNuevo.ShowToolTipInPopUp = False
        Me.biNuevo.SizeToFit = True
        Me.biNuevo.Text = "Nuevo"
        '
        'biGuardar
        '
        Me.biGuardar.BarName = "biGuardar"
        Me.biGuardar.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biGuardar.ID = "Guardar"
        Me.biGuardar.Image = CType(resources.GetObject("biGuardar.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biGuardar.PaintStyle = Syncfusion.Windows.Forms.Tools.XPMenus.PaintStyle.ImageAndText
        Me.biGuardar.ShowToolTipInPopUp = False
        Me.biGuardar.SizeToFit = True
        Me.biGuardar.Text = "Guardar"
        '
        'biCancelar
        '
        Me.biCancelar.BarName = "biCancelar"
        Me.biCancelar.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biCancelar.ID = "Cancelar"
        Me.biCancelar.Image = CType(resources.GetObject("biCancelar.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biCancelar.PaintStyle = Syncfusion.Windows.Forms.Tools.XPMenus.PaintStyle.ImageAndText
        Me.biCancelar.ShowToolTipInPopUp = False
        Me.biCancelar.SizeToFit = True
        Me.biCancelar.Text = "Cancelar"
        '
        'biCerrar
        '
        Me.biCerrar.BarName = "biCerrar"
        Me.biCerrar.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biCerrar.ID = "Cerrar"
        Me.biCerrar.Image = CType(resources.GetObject("biCerrar.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biCerrar.PaintStyle = Syncfusion.Windows.Forms.Tools.XPMenus.PaintStyle.ImageAndText
        Me.biCerrar.ShowToolTipInPopUp = False
        Me.biCerrar.SizeToFit = True
        Me.biCerrar.Text = "Cerrar"
        '
        'SplitContainerAdv1
        '
        Me.SplitContainerAdv1.BackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Horizontal, System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer)))
        Me.SplitContainerAdv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAdv1.HotBackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Horizontal, System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer)))
        Me.SplitContainerAdv1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainerAdv1.Name = "SplitContainerAdv1"
        Me.SplitContainerAdv1.Orientation = System.Windows.Forms.Orientation.Vertical
        '
        'SplitContainerAdv1.Panel1
        '
        Me.SplitContainerAdv1.Panel1.BackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(252, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.SplitContainerAdv1.Panel1.Controls.Add(Me.ipDatosGenerales)
        '
        'SplitContainerAdv1.Panel2
        '
        Me.SplitContainerAdv1.Panel2.BackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(252, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.SplitContainerAdv1.Panel2.Controls.Add(Me.SplitContainerAdv2)
        Me.SplitContainerAdv1.Size = New System.Drawing.Size(1008, 704)
        Me.SplitContainerAdv1.SplitterDistance = 280
        Me.SplitContainerAdv1.Style = Syncfusion.Windows.Forms.Tools.Enums.Style.Metro
        Me.SplitContainerAdv1.TabIndex = 2
        Me.SplitContainerAdv1.Text = "SplitContainerAdv1"
        '
        'ipDatosGenerales
        '
        Me.ipDatosGenerales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ipDatosGenerales.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ipDatosGenerales.Items.Add(Me.ighDatosGenerales)
        Me.ipDatosGenerales.Items.Add(Me.lblFolio)
        Me.ipDatosGenerales.Items.Add(Me.txtFolio)
        Me.ipDatosGenerales.Items.Add(Me.lblFechaCaptura)
        Me.ipDatosGenerales.Items.Add(Me.dtFechaCaptura)
        Me.ipDatosGenerales.Items.Add(Me.lblCancelado)
        Me.ipDatosGenerales.Items.Add(Me.lblTipoDocumento)
        Me.ipDatosGenerales.Items.Add(Me.cmbTipoDocumento)
        Me.ipDatosGenerales.Items.Add(Me.lblEmpleado)
        Me.ipDatosGenerales.Items.Add(Me.cmbEmpleado)
        Me.ipDatosGenerales.Items.Add(Me.lblFechaIniPago)
        Me.ipDatosGenerales.Items.Add(Me.dtFechaIniPago)
        Me.ipDatosGenerales.Items.Add(Me.lblFechaFinPago)
        Me.ipDatosGenerales.Items.Add(Me.dtFechaFinPago)
        Me.ipDatosGenerales.Items.Add(Me.lblDiasPagados)
        Me.ipDatosGenerales.Items.Add(Me.txtDiasPagados)
        Me.ipDatosGenerales.Items.Add(Me.lblFechaPago)
        Me.ipDatosGenerales.Items.Add(Me.dtFechaPago)
        Me.ipDatosGenerales.Items.Add(Me.lblBanco)
        Me.ipDatosGenerales.Items.Add(Me.cmbBanco)
        Me.ipDatosGenerales.Items.Add(Me.lblCuenta)
        Me.ipDatosGenerales.Items.Add(Me.txtCuenta)
        Me.ipDatosGenerales.Items.Add(Me.lblConcepto)
        Me.ipDatosGenerales.Items.Add(Me.txtConcepto)
        Me.ipDatosGenerales.Location = New System.Drawing.Point(0, 0)
        Me.ipDatosGenerales.Name = "ipDatosGenerales"
        Me.ipDatosGenerales.Size = New System.Drawing.Size(1008, 280)
        Me.ipDatosGenerales.TabIndex = 0
        Me.ipDatosGenerales.VisualStyle = C1.Win.C1InputPanel.VisualStyle.Office2010Blue
        '
        'ighDatosGenerales
        '
        Me.ighDatosGenerales.Name = "ighDatosGenerales"
        Me.ighDatosGenerales.Text = "Datos Generales"
        '
        'lblFolio
        '
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Text = "Folio:"
        Me.lblFolio.Width = 100
        '
        'txtFolio
        '
        Me.txtFolio.Break = C1.Win.C1InputPanel.BreakType.Column
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.ReadOnly = True
        '
        'lblFechaCaptura
        '
        Me.lblFechaCaptura.Name = "lblFechaCaptura"
        Me.lblFechaCaptura.Text = "Fecha Captura:"
        Me.lblFechaCaptura.Width = 100
        '
        'dtFechaCaptura
        '
        Me.dtFechaCaptura.Break = C1.Win.C1InputPanel.BreakType.None
        Me.dtFechaCaptura.Name = "dtFechaCaptura"
        '
        'lblTipoDocumento
        '
        Me.lblTipoDocumento.Name = "lblTipoDocumento"
        Me.lblTipoDocumento.Text = "Tipo Documento:"
        Me.lblTipoDocumento.Width = 100
        '
        'cmbTipoDocumento
        '
        Me.cmbTipoDocumento.DropDownStyle = C1.Win.C1InputPanel.InputComboBoxStyle.DropDownList
        Me.cmbTipoDocumento.Name = "cmbTipoDocumento"
        Me.cmbTipoDocumento.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.cmbTipoDocumento.Width = 316
        '
        'lblEmpleado
        '
        Me.lblEmpleado.Name = "lblEmpleado"
        Me.lblEmpleado.Text = "Empleado:"
        Me.lblEmpleado.Width = 100
        '
        'cmbEmpleado
        '
        Me.cmbEmpleado.Break = C1.Win.C1InputPanel.BreakType.Group
        Me.cmbEmpleado.DropDownStyle = C1.Win.C1InputPanel.InputComboBoxStyle.DropDownList
        Me.cmbEmpleado.Name = "cmbEmpleado"
        Me.cmbEmpleado.Width = 316
        '
        'lblFechaIniPago
        '
        Me.lblFechaIniPago.Name = "lblFechaIniPago"
        Me.lblFechaIniPago.Text = "Fecha Inicial Pago:"
        Me.lblFechaIniPago.Width = 100
        '
        'dtFechaIniPago
        '
        Me.dtFechaIniPago.Break = C1.Win.C1InputPanel.BreakType.Column
        Me.dtFechaIniPago.Name = "dtFechaIniPago"
        Me.dtFechaIniPago.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        '
        'lblFechaFinPago
        '
        Me.lblFechaFinPago.Name = "lblFechaFinPago"
        Me.lblFechaFinPago.Text = "Fecha Final Pago:"
        Me.lblFechaFinPago.Width = 100
        '
        'dtFechaFinPago
        '
        Me.dtFechaFinPago.Break = C1.Win.C1InputPanel.BreakType.Group
        Me.dtFechaFinPago.Name = "dtFechaFinPago"
        Me.dtFechaFinPago.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        '
        'lblDiasPagados
        '
        Me.lblDiasPagados.Name = "lblDiasPagados"
        Me.lblDiasPagados.Text = "Días Pagados:"
        Me.lblDiasPagados.Width = 100
        '
        'txtDiasPagados
        '
        Me.txtDiasPagados.Name = "txtDiasPagados"
        Me.txtDiasPagados.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        '
        'lblFechaPago
        '
        Me.lblFechaPago.Name = "lblFechaPago"
        Me.lblFechaPago.Text = "Fecha Pago:"
        Me.lblFechaPago.Width = 100
        '
        'dtFechaPago
        '
        Me.dtFechaPago.Break = C1.Win.C1InputPanel.BreakType.Group
        Me.dtFechaPago.Name = "dtFechaPago"
        '
        'lblBanco
        '
        Me.lblBanco.Name = "lblBanco"
        Me.lblBanco.Text = "Banco:"
        Me.lblBanco.Width = 100
        '
        'cmbBanco
        '
        Me.cmbBanco.Break = C1.Win.C1InputPanel.BreakType.Column
        Me.cmbBanco.DropDownStyle = C1.Win.C1InputPanel.InputComboBoxStyle.DropDownList
        Me.cmbBanco.Name = "cmbBanco"
        Me.cmbBanco.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.cmbBanco.Width = 316
        '
        'lblCuenta
        '
        Me.lblCuenta.Name = "lblCuenta"
        Me.lblCuenta.Text = "Cuenta"
        '
        'txtCuenta
        '
        Me.txtCuenta.Break = C1.Win.C1InputPanel.BreakType.Group
        Me.txtCuenta.Name = "txtCuenta"
        Me.txtCuenta.ReadOnly = True
        Me.txtCuenta.Width = 200
        '
        'lblConcepto
        '
        Me.lblConcepto.Name = "lblConcepto"
        Me.lblConcepto.Text = "Concepto:"
        Me.lblConcepto.Width = 100
        '
        'txtConcepto
        '
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.txtConcepto.Width = 316
        '
        'SplitContainerAdv2
        '
        Me.SplitContainerAdv2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAdv2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerAdv2.Name = "SplitContainerAdv2"
        '
        'SplitContainerAdv2.Panel1
        '
        Me.SplitContainerAdv2.Panel1.BackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(252, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.SplitContainerAdv2.Panel1.Controls.Add(Me.fgDes)
        Me.SplitContainerAdv2.Panel1.Controls.Add(Me.tbDesglose)
        '
        'SplitContainerAdv2.Panel2
        '
        Me.SplitContainerAdv2.Panel2.BackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(252, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.SplitContainerAdv2.Panel2.Controls.Add(Me.ipTotales)
        Me.SplitContainerAdv2.Size = New System.Drawing.Size(1008, 417)
        Me.SplitContainerAdv2.SplitterDistance = 786
        Me.SplitContainerAdv2.Style = Syncfusion.Windows.Forms.Tools.Enums.Style.Metro
        Me.SplitContainerAdv2.TabIndex = 0
        Me.SplitContainerAdv2.Text = "SplitContainerAdv2"
        '
        'fgDes
        '
        Me.fgDes.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.fgDes.ColumnInfo = "10,0,0,0,0,100,Columns:"
        Me.fgDes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgDes.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.fgDes.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.fgDes.Location = New System.Drawing.Point(0, 25)
        Me.fgDes.Name = "fgDes"
        Me.fgDes.Rows.DefaultSize = 20
        Me.fgDes.Size = New System.Drawing.Size(786, 392)
        Me.fgDes.StyleInfo = resources.GetString("fgDes.StyleInfo")
        Me.fgDes.TabIndex = 3
        Me.fgDes.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'tbDesglose
        '
        Me.tbDesglose.BackColor = System.Drawing.Color.Transparent
        Me.tbDesglose.Bar.BarName = ""
        Me.tbDesglose.Bar.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.sbiDesgloseTitulo, Me.biDesAdd, Me.biDesDel})
        Me.tbDesglose.Bar.Manager = Nothing
        Me.tbDesglose.Bar.SeparatorIndices.AddRange(New Integer() {1})
        Me.tbDesglose.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbDesglose.Location = New System.Drawing.Point(0, 0)
        Me.tbDesglose.MetroColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.tbDesglose.Name = "tbDesglose"
        Me.tbDesglose.SeparatorIndices.AddRange(New Integer() {1})
        Me.tbDesglose.Size = New System.Drawing.Size(786, 25)
        Me.tbDesglose.Style = Syncfusion.Windows.Forms.VisualStyle.Metro
        Me.tbDesglose.TabIndex = 2
        '
        'sbiDesgloseTitulo
        '
        Me.sbiDesgloseTitulo.BarName = "sbiDesgloseTitulo"
        Me.sbiDesgloseTitulo.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.sbiDesgloseTitulo.ID = "Desglose"
        Me.sbiDesgloseTitulo.ShowToolTipInPopUp = False
        Me.sbiDesgloseTitulo.SizeToFit = True
        Me.sbiDesgloseTitulo.Text = "Desglose"
        '
        'biDesAdd
        '
        Me.biDesAdd.BarName = "biDesAdd"
        Me.biDesAdd.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biDesAdd.Image = CType(resources.GetObject("biDesAdd.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biDesAdd.ShowToolTipInPopUp = False
        Me.biDesAdd.SizeToFit = True
        Me.biDesAdd.Tooltip = "Agregar concepto"
        '
        'biDesDel
        '
        Me.biDesDel.BarName = "biDesDel"
        Me.biDesDel.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biDesDel.Image = CType(resources.GetObject("biDesDel.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biDesDel.ShowToolTipInPopUp = False
        Me.biDesDel.SizeToFit = True
        Me.biDesDel.Tooltip = "Eliminar concepto"
        '
        'ipTotales
        '
        Me.ipTotales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ipTotales.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ipTotales.Items.Add(Me.ighImpuestosTras)
        Me.ipTotales.Items.Add(Me.lblIvaTrasladado)
        Me.ipTotales.Items.Add(Me.txtIvaTrasladado)
        Me.ipTotales.Items.Add(Me.ighImpuestosRet)
        Me.ipTotales.Items.Add(Me.lblIvaRetenido)
        Me.ipTotales.Items.Add(Me.txtIvaRetenido)
        Me.ipTotales.Items.Add(Me.lblIsrRetenido)
        Me.ipTotales.Items.Add(Me.txtIsrRetenido)
        Me.ipTotales.Items.Add(Me.ighTotales)
        Me.ipTotales.Items.Add(Me.lblTotalPercepciones)
        Me.ipTotales.Items.Add(Me.txtTotalPercepciones)
        Me.ipTotales.Items.Add(Me.lblTotalDeducciones)
        Me.ipTotales.Items.Add(Me.txtTotalDeducciones)
        Me.ipTotales.Items.Add(Me.lblTotalPagar)
        Me.ipTotales.Items.Add(Me.txtTotalPagar)
        Me.ipTotales.Location = New System.Drawing.Point(0, 0)
        Me.ipTotales.Name = "ipTotales"
        Me.ipTotales.Size = New System.Drawing.Size(215, 417)
        Me.ipTotales.TabIndex = 0
        Me.ipTotales.VisualStyle = C1.Win.C1InputPanel.VisualStyle.Office2010Blue
        '
        'ighImpuestosTras
        '
        Me.ighImpuestosTras.Name = "ighImpuestosTras"
        Me.ighImpuestosTras.Text = "Impuestos Trasladados"
        '
        'lblIvaTrasladado
        '
        Me.lblIvaTrasladado.Break = C1.Win.C1InputPanel.BreakType.Row
        Me.lblIvaTrasladado.Name = "lblIvaTrasladado"
        Me.lblIvaTrasladado.Text = "IVA Trasladado:"
        '
        'txtIvaTrasladado
        '
        Me.txtIvaTrasladado.Name = "txtIvaTrasladado"
        Me.txtIvaTrasladado.Width = 150
        '
        'ighImpuestosRet
        '
        Me.ighImpuestosRet.Name = "ighImpuestosRet"
        Me.ighImpuestosRet.Text = "Impuestos Retenidos"
        '
        'lblIvaRetenido
        '
        Me.lblIvaRetenido.Break = C1.Win.C1InputPanel.BreakType.Row
        Me.lblIvaRetenido.Name = "lblIvaRetenido"
        Me.lblIvaRetenido.Text = "IVA Retenido:"
        '
        'txtIvaRetenido
        '
        Me.txtIvaRetenido.Name = "txtIvaRetenido"
        Me.txtIvaRetenido.Width = 150
        '
        'lblIsrRetenido
        '
        Me.lblIsrRetenido.Break = C1.Win.C1InputPanel.BreakType.Row
        Me.lblIsrRetenido.Name = "lblIsrRetenido"
        Me.lblIsrRetenido.Text = "ISR Retenido:"
        '
        'txtIsrRetenido
        '
        Me.txtIsrRetenido.Name = "txtIsrRetenido"
        Me.txtIsrRetenido.Width = 150
        '
        'ighTotales
        '
        Me.ighTotales.Name = "ighTotales"
        Me.ighTotales.Text = "Totales"
        '
        'lblTotalPercepciones
        '
        Me.lblTotalPercepciones.Break = C1.Win.C1InputPanel.BreakType.Row
        Me.lblTotalPercepciones.Name = "lblTotalPercepciones"
        Me.lblTotalPercepciones.Text = "Total Percepciones:"
        '
        'txtTotalPercepciones
        '
        Me.txtTotalPercepciones.Name = "txtTotalPercepciones"
        Me.txtTotalPercepciones.ReadOnly = True
        Me.txtTotalPercepciones.Width = 150
        '
        'lblTotalDeducciones
        '
        Me.lblTotalDeducciones.Break = C1.Win.C1InputPanel.BreakType.Row
        Me.lblTotalDeducciones.Name = "lblTotalDeducciones"
        Me.lblTotalDeducciones.Text = "Total Deducciones:"
        '
        'txtTotalDeducciones
        '
        Me.txtTotalDeducciones.Name = "txtTotalDeducciones"
        Me.txtTotalDeducciones.ReadOnly = True
        Me.txtTotalDeducciones.Width = 150
        '
        'lblTotalPagar
        '
        Me.lblTotalPagar.Break = C1.Win.C1InputPanel.BreakType.Row
        Me.lblTotalPagar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPagar.Name = "lblTotalPagar"
        Me.lblTotalPagar.Text = "Total a Pagar:"
        '
        'txtTotalPagar
        '
        Me.txtTotalPagar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalPagar.Name = "txtTotalPagar"
        Me.txtTotalPagar.ReadOnly = True
        Me.txtTotalPagar.Width = 150
        '
        'lblCancelado
        '
        Me.lblCancelado.Break = C1.Win.C1InputPanel.BreakType.Group
        Me.lblCancelado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCancelado.ForeColor = System.Drawing.Color.Red
        Me.lblCancelado.Name = "lblCancelado"
        Me.lblCancelado.Text = "CANCELADO"
        Me.lblCancelado.Visibility = C1.Win.C1InputPanel.Visibility.Hidden
        '
        'frmReciboNomina
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.SplitContainerAdv1)
        Me.Controls.Add(Me.tbReciboNomina)
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReciboNomina"
        Me.Text = "Recibo Nómina"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainerAdv1.Panel1.ResumeLayout(False)
        Me.SplitContainerAdv1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerAdv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerAdv1.ResumeLayout(False)
        CType(Me.ipDatosGenerales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerAdv2.Panel1.ResumeLayout(False)
        Me.SplitContainerAdv2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerAdv2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerAdv2.ResumeLayout(False)
        CType(Me.fgDes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ipTotales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
