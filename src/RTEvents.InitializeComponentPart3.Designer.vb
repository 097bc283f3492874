Imports System.Data.OleDb
Imports zkemkeeper
Imports System.Math
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Imaging
Imports System.Data.SqlClient


Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        '
        'btnguardarcargo
        '
        Me.btnguardarcargo.Location = New System.Drawing.Point(284, 21)
        Me.btnguardarcargo.Name = "btnguardarcargo"
        Me.btnguardarcargo.Size = New System.Drawing.Size(84, 23)
        Me.btnguardarcargo.TabIndex = 405
        Me.btnguardarcargo.Text = "Aplicar"
        Me.btnguardarcargo.UseVisualStyleBackColor = False
        '
        'btnagregarcargo
        '
        Me.btnagregarcargo.BackColor = System.Drawing.Color.Wheat
        Me.btnagregarcargo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagregarcargo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnagregarcargo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnagregarcargo.Location = New System.Drawing.Point(104, 21)
        Me.btnagregarcargo.Name = "btnagregarcargo"
        Me.btnagregarcargo.Size = New System.Drawing.Size(84, 23)
        Me.btnagregarcargo.TabIndex = 403
        Me.btnagregarcargo.Text = "Agregar"
        Me.btnagregarcargo.UseVisualStyleBackColor = False
        '
        'btnborrarcargo
        '
        Me.btnborrarcargo.BackColor = System.Drawing.Color.Wheat
        Me.btnborrarcargo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrarcargo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnborrarcargo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnborrarcargo.Location = New System.Drawing.Point(194, 21)
        Me.btnborrarcargo.Name = "btnborrarcargo"
        Me.btnborrarcargo.Size = New System.Drawing.Size(84, 23)
        Me.btnborrarcargo.TabIndex = 404
        Me.btnborrarcargo.Text = "Borrar"
        Me.btnborrarcargo.UseVisualStyleBackColor = False
        '
        'areas
        '
        Me.areas.BackColor = System.Drawing.Color.Tan
        Me.areas.Controls.Add(Me.GroupBox25)
        Me.areas.Controls.Add(Me.GroupBox20)
        Me.areas.Location = New System.Drawing.Point(4, 22)
        Me.areas.Name = "areas"
        Me.areas.Padding = New System.Windows.Forms.Padding(3)
        Me.areas.Size = New System.Drawing.Size(643, 246)
        Me.areas.TabIndex = 4
        Me.areas.Text = "Areas"
        Me.areas.UseVisualStyleBackColor = True
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.Label20)
        Me.GroupBox25.Controls.Add(Me.txtnomarea)
        Me.GroupBox25.Location = New System.Drawing.Point(18, 16)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(384, 124)
        Me.GroupBox25.TabIndex = 407
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "Registros de areas"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(16, 22)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(86, 13)
        Me.Label20.TabIndex = 25
        Me.Label20.Text = "Nombre de area:"
        '
        'txtnomarea
        '
        Me.txtnomarea.Location = New System.Drawing.Point(120, 19)
        Me.txtnomarea.MaxLength = 100
        Me.txtnomarea.Name = "txtnomarea"
        Me.txtnomarea.Size = New System.Drawing.Size(239, 20)
        Me.txtnomarea.TabIndex = 401
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.btnlstarea)
        Me.GroupBox20.Controls.Add(Me.btnguardarar)
        Me.GroupBox20.Controls.Add(Me.btnagrarea)
        Me.GroupBox20.Controls.Add(Me.btnborrararea)
        Me.GroupBox20.Location = New System.Drawing.Point(18, 146)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(384, 58)
        Me.GroupBox20.TabIndex = 406
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Accion"
        '
        'btnlstarea
        '
        Me.btnlstarea.BackColor = System.Drawing.Color.Wheat
        Me.btnlstarea.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlstarea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnlstarea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnlstarea.Location = New System.Drawing.Point(14, 21)
        Me.btnlstarea.Name = "btnlstarea"
        Me.btnlstarea.Size = New System.Drawing.Size(84, 23)
        Me.btnlstarea.TabIndex = 402
        Me.btnlstarea.Text = "Listar"
        Me.btnlstarea.UseVisualStyleBackColor = False
        '
        'btnguardarar
        '
        Me.btnguardarar.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnguardarar.Location = New System.Drawing.Point(284, 21)
        Me.btnguardarar.Name = "btnguardarar"
        Me.btnguardarar.Size = New System.Drawing.Size(84, 23)
        Me.btnguardarar.TabIndex = 405
        Me.btnguardarar.Text = "Aplicar Cambios"
        Me.btnguardarar.UseVisualStyleBackColor = False
        '
        'btnagrarea
        '
        Me.btnagrarea.BackColor = System.Drawing.Color.Wheat
        Me.btnagrarea.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagrarea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnagrarea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnagrarea.Location = New System.Drawing.Point(104, 21)
        Me.btnagrarea.Name = "btnagrarea"
        Me.btnagrarea.Size = New System.Drawing.Size(84, 23)
        Me.btnagrarea.TabIndex = 403
        Me.btnagrarea.Text = "Agregar"
        Me.btnagrarea.UseVisualStyleBackColor = False
        '
        'btnborrararea
        '
        Me.btnborrararea.BackColor = System.Drawing.Color.Wheat
        Me.btnborrararea.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrararea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnborrararea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnborrararea.Location = New System.Drawing.Point(194, 21)
        Me.btnborrararea.Name = "btnborrararea"
        Me.btnborrararea.Size = New System.Drawing.Size(84, 23)
        Me.btnborrararea.TabIndex = 404
        Me.btnborrararea.Text = "Borrar"
        Me.btnborrararea.UseVisualStyleBackColor = False
        '
        'sedes
        '
        Me.sedes.BackColor = System.Drawing.Color.Tan
        Me.sedes.Controls.Add(Me.btnallcheck2)
        Me.sedes.Controls.Add(Me.chelstmarcadores2)
        Me.sedes.Controls.Add(Me.GroupBox26)
        Me.sedes.Controls.Add(Me.GroupBox21)
        Me.sedes.Location = New System.Drawing.Point(4, 22)
        Me.sedes.Name = "sedes"
        Me.sedes.Padding = New System.Windows.Forms.Padding(3)
        Me.sedes.Size = New System.Drawing.Size(643, 246)
        Me.sedes.TabIndex = 12
        Me.sedes.Text = "Sedes"
        Me.sedes.UseVisualStyleBackColor = True
        '
        'btnallcheck2
        '
        Me.btnallcheck2.BackColor = System.Drawing.Color.Wheat
        Me.btnallcheck2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnallcheck2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnallcheck2.Location = New System.Drawing.Point(518, 12)
        Me.btnallcheck2.Name = "btnallcheck2"
        Me.btnallcheck2.Size = New System.Drawing.Size(117, 23)
        Me.btnallcheck2.TabIndex = 508
        Me.btnallcheck2.Text = "Marcar todos"
        Me.btnallcheck2.UseVisualStyleBackColor = False
        '
        'chelstmarcadores2
        '
        Me.chelstmarcadores2.CheckOnClick = True
        Me.chelstmarcadores2.FormattingEnabled = True
        Me.chelstmarcadores2.Location = New System.Drawing.Point(517, 44)
        Me.chelstmarcadores2.Name = "chelstmarcadores2"
        Me.chelstmarcadores2.Size = New System.Drawing.Size(124, 199)
        Me.chelstmarcadores2.TabIndex = 509
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.Label56)
        Me.GroupBox26.Controls.Add(Me.txtagsede)
        Me.GroupBox26.Location = New System.Drawing.Point(18, 16)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(384, 124)
        Me.GroupBox26.TabIndex = 507
        Me.GroupBox26.TabStop = False
        Me.GroupBox26.Text = "Registros de sedes"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Red
        Me.Label56.Location = New System.Drawing.Point(16, 22)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(88, 13)
        Me.Label56.TabIndex = 25
        Me.Label56.Text = "Nombre de sede:"
        '
        'txtagsede
        '
        Me.txtagsede.Location = New System.Drawing.Point(120, 19)
        Me.txtagsede.MaxLength = 100
        Me.txtagsede.Name = "txtagsede"
        Me.txtagsede.Size = New System.Drawing.Size(239, 20)
        Me.txtagsede.TabIndex = 501
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.btnlistarsedes)
        Me.GroupBox21.Controls.Add(Me.btnguardarsedes)
        Me.GroupBox21.Controls.Add(Me.btnagsedes)
        Me.GroupBox21.Controls.Add(Me.btnborrarsedes)
        Me.GroupBox21.Location = New System.Drawing.Point(18, 146)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(384, 58)
        Me.GroupBox21.TabIndex = 506
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Accion"
        '
        'btnlistarsedes
        '
        Me.btnlistarsedes.BackColor = System.Drawing.Color.Wheat
        Me.btnlistarsedes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlistarsedes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnlistarsedes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnlistarsedes.Location = New System.Drawing.Point(14, 21)
        Me.btnlistarsedes.Name = "btnlistarsedes"
        Me.btnlistarsedes.Size = New System.Drawing.Size(84, 23)
        Me.btnlistarsedes.TabIndex = 502
        Me.btnlistarsedes.Text = "Listar"
        Me.btnlistarsedes.UseVisualStyleBackColor = False
        '
        'btnguardarsedes
        '
        Me.btnguardarsedes.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarsedes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarsedes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnguardarsedes.Location = New System.Drawing.Point(284, 21)
        Me.btnguardarsedes.Name = "btnguardarsedes"
        Me.btnguardarsedes.Size = New System.Drawing.Size(84, 23)
        Me.btnguardarsedes.TabIndex = 505
        Me.btnguardarsedes.Text = "Aplicar"
        Me.btnguardarsedes.UseVisualStyleBackColor = False
        '
        'btnagsedes
        '
        Me.btnagsedes.BackColor = System.Drawing.Color.Wheat
        Me.btnagsedes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagsedes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnagsedes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnagsedes.Location = New System.Drawing.Point(104, 21)
        Me.btnagsedes.Name = "btnagsedes"
        Me.btnagsedes.Size = New System.Drawing.Size(84, 23)
        Me.btnagsedes.TabIndex = 503
        Me.btnagsedes.Text = "Agregar"
        Me.btnagsedes.UseVisualStyleBackColor = False
        '
        'btnborrarsedes
        '
        Me.btnborrarsedes.BackColor = System.Drawing.Color.Wheat
        Me.btnborrarsedes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrarsedes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnborrarsedes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnborrarsedes.Location = New System.Drawing.Point(194, 21)
        Me.btnborrarsedes.Name = "btnborrarsedes"
        Me.btnborrarsedes.Size = New System.Drawing.Size(84, 23)
        Me.btnborrarsedes.TabIndex = 504
        Me.btnborrarsedes.Text = "Borrar"
        Me.btnborrarsedes.UseVisualStyleBackColor = False
        '
        'empresas
        '
        Me.empresas.BackColor = System.Drawing.Color.Tan
        Me.empresas.Controls.Add(Me.GroupBox27)
        Me.empresas.Controls.Add(Me.GroupBox22)
        Me.empresas.Location = New System.Drawing.Point(4, 22)
        Me.empresas.Name = "empresas"
        Me.empresas.Padding = New System.Windows.Forms.Padding(3)
        Me.empresas.Size = New System.Drawing.Size(643, 246)
        Me.empresas.TabIndex = 2
        Me.empresas.Text = "Empresas"
        Me.empresas.UseVisualStyleBackColor = True
        '
        'GroupBox27
        '
        Me.GroupBox27.Controls.Add(Me.chkremype)
        Me.GroupBox27.Controls.Add(Me.Label39)
        Me.GroupBox27.Controls.Add(Me.cboregimentrib)
        Me.GroupBox27.Controls.Add(Me.lblruta)
        Me.GroupBox27.Controls.Add(Me.btnlogoempresa)
        Me.GroupBox27.Controls.Add(Me.Label23)
        Me.GroupBox27.Controls.Add(Me.Label48)
        Me.GroupBox27.Controls.Add(Me.Label22)
        Me.GroupBox27.Controls.Add(Me.txtrucemp)
        Me.GroupBox27.Controls.Add(Me.txtnomemp)
        Me.GroupBox27.Location = New System.Drawing.Point(18, 16)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(624, 150)
        Me.GroupBox27.TabIndex = 608
        Me.GroupBox27.TabStop = False
        Me.GroupBox27.Text = "Registros de empresas"
        '
        'chkremype
        '
        Me.chkremype.AutoSize = True
        Me.chkremype.Enabled = False
        Me.chkremype.Location = New System.Drawing.Point(120, 98)
        Me.chkremype.Name = "chkremype"
        Me.chkremype.Size = New System.Drawing.Size(15, 14)
        Me.chkremype.TabIndex = 607
        Me.chkremype.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.ForeColor = System.Drawing.Color.Red
        Me.Label39.Location = New System.Drawing.Point(11, 98)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(49, 13)
        Me.Label39.TabIndex = 606
        Me.Label39.Text = "Remype:"
        '
        'cboregimentrib
        '
        Me.cboregimentrib.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboregimentrib.FormattingEnabled = True
        Me.cboregimentrib.Location = New System.Drawing.Point(120, 69)
        Me.cboregimentrib.Name = "cboregimentrib"
        Me.cboregimentrib.Size = New System.Drawing.Size(239, 21)
        Me.cboregimentrib.TabIndex = 605
        '
        'lblruta
        '
        Me.lblruta.AutoSize = True
        Me.lblruta.Location = New System.Drawing.Point(122, 126)
        Me.lblruta.Name = "lblruta"
        Me.lblruta.Size = New System.Drawing.Size(0, 13)
        Me.lblruta.TabIndex = 604
        '
        'btnlogoempresa
        '
        Me.btnlogoempresa.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnlogoempresa.FlatAppearance.BorderSize = 0
        Me.btnlogoempresa.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnlogoempresa.Location = New System.Drawing.Point(15, 122)
        Me.btnlogoempresa.Name = "btnlogoempresa"
        Me.btnlogoempresa.Size = New System.Drawing.Size(98, 20)
        Me.btnlogoempresa.TabIndex = 603
        Me.btnlogoempresa.Text = "Logo (150x200)"
        Me.btnlogoempresa.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(11, 21)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(73, 13)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Razon Social:"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.ForeColor = System.Drawing.Color.Red
        Me.Label48.Location = New System.Drawing.Point(11, 72)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(99, 13)
        Me.Label48.TabIndex = 7
        Me.Label48.Text = "Regimen Tributario:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(11, 46)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(33, 13)
        Me.Label22.TabIndex = 7
        Me.Label22.Text = "RUC:"
        '
        'txtrucemp
        '
        Me.txtrucemp.Location = New System.Drawing.Point(120, 43)
        Me.txtrucemp.MaxLength = 11
        Me.txtrucemp.Name = "txtrucemp"
        Me.txtrucemp.Size = New System.Drawing.Size(239, 20)
        Me.txtrucemp.TabIndex = 602
        '
        'txtnomemp
        '
        Me.txtnomemp.Location = New System.Drawing.Point(120, 18)
        Me.txtnomemp.MaxLength = 100
        Me.txtnomemp.Name = "txtnomemp"
        Me.txtnomemp.Size = New System.Drawing.Size(239, 20)
        Me.txtnomemp.TabIndex = 601
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.btnlstemp)
        Me.GroupBox22.Controls.Add(Me.btnguardaremp)
        Me.GroupBox22.Controls.Add(Me.btncrearemp)
        Me.GroupBox22.Controls.Add(Me.btnborraremp)
        Me.GroupBox22.Location = New System.Drawing.Point(18, 172)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(624, 58)
        Me.GroupBox22.TabIndex = 607
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "Accion"
        '
        'btnlstemp
        '
        Me.btnlstemp.BackColor = System.Drawing.Color.Wheat
        Me.btnlstemp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlstemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnlstemp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnlstemp.Location = New System.Drawing.Point(14, 21)
        Me.btnlstemp.Name = "btnlstemp"
        Me.btnlstemp.Size = New System.Drawing.Size(84, 23)
        Me.btnlstemp.TabIndex = 603
        Me.btnlstemp.Text = "Listar"
        Me.btnlstemp.UseVisualStyleBackColor = False
        '
        'btnguardaremp
        '
        Me.btnguardaremp.BackColor = System.Drawing.Color.Wheat
        Me.btnguardaremp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardaremp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnguardaremp.Location = New System.Drawing.Point(284, 21)
        Me.btnguardaremp.Name = "btnguardaremp"
        Me.btnguardaremp.Size = New System.Drawing.Size(84, 23)
        Me.btnguardaremp.TabIndex = 606
        Me.btnguardaremp.Text = "Aplicar"
        Me.btnguardaremp.UseVisualStyleBackColor = False
        '
        'btncrearemp
        '
        Me.btncrearemp.BackColor = System.Drawing.Color.Wheat
        Me.btncrearemp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btncrearemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncrearemp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btncrearemp.Location = New System.Drawing.Point(104, 21)
        Me.btncrearemp.Name = "btncrearemp"
        Me.btncrearemp.Size = New System.Drawing.Size(84, 23)
        Me.btncrearemp.TabIndex = 604
        Me.btncrearemp.Text = "Agregar"
        Me.btncrearemp.UseVisualStyleBackColor = False
        '
        'btnborraremp
        '
        Me.btnborraremp.BackColor = System.Drawing.Color.Wheat
        Me.btnborraremp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborraremp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnborraremp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnborraremp.Location = New System.Drawing.Point(194, 21)
        Me.btnborraremp.Name = "btnborraremp"
        Me.btnborraremp.Size = New System.Drawing.Size(84, 23)
        Me.btnborraremp.TabIndex = 605
        Me.btnborraremp.Text = "Borrar"
        Me.btnborraremp.UseVisualStyleBackColor = False
        '
        'jornadas
        '
        Me.jornadas.BackColor = System.Drawing.Color.Tan
        Me.jornadas.Controls.Add(Me.GroupBox6)
        Me.jornadas.Controls.Add(Me.GroupBox15)
        Me.jornadas.Controls.Add(Me.GroupBox3)
        Me.jornadas.Location = New System.Drawing.Point(4, 22)
        Me.jornadas.Name = "jornadas"
        Me.jornadas.Padding = New System.Windows.Forms.Padding(3)
        Me.jornadas.Size = New System.Drawing.Size(643, 246)
        Me.jornadas.TabIndex = 8
        Me.jornadas.Text = "Jornadas"
        Me.jornadas.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnlimittardanza)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox6.Controls.Add(Me.Label44)
        Me.GroupBox6.Controls.Add(Me.btnsaveconfjor)
        Me.GroupBox6.Controls.Add(Me.Label30)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox6.Location = New System.Drawing.Point(2, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(551, 46)
        Me.GroupBox6.TabIndex = 717
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Configuracion"
        '
        'btnlimittardanza
        '
        Me.btnlimittardanza.BackColor = System.Drawing.Color.Wheat
        Me.btnlimittardanza.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlimittardanza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnlimittardanza.Location = New System.Drawing.Point(469, 14)
        Me.btnlimittardanza.Name = "btnlimittardanza"
        Me.btnlimittardanza.Size = New System.Drawing.Size(75, 23)
        Me.btnlimittardanza.TabIndex = 8
        Me.btnlimittardanza.Text = "Guardar"
        Me.btnlimittardanza.UseVisualStyleBackColor = False
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(396, 17)
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(67, 20)
        Me.NumericUpDown2.TabIndex = 7
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(297, 14)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(92, 26)
        Me.Label44.TabIndex = 6
        Me.Label44.Text = "Baul de tardanzas en minutos"
        '
        'btnsaveconfjor
        '
        Me.btnsaveconfjor.BackColor = System.Drawing.Color.Wheat
        Me.btnsaveconfjor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsaveconfjor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsaveconfjor.Location = New System.Drawing.Point(179, 16)
        Me.btnsaveconfjor.Name = "btnsaveconfjor"
        Me.btnsaveconfjor.Size = New System.Drawing.Size(75, 23)
        Me.btnsaveconfjor.TabIndex = 2
        Me.btnsaveconfjor.Text = "Guardar"
        Me.btnsaveconfjor.UseVisualStyleBackColor = False
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(9, 17)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(92, 26)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "Segundos entre marcaciones:"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(107, 19)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(66, 20)
        Me.NumericUpDown1.TabIndex = 0
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Panel1)
        Me.GroupBox15.Controls.Add(Me.btncolor)
        Me.GroupBox15.Controls.Add(Me.chkautobreak)
        Me.GroupBox15.Controls.Add(Me.Label69)
        Me.GroupBox15.Controls.Add(Me.Label79)
        Me.GroupBox15.Controls.Add(Me.Label5)
        Me.GroupBox15.Controls.Add(Me.cbointervalo)
        Me.GroupBox15.Controls.Add(Me.cbonomjornada)
        Me.GroupBox15.Controls.Add(Me.btnborrarjornada)
        Me.GroupBox15.Controls.Add(Me.btnagjornada)
        Me.GroupBox15.Location = New System.Drawing.Point(2, 62)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(551, 67)
        Me.GroupBox15.TabIndex = 716
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Nueva Jornada"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(359, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(50, 21)
        Me.Panel1.TabIndex = 726
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(7, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(37, 15)
        Me.Panel2.TabIndex = 211
        '
        'btncolor
        '
        Me.btncolor.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btncolor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btncolor.Location = New System.Drawing.Point(408, 34)
        Me.btncolor.Margin = New System.Windows.Forms.Padding(0)
        Me.btncolor.Name = "btncolor"
        Me.btncolor.Size = New System.Drawing.Size(21, 21)
        Me.btncolor.TabIndex = 725
        Me.btncolor.Text = "..."
        Me.btncolor.UseVisualStyleBackColor = True
        '
        'chkautobreak
        '
        Me.chkautobreak.AutoSize = True
        Me.chkautobreak.Location = New System.Drawing.Point(241, 36)
        Me.chkautobreak.Name = "chkautobreak"
        Me.chkautobreak.Size = New System.Drawing.Size(75, 17)
        Me.chkautobreak.TabIndex = 722
        Me.chkautobreak.Text = "Autobreak"
        Me.chkautobreak.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.ForeColor = System.Drawing.Color.Red
        Me.Label69.Location = New System.Drawing.Point(6, 18)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(45, 13)
        Me.Label69.TabIndex = 720
        Me.Label69.Text = "Jornada"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.ForeColor = System.Drawing.Color.Red
        Me.Label79.Location = New System.Drawing.Point(363, 18)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(31, 13)
        Me.Label79.TabIndex = 719
        Me.Label79.Text = "Color"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(153, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 719
        Me.Label5.Text = "Frecuencia"
        '
        'cbointervalo
        '
        Me.cbointervalo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbointervalo.FormattingEnabled = True
        Me.cbointervalo.Items.AddRange(New Object() {"Diaria", "Amanecida"})
        Me.cbointervalo.Location = New System.Drawing.Point(149, 34)
        Me.cbointervalo.Name = "cbointervalo"
        Me.cbointervalo.Size = New System.Drawing.Size(86, 21)
        Me.cbointervalo.TabIndex = 715
        '
        'cbonomjornada
        '
        Me.cbonomjornada.FormattingEnabled = True
        Me.cbonomjornada.Location = New System.Drawing.Point(6, 34)
        Me.cbonomjornada.MaxLength = 100
        Me.cbonomjornada.Name = "cbonomjornada"
        Me.cbonomjornada.Size = New System.Drawing.Size(141, 21)
        Me.cbonomjornada.TabIndex = 701
        '
        'btnborrarjornada
        '
        Me.btnborrarjornada.BackColor = System.Drawing.Color.Wheat
        Me.btnborrarjornada.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrarjornada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnborrarjornada.Location = New System.Drawing.Point(492, 32)
        Me.btnborrarjornada.Name = "btnborrarjornada"
        Me.btnborrarjornada.Size = New System.Drawing.Size(54, 23)
        Me.btnborrarjornada.TabIndex = 703
        Me.btnborrarjornada.Text = "Borrar"
        Me.btnborrarjornada.UseVisualStyleBackColor = False
        '
        'btnagjornada
        '
        Me.btnagjornada.BackColor = System.Drawing.Color.Wheat
        Me.btnagjornada.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagjornada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnagjornada.Location = New System.Drawing.Point(432, 32)
        Me.btnagjornada.Name = "btnagjornada"
        Me.btnagjornada.Size = New System.Drawing.Size(54, 23)
        Me.btnagjornada.TabIndex = 702
        Me.btnagjornada.Text = "Agregar"
        Me.btnagjornada.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label72)
        Me.GroupBox3.Controls.Add(Me.Label71)
        Me.GroupBox3.Controls.Add(Me.chksigdia)
        Me.GroupBox3.Controls.Add(Me.btnGuardaTiempo)
        Me.GroupBox3.Controls.Add(Me.Label57)
        Me.GroupBox3.Controls.Add(Me.btnborrartiempo)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.btnlstjornada)
        Me.GroupBox3.Controls.Add(Me.NumAntes)
        Me.GroupBox3.Controls.Add(Me.NumDespues)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Numtolerancia)
        Me.GroupBox3.Controls.Add(Me.cbonomjornadadet)
        Me.GroupBox3.Controls.Add(Me.btnagrjordet)
        Me.GroupBox3.Controls.Add(Me.dtphorario)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Location = New System.Drawing.Point(2, 132)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(551, 108)
        Me.GroupBox3.TabIndex = 51
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Nuevo Horario"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.ForeColor = System.Drawing.Color.Red
        Me.Label72.Location = New System.Drawing.Point(150, 22)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(33, 13)
        Me.Label72.TabIndex = 722
        Me.Label72.Text = "Hora:"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.ForeColor = System.Drawing.Color.Red
        Me.Label71.Location = New System.Drawing.Point(14, 23)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(31, 13)
        Me.Label71.TabIndex = 721
        Me.Label71.Text = "Tipo:"
        '
        'chksigdia
        '
        Me.chksigdia.AutoSize = True
        Me.chksigdia.Location = New System.Drawing.Point(450, 21)
        Me.chksigdia.Name = "chksigdia"
        Me.chksigdia.Size = New System.Drawing.Size(63, 17)
        Me.chksigdia.TabIndex = 719
        Me.chksigdia.Text = "Sig. Dia"
        Me.chksigdia.UseVisualStyleBackColor = True
        '
        'btnGuardaTiempo
        '
        Me.btnGuardaTiempo.BackColor = System.Drawing.Color.Wheat
        Me.btnGuardaTiempo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGuardaTiempo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnGuardaTiempo.Location = New System.Drawing.Point(287, 70)
        Me.btnGuardaTiempo.Name = "btnGuardaTiempo"
        Me.btnGuardaTiempo.Size = New System.Drawing.Size(84, 23)
        Me.btnGuardaTiempo.TabIndex = 714
        Me.btnGuardaTiempo.Text = "Aplicar"
        Me.btnGuardaTiempo.UseVisualStyleBackColor = False
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(303, 22)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(60, 13)
        Me.Label57.TabIndex = 718
        Me.Label57.Text = "Tolerancia:"
        '
        'btnborrartiempo
        '
        Me.btnborrartiempo.BackColor = System.Drawing.Color.Wheat
        Me.btnborrartiempo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnborrartiempo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnborrartiempo.Location = New System.Drawing.Point(197, 70)
        Me.btnborrartiempo.Name = "btnborrartiempo"
        Me.btnborrartiempo.Size = New System.Drawing.Size(84, 23)
        Me.btnborrartiempo.TabIndex = 713
        Me.btnborrartiempo.Text = "Borrar"
        Me.btnborrartiempo.UseVisualStyleBackColor = False
        '
        'Label24
        '
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(14, 46)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(104, 21)
        Me.Label24.TabIndex = 717
        Me.Label24.Text = "Deteccion Minutos:"
        '
        'btnlstjornada
        '
        Me.btnlstjornada.BackColor = System.Drawing.Color.Wheat
        Me.btnlstjornada.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnlstjornada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnlstjornada.Location = New System.Drawing.Point(17, 70)
        Me.btnlstjornada.Name = "btnlstjornada"
        Me.btnlstjornada.Size = New System.Drawing.Size(84, 23)
        Me.btnlstjornada.TabIndex = 712
        Me.btnlstjornada.Text = "Listar"
        Me.btnlstjornada.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.btnlstjornada.UseVisualStyleBackColor = False
        '
        'NumAntes
        '
        Me.NumAntes.Location = New System.Drawing.Point(189, 39)
        Me.NumAntes.Maximum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.NumAntes.Minimum = New Decimal(New Integer() {240, 0, 0, -2147483648})
        Me.NumAntes.Name = "NumAntes"
        Me.NumAntes.Size = New System.Drawing.Size(65, 20)
        Me.NumAntes.TabIndex = 715
        Me.NumAntes.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'NumDespues
        '
        Me.NumDespues.Location = New System.Drawing.Point(369, 39)
        Me.NumDespues.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.NumDespues.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumDespues.Name = "NumDespues"
        Me.NumDespues.Size = New System.Drawing.Size(65, 20)
        Me.NumDespues.TabIndex = 716
        Me.NumDespues.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(146, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Antes:"
        '
        'Numtolerancia
        '
        Me.Numtolerancia.Location = New System.Drawing.Point(369, 19)
        Me.Numtolerancia.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.Numtolerancia.Name = "Numtolerancia"
        Me.Numtolerancia.Size = New System.Drawing.Size(65, 20)
        Me.Numtolerancia.TabIndex = 712
        '
        'cbonomjornadadet
        '
        Me.cbonomjornadadet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbonomjornadadet.FormattingEnabled = True
        Me.cbonomjornadadet.Location = New System.Drawing.Point(45, 19)
        Me.cbonomjornadadet.Name = "cbonomjornadadet"
        Me.cbonomjornadadet.Size = New System.Drawing.Size(87, 21)
        Me.cbonomjornadadet.TabIndex = 704
        '
        'btnagrjordet
        '
        Me.btnagrjordet.BackColor = System.Drawing.Color.Wheat
        Me.btnagrjordet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnagrjordet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnagrjordet.Location = New System.Drawing.Point(107, 70)
        Me.btnagrjordet.Name = "btnagrjordet"
        Me.btnagrjordet.Size = New System.Drawing.Size(84, 23)
        Me.btnagrjordet.TabIndex = 711
        Me.btnagrjordet.Text = "Agregar"
        Me.btnagrjordet.UseVisualStyleBackColor = False
        '
        'dtphorario
        '
        Me.dtphorario.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtphorario.Location = New System.Drawing.Point(188, 19)
        Me.dtphorario.Name = "dtphorario"
        Me.dtphorario.ShowUpDown = True
        Me.dtphorario.Size = New System.Drawing.Size(100, 20)
        Me.dtphorario.TabIndex = 709
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(303, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Despues:"
        '
        'Horario
        '
        Me.Horario.BackColor = System.Drawing.Color.Tan
        Me.Horario.Controls.Add(Me.GroupBox17)
        Me.Horario.Controls.Add(Me.GroupBox16)
        Me.Horario.Location = New System.Drawing.Point(4, 22)
        Me.Horario.Name = "Horario"
        Me.Horario.Padding = New System.Windows.Forms.Padding(3)
        Me.Horario.Size = New System.Drawing.Size(643, 246)
        Me.Horario.TabIndex = 16
        Me.Horario.Text = "Asig/Jornada"
        Me.Horario.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.cbolsthors)
        Me.GroupBox17.Controls.Add(Me.btncopiarjor)
        Me.GroupBox17.Controls.Add(Me.btnHorario2)
        Me.GroupBox17.Controls.Add(Me.Label9)
        Me.GroupBox17.Controls.Add(Me.btnHorario)
        Me.GroupBox17.Controls.Add(Me.btnguardarhorario)
        Me.GroupBox17.Controls.Add(Me.btnguardarhorario2)
        Me.GroupBox17.Controls.Add(Me.cboasigjornada)
        Me.GroupBox17.Controls.Add(Me.btntregistros)
        Me.GroupBox17.Controls.Add(Me.btntfila)
        Me.GroupBox17.Controls.Add(Me.btntcolumn)
        Me.GroupBox17.Location = New System.Drawing.Point(18, 70)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(525, 170)
        Me.GroupBox17.TabIndex = 725
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Jornadas"
        '
        'cbolsthors
        '
        Me.cbolsthors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbolsthors.FormattingEnabled = True
        Me.cbolsthors.Location = New System.Drawing.Point(136, 68)
        Me.cbolsthors.Name = "cbolsthors"
        Me.cbolsthors.Size = New System.Drawing.Size(142, 21)
        Me.cbolsthors.TabIndex = 726
        '
        'btncopiarjor
        '
        Me.btncopiarjor.BackColor = System.Drawing.Color.Wheat
        Me.btncopiarjor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btncopiarjor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btncopiarjor.Location = New System.Drawing.Point(6, 66)
        Me.btncopiarjor.Name = "btncopiarjor"
        Me.btncopiarjor.Size = New System.Drawing.Size(121, 23)
        Me.btncopiarjor.TabIndex = 725
        Me.btncopiarjor.Text = "Copiar desde:"
        Me.btncopiarjor.UseVisualStyleBackColor = False
        '
        'btnHorario2
        '
        Me.btnHorario2.BackColor = System.Drawing.Color.Wheat
        Me.btnHorario2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHorario2.Location = New System.Drawing.Point(348, 123)
        Me.btnHorario2.Name = "btnHorario2"
        Me.btnHorario2.Size = New System.Drawing.Size(75, 23)
        Me.btnHorario2.TabIndex = 724
        Me.btnHorario2.Text = "Listar"
        Me.btnHorario2.UseVisualStyleBackColor = False
        Me.btnHorario2.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(4, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(98, 13)
        Me.Label9.TabIndex = 99
        Me.Label9.Text = "Seleccione jornada"
        '
        'btnHorario
        '
        Me.btnHorario.BackColor = System.Drawing.Color.Wheat
        Me.btnHorario.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHorario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnHorario.Location = New System.Drawing.Point(6, 123)
        Me.btnHorario.Name = "btnHorario"
        Me.btnHorario.Size = New System.Drawing.Size(84, 23)
        Me.btnHorario.TabIndex = 716
        Me.btnHorario.Text = "Listar"
        Me.btnHorario.UseVisualStyleBackColor = False
        '
        'btnguardarhorario
        '
        Me.btnguardarhorario.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarhorario.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarhorario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnguardarhorario.Location = New System.Drawing.Point(96, 123)
        Me.btnguardarhorario.Name = "btnguardarhorario"
        Me.btnguardarhorario.Size = New System.Drawing.Size(84, 23)
        Me.btnguardarhorario.TabIndex = 720
        Me.btnguardarhorario.Text = "Aplicar"
        Me.btnguardarhorario.UseVisualStyleBackColor = False
        '
        'btnguardarhorario2
        '
        Me.btnguardarhorario2.BackColor = System.Drawing.Color.Wheat
        Me.btnguardarhorario2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnguardarhorario2.Location = New System.Drawing.Point(429, 123)
        Me.btnguardarhorario2.Name = "btnguardarhorario2"
        Me.btnguardarhorario2.Size = New System.Drawing.Size(75, 23)
        Me.btnguardarhorario2.TabIndex = 723
        Me.btnguardarhorario2.Text = "Guardar"
        Me.btnguardarhorario2.UseVisualStyleBackColor = True
        Me.btnguardarhorario2.Visible = False
        '
        'cboasigjornada
        '
        Me.cboasigjornada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboasigjornada.FormattingEnabled = True
        Me.cboasigjornada.Location = New System.Drawing.Point(6, 41)
        Me.cboasigjornada.Name = "cboasigjornada"
        Me.cboasigjornada.Size = New System.Drawing.Size(121, 21)
        Me.cboasigjornada.TabIndex = 721
        '
        'btntregistros
        '
        Me.btntregistros.BackColor = System.Drawing.Color.Wheat
        Me.btntregistros.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btntregistros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btntregistros.Location = New System.Drawing.Point(376, 39)
        Me.btntregistros.Name = "btntregistros"
        Me.btntregistros.Size = New System.Drawing.Size(143, 23)
        Me.btntregistros.TabIndex = 722
        Me.btntregistros.Text = "A todos los registros"
        Me.btntregistros.UseVisualStyleBackColor = False
        '
        'btntfila
        '
        Me.btntfila.BackColor = System.Drawing.Color.Wheat
        Me.btntfila.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btntfila.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btntfila.Location = New System.Drawing.Point(136, 39)
        Me.btntfila.Name = "btntfila"
        Me.btntfila.Size = New System.Drawing.Size(98, 23)
        Me.btntfila.TabIndex = 722
        Me.btntfila.Text = "A toda la fila"
        Me.btntfila.UseVisualStyleBackColor = False
        '
        'btntcolumn
        '
        Me.btntcolumn.BackColor = System.Drawing.Color.Wheat
        Me.btntcolumn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btntcolumn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btntcolumn.Location = New System.Drawing.Point(240, 39)
        Me.btntcolumn.Name = "btntcolumn"
        Me.btntcolumn.Size = New System.Drawing.Size(130, 23)
        Me.btntcolumn.TabIndex = 722
        Me.btntcolumn.Text = "A toda la columna"
        Me.btntcolumn.UseVisualStyleBackColor = False
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Label74)
        Me.GroupBox16.Controls.Add(Me.Label73)
        Me.GroupBox16.Controls.Add(Me.cbomeshorario)
        Me.GroupBox16.Controls.Add(Me.txtaniohorartio)
        Me.GroupBox16.Location = New System.Drawing.Point(18, 8)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(525, 49)
        Me.GroupBox16.TabIndex = 724
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Periodo"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.ForeColor = System.Drawing.Color.Red
        Me.Label74.Location = New System.Drawing.Point(183, 23)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(29, 13)
        Me.Label74.TabIndex = 725
        Me.Label74.Text = "Año:"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.ForeColor = System.Drawing.Color.Red
        Me.Label73.Location = New System.Drawing.Point(3, 23)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(30, 13)
        Me.Label73.TabIndex = 724
        Me.Label73.Text = "Mes:"
        '
        'cbomeshorario
        '
        Me.cbomeshorario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbomeshorario.FormattingEnabled = True
        Me.cbomeshorario.Items.AddRange(New Object() {"Seleccione", "Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Setiembre", "Octubre", "Noviembre", "Diciembre", "Todos"})
        Me.cbomeshorario.Location = New System.Drawing.Point(35, 19)
        Me.cbomeshorario.Name = "cbomeshorario"
        Me.cbomeshorario.Size = New System.Drawing.Size(128, 21)
        Me.cbomeshorario.TabIndex = 717
        '
        'txtaniohorartio
        '
        Me.txtaniohorartio.Location = New System.Drawing.Point(216, 19)
        Me.txtaniohorartio.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.txtaniohorartio.Minimum = New Decimal(New Integer() {1990, 0, 0, 0})
        Me.txtaniohorartio.Name = "txtaniohorartio"
        Me.txtaniohorartio.Size = New System.Drawing.Size(68, 20)
        Me.txtaniohorartio.TabIndex = 718
        Me.txtaniohorartio.Value = New Decimal(New Integer() {1990, 0, 0, 0})
        '
        'contratos
        '
        Me.contratos.BackColor = System.Drawing.Color.Tan
        Me.contratos.Controls.Add(Me.lblaporteonp)
        Me.contratos.Controls.Add(Me.txtaporteonp)
        Me.contratos.Controls.Add(Me.txtaporteeps)
        Me.contratos.Controls.Add(Me.txtaporteessalud)
        Me.contratos.Controls.Add(Me.txtdescripcontrato)
        Me.contratos.Controls.Add(Me.btncomision)
        Me.contratos.Controls.Add(Me.cboregpens)
        Me.contratos.Controls.Add(Me.cboeps)
        Me.contratos.Controls.Add(Me.cboregsalud)
        Me.contratos.Controls.Add(Me.btnguardarcontrato)
        Me.contratos.Controls.Add(Me.btnborrarcontrato)
        Me.contratos.Controls.Add(Me.btnagrcontrato)
        Me.contratos.Controls.Add(Me.btnlstcontrato)
        Me.contratos.Controls.Add(Me.cbotipplanilla)
    End Sub

End Class
