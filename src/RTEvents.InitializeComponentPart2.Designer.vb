Partial Class RTEvents
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RTEvents))
        Me.Label28.Location = New System.Drawing.Point(6, 40)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(35, 13)
        Me.Label28.TabIndex = 33
        Me.Label28.Text = "Sede:"
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(6, 66)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 13)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Area:"
        Me.cboagarea.BackColor = System.Drawing.Color.White
        Me.cboagarea.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboagarea.FormattingEnabled = True
        Me.cboagarea.Location = New System.Drawing.Point(92, 64)
        Me.cboagarea.Name = "cboagarea"
        Me.cboagarea.Size = New System.Drawing.Size(182, 20)
        Me.cboagarea.TabIndex = 230
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(6, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Empresa:"
        Me.cboempresa.BackColor = System.Drawing.Color.White
        Me.cboempresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboempresa.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboempresa.FormattingEnabled = True
        Me.cboempresa.Location = New System.Drawing.Point(92, 14)
        Me.cboempresa.Name = "cboempresa"
        Me.cboempresa.Size = New System.Drawing.Size(182, 20)
        Me.cboempresa.TabIndex = 228
        Me.gbusu.Controls.Add(Me.Label4)
        Me.gbusu.Controls.Add(Me.txtagcodt)
        Me.gbusu.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbusu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbusu.ForeColor = System.Drawing.Color.Black
        Me.gbusu.Location = New System.Drawing.Point(6, 6)
        Me.gbusu.Name = "gbusu"
        Me.gbusu.Size = New System.Drawing.Size(444, 167)
        Me.gbusu.TabIndex = 29
        Me.gbusu.TabStop = False
        Me.gbusu.Text = "Personal"
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(6, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "DNI:"
        Me.txtagcodt.Location = New System.Drawing.Point(109, 78)
        Me.txtagcodt.Name = "txtagcodt"
        Me.txtagcodt.Size = New System.Drawing.Size(121, 20)
        Me.txtagcodt.TabIndex = 29
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.Button2.BackColor = System.Drawing.Color.Wheat
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button2.Location = New System.Drawing.Point(307, 68)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(87, 23)
        Me.Button2.TabIndex = 46
        Me.Button2.Text = "Guardar"
        Me.Button2.UseVisualStyleBackColor = False
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(43, 34)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(87, 13)
        Me.Label29.TabIndex = 25
        Me.Label29.Text = "Nombre de Area:"
        Me.Button3.BackColor = System.Drawing.Color.Wheat
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button3.Location = New System.Drawing.Point(217, 68)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(84, 23)
        Me.Button3.TabIndex = 45
        Me.Button3.Text = "Borrar"
        Me.Button3.UseVisualStyleBackColor = False
        Me.Button4.BackColor = System.Drawing.Color.Wheat
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button4.Location = New System.Drawing.Point(127, 68)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(84, 23)
        Me.Button4.TabIndex = 38
        Me.Button4.Text = "Agregar"
        Me.Button4.UseVisualStyleBackColor = False
        Me.Button5.BackColor = System.Drawing.Color.Wheat
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button5.Location = New System.Drawing.Point(39, 68)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(84, 23)
        Me.Button5.TabIndex = 39
        Me.Button5.Text = "Listar"
        Me.Button5.UseVisualStyleBackColor = False
        Me.Button6.BackColor = System.Drawing.Color.Wheat
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button6.Location = New System.Drawing.Point(307, 68)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(87, 23)
        Me.Button6.TabIndex = 46
        Me.Button6.Text = "Guardar"
        Me.Button6.UseVisualStyleBackColor = False
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Black
        Me.Label54.Location = New System.Drawing.Point(43, 34)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(87, 13)
        Me.Label54.TabIndex = 25
        Me.Label54.Text = "Nombre de Area:"
        Me.Button7.BackColor = System.Drawing.Color.Wheat
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button7.Location = New System.Drawing.Point(217, 68)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(84, 23)
        Me.Button7.TabIndex = 45
        Me.Button7.Text = "Borrar"
        Me.Button7.UseVisualStyleBackColor = False
        Me.Button8.BackColor = System.Drawing.Color.Wheat
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button8.Location = New System.Drawing.Point(127, 68)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(84, 23)
        Me.Button8.TabIndex = 38
        Me.Button8.Text = "Agregar"
        Me.Button8.UseVisualStyleBackColor = False
        Me.Button9.BackColor = System.Drawing.Color.Wheat
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button9.Location = New System.Drawing.Point(39, 68)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(84, 23)
        Me.Button9.TabIndex = 39
        Me.Button9.Text = "Listar"
        Me.Button9.UseVisualStyleBackColor = False
        Me.textRes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.textRes.Location = New System.Drawing.Point(1123, 500)
        Me.textRes.Name = "textRes"
        Me.textRes.Size = New System.Drawing.Size(80, 20)
        Me.textRes.TabIndex = 93
        Me.textRes.Text = ""
        Me.textRes.Visible = False
        Me.btndescargarreg.BackColor = System.Drawing.Color.Wheat
        Me.btndescargarreg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btndescargarreg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btndescargarreg.Location = New System.Drawing.Point(6, 19)
        Me.btndescargarreg.Name = "btndescargarreg"
        Me.btndescargarreg.Size = New System.Drawing.Size(163, 23)
        Me.btndescargarreg.TabIndex = 98
        Me.btndescargarreg.Text = "Registros del dia anterior"
        Me.btndescargarreg.UseVisualStyleBackColor = False
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Red
        Me.ImageList1.Images.SetKeyName(0, "Sin título.jpg")
        Me.GroupBox11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox11.Controls.Add(Me.chksincrosede)
        Me.GroupBox11.Controls.Add(Me.btndescargarreg)
        Me.GroupBox11.Location = New System.Drawing.Point(143, 549)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(258, 55)
        Me.GroupBox11.TabIndex = 100
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Recuperacion"
        Me.GroupBox11.Visible = False
        Me.chksincrosede.AutoSize = True
        Me.chksincrosede.Location = New System.Drawing.Point(184, 22)
        Me.chksincrosede.Name = "chksincrosede"
        Me.chksincrosede.Size = New System.Drawing.Size(67, 17)
        Me.chksincrosede.TabIndex = 102
        Me.chksincrosede.Text = "por sede"
        Me.chksincrosede.UseVisualStyleBackColor = True
        Me.TextBox2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TextBox2.Location = New System.Drawing.Point(219, 16)
        Me.TextBox2.MaxLength = 4
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(38, 20)
        Me.TextBox2.TabIndex = 97
        Me.TextBox2.Text = "Año"
        Me.ComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox2.ForeColor = System.Drawing.SystemColors.Desktop
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Setiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.ComboBox2.Location = New System.Drawing.Point(136, 16)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(77, 21)
        Me.ComboBox2.TabIndex = 96
        Me.ComboBox2.Text = "Mes"
        Me.Button10.BackColor = System.Drawing.Color.Wheat
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button10.Location = New System.Drawing.Point(6, 6)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(110, 23)
        Me.Button10.TabIndex = 30
        Me.Button10.Text = "Listar"
        Me.Button10.UseVisualStyleBackColor = False
        Me.Button12.BackColor = System.Drawing.Color.Wheat
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button12.Location = New System.Drawing.Point(6, 31)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(110, 23)
        Me.Button12.TabIndex = 32
        Me.Button12.Text = "Procesados"
        Me.Button12.UseVisualStyleBackColor = False
        Me.Button13.BackColor = System.Drawing.Color.Wheat
        Me.Button13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button13.Location = New System.Drawing.Point(6, 31)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(110, 23)
        Me.Button13.TabIndex = 32
        Me.Button13.Text = "No procesados"
        Me.Button13.UseVisualStyleBackColor = False
        Me.GroupBox14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox14.Controls.Add(Me.Button14)
        Me.GroupBox14.Location = New System.Drawing.Point(13, 549)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(124, 55)
        Me.GroupBox14.TabIndex = 101
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Cerradura Magnetica"
        Me.picFPImg.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.picFPImg.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picFPImg.Location = New System.Drawing.Point(1071, 253)
        Me.picFPImg.Name = "picFPImg"
        Me.picFPImg.Size = New System.Drawing.Size(204, 187)
        Me.picFPImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picFPImg.TabIndex = 8
        Me.picFPImg.TabStop = False
        Me.picFPImg.Visible = False
        Me.ApplicationBindingSource.DataSource = GetType(Microsoft.Office.Interop.Excel._Application)
        Me.regtrarjeta.BackColor = System.Drawing.Color.Tan
        Me.regtrarjeta.Controls.Add(Me.GroupBox10)
        Me.regtrarjeta.Controls.Add(Me.GroupBox8)
        Me.regtrarjeta.Location = New System.Drawing.Point(4, 22)
        Me.regtrarjeta.Name = "regtrarjeta"
        Me.regtrarjeta.Padding = New System.Windows.Forms.Padding(3)
        Me.regtrarjeta.Size = New System.Drawing.Size(643, 246)
        Me.regtrarjeta.TabIndex = 7
        Me.regtrarjeta.Text = "Tarjeta"
        Me.regtrarjeta.UseVisualStyleBackColor = True
        Me.GroupBox10.Controls.Add(Me.Label21)
        Me.GroupBox10.Controls.Add(Me.btnGetHIDEventCardNumAsStr)
        Me.GroupBox10.Controls.Add(Me.txtUserID)
        Me.GroupBox10.Controls.Add(Me.txtName)
        Me.GroupBox10.Controls.Add(Me.Label25)
        Me.GroupBox10.Controls.Add(Me.Label26)
        Me.GroupBox10.Controls.Add(Me.chbEnabled)
        Me.GroupBox10.Controls.Add(Me.txtPassword)
        Me.GroupBox10.Controls.Add(Me.btnSetStrCardNumber)
        Me.GroupBox10.Controls.Add(Me.label89)
        Me.GroupBox10.Controls.Add(Me.cbPrivilege)
        Me.GroupBox10.Controls.Add(Me.txtCardnumber)
        Me.GroupBox10.Controls.Add(Me.Privilege)
        Me.GroupBox10.Controls.Add(Me.label55)
        Me.GroupBox10.Controls.Add(Me.label90)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(482, 101)
        Me.GroupBox10.TabIndex = 51
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Subir/Actualizar número de tarjeta e información de Usuario"
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(334, 73)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(140, 13)
        Me.Label21.TabIndex = 70
        Me.Label21.Text = "(luego de haberla acercado)"
        Me.btnGetHIDEventCardNumAsStr.Location = New System.Drawing.Point(196, 68)
        Me.btnGetHIDEventCardNumAsStr.Name = "btnGetHIDEventCardNumAsStr"
        Me.btnGetHIDEventCardNumAsStr.Size = New System.Drawing.Size(135, 23)
        Me.btnGetHIDEventCardNumAsStr.TabIndex = 42
        Me.btnGetHIDEventCardNumAsStr.Text = "Obtener Número Tarjeta"
        Me.btnGetHIDEventCardNumAsStr.UseVisualStyleBackColor = True
        Me.txtUserID.Location = New System.Drawing.Point(71, 15)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(69, 20)
        Me.txtUserID.TabIndex = 56
        Me.txtName.Location = New System.Drawing.Point(222, 15)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(76, 20)
        Me.txtName.TabIndex = 57
        Me.Label25.Location = New System.Drawing.Point(6, 20)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(62, 18)
        Me.Label25.TabIndex = 63
        Me.Label25.Text = "ID Usuario"
        Me.Label26.Location = New System.Drawing.Point(146, 18)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(36, 17)
        Me.Label26.TabIndex = 64
        Me.Label26.Text = "Nombre"
        Me.chbEnabled.AutoSize = True
        Me.chbEnabled.Location = New System.Drawing.Point(371, 44)
        Me.chbEnabled.Name = "chbEnabled"
        Me.chbEnabled.Size = New System.Drawing.Size(15, 14)
        Me.chbEnabled.TabIndex = 69
        Me.chbEnabled.UseVisualStyleBackColor = True
        Me.txtPassword.Location = New System.Drawing.Point(371, 15)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(67, 20)
        Me.txtPassword.TabIndex = 58
        Me.btnSetStrCardNumber.Location = New System.Drawing.Point(9, 68)
        Me.btnSetStrCardNumber.Name = "btnSetStrCardNumber"
        Me.btnSetStrCardNumber.Size = New System.Drawing.Size(185, 23)
        Me.btnSetStrCardNumber.TabIndex = 0
        Me.btnSetStrCardNumber.Text = "Establecer informacion de la tarjeta"
        Me.btnSetStrCardNumber.UseVisualStyleBackColor = True
        Me.label89.AutoSize = True
        Me.label89.Location = New System.Drawing.Point(304, 44)
        Me.label89.Name = "label89"
        Me.label89.Size = New System.Drawing.Size(37, 13)
        Me.label89.TabIndex = 67
        Me.label89.Text = "Activo"
        Me.cbPrivilege.FormattingEnabled = True
        Me.cbPrivilege.Location = New System.Drawing.Point(70, 41)
        Me.cbPrivilege.Name = "cbPrivilege"
        Me.cbPrivilege.Size = New System.Drawing.Size(70, 21)
        Me.cbPrivilege.TabIndex = 59
        Me.txtCardnumber.Location = New System.Drawing.Point(222, 41)
        Me.txtCardnumber.Name = "txtCardnumber"
        Me.txtCardnumber.Size = New System.Drawing.Size(76, 20)
        Me.txtCardnumber.TabIndex = 61
        Me.Privilege.Location = New System.Drawing.Point(6, 44)
        Me.Privilege.Name = "Privilege"
        Me.Privilege.Size = New System.Drawing.Size(61, 19)
        Me.Privilege.TabIndex = 65
        Me.Privilege.Text = "Privilegio"
        Me.label55.AutoSize = True
        Me.label55.Location = New System.Drawing.Point(145, 44)
        Me.label55.Name = "label55"
        Me.label55.Size = New System.Drawing.Size(77, 13)
        Me.label55.TabIndex = 66
        Me.label55.Text = "NúmeroTarjeta"
        Me.label90.AutoSize = True
        Me.label90.Location = New System.Drawing.Point(304, 20)
        Me.label90.Name = "label90"
        Me.label90.Size = New System.Drawing.Size(61, 13)
        Me.label90.TabIndex = 68
        Me.label90.Text = "Contraseña"
        Me.GroupBox8.Controls.Add(Me.btnGetStrCardNumber)
        Me.GroupBox8.Controls.Add(Me.cbUserID)
        Me.GroupBox8.Controls.Add(Me.Label32)
        Me.GroupBox8.Controls.Add(Me.Label33)
        Me.GroupBox8.Controls.Add(Me.cbTmpToWrite)
        Me.GroupBox8.Controls.Add(Me.Label34)
        Me.GroupBox8.Controls.Add(Me.btnEmptyCard)
        Me.GroupBox8.Controls.Add(Me.Label35)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 113)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(480, 88)
        Me.GroupBox8.TabIndex = 64
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Escribir datos en tarjeta de proximidad o Borrar Tarjeta"
        Me.btnGetStrCardNumber.Location = New System.Drawing.Point(273, 34)
        Me.btnGetStrCardNumber.Name = "btnGetStrCardNumber"
        Me.btnGetStrCardNumber.Size = New System.Drawing.Size(127, 23)
        Me.btnGetStrCardNumber.TabIndex = 1
        Me.btnGetStrCardNumber.Text = "Obtener Inf. de la TJ."
        Me.btnGetStrCardNumber.UseVisualStyleBackColor = True
        Me.cbUserID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUserID.FormattingEnabled = True
        Me.cbUserID.Location = New System.Drawing.Point(68, 36)
        Me.cbUserID.Name = "cbUserID"
        Me.cbUserID.Size = New System.Drawing.Size(68, 21)
        Me.cbUserID.TabIndex = 49
        Me.Label32.AutoSize = True
        Me.Label32.ForeColor = System.Drawing.Color.Crimson
        Me.Label32.Location = New System.Drawing.Point(10, 15)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(425, 13)
        Me.Label32.TabIndex = 48
        Me.Label32.Text = "Por favor asegurese que su dispositivo tiene un modulo opccional de tarje de prox" & _
            "imidad."
        Me.Label32.Visible = False
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(6, 65)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(52, 13)
        Me.Label33.TabIndex = 33
        Me.Label33.Text = "Cantidad:"
        Me.cbTmpToWrite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTmpToWrite.FormattingEnabled = True
        Me.cbTmpToWrite.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cbTmpToWrite.Location = New System.Drawing.Point(68, 62)
        Me.cbTmpToWrite.Name = "cbTmpToWrite"
        Me.cbTmpToWrite.Size = New System.Drawing.Size(68, 21)
        Me.cbTmpToWrite.TabIndex = 32
        Me.cbTmpToWrite.Visible = False
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(4, 39)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(60, 13)
        Me.Label34.TabIndex = 15
        Me.Label34.Text = "ID Usuario:"
        Me.btnEmptyCard.Location = New System.Drawing.Point(170, 34)
        Me.btnEmptyCard.Name = "btnEmptyCard"
        Me.btnEmptyCard.Size = New System.Drawing.Size(84, 23)
        Me.btnEmptyCard.TabIndex = 24
        Me.btnEmptyCard.Text = "Borrar Tarjeta"
        Me.btnEmptyCard.UseVisualStyleBackColor = True
        Me.btnEmptyCard.Visible = False
        Me.Label35.AutoSize = True
        Me.Label35.ForeColor = System.Drawing.Color.Crimson
        Me.Label35.Location = New System.Drawing.Point(139, 65)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(277, 13)
        Me.Label35.TabIndex = 26
        Me.Label35.Text = "(Cantidad de huellas a escribir en la tarjeta de proximidad)"
        Me.Label35.Visible = False
        Me.Sincro.BackColor = System.Drawing.Color.Tan
        Me.Sincro.Controls.Add(Me.GroupBox32)
        Me.Sincro.Controls.Add(Me.btnmarcartodos)
        Me.Sincro.Controls.Add(Me.GroupBox30)
        Me.Sincro.Controls.Add(Me.GroupBox29)
        Me.Sincro.Controls.Add(Me.chlstlector)
        Me.Sincro.Location = New System.Drawing.Point(4, 22)
        Me.Sincro.Name = "Sincro"
        Me.Sincro.Padding = New System.Windows.Forms.Padding(3)
        Me.Sincro.Size = New System.Drawing.Size(643, 246)
        Me.Sincro.TabIndex = 17
        Me.Sincro.Text = "Herramientas"
        Me.Sincro.UseVisualStyleBackColor = True
        Me.GroupBox32.Controls.Add(Me.cbosincroaccion)
        Me.GroupBox32.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox32.Name = "GroupBox32"
        Me.GroupBox32.Size = New System.Drawing.Size(401, 51)
        Me.GroupBox32.TabIndex = 317
        Me.GroupBox32.TabStop = False
        Me.GroupBox32.Text = "Proceso"
        Me.cbosincroaccion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbosincroaccion.FormattingEnabled = True
        Me.cbosincroaccion.Items.AddRange(New Object() {"Listar marcaciones", "Sincronizar registros con BD", "Corregir Id de un trabajador", "Generar archivo SAP", "Generar registros adicionales en archivo SAP", "Anular registros adicionales en archivo SAP", "Ordenar Id usuarios"})
        Me.cbosincroaccion.Location = New System.Drawing.Point(26, 19)
        Me.cbosincroaccion.Name = "cbosincroaccion"
        Me.cbosincroaccion.Size = New System.Drawing.Size(338, 21)
        Me.cbosincroaccion.TabIndex = 316
        Me.btnmarcartodos.BackColor = System.Drawing.Color.Wheat
        Me.btnmarcartodos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnmarcartodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnmarcartodos.Location = New System.Drawing.Point(420, 8)
        Me.btnmarcartodos.Name = "btnmarcartodos"
        Me.btnmarcartodos.Size = New System.Drawing.Size(124, 23)
        Me.btnmarcartodos.TabIndex = 236
        Me.btnmarcartodos.Text = "Marcar todos"
        Me.btnmarcartodos.UseVisualStyleBackColor = False
        Me.GroupBox30.Controls.Add(Me.Label77)
        Me.GroupBox30.Controls.Add(Me.Label78)
        Me.GroupBox30.Controls.Add(Me.Label76)
        Me.GroupBox30.Controls.Add(Me.chktrabsincro)
        Me.GroupBox30.Controls.Add(Me.cbosincrotrabl)
        Me.GroupBox30.Controls.Add(Me.Label75)
        Me.GroupBox30.Controls.Add(Me.dtpinisincro)
        Me.GroupBox30.Controls.Add(Me.dtpfinsincro)
        Me.GroupBox30.Controls.Add(Me.cbosincrotrab)
        Me.GroupBox30.Location = New System.Drawing.Point(10, 64)
        Me.GroupBox30.Name = "GroupBox30"
        Me.GroupBox30.Size = New System.Drawing.Size(401, 118)
        Me.GroupBox30.TabIndex = 235
        Me.GroupBox30.TabStop = False
        Me.GroupBox30.Text = "Filtros"
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(8, 92)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(90, 13)
        Me.Label77.TabIndex = 319
        Me.Label77.Text = "Trabajador lector:"
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(8, 59)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(79, 13)
        Me.Label78.TabIndex = 318
        Me.Label78.Text = "Trabajador BD:"
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(253, 25)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(15, 13)
        Me.Label76.TabIndex = 228
        Me.Label76.Text = "al"
        Me.chktrabsincro.AutoSize = True
        Me.chktrabsincro.Location = New System.Drawing.Point(122, 61)
        Me.chktrabsincro.Name = "chktrabsincro"
        Me.chktrabsincro.Size = New System.Drawing.Size(15, 14)
        Me.chktrabsincro.TabIndex = 317
        Me.chktrabsincro.UseVisualStyleBackColor = True
        Me.cbosincrotrabl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbosincrotrabl.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbosincrotrabl.FormattingEnabled = True
        Me.cbosincrotrabl.Location = New System.Drawing.Point(143, 89)
        Me.cbosincrotrabl.Name = "cbosincrotrabl"
        Me.cbosincrotrabl.Size = New System.Drawing.Size(236, 21)
        Me.cbosincrotrabl.TabIndex = 315
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(8, 25)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(87, 13)
        Me.Label75.TabIndex = 227
        Me.Label75.Text = "Rango de fecha:"
        Me.dtpinisincro.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpinisincro.Location = New System.Drawing.Point(143, 21)
        Me.dtpinisincro.Name = "dtpinisincro"
        Me.dtpinisincro.Size = New System.Drawing.Size(96, 20)
        Me.dtpinisincro.TabIndex = 225
        Me.dtpfinsincro.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfinsincro.Location = New System.Drawing.Point(283, 21)
        Me.dtpfinsincro.Name = "dtpfinsincro"
        Me.dtpfinsincro.Size = New System.Drawing.Size(96, 20)
        Me.dtpfinsincro.TabIndex = 226
        Me.cbosincrotrab.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbosincrotrab.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbosincrotrab.Enabled = False
        Me.cbosincrotrab.FormattingEnabled = True
        Me.cbosincrotrab.Location = New System.Drawing.Point(143, 56)
        Me.cbosincrotrab.Name = "cbosincrotrab"
        Me.cbosincrotrab.Size = New System.Drawing.Size(236, 21)
        Me.cbosincrotrab.TabIndex = 315
        Me.GroupBox29.Controls.Add(Me.Accion)
        Me.GroupBox29.Controls.Add(Me.btnlistarusu)
        Me.GroupBox29.Location = New System.Drawing.Point(9, 187)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Size = New System.Drawing.Size(402, 52)
        Me.GroupBox29.TabIndex = 234
        Me.GroupBox29.TabStop = False
        Me.GroupBox29.Text = "Accion"
        Me.Accion.BackColor = System.Drawing.Color.Wheat
        Me.Accion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Accion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accion.Location = New System.Drawing.Point(54, 18)
        Me.Accion.Name = "Accion"
        Me.Accion.Size = New System.Drawing.Size(75, 23)
        Me.Accion.TabIndex = 317
        Me.Accion.Text = "Ejecutar"
        Me.Accion.UseVisualStyleBackColor = False
        Me.btnlistarusu.BackColor = System.Drawing.Color.Wheat
        Me.btnlistarusu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlistarusu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnlistarusu.Location = New System.Drawing.Point(145, 18)
        Me.btnlistarusu.Name = "btnlistarusu"
        Me.btnlistarusu.Size = New System.Drawing.Size(124, 23)
        Me.btnlistarusu.TabIndex = 318
        Me.btnlistarusu.Text = "Listar trabajadores"
        Me.btnlistarusu.UseVisualStyleBackColor = False
        Me.btnlistarusu.Visible = False
        Me.chlstlector.CheckOnClick = True
        Me.chlstlector.FormattingEnabled = True
        Me.chlstlector.Location = New System.Drawing.Point(420, 36)
        Me.chlstlector.Name = "chlstlector"
        Me.chlstlector.Size = New System.Drawing.Size(124, 199)
        Me.chlstlector.TabIndex = 233
        Me.logueo.BackColor = System.Drawing.Color.Tan
        Me.logueo.Controls.Add(Me.GroupBox19)
        Me.logueo.Controls.Add(Me.GroupBox18)
        Me.logueo.Location = New System.Drawing.Point(4, 22)
        Me.logueo.Name = "logueo"
        Me.logueo.Padding = New System.Windows.Forms.Padding(3)
        Me.logueo.Size = New System.Drawing.Size(643, 246)
        Me.logueo.TabIndex = 1
        Me.logueo.Text = "Usuarios"
        Me.logueo.UseVisualStyleBackColor = True
        Me.GroupBox19.Controls.Add(Me.Label16)
        Me.GroupBox19.Controls.Add(Me.txtusu)
        Me.GroupBox19.Controls.Add(Me.Label27)
        Me.GroupBox19.Controls.Add(Me.txtpass)
        Me.GroupBox19.Controls.Add(Me.cbotipusuario)
        Me.GroupBox19.Controls.Add(Me.Label15)
        Me.GroupBox19.Location = New System.Drawing.Point(18, 16)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(384, 124)
        Me.GroupBox19.TabIndex = 309
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Registros de usuarios"
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(16, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(99, 13)
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "Nombre de usuario:"
        Me.txtusu.Location = New System.Drawing.Point(120, 19)
        Me.txtusu.MaxLength = 100
        Me.txtusu.Name = "txtusu"
        Me.txtusu.Size = New System.Drawing.Size(239, 20)
        Me.txtusu.TabIndex = 301
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Red
        Me.Label27.Location = New System.Drawing.Point(16, 84)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(57, 13)
        Me.Label27.TabIndex = 68
        Me.Label27.Text = "Privilegios:"
        Me.txtpass.Location = New System.Drawing.Point(120, 50)
        Me.txtpass.MaxLength = 14
        Me.txtpass.Name = "txtpass"
        Me.txtpass.Size = New System.Drawing.Size(239, 20)
        Me.txtpass.TabIndex = 302
        Me.cbotipusuario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbotipusuario.FormattingEnabled = True
        Me.cbotipusuario.Location = New System.Drawing.Point(120, 81)
        Me.cbotipusuario.Name = "cbotipusuario"
        Me.cbotipusuario.Size = New System.Drawing.Size(239, 21)
        Me.cbotipusuario.TabIndex = 303
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(16, 53)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(64, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Contraseña:"
        Me.GroupBox18.Controls.Add(Me.btnlstlogin)
        Me.GroupBox18.Controls.Add(Me.btnborrarlogin)
        Me.GroupBox18.Controls.Add(Me.btnguardarlogin)
        Me.GroupBox18.Controls.Add(Me.btnagrlogin)
        Me.GroupBox18.Location = New System.Drawing.Point(18, 146)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(384, 58)
        Me.GroupBox18.TabIndex = 308
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Accion"
        Me.btnlstlogin.BackColor = System.Drawing.Color.Wheat
        Me.btnlstlogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlstlogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnlstlogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnlstlogin.Location = New System.Drawing.Point(14, 21)
        Me.btnlstlogin.Name = "btnlstlogin"
        Me.btnlstlogin.Size = New System.Drawing.Size(84, 23)
        Me.btnlstlogin.TabIndex = 304
        Me.btnlstlogin.Text = "Listar"
        Me.btnlstlogin.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.btnlstlogin.UseVisualStyleBackColor = False
        Me.btnborrarlogin.BackColor = System.Drawing.Color.Wheat
        Me.btnborrarlogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrarlogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnborrarlogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnborrarlogin.Location = New System.Drawing.Point(194, 21)
        Me.btnborrarlogin.Name = "btnborrarlogin"
        Me.btnborrarlogin.Size = New System.Drawing.Size(84, 23)
        Me.btnborrarlogin.TabIndex = 306
        Me.btnborrarlogin.Text = "Borrar"
        Me.btnborrarlogin.UseVisualStyleBackColor = False
        Me.btnguardarlogin.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarlogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarlogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnguardarlogin.Location = New System.Drawing.Point(284, 21)
        Me.btnguardarlogin.Name = "btnguardarlogin"
        Me.btnguardarlogin.Size = New System.Drawing.Size(84, 23)
        Me.btnguardarlogin.TabIndex = 307
        Me.btnguardarlogin.Text = "Aplicar"
        Me.btnguardarlogin.UseVisualStyleBackColor = False
        Me.btnagrlogin.BackColor = System.Drawing.Color.Wheat
        Me.btnagrlogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagrlogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnagrlogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnagrlogin.Location = New System.Drawing.Point(104, 21)
        Me.btnagrlogin.Name = "btnagrlogin"
        Me.btnagrlogin.Size = New System.Drawing.Size(84, 23)
        Me.btnagrlogin.TabIndex = 305
        Me.btnagrlogin.Text = "Agregar"
        Me.btnagrlogin.UseVisualStyleBackColor = False
        Me.feriados.BackColor = System.Drawing.Color.Tan
        Me.feriados.Controls.Add(Me.GroupBox28)
        Me.feriados.Controls.Add(Me.GroupBox23)
        Me.feriados.Location = New System.Drawing.Point(4, 22)
        Me.feriados.Name = "feriados"
        Me.feriados.Padding = New System.Windows.Forms.Padding(3)
        Me.feriados.Size = New System.Drawing.Size(643, 246)
        Me.feriados.TabIndex = 14
        Me.feriados.Text = "Feriados"
        Me.feriados.UseVisualStyleBackColor = True
        Me.GroupBox28.Controls.Add(Me.Label66)
        Me.GroupBox28.Controls.Add(Me.Label67)
        Me.GroupBox28.Controls.Add(Me.DateTimePicker4)
        Me.GroupBox28.Controls.Add(Me.txtnombreferiado)
        Me.GroupBox28.Location = New System.Drawing.Point(18, 16)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Size = New System.Drawing.Size(493, 124)
        Me.GroupBox28.TabIndex = 408
        Me.GroupBox28.TabStop = False
        Me.GroupBox28.Text = "Registros de feriados"
        Me.Label66.AutoSize = True
        Me.Label66.ForeColor = System.Drawing.Color.Red
        Me.Label66.Location = New System.Drawing.Point(16, 22)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(40, 13)
        Me.Label66.TabIndex = 1
        Me.Label66.Text = "Fecha:"
        Me.Label67.AutoSize = True
        Me.Label67.ForeColor = System.Drawing.Color.Red
        Me.Label67.Location = New System.Drawing.Point(16, 53)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(66, 13)
        Me.Label67.TabIndex = 3
        Me.Label67.Text = "Descripción:"
        Me.DateTimePicker4.Location = New System.Drawing.Point(120, 19)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(239, 20)
        Me.DateTimePicker4.TabIndex = 0
        Me.txtnombreferiado.Location = New System.Drawing.Point(120, 50)
        Me.txtnombreferiado.MaxLength = 100
        Me.txtnombreferiado.Name = "txtnombreferiado"
        Me.txtnombreferiado.Size = New System.Drawing.Size(239, 20)
        Me.txtnombreferiado.TabIndex = 2
        Me.GroupBox23.Controls.Add(Me.btnguardarferiado)
        Me.GroupBox23.Controls.Add(Me.btnlistarferiado)
        Me.GroupBox23.Controls.Add(Me.btnborrarferiado)
        Me.GroupBox23.Controls.Add(Me.btnagferiado)
        Me.GroupBox23.Location = New System.Drawing.Point(18, 146)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(493, 58)
        Me.GroupBox23.TabIndex = 310
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "Accion"
        Me.btnguardarferiado.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarferiado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarferiado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnguardarferiado.Location = New System.Drawing.Point(284, 21)
        Me.btnguardarferiado.Name = "btnguardarferiado"
        Me.btnguardarferiado.Size = New System.Drawing.Size(84, 23)
        Me.btnguardarferiado.TabIndex = 4
        Me.btnguardarferiado.Text = "Aplicar"
        Me.btnguardarferiado.UseVisualStyleBackColor = False
        Me.btnlistarferiado.BackColor = System.Drawing.Color.Wheat
        Me.btnlistarferiado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlistarferiado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnlistarferiado.Location = New System.Drawing.Point(14, 21)
        Me.btnlistarferiado.Name = "btnlistarferiado"
        Me.btnlistarferiado.Size = New System.Drawing.Size(84, 23)
        Me.btnlistarferiado.TabIndex = 4
        Me.btnlistarferiado.Text = "Listar"
        Me.btnlistarferiado.UseVisualStyleBackColor = False
        Me.btnborrarferiado.BackColor = System.Drawing.Color.Wheat
        Me.btnborrarferiado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrarferiado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnborrarferiado.Location = New System.Drawing.Point(194, 21)
        Me.btnborrarferiado.Name = "btnborrarferiado"
        Me.btnborrarferiado.Size = New System.Drawing.Size(84, 23)
        Me.btnborrarferiado.TabIndex = 4
        Me.btnborrarferiado.Text = "Borrar"
        Me.btnborrarferiado.UseVisualStyleBackColor = False
        Me.btnagferiado.BackColor = System.Drawing.Color.Wheat
        Me.btnagferiado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagferiado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnagferiado.Location = New System.Drawing.Point(104, 21)
        Me.btnagferiado.Name = "btnagferiado"
        Me.btnagferiado.Size = New System.Drawing.Size(84, 23)
        Me.btnagferiado.TabIndex = 4
        Me.btnagferiado.Text = "Agregar"
        Me.btnagferiado.UseVisualStyleBackColor = False
        Me.cargo.BackColor = System.Drawing.Color.Tan
        Me.cargo.Controls.Add(Me.GroupBox33)
        Me.cargo.Controls.Add(Me.GroupBox34)
        Me.cargo.Location = New System.Drawing.Point(4, 22)
        Me.cargo.Name = "cargo"
        Me.cargo.Size = New System.Drawing.Size(643, 246)
        Me.cargo.TabIndex = 18
        Me.cargo.Text = "Cargos"
        Me.cargo.UseVisualStyleBackColor = True
        Me.GroupBox33.Controls.Add(Me.Label81)
        Me.GroupBox33.Controls.Add(Me.txtnomcargo)
        Me.GroupBox33.Location = New System.Drawing.Point(18, 16)
        Me.GroupBox33.Name = "GroupBox33"
        Me.GroupBox33.Size = New System.Drawing.Size(384, 124)
        Me.GroupBox33.TabIndex = 409
        Me.GroupBox33.TabStop = False
        Me.GroupBox33.Text = "Registros de cargos"
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.Red
        Me.Label81.Location = New System.Drawing.Point(16, 22)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(94, 13)
        Me.Label81.TabIndex = 25
        Me.Label81.Text = "Nombre del cargo:"
        Me.txtnomcargo.Location = New System.Drawing.Point(120, 19)
        Me.txtnomcargo.MaxLength = 100
        Me.txtnomcargo.Name = "txtnomcargo"
        Me.txtnomcargo.Size = New System.Drawing.Size(239, 20)
        Me.txtnomcargo.TabIndex = 401
        Me.GroupBox34.Controls.Add(Me.btnlstcargo)
        Me.GroupBox34.Controls.Add(Me.btnguardarcargo)
        Me.GroupBox34.Controls.Add(Me.btnagregarcargo)
        Me.GroupBox34.Controls.Add(Me.btnborrarcargo)
        Me.GroupBox34.Location = New System.Drawing.Point(18, 146)
        Me.GroupBox34.Name = "GroupBox34"
        Me.GroupBox34.Size = New System.Drawing.Size(384, 58)
        Me.GroupBox34.TabIndex = 408
        Me.GroupBox34.TabStop = False
        Me.GroupBox34.Text = "Accion"
        Me.btnlstcargo.BackColor = System.Drawing.Color.Wheat
        Me.btnlstcargo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlstcargo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnlstcargo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnlstcargo.Location = New System.Drawing.Point(14, 21)
        Me.btnlstcargo.Name = "btnlstcargo"
        Me.btnlstcargo.Size = New System.Drawing.Size(84, 23)
        Me.btnlstcargo.TabIndex = 402
        Me.btnlstcargo.Text = "Listar"
        Me.btnlstcargo.UseVisualStyleBackColor = False
        Me.btnguardarcargo.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarcargo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarcargo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)

    End Sub

End Class
