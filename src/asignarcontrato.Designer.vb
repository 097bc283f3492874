<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class asignarcontrato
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(asignarcontrato))
        Me.cboregpens = New System.Windows.Forms.ComboBox
        Me.cboeps = New System.Windows.Forms.ComboBox
        Me.cboregsalud = New System.Windows.Forms.ComboBox
        Me.txtdesccontrato = New System.Windows.Forms.TextBox
        Me.cbotipplanilla = New System.Windows.Forms.ComboBox
        Me.cbocategoria = New System.Windows.Forms.ComboBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdbafpglobal = New System.Windows.Forms.RadioButton
        Me.rdbafppersonal = New System.Windows.Forms.RadioButton
        Me.lblcodusutemp = New System.Windows.Forms.Label
        Me.lblaporteonp = New System.Windows.Forms.Label
        Me.txtaporteonp = New System.Windows.Forms.TextBox
        Me.btncomision = New System.Windows.Forms.Button
        Me.txtaporteeps = New System.Windows.Forms.TextBox
        Me.txtaporteessalud = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.btncancelar = New System.Windows.Forms.Button
        Me.btnaceptar = New System.Windows.Forms.Button
        Me.cbocontrato = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtnombtrabajador = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.dtpfingreso = New System.Windows.Forms.DateTimePicker
        Me.dtpfcese = New System.Windows.Forms.DateTimePicker
        Me.txtcuspp = New System.Windows.Forms.TextBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtsueldo = New System.Windows.Forms.TextBox
        Me.txtmovilidad = New System.Windows.Forms.TextBox
        Me.txtncuenta = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkhornoct = New System.Windows.Forms.CheckBox
        Me.txtdoitrabajador = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.rdbcontnuevo = New System.Windows.Forms.RadioButton
        Me.rdbcontedit = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboregpens
        '
        Me.cboregpens.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboregpens.Enabled = False
        Me.cboregpens.FormattingEnabled = True
        Me.cboregpens.Location = New System.Drawing.Point(120, 44)
        Me.cboregpens.Name = "cboregpens"
        Me.cboregpens.Size = New System.Drawing.Size(158, 21)
        Me.cboregpens.TabIndex = 29
        '
        'cboeps
        '
        Me.cboeps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboeps.Enabled = False
        Me.cboeps.FormattingEnabled = True
        Me.cboeps.Location = New System.Drawing.Point(444, 68)
        Me.cboeps.Name = "cboeps"
        Me.cboeps.Size = New System.Drawing.Size(147, 21)
        Me.cboeps.TabIndex = 28
        '
        'cboregsalud
        '
        Me.cboregsalud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboregsalud.Enabled = False
        Me.cboregsalud.FormattingEnabled = True
        Me.cboregsalud.Location = New System.Drawing.Point(444, 44)
        Me.cboregsalud.Name = "cboregsalud"
        Me.cboregsalud.Size = New System.Drawing.Size(147, 21)
        Me.cboregsalud.TabIndex = 27
        '
        'txtdesccontrato
        '
        Me.txtdesccontrato.Enabled = False
        Me.txtdesccontrato.Location = New System.Drawing.Point(120, 20)
        Me.txtdesccontrato.Name = "txtdesccontrato"
        Me.txtdesccontrato.Size = New System.Drawing.Size(158, 20)
        Me.txtdesccontrato.TabIndex = 26
        '
        'cbotipplanilla
        '
        Me.cbotipplanilla.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbotipplanilla.Enabled = False
        Me.cbotipplanilla.FormattingEnabled = True
        Me.cbotipplanilla.Location = New System.Drawing.Point(444, 20)
        Me.cbotipplanilla.Name = "cbotipplanilla"
        Me.cbotipplanilla.Size = New System.Drawing.Size(147, 21)
        Me.cbotipplanilla.TabIndex = 25
        '
        'cbocategoria
        '
        Me.cbocategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbocategoria.Enabled = False
        Me.cbocategoria.FormattingEnabled = True
        Me.cbocategoria.Location = New System.Drawing.Point(120, 96)
        Me.cbocategoria.Name = "cbocategoria"
        Me.cbocategoria.Size = New System.Drawing.Size(154, 21)
        Me.cbocategoria.TabIndex = 24
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(7, 47)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(110, 13)
        Me.Label46.TabIndex = 23
        Me.Label46.Text = "Regimen Pensionario:"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(316, 71)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(31, 13)
        Me.Label45.TabIndex = 17
        Me.Label45.Text = "EPS:"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(316, 47)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(95, 13)
        Me.Label42.TabIndex = 18
        Me.Label42.Text = "Regimen de salud:"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(7, 99)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(55, 13)
        Me.Label44.TabIndex = 21
        Me.Label44.Text = "Categoria:"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(316, 23)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(61, 13)
        Me.Label43.TabIndex = 20
        Me.Label43.Text = "Tip Planilla:"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(7, 23)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(66, 13)
        Me.Label37.TabIndex = 19
        Me.Label37.Text = "Descripcion:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdbafpglobal)
        Me.GroupBox1.Controls.Add(Me.rdbafppersonal)
        Me.GroupBox1.Controls.Add(Me.lblcodusutemp)
        Me.GroupBox1.Controls.Add(Me.lblaporteonp)
        Me.GroupBox1.Controls.Add(Me.txtaporteonp)
        Me.GroupBox1.Controls.Add(Me.btncomision)
        Me.GroupBox1.Controls.Add(Me.txtaporteeps)
        Me.GroupBox1.Controls.Add(Me.txtaporteessalud)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.cboregpens)
        Me.GroupBox1.Controls.Add(Me.cboeps)
        Me.GroupBox1.Controls.Add(Me.cboregsalud)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.txtdesccontrato)
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Controls.Add(Me.cbotipplanilla)
        Me.GroupBox1.Controls.Add(Me.Label46)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 232)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(597, 148)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos del Contrato"
        '
        'rdbafpglobal
        '
        Me.rdbafpglobal.AutoSize = True
        Me.rdbafpglobal.Enabled = False
        Me.rdbafpglobal.Location = New System.Drawing.Point(217, 69)
        Me.rdbafpglobal.Name = "rdbafpglobal"
        Me.rdbafpglobal.Size = New System.Drawing.Size(55, 17)
        Me.rdbafpglobal.TabIndex = 38
        Me.rdbafpglobal.TabStop = True
        Me.rdbafpglobal.Text = "Global"
        Me.rdbafpglobal.UseVisualStyleBackColor = True
        '
        'rdbafppersonal
        '
        Me.rdbafppersonal.AutoSize = True
        Me.rdbafppersonal.Enabled = False
        Me.rdbafppersonal.Location = New System.Drawing.Point(120, 69)
        Me.rdbafppersonal.Name = "rdbafppersonal"
        Me.rdbafppersonal.Size = New System.Drawing.Size(91, 17)
        Me.rdbafppersonal.TabIndex = 38
        Me.rdbafppersonal.TabStop = True
        Me.rdbafppersonal.Text = "Personalizada"
        Me.rdbafppersonal.UseVisualStyleBackColor = True
        '
        'lblcodusutemp
        '
        Me.lblcodusutemp.AutoSize = True
        Me.lblcodusutemp.Location = New System.Drawing.Point(7, 109)
        Me.lblcodusutemp.Name = "lblcodusutemp"
        Me.lblcodusutemp.Size = New System.Drawing.Size(0, 13)
        Me.lblcodusutemp.TabIndex = 37
        Me.lblcodusutemp.Visible = False
        '
        'lblaporteonp
        '
        Me.lblaporteonp.AutoSize = True
        Me.lblaporteonp.Location = New System.Drawing.Point(6, 71)
        Me.lblaporteonp.Name = "lblaporteonp"
        Me.lblaporteonp.Size = New System.Drawing.Size(90, 13)
        Me.lblaporteonp.TabIndex = 36
        Me.lblaporteonp.Text = "Aporte ONP     %:"
        Me.lblaporteonp.Visible = False
        '
        'txtaporteonp
        '
        Me.txtaporteonp.Location = New System.Drawing.Point(120, 68)
        Me.txtaporteonp.Name = "txtaporteonp"
        Me.txtaporteonp.Size = New System.Drawing.Size(74, 20)
        Me.txtaporteonp.TabIndex = 35
        Me.txtaporteonp.Visible = False
        '
        'btncomision
        '
        Me.btncomision.Enabled = False
        Me.btncomision.Location = New System.Drawing.Point(115, 92)
        Me.btncomision.Name = "btncomision"
        Me.btncomision.Size = New System.Drawing.Size(157, 21)
        Me.btncomision.TabIndex = 34
        Me.btncomision.Text = "Comisiones AFP"
        Me.btncomision.UseVisualStyleBackColor = True
        Me.btncomision.Visible = False
        '
        'txtaporteeps
        '
        Me.txtaporteeps.Enabled = False
        Me.txtaporteeps.Location = New System.Drawing.Point(444, 117)
        Me.txtaporteeps.Name = "txtaporteeps"
        Me.txtaporteeps.ReadOnly = True
        Me.txtaporteeps.Size = New System.Drawing.Size(71, 20)
        Me.txtaporteeps.TabIndex = 33
        '
        'txtaporteessalud
        '
        Me.txtaporteessalud.Enabled = False
        Me.txtaporteessalud.Location = New System.Drawing.Point(444, 93)
        Me.txtaporteessalud.Name = "txtaporteessalud"
        Me.txtaporteessalud.ReadOnly = True
        Me.txtaporteessalud.Size = New System.Drawing.Size(71, 20)
        Me.txtaporteessalud.TabIndex = 32
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(316, 120)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(88, 13)
        Me.Label40.TabIndex = 30
        Me.Label40.Text = "Aporte a EPS:  %"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(316, 96)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(104, 13)
        Me.Label38.TabIndex = 31
        Me.Label38.Text = "Aporte a Essalud:  %"
        '
        'btncancelar
        '
        Me.btncancelar.Location = New System.Drawing.Point(333, 386)
        Me.btncancelar.Name = "btncancelar"
        Me.btncancelar.Size = New System.Drawing.Size(112, 23)
        Me.btncancelar.TabIndex = 33
        Me.btncancelar.Text = "Cancelar"
        Me.btncancelar.UseVisualStyleBackColor = True
        '
        'btnaceptar
        '
        Me.btnaceptar.Enabled = False
        Me.btnaceptar.Location = New System.Drawing.Point(181, 386)
        Me.btnaceptar.Name = "btnaceptar"
        Me.btnaceptar.Size = New System.Drawing.Size(112, 23)
        Me.btnaceptar.TabIndex = 34
        Me.btnaceptar.Text = "Aceptar"
        Me.btnaceptar.UseVisualStyleBackColor = True
        '
        'cbocontrato
        '
        Me.cbocontrato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbocontrato.Enabled = False
        Me.cbocontrato.FormattingEnabled = True
        Me.cbocontrato.Location = New System.Drawing.Point(165, 205)
        Me.cbocontrato.Name = "cbocontrato"
        Me.cbocontrato.Size = New System.Drawing.Size(442, 21)
        Me.cbocontrato.TabIndex = 36
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 208)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(149, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "PLANTILLA CONTRATO:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(9, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "TRABAJADOR:"
        '
        'txtnombtrabajador
        '
        Me.txtnombtrabajador.Location = New System.Drawing.Point(109, 6)
        Me.txtnombtrabajador.Name = "txtnombtrabajador"
        Me.txtnombtrabajador.ReadOnly = True
        Me.txtnombtrabajador.Size = New System.Drawing.Size(329, 20)
        Me.txtnombtrabajador.TabIndex = 33
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Fecha Ingreso:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "CUSPP:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(313, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Fecha cese:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(313, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Nº de cuenta:"
        '
        'dtpfingreso
        '
        Me.dtpfingreso.Enabled = False
        Me.dtpfingreso.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfingreso.Location = New System.Drawing.Point(120, 19)
        Me.dtpfingreso.Name = "dtpfingreso"
        Me.dtpfingreso.Size = New System.Drawing.Size(154, 20)
        Me.dtpfingreso.TabIndex = 31
        '
        'dtpfcese
        '
        Me.dtpfcese.Enabled = False
        Me.dtpfcese.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfcese.Location = New System.Drawing.Point(441, 19)
        Me.dtpfcese.Name = "dtpfcese"
        Me.dtpfcese.Size = New System.Drawing.Size(147, 20)
        Me.dtpfcese.TabIndex = 30
        '
        'txtcuspp
        '
        Me.txtcuspp.Enabled = False
        Me.txtcuspp.Location = New System.Drawing.Point(120, 45)
        Me.txtcuspp.Name = "txtcuspp"
        Me.txtcuspp.Size = New System.Drawing.Size(154, 20)
        Me.txtcuspp.TabIndex = 32
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(7, 74)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(43, 13)
        Me.Label58.TabIndex = 233
        Me.Label58.Text = "Sueldo:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(313, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 233
        Me.Label6.Text = "Movilidad:"
        '
        'txtsueldo
        '
        Me.txtsueldo.Enabled = False
        Me.txtsueldo.Location = New System.Drawing.Point(120, 71)
        Me.txtsueldo.MaxLength = 8
        Me.txtsueldo.Name = "txtsueldo"
        Me.txtsueldo.Size = New System.Drawing.Size(154, 20)
        Me.txtsueldo.TabIndex = 234
        '
        'txtmovilidad
        '
        Me.txtmovilidad.Enabled = False
        Me.txtmovilidad.Location = New System.Drawing.Point(440, 71)
        Me.txtmovilidad.Name = "txtmovilidad"
        Me.txtmovilidad.Size = New System.Drawing.Size(148, 20)
        Me.txtmovilidad.TabIndex = 235
        Me.txtmovilidad.Text = "0"
        '
        'txtncuenta
        '
        Me.txtncuenta.Enabled = False
        Me.txtncuenta.Location = New System.Drawing.Point(440, 45)
        Me.txtncuenta.Name = "txtncuenta"
        Me.txtncuenta.Size = New System.Drawing.Size(148, 20)
        Me.txtncuenta.TabIndex = 236
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkhornoct)
        Me.GroupBox2.Controls.Add(Me.txtncuenta)
        Me.GroupBox2.Controls.Add(Me.txtmovilidad)
        Me.GroupBox2.Controls.Add(Me.txtsueldo)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label44)
        Me.GroupBox2.Controls.Add(Me.Label58)
        Me.GroupBox2.Controls.Add(Me.txtcuspp)
        Me.GroupBox2.Controls.Add(Me.dtpfcese)
        Me.GroupBox2.Controls.Add(Me.dtpfingreso)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cbocategoria)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 67)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(597, 132)
        Me.GroupBox2.TabIndex = 35
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datos Laborales"
        '
        'chkhornoct
        '
        Me.chkhornoct.AutoSize = True
        Me.chkhornoct.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkhornoct.Enabled = False
        Me.chkhornoct.Location = New System.Drawing.Point(311, 98)
        Me.chkhornoct.Name = "chkhornoct"
        Me.chkhornoct.Size = New System.Drawing.Size(142, 17)
        Me.chkhornoct.TabIndex = 237
        Me.chkhornoct.Text = "Pago Hora Nocturna      "
        Me.chkhornoct.UseVisualStyleBackColor = True
        '
        'txtdoitrabajador
        '
        Me.txtdoitrabajador.Location = New System.Drawing.Point(488, 6)
        Me.txtdoitrabajador.Name = "txtdoitrabajador"
        Me.txtdoitrabajador.ReadOnly = True
        Me.txtdoitrabajador.Size = New System.Drawing.Size(118, 20)
        Me.txtdoitrabajador.TabIndex = 39
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(449, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "DOI:"
        '
        'rdbcontnuevo
        '
        Me.rdbcontnuevo.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdbcontnuevo.Location = New System.Drawing.Point(109, 37)
        Me.rdbcontnuevo.Name = "rdbcontnuevo"
        Me.rdbcontnuevo.Size = New System.Drawing.Size(70, 24)
        Me.rdbcontnuevo.TabIndex = 44
        Me.rdbcontnuevo.TabStop = True
        Me.rdbcontnuevo.Text = "Nuevo"
        Me.rdbcontnuevo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdbcontnuevo.UseVisualStyleBackColor = True
        '
        'rdbcontedit
        '
        Me.rdbcontedit.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdbcontedit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbcontedit.Location = New System.Drawing.Point(20, 37)
        Me.rdbcontedit.Name = "rdbcontedit"
        Me.rdbcontedit.Size = New System.Drawing.Size(70, 24)
        Me.rdbcontedit.TabIndex = 43
        Me.rdbcontedit.TabStop = True
        Me.rdbcontedit.Text = "Editar"
        Me.rdbcontedit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdbcontedit.UseVisualStyleBackColor = True
        '
        'asignarcontrato
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tan
        Me.ClientSize = New System.Drawing.Size(637, 421)
        Me.Controls.Add(Me.rdbcontnuevo)
        Me.Controls.Add(Me.rdbcontedit)
        Me.Controls.Add(Me.txtdoitrabajador)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtnombtrabajador)
        Me.Controls.Add(Me.cbocontrato)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnaceptar)
        Me.Controls.Add(Me.btncancelar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "asignarcontrato"
        Me.Text = "Establecer datos laborales y de contrato"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboregpens As System.Windows.Forms.ComboBox
    Friend WithEvents cboeps As System.Windows.Forms.ComboBox
    Friend WithEvents cboregsalud As System.Windows.Forms.ComboBox
    Friend WithEvents txtdesccontrato As System.Windows.Forms.TextBox
    Friend WithEvents cbotipplanilla As System.Windows.Forms.ComboBox
    Friend WithEvents cbocategoria As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btncancelar As System.Windows.Forms.Button
    Friend WithEvents btnaceptar As System.Windows.Forms.Button
    Friend WithEvents txtnombtrabajador As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbocontrato As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents dtpfingreso As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpfcese As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtcuspp As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtsueldo As System.Windows.Forms.TextBox
    Friend WithEvents txtmovilidad As System.Windows.Forms.TextBox
    Friend WithEvents txtncuenta As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtdoitrabajador As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtaporteeps As System.Windows.Forms.TextBox
    Friend WithEvents txtaporteessalud As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents lblaporteonp As System.Windows.Forms.Label
    Friend WithEvents txtaporteonp As System.Windows.Forms.TextBox
    Friend WithEvents btncomision As System.Windows.Forms.Button
    Friend WithEvents lblcodusutemp As System.Windows.Forms.Label
    Friend WithEvents chkhornoct As System.Windows.Forms.CheckBox
    Friend WithEvents rdbafppersonal As System.Windows.Forms.RadioButton
    Friend WithEvents rdbafpglobal As System.Windows.Forms.RadioButton
    Friend WithEvents rdbcontnuevo As System.Windows.Forms.RadioButton
    Friend WithEvents rdbcontedit As System.Windows.Forms.RadioButton
End Class
