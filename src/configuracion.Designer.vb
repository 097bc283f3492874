<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class configuracion
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(configuracion))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtport = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtserver = New System.Windows.Forms.TextBox()
        Me.txtbase = New System.Windows.Forms.TextBox()
        Me.txtuser = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtpass = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btncancelar = New System.Windows.Forms.Button()
        Me.btnguardar = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnrutaboleta = New System.Windows.Forms.Button()
        Me.btnrutalog = New System.Windows.Forms.Button()
        Me.txtformatopermiso = New System.Windows.Forms.TextBox()
        Me.txtrutaboleta = New System.Windows.Forms.TextBox()
        Me.txtrutahuella = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnbrowser = New System.Windows.Forms.Button()
        Me.lblcarp = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtrutapermiso = New System.Windows.Forms.TextBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtsmbhost = New System.Windows.Forms.TextBox()
        Me.txtwinusu = New System.Windows.Forms.TextBox()
        Me.txtwinpass = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cbosmtpport = New System.Windows.Forms.ComboBox()
        Me.txtsmtpenv = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cbosmtpssl = New System.Windows.Forms.ComboBox()
        Me.txtsmtppass = New System.Windows.Forms.TextBox()
        Me.txtsmtpusu = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtsmtphost = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkdebug = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.rdbdeteccion2 = New System.Windows.Forms.RadioButton()
        Me.rdbdeteccion1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtport)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtserver)
        Me.GroupBox1.Controls.Add(Me.txtbase)
        Me.GroupBox1.Controls.Add(Me.txtuser)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtpass)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 69)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(257, 149)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Conexion"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 114)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 13)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Port:"
        '
        'txtport
        '
        Me.txtport.Location = New System.Drawing.Point(82, 111)
        Me.txtport.Name = "txtport"
        Me.txtport.Size = New System.Drawing.Size(143, 20)
        Me.txtport.TabIndex = 6
        Me.txtport.Text = "1433"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Servidor:"
        '
        'txtserver
        '
        Me.txtserver.Location = New System.Drawing.Point(82, 18)
        Me.txtserver.Name = "txtserver"
        Me.txtserver.Size = New System.Drawing.Size(143, 20)
        Me.txtserver.TabIndex = 0
        '
        'txtbase
        '
        Me.txtbase.Location = New System.Drawing.Point(82, 87)
        Me.txtbase.Name = "txtbase"
        Me.txtbase.Size = New System.Drawing.Size(143, 20)
        Me.txtbase.TabIndex = 3
        '
        'txtuser
        '
        Me.txtuser.Location = New System.Drawing.Point(82, 41)
        Me.txtuser.Name = "txtuser"
        Me.txtuser.Size = New System.Drawing.Size(143, 20)
        Me.txtuser.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Contraseña:"
        '
        'txtpass
        '
        Me.txtpass.Location = New System.Drawing.Point(82, 64)
        Me.txtpass.Name = "txtpass"
        Me.txtpass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpass.Size = New System.Drawing.Size(143, 20)
        Me.txtpass.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Base:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Usuario:"
        '
        'btncancelar
        '
        Me.btncancelar.Location = New System.Drawing.Point(170, 370)
        Me.btncancelar.Name = "btncancelar"
        Me.btncancelar.Size = New System.Drawing.Size(88, 28)
        Me.btncancelar.TabIndex = 11
        Me.btncancelar.Text = "Cancelar"
        Me.btncancelar.UseVisualStyleBackColor = True
        '
        'btnguardar
        '
        Me.btnguardar.Location = New System.Drawing.Point(284, 370)
        Me.btnguardar.Name = "btnguardar"
        Me.btnguardar.Size = New System.Drawing.Size(88, 28)
        Me.btnguardar.TabIndex = 12
        Me.btnguardar.Text = "Guardar"
        Me.btnguardar.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnrutaboleta)
        Me.GroupBox2.Controls.Add(Me.btnrutalog)
        Me.GroupBox2.Controls.Add(Me.txtformatopermiso)
        Me.GroupBox2.Controls.Add(Me.txtrutaboleta)
        Me.GroupBox2.Controls.Add(Me.txtrutahuella)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.btnbrowser)
        Me.GroupBox2.Controls.Add(Me.lblcarp)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtrutapermiso)
        Me.GroupBox2.Location = New System.Drawing.Point(275, 224)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(257, 140)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ruta de archivos smb"
        '
        'btnrutaboleta
        '
        Me.btnrutaboleta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnrutaboleta.Location = New System.Drawing.Point(225, 100)
        Me.btnrutaboleta.Name = "btnrutaboleta"
        Me.btnrutaboleta.Size = New System.Drawing.Size(25, 20)
        Me.btnrutaboleta.TabIndex = 2
        Me.btnrutaboleta.Text = "..."
        Me.btnrutaboleta.UseVisualStyleBackColor = True
        '
        'btnrutalog
        '
        Me.btnrutalog.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnrutalog.Location = New System.Drawing.Point(225, 73)
        Me.btnrutalog.Name = "btnrutalog"
        Me.btnrutalog.Size = New System.Drawing.Size(25, 20)
        Me.btnrutalog.TabIndex = 2
        Me.btnrutalog.Text = "..."
        Me.btnrutalog.UseVisualStyleBackColor = True
        '
        'txtformatopermiso
        '
        Me.txtformatopermiso.Location = New System.Drawing.Point(76, 48)
        Me.txtformatopermiso.Name = "txtformatopermiso"
        Me.txtformatopermiso.Size = New System.Drawing.Size(143, 20)
        Me.txtformatopermiso.TabIndex = 5
        '
        'txtrutaboleta
        '
        Me.txtrutaboleta.Location = New System.Drawing.Point(76, 100)
        Me.txtrutaboleta.Name = "txtrutaboleta"
        Me.txtrutaboleta.Size = New System.Drawing.Size(143, 20)
        Me.txtrutaboleta.TabIndex = 1
        '
        'txtrutahuella
        '
        Me.txtrutahuella.Location = New System.Drawing.Point(76, 73)
        Me.txtrutahuella.Name = "txtrutahuella"
        Me.txtrutahuella.Size = New System.Drawing.Size(143, 20)
        Me.txtrutahuella.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 103)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(42, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Boletas"
        '
        'btnbrowser
        '
        Me.btnbrowser.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnbrowser.FlatAppearance.BorderSize = 0
        Me.btnbrowser.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnbrowser.Location = New System.Drawing.Point(225, 21)
        Me.btnbrowser.Name = "btnbrowser"
        Me.btnbrowser.Size = New System.Drawing.Size(25, 20)
        Me.btnbrowser.TabIndex = 4
        Me.btnbrowser.Text = "..."
        Me.btnbrowser.UseVisualStyleBackColor = True
        '
        'lblcarp
        '
        Me.lblcarp.AutoSize = True
        Me.lblcarp.Location = New System.Drawing.Point(6, 76)
        Me.lblcarp.Name = "lblcarp"
        Me.lblcarp.Size = New System.Drawing.Size(37, 13)
        Me.lblcarp.TabIndex = 0
        Me.lblcarp.Text = "Huella"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Formato:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Permisos:"
        '
        'txtrutapermiso
        '
        Me.txtrutapermiso.Location = New System.Drawing.Point(76, 22)
        Me.txtrutapermiso.Name = "txtrutapermiso"
        Me.txtrutapermiso.Size = New System.Drawing.Size(143, 20)
        Me.txtrutapermiso.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtsmbhost)
        Me.GroupBox3.Controls.Add(Me.txtwinusu)
        Me.GroupBox3.Controls.Add(Me.txtwinpass)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 224)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(257, 129)
        Me.GroupBox3.TabIndex = 14
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Conexion smb"
        '
        'txtsmbhost
        '
        Me.txtsmbhost.Location = New System.Drawing.Point(82, 20)
        Me.txtsmbhost.Name = "txtsmbhost"
        Me.txtsmbhost.Size = New System.Drawing.Size(143, 20)
        Me.txtsmbhost.TabIndex = 2
        '
        'txtwinusu
        '
        Me.txtwinusu.Location = New System.Drawing.Point(82, 43)
        Me.txtwinusu.Name = "txtwinusu"
        Me.txtwinusu.Size = New System.Drawing.Size(143, 20)
        Me.txtwinusu.TabIndex = 1
        '
        'txtwinpass
        '
        Me.txtwinpass.Location = New System.Drawing.Point(82, 69)
        Me.txtwinpass.Name = "txtwinpass"
        Me.txtwinpass.Size = New System.Drawing.Size(143, 20)
        Me.txtwinpass.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Contraseña:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Servidor:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Usuario:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cbosmtpport)
        Me.GroupBox4.Controls.Add(Me.txtsmtpenv)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.cbosmtpssl)
        Me.GroupBox4.Controls.Add(Me.txtsmtppass)
        Me.GroupBox4.Controls.Add(Me.txtsmtpusu)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.txtsmtphost)
        Me.GroupBox4.Location = New System.Drawing.Point(275, 69)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(257, 149)
        Me.GroupBox4.TabIndex = 21
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Configuracion Smtp"
        '
        'cbosmtpport
        '
        Me.cbosmtpport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbosmtpport.FormattingEnabled = True
        Me.cbosmtpport.Items.AddRange(New Object() {"25", "465", "587"})
        Me.cbosmtpport.Location = New System.Drawing.Point(76, 87)
        Me.cbosmtpport.Name = "cbosmtpport"
        Me.cbosmtpport.Size = New System.Drawing.Size(143, 21)
        Me.cbosmtpport.TabIndex = 22
        '
        'txtsmtpenv
        '
        Me.txtsmtpenv.Location = New System.Drawing.Point(76, 112)
        Me.txtsmtpenv.Name = "txtsmtpenv"
        Me.txtsmtpenv.Size = New System.Drawing.Size(143, 20)
        Me.txtsmtpenv.TabIndex = 17
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(9, 116)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 13)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "Correos:"
        '
        'cbosmtpssl
        '
        Me.cbosmtpssl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbosmtpssl.Enabled = False
        Me.cbosmtpssl.FormattingEnabled = True
        Me.cbosmtpssl.Items.AddRange(New Object() {"SI", "NO"})
        Me.cbosmtpssl.Location = New System.Drawing.Point(76, 87)
        Me.cbosmtpssl.Name = "cbosmtpssl"
        Me.cbosmtpssl.Size = New System.Drawing.Size(143, 21)
        Me.cbosmtpssl.TabIndex = 15
        Me.cbosmtpssl.Visible = False
        '
        'txtsmtppass
        '
        Me.txtsmtppass.Location = New System.Drawing.Point(76, 64)
        Me.txtsmtppass.Name = "txtsmtppass"
        Me.txtsmtppass.Size = New System.Drawing.Size(143, 20)
        Me.txtsmtppass.TabIndex = 12
        '
        'txtsmtpusu
        '
        Me.txtsmtpusu.Location = New System.Drawing.Point(76, 41)
        Me.txtsmtpusu.Name = "txtsmtpusu"
        Me.txtsmtpusu.Size = New System.Drawing.Size(143, 20)
        Me.txtsmtpusu.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 90)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Port:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 13)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Servidor:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 67)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Contraseña:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(9, 90)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(30, 13)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "SSL:"
        Me.Label14.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 44)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(46, 13)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Usuario:"
        '
        'txtsmtphost
        '
        Me.txtsmtphost.Location = New System.Drawing.Point(76, 18)
        Me.txtsmtphost.Name = "txtsmtphost"
        Me.txtsmtphost.Size = New System.Drawing.Size(143, 20)
        Me.txtsmtphost.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkdebug)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.rdbdeteccion2)
        Me.GroupBox5.Controls.Add(Me.rdbdeteccion1)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 1)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(520, 62)
        Me.GroupBox5.TabIndex = 22
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Comportamiento"
        '
        'chkdebug
        '
        Me.chkdebug.AutoSize = True
        Me.chkdebug.Location = New System.Drawing.Point(66, 40)
        Me.chkdebug.Name = "chkdebug"
        Me.chkdebug.Size = New System.Drawing.Size(15, 14)
        Me.chkdebug.TabIndex = 3
        Me.chkdebug.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 39)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(42, 13)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "Debug:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 17)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(153, 13)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "Deteccion de las marcaciones:"
        '
        'rdbdeteccion2
        '
        Me.rdbdeteccion2.AutoSize = True
        Me.rdbdeteccion2.Location = New System.Drawing.Point(336, 15)
        Me.rdbdeteccion2.Name = "rdbdeteccion2"
        Me.rdbdeteccion2.Size = New System.Drawing.Size(146, 17)
        Me.rdbdeteccion2.TabIndex = 0
        Me.rdbdeteccion2.TabStop = True
        Me.rdbdeteccion2.Text = "Por numero de marcacion"
        Me.rdbdeteccion2.UseVisualStyleBackColor = True
        '
        'rdbdeteccion1
        '
        Me.rdbdeteccion1.AutoSize = True
        Me.rdbdeteccion1.Location = New System.Drawing.Point(226, 15)
        Me.rdbdeteccion1.Name = "rdbdeteccion1"
        Me.rdbdeteccion1.Size = New System.Drawing.Size(90, 17)
        Me.rdbdeteccion1.TabIndex = 0
        Me.rdbdeteccion1.TabStop = True
        Me.rdbdeteccion1.Text = "Con Jornadas"
        Me.rdbdeteccion1.UseVisualStyleBackColor = True
        '
        'configuracion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tan
        Me.ClientSize = New System.Drawing.Size(562, 410)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btncancelar)
        Me.Controls.Add(Me.btnguardar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "configuracion"
        Me.Text = "configuracion"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtserver As System.Windows.Forms.TextBox
    Friend WithEvents txtbase As System.Windows.Forms.TextBox
    Friend WithEvents txtuser As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtpass As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btncancelar As System.Windows.Forms.Button
    Friend WithEvents btnguardar As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtformatopermiso As System.Windows.Forms.TextBox
    Friend WithEvents btnbrowser As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtrutapermiso As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnrutalog As System.Windows.Forms.Button
    Friend WithEvents txtrutahuella As System.Windows.Forms.TextBox
    Friend WithEvents lblcarp As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtwinusu As System.Windows.Forms.TextBox
    Friend WithEvents txtwinpass As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtsmbhost As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtport As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cbosmtpssl As System.Windows.Forms.ComboBox
    Friend WithEvents txtsmtppass As System.Windows.Forms.TextBox
    Friend WithEvents txtsmtpusu As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtsmtphost As System.Windows.Forms.TextBox
    Friend WithEvents txtsmtpenv As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cbosmtpport As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents rdbdeteccion2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbdeteccion1 As System.Windows.Forms.RadioButton
    Friend WithEvents chkdebug As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnrutaboleta As System.Windows.Forms.Button
    Friend WithEvents txtrutaboleta As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
End Class
