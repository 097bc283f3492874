<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class buscartrabajador
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkjornada = New System.Windows.Forms.CheckBox()
        Me.chkarea = New System.Windows.Forms.CheckBox()
        Me.chkempresa = New System.Windows.Forms.CheckBox()
        Me.cbobsqjornada = New System.Windows.Forms.ComboBox()
        Me.cbobsqarea = New System.Windows.Forms.ComboBox()
        Me.cbobsqempresa = New System.Windows.Forms.ComboBox()
        Me.txttrabajadorbsq = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnbsqcancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chkjornada
        '
        Me.chkjornada.AutoSize = True
        Me.chkjornada.Location = New System.Drawing.Point(15, 84)
        Me.chkjornada.Name = "chkjornada"
        Me.chkjornada.Size = New System.Drawing.Size(67, 17)
        Me.chkjornada.TabIndex = 11
        Me.chkjornada.Text = "Jornada:"
        Me.chkjornada.UseVisualStyleBackColor = True
        '
        'chkarea
        '
        Me.chkarea.AutoSize = True
        Me.chkarea.Location = New System.Drawing.Point(15, 57)
        Me.chkarea.Name = "chkarea"
        Me.chkarea.Size = New System.Drawing.Size(51, 17)
        Me.chkarea.TabIndex = 12
        Me.chkarea.Text = "Area:"
        Me.chkarea.UseVisualStyleBackColor = True
        '
        'chkempresa
        '
        Me.chkempresa.AutoSize = True
        Me.chkempresa.Location = New System.Drawing.Point(15, 30)
        Me.chkempresa.Name = "chkempresa"
        Me.chkempresa.Size = New System.Drawing.Size(70, 17)
        Me.chkempresa.TabIndex = 13
        Me.chkempresa.Text = "Empresa:"
        Me.chkempresa.UseVisualStyleBackColor = True
        '
        'cbobsqjornada
        '
        Me.cbobsqjornada.FormattingEnabled = True
        Me.cbobsqjornada.Location = New System.Drawing.Point(99, 82)
        Me.cbobsqjornada.Name = "cbobsqjornada"
        Me.cbobsqjornada.Size = New System.Drawing.Size(246, 21)
        Me.cbobsqjornada.TabIndex = 10
        '
        'cbobsqarea
        '
        Me.cbobsqarea.FormattingEnabled = True
        Me.cbobsqarea.Location = New System.Drawing.Point(99, 55)
        Me.cbobsqarea.Name = "cbobsqarea"
        Me.cbobsqarea.Size = New System.Drawing.Size(246, 21)
        Me.cbobsqarea.TabIndex = 9
        '
        'cbobsqempresa
        '
        Me.cbobsqempresa.FormattingEnabled = True
        Me.cbobsqempresa.Location = New System.Drawing.Point(99, 28)
        Me.cbobsqempresa.Name = "cbobsqempresa"
        Me.cbobsqempresa.Size = New System.Drawing.Size(246, 21)
        Me.cbobsqempresa.TabIndex = 8
        '
        'txttrabajadorbsq
        '
        Me.txttrabajadorbsq.Location = New System.Drawing.Point(12, 2)
        Me.txttrabajadorbsq.Name = "txttrabajadorbsq"
        Me.txttrabajadorbsq.Size = New System.Drawing.Size(330, 20)
        Me.txttrabajadorbsq.TabIndex = 7
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(212, 120)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(114, 28)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Buscar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnbsqcancelar
        '
        Me.btnbsqcancelar.Location = New System.Drawing.Point(26, 120)
        Me.btnbsqcancelar.Name = "btnbsqcancelar"
        Me.btnbsqcancelar.Size = New System.Drawing.Size(113, 28)
        Me.btnbsqcancelar.TabIndex = 6
        Me.btnbsqcancelar.Text = "Cancelar"
        Me.btnbsqcancelar.UseVisualStyleBackColor = True
        '
        'buscartrabajador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tan
        Me.ClientSize = New System.Drawing.Size(394, 180)
        Me.Controls.Add(Me.chkjornada)
        Me.Controls.Add(Me.chkarea)
        Me.Controls.Add(Me.chkempresa)
        Me.Controls.Add(Me.cbobsqjornada)
        Me.Controls.Add(Me.cbobsqarea)
        Me.Controls.Add(Me.cbobsqempresa)
        Me.Controls.Add(Me.txttrabajadorbsq)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnbsqcancelar)
        Me.Name = "buscartrabajador"
        Me.Text = "buscartrabajador"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkjornada As System.Windows.Forms.CheckBox
    Friend WithEvents chkarea As System.Windows.Forms.CheckBox
    Friend WithEvents chkempresa As System.Windows.Forms.CheckBox
    Friend WithEvents cbobsqjornada As System.Windows.Forms.ComboBox
    Friend WithEvents cbobsqarea As System.Windows.Forms.ComboBox
    Friend WithEvents cbobsqempresa As System.Windows.Forms.ComboBox
    Friend WithEvents txttrabajadorbsq As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnbsqcancelar As System.Windows.Forms.Button
End Class
