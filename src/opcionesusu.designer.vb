Partial Class opcionesusu
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(opcionesusu))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnarchivjustif = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtdescjustif = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.nombre = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblusujust = New System.Windows.Forms.Label()
        Me.btnsavjustif = New System.Windows.Forms.Button()
        Me.lblruta = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dtpsaljustif = New System.Windows.Forms.DateTimePicker()
        Me.dtpingjustif = New System.Windows.Forms.DateTimePicker()
        Me.dtpfjustif = New System.Windows.Forms.DateTimePicker()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Justificaciones = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnlistarjustif = New System.Windows.Forms.Button()
        Me.btnguardarjust = New System.Windows.Forms.Button()
        Me.btnborrarjust = New System.Windows.Forms.Button()
        Me.dtpjusini = New System.Windows.Forms.DateTimePicker()
        Me.dtpjusfin = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Permisos = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnlistarperm = New System.Windows.Forms.Button()
        Me.btnagperm = New System.Windows.Forms.Button()
        Me.btnguardarperm = New System.Windows.Forms.Button()
        Me.btnborrarperm = New System.Windows.Forms.Button()
        Me.dtpperini = New System.Windows.Forms.DateTimePicker()
        Me.dtpperfin = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpfpermiso = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dtpinipermiso = New System.Windows.Forms.DateTimePicker()
        Me.txtdescpermiso = New System.Windows.Forms.TextBox()
        Me.dtpfinpermiso = New System.Windows.Forms.DateTimePicker()
        Me.Compensaciones = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtincumplimientohorario = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnlistarcomp = New System.Windows.Forms.Button()
        Me.txthorasextra = New System.Windows.Forms.TextBox()
        Me.btnagregarcomp = New System.Windows.Forms.Button()
        Me.btnguardarcomp = New System.Windows.Forms.Button()
        Me.dtpcomfin = New System.Windows.Forms.DateTimePicker()
        Me.btnborrarcomp = New System.Windows.Forms.Button()
        Me.dtpcomini = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dtpfrelacion = New System.Windows.Forms.DateTimePicker()
        Me.cbotipcompensacion = New System.Windows.Forms.ComboBox()
        Me.dtpfincomp = New System.Windows.Forms.DateTimePicker()
        Me.dtpiniciocomp = New System.Windows.Forms.DateTimePicker()
        Me.txtdesccomp = New System.Windows.Forms.TextBox()
        Me.dtpfechacomp = New System.Windows.Forms.DateTimePicker()
        Me.lblfecharelacion = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Subsidio = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.dtpinisubs = New System.Windows.Forms.DateTimePicker()
        Me.txtcomentsubs = New System.Windows.Forms.TextBox()
        Me.dtpfinsubs = New System.Windows.Forms.DateTimePicker()
        Me.cbotipsubs = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnguardarsubsidio = New System.Windows.Forms.Button()
        Me.dtpsubfin = New System.Windows.Forms.DateTimePicker()
        Me.btnlistarsubsidio = New System.Windows.Forms.Button()
        Me.btnagsubsidio = New System.Windows.Forms.Button()
        Me.dtpsubini = New System.Windows.Forms.DateTimePicker()
        Me.btnborrarsubsidio = New System.Windows.Forms.Button()
        Me.Vacaciones = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.dtpinivacaciones = New System.Windows.Forms.DateTimePicker()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.dtpfinvacaciones = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.dtpvacfin = New System.Windows.Forms.DateTimePicker()
        Me.btnguardarvac = New System.Windows.Forms.Button()
        Me.dtpvacini = New System.Windows.Forms.DateTimePicker()
        Me.btnlstvacaciones = New System.Windows.Forms.Button()
        Me.btnagvacaciones = New System.Windows.Forms.Button()
        Me.btnborrarvacaciones = New System.Windows.Forms.Button()
        Me.Conceptos = New System.Windows.Forms.TabPage()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.cboperiodoconceplst = New System.Windows.Forms.ComboBox()
        Me.numaniocomlst = New System.Windows.Forms.NumericUpDown()
        Me.btnguardarcon = New System.Windows.Forms.Button()
        Me.btnborrarcon = New System.Windows.Forms.Button()
        Me.btnagregarcon = New System.Windows.Forms.Button()
        Me.btnlistarcon = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.numporcentconcepto = New System.Windows.Forms.NumericUpDown()
        Me.cbodesconcepto = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cbotipconcepto = New System.Windows.Forms.ComboBox()
        Me.cboconceptos = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtmontoconcepto = New System.Windows.Forms.TextBox()
        Me.numanioconcepto = New System.Windows.Forms.NumericUpDown()
        Me.cboperiodoconcepto = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.Justificaciones.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Permisos.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Compensaciones.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Subsidio.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.Vacaciones.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.Conceptos.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.numaniocomlst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox11.SuspendLayout()
        CType(Me.numporcentconcepto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numanioconcepto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnarchivjustif
        '
        Me.btnarchivjustif.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnarchivjustif.FlatAppearance.BorderSize = 0
        Me.btnarchivjustif.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnarchivjustif.Location = New System.Drawing.Point(18, 126)
        Me.btnarchivjustif.Name = "btnarchivjustif"
        Me.btnarchivjustif.Size = New System.Drawing.Size(56, 20)
        Me.btnarchivjustif.TabIndex = 7
        Me.btnarchivjustif.Text = "Archivo:"
        Me.btnarchivjustif.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Descripcion:"
        '
        'txtdescjustif
        '
        Me.txtdescjustif.Location = New System.Drawing.Point(93, 71)
        Me.txtdescjustif.MaxLength = 255
        Me.txtdescjustif.Multiline = True
        Me.txtdescjustif.Name = "txtdescjustif"
        Me.txtdescjustif.Size = New System.Drawing.Size(292, 50)
        Me.txtdescjustif.TabIndex = 6
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "jpg"
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "Archivos de Imagen (*.jpg,*.pdf)|*.jpg;*.pdf"
        '
        'nombre
        '
        Me.nombre.AutoSize = True
        Me.nombre.Location = New System.Drawing.Point(9, 6)
        Me.nombre.Name = "nombre"
        Me.nombre.Size = New System.Drawing.Size(47, 13)
        Me.nombre.TabIndex = 8
        Me.nombre.Text = "Nombre:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(15, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Fecha:"
        '
        'lblusujust
        '
        Me.lblusujust.AutoSize = True
        Me.lblusujust.Location = New System.Drawing.Point(55, 6)
        Me.lblusujust.Name = "lblusujust"
        Me.lblusujust.Size = New System.Drawing.Size(39, 13)
        Me.lblusujust.TabIndex = 10
        Me.lblusujust.Text = "Label2"
        '
        'btnsavjustif
        '
        Me.btnsavjustif.BackColor = System.Drawing.Color.Wheat
        Me.btnsavjustif.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsavjustif.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsavjustif.Location = New System.Drawing.Point(18, 44)
        Me.btnsavjustif.Name = "btnsavjustif"
        Me.btnsavjustif.Size = New System.Drawing.Size(98, 23)
        Me.btnsavjustif.TabIndex = 12
        Me.btnsavjustif.Text = "Agregar"
        Me.btnsavjustif.UseVisualStyleBackColor = False
        '
        'lblruta
        '
        Me.lblruta.AutoSize = True
        Me.lblruta.Location = New System.Drawing.Point(97, 130)
        Me.lblruta.Name = "lblruta"
        Me.lblruta.Size = New System.Drawing.Size(0, 13)
        Me.lblruta.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(260, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 13)
        Me.Label6.TabIndex = 53
        Me.Label6.Text = "Fin:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(15, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 52
        Me.Label7.Text = "Inicio:"
        '
        'dtpsaljustif
        '
        Me.dtpsaljustif.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpsaljustif.Location = New System.Drawing.Point(290, 45)
        Me.dtpsaljustif.Name = "dtpsaljustif"
        Me.dtpsaljustif.ShowUpDown = True
        Me.dtpsaljustif.Size = New System.Drawing.Size(95, 20)
        Me.dtpsaljustif.TabIndex = 55
        '
        'dtpingjustif
        '
        Me.dtpingjustif.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpingjustif.Location = New System.Drawing.Point(93, 45)
        Me.dtpingjustif.Name = "dtpingjustif"
        Me.dtpingjustif.ShowUpDown = True
        Me.dtpingjustif.Size = New System.Drawing.Size(95, 20)
        Me.dtpingjustif.TabIndex = 54
        '
        'dtpfjustif
        '
        Me.dtpfjustif.CalendarForeColor = System.Drawing.Color.MidnightBlue
        Me.dtpfjustif.CalendarMonthBackground = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dtpfjustif.CalendarTitleBackColor = System.Drawing.SystemColors.Highlight
        Me.dtpfjustif.CalendarTitleForeColor = System.Drawing.Color.GhostWhite
        Me.dtpfjustif.CalendarTrailingForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dtpfjustif.Location = New System.Drawing.Point(93, 19)
        Me.dtpfjustif.Name = "dtpfjustif"
        Me.dtpfjustif.Size = New System.Drawing.Size(292, 20)
        Me.dtpfjustif.TabIndex = 56
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.Justificaciones)
        Me.TabControl1.Controls.Add(Me.Permisos)
        Me.TabControl1.Controls.Add(Me.Compensaciones)
        Me.TabControl1.Controls.Add(Me.Subsidio)
        Me.TabControl1.Controls.Add(Me.Vacaciones)
        Me.TabControl1.Controls.Add(Me.Conceptos)
        Me.TabControl1.Location = New System.Drawing.Point(5, 22)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(621, 284)
        Me.TabControl1.TabIndex = 57
        '
        'Justificaciones
        '
        Me.Justificaciones.BackColor = System.Drawing.Color.Tan
        Me.Justificaciones.Controls.Add(Me.GroupBox6)
        Me.Justificaciones.Controls.Add(Me.GroupBox5)
        Me.Justificaciones.Location = New System.Drawing.Point(4, 22)
        Me.Justificaciones.Name = "Justificaciones"
        Me.Justificaciones.Padding = New System.Windows.Forms.Padding(3)
        Me.Justificaciones.Size = New System.Drawing.Size(613, 258)
        Me.Justificaciones.TabIndex = 0
        Me.Justificaciones.Text = "Justificaciones"
        Me.Justificaciones.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnlistarjustif)
        Me.GroupBox6.Controls.Add(Me.btnsavjustif)
        Me.GroupBox6.Controls.Add(Me.btnguardarjust)
        Me.GroupBox6.Controls.Add(Me.btnborrarjust)
        Me.GroupBox6.Controls.Add(Me.dtpjusini)
        Me.GroupBox6.Controls.Add(Me.dtpjusfin)
        Me.GroupBox6.Location = New System.Drawing.Point(60, 158)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(487, 73)
        Me.GroupBox6.TabIndex = 87
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Accion"
        '
        'btnlistarjustif
        '
        Me.btnlistarjustif.BackColor = System.Drawing.Color.Wheat
        Me.btnlistarjustif.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlistarjustif.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnlistarjustif.Location = New System.Drawing.Point(18, 15)
        Me.btnlistarjustif.Name = "btnlistarjustif"
        Me.btnlistarjustif.Size = New System.Drawing.Size(98, 23)
        Me.btnlistarjustif.TabIndex = 57
        Me.btnlistarjustif.Text = "Listar"
        Me.btnlistarjustif.UseVisualStyleBackColor = False
        '
        'btnguardarjust
        '
        Me.btnguardarjust.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarjust.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarjust.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnguardarjust.Location = New System.Drawing.Point(303, 44)
        Me.btnguardarjust.Name = "btnguardarjust"
        Me.btnguardarjust.Size = New System.Drawing.Size(98, 23)
        Me.btnguardarjust.TabIndex = 60
        Me.btnguardarjust.Text = "Aplicar"
        Me.btnguardarjust.UseVisualStyleBackColor = False
        '
        'btnborrarjust
        '
        Me.btnborrarjust.BackColor = System.Drawing.Color.Wheat
        Me.btnborrarjust.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrarjust.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnborrarjust.Location = New System.Drawing.Point(165, 44)
        Me.btnborrarjust.Name = "btnborrarjust"
        Me.btnborrarjust.Size = New System.Drawing.Size(98, 23)
        Me.btnborrarjust.TabIndex = 59
        Me.btnborrarjust.Text = "Borrar"
        Me.btnborrarjust.UseVisualStyleBackColor = False
        '
        'dtpjusini
        '
        Me.dtpjusini.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpjusini.Location = New System.Drawing.Point(165, 16)
        Me.dtpjusini.Name = "dtpjusini"
        Me.dtpjusini.Size = New System.Drawing.Size(98, 20)
        Me.dtpjusini.TabIndex = 61
        Me.dtpjusini.Value = New Date(2023, 7, 19, 0, 0, 0, 0)
        '
        'dtpjusfin
        '
        Me.dtpjusfin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpjusfin.Location = New System.Drawing.Point(303, 16)
        Me.dtpjusfin.Name = "dtpjusfin"
        Me.dtpjusfin.Size = New System.Drawing.Size(98, 20)
        Me.dtpjusfin.TabIndex = 62
        Me.dtpjusfin.Value = New Date(2023, 7, 19, 0, 0, 0, 0)
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.lblruta)
        Me.GroupBox5.Controls.Add(Me.dtpingjustif)
        Me.GroupBox5.Controls.Add(Me.dtpsaljustif)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.btnarchivjustif)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.dtpfjustif)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.txtdescjustif)
        Me.GroupBox5.Location = New System.Drawing.Point(60, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(487, 151)
        Me.GroupBox5.TabIndex = 86
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Registro de justificaciones"
        '
        'Permisos
        '
        Me.Permisos.BackColor = System.Drawing.Color.Tan
        Me.Permisos.Controls.Add(Me.GroupBox4)
        Me.Permisos.Controls.Add(Me.GroupBox3)
        Me.Permisos.Location = New System.Drawing.Point(4, 22)
        Me.Permisos.Name = "Permisos"
        Me.Permisos.Padding = New System.Windows.Forms.Padding(3)
        Me.Permisos.Size = New System.Drawing.Size(613, 258)
        Me.Permisos.TabIndex = 2
        Me.Permisos.Text = "Permisos"
        Me.Permisos.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnlistarperm)
        Me.GroupBox4.Controls.Add(Me.btnagperm)
        Me.GroupBox4.Controls.Add(Me.btnguardarperm)
        Me.GroupBox4.Controls.Add(Me.btnborrarperm)
        Me.GroupBox4.Controls.Add(Me.dtpperini)
        Me.GroupBox4.Controls.Add(Me.dtpperfin)
        Me.GroupBox4.Location = New System.Drawing.Point(60, 158)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(487, 73)
        Me.GroupBox4.TabIndex = 86
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Accion"
        '
        'btnlistarperm
        '
        Me.btnlistarperm.BackColor = System.Drawing.Color.Wheat
        Me.btnlistarperm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlistarperm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnlistarperm.Location = New System.Drawing.Point(18, 15)
        Me.btnlistarperm.Name = "btnlistarperm"
        Me.btnlistarperm.Size = New System.Drawing.Size(98, 23)
        Me.btnlistarperm.TabIndex = 7
        Me.btnlistarperm.Text = "Listar"
        Me.btnlistarperm.UseVisualStyleBackColor = False
        '
        'btnagperm
        '
        Me.btnagperm.BackColor = System.Drawing.Color.Wheat
        Me.btnagperm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagperm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnagperm.Location = New System.Drawing.Point(18, 44)
        Me.btnagperm.Name = "btnagperm"
        Me.btnagperm.Size = New System.Drawing.Size(98, 23)
        Me.btnagperm.TabIndex = 8
        Me.btnagperm.Text = "Agregar"
        Me.btnagperm.UseVisualStyleBackColor = False
        '
        'btnguardarperm
        '
        Me.btnguardarperm.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarperm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarperm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnguardarperm.Location = New System.Drawing.Point(303, 44)
        Me.btnguardarperm.Name = "btnguardarperm"
        Me.btnguardarperm.Size = New System.Drawing.Size(98, 23)
        Me.btnguardarperm.TabIndex = 10
        Me.btnguardarperm.Text = "Aplicar"
        Me.btnguardarperm.UseVisualStyleBackColor = False
        '
        'btnborrarperm
        '
        Me.btnborrarperm.BackColor = System.Drawing.Color.Wheat
        Me.btnborrarperm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrarperm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnborrarperm.Location = New System.Drawing.Point(165, 44)
        Me.btnborrarperm.Name = "btnborrarperm"
        Me.btnborrarperm.Size = New System.Drawing.Size(98, 23)
        Me.btnborrarperm.TabIndex = 9
        Me.btnborrarperm.Text = "Borrar"
        Me.btnborrarperm.UseVisualStyleBackColor = False
        '
        'dtpperini
        '
        Me.dtpperini.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpperini.Location = New System.Drawing.Point(165, 16)
        Me.dtpperini.Name = "dtpperini"
        Me.dtpperini.Size = New System.Drawing.Size(98, 20)
        Me.dtpperini.TabIndex = 11
        Me.dtpperini.Value = New Date(2023, 7, 19, 0, 0, 0, 0)
        '
        'dtpperfin
        '
        Me.dtpperfin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpperfin.Location = New System.Drawing.Point(303, 16)
        Me.dtpperfin.Name = "dtpperfin"
        Me.dtpperfin.Size = New System.Drawing.Size(98, 20)
        Me.dtpperfin.TabIndex = 12
        Me.dtpperfin.Value = New Date(2023, 7, 19, 0, 0, 0, 0)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.dtpfpermiso)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.dtpinipermiso)
        Me.GroupBox3.Controls.Add(Me.txtdescpermiso)
        Me.GroupBox3.Controls.Add(Me.dtpfinpermiso)
        Me.GroupBox3.Location = New System.Drawing.Point(60, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(487, 151)
        Me.GroupBox3.TabIndex = 85
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Registro de permisos"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(15, 88)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Descripcion:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(15, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Fecha"
        '
        'dtpfpermiso
        '
        Me.dtpfpermiso.Location = New System.Drawing.Point(93, 19)
        Me.dtpfpermiso.Name = "dtpfpermiso"
        Me.dtpfpermiso.Size = New System.Drawing.Size(292, 20)
        Me.dtpfpermiso.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(15, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Inicio:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(260, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(24, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Fin:"
        '
        'dtpinipermiso
        '
        Me.dtpinipermiso.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpinipermiso.Location = New System.Drawing.Point(93, 45)
        Me.dtpinipermiso.Name = "dtpinipermiso"
        Me.dtpinipermiso.ShowUpDown = True
        Me.dtpinipermiso.Size = New System.Drawing.Size(95, 20)
        Me.dtpinipermiso.TabIndex = 3
        '
        'txtdescpermiso
        '
        Me.txtdescpermiso.Location = New System.Drawing.Point(93, 71)
        Me.txtdescpermiso.MaxLength = 255
        Me.txtdescpermiso.Multiline = True
        Me.txtdescpermiso.Name = "txtdescpermiso"
        Me.txtdescpermiso.Size = New System.Drawing.Size(292, 50)
        Me.txtdescpermiso.TabIndex = 6
        '
        'dtpfinpermiso
        '
        Me.dtpfinpermiso.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpfinpermiso.Location = New System.Drawing.Point(290, 45)
        Me.dtpfinpermiso.Name = "dtpfinpermiso"
        Me.dtpfinpermiso.ShowUpDown = True
        Me.dtpfinpermiso.Size = New System.Drawing.Size(95, 20)
        Me.dtpfinpermiso.TabIndex = 4
        '
        'Compensaciones
        '
        Me.Compensaciones.BackColor = System.Drawing.Color.Tan
        Me.Compensaciones.Controls.Add(Me.GroupBox2)
        Me.Compensaciones.Controls.Add(Me.GroupBox1)
        Me.Compensaciones.Location = New System.Drawing.Point(4, 22)
        Me.Compensaciones.Name = "Compensaciones"
        Me.Compensaciones.Padding = New System.Windows.Forms.Padding(3)
        Me.Compensaciones.Size = New System.Drawing.Size(613, 258)
        Me.Compensaciones.TabIndex = 1
        Me.Compensaciones.Text = "Compensaciones"
        Me.Compensaciones.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtincumplimientohorario)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btnlistarcomp)
        Me.GroupBox2.Controls.Add(Me.txthorasextra)
        Me.GroupBox2.Controls.Add(Me.btnagregarcomp)
        Me.GroupBox2.Controls.Add(Me.btnguardarcomp)
        Me.GroupBox2.Controls.Add(Me.dtpcomfin)
        Me.GroupBox2.Controls.Add(Me.btnborrarcomp)
        Me.GroupBox2.Controls.Add(Me.dtpcomini)
        Me.GroupBox2.Location = New System.Drawing.Point(60, 158)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(533, 97)
        Me.GroupBox2.TabIndex = 85
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Accion"
        '
        'txtincumplimientohorario
        '
        Me.txtincumplimientohorario.Enabled = False
        Me.txtincumplimientohorario.Location = New System.Drawing.Point(405, 42)
        Me.txtincumplimientohorario.Name = "txtincumplimientohorario"
        Me.txtincumplimientohorario.Size = New System.Drawing.Size(60, 20)
        Me.txtincumplimientohorario.TabIndex = 86
        Me.txtincumplimientohorario.Text = "0"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(270, 45)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(133, 13)
        Me.Label14.TabIndex = 82
        Me.Label14.Text = "Incumplimiento de Jornada"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(132, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 82
        Me.Label2.Text = "Horas extras:"
        '
        'btnlistarcomp
        '
        Me.btnlistarcomp.BackColor = System.Drawing.Color.Wheat
        Me.btnlistarcomp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlistarcomp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnlistarcomp.Location = New System.Drawing.Point(18, 15)
        Me.btnlistarcomp.Name = "btnlistarcomp"
        Me.btnlistarcomp.Size = New System.Drawing.Size(98, 23)
        Me.btnlistarcomp.TabIndex = 77
        Me.btnlistarcomp.Text = "Listar Trabajador"
        Me.btnlistarcomp.UseVisualStyleBackColor = False
        '
        'txthorasextra
        '
        Me.txthorasextra.Enabled = False
        Me.txthorasextra.Location = New System.Drawing.Point(207, 42)
        Me.txthorasextra.Name = "txthorasextra"
        Me.txthorasextra.Size = New System.Drawing.Size(60, 20)
        Me.txthorasextra.TabIndex = 81
        Me.txthorasextra.Text = "0"
        '
        'btnagregarcomp
        '
        Me.btnagregarcomp.BackColor = System.Drawing.Color.Wheat
        Me.btnagregarcomp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagregarcomp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnagregarcomp.Location = New System.Drawing.Point(18, 68)
        Me.btnagregarcomp.Name = "btnagregarcomp"
        Me.btnagregarcomp.Size = New System.Drawing.Size(98, 23)
        Me.btnagregarcomp.TabIndex = 75
        Me.btnagregarcomp.Text = "Agregar"
        Me.btnagregarcomp.UseVisualStyleBackColor = False
        '
        'btnguardarcomp
        '
        Me.btnguardarcomp.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarcomp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarcomp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnguardarcomp.Location = New System.Drawing.Point(303, 68)
        Me.btnguardarcomp.Name = "btnguardarcomp"
        Me.btnguardarcomp.Size = New System.Drawing.Size(98, 23)
        Me.btnguardarcomp.TabIndex = 83
        Me.btnguardarcomp.Text = "Aplicar"
        Me.btnguardarcomp.UseVisualStyleBackColor = False
        '
        'dtpcomfin
        '
        Me.dtpcomfin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpcomfin.Location = New System.Drawing.Point(367, 16)
        Me.dtpcomfin.Name = "dtpcomfin"
        Me.dtpcomfin.Size = New System.Drawing.Size(98, 20)
        Me.dtpcomfin.TabIndex = 85
        Me.dtpcomfin.Value = New Date(2023, 7, 19, 0, 0, 0, 0)
        '
        'btnborrarcomp
        '
        Me.btnborrarcomp.BackColor = System.Drawing.Color.Wheat
        Me.btnborrarcomp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrarcomp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnborrarcomp.Location = New System.Drawing.Point(165, 68)
        Me.btnborrarcomp.Name = "btnborrarcomp"
        Me.btnborrarcomp.Size = New System.Drawing.Size(98, 23)
        Me.btnborrarcomp.TabIndex = 76
        Me.btnborrarcomp.Text = "Borrar"
        Me.btnborrarcomp.UseVisualStyleBackColor = False
        '
        'dtpcomini
        '
        Me.dtpcomini.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpcomini.Location = New System.Drawing.Point(188, 16)
        Me.dtpcomini.Name = "dtpcomini"
        Me.dtpcomini.Size = New System.Drawing.Size(96, 20)
        Me.dtpcomini.TabIndex = 84
        Me.dtpcomini.Value = New Date(2023, 7, 19, 0, 0, 0, 0)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtpfrelacion)
        Me.GroupBox1.Controls.Add(Me.cbotipcompensacion)
        Me.GroupBox1.Controls.Add(Me.dtpfincomp)
        Me.GroupBox1.Controls.Add(Me.dtpiniciocomp)
        Me.GroupBox1.Controls.Add(Me.txtdesccomp)
        Me.GroupBox1.Controls.Add(Me.dtpfechacomp)
        Me.GroupBox1.Controls.Add(Me.lblfecharelacion)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label58)
        Me.GroupBox1.Controls.Add(Me.Label57)
        Me.GroupBox1.Location = New System.Drawing.Point(60, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(533, 151)
        Me.GroupBox1.TabIndex = 84
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Registro de compensaciones"
        '
        'dtpfrelacion
        '
        Me.dtpfrelacion.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfrelacion.Location = New System.Drawing.Point(371, 13)
        Me.dtpfrelacion.Name = "dtpfrelacion"
        Me.dtpfrelacion.Size = New System.Drawing.Size(108, 20)
        Me.dtpfrelacion.TabIndex = 82
        '
        'cbotipcompensacion
        '
        Me.cbotipcompensacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbotipcompensacion.FormattingEnabled = True
        Me.cbotipcompensacion.Location = New System.Drawing.Point(86, 68)
        Me.cbotipcompensacion.Name = "cbotipcompensacion"
        Me.cbotipcompensacion.Size = New System.Drawing.Size(315, 21)
        Me.cbotipcompensacion.TabIndex = 81
        '
        'dtpfincomp
        '
        Me.dtpfincomp.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpfincomp.Location = New System.Drawing.Point(371, 39)
        Me.dtpfincomp.Name = "dtpfincomp"
        Me.dtpfincomp.ShowUpDown = True
        Me.dtpfincomp.Size = New System.Drawing.Size(108, 20)
        Me.dtpfincomp.TabIndex = 67
        '
        'dtpiniciocomp
        '
        Me.dtpiniciocomp.Cursor = System.Windows.Forms.Cursors.Default
        Me.dtpiniciocomp.CustomFormat = ""
        Me.dtpiniciocomp.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpiniciocomp.Location = New System.Drawing.Point(128, 39)
        Me.dtpiniciocomp.Name = "dtpiniciocomp"
        Me.dtpiniciocomp.ShowUpDown = True
        Me.dtpiniciocomp.Size = New System.Drawing.Size(108, 20)
        Me.dtpiniciocomp.TabIndex = 66
        '
        'txtdesccomp
        '
        Me.txtdesccomp.Location = New System.Drawing.Point(86, 94)
        Me.txtdesccomp.MaxLength = 255
        Me.txtdesccomp.Multiline = True
        Me.txtdesccomp.Name = "txtdesccomp"
        Me.txtdesccomp.Size = New System.Drawing.Size(315, 48)
        Me.txtdesccomp.TabIndex = 69
        '
        'dtpfechacomp
        '
        Me.dtpfechacomp.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfechacomp.Location = New System.Drawing.Point(128, 13)
        Me.dtpfechacomp.Name = "dtpfechacomp"
        Me.dtpfechacomp.Size = New System.Drawing.Size(108, 20)
        Me.dtpfechacomp.TabIndex = 80
        '
        'lblfecharelacion
        '
        Me.lblfecharelacion.AutoSize = True
        Me.lblfecharelacion.ForeColor = System.Drawing.Color.Red
        Me.lblfecharelacion.Location = New System.Drawing.Point(7, 17)
        Me.lblfecharelacion.Name = "lblfecharelacion"
        Me.lblfecharelacion.Size = New System.Drawing.Size(122, 13)
        Me.lblfecharelacion.TabIndex = 74
        Me.lblfecharelacion.Text = "Fecha con horas Extras:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(244, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 13)
        Me.Label10.TabIndex = 72
        Me.Label10.Text = "Fin:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(7, 71)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 71
        Me.Label13.Text = "Tipo:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Red
        Me.Label17.Location = New System.Drawing.Point(7, 39)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 13)
        Me.Label17.TabIndex = 71
        Me.Label17.Text = "Inicio:"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.ForeColor = System.Drawing.Color.Red
        Me.Label58.Location = New System.Drawing.Point(7, 109)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(66, 13)
        Me.Label58.TabIndex = 70
        Me.Label58.Text = "Descripcion:"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.ForeColor = System.Drawing.Color.Red
        Me.Label57.Location = New System.Drawing.Point(244, 17)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(105, 13)
        Me.Label57.TabIndex = 74
        Me.Label57.Text = "Fecha a Compensar:"
        '
        'Subsidio
        '
        Me.Subsidio.BackColor = System.Drawing.Color.Tan
        Me.Subsidio.Controls.Add(Me.GroupBox9)
        Me.Subsidio.Controls.Add(Me.GroupBox7)
        Me.Subsidio.Location = New System.Drawing.Point(4, 22)
        Me.Subsidio.Name = "Subsidio"
        Me.Subsidio.Padding = New System.Windows.Forms.Padding(3)
        Me.Subsidio.Size = New System.Drawing.Size(613, 258)
        Me.Subsidio.TabIndex = 3
        Me.Subsidio.Text = "Subsidio"
        Me.Subsidio.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label24)
        Me.GroupBox9.Controls.Add(Me.Label23)
        Me.GroupBox9.Controls.Add(Me.Label12)
        Me.GroupBox9.Controls.Add(Me.dtpinisubs)
        Me.GroupBox9.Controls.Add(Me.txtcomentsubs)
        Me.GroupBox9.Controls.Add(Me.dtpfinsubs)
        Me.GroupBox9.Controls.Add(Me.cbotipsubs)
        Me.GroupBox9.Controls.Add(Me.Label11)
        Me.GroupBox9.Location = New System.Drawing.Point(60, 6)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(487, 151)
        Me.GroupBox9.TabIndex = 87
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Registro de subsidios"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(259, 53)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 13)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "Fin:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(14, 92)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 13)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Descripcion:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(14, 27)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Subsidio:"
        '
        'dtpinisubs
        '
        Me.dtpinisubs.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpinisubs.Location = New System.Drawing.Point(92, 49)
        Me.dtpinisubs.Name = "dtpinisubs"
        Me.dtpinisubs.Size = New System.Drawing.Size(95, 20)
        Me.dtpinisubs.TabIndex = 0
        '
        'txtcomentsubs
        '
        Me.txtcomentsubs.Location = New System.Drawing.Point(92, 75)
        Me.txtcomentsubs.MaxLength = 255
        Me.txtcomentsubs.Multiline = True
        Me.txtcomentsubs.Name = "txtcomentsubs"
        Me.txtcomentsubs.Size = New System.Drawing.Size(292, 50)
        Me.txtcomentsubs.TabIndex = 4
        '
        'dtpfinsubs
        '
        Me.dtpfinsubs.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfinsubs.Location = New System.Drawing.Point(289, 49)
        Me.dtpfinsubs.Name = "dtpfinsubs"
        Me.dtpfinsubs.Size = New System.Drawing.Size(95, 20)
        Me.dtpfinsubs.TabIndex = 1
        '
        'cbotipsubs
        '
        Me.cbotipsubs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbotipsubs.FormattingEnabled = True
        Me.cbotipsubs.Items.AddRange(New Object() {"Maternidad", "Enfermedad"})
        Me.cbotipsubs.Location = New System.Drawing.Point(92, 23)
        Me.cbotipsubs.Name = "cbotipsubs"
        Me.cbotipsubs.Size = New System.Drawing.Size(292, 21)
        Me.cbotipsubs.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(14, 53)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Inicio:"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btnguardarsubsidio)
        Me.GroupBox7.Controls.Add(Me.dtpsubfin)
        Me.GroupBox7.Controls.Add(Me.btnlistarsubsidio)
        Me.GroupBox7.Controls.Add(Me.btnagsubsidio)
        Me.GroupBox7.Controls.Add(Me.dtpsubini)
        Me.GroupBox7.Controls.Add(Me.btnborrarsubsidio)
        Me.GroupBox7.Location = New System.Drawing.Point(60, 158)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(487, 73)
        Me.GroupBox7.TabIndex = 86
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Accion"
        '
        'btnguardarsubsidio
        '
        Me.btnguardarsubsidio.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarsubsidio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarsubsidio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnguardarsubsidio.Location = New System.Drawing.Point(303, 44)
        Me.btnguardarsubsidio.Name = "btnguardarsubsidio"
        Me.btnguardarsubsidio.Size = New System.Drawing.Size(98, 23)
        Me.btnguardarsubsidio.TabIndex = 81
        Me.btnguardarsubsidio.Text = "Aplicar"
        Me.btnguardarsubsidio.UseVisualStyleBackColor = False
        '
        'dtpsubfin
        '
        Me.dtpsubfin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpsubfin.Location = New System.Drawing.Point(303, 16)
        Me.dtpsubfin.Name = "dtpsubfin"
        Me.dtpsubfin.Size = New System.Drawing.Size(98, 20)
        Me.dtpsubfin.TabIndex = 83
        Me.dtpsubfin.Value = New Date(2023, 7, 19, 0, 0, 0, 0)
        '
        'btnlistarsubsidio
        '
        Me.btnlistarsubsidio.BackColor = System.Drawing.Color.Wheat
        Me.btnlistarsubsidio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlistarsubsidio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnlistarsubsidio.Location = New System.Drawing.Point(18, 15)
        Me.btnlistarsubsidio.Name = "btnlistarsubsidio"
        Me.btnlistarsubsidio.Size = New System.Drawing.Size(98, 23)
        Me.btnlistarsubsidio.TabIndex = 80
        Me.btnlistarsubsidio.Text = "Listar Trabajador"
        Me.btnlistarsubsidio.UseVisualStyleBackColor = False
        '
        'btnagsubsidio
        '
        Me.btnagsubsidio.BackColor = System.Drawing.Color.Wheat
        Me.btnagsubsidio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagsubsidio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnagsubsidio.Location = New System.Drawing.Point(18, 44)
        Me.btnagsubsidio.Name = "btnagsubsidio"
        Me.btnagsubsidio.Size = New System.Drawing.Size(98, 23)
        Me.btnagsubsidio.TabIndex = 78
        Me.btnagsubsidio.Text = "Agregar"
        Me.btnagsubsidio.UseVisualStyleBackColor = False
        '
        'dtpsubini
        '
        Me.dtpsubini.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpsubini.Location = New System.Drawing.Point(165, 16)
        Me.dtpsubini.Name = "dtpsubini"
        Me.dtpsubini.Size = New System.Drawing.Size(98, 20)
        Me.dtpsubini.TabIndex = 82
        Me.dtpsubini.Value = New Date(2023, 7, 19, 0, 0, 0, 0)
        '
        'btnborrarsubsidio
        '
        Me.btnborrarsubsidio.BackColor = System.Drawing.Color.Wheat
        Me.btnborrarsubsidio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrarsubsidio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnborrarsubsidio.Location = New System.Drawing.Point(165, 44)
        Me.btnborrarsubsidio.Name = "btnborrarsubsidio"
        Me.btnborrarsubsidio.Size = New System.Drawing.Size(98, 23)
        Me.btnborrarsubsidio.TabIndex = 79
        Me.btnborrarsubsidio.Text = "Borrar"
        Me.btnborrarsubsidio.UseVisualStyleBackColor = False
        '
        'Vacaciones
        '
        Me.Vacaciones.BackColor = System.Drawing.Color.Tan
        Me.Vacaciones.Controls.Add(Me.GroupBox10)
        Me.Vacaciones.Controls.Add(Me.GroupBox8)
        Me.Vacaciones.Location = New System.Drawing.Point(4, 22)
        Me.Vacaciones.Name = "Vacaciones"
        Me.Vacaciones.Padding = New System.Windows.Forms.Padding(3)
        Me.Vacaciones.Size = New System.Drawing.Size(613, 258)
        Me.Vacaciones.TabIndex = 4
        Me.Vacaciones.Text = "Vacaciones"
        Me.Vacaciones.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label16)
        Me.GroupBox10.Controls.Add(Me.dtpinivacaciones)
        Me.GroupBox10.Controls.Add(Me.Label15)
        Me.GroupBox10.Controls.Add(Me.dtpfinvacaciones)
        Me.GroupBox10.Location = New System.Drawing.Point(60, 6)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(487, 151)
        Me.GroupBox10.TabIndex = 88
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Registro de vacaciones"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(15, 27)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(35, 13)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Inicio:"
        '
        'dtpinivacaciones
        '
        Me.dtpinivacaciones.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpinivacaciones.Location = New System.Drawing.Point(92, 23)
        Me.dtpinivacaciones.Name = "dtpinivacaciones"
        Me.dtpinivacaciones.Size = New System.Drawing.Size(113, 20)
        Me.dtpinivacaciones.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(271, 27)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(24, 13)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "Fin:"
        '
        'dtpfinvacaciones
        '
        Me.dtpfinvacaciones.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfinvacaciones.Location = New System.Drawing.Point(363, 27)
        Me.dtpfinvacaciones.Name = "dtpfinvacaciones"
        Me.dtpfinvacaciones.Size = New System.Drawing.Size(103, 20)
        Me.dtpfinvacaciones.TabIndex = 5
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.dtpvacfin)
        Me.GroupBox8.Controls.Add(Me.btnguardarvac)
        Me.GroupBox8.Controls.Add(Me.dtpvacini)
        Me.GroupBox8.Controls.Add(Me.btnlstvacaciones)
        Me.GroupBox8.Controls.Add(Me.btnagvacaciones)
        Me.GroupBox8.Controls.Add(Me.btnborrarvacaciones)
        Me.GroupBox8.Location = New System.Drawing.Point(60, 158)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(487, 73)
        Me.GroupBox8.TabIndex = 87
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Accion"
        '
        'dtpvacfin
        '
        Me.dtpvacfin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpvacfin.Location = New System.Drawing.Point(303, 16)
        Me.dtpvacfin.Name = "dtpvacfin"
        Me.dtpvacfin.Size = New System.Drawing.Size(98, 20)
        Me.dtpvacfin.TabIndex = 83
        Me.dtpvacfin.Value = New Date(2023, 7, 19, 0, 0, 0, 0)
        '
        'btnguardarvac
        '
        Me.btnguardarvac.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarvac.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarvac.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnguardarvac.Location = New System.Drawing.Point(303, 44)
        Me.btnguardarvac.Name = "btnguardarvac"
        Me.btnguardarvac.Size = New System.Drawing.Size(98, 23)
        Me.btnguardarvac.TabIndex = 81
        Me.btnguardarvac.Text = "Aplicar"
        Me.btnguardarvac.UseVisualStyleBackColor = False
        '
        'dtpvacini
        '
        Me.dtpvacini.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpvacini.Location = New System.Drawing.Point(165, 16)
        Me.dtpvacini.Name = "dtpvacini"
        Me.dtpvacini.Size = New System.Drawing.Size(98, 20)
        Me.dtpvacini.TabIndex = 82
        Me.dtpvacini.Value = New Date(2023, 7, 19, 0, 0, 0, 0)
        '
        'btnlstvacaciones
        '
        Me.btnlstvacaciones.BackColor = System.Drawing.Color.Wheat
        Me.btnlstvacaciones.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlstvacaciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnlstvacaciones.Location = New System.Drawing.Point(18, 15)
        Me.btnlstvacaciones.Name = "btnlstvacaciones"
        Me.btnlstvacaciones.Size = New System.Drawing.Size(98, 23)
        Me.btnlstvacaciones.TabIndex = 80
        Me.btnlstvacaciones.Text = "Listar Trabajador"
        Me.btnlstvacaciones.UseVisualStyleBackColor = False
        '
        'btnagvacaciones
        '
        Me.btnagvacaciones.BackColor = System.Drawing.Color.Wheat
        Me.btnagvacaciones.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagvacaciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnagvacaciones.Location = New System.Drawing.Point(18, 44)
        Me.btnagvacaciones.Name = "btnagvacaciones"
        Me.btnagvacaciones.Size = New System.Drawing.Size(98, 23)
        Me.btnagvacaciones.TabIndex = 78
        Me.btnagvacaciones.Text = "Agregar"
        Me.btnagvacaciones.UseVisualStyleBackColor = False
        '
        'btnborrarvacaciones
        '
        Me.btnborrarvacaciones.BackColor = System.Drawing.Color.Wheat
        Me.btnborrarvacaciones.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrarvacaciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnborrarvacaciones.Location = New System.Drawing.Point(165, 44)
        Me.btnborrarvacaciones.Name = "btnborrarvacaciones"
        Me.btnborrarvacaciones.Size = New System.Drawing.Size(98, 23)
        Me.btnborrarvacaciones.TabIndex = 79
        Me.btnborrarvacaciones.Text = "Borrar"
        Me.btnborrarvacaciones.UseVisualStyleBackColor = False
        '
        'Conceptos
        '
        Me.Conceptos.BackColor = System.Drawing.Color.Tan
        Me.Conceptos.Controls.Add(Me.GroupBox12)
        Me.Conceptos.Controls.Add(Me.GroupBox11)
        Me.Conceptos.Location = New System.Drawing.Point(4, 22)
        Me.Conceptos.Name = "Conceptos"
        Me.Conceptos.Padding = New System.Windows.Forms.Padding(3)
        Me.Conceptos.Size = New System.Drawing.Size(613, 258)
        Me.Conceptos.TabIndex = 5
        Me.Conceptos.Text = "Conceptos"
        Me.Conceptos.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.cboperiodoconceplst)
        Me.GroupBox12.Controls.Add(Me.numaniocomlst)
        Me.GroupBox12.Controls.Add(Me.btnguardarcon)
        Me.GroupBox12.Controls.Add(Me.btnborrarcon)
        Me.GroupBox12.Controls.Add(Me.btnagregarcon)
        Me.GroupBox12.Controls.Add(Me.btnlistarcon)
        Me.GroupBox12.Controls.Add(Me.Label26)
        Me.GroupBox12.Location = New System.Drawing.Point(60, 159)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(487, 83)
        Me.GroupBox12.TabIndex = 21
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Accion"
        '
        'cboperiodoconceplst
        '
        Me.cboperiodoconceplst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboperiodoconceplst.FormattingEnabled = True
        Me.cboperiodoconceplst.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Setiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.cboperiodoconceplst.Location = New System.Drawing.Point(201, 18)
        Me.cboperiodoconceplst.Name = "cboperiodoconceplst"
        Me.cboperiodoconceplst.Size = New System.Drawing.Size(121, 21)
        Me.cboperiodoconceplst.TabIndex = 12
        '
        'numaniocomlst
        '
        Me.numaniocomlst.Location = New System.Drawing.Point(130, 19)
        Me.numaniocomlst.Maximum = New Decimal(New Integer() {2050, 0, 0, 0})
        Me.numaniocomlst.Minimum = New Decimal(New Integer() {1990, 0, 0, 0})
        Me.numaniocomlst.Name = "numaniocomlst"
        Me.numaniocomlst.Size = New System.Drawing.Size(62, 20)
        Me.numaniocomlst.TabIndex = 11
        Me.numaniocomlst.Value = New Decimal(New Integer() {2023, 0, 0, 0})
        '
        'btnguardarcon
        '
        Me.btnguardarcon.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarcon.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarcon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnguardarcon.Location = New System.Drawing.Point(350, 54)
        Me.btnguardarcon.Name = "btnguardarcon"
        Me.btnguardarcon.Size = New System.Drawing.Size(75, 23)
        Me.btnguardarcon.TabIndex = 10
        Me.btnguardarcon.Text = "Aplicar"
        Me.btnguardarcon.UseVisualStyleBackColor = False
        '
        'btnborrarcon
        '
        Me.btnborrarcon.BackColor = System.Drawing.Color.Wheat
        Me.btnborrarcon.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrarcon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnborrarcon.Location = New System.Drawing.Point(247, 54)
        Me.btnborrarcon.Name = "btnborrarcon"
        Me.btnborrarcon.Size = New System.Drawing.Size(75, 23)
        Me.btnborrarcon.TabIndex = 9
        Me.btnborrarcon.Text = "Borrar"
        Me.btnborrarcon.UseVisualStyleBackColor = False
        '
        'btnagregarcon
        '
        Me.btnagregarcon.BackColor = System.Drawing.Color.Wheat
        Me.btnagregarcon.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagregarcon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnagregarcon.Location = New System.Drawing.Point(150, 54)
        Me.btnagregarcon.Name = "btnagregarcon"
        Me.btnagregarcon.Size = New System.Drawing.Size(75, 23)
        Me.btnagregarcon.TabIndex = 8
        Me.btnagregarcon.Text = "Agregar"
        Me.btnagregarcon.UseVisualStyleBackColor = False
        '
        'btnlistarcon
        '
        Me.btnlistarcon.BackColor = System.Drawing.Color.Wheat
        Me.btnlistarcon.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlistarcon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnlistarcon.Location = New System.Drawing.Point(45, 54)
        Me.btnlistarcon.Name = "btnlistarcon"
        Me.btnlistarcon.Size = New System.Drawing.Size(75, 23)
        Me.btnlistarcon.TabIndex = 7
        Me.btnlistarcon.Text = "Listar"
        Me.btnlistarcon.UseVisualStyleBackColor = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(76, 21)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(29, 13)
        Me.Label26.TabIndex = 10
        Me.Label26.Text = "Año:"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.numporcentconcepto)
        Me.GroupBox11.Controls.Add(Me.cbodesconcepto)
        Me.GroupBox11.Controls.Add(Me.Label47)
        Me.GroupBox11.Controls.Add(Me.cbotipconcepto)
        Me.GroupBox11.Controls.Add(Me.cboconceptos)
        Me.GroupBox11.Controls.Add(Me.Label43)
        Me.GroupBox11.Controls.Add(Me.Label25)
        Me.GroupBox11.Controls.Add(Me.Label49)
        Me.GroupBox11.Controls.Add(Me.txtmontoconcepto)
        Me.GroupBox11.Controls.Add(Me.numanioconcepto)
        Me.GroupBox11.Controls.Add(Me.cboperiodoconcepto)
        Me.GroupBox11.Controls.Add(Me.Label44)
        Me.GroupBox11.Controls.Add(Me.Label46)
        Me.GroupBox11.Controls.Add(Me.Label45)
        Me.GroupBox11.Location = New System.Drawing.Point(60, 6)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(487, 147)
        Me.GroupBox11.TabIndex = 20
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Registro de conceptos"
        '
        'numporcentconcepto
        '
        Me.numporcentconcepto.Location = New System.Drawing.Point(305, 87)
        Me.numporcentconcepto.Name = "numporcentconcepto"
        Me.numporcentconcepto.Size = New System.Drawing.Size(120, 20)
        Me.numporcentconcepto.TabIndex = 21
        '
        'cbodesconcepto
        '
        Me.cbodesconcepto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbodesconcepto.FormattingEnabled = True
        Me.cbodesconcepto.Location = New System.Drawing.Point(105, 62)
        Me.cbodesconcepto.Name = "cbodesconcepto"
        Me.cbodesconcepto.Size = New System.Drawing.Size(250, 21)
        Me.cbodesconcepto.TabIndex = 20
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(12, 113)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(46, 13)
        Me.Label47.TabIndex = 9
        Me.Label47.Text = "Periodo:"
        '
        'cbotipconcepto
        '
        Me.cbotipconcepto.FormattingEnabled = True
        Me.cbotipconcepto.Location = New System.Drawing.Point(105, 13)
        Me.cbotipconcepto.Name = "cbotipconcepto"
        Me.cbotipconcepto.Size = New System.Drawing.Size(250, 21)
        Me.cbotipconcepto.TabIndex = 8
        '
        'cboconceptos
        '
        Me.cboconceptos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboconceptos.FormattingEnabled = True
        Me.cboconceptos.Location = New System.Drawing.Point(105, 38)
        Me.cboconceptos.Name = "cboconceptos"
        Me.cboconceptos.Size = New System.Drawing.Size(250, 21)
        Me.cboconceptos.TabIndex = 19
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(12, 16)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(28, 13)
        Me.Label43.TabIndex = 13
        Me.Label43.Text = "Tipo"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(238, 89)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(61, 13)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = "Porcentaje:"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(238, 113)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(29, 13)
        Me.Label49.TabIndex = 10
        Me.Label49.Text = "Año:"
        '
        'txtmontoconcepto
        '
        Me.txtmontoconcepto.Location = New System.Drawing.Point(105, 86)
        Me.txtmontoconcepto.Name = "txtmontoconcepto"
        Me.txtmontoconcepto.Size = New System.Drawing.Size(76, 20)
        Me.txtmontoconcepto.TabIndex = 16
        '
        'numanioconcepto
        '
        Me.numanioconcepto.Location = New System.Drawing.Point(305, 111)
        Me.numanioconcepto.Maximum = New Decimal(New Integer() {2050, 0, 0, 0})
        Me.numanioconcepto.Minimum = New Decimal(New Integer() {1990, 0, 0, 0})
        Me.numanioconcepto.Name = "numanioconcepto"
        Me.numanioconcepto.Size = New System.Drawing.Size(120, 20)
        Me.numanioconcepto.TabIndex = 18
        Me.numanioconcepto.Value = New Decimal(New Integer() {2023, 0, 0, 0})
        '
        'cboperiodoconcepto
        '
        Me.cboperiodoconcepto.FormattingEnabled = True
        Me.cboperiodoconcepto.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Setiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.cboperiodoconcepto.Location = New System.Drawing.Point(105, 110)
        Me.cboperiodoconcepto.Name = "cboperiodoconcepto"
        Me.cboperiodoconcepto.Size = New System.Drawing.Size(121, 21)
        Me.cboperiodoconcepto.TabIndex = 17
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(12, 41)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(56, 13)
        Me.Label44.TabIndex = 14
        Me.Label44.Text = "Concepto:"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(12, 89)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(40, 13)
        Me.Label46.TabIndex = 11
        Me.Label46.Text = "Monto:"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(12, 70)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(66, 13)
        Me.Label45.TabIndex = 12
        Me.Label45.Text = "Descripcion:"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView1.Location = New System.Drawing.Point(5, 312)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.Size = New System.Drawing.Size(621, 159)
        Me.DataGridView1.TabIndex = 58
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(9, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(71, 13)
        Me.Label18.TabIndex = 82
        Me.Label18.Text = "Tiempo extra:"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DateTimePicker2.Location = New System.Drawing.Point(282, 68)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.ShowUpDown = True
        Me.DateTimePicker2.Size = New System.Drawing.Size(107, 20)
        Me.DateTimePicker2.TabIndex = 67
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Cursor = System.Windows.Forms.Cursors.Default
        Me.DateTimePicker3.CustomFormat = ""
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DateTimePicker3.Location = New System.Drawing.Point(87, 68)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.ShowUpDown = True
        Me.DateTimePicker3.Size = New System.Drawing.Size(95, 20)
        Me.DateTimePicker3.TabIndex = 66
        '
        'TextBox2
        '
        Me.TextBox2.Enabled = False
        Me.TextBox2.Location = New System.Drawing.Point(87, 16)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 81
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(87, 95)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(302, 48)
        Me.TextBox3.TabIndex = 69
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Location = New System.Drawing.Point(87, 42)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(302, 20)
        Me.DateTimePicker4.TabIndex = 80
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(252, 72)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(24, 13)
        Me.Label19.TabIndex = 72
        Me.Label19.Text = "Fin:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 69)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(35, 13)
        Me.Label20.TabIndex = 71
        Me.Label20.Text = "Inicio:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(9, 109)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(66, 13)
        Me.Label21.TabIndex = 70
        Me.Label21.Text = "Descripcion:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(9, 46)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 13)
        Me.Label22.TabIndex = 74
        Me.Label22.Text = "Fecha:"
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Wheat
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button6.Location = New System.Drawing.Point(11, 22)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(98, 23)
        Me.Button6.TabIndex = 77
        Me.Button6.Text = "Listar Trabajador"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.Wheat
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button7.Location = New System.Drawing.Point(114, 22)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(98, 23)
        Me.Button7.TabIndex = 75
        Me.Button7.Text = "Agregar"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.Wheat
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button8.Location = New System.Drawing.Point(320, 22)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(98, 23)
        Me.Button8.TabIndex = 83
        Me.Button8.Text = "Guardar"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Wheat
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button9.Location = New System.Drawing.Point(217, 22)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(98, 23)
        Me.Button9.TabIndex = 76
        Me.Button9.Text = "Borrar"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.Wheat
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button10.Location = New System.Drawing.Point(12, 19)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(98, 23)
        Me.Button10.TabIndex = 7
        Me.Button10.Text = "Listar"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.Wheat
        Me.Button11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button11.Location = New System.Drawing.Point(115, 19)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(98, 23)
        Me.Button11.TabIndex = 8
        Me.Button11.Text = "Agregar"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Wheat
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button12.Location = New System.Drawing.Point(321, 19)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(98, 23)
        Me.Button12.TabIndex = 10
        Me.Button12.Text = "Guardar"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.Wheat
        Me.Button13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button13.Location = New System.Drawing.Point(218, 19)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(98, 23)
        Me.Button13.TabIndex = 9
        Me.Button13.Text = "Borrar"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.Wheat
        Me.Button14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button14.Location = New System.Drawing.Point(11, 22)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(98, 23)
        Me.Button14.TabIndex = 77
        Me.Button14.Text = "Listar Trabajador"
        Me.Button14.UseVisualStyleBackColor = False
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.Wheat
        Me.Button15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button15.Location = New System.Drawing.Point(114, 22)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(98, 23)
        Me.Button15.TabIndex = 75
        Me.Button15.Text = "Agregar"
        Me.Button15.UseVisualStyleBackColor = False
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.Color.Wheat
        Me.Button16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button16.Location = New System.Drawing.Point(320, 22)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(98, 23)
        Me.Button16.TabIndex = 83
        Me.Button16.Text = "Guardar"
        Me.Button16.UseVisualStyleBackColor = False
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.Color.Wheat
        Me.Button17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button17.Location = New System.Drawing.Point(217, 22)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(98, 23)
        Me.Button17.TabIndex = 76
        Me.Button17.Text = "Borrar"
        Me.Button17.UseVisualStyleBackColor = False
        '
        'opcionesusu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tan
        Me.ClientSize = New System.Drawing.Size(643, 483)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblusujust)
        Me.Controls.Add(Me.nombre)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "opcionesusu"
        Me.Text = "Otros permisos laborales"
        Me.TabControl1.ResumeLayout(False)
        Me.Justificaciones.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Permisos.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Compensaciones.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Subsidio.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.Vacaciones.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.Conceptos.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        CType(Me.numaniocomlst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.numporcentconcepto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numanioconcepto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
