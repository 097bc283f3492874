<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cargararchivoexcel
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
        Me.cbohojaxls = New System.Windows.Forms.ComboBox
        Me.txtrutafile = New System.Windows.Forms.TextBox
        Me.btncancel = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnselfile = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'cbohojaxls
        '
        Me.cbohojaxls.FormattingEnabled = True
        Me.cbohojaxls.Location = New System.Drawing.Point(64, 29)
        Me.cbohojaxls.Name = "cbohojaxls"
        Me.cbohojaxls.Size = New System.Drawing.Size(216, 21)
        Me.cbohojaxls.TabIndex = 15
        '
        'txtrutafile
        '
        Me.txtrutafile.Location = New System.Drawing.Point(64, 6)
        Me.txtrutafile.Name = "txtrutafile"
        Me.txtrutafile.Size = New System.Drawing.Size(216, 20)
        Me.txtrutafile.TabIndex = 14
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(118, 56)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(75, 23)
        Me.btncancel.TabIndex = 12
        Me.btncancel.Text = "Cerrar"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Hoja:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Archivo:"
        '
        'btnselfile
        '
        Me.btnselfile.Location = New System.Drawing.Point(286, 4)
        Me.btnselfile.Name = "btnselfile"
        Me.btnselfile.Size = New System.Drawing.Size(24, 23)
        Me.btnselfile.TabIndex = 7
        Me.btnselfile.Text = "..."
        Me.btnselfile.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'cargararchivoexcel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tan
        Me.ClientSize = New System.Drawing.Size(343, 87)
        Me.Controls.Add(Me.cbohojaxls)
        Me.Controls.Add(Me.txtrutafile)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnselfile)
        Me.Name = "cargararchivoexcel"
        Me.Text = "cargararchivoexcel"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbohojaxls As System.Windows.Forms.ComboBox
    Friend WithEvents txtrutafile As System.Windows.Forms.TextBox
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnselfile As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
