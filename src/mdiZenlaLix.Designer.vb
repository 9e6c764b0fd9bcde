<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiZenlaLix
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiZenlaLix))
        Me.ribZenlaLix = New C1.Win.C1Ribbon.C1Ribbon()
        Me.ramZenlaLix = New C1.Win.C1Ribbon.RibbonApplicationMenu()
        Me.RibbonConfigToolBar1 = New C1.Win.C1Ribbon.RibbonConfigToolBar()
        Me.RibbonQat1 = New C1.Win.C1Ribbon.RibbonQat()
        Me.rtabConfiguracion = New C1.Win.C1Ribbon.RibbonTab()
        Me.rgpEmpleados = New C1.Win.C1Ribbon.RibbonGroup()
        Me.rbtnEmpleados = New C1.Win.C1Ribbon.RibbonButton()
        Me.rtabAdministracion = New C1.Win.C1Ribbon.RibbonTab()
        Me.rgpRecibos = New C1.Win.C1Ribbon.RibbonGroup()
        Me.rbtnRecibos = New C1.Win.C1Ribbon.RibbonButton()
        CType(Me.ribZenlaLix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ribZenlaLix
        '
        Me.ribZenlaLix.ApplicationMenuHolder = Me.ramZenlaLix
        Me.ribZenlaLix.ConfigToolBarHolder = Me.RibbonConfigToolBar1
        Me.ribZenlaLix.Location = New System.Drawing.Point(0, 0)
        Me.ribZenlaLix.Name = "ribZenlaLix"
        Me.ribZenlaLix.QatHolder = Me.RibbonQat1
        Me.ribZenlaLix.Size = New System.Drawing.Size(1008, 156)
        Me.ribZenlaLix.Tabs.Add(Me.rtabConfiguracion)
        Me.ribZenlaLix.Tabs.Add(Me.rtabAdministracion)
        '
        'ramZenlaLix
        '
        Me.ramZenlaLix.LargeImage = CType(resources.GetObject("ramZenlaLix.LargeImage"), System.Drawing.Image)
        Me.ramZenlaLix.Name = "ramZenlaLix"
        '
        'RibbonConfigToolBar1
        '
        Me.RibbonConfigToolBar1.Name = "RibbonConfigToolBar1"
        '
        'RibbonQat1
        '
        Me.RibbonQat1.Name = "RibbonQat1"
        '
        'rtabConfiguracion
        '
        Me.rtabConfiguracion.Groups.Add(Me.rgpEmpleados)
        Me.rtabConfiguracion.Name = "rtabConfiguracion"
        Me.rtabConfiguracion.Text = "Configuración"
        '
        'rgpEmpleados
        '
        Me.rgpEmpleados.Items.Add(Me.rbtnEmpleados)
        Me.rgpEmpleados.Name = "rgpEmpleados"
        Me.rgpEmpleados.Text = "Empleados"
        '
        'rbtnEmpleados
        '
        Me.rbtnEmpleados.LargeImage = CType(resources.GetObject("rbtnEmpleados.LargeImage"), System.Drawing.Image)
        Me.rbtnEmpleados.Name = "rbtnEmpleados"
        Me.rbtnEmpleados.SmallImage = CType(resources.GetObject("rbtnEmpleados.SmallImage"), System.Drawing.Image)
        '
        'rtabAdministracion
        '
        Me.rtabAdministracion.Groups.Add(Me.rgpRecibos)
        Me.rtabAdministracion.Name = "rtabAdministracion"
        Me.rtabAdministracion.Text = "Administración"
        '
        'rgpRecibos
        '
        Me.rgpRecibos.Items.Add(Me.rbtnRecibos)
        Me.rgpRecibos.Name = "rgpRecibos"
        Me.rgpRecibos.Text = "Recibos"
        '
        'rbtnRecibos
        '
        Me.rbtnRecibos.LargeImage = CType(resources.GetObject("rbtnRecibos.LargeImage"), System.Drawing.Image)
        Me.rbtnRecibos.Name = "rbtnRecibos"
        Me.rbtnRecibos.SmallImage = CType(resources.GetObject("rbtnRecibos.SmallImage"), System.Drawing.Image)
        '
        'mdiZenlaLix
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.ribZenlaLix)
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "mdiZenlaLix"
        Me.Text = "Contoso Complemento Fiscal"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.ribZenlaLix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ribZenlaLix As C1.Win.C1Ribbon.C1Ribbon
    Friend WithEvents ramZenlaLix As C1.Win.C1Ribbon.RibbonApplicationMenu
    Friend WithEvents RibbonConfigToolBar1 As C1.Win.C1Ribbon.RibbonConfigToolBar
    Friend WithEvents RibbonQat1 As C1.Win.C1Ribbon.RibbonQat
    Friend WithEvents rtabConfiguracion As C1.Win.C1Ribbon.RibbonTab
    Friend WithEvents rgpEmpleados As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rbtnEmpleados As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rtabAdministracion As C1.Win.C1Ribbon.RibbonTab
    Friend WithEvents rgpRecibos As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rbtnRecibos As C1.Win.C1Ribbon.RibbonButton

End Class
