<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class selectmarcadorxsede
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
        Me.chelsmarcadorxsede = New System.Windows.Forms.CheckedListBox()
        Me.btnaceptmarcador = New System.Windows.Forms.Button()
        Me.btnacancelmarcador = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chelsmarcadorxsede
        '
        Me.chelsmarcadorxsede.CheckOnClick = True
        Me.chelsmarcadorxsede.FormattingEnabled = True
        Me.chelsmarcadorxsede.Location = New System.Drawing.Point(3, 9)
        Me.chelsmarcadorxsede.Name = "chelsmarcadorxsede"
        Me.chelsmarcadorxsede.Size = New System.Drawing.Size(144, 244)
        Me.chelsmarcadorxsede.TabIndex = 0
        '
        'btnaceptmarcador
        '
        Me.btnaceptmarcador.Location = New System.Drawing.Point(3, 262)
        Me.btnaceptmarcador.Name = "btnaceptmarcador"
        Me.btnaceptmarcador.Size = New System.Drawing.Size(62, 23)
        Me.btnaceptmarcador.TabIndex = 1
        Me.btnaceptmarcador.Text = "Aceptar"
        Me.btnaceptmarcador.UseVisualStyleBackColor = True
        '
        'btnacancelmarcador
        '
        Me.btnacancelmarcador.Location = New System.Drawing.Point(85, 262)
        Me.btnacancelmarcador.Name = "btnacancelmarcador"
        Me.btnacancelmarcador.Size = New System.Drawing.Size(62, 23)
        Me.btnacancelmarcador.TabIndex = 2
        Me.btnacancelmarcador.Text = "Cancelar"
        Me.btnacancelmarcador.UseVisualStyleBackColor = True
        '
        'selectmarcadorxsede
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(152, 294)
        Me.Controls.Add(Me.btnacancelmarcador)
        Me.Controls.Add(Me.btnaceptmarcador)
        Me.Controls.Add(Me.chelsmarcadorxsede)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "selectmarcadorxsede"
        Me.Text = "Seleccionar Lector"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chelsmarcadorxsede As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnaceptmarcador As System.Windows.Forms.Button
    Friend WithEvents btnacancelmarcador As System.Windows.Forms.Button
End Class
