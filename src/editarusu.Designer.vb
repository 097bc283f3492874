<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class editarusu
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
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.chkasigfam = New System.Windows.Forms.CheckBox()
        Me.btnfirma = New System.Windows.Forms.Button()
        Me.cbocargo = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtagcell = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtagcorreo = New System.Windows.Forms.TextBox()
        Me.txtagnomb = New System.Windows.Forms.TextBox()
        Me.cboestcivil = New System.Windows.Forms.ComboBox()
        Me.txtagdni = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtagcontr = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.cboagsexo = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.dtpagfnac = New System.Windows.Forms.DateTimePicker()
        Me.btnguardarus = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.chkact = New System.Windows.Forms.CheckBox()
        Me.GroupBox12.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.chkact)
        Me.GroupBox12.Controls.Add(Me.chkasigfam)
        Me.GroupBox12.Controls.Add(Me.btnfirma)
        Me.GroupBox12.Controls.Add(Me.cbocargo)
        Me.GroupBox12.Controls.Add(Me.Label11)
        Me.GroupBox12.Controls.Add(Me.Label61)
        Me.GroupBox12.Controls.Add(Me.Label19)
        Me.GroupBox12.Controls.Add(Me.txtagcell)
        Me.GroupBox12.Controls.Add(Me.Label8)
        Me.GroupBox12.Controls.Add(Me.txtagcorreo)
        Me.GroupBox12.Controls.Add(Me.txtagnomb)
        Me.GroupBox12.Controls.Add(Me.cboestcivil)
        Me.GroupBox12.Controls.Add(Me.txtagdni)
        Me.GroupBox12.Controls.Add(Me.Label62)
        Me.GroupBox12.Controls.Add(Me.txtagcontr)
        Me.GroupBox12.Controls.Add(Me.Label10)
        Me.GroupBox12.Controls.Add(Me.Label60)
        Me.GroupBox12.Controls.Add(Me.cboagsexo)
        Me.GroupBox12.Controls.Add(Me.Label2)
        Me.GroupBox12.Controls.Add(Me.Label59)
        Me.GroupBox12.Controls.Add(Me.dtpagfnac)
        Me.GroupBox12.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox12.Size = New System.Drawing.Size(422, 140)
        Me.GroupBox12.TabIndex = 235
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Edicion de datos"
        '
        'chkasigfam
        '
        Me.chkasigfam.AutoSize = True
        Me.chkasigfam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkasigfam.Location = New System.Drawing.Point(149, 109)
        Me.chkasigfam.Name = "chkasigfam"
        Me.chkasigfam.Size = New System.Drawing.Size(78, 17)
        Me.chkasigfam.TabIndex = 238
        Me.chkasigfam.Text = "Asig.Fam.  "
        Me.chkasigfam.UseVisualStyleBackColor = True
        '
        'btnfirma
        '
        Me.btnfirma.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnfirma.FlatAppearance.BorderSize = 0
        Me.btnfirma.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnfirma.Location = New System.Drawing.Point(325, 23)
        Me.btnfirma.Name = "btnfirma"
        Me.btnfirma.Size = New System.Drawing.Size(80, 40)
        Me.btnfirma.TabIndex = 237
        Me.btnfirma.Text = "Cambiar firma:"
        Me.btnfirma.UseVisualStyleBackColor = True
        '
        'cbocargo
        '
        Me.cbocargo.FormattingEnabled = True
        Me.cbocargo.Location = New System.Drawing.Point(210, 15)
        Me.cbocargo.Name = "cbocargo"
        Me.cbocargo.Size = New System.Drawing.Size(81, 21)
        Me.cbocargo.TabIndex = 232
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(3, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "Nom/Ape:"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(4, 65)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(42, 13)
        Me.Label61.TabIndex = 32
        Me.Label61.Text = "Celular:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(146, 64)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(34, 13)
        Me.Label19.TabIndex = 32
        Me.Label19.Text = "Sexo:"
        '
        'txtagcell
        '
        Me.txtagcell.Location = New System.Drawing.Point(59, 61)
        Me.txtagcell.MaxLength = 40
        Me.txtagcell.Name = "txtagcell"
        Me.txtagcell.Size = New System.Drawing.Size(81, 20)
        Me.txtagcell.TabIndex = 223
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(4, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "DOI:"
        '
        'txtagcorreo
        '
        Me.txtagcorreo.Location = New System.Drawing.Point(59, 84)
        Me.txtagcorreo.MaxLength = 70
        Me.txtagcorreo.Name = "txtagcorreo"
        Me.txtagcorreo.Size = New System.Drawing.Size(81, 20)
        Me.txtagcorreo.TabIndex = 203
        '
        'txtagnomb
        '
        Me.txtagnomb.Location = New System.Drawing.Point(59, 15)
        Me.txtagnomb.MaxLength = 100
        Me.txtagnomb.Name = "txtagnomb"
        Me.txtagnomb.Size = New System.Drawing.Size(81, 20)
        Me.txtagnomb.TabIndex = 201
        '
        'cboestcivil
        '
        Me.cboestcivil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboestcivil.FormattingEnabled = True
        Me.cboestcivil.Location = New System.Drawing.Point(210, 38)
        Me.cboestcivil.Name = "cboestcivil"
        Me.cboestcivil.Size = New System.Drawing.Size(81, 21)
        Me.cboestcivil.TabIndex = 231
        '
        'txtagdni
        '
        Me.txtagdni.Location = New System.Drawing.Point(59, 38)
        Me.txtagdni.MaxLength = 14
        Me.txtagdni.Name = "txtagdni"
        Me.txtagdni.Size = New System.Drawing.Size(81, 20)
        Me.txtagdni.TabIndex = 202
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(146, 18)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(38, 13)
        Me.Label62.TabIndex = 32
        Me.Label62.Text = "Cargo:"
        '
        'txtagcontr
        '
        Me.txtagcontr.Location = New System.Drawing.Point(210, 84)
        Me.txtagcontr.MaxLength = 20
        Me.txtagcontr.Name = "txtagcontr"
        Me.txtagcontr.Size = New System.Drawing.Size(81, 20)
        Me.txtagcontr.TabIndex = 205
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(146, 89)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 13)
        Me.Label10.TabIndex = 100
        Me.Label10.Text = "Cd.Mar.Asis:"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(4, 89)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(41, 13)
        Me.Label60.TabIndex = 32
        Me.Label60.Text = "Correo:"
        '
        'cboagsexo
        '
        Me.cboagsexo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboagsexo.FormattingEnabled = True
        Me.cboagsexo.Location = New System.Drawing.Point(210, 61)
        Me.cboagsexo.Name = "cboagsexo"
        Me.cboagsexo.Size = New System.Drawing.Size(81, 21)
        Me.cboagsexo.TabIndex = 230
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 110)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "F. Nac.:"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(146, 41)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(50, 13)
        Me.Label59.TabIndex = 32
        Me.Label59.Text = "Est. Civil:"
        '
        'dtpagfnac
        '
        Me.dtpagfnac.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpagfnac.Location = New System.Drawing.Point(59, 107)
        Me.dtpagfnac.MinDate = New Date(1933, 1, 1, 0, 0, 0, 0)
        Me.dtpagfnac.Name = "dtpagfnac"
        Me.dtpagfnac.Size = New System.Drawing.Size(81, 20)
        Me.dtpagfnac.TabIndex = 224
        Me.dtpagfnac.Value = New Date(2021, 9, 13, 0, 0, 0, 0)
        '
        'btnguardarus
        '
        Me.btnguardarus.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnguardarus.Location = New System.Drawing.Point(12, 158)
        Me.btnguardarus.Name = "btnguardarus"
        Me.btnguardarus.Size = New System.Drawing.Size(70, 23)
        Me.btnguardarus.TabIndex = 236
        Me.btnguardarus.Text = "Guardar"
        Me.btnguardarus.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'chkact
        '
        Me.chkact.AutoSize = True
        Me.chkact.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkact.Location = New System.Drawing.Point(325, 89)
        Me.chkact.Name = "chkact"
        Me.chkact.Size = New System.Drawing.Size(65, 17)
        Me.chkact.TabIndex = 239
        Me.chkact.Text = "Activo   "
        Me.chkact.UseVisualStyleBackColor = True
        '
        'editarusu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tan
        Me.ClientSize = New System.Drawing.Size(505, 186)
        Me.Controls.Add(Me.btnguardarus)
        Me.Controls.Add(Me.GroupBox12)
        Me.Name = "editarusu"
        Me.Text = "Editar Trabajador"
        Me.TopMost = True
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtagcell As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtagcorreo As System.Windows.Forms.TextBox
    Friend WithEvents txtagnomb As System.Windows.Forms.TextBox
    Friend WithEvents cboestcivil As System.Windows.Forms.ComboBox
    Friend WithEvents txtagdni As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents txtagcontr As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents cboagsexo As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents dtpagfnac As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnguardarus As System.Windows.Forms.Button
    Friend WithEvents btnfirma As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cbocargo As System.Windows.Forms.ComboBox
    Friend WithEvents chkasigfam As System.Windows.Forms.CheckBox
    Friend WithEvents chkact As System.Windows.Forms.CheckBox
End Class
