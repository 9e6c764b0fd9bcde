<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReciboNominaListado
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReciboNominaListado))
        Me.tbReciboNominaListado = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar()
        Me.sbiTitulo = New Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem()
        Me.biCerrar = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem()
        Me.SplitContainerAdv1 = New Syncfusion.Windows.Forms.Tools.SplitContainerAdv()
        Me.SplitContainerAdv2 = New Syncfusion.Windows.Forms.Tools.SplitContainerAdv()
        Me.tvFil = New System.Windows.Forms.TreeView()
        Me.imlListado = New System.Windows.Forms.ImageList(Me.components)
        Me.tsbFiltros = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar()
        Me.sbiTituloFiltros = New Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem()
        Me.fgCon = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tsbCondiciones = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar()
        Me.sbiTituloCondiciones = New Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem()
        Me.biCondDel = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem()
        Me.biCondFiltrar = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem()
        Me.fgListado = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tbRecibos = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar()
        Me.sbiTituloRecibos = New Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem()
        Me.biClonar = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem()
        CType(Me.SplitContainerAdv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerAdv1.Panel1.SuspendLayout()
        Me.SplitContainerAdv1.Panel2.SuspendLayout()
        Me.SplitContainerAdv1.SuspendLayout()
        CType(Me.SplitContainerAdv2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerAdv2.Panel1.SuspendLayout()
        Me.SplitContainerAdv2.Panel2.SuspendLayout()
        Me.SplitContainerAdv2.SuspendLayout()
        CType(Me.fgCon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgListado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbReciboNominaListado
        '
        Me.tbReciboNominaListado.BackColor = System.Drawing.Color.Transparent
        Me.tbReciboNominaListado.Bar.BarName = ""
        Me.tbReciboNominaListado.Bar.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.sbiTitulo, Me.biCerrar})
        Me.tbReciboNominaListado.Bar.Manager = Nothing
        Me.tbReciboNominaListado.Bar.SeparatorIndices.AddRange(New Integer() {1})
        Me.tbReciboNominaListado.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbReciboNominaListado.Location = New System.Drawing.Point(0, 0)
        Me.tbReciboNominaListado.MetroColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.tbReciboNominaListado.Name = "tbReciboNominaListado"
        Me.tbReciboNominaListado.SeparatorIndices.AddRange(New Integer() {1})
        Me.tbReciboNominaListado.Size = New System.Drawing.Size(1008, 25)
        Me.tbReciboNominaListado.Style = Syncfusion.Windows.Forms.VisualStyle.Office2010
        Me.tbReciboNominaListado.TabIndex = 2
        '
        'sbiTitulo
        '
        Me.sbiTitulo.BarName = "sbiTitulo"
        Me.sbiTitulo.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.sbiTitulo.ID = "Listado Recibos"
        Me.sbiTitulo.ShowToolTipInPopUp = False
        Me.sbiTitulo.SizeToFit = True
        Me.sbiTitulo.Text = "Listado Recibos"
        '
        'biCerrar
        '
        Me.biCerrar.BarName = "biCerrar"
        Me.biCerrar.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biCerrar.ID = "Cerrar"
        Me.biCerrar.Image = CType(resources.GetObject("biCerrar.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biCerrar.PaintStyle = Syncfusion.Windows.Forms.Tools.XPMenus.PaintStyle.Image
        Me.biCerrar.ShowToolTipInPopUp = False
        Me.biCerrar.SizeToFit = True
        Me.biCerrar.Text = "Cerrar"
        '
        'SplitContainerAdv1
        '
        Me.SplitContainerAdv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAdv1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainerAdv1.Name = "SplitContainerAdv1"
        '
        'SplitContainerAdv1.Panel1
        '
        Me.SplitContainerAdv1.Panel1.BackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Rectangle, System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(252, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.SplitContainerAdv1.Panel1.Controls.Add(Me.SplitContainerAdv2)
        '
        'SplitContainerAdv1.Panel2
        '
        Me.SplitContainerAdv1.Panel2.BackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Rectangle, System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(252, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.SplitContainerAdv1.Panel2.Controls.Add(Me.fgListado)
        Me.SplitContainerAdv1.Panel2.Controls.Add(Me.tbRecibos)
        Me.SplitContainerAdv1.Size = New System.Drawing.Size(1008, 704)
        Me.SplitContainerAdv1.SplitterDistance = 272
        Me.SplitContainerAdv1.Style = Syncfusion.Windows.Forms.Tools.Enums.Style.Office2010
        Me.SplitContainerAdv1.TabIndex = 3
        Me.SplitContainerAdv1.Text = "SplitContainerAdv1"
        '
        'SplitContainerAdv2
        '
        Me.SplitContainerAdv2.BackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer)))
        Me.SplitContainerAdv2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAdv2.HotBackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer)))
        Me.SplitContainerAdv2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerAdv2.Name = "SplitContainerAdv2"
        Me.SplitContainerAdv2.Orientation = System.Windows.Forms.Orientation.Vertical
        '
        'SplitContainerAdv2.Panel1
        '
        Me.SplitContainerAdv2.Panel1.BackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Rectangle, System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(252, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.SplitContainerAdv2.Panel1.Controls.Add(Me.tvFil)
        Me.SplitContainerAdv2.Panel1.Controls.Add(Me.tsbFiltros)
        '
        'SplitContainerAdv2.Panel2
        '
        Me.SplitContainerAdv2.Panel2.BackgroundColor = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Rectangle, System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(252, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.SplitContainerAdv2.Panel2.Controls.Add(Me.fgCon)
        Me.SplitContainerAdv2.Panel2.Controls.Add(Me.tsbCondiciones)
        Me.SplitContainerAdv2.Size = New System.Drawing.Size(272, 704)
        Me.SplitContainerAdv2.SplitterDistance = 347
        Me.SplitContainerAdv2.Style = Syncfusion.Windows.Forms.Tools.Enums.Style.Office2010
        Me.SplitContainerAdv2.TabIndex = 0
        Me.SplitContainerAdv2.Text = "SplitContainerAdv2"
        '
        'tvFil
        '
        Me.tvFil.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvFil.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvFil.ImageIndex = 0
        Me.tvFil.ImageList = Me.imlListado
        Me.tvFil.Location = New System.Drawing.Point(0, 25)
        Me.tvFil.Name = "tvFil"
        Me.tvFil.SelectedImageIndex = 0
        Me.tvFil.Size = New System.Drawing.Size(272, 322)
        Me.tvFil.TabIndex = 1
        '
        'imlListado
        '
        Me.imlListado.ImageStream = CType(resources.GetObject("imlListado.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlListado.TransparentColor = System.Drawing.Color.Transparent
        Me.imlListado.Images.SetKeyName(0, "Filter-Standard.png")
        '
        'tsbFiltros
        '
        Me.tsbFiltros.BackColor = System.Drawing.Color.Transparent
        Me.tsbFiltros.Bar.BarName = ""
        Me.tsbFiltros.Bar.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.sbiTituloFiltros})
        Me.tsbFiltros.Bar.Manager = Nothing
        Me.tsbFiltros.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsbFiltros.Location = New System.Drawing.Point(0, 0)
        Me.tsbFiltros.MetroColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.tsbFiltros.Name = "tsbFiltros"
        Me.tsbFiltros.Size = New System.Drawing.Size(272, 25)
        Me.tsbFiltros.Style = Syncfusion.Windows.Forms.VisualStyle.Office2010
        Me.tsbFiltros.TabIndex = 0
        Me.tsbFiltros.Text = "XpToolBar1"
        '
        'sbiTituloFiltros
        '
        Me.sbiTituloFiltros.BarName = "sbiTituloFiltros"
        Me.sbiTituloFiltros.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.sbiTituloFiltros.ID = "Filtros"
        Me.sbiTituloFiltros.ShowToolTipInPopUp = False
        Me.sbiTituloFiltros.SizeToFit = True
        Me.sbiTituloFiltros.Text = "Filtros"
        '
        'fgCon
        '
        Me.fgCon.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Both
        Me.fgCon.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgCon.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.fgCon.ColumnInfo = "10,0,0,0,0,100,Columns:"
        Me.fgCon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgCon.DropMode = C1.Win.C1FlexGrid.DropModeEnum.Manual
        Me.fgCon.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.fgCon.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.fgCon.Location = New System.Drawing.Point(0, 25)
        Me.fgCon.Name = "fgCon"
        Me.fgCon.Rows.DefaultSize = 20
        Me.fgCon.Size = New System.Drawing.Size(272, 325)
        Me.fgCon.StyleInfo = resources.GetString("fgCon.StyleInfo")
        Me.fgCon.TabIndex = 5
        Me.fgCon.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'tsbCondiciones
        '
        Me.tsbCondiciones.BackColor = System.Drawing.Color.Transparent
        Me.tsbCondiciones.Bar.BarName = ""
        Me.tsbCondiciones.Bar.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.sbiTituloCondiciones, Me.biCondDel, Me.biCondFiltrar})
        Me.tsbCondiciones.Bar.Manager = Nothing
        Me.tsbCondiciones.Bar.SeparatorIndices.AddRange(New Integer() {1, 2})
        Me.tsbCondiciones.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsbCondiciones.Location = New System.Drawing.Point(0, 0)
        Me.tsbCondiciones.MetroColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.tsbCondiciones.Name = "tsbCondiciones"
        Me.tsbCondiciones.SeparatorIndices.AddRange(New Integer() {1, 2})
        Me.tsbCondiciones.Size = New System.Drawing.Size(272, 25)
        Me.tsbCondiciones.Style = Syncfusion.Windows.Forms.VisualStyle.Office2010
        Me.tsbCondiciones.TabIndex = 0
        Me.tsbCondiciones.Text = "XpToolBar1"
        '
        'sbiTituloCondiciones
        '
        Me.sbiTituloCondiciones.BarName = "sbiTituloCondiciones"
        Me.sbiTituloCondiciones.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.sbiTituloCondiciones.ID = "Condiciones"
        Me.sbiTituloCondiciones.ShowToolTipInPopUp = False
        Me.sbiTituloCondiciones.SizeToFit = True
        Me.sbiTituloCondiciones.Text = "Condiciones"
        '
        'biCondDel
        '
        Me.biCondDel.BarName = "biCondDel"
        Me.biCondDel.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biCondDel.Image = CType(resources.GetObject("biCondDel.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biCondDel.ShowToolTipInPopUp = False
        Me.biCondDel.SizeToFit = True
        Me.biCondDel.Tooltip = "Eliminar condición"
        '
        'biCondFiltrar
        '
        Me.biCondFiltrar.BarName = "biCondFiltrar"
        Me.biCondFiltrar.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biCondFiltrar.ID = "Filtrar"
        Me.biCondFiltrar.Image = CType(resources.GetObject("biCondFiltrar.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biCondFiltrar.PaintStyle = Syncfusion.Windows.Forms.Tools.XPMenus.PaintStyle.Image
        Me.biCondFiltrar.ShowToolTipInPopUp = False
        Me.biCondFiltrar.SizeToFit = True
        Me.biCondFiltrar.Text = "Filtrar"
        '
        'fgListado
        '
        Me.fgListado.AllowEditing = False
        Me.fgListado.AllowFiltering = True
        Me.fgListado.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.fgListado.ColumnInfo = "10,0,0,0,0,100,Columns:"
        Me.fgListado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgListado.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.fgListado.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.fgListado.Location = New System.Drawing.Point(0, 25)
        Me.fgListado.Name = "fgListado"
        Me.fgListado.Rows.DefaultSize = 20
        Me.fgListado.Size = New System.Drawing.Size(729, 679)
        Me.fgListado.StyleInfo = resources.GetString("fgListado.StyleInfo")
        Me.fgListado.TabIndex = 4
        Me.fgListado.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'tbRecibos
        '
        Me.tbRecibos.BackColor = System.Drawing.Color.Transparent
        Me.tbRecibos.Bar.BarName = ""
        Me.tbRecibos.Bar.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.sbiTituloRecibos, Me.biClonar})
        Me.tbRecibos.Bar.Manager = Nothing
        Me.tbRecibos.Bar.SeparatorIndices.AddRange(New Integer() {1})
        Me.tbRecibos.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbRecibos.Location = New System.Drawing.Point(0, 0)
        Me.tbRecibos.MetroColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.tbRecibos.Name = "tbRecibos"
        Me.tbRecibos.SeparatorIndices.AddRange(New Integer() {1})
        Me.tbRecibos.Size = New System.Drawing.Size(729, 25)
        Me.tbRecibos.Style = Syncfusion.Windows.Forms.VisualStyle.Office2010
        Me.tbRecibos.TabIndex = 5
        Me.tbRecibos.Text = "XpToolBar1"
        '
        'sbiTituloRecibos
        '
        Me.sbiTituloRecibos.BarName = "sbiTituloRecibos"
        Me.sbiTituloRecibos.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.sbiTituloRecibos.ID = "Recibos"
        Me.sbiTituloRecibos.ShowToolTipInPopUp = False
        Me.sbiTituloRecibos.SizeToFit = True
        Me.sbiTituloRecibos.Text = "Recibos"
        '
        'biClonar
        '
        Me.biClonar.BarName = "biClonar"
        Me.biClonar.CustomTextFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.biClonar.ID = "Clonar"
        Me.biClonar.Image = CType(resources.GetObject("biClonar.Image"), Syncfusion.Windows.Forms.Tools.XPMenus.ImageExt)
        Me.biClonar.PaintStyle = Syncfusion.Windows.Forms.Tools.XPMenus.PaintStyle.Image
        Me.biClonar.ShowToolTipInPopUp = False
        Me.biClonar.SizeToFit = True
        Me.biClonar.Text = "Clonar"
        '
        'frmReciboNominaListado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.SplitContainerAdv1)
        Me.Controls.Add(Me.tbReciboNominaListado)
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReciboNominaListado"
        Me.Tag = "18"
        Me.Text = "Listado Recibos"
        Me.SplitContainerAdv1.Panel1.ResumeLayout(False)
        Me.SplitContainerAdv1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerAdv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerAdv1.ResumeLayout(False)
        Me.SplitContainerAdv2.Panel1.ResumeLayout(False)
        Me.SplitContainerAdv2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerAdv2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerAdv2.ResumeLayout(False)
        CType(Me.fgCon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgListado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbReciboNominaListado As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents sbiTitulo As Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem
    Friend WithEvents biCerrar As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents SplitContainerAdv1 As Syncfusion.Windows.Forms.Tools.SplitContainerAdv
    Friend WithEvents fgListado As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents SplitContainerAdv2 As Syncfusion.Windows.Forms.Tools.SplitContainerAdv
    Friend WithEvents tsbFiltros As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents sbiTituloFiltros As Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem
    Friend WithEvents tsbCondiciones As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents sbiTituloCondiciones As Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem
    Friend WithEvents biCondFiltrar As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents biCondDel As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbRecibos As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents sbiTituloRecibos As Syncfusion.Windows.Forms.Tools.XPMenus.StaticBarItem
    Friend WithEvents biClonar As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tvFil As System.Windows.Forms.TreeView
    Friend WithEvents fgCon As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents imlListado As System.Windows.Forms.ImageList
End Class
