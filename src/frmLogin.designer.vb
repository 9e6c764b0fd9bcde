<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.ipLogin = New C1.Win.C1InputPanel.C1InputPanel()
        Me.imgLogin = New C1.Win.C1InputPanel.InputImage()
        Me.lblRazonSocial = New C1.Win.C1InputPanel.InputLabel()
        Me.cmbRazonSocial = New C1.Win.C1InputPanel.InputComboBox()
        Me.lblServidor = New C1.Win.C1InputPanel.InputLabel()
        Me.cmbServidor = New C1.Win.C1InputPanel.InputComboBox()
        Me.lblUsuario = New C1.Win.C1InputPanel.InputLabel()
        Me.txtUsr = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblPassword = New C1.Win.C1InputPanel.InputLabel()
        Me.txtPwd = New C1.Win.C1InputPanel.InputTextBox()
        Me.lblBotones = New C1.Win.C1InputPanel.InputLabel()
        Me.btnLogin = New C1.Win.C1InputPanel.InputButton()
        Me.btnCancelar = New C1.Win.C1InputPanel.InputButton()
        CType(Me.ipLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ipLogin
        '
        Me.ipLogin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ipLogin.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ipLogin.Items.Add(Me.imgLogin)
        Me.ipLogin.Items.Add(Me.lblRazonSocial)
        Me.ipLogin.Items.Add(Me.cmbRazonSocial)
        Me.ipLogin.Items.Add(Me.lblServidor)
        Me.ipLogin.Items.Add(Me.cmbServidor)
        Me.ipLogin.Items.Add(Me.lblUsuario)
        Me.ipLogin.Items.Add(Me.txtUsr)
        Me.ipLogin.Items.Add(Me.lblPassword)
        Me.ipLogin.Items.Add(Me.txtPwd)
        Me.ipLogin.Items.Add(Me.lblBotones)
        Me.ipLogin.Items.Add(Me.btnLogin)
        Me.ipLogin.Items.Add(Me.btnCancelar)
        Me.ipLogin.Location = New System.Drawing.Point(0, 0)
        Me.ipLogin.Name = "ipLogin"
        Me.ipLogin.Size = New System.Drawing.Size(541, 196)
        Me.ipLogin.TabIndex = 0
        Me.ipLogin.VisualStyle = C1.Win.C1InputPanel.VisualStyle.Office2010Blue
        '
        'imgLogin
        '
        Me.imgLogin.Image = CType(resources.GetObject("imgLogin.Image"), System.Drawing.Image)
        Me.imgLogin.Name = "imgLogin"
        Me.imgLogin.Padding = New System.Windows.Forms.Padding(0, 2, 2, 2)
        '
        'lblRazonSocial
        '
        Me.lblRazonSocial.Name = "lblRazonSocial"
        Me.lblRazonSocial.Text = "Razón Social:"
        Me.lblRazonSocial.Width = 100
        '
        'cmbRazonSocial
        '
        Me.cmbRazonSocial.DropDownStyle = C1.Win.C1InputPanel.InputComboBoxStyle.DropDownList
        Me.cmbRazonSocial.Name = "cmbRazonSocial"
        Me.cmbRazonSocial.Width = 400
        '
        'lblServidor
        '
        Me.lblServidor.Name = "lblServidor"
        Me.lblServidor.Text = "Servidor:"
        Me.lblServidor.Width = 100
        '
        'cmbServidor
        '
        Me.cmbServidor.DropDownStyle = C1.Win.C1InputPanel.InputComboBoxStyle.DropDownList
        Me.cmbServidor.Name = "cmbServidor"
        Me.cmbServidor.Width = 200
        '
        'lblUsuario
        '
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.Text = "Usuario:"
        Me.lblUsuario.Width = 100
        '
        'txtUsr
        '
        Me.txtUsr.Name = "txtUsr"
        Me.txtUsr.Width = 200
        '
        'lblPassword
        '
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Text = "Password:"
        Me.lblPassword.Width = 100
        '
        'txtPwd
        '
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPwd.UseSystemPasswordChar = True
        Me.txtPwd.Width = 200
        '
        'lblBotones
        '
        Me.lblBotones.Name = "lblBotones"
        Me.lblBotones.Width = 100
        '
        'btnLogin
        '
        Me.btnLogin.Break = C1.Win.C1InputPanel.BreakType.None
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Text = "Login"
        Me.btnLogin.Width = 98
        '
        'btnCancelar
        '
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.Width = 98
        '
        'frmLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(541, 196)
        Me.Controls.Add(Me.ipLogin)
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(557, 235)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(557, 235)
        Me.Name = "frmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Login"
        CType(Me.ipLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ipLogin As C1.Win.C1InputPanel.C1InputPanel
    Friend WithEvents imgLogin As C1.Win.C1InputPanel.InputImage
    Friend WithEvents lblRazonSocial As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents cmbRazonSocial As C1.Win.C1InputPanel.InputComboBox
    Friend WithEvents lblServidor As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents cmbServidor As C1.Win.C1InputPanel.InputComboBox
    Friend WithEvents lblUsuario As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtUsr As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblPassword As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents txtPwd As C1.Win.C1InputPanel.InputTextBox
    Friend WithEvents lblBotones As C1.Win.C1InputPanel.InputLabel
    Friend WithEvents btnLogin As C1.Win.C1InputPanel.InputButton
    Friend WithEvents btnCancelar As C1.Win.C1InputPanel.InputButton
End Class
