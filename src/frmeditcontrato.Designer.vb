<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmeditcontrato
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
        Me.lblaporteonp = New System.Windows.Forms.Label
        Me.txtaporteonp = New System.Windows.Forms.TextBox
        Me.txtaporteeps = New System.Windows.Forms.TextBox
        Me.txtaporteessalud = New System.Windows.Forms.TextBox
        Me.btncomision = New System.Windows.Forms.Button
        Me.cboregpens = New System.Windows.Forms.ComboBox
        Me.cboeps = New System.Windows.Forms.ComboBox
        Me.cboregsalud = New System.Windows.Forms.ComboBox
        Me.txtdescripcontrato = New System.Windows.Forms.TextBox
        Me.cbotipplanilla = New System.Windows.Forms.ComboBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.btncancelar = New System.Windows.Forms.Button
        Me.btnaceptar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblaporteonp
        '
        Me.lblaporteonp.AutoSize = True
        Me.lblaporteonp.Location = New System.Drawing.Point(10, 72)
        Me.lblaporteonp.Name = "lblaporteonp"
        Me.lblaporteonp.Size = New System.Drawing.Size(90, 13)
        Me.lblaporteonp.TabIndex = 37
        Me.lblaporteonp.Text = "Aporte ONP     %:"
        Me.lblaporteonp.Visible = False
        '
        'txtaporteonp
        '
        Me.txtaporteonp.Location = New System.Drawing.Point(113, 69)
        Me.txtaporteonp.Name = "txtaporteonp"
        Me.txtaporteonp.Size = New System.Drawing.Size(74, 20)
        Me.txtaporteonp.TabIndex = 36
        Me.txtaporteonp.Visible = False
        '
        'txtaporteeps
        '
        Me.txtaporteeps.Location = New System.Drawing.Point(401, 119)
        Me.txtaporteeps.Name = "txtaporteeps"
        Me.txtaporteeps.ReadOnly = True
        Me.txtaporteeps.Size = New System.Drawing.Size(71, 20)
        Me.txtaporteeps.TabIndex = 35
        '
        'txtaporteessalud
        '
        Me.txtaporteessalud.Location = New System.Drawing.Point(401, 93)
        Me.txtaporteessalud.Name = "txtaporteessalud"
        Me.txtaporteessalud.ReadOnly = True
        Me.txtaporteessalud.Size = New System.Drawing.Size(71, 20)
        Me.txtaporteessalud.TabIndex = 34
        '
        'btncomision
        '
        Me.btncomision.Location = New System.Drawing.Point(113, 67)
        Me.btncomision.Name = "btncomision"
        Me.btncomision.Size = New System.Drawing.Size(154, 23)
        Me.btncomision.TabIndex = 33
        Me.btncomision.Text = "Comisiones AFP"
        Me.btncomision.UseVisualStyleBackColor = True
        Me.btncomision.Visible = False
        '
        'cboregpens
        '
        Me.cboregpens.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboregpens.FormattingEnabled = True
        Me.cboregpens.Location = New System.Drawing.Point(113, 37)
        Me.cboregpens.Name = "cboregpens"
        Me.cboregpens.Size = New System.Drawing.Size(156, 21)
        Me.cboregpens.TabIndex = 32
        '
        'cboeps
        '
        Me.cboeps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboeps.FormattingEnabled = True
        Me.cboeps.Location = New System.Drawing.Point(401, 66)
        Me.cboeps.Name = "cboeps"
        Me.cboeps.Size = New System.Drawing.Size(159, 21)
        Me.cboeps.TabIndex = 31
        '
        'cboregsalud
        '
        Me.cboregsalud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboregsalud.FormattingEnabled = True
        Me.cboregsalud.Location = New System.Drawing.Point(401, 39)
        Me.cboregsalud.Name = "cboregsalud"
        Me.cboregsalud.Size = New System.Drawing.Size(159, 21)
        Me.cboregsalud.TabIndex = 30
        '
        'txtdescripcontrato
        '
        Me.txtdescripcontrato.Location = New System.Drawing.Point(113, 12)
        Me.txtdescripcontrato.Name = "txtdescripcontrato"
        Me.txtdescripcontrato.Size = New System.Drawing.Size(156, 20)
        Me.txtdescripcontrato.TabIndex = 29
        '
        'cbotipplanilla
        '
        Me.cbotipplanilla.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbotipplanilla.FormattingEnabled = True
        Me.cbotipplanilla.Location = New System.Drawing.Point(401, 12)
        Me.cbotipplanilla.Name = "cbotipplanilla"
        Me.cbotipplanilla.Size = New System.Drawing.Size(159, 21)
        Me.cbotipplanilla.TabIndex = 28
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(10, 41)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(97, 13)
        Me.Label46.TabIndex = 23
        Me.Label46.Text = "Regn. Pensionario:"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(289, 122)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(88, 13)
        Me.Label40.TabIndex = 22
        Me.Label40.Text = "Aporte a EPS:  %"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(289, 96)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(104, 13)
        Me.Label38.TabIndex = 21
        Me.Label38.Text = "Aporte a Essalud:  %"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(289, 69)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(31, 13)
        Me.Label45.TabIndex = 24
        Me.Label45.Text = "EPS:"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(289, 42)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(82, 13)
        Me.Label42.TabIndex = 27
        Me.Label42.Text = "Regn. de salud:"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(289, 15)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(61, 13)
        Me.Label43.TabIndex = 26
        Me.Label43.Text = "Tip Planilla:"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(10, 15)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(66, 13)
        Me.Label37.TabIndex = 25
        Me.Label37.Text = "Descripcion:"
        '
        'btncancelar
        '
        Me.btncancelar.Location = New System.Drawing.Point(286, 149)
        Me.btncancelar.Name = "btncancelar"
        Me.btncancelar.Size = New System.Drawing.Size(62, 23)
        Me.btncancelar.TabIndex = 39
        Me.btncancelar.Text = "Cancelar"
        Me.btncancelar.UseVisualStyleBackColor = True
        '
        'btnaceptar
        '
        Me.btnaceptar.Location = New System.Drawing.Point(205, 149)
        Me.btnaceptar.Name = "btnaceptar"
        Me.btnaceptar.Size = New System.Drawing.Size(62, 23)
        Me.btnaceptar.TabIndex = 38
        Me.btnaceptar.Text = "Aceptar"
        Me.btnaceptar.UseVisualStyleBackColor = True
        '
        'frmeditcontrato
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tan
        Me.ClientSize = New System.Drawing.Size(575, 184)
        Me.Controls.Add(Me.btncancelar)
        Me.Controls.Add(Me.btnaceptar)
        Me.Controls.Add(Me.lblaporteonp)
        Me.Controls.Add(Me.txtaporteonp)
        Me.Controls.Add(Me.txtaporteeps)
        Me.Controls.Add(Me.txtaporteessalud)
        Me.Controls.Add(Me.btncomision)
        Me.Controls.Add(Me.cboregpens)
        Me.Controls.Add(Me.cboeps)
        Me.Controls.Add(Me.cboregsalud)
        Me.Controls.Add(Me.txtdescripcontrato)
        Me.Controls.Add(Me.cbotipplanilla)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label37)
        Me.Name = "frmeditcontrato"
        Me.Text = "frmeditcontrato"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblaporteonp As System.Windows.Forms.Label
    Friend WithEvents txtaporteonp As System.Windows.Forms.TextBox
    Friend WithEvents txtaporteeps As System.Windows.Forms.TextBox
    Friend WithEvents txtaporteessalud As System.Windows.Forms.TextBox
    Friend WithEvents btncomision As System.Windows.Forms.Button
    Friend WithEvents cboregpens As System.Windows.Forms.ComboBox
    Friend WithEvents cboeps As System.Windows.Forms.ComboBox
    Friend WithEvents cboregsalud As System.Windows.Forms.ComboBox
    Friend WithEvents txtdescripcontrato As System.Windows.Forms.TextBox
    Friend WithEvents cbotipplanilla As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents btncancelar As System.Windows.Forms.Button
    Friend WithEvents btnaceptar As System.Windows.Forms.Button
End Class
