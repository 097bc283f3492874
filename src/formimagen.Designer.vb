<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formimagen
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
        Me.lblruta = New System.Windows.Forms.Label
        Me.btnbrowser = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblruta
        '
        Me.lblruta.AutoSize = True
        Me.lblruta.Location = New System.Drawing.Point(91, 245)
        Me.lblruta.Name = "lblruta"
        Me.lblruta.Size = New System.Drawing.Size(0, 13)
        Me.lblruta.TabIndex = 15
        '
        'btnbrowser
        '
        Me.btnbrowser.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnbrowser.FlatAppearance.BorderSize = 0
        Me.btnbrowser.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnbrowser.Location = New System.Drawing.Point(12, 245)
        Me.btnbrowser.Name = "btnbrowser"
        Me.btnbrowser.Size = New System.Drawing.Size(56, 20)
        Me.btnbrowser.TabIndex = 14
        Me.btnbrowser.Text = "Cambiar:"
        Me.btnbrowser.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(268, 223)
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'formimagen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tan
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblruta)
        Me.Controls.Add(Me.btnbrowser)
        Me.Name = "formimagen"
        Me.Text = "firma"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblruta As System.Windows.Forms.Label
    Friend WithEvents btnbrowser As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
