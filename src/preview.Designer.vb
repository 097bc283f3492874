<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class preview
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
        Me.dgvpreview = New System.Windows.Forms.DataGridView()
        Me.lblnombre = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblnumreg = New System.Windows.Forms.Label()
        Me.btnexport = New System.Windows.Forms.Button()
        Me.rtxtotros = New System.Windows.Forms.RichTextBox()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.chk2 = New System.Windows.Forms.CheckBox()
        Me.lblstdsfaltas = New System.Windows.Forms.Label()
        CType(Me.dgvpreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvpreview
        '
        Me.dgvpreview.AllowUserToAddRows = False
        Me.dgvpreview.AllowUserToDeleteRows = False
        Me.dgvpreview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvpreview.Location = New System.Drawing.Point(4, 37)
        Me.dgvpreview.Name = "dgvpreview"
        Me.dgvpreview.ReadOnly = True
        Me.dgvpreview.Size = New System.Drawing.Size(944, 285)
        Me.dgvpreview.TabIndex = 0
        '
        'lblnombre
        '
        Me.lblnombre.AutoSize = True
        Me.lblnombre.Location = New System.Drawing.Point(83, 9)
        Me.lblnombre.Name = "lblnombre"
        Me.lblnombre.Size = New System.Drawing.Size(0, 13)
        Me.lblnombre.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "NOMBRE:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(412, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Numero de registros:"
        '
        'lblnumreg
        '
        Me.lblnumreg.AutoSize = True
        Me.lblnumreg.Location = New System.Drawing.Point(542, 9)
        Me.lblnumreg.Name = "lblnumreg"
        Me.lblnumreg.Size = New System.Drawing.Size(0, 13)
        Me.lblnumreg.TabIndex = 4
        '
        'btnexport
        '
        Me.btnexport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnexport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnexport.Image = My.Resources.Resources.icon
        Me.btnexport.Location = New System.Drawing.Point(919, 325)
        Me.btnexport.Margin = New System.Windows.Forms.Padding(0)
        Me.btnexport.Name = "btnexport"
        Me.btnexport.Size = New System.Drawing.Size(29, 27)
        Me.btnexport.TabIndex = 5
        Me.btnexport.UseVisualStyleBackColor = False
        Me.btnexport.Visible = False
        '
        'rtxtotros
        '
        Me.rtxtotros.BackColor = System.Drawing.Color.Tan
        Me.rtxtotros.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxtotros.Location = New System.Drawing.Point(655, 8)
        Me.rtxtotros.Name = "rtxtotros"
        Me.rtxtotros.Size = New System.Drawing.Size(283, 22)
        Me.rtxtotros.TabIndex = 7
        Me.rtxtotros.Text = ""
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown2.Enabled = False
        Me.NumericUpDown2.Location = New System.Drawing.Point(849, 330)
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(67, 20)
        Me.NumericUpDown2.TabIndex = 8
        Me.NumericUpDown2.Visible = False
        '
        'chk2
        '
        Me.chk2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk2.AutoSize = True
        Me.chk2.Location = New System.Drawing.Point(828, 332)
        Me.chk2.Name = "chk2"
        Me.chk2.Size = New System.Drawing.Size(15, 14)
        Me.chk2.TabIndex = 10
        Me.chk2.UseVisualStyleBackColor = True
        Me.chk2.Visible = False
        '
        'lblstdsfaltas
        '
        Me.lblstdsfaltas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblstdsfaltas.AutoSize = True
        Me.lblstdsfaltas.Location = New System.Drawing.Point(8, 333)
        Me.lblstdsfaltas.Name = "lblstdsfaltas"
        Me.lblstdsfaltas.Size = New System.Drawing.Size(10, 13)
        Me.lblstdsfaltas.TabIndex = 11
        Me.lblstdsfaltas.Text = " "
        '
        'preview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tan
        Me.ClientSize = New System.Drawing.Size(950, 353)
        Me.Controls.Add(Me.lblstdsfaltas)
        Me.Controls.Add(Me.chk2)
        Me.Controls.Add(Me.NumericUpDown2)
        Me.Controls.Add(Me.rtxtotros)
        Me.Controls.Add(Me.btnexport)
        Me.Controls.Add(Me.lblnumreg)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblnombre)
        Me.Controls.Add(Me.dgvpreview)
        Me.Name = "preview"
        Me.Text = "preview"
        CType(Me.dgvpreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvpreview As System.Windows.Forms.DataGridView
    Friend WithEvents lblnombre As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblnumreg As System.Windows.Forms.Label
    Friend WithEvents btnexport As System.Windows.Forms.Button
    Friend WithEvents rtxtotros As System.Windows.Forms.RichTextBox
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents chk2 As System.Windows.Forms.CheckBox
    Friend WithEvents lblstdsfaltas As System.Windows.Forms.Label
End Class
