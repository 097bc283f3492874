<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblusuario = New System.Windows.Forms.Label()
        Me.txtusuario = New System.Windows.Forms.TextBox()
        Me.lblpass = New System.Windows.Forms.Label()
        Me.txtpass = New System.Windows.Forms.TextBox()
        Me.btningresar = New System.Windows.Forms.Button()
        Me.btnconfiguracion = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblusuario
        '
        Me.lblusuario.Location = New System.Drawing.Point(12, 18)
        Me.lblusuario.Name = "lblusuario"
        Me.lblusuario.Size = New System.Drawing.Size(80, 20)
        Me.lblusuario.Text = "Usuario"
        '
        'txtusuario
        '
        Me.txtusuario.Location = New System.Drawing.Point(100, 15)
        Me.txtusuario.Name = "txtusuario"
        Me.txtusuario.Size = New System.Drawing.Size(160, 20)
        Me.txtusuario.TabIndex = 0
        '
        'lblpass
        '
        Me.lblpass.Location = New System.Drawing.Point(12, 48)
        Me.lblpass.Name = "lblpass"
        Me.lblpass.Size = New System.Drawing.Size(80, 20)
        Me.lblpass.Text = "Contraseña"
        '
        'txtpass
        '
        Me.txtpass.Location = New System.Drawing.Point(100, 45)
        Me.txtpass.Name = "txtpass"
        Me.txtpass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpass.Size = New System.Drawing.Size(160, 20)
        Me.txtpass.TabIndex = 1
        '
        'btningresar
        '
        Me.btningresar.Location = New System.Drawing.Point(100, 80)
        Me.btningresar.Name = "btningresar"
        Me.btningresar.Size = New System.Drawing.Size(75, 25)
        Me.btningresar.TabIndex = 2
        Me.btningresar.Text = "Ingresar"
        '
        'btnconfiguracion
        '
        Me.btnconfiguracion.Location = New System.Drawing.Point(180, 80)
        Me.btnconfiguracion.Name = "btnconfiguracion"
        Me.btnconfiguracion.Size = New System.Drawing.Size(80, 25)
        Me.btnconfiguracion.TabIndex = 3
        Me.btnconfiguracion.Text = "Configurar"
        '
        'Form2
        '
        Me.AcceptButton = Me.btningresar
        Me.ClientSize = New System.Drawing.Size(280, 120)
        Me.Controls.Add(Me.lblusuario)
        Me.Controls.Add(Me.txtusuario)
        Me.Controls.Add(Me.lblpass)
        Me.Controls.Add(Me.txtpass)
        Me.Controls.Add(Me.btningresar)
        Me.Controls.Add(Me.btnconfiguracion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblusuario As System.Windows.Forms.Label
    Friend WithEvents txtusuario As System.Windows.Forms.TextBox
    Friend WithEvents lblpass As System.Windows.Forms.Label
    Friend WithEvents txtpass As System.Windows.Forms.TextBox
    Friend WithEvents btningresar As System.Windows.Forms.Button
    Friend WithEvents btnconfiguracion As System.Windows.Forms.Button
End Class
