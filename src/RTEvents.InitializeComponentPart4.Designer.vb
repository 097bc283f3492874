Partial Class RTEvents
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.contratos.Controls.Add(Me.Label36)
        Me.contratos.Controls.Add(Me.Label46)
        Me.contratos.Controls.Add(Me.Label40)
        Me.contratos.Controls.Add(Me.Label38)
        Me.contratos.Controls.Add(Me.Label45)
        Me.contratos.Controls.Add(Me.Label42)
        Me.contratos.Controls.Add(Me.Label43)
        Me.contratos.Controls.Add(Me.Label37)
        Me.contratos.Location = New System.Drawing.Point(4, 22)
        Me.contratos.Name = "contratos"
        Me.contratos.Padding = New System.Windows.Forms.Padding(3)
        Me.contratos.Size = New System.Drawing.Size(643, 246)
        Me.contratos.TabIndex = 19
        Me.contratos.Text = "Contratos"
        Me.contratos.UseVisualStyleBackColor = True
        '
        'lblaporteonp
        '
        Me.lblaporteonp.AutoSize = True
        Me.lblaporteonp.Location = New System.Drawing.Point(21, 77)
        Me.lblaporteonp.Name = "lblaporteonp"
        Me.lblaporteonp.Size = New System.Drawing.Size(90, 13)
        Me.lblaporteonp.TabIndex = 20
        Me.lblaporteonp.Text = "Aporte ONP     %:"
        Me.lblaporteonp.Visible = False
        '
        'txtaporteonp
        '
        Me.txtaporteonp.Location = New System.Drawing.Point(124, 69)
        Me.txtaporteonp.Name = "txtaporteonp"
        Me.txtaporteonp.Size = New System.Drawing.Size(74, 20)
        Me.txtaporteonp.TabIndex = 19
        Me.txtaporteonp.Visible = False
        '
        'txtaporteeps
        '
        Me.txtaporteeps.Enabled = False
        Me.txtaporteeps.Location = New System.Drawing.Point(460, 124)
        Me.txtaporteeps.Name = "txtaporteeps"
        Me.txtaporteeps.ReadOnly = True
        Me.txtaporteeps.Size = New System.Drawing.Size(71, 20)
        Me.txtaporteeps.TabIndex = 18
        '
        'txtaporteessalud
        '
        Me.txtaporteessalud.Location = New System.Drawing.Point(460, 96)
        Me.txtaporteessalud.Name = "txtaporteessalud"
        Me.txtaporteessalud.ReadOnly = True
        Me.txtaporteessalud.Size = New System.Drawing.Size(71, 20)
        Me.txtaporteessalud.TabIndex = 17
        '
        'txtdescripcontrato
        '
        Me.txtdescripcontrato.Location = New System.Drawing.Point(124, 17)
        Me.txtdescripcontrato.Name = "txtdescripcontrato"
        Me.txtdescripcontrato.Size = New System.Drawing.Size(156, 20)
        Me.txtdescripcontrato.TabIndex = 8
        '
        'btncomision
        '
        Me.btncomision.Location = New System.Drawing.Point(124, 94)
        Me.btncomision.Name = "btncomision"
        Me.btncomision.Size = New System.Drawing.Size(154, 22)
        Me.btncomision.TabIndex = 16
        Me.btncomision.Text = "Comisiones AFP"
        Me.btncomision.UseVisualStyleBackColor = True
        Me.btncomision.Visible = False
        '
        'cboregpens
        '
        Me.cboregpens.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboregpens.FormattingEnabled = True
        Me.cboregpens.Location = New System.Drawing.Point(124, 42)
        Me.cboregpens.Name = "cboregpens"
        Me.cboregpens.Size = New System.Drawing.Size(156, 21)
        Me.cboregpens.TabIndex = 15
        '
        'cboeps
        '
        Me.cboeps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboeps.Enabled = False
        Me.cboeps.FormattingEnabled = True
        Me.cboeps.Location = New System.Drawing.Point(460, 68)
        Me.cboeps.Name = "cboeps"
        Me.cboeps.Size = New System.Drawing.Size(159, 21)
        Me.cboeps.TabIndex = 14
        '
        'cboregsalud
        '
        Me.cboregsalud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboregsalud.FormattingEnabled = True
        Me.cboregsalud.Location = New System.Drawing.Point(460, 42)
        Me.cboregsalud.Name = "cboregsalud"
        Me.cboregsalud.Size = New System.Drawing.Size(159, 21)
        Me.cboregsalud.TabIndex = 13
        '
        'btnguardarcontrato
        '
        Me.btnguardarcontrato.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarcontrato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarcontrato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnguardarcontrato.Location = New System.Drawing.Point(386, 192)
        Me.btnguardarcontrato.Name = "btnguardarcontrato"
        Me.btnguardarcontrato.Size = New System.Drawing.Size(75, 23)
        Me.btnguardarcontrato.TabIndex = 12
        Me.btnguardarcontrato.Text = "Aplicar"
        Me.btnguardarcontrato.UseVisualStyleBackColor = False
        Me.btnguardarcontrato.Visible = False
        '
        'btnborrarcontrato
        '
        Me.btnborrarcontrato.BackColor = System.Drawing.Color.Wheat
        Me.btnborrarcontrato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrarcontrato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnborrarcontrato.Location = New System.Drawing.Point(292, 192)
        Me.btnborrarcontrato.Name = "btnborrarcontrato"
        Me.btnborrarcontrato.Size = New System.Drawing.Size(75, 23)
        Me.btnborrarcontrato.TabIndex = 11
        Me.btnborrarcontrato.Text = "Borrar"
        Me.btnborrarcontrato.UseVisualStyleBackColor = False
        '
        'btnagrcontrato
        '
        Me.btnagrcontrato.BackColor = System.Drawing.Color.Wheat
        Me.btnagrcontrato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagrcontrato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnagrcontrato.Location = New System.Drawing.Point(203, 192)
        Me.btnagrcontrato.Name = "btnagrcontrato"
        Me.btnagrcontrato.Size = New System.Drawing.Size(75, 23)
        Me.btnagrcontrato.TabIndex = 10
        Me.btnagrcontrato.Text = "Agregar"
        Me.btnagrcontrato.UseVisualStyleBackColor = False
        '
        'btnlstcontrato
        '
        Me.btnlstcontrato.BackColor = System.Drawing.Color.Wheat
        Me.btnlstcontrato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlstcontrato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnlstcontrato.Location = New System.Drawing.Point(109, 192)
        Me.btnlstcontrato.Name = "btnlstcontrato"
        Me.btnlstcontrato.Size = New System.Drawing.Size(75, 23)
        Me.btnlstcontrato.TabIndex = 9
        Me.btnlstcontrato.Text = "Listar"
        Me.btnlstcontrato.UseVisualStyleBackColor = False
        '
        'cbotipplanilla
        '
        Me.cbotipplanilla.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbotipplanilla.FormattingEnabled = True
        Me.cbotipplanilla.Location = New System.Drawing.Point(460, 17)
        Me.cbotipplanilla.Name = "cbotipplanilla"
        Me.cbotipplanilla.Size = New System.Drawing.Size(159, 21)
        Me.cbotipplanilla.TabIndex = 7
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(596, 380)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(88, 13)
        Me.Label36.TabIndex = 3
        Me.Label36.Text = "Tipo de contrato:"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(21, 46)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(97, 13)
        Me.Label46.TabIndex = 3
        Me.Label46.Text = "Regn. Pensionario:"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(348, 127)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(88, 13)
        Me.Label40.TabIndex = 3
        Me.Label40.Text = "Aporte a EPS:  %"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(348, 99)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(104, 13)
        Me.Label38.TabIndex = 3
        Me.Label38.Text = "Aporte a Essalud:  %"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(348, 72)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(31, 13)
        Me.Label45.TabIndex = 3
        Me.Label45.Text = "EPS:"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(348, 47)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(82, 13)
        Me.Label42.TabIndex = 3
        Me.Label42.Text = "Regn. de salud:"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(348, 20)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(61, 13)
        Me.Label43.TabIndex = 3
        Me.Label43.Text = "Tip Planilla:"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(21, 20)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(66, 13)
        Me.Label37.TabIndex = 3
        Me.Label37.Text = "Descripcion:"
        '
        'usuarios
        '
        Me.usuarios.BackColor = System.Drawing.Color.Tan
        Me.usuarios.Controls.Add(Me.GroupBox12)
        Me.usuarios.Controls.Add(Me.GroupBox5)
        Me.usuarios.Controls.Add(Me.GroupBox4)
        Me.usuarios.Controls.Add(Me.btnallcheck)
        Me.usuarios.Controls.Add(Me.chelstmarcadores)
        Me.usuarios.Location = New System.Drawing.Point(4, 22)
        Me.usuarios.Name = "usuarios"
        Me.usuarios.Padding = New System.Windows.Forms.Padding(3)
        Me.usuarios.Size = New System.Drawing.Size(643, 246)
        Me.usuarios.TabIndex = 9
        Me.usuarios.Text = "Trabajadores"
        Me.usuarios.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.chkasigfam)
        Me.GroupBox12.Controls.Add(Me.Label41)
        Me.GroupBox12.Controls.Add(Me.btnfirma)
        Me.GroupBox12.Controls.Add(Me.btnasignarcontrato)
        Me.GroupBox12.Controls.Add(Me.cbocargo)
        Me.GroupBox12.Controls.Add(Me.Label11)
        Me.GroupBox12.Controls.Add(Me.Label61)
        Me.GroupBox12.Controls.Add(Me.Label80)
        Me.GroupBox12.Controls.Add(Me.Label19)
        Me.GroupBox12.Controls.Add(Me.txtagcell)
        Me.GroupBox12.Controls.Add(Me.Label8)
        Me.GroupBox12.Controls.Add(Me.txtagcorreo)
        Me.GroupBox12.Controls.Add(Me.txtagnomb)
        Me.GroupBox12.Controls.Add(Me.cboestcivil)
        Me.GroupBox12.Controls.Add(Me.txtagdni)
        Me.GroupBox12.Controls.Add(Me.txtagcontr)
        Me.GroupBox12.Controls.Add(Me.Label10)
        Me.GroupBox12.Controls.Add(Me.Label60)
        Me.GroupBox12.Controls.Add(Me.cboagsexo)
        Me.GroupBox12.Controls.Add(Me.Label2)
        Me.GroupBox12.Controls.Add(Me.Label59)
        Me.GroupBox12.Controls.Add(Me.dtpagfnac)
        Me.GroupBox12.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Padding = New System.Windows.Forms.Padding(1)
        Me.GroupBox12.Size = New System.Drawing.Size(509, 124)
        Me.GroupBox12.TabIndex = 233
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Registro de trabajadores"
        '
        'chkasigfam
        '
        Me.chkasigfam.AutoSize = True
        Me.chkasigfam.Location = New System.Drawing.Point(213, 102)
        Me.chkasigfam.Name = "chkasigfam"
        Me.chkasigfam.Size = New System.Drawing.Size(15, 14)
        Me.chkasigfam.TabIndex = 213
        Me.chkasigfam.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(144, 102)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(53, 13)
        Me.Label41.TabIndex = 212
        Me.Label41.Text = "Asig.Fam."
        '
        'btnfirma
        '
        Me.btnfirma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnfirma.Location = New System.Drawing.Point(425, 58)
        Me.btnfirma.Name = "btnfirma"
        Me.btnfirma.Size = New System.Drawing.Size(80, 40)
        Me.btnfirma.TabIndex = 211
        Me.btnfirma.Text = "Firma"
        Me.btnfirma.UseVisualStyleBackColor = True
        '
        'btnasignarcontrato
        '
        Me.btnasignarcontrato.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnasignarcontrato.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnasignarcontrato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnasignarcontrato.Location = New System.Drawing.Point(425, 8)
        Me.btnasignarcontrato.Name = "btnasignarcontrato"
        Me.btnasignarcontrato.Size = New System.Drawing.Size(80, 44)
        Me.btnasignarcontrato.TabIndex = 210
        Me.btnasignarcontrato.Text = "Datos  Laborales"
        Me.btnasignarcontrato.UseVisualStyleBackColor = True
        '
        'cbocargo
        '
        Me.cbocargo.FormattingEnabled = True
        Me.cbocargo.Location = New System.Drawing.Point(212, 13)
        Me.cbocargo.Name = "cbocargo"
        Me.cbocargo.Size = New System.Drawing.Size(81, 21)
        Me.cbocargo.TabIndex = 206
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(2, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "Nom/Ape:"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(2, 63)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(42, 13)
        Me.Label61.TabIndex = 32
        Me.Label61.Text = "Celular:"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(144, 19)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(38, 13)
        Me.Label80.TabIndex = 32
        Me.Label80.Text = "Cargo:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(144, 61)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(34, 13)
        Me.Label19.TabIndex = 32
        Me.Label19.Text = "Sexo:"
        '
        'txtagcell
        '
        Me.txtagcell.Location = New System.Drawing.Point(59, 58)
        Me.txtagcell.MaxLength = 40
        Me.txtagcell.Name = "txtagcell"
        Me.txtagcell.Size = New System.Drawing.Size(81, 20)
        Me.txtagcell.TabIndex = 203
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(2, 39)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "DOI:"
        '
        'txtagcorreo
        '
        Me.txtagcorreo.Location = New System.Drawing.Point(59, 79)
        Me.txtagcorreo.MaxLength = 70
        Me.txtagcorreo.Name = "txtagcorreo"
        Me.txtagcorreo.Size = New System.Drawing.Size(81, 20)
        Me.txtagcorreo.TabIndex = 204
        '
        'txtagnomb
        '
        Me.txtagnomb.Location = New System.Drawing.Point(59, 14)
        Me.txtagnomb.MaxLength = 100
        Me.txtagnomb.Name = "txtagnomb"
        Me.txtagnomb.Size = New System.Drawing.Size(81, 20)
        Me.txtagnomb.TabIndex = 201
        '
        'cboestcivil
        '
        Me.cboestcivil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboestcivil.FormattingEnabled = True
        Me.cboestcivil.Location = New System.Drawing.Point(212, 36)
        Me.cboestcivil.Name = "cboestcivil"
        Me.cboestcivil.Size = New System.Drawing.Size(81, 21)
        Me.cboestcivil.TabIndex = 207
        '
        'txtagdni
        '
        Me.txtagdni.Location = New System.Drawing.Point(59, 36)
        Me.txtagdni.MaxLength = 14
        Me.txtagdni.Name = "txtagdni"
        Me.txtagdni.Size = New System.Drawing.Size(81, 20)
        Me.txtagdni.TabIndex = 202
        '
        'txtagcontr
        '
        Me.txtagcontr.Location = New System.Drawing.Point(212, 80)
        Me.txtagcontr.MaxLength = 20
        Me.txtagcontr.Name = "txtagcontr"
        Me.txtagcontr.Size = New System.Drawing.Size(81, 20)
        Me.txtagcontr.TabIndex = 209
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(141, 83)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 13)
        Me.Label10.TabIndex = 100
        Me.Label10.Text = "Contraseña:"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(2, 83)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(41, 13)
        Me.Label60.TabIndex = 32
        Me.Label60.Text = "Correo:"
        '
        'cboagsexo
        '
        Me.cboagsexo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboagsexo.FormattingEnabled = True
        Me.cboagsexo.Location = New System.Drawing.Point(212, 58)
        Me.cboagsexo.Name = "cboagsexo"
        Me.cboagsexo.Size = New System.Drawing.Size(81, 21)
        Me.cboagsexo.TabIndex = 208
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "F. Nac.:"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(144, 40)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(50, 13)
        Me.Label59.TabIndex = 32
        Me.Label59.Text = "Est. Civil:"
        '
        'dtpagfnac
        '
        Me.dtpagfnac.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpagfnac.Location = New System.Drawing.Point(59, 99)
        Me.dtpagfnac.MinDate = New Date(1933, 1, 1, 0, 0, 0, 0)
        Me.dtpagfnac.Name = "dtpagfnac"
        Me.dtpagfnac.Size = New System.Drawing.Size(81, 20)
        Me.dtpagfnac.TabIndex = 205
        Me.dtpagfnac.Value = New Date(2021, 9, 13, 0, 0, 0, 0)
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.GroupBox13)
        Me.GroupBox5.Controls.Add(Me.rdbbd)
        Me.GroupBox5.Controls.Add(Me.rdblector)
        Me.GroupBox5.Controls.Add(Me.btnlistarusuarios)
        Me.GroupBox5.Controls.Add(Me.btnagusu)
        Me.GroupBox5.Location = New System.Drawing.Point(4, 170)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(509, 73)
        Me.GroupBox5.TabIndex = 99
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Accion"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.btnborrarusulector)
        Me.GroupBox13.Controls.Add(Me.chksolohuella)
        Me.GroupBox13.Controls.Add(Me.btnimportusu)
        Me.GroupBox13.Controls.Add(Me.btntranfhuella2)
        Me.GroupBox13.Controls.Add(Me.btnguardarus)
        Me.GroupBox13.Controls.Add(Me.chkallgrid)
        Me.GroupBox13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox13.Location = New System.Drawing.Point(166, 7)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox13.Size = New System.Drawing.Size(260, 61)
        Me.GroupBox13.TabIndex = 234
        Me.GroupBox13.TabStop = False
        '
        'btnborrarusulector
        '
        Me.btnborrarusulector.BackColor = System.Drawing.Color.Wheat
        Me.btnborrarusulector.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrarusulector.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnborrarusulector.Location = New System.Drawing.Point(4, 10)
        Me.btnborrarusulector.Name = "btnborrarusulector"
        Me.btnborrarusulector.Size = New System.Drawing.Size(70, 23)
        Me.btnborrarusulector.TabIndex = 219
        Me.btnborrarusulector.Text = "Borrar"
        Me.btnborrarusulector.UseVisualStyleBackColor = False
        '
        'chksolohuella
        '
        Me.chksolohuella.AutoSize = True
        Me.chksolohuella.Location = New System.Drawing.Point(151, 37)
        Me.chksolohuella.Name = "chksolohuella"
        Me.chksolohuella.Size = New System.Drawing.Size(83, 17)
        Me.chksolohuella.TabIndex = 225
        Me.chksolohuella.Text = "Solo huellas"
        Me.chksolohuella.UseVisualStyleBackColor = True
        '
        'btnimportusu
        '
        Me.btnimportusu.BackColor = System.Drawing.Color.Wheat
        Me.btnimportusu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnimportusu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnimportusu.Location = New System.Drawing.Point(4, 35)
        Me.btnimportusu.Name = "btnimportusu"
        Me.btnimportusu.Size = New System.Drawing.Size(70, 23)
        Me.btnimportusu.TabIndex = 223
        Me.btnimportusu.Text = "Importar (Lector/Arch)"
        Me.btnimportusu.UseVisualStyleBackColor = False
        '
        'btntranfhuella2
        '
        Me.btntranfhuella2.BackColor = System.Drawing.Color.Wheat
        Me.btntranfhuella2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btntranfhuella2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btntranfhuella2.Location = New System.Drawing.Point(76, 35)
        Me.btntranfhuella2.Name = "btntranfhuella2"
        Me.btntranfhuella2.Size = New System.Drawing.Size(71, 23)
        Me.btntranfhuella2.TabIndex = 224
        Me.btntranfhuella2.Text = "Transferir a"
        Me.btntranfhuella2.UseVisualStyleBackColor = False
        '
        'btnguardarus
        '
        Me.btnguardarus.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnguardarus.Location = New System.Drawing.Point(77, 10)
        Me.btnguardarus.Name = "btnguardarus"
        Me.btnguardarus.Size = New System.Drawing.Size(70, 23)
        Me.btnguardarus.TabIndex = 216
        Me.btnguardarus.Text = "Aplicar"
        Me.btnguardarus.UseVisualStyleBackColor = False
        '
        'chkallgrid
        '
        Me.chkallgrid.AutoSize = True
        Me.chkallgrid.Location = New System.Drawing.Point(151, 11)
        Me.chkallgrid.Name = "chkallgrid"
        Me.chkallgrid.Size = New System.Drawing.Size(98, 17)
        Me.chkallgrid.TabIndex = 220
        Me.chkallgrid.Text = "Todos los Reg."
        Me.chkallgrid.UseVisualStyleBackColor = True
        '
        'rdbbd
        '
        Me.rdbbd.AutoSize = True
        Me.rdbbd.Location = New System.Drawing.Point(6, 19)
        Me.rdbbd.Name = "rdbbd"
        Me.rdbbd.Size = New System.Drawing.Size(93, 17)
        Me.rdbbd.TabIndex = 217
        Me.rdbbd.TabStop = True
        Me.rdbbd.Text = "Base de datos"
        Me.rdbbd.UseVisualStyleBackColor = True
        '
        'rdblector
        '
        Me.rdblector.AutoSize = True
        Me.rdblector.Location = New System.Drawing.Point(6, 43)
        Me.rdblector.Name = "rdblector"
        Me.rdblector.Size = New System.Drawing.Size(55, 17)
        Me.rdblector.TabIndex = 221
        Me.rdblector.TabStop = True
        Me.rdblector.Text = "Lector"
        Me.rdblector.UseVisualStyleBackColor = True
        '
        'btnlistarusuarios
        '
        Me.btnlistarusuarios.BackColor = System.Drawing.Color.Wheat
        Me.btnlistarusuarios.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlistarusuarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnlistarusuarios.Location = New System.Drawing.Point(100, 16)
        Me.btnlistarusuarios.Name = "btnlistarusuarios"
        Me.btnlistarusuarios.Size = New System.Drawing.Size(61, 23)
        Me.btnlistarusuarios.TabIndex = 218
        Me.btnlistarusuarios.Text = "Listar"
        Me.btnlistarusuarios.UseVisualStyleBackColor = False
        '
        'btnagusu
        '
        Me.btnagusu.BackColor = System.Drawing.Color.Wheat
        Me.btnagusu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagusu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnagusu.Location = New System.Drawing.Point(100, 42)
        Me.btnagusu.Name = "btnagusu"
        Me.btnagusu.Size = New System.Drawing.Size(61, 23)
        Me.btnagusu.TabIndex = 222
        Me.btnagusu.Text = "Agregar"
        Me.btnagusu.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.bnOpen)
        Me.GroupBox4.Controls.Add(Me.btnConnect)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.cmbIdx)
        Me.GroupBox4.Controls.Add(Me.txthuellabin)
        Me.GroupBox4.Location = New System.Drawing.Point(4, 129)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(509, 41)
        Me.GroupBox4.TabIndex = 99
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Registro biometrico"
        '
        'bnOpen
        '
        Me.bnOpen.BackColor = System.Drawing.Color.Tan
        Me.bnOpen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.bnOpen.Enabled = False
        Me.bnOpen.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bnOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bnOpen.Location = New System.Drawing.Point(440, 15)
        Me.bnOpen.Margin = New System.Windows.Forms.Padding(0)
        Me.bnOpen.Name = "bnOpen"
        Me.bnOpen.Size = New System.Drawing.Size(63, 19)
        Me.bnOpen.TabIndex = 216
        Me.bnOpen.Text = "Detectar"
        Me.bnOpen.UseVisualStyleBackColor = True
        '
        'btnConnect
        '
        Me.btnConnect.BackColor = System.Drawing.Color.Tan
        Me.btnConnect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnConnect.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConnect.Location = New System.Drawing.Point(374, 15)
        Me.btnConnect.Margin = New System.Windows.Forms.Padding(0)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(64, 19)
        Me.btnConnect.TabIndex = 215
        Me.btnConnect.Text = "Conectar"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(3, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(39, 13)
        Me.Label17.TabIndex = 55
        Me.Label17.Text = "Indice:"
        '
        'cmbIdx
        '
        Me.cmbIdx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIdx.FormattingEnabled = True
        Me.cmbIdx.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbIdx.Location = New System.Drawing.Point(43, 14)
        Me.cmbIdx.Name = "cmbIdx"
        Me.cmbIdx.Size = New System.Drawing.Size(38, 21)
        Me.cmbIdx.TabIndex = 212
        '
        'txthuellabin
        '
        Me.txthuellabin.ForeColor = System.Drawing.SystemColors.InactiveCaption
        Me.txthuellabin.Location = New System.Drawing.Point(84, 15)
        Me.txthuellabin.Multiline = True
        Me.txthuellabin.Name = "txthuellabin"
        Me.txthuellabin.Size = New System.Drawing.Size(226, 18)
        Me.txthuellabin.TabIndex = 213
        Me.txthuellabin.Text = "Huella Detectada"
        '
        'btnallcheck
        '
        Me.btnallcheck.BackColor = System.Drawing.Color.Wheat
        Me.btnallcheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnallcheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnallcheck.Location = New System.Drawing.Point(518, 12)
        Me.btnallcheck.Name = "btnallcheck"
        Me.btnallcheck.Size = New System.Drawing.Size(117, 23)
        Me.btnallcheck.TabIndex = 226
        Me.btnallcheck.Text = "Marcar todos"
        Me.btnallcheck.UseVisualStyleBackColor = False
        '
        'chelstmarcadores
        '
        Me.chelstmarcadores.CheckOnClick = True
        Me.chelstmarcadores.FormattingEnabled = True
        Me.chelstmarcadores.Location = New System.Drawing.Point(518, 44)
        Me.chelstmarcadores.Name = "chelstmarcadores"
        Me.chelstmarcadores.Size = New System.Drawing.Size(124, 199)
        Me.chelstmarcadores.TabIndex = 227
        '
        'asistencias
        '
        Me.asistencias.BackColor = System.Drawing.Color.Tan
        Me.asistencias.Controls.Add(Me.btnBorrarAsist)
        Me.asistencias.Controls.Add(Me.Button1)
        Me.asistencias.Controls.Add(Me.btnGuardarAsist)
        Me.asistencias.Controls.Add(Me.Label31)
        Me.asistencias.Controls.Add(Me.TabControl1)
        Me.asistencias.Controls.Add(Me.Label18)
        Me.asistencias.Controls.Add(Me.DateTimePicker1)
        Me.asistencias.Location = New System.Drawing.Point(4, 22)
        Me.asistencias.Name = "asistencias"
        Me.asistencias.Padding = New System.Windows.Forms.Padding(3)
        Me.asistencias.Size = New System.Drawing.Size(643, 246)
        Me.asistencias.TabIndex = 0
        Me.asistencias.Text = "Asistencia"
        Me.asistencias.UseVisualStyleBackColor = True
        '
        'btnBorrarAsist
        '
        Me.btnBorrarAsist.BackColor = System.Drawing.Color.Wheat
        Me.btnBorrarAsist.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBorrarAsist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnBorrarAsist.Location = New System.Drawing.Point(259, 212)
        Me.btnBorrarAsist.Name = "btnBorrarAsist"
        Me.btnBorrarAsist.Size = New System.Drawing.Size(84, 23)
        Me.btnBorrarAsist.TabIndex = 39
        Me.btnBorrarAsist.Text = "Borrar"
        Me.btnBorrarAsist.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(509, 209)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 38
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btnGuardarAsist
        '
        Me.btnGuardarAsist.BackColor = System.Drawing.Color.Wheat
        Me.btnGuardarAsist.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGuardarAsist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnGuardarAsist.Location = New System.Drawing.Point(149, 212)
        Me.btnGuardarAsist.Name = "btnGuardarAsist"
        Me.btnGuardarAsist.Size = New System.Drawing.Size(84, 23)
        Me.btnGuardarAsist.TabIndex = 35
        Me.btnGuardarAsist.Text = "Aplicar"
        Me.btnGuardarAsist.UseVisualStyleBackColor = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(20, 46)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(72, 13)
        Me.Label31.TabIndex = 36
        Me.Label31.Text = "Reporte Tipo:"
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(20, 62)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(548, 100)
        Me.TabControl1.TabIndex = 33
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Tan
        Me.TabPage1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TabPage1.Controls.Add(Me.chkdesctard)
        Me.TabPage1.Controls.Add(Me.cboplanttilla)
        Me.TabPage1.Controls.Add(Me.chkhornoc)
        Me.TabPage1.Controls.Add(Me.chkhedesc)
        Me.TabPage1.Controls.Add(Me.btnlstdescuento)
        Me.TabPage1.Controls.Add(Me.Label70)
        Me.TabPage1.Controls.Add(Me.btnapldescuento)
        Me.TabPage1.Controls.Add(Me.btnfcierre)
        Me.TabPage1.Controls.Add(Me.nmdiacierre)
        Me.TabPage1.Controls.Add(Me.cbotipreporte)
        Me.TabPage1.Controls.Add(Me.btnbuscar)
        Me.TabPage1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(540, 71)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Procesado"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'chkdesctard
        '
        Me.chkdesctard.AutoSize = True
        Me.chkdesctard.Checked = True
        Me.chkdesctard.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkdesctard.Location = New System.Drawing.Point(257, 50)
        Me.chkdesctard.Name = "chkdesctard"
        Me.chkdesctard.Size = New System.Drawing.Size(124, 17)
        Me.chkdesctard.TabIndex = 43
        Me.chkdesctard.Text = "Descontar tardanzas"
        Me.chkdesctard.UseVisualStyleBackColor = True
        Me.chkdesctard.Visible = False
        '
        'cboplanttilla
        '
        Me.cboplanttilla.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboplanttilla.FormattingEnabled = True
        Me.cboplanttilla.Items.AddRange(New Object() {"Plantilla 1", "Plantilla 2"})
        Me.cboplanttilla.Location = New System.Drawing.Point(259, 25)
        Me.cboplanttilla.Name = "cboplanttilla"
        Me.cboplanttilla.Size = New System.Drawing.Size(110, 21)
        Me.cboplanttilla.TabIndex = 42
        '
        'chkhornoc
        '
        Me.chkhornoc.AutoSize = True
        Me.chkhornoc.Checked = True
        Me.chkhornoc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkhornoc.Location = New System.Drawing.Point(262, 6)
        Me.chkhornoc.Name = "chkhornoc"
        Me.chkhornoc.Size = New System.Drawing.Size(106, 17)
        Me.chkhornoc.TabIndex = 41
        Me.chkhornoc.Text = "Horas Nocturnas"
        Me.chkhornoc.UseVisualStyleBackColor = True
        Me.chkhornoc.Visible = False
        '
        'chkhedesc
        '
        Me.chkhedesc.AutoSize = True
        Me.chkhedesc.Location = New System.Drawing.Point(388, 51)
        Me.chkhedesc.Name = "chkhedesc"
        Me.chkhedesc.Size = New System.Drawing.Size(149, 17)
        Me.chkhedesc.TabIndex = 40
        Me.chkhedesc.Text = "HorasExtra en Descansos"
        Me.chkhedesc.UseVisualStyleBackColor = True
        Me.chkhedesc.Visible = False
        '
        'btnlstdescuento
        '
        Me.btnlstdescuento.BackColor = System.Drawing.Color.Wheat
        Me.btnlstdescuento.Location = New System.Drawing.Point(384, 3)
        Me.btnlstdescuento.Name = "btnlstdescuento"
        Me.btnlstdescuento.Size = New System.Drawing.Size(75, 40)
        Me.btnlstdescuento.TabIndex = 39
        Me.btnlstdescuento.Text = "Mostrar Descuentos"
        Me.btnlstdescuento.UseVisualStyleBackColor = False
        Me.btnlstdescuento.Visible = False
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(22, 36)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(55, 13)
        Me.Label70.TabIndex = 37
        Me.Label70.Text = "Dia cierre:"
        '
        'btnapldescuento
        '
        Me.btnapldescuento.BackColor = System.Drawing.Color.Wheat
        Me.btnapldescuento.Location = New System.Drawing.Point(465, 3)
        Me.btnapldescuento.Name = "btnapldescuento"
        Me.btnapldescuento.Size = New System.Drawing.Size(72, 40)
        Me.btnapldescuento.TabIndex = 38
        Me.btnapldescuento.Text = "Aplicar Descuentos"
        Me.btnapldescuento.UseVisualStyleBackColor = False
        Me.btnapldescuento.Visible = False
        '
        'btnfcierre
        '
        Me.btnfcierre.BackColor = System.Drawing.Color.Wheat
        Me.btnfcierre.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnfcierre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnfcierre.Location = New System.Drawing.Point(162, 30)
        Me.btnfcierre.Name = "btnfcierre"
        Me.btnfcierre.Size = New System.Drawing.Size(89, 23)
        Me.btnfcierre.TabIndex = 33
        Me.btnfcierre.Text = "Establecer"
        Me.btnfcierre.UseVisualStyleBackColor = False
        '
        'nmdiacierre
        '
        Me.nmdiacierre.Location = New System.Drawing.Point(100, 33)
        Me.nmdiacierre.Maximum = New Decimal(New Integer() {28, 0, 0, 0})
        Me.nmdiacierre.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmdiacierre.Name = "nmdiacierre"
        Me.nmdiacierre.Size = New System.Drawing.Size(46, 20)
        Me.nmdiacierre.TabIndex = 32
        Me.nmdiacierre.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cbotipreporte
        '
        Me.cbotipreporte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbotipreporte.FormattingEnabled = True
        Me.cbotipreporte.Items.AddRange(New Object() {"Reporte de control de acceso", "Reporte de asistencia", "Reporte ministerio trab.", "Incumplimiento de jornadas", "Reporte de planilla", "Boletas de pago"})
        Me.cbotipreporte.Location = New System.Drawing.Point(20, 6)
        Me.cbotipreporte.Name = "cbotipreporte"
        Me.cbotipreporte.Size = New System.Drawing.Size(126, 21)
        Me.cbotipreporte.TabIndex = 31
        '
        'btnbuscar
        '
        Me.btnbuscar.BackColor = System.Drawing.Color.Wheat
        Me.btnbuscar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnbuscar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnbuscar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnbuscar.Location = New System.Drawing.Point(162, 4)
        Me.btnbuscar.Name = "btnbuscar"
        Me.btnbuscar.Size = New System.Drawing.Size(89, 23)
        Me.btnbuscar.TabIndex = 14
        Me.btnbuscar.Text = "Listar"
        Me.btnbuscar.UseVisualStyleBackColor = False
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Tan
        Me.TabPage3.Controls.Add(Me.cbotipreportebruto)
        Me.TabPage3.Controls.Add(Me.GroupBox9)
        Me.TabPage3.Controls.Add(Me.btndatabt)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(540, 71)
        Me.TabPage3.TabIndex = 1
        Me.TabPage3.Text = "Bruto"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'cbotipreportebruto
        '
        Me.cbotipreportebruto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbotipreportebruto.FormattingEnabled = True
        Me.cbotipreportebruto.Items.AddRange(New Object() {"Todos", "Procesados", "No Procesados"})
        Me.cbotipreportebruto.Location = New System.Drawing.Point(6, 9)
        Me.cbotipreportebruto.Name = "cbotipreportebruto"
        Me.cbotipreportebruto.Size = New System.Drawing.Size(118, 21)
        Me.cbotipreportebruto.TabIndex = 725
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.cbomes)
        Me.GroupBox9.Controls.Add(Me.btnprocesar)
        Me.GroupBox9.Controls.Add(Me.txtanio)
        Me.GroupBox9.Controls.Add(Me.chkhorasextra)
        Me.GroupBox9.Location = New System.Drawing.Point(130, 9)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(375, 49)
        Me.GroupBox9.TabIndex = 724
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Procesar datos"
        '
        'cbomes
        '
        Me.cbomes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbomes.ForeColor = System.Drawing.SystemColors.Desktop
        Me.cbomes.FormattingEnabled = True
        Me.cbomes.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Setiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.cbomes.Location = New System.Drawing.Point(6, 19)
        Me.cbomes.Name = "cbomes"
        Me.cbomes.Size = New System.Drawing.Size(77, 21)
        Me.cbomes.TabIndex = 95
        Me.cbomes.Text = "Mes"
        '
        'btnprocesar
        '
        Me.btnprocesar.BackColor = System.Drawing.Color.Wheat
        Me.btnprocesar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnprocesar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnprocesar.Location = New System.Drawing.Point(263, 17)
    End Sub
End Class
