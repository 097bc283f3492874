<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class configuracion_usu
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(configuracion_usu))
        Me.cbotipconfig = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.btncancelconfig = New System.Windows.Forms.Button()
        Me.btnsaveconfig = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbotipconfig
        '
        Me.cbotipconfig.FormattingEnabled = True
        Me.cbotipconfig.Location = New System.Drawing.Point(141, 12)
        Me.cbotipconfig.Name = "cbotipconfig"
        Me.cbotipconfig.Size = New System.Drawing.Size(314, 21)
        Me.cbotipconfig.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Tipo de Configuración:"
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Location = New System.Drawing.Point(12, 39)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(689, 204)
        Me.DataGridView1.TabIndex = 0
        '
        'btncancelconfig
        '
        Me.btncancelconfig.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btncancelconfig.BackColor = System.Drawing.Color.Wheat
        Me.btncancelconfig.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btncancelconfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancelconfig.Location = New System.Drawing.Point(217, 257)
        Me.btncancelconfig.Name = "btncancelconfig"
        Me.btncancelconfig.Size = New System.Drawing.Size(75, 23)
        Me.btncancelconfig.TabIndex = 3
        Me.btncancelconfig.Text = "Cancelar"
        Me.btncancelconfig.UseVisualStyleBackColor = False
        '
        'btnsaveconfig
        '
        Me.btnsaveconfig.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnsaveconfig.BackColor = System.Drawing.Color.Wheat
        Me.btnsaveconfig.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsaveconfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsaveconfig.Location = New System.Drawing.Point(364, 257)
        Me.btnsaveconfig.Name = "btnsaveconfig"
        Me.btnsaveconfig.Size = New System.Drawing.Size(75, 23)
        Me.btnsaveconfig.TabIndex = 4
        Me.btnsaveconfig.Text = "Guardar"
        Me.btnsaveconfig.UseVisualStyleBackColor = False
        '
        'configuracion_usu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tan
        Me.ClientSize = New System.Drawing.Size(713, 293)
        Me.Controls.Add(Me.btnsaveconfig)
        Me.Controls.Add(Me.btncancelconfig)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbotipconfig)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "configuracion_usu"
        Me.Text = "Parametros del Sistema"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbotipconfig As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btncancelconfig As System.Windows.Forms.Button
    Friend WithEvents btnsaveconfig As System.Windows.Forms.Button
End Class
