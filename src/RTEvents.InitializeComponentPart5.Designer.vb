Partial Class RTEvents
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RTEvents))
        Me.btnprocesar.Name = "btnprocesar"
        Me.btnprocesar.Size = New System.Drawing.Size(106, 23)
        Me.btnprocesar.TabIndex = 31
        Me.btnprocesar.Text = "Iniciar proceso"
        Me.btnprocesar.UseVisualStyleBackColor = False
        '
        'txtanio
        '
        Me.txtanio.ForeColor = System.Drawing.SystemColors.GrayText
        Me.txtanio.Location = New System.Drawing.Point(89, 20)
        Me.txtanio.MaxLength = 4
        Me.txtanio.Name = "txtanio"
        Me.txtanio.Size = New System.Drawing.Size(38, 20)
        Me.txtanio.TabIndex = 96
        Me.txtanio.Text = "Año"
        '
        'chkhorasextra
        '
        Me.chkhorasextra.AutoSize = True
        Me.chkhorasextra.Location = New System.Drawing.Point(133, 22)
        Me.chkhorasextra.Name = "chkhorasextra"
        Me.chkhorasextra.Size = New System.Drawing.Size(127, 17)
        Me.chkhorasextra.TabIndex = 97
        Me.chkhorasextra.Text = "Acumular Horas extra"
        Me.chkhorasextra.UseVisualStyleBackColor = True
        Me.chkhorasextra.Visible = False
        '
        'btndatabt
        '
        Me.btndatabt.BackColor = System.Drawing.Color.Wheat
        Me.btndatabt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btndatabt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btndatabt.Location = New System.Drawing.Point(6, 36)
        Me.btndatabt.Name = "btndatabt"
        Me.btndatabt.Size = New System.Drawing.Size(118, 23)
        Me.btndatabt.TabIndex = 30
        Me.btndatabt.Text = "Listar"
        Me.btndatabt.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Tan
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.btnimportar)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(540, 71)
        Me.TabPage2.TabIndex = 2
        Me.TabPage2.Text = "Importar"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdbformatoLyz)
        Me.GroupBox1.Controls.Add(Me.rdbasist)
        Me.GroupBox1.Controls.Add(Me.rdbhextras)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(413, 58)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Seleccione archivo"
        '
        'rdbformatoBeldatix
        '
        Me.rdbformatoLyz.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdbformatoLyz.AutoSize = True
        Me.rdbformatoLyz.BackColor = System.Drawing.Color.Wheat
        Me.rdbformatoLyz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbformatoLyz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbformatoLyz.Location = New System.Drawing.Point(233, 21)
        Me.rdbformatoLyz.Name = "rdbformatoBeldatix"
        Me.rdbformatoLyz.Size = New System.Drawing.Size(130, 25)
        Me.rdbformatoLyz.TabIndex = 1
        Me.rdbformatoLyz.TabStop = True
        Me.rdbformatoLyz.Text = "Asistencia Beldatix Lima"
        Me.rdbformatoLyz.UseVisualStyleBackColor = False
        '
        'rdbasist
        '
        Me.rdbasist.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdbasist.AutoSize = True
        Me.rdbasist.BackColor = System.Drawing.Color.Wheat
        Me.rdbasist.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbasist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbasist.Location = New System.Drawing.Point(129, 21)
        Me.rdbasist.Name = "rdbasist"
        Me.rdbasist.Size = New System.Drawing.Size(77, 25)
        Me.rdbasist.TabIndex = 1
        Me.rdbasist.TabStop = True
        Me.rdbasist.Text = "Asistencia"
        Me.rdbasist.UseVisualStyleBackColor = False
        '
        'rdbhextras
        '
        Me.rdbhextras.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdbhextras.AutoSize = True
        Me.rdbhextras.BackColor = System.Drawing.Color.Wheat
        Me.rdbhextras.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbhextras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbhextras.Location = New System.Drawing.Point(16, 21)
        Me.rdbhextras.Name = "rdbhextras"
        Me.rdbhextras.Size = New System.Drawing.Size(91, 25)
        Me.rdbhextras.TabIndex = 0
        Me.rdbhextras.TabStop = True
        Me.rdbhextras.Text = "Horas Extras"
        Me.rdbhextras.UseVisualStyleBackColor = False
        '
        'btnimportar
        '
        Me.btnimportar.BackColor = System.Drawing.Color.Wheat
        Me.btnimportar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnimportar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnimportar.Location = New System.Drawing.Point(442, 28)
        Me.btnimportar.Name = "btnimportar"
        Me.btnimportar.Size = New System.Drawing.Size(80, 25)
        Me.btnimportar.TabIndex = 35
        Me.btnimportar.Text = "Aplicar"
        Me.btnimportar.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(20, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(56, 13)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "Por Fecha"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CalendarForeColor = System.Drawing.Color.MidnightBlue
        Me.DateTimePicker1.CalendarMonthBackground = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DateTimePicker1.CalendarTitleBackColor = System.Drawing.SystemColors.Highlight
        Me.DateTimePicker1.CalendarTitleForeColor = System.Drawing.Color.GhostWhite
        Me.DateTimePicker1.CalendarTrailingForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DateTimePicker1.Location = New System.Drawing.Point(109, 16)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(297, 20)
        Me.DateTimePicker1.TabIndex = 1
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.Add(Me.asistencias)
        Me.TabControl2.Controls.Add(Me.usuarios)
        Me.TabControl2.Controls.Add(Me.contratos)
        Me.TabControl2.Controls.Add(Me.Horario)
        Me.TabControl2.Controls.Add(Me.jornadas)
        Me.TabControl2.Controls.Add(Me.empresas)
        Me.TabControl2.Controls.Add(Me.sedes)
        Me.TabControl2.Controls.Add(Me.areas)
        Me.TabControl2.Controls.Add(Me.cargo)
        Me.TabControl2.Controls.Add(Me.feriados)
        Me.TabControl2.Controls.Add(Me.logueo)
        Me.TabControl2.Controls.Add(Me.Sincro)
        Me.TabControl2.Controls.Add(Me.regtrarjeta)
        Me.TabControl2.Location = New System.Drawing.Point(2, 25)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(651, 272)
        Me.TabControl2.TabIndex = 15
        '
        'RTEvents
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tan
        Me.ClientSize = New System.Drawing.Size(1003, 611)
        Me.Controls.Add(Me.btnlstlog)
        Me.Controls.Add(Me.txtTemplate1)
        Me.Controls.Add(Me.txtTemplate2)
        Me.Controls.Add(Me.btMatch)
        Me.Controls.Add(Me.GroupBox14)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.bnFree)
        Me.Controls.Add(Me.textRes)
        Me.Controls.Add(Me.picFPImg)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.gbopciones2)
        Me.Controls.Add(Me.gbopciones1)
        Me.Controls.Add(Me.lbldate)
        Me.Controls.Add(Me.lblobservacion)
        Me.Controls.Add(Me.lblfecha)
        Me.Controls.Add(Me.TabControl2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "RTEvents"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.gbopciones2.ResumeLayout(False)
        Me.gbopciones2.PerformLayout()
        CType(Me.numanio1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbopciones1.ResumeLayout(False)
        Me.gbopciones1.PerformLayout()
        Me.gbusu.ResumeLayout(False)
        Me.gbusu.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        CType(Me.picFPImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ApplicationBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.regtrarjeta.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.Sincro.ResumeLayout(False)
        Me.GroupBox32.ResumeLayout(False)
        Me.GroupBox30.ResumeLayout(False)
        Me.GroupBox30.PerformLayout()
        Me.GroupBox29.ResumeLayout(False)
        Me.logueo.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.feriados.ResumeLayout(False)
        Me.GroupBox28.ResumeLayout(False)
        Me.GroupBox28.PerformLayout()
        Me.GroupBox23.ResumeLayout(False)
        Me.cargo.ResumeLayout(False)
        Me.GroupBox33.ResumeLayout(False)
        Me.GroupBox33.PerformLayout()
        Me.GroupBox34.ResumeLayout(False)
        Me.areas.ResumeLayout(False)
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox25.PerformLayout()
        Me.GroupBox20.ResumeLayout(False)
        Me.sedes.ResumeLayout(False)
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox26.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.empresas.ResumeLayout(False)
        Me.GroupBox27.ResumeLayout(False)
        Me.GroupBox27.PerformLayout()
        Me.GroupBox22.ResumeLayout(False)
        Me.jornadas.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.NumAntes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumDespues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Numtolerancia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Horario.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        CType(Me.txtaniohorartio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contratos.ResumeLayout(False)
        Me.contratos.PerformLayout()
        Me.usuarios.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.asistencias.ResumeLayout(False)
        Me.asistencias.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.nmdiacierre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
