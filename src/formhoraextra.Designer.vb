<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formhoraextra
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formhoraextra))
        Me.dtphoraextra = New System.Windows.Forms.DateTimePicker
        Me.lblnvahora = New System.Windows.Forms.Label
        Me.btnguardar = New System.Windows.Forms.Button
        Me.btnhecancel = New System.Windows.Forms.Button
        Me.lblnombre = New System.Windows.Forms.Label
        Me.lblmarcacion = New System.Windows.Forms.Label
        Me.lblingreso = New System.Windows.Forms.Label
        Me.lblsalida = New System.Windows.Forms.Label
        Me.lblingresov = New System.Windows.Forms.Label
        Me.lblsalidav = New System.Windows.Forms.Label
        Me.lblnombrev = New System.Windows.Forms.Label
        Me.lblmarcacionv = New System.Windows.Forms.Label
        Me.cmbtipjornada = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblsegundos = New System.Windows.Forms.Label
        Me.lblingresov2 = New System.Windows.Forms.Label
        Me.lblsalidav2 = New System.Windows.Forms.Label
        Me.chkaddcomp = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.dtpfrelacion = New System.Windows.Forms.DateTimePicker
        Me.cbotipcompensacion = New System.Windows.Forms.ComboBox
        Me.dtpfincomp = New System.Windows.Forms.DateTimePicker
        Me.dtpiniciocomp = New System.Windows.Forms.DateTimePicker
        Me.txtdesccomp = New System.Windows.Forms.TextBox
        Me.dtpfechacomp = New System.Windows.Forms.DateTimePicker
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.lblfecharelacion = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.txtobservacion = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtphoraextra
        '
        Me.dtphoraextra.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtphoraextra.Location = New System.Drawing.Point(249, 94)
        Me.dtphoraextra.MaxDate = New Date(2050, 12, 31, 0, 0, 0, 0)
        Me.dtphoraextra.MinDate = New Date(1950, 1, 1, 0, 0, 0, 0)
        Me.dtphoraextra.Name = "dtphoraextra"
        Me.dtphoraextra.ShowUpDown = True
        Me.dtphoraextra.Size = New System.Drawing.Size(95, 20)
        Me.dtphoraextra.TabIndex = 0
        '
        'lblnvahora
        '
        Me.lblnvahora.AutoSize = True
        Me.lblnvahora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnvahora.Location = New System.Drawing.Point(8, 98)
        Me.lblnvahora.Name = "lblnvahora"
        Me.lblnvahora.Size = New System.Drawing.Size(83, 13)
        Me.lblnvahora.TabIndex = 1
        Me.lblnvahora.Text = "Definir Como:"
        '
        'btnguardar
        '
        Me.btnguardar.Location = New System.Drawing.Point(150, 180)
        Me.btnguardar.Name = "btnguardar"
        Me.btnguardar.Size = New System.Drawing.Size(75, 23)
        Me.btnguardar.TabIndex = 2
        Me.btnguardar.Text = "Guardar"
        Me.btnguardar.UseVisualStyleBackColor = True
        '
        'btnhecancel
        '
        Me.btnhecancel.Location = New System.Drawing.Point(260, 180)
        Me.btnhecancel.Name = "btnhecancel"
        Me.btnhecancel.Size = New System.Drawing.Size(75, 23)
        Me.btnhecancel.TabIndex = 3
        Me.btnhecancel.Text = "Cancelar"
        Me.btnhecancel.UseVisualStyleBackColor = True
        '
        'lblnombre
        '
        Me.lblnombre.AutoSize = True
        Me.lblnombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnombre.Location = New System.Drawing.Point(8, 7)
        Me.lblnombre.Name = "lblnombre"
        Me.lblnombre.Size = New System.Drawing.Size(76, 13)
        Me.lblnombre.TabIndex = 4
        Me.lblnombre.Text = "Trabajador: "
        '
        'lblmarcacion
        '
        Me.lblmarcacion.AutoSize = True
        Me.lblmarcacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmarcacion.Location = New System.Drawing.Point(8, 70)
        Me.lblmarcacion.Name = "lblmarcacion"
        Me.lblmarcacion.Size = New System.Drawing.Size(95, 13)
        Me.lblmarcacion.TabIndex = 5
        Me.lblmarcacion.Text = "Marcacion real:"
        '
        'lblingreso
        '
        Me.lblingreso.AutoSize = True
        Me.lblingreso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblingreso.Location = New System.Drawing.Point(8, 27)
        Me.lblingreso.Name = "lblingreso"
        Me.lblingreso.Size = New System.Drawing.Size(136, 13)
        Me.lblingreso.TabIndex = 6
        Me.lblingreso.Text = "Ingreso según Horario:"
        '
        'lblsalida
        '
        Me.lblsalida.AutoSize = True
        Me.lblsalida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsalida.Location = New System.Drawing.Point(8, 49)
        Me.lblsalida.Name = "lblsalida"
        Me.lblsalida.Size = New System.Drawing.Size(129, 13)
        Me.lblsalida.TabIndex = 7
        Me.lblsalida.Text = "Salida según Horario:"
        '
        'lblingresov
        '
        Me.lblingresov.AutoSize = True
        Me.lblingresov.Location = New System.Drawing.Point(150, 27)
        Me.lblingresov.Name = "lblingresov"
        Me.lblingresov.Size = New System.Drawing.Size(39, 13)
        Me.lblingresov.TabIndex = 8
        Me.lblingresov.Text = "Label1"
        '
        'lblsalidav
        '
        Me.lblsalidav.AutoSize = True
        Me.lblsalidav.Location = New System.Drawing.Point(150, 49)
        Me.lblsalidav.Name = "lblsalidav"
        Me.lblsalidav.Size = New System.Drawing.Size(39, 13)
        Me.lblsalidav.TabIndex = 8
        Me.lblsalidav.Text = "Label1"
        '
        'lblnombrev
        '
        Me.lblnombrev.AutoSize = True
        Me.lblnombrev.Location = New System.Drawing.Point(150, 7)
        Me.lblnombrev.Name = "lblnombrev"
        Me.lblnombrev.Size = New System.Drawing.Size(39, 13)
        Me.lblnombrev.TabIndex = 8
        Me.lblnombrev.Text = "Label1"
        '
        'lblmarcacionv
        '
        Me.lblmarcacionv.AutoSize = True
        Me.lblmarcacionv.Location = New System.Drawing.Point(150, 70)
        Me.lblmarcacionv.Name = "lblmarcacionv"
        Me.lblmarcacionv.Size = New System.Drawing.Size(39, 13)
        Me.lblmarcacionv.TabIndex = 8
        Me.lblmarcacionv.Text = "Label1"
        '
        'cmbtipjornada
        '
        Me.cmbtipjornada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtipjornada.FormattingEnabled = True
        Me.cmbtipjornada.Location = New System.Drawing.Point(153, 93)
        Me.cmbtipjornada.Name = "cmbtipjornada"
        Me.cmbtipjornada.Size = New System.Drawing.Size(82, 21)
        Me.cmbtipjornada.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(350, 98)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Tiempo Exta:"
        '
        'lblsegundos
        '
        Me.lblsegundos.AutoSize = True
        Me.lblsegundos.Location = New System.Drawing.Point(447, 98)
        Me.lblsegundos.Name = "lblsegundos"
        Me.lblsegundos.Size = New System.Drawing.Size(13, 13)
        Me.lblsegundos.TabIndex = 11
        Me.lblsegundos.Text = "0"
        '
        'lblingresov2
        '
        Me.lblingresov2.AutoSize = True
        Me.lblingresov2.Location = New System.Drawing.Point(233, 27)
        Me.lblingresov2.Name = "lblingresov2"
        Me.lblingresov2.Size = New System.Drawing.Size(0, 13)
        Me.lblingresov2.TabIndex = 12
        '
        'lblsalidav2
        '
        Me.lblsalidav2.AutoSize = True
        Me.lblsalidav2.Location = New System.Drawing.Point(233, 49)
        Me.lblsalidav2.Name = "lblsalidav2"
        Me.lblsalidav2.Size = New System.Drawing.Size(0, 13)
        Me.lblsalidav2.TabIndex = 12
        '
        'chkaddcomp
        '
        Me.chkaddcomp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkaddcomp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkaddcomp.Location = New System.Drawing.Point(8, 139)
        Me.chkaddcomp.Name = "chkaddcomp"
        Me.chkaddcomp.Size = New System.Drawing.Size(159, 39)
        Me.chkaddcomp.TabIndex = 13
        Me.chkaddcomp.Text = "Definir como compensacion"
        Me.chkaddcomp.UseVisualStyleBackColor = True
        Me.chkaddcomp.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.dtpfrelacion)
        Me.GroupBox1.Controls.Add(Me.cbotipcompensacion)
        Me.GroupBox1.Controls.Add(Me.dtpfincomp)
        Me.GroupBox1.Controls.Add(Me.dtpiniciocomp)
        Me.GroupBox1.Controls.Add(Me.txtdesccomp)
        Me.GroupBox1.Controls.Add(Me.dtpfechacomp)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label58)
        Me.GroupBox1.Controls.Add(Me.lblfecharelacion)
        Me.GroupBox1.Controls.Add(Me.Label57)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(15, 204)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(481, 151)
        Me.GroupBox1.TabIndex = 85
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Registro de compensaciones"
        Me.GroupBox1.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(439, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(36, 23)
        Me.Button1.TabIndex = 83
        Me.Button1.Text = "Elegir"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'dtpfrelacion
        '
        Me.dtpfrelacion.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfrelacion.Location = New System.Drawing.Point(341, 16)
        Me.dtpfrelacion.Name = "dtpfrelacion"
        Me.dtpfrelacion.Size = New System.Drawing.Size(92, 20)
        Me.dtpfrelacion.TabIndex = 82
        '
        'cbotipcompensacion
        '
        Me.cbotipcompensacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbotipcompensacion.Enabled = False
        Me.cbotipcompensacion.FormattingEnabled = True
        Me.cbotipcompensacion.Location = New System.Drawing.Point(94, 68)
        Me.cbotipcompensacion.Name = "cbotipcompensacion"
        Me.cbotipcompensacion.Size = New System.Drawing.Size(344, 21)
        Me.cbotipcompensacion.TabIndex = 81
        '
        'dtpfincomp
        '
        Me.dtpfincomp.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpfincomp.Location = New System.Drawing.Point(342, 39)
        Me.dtpfincomp.Name = "dtpfincomp"
        Me.dtpfincomp.ShowUpDown = True
        Me.dtpfincomp.Size = New System.Drawing.Size(91, 20)
        Me.dtpfincomp.TabIndex = 67
        '
        'dtpiniciocomp
        '
        Me.dtpiniciocomp.Cursor = System.Windows.Forms.Cursors.Default
        Me.dtpiniciocomp.CustomFormat = ""
        Me.dtpiniciocomp.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpiniciocomp.Location = New System.Drawing.Point(119, 39)
        Me.dtpiniciocomp.Name = "dtpiniciocomp"
        Me.dtpiniciocomp.ShowUpDown = True
        Me.dtpiniciocomp.Size = New System.Drawing.Size(87, 20)
        Me.dtpiniciocomp.TabIndex = 66
        '
        'txtdesccomp
        '
        Me.txtdesccomp.Location = New System.Drawing.Point(94, 95)
        Me.txtdesccomp.MaxLength = 255
        Me.txtdesccomp.Multiline = True
        Me.txtdesccomp.Name = "txtdesccomp"
        Me.txtdesccomp.Size = New System.Drawing.Size(345, 48)
        Me.txtdesccomp.TabIndex = 69
        '
        'dtpfechacomp
        '
        Me.dtpfechacomp.Enabled = False
        Me.dtpfechacomp.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfechacomp.Location = New System.Drawing.Point(119, 16)
        Me.dtpfechacomp.Name = "dtpfechacomp"
        Me.dtpfechacomp.Size = New System.Drawing.Size(87, 20)
        Me.dtpfechacomp.TabIndex = 80
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(214, 43)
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
        'lblfecharelacion
        '
        Me.lblfecharelacion.AutoSize = True
        Me.lblfecharelacion.ForeColor = System.Drawing.Color.Red
        Me.lblfecharelacion.Location = New System.Drawing.Point(214, 18)
        Me.lblfecharelacion.Name = "lblfecharelacion"
        Me.lblfecharelacion.Size = New System.Drawing.Size(129, 13)
        Me.lblfecharelacion.TabIndex = 74
        Me.lblfecharelacion.Text = "Fecha que se Ausenta(ó):"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.ForeColor = System.Drawing.Color.Red
        Me.Label57.Location = New System.Drawing.Point(7, 17)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(114, 13)
        Me.Label57.TabIndex = 74
        Me.Label57.Text = "Fecha que Compensa:"
        '
        'txtobservacion
        '
        Me.txtobservacion.Location = New System.Drawing.Point(153, 120)
        Me.txtobservacion.Name = "txtobservacion"
        Me.txtobservacion.Size = New System.Drawing.Size(191, 20)
        Me.txtobservacion.TabIndex = 86
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Observacion:"
        '
        'formhoraextra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tan
        Me.ClientSize = New System.Drawing.Size(514, 205)
        Me.Controls.Add(Me.txtobservacion)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkaddcomp)
        Me.Controls.Add(Me.lblsalidav2)
        Me.Controls.Add(Me.lblingresov2)
        Me.Controls.Add(Me.lblsegundos)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbtipjornada)
        Me.Controls.Add(Me.lblmarcacionv)
        Me.Controls.Add(Me.lblsalidav)
        Me.Controls.Add(Me.lblnombrev)
        Me.Controls.Add(Me.lblingresov)
        Me.Controls.Add(Me.lblsalida)
        Me.Controls.Add(Me.lblingreso)
        Me.Controls.Add(Me.lblmarcacion)
        Me.Controls.Add(Me.lblnombre)
        Me.Controls.Add(Me.btnhecancel)
        Me.Controls.Add(Me.btnguardar)
        Me.Controls.Add(Me.lblnvahora)
        Me.Controls.Add(Me.dtphoraextra)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "formhoraextra"
        Me.Text = "Actualizar Hora Extraordinaria"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtphoraextra As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblnvahora As System.Windows.Forms.Label
    Friend WithEvents btnguardar As System.Windows.Forms.Button
    Friend WithEvents btnhecancel As System.Windows.Forms.Button
    Friend WithEvents lblnombre As System.Windows.Forms.Label
    Friend WithEvents lblmarcacion As System.Windows.Forms.Label
    Friend WithEvents lblingreso As System.Windows.Forms.Label
    Friend WithEvents lblsalida As System.Windows.Forms.Label
    Friend WithEvents lblingresov As System.Windows.Forms.Label
    Friend WithEvents lblsalidav As System.Windows.Forms.Label
    Friend WithEvents lblnombrev As System.Windows.Forms.Label
    Friend WithEvents lblmarcacionv As System.Windows.Forms.Label
    Friend WithEvents cmbtipjornada As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblsegundos As System.Windows.Forms.Label
    Friend WithEvents lblingresov2 As System.Windows.Forms.Label
    Friend WithEvents lblsalidav2 As System.Windows.Forms.Label
    Friend WithEvents chkaddcomp As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpfrelacion As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbotipcompensacion As System.Windows.Forms.ComboBox
    Friend WithEvents dtpfincomp As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpiniciocomp As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtdesccomp As System.Windows.Forms.TextBox
    Friend WithEvents dtpfechacomp As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents lblfecharelacion As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtobservacion As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
