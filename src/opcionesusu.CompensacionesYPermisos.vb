' Records and edits a worker's time compensations and permissions, both shown in the shared
' DataGridView1, through text commands sent to a web service. Each list handler takes its rows
' from creardatatablews, fills the grid with llenardatagrid, and then swaps raw date columns for
' calendar columns the user can edit. The add, save and delete handlers check the access level in
' nivel, validate the input, send the command with ejecutarcomandows, show msg and reload the
' list. The fields minuthoraextra and minutincumplimiento are filled by calcular_valores and set
' the limits btnagregarcomp_Click checks against, so the list is reloaded before that check.
Partial Public Class opcionesusu
    Inherits System.Windows.Forms.Form

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown


        ' Acts only while the grid shows justifications, meaning its first header is
        ' idjustificacion, and the current row has a first cell value; with no current row, the ?.
        ' and Convert.ToString give "" and nothing happens.
        If Me.DataGridView1.ColumnCount > 0 AndAlso Me.DataGridView1.Columns(0).HeaderText = "idjustificacion" AndAlso Convert.ToString(DataGridView1.CurrentRow?.Cells(0).Value) <> "" Then
            If e.KeyCode = Keys.C Then
                If Me.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim nomarchi, extension As String
                    nomarchi = Me.OpenFileDialog1.FileName
                    ' Takes the last four characters, so "foto.jpg" gives ".jpg" but "foto.jpeg"
                    ' gives "jpeg".
                    extension = Microsoft.VisualBasic.Right(nomarchi, 4)
                    Dim fecharg As Date = Date.Now
                    btnlistarjustif_Click(sender, e)

                End If
            End If
        End If
    End Sub

    '''''''''''compensacion''''''''''''
#Region "compensaciones"

    Sub listarcompensaciones(ByVal sender As Object, ByVal e As System.EventArgs)
        btnlistarcomp_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Lists the worker's compensations between dtpcomini and dtpcomfin, with the user code and
    ''' both dates sent as dd/MM/yyyy parameters.
    ''' </summary>
    Private Sub btnlistarcomp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlistarcomp.Click
        Dim rows As String
        Dim get1 As String = "&val1=" & codusuario

        If Me.dtpcomini.Value > Me.dtpcomfin.Value Then
            MsgBox("La Fecha inicial no puede ser mayor a la Fecha final", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        get1 = get1 & "&val2=" & Me.dtpcomini.Value.ToString("dd/MM/yyyy") & "&val3=" & Me.dtpcomfin.Value.ToString("dd/MM/yyyy")
        rows = llenardatagrid(Me.DataGridView1, creardatatablews("compensacion.lstcomxus&val1=" & get1))
        If rows > 0 Then
            If DataGridView1.ColumnCount > 0 Then
                allbuttondisable()
                btnborrarcomp.Enabled = True
                btnguardarcomp.Enabled = True
                DataGridView1.Columns("inicio").Width = 50
                DataGridView1.Columns("fin").Width = 50
                DataGridView1.Columns("codcompensacion").Visible = False
                DataGridView1.Columns("Fecha2").Visible = False
                DataGridView1.Columns("Fecha4").Visible = False
                ' The raw dates in Fecha2 and Fecha4 are hidden and copied into calendar columns
                ' so they can be edited with a date picker; btnguardarcomp_Click later reads these
                ' calendar cells.
                Dim calendarCol As New CalendarColumn()
                calendarCol.HeaderText = "Fecha para compensar"
                calendarCol.Name = "Fecha"
                DataGridView1.Columns.Insert(1, calendarCol)
                DataGridView1.Columns("Fecha").Width = 70
                Dim calendarCol3 As New CalendarColumn()
                calendarCol3.HeaderText = "Fecha que se Ausenta"
                calendarCol3.Name = "Fecha3"
                ' Index 6 counts the Fecha column already inserted at index 1.
                DataGridView1.Columns.Insert(6, calendarCol3)
                DataGridView1.Columns("Fecha").Width = 70
                For Each fila As DataGridViewRow In Me.DataGridView1.Rows
                    If DataGridView1.Columns.Contains("Fecha2") Then
                        fila.Cells("Fecha").Value = fila.Cells("Fecha2").Value
                    End If
                    If DataGridView1.Columns.Contains("Fecha4") Then
                        fila.Cells("Fecha3").Value = fila.Cells("Fecha4").Value
                    End If


                Next

            End If
            ' Refreshes the overtime and non-compliance minutes, but only when the list returned
            ' rows.
            calcular_valores()
        End If
    End Sub


    Private Sub btnagregarcomp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnagregarcomp.Click
        Dim dtstmp, dtstmp2 As Data.DataTable
        Dim hini As TimeSpan
        ' Reloads the list first so the limits used below match the current period.
        btnlistarcomp_Click(sender, e)
        ' Only access levels "1" and "2" may make changes.
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Me.dtpiniciocomp.Value > Me.dtpfincomp.Value Then
            MsgBox("La hora inicial no puede ser mayor a la hora final", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If txtdesccomp.Text = "" Then
            MsgBox("No ha ingresado una descripcion", MsgBoxStyle.Exclamation, "Agregar Compensacion")
            txtdesccomp.Focus()
            Exit Sub
        End If
        If txtdesccomp.Text.Length < 2 Then
            MsgBox("La longitud minima es de 2 carateres", MsgBoxStyle.Exclamation, "Agregar Compensacion")
            Exit Sub
        End If

        ' Type "1" counts against overtime and type "2" against non-compliance; 08:00 to 09:30 is
        ' 90 minutes, which fails if minuthoraextra is 60.
        If cbotipcompensacion.SelectedValue.ToString = "1" Then
            hini = dtpfincomp.Value.TimeOfDay - dtpiniciocomp.Value.TimeOfDay
            If hini.TotalMinutes > minuthoraextra Then
                MsgBox("El tiempo a compensar es mayor a las horas extras", MsgBoxStyle.Exclamation, "Agregar Compensacion")
                Exit Sub
            End If
        Else
            If cbotipcompensacion.SelectedValue.ToString = "2" Then
                hini = dtpfincomp.Value.TimeOfDay - dtpiniciocomp.Value.TimeOfDay
                If hini.TotalMinutes > minutincumplimiento Then
                    MsgBox("El tiempo a compensar es mayor al tiempo de incumplimiento", MsgBoxStyle.Exclamation, "Agregar Compensacion")
                    Exit Sub
                End If
            End If

        End If

        ' For overtime, the chosen day must also have enough overtime of its own, compared in
        ' seconds: 3600 available against 08:00–09:30 (5400 s) is rejected with a message of 60
        ' minutes.
        If Me.cbotipcompensacion.SelectedValue = 1 Then
            dtstmp2 = creardatatablews("tiempoextra.lstte&val1=[codusuario." & codusuario & "&val2=[fecrsub1." & dtpfechacomp.Value.ToString("dd/MM/yyyy") & "&val3=[fecrsub2." & dtpfechacomp.Value.ToString("dd/MM/yyyy"))

            If dtstmp2.Rows.Count = 0 Then
                MsgBox("No hay horas extras en la fecha seleccionada", MsgBoxStyle.Exclamation, Title)
                Exit Sub
            Else
                If dtstmp2.Rows(0)("segundosextras") * 1 < DateDiff(DateInterval.Second, Convert.ToDateTime(dtpiniciocomp.Value.ToString("HH:mm:ss")), Convert.ToDateTime(dtpfincomp.Value.ToString("HH:mm:ss"))) Then
                    MsgBox("La fecha seleccionada solo tiene " & (dtstmp2.Rows(0)("segundosextras") / 60).ToString & " minutos extras", MsgBoxStyle.Exclamation, Title)
                    Exit Sub
                End If
            End If
        End If

        ' The placeholder "Seleccione" is checked only after the value-based checks above.
        If Me.cbotipcompensacion.Text = "Seleccione" Then
            MsgBox("No ha seleccionado el tipo de compensacion", MsgBoxStyle.Exclamation, "Agregar Compensacion")
            Exit Sub
        End If

        ' Loads the compensations already on the chosen day so HayConflictoRango can test the new
        ' start and end times against their fecha2, inicio and fin columns.
        dtstmp = creardatatablews("compensacion.lstcomxus&val1=&val1=" & codusuario & "&val2=" & dtpfechacomp.Value.ToString("dd/MM/yyyy") & "&val3=" & dtpfechacomp.Value.ToString("dd/MM/yyyy"))
        If HayConflictoRango(dtstmp, dtpfechacomp.Value.Date, dtpiniciocomp.Value.TimeOfDay, dtpfincomp.Value.TimeOfDay, "fecha2", "inicio", "fin") Then
            MsgBox("El rango de hoas ingresado se cruza con uno existente", MsgBoxStyle.Exclamation, "Agregar Justificacion")
            txtdescjustif.Focus()
            Exit Sub
        End If

        ' Times are sent on the fixed date 01/01/1900 because only the time of day matters;
        ' Uri.EscapeDataString keeps spaces or "&" in the description from breaking the parameter
        ' string.
        ejecutarcomandows("compensacion.addcomp&val1=" & codusuario & "&val2=" & cbotipcompensacion.SelectedValue.ToString() & "&val3=" & Format(dtpfechacomp.Value, "dd/MM/yyyy") & "&val4=01/01/1900 " & Format(dtpiniciocomp.Value, "HH:mm:ss") & "&val5=01/01/1900 " & Format(dtpfincomp.Value, "HH:mm:ss") & "&val6=" & Uri.EscapeDataString(txtdesccomp.Text) & "&val7=" & dtpfrelacion.Value.ToString("dd/MM/yyyy"), "Compensacion agregada")
        calcular_valores()

        ' Shows the shared msg text after the command, then reloads the list.
        MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")
        btnlistarcomp_Click(sender, e)
    End Sub
    Private Sub btnguardarcomp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardarcomp.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If DataGridView1.ColumnCount > 0 And DataGridView1.SelectedCells.Count > 0 Then
            If DataGridView1.CurrentCell Is Nothing Then
                MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, Title)
            Else
                Dim ff As Date
                ' Reads the current row's values; the hidden codcompensacion identifies the record
                ' to update.
                Dim codcomp As String = DataGridView1.CurrentRow.Cells("codcompensacion").Value.ToString()
                Dim inicomp As String = DataGridView1.CurrentRow.Cells("inicio").Value.ToString()
                Dim fincomp As String = DataGridView1.CurrentRow.Cells("fin").Value.ToString()
                Dim desccomp As String = DataGridView1.CurrentRow.Cells("descripcion").Value.ToString()
                ' Times must be exactly 8 characters of digits and colons (HH:mm:ss), and the
                ' description 2 to 255 allowed characters; any non-empty result is shown and stops
                ' the save.
                Dim ini As String = limitartextogridview("[0-9:]", inicomp, 8, 8, 0)
                Dim fin As String = limitartextogridview("[0-9:]", fincomp, 8, 8, 0)
                Dim des As String = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ@\-_ ]", desccomp, 2, 255, 0)
                Dim fch As String
                If ini <> "" Then
                    MsgBox("se ha detectado" & ini & ",por favor revisar")
                    Exit Sub
                End If
                If fin <> "" Then
                    MsgBox("se ha detectado" & fin & ",por favor revisar")
                    Exit Sub
                End If
                If des <> "" Then
                    MsgBox("se ha detectado" & des & ",por favor revisar")
                    Exit Sub
                End If

                If codcomp <> "" Then

                    ' The date comes from the editable calendar column, and a value that is not a
                    ' date stops the save.
                    If IsDate(DataGridView1.CurrentRow.Cells("fecha").Value) Then
                        Dim txtfecha As Date = Convert.ToDateTime(DataGridView1.CurrentRow.Cells("fecha").Value)
                        fch = txtfecha.ToString("dd/MM/yyyy")
                    Else
                        MsgBox("La fecha de permiso no tiene el formato de fecha", MsgBoxStyle.Exclamation, Title)
                        fch = ""
                        Exit Sub
                    End If
                    ff = DataGridView1.CurrentRow.Cells("fecha3").Value
                    ' The update is keyed by codcomp, sent as val6, with times again on
                    ' 01/01/1900.
                    ejecutarcomandows("compensacion.updcomp&val1=" & fch & "&val2=01/01/1900 " & inicomp & "&val3=01/01/1900 " & fincomp & "&val4=" & Uri.EscapeDataString(desccomp) & "&val5=" & ff.ToString("dd/MM/yyyy") & "&val6=" & codcomp, "Compensacion actualizada")

                    MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")

                    btnlistarcomp_Click(sender, e)


                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current row's compensation, found by its hidden codcompensacion, after
    ''' confirmation.
    ''' </summary>
    Private Sub btnborrarcomp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnborrarcomp.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para borrar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        ' The confirmation is asked before checking that the grid has rows.
        If MsgBox("¿Confirma que desea borrar la compensacion en seleccion?", MsgBoxStyle.YesNo, "Eliminando") = MsgBoxResult.Yes Then
            If Me.DataGridView1.Rows.Count > 0 Then
                If Me.DataGridView1.CurrentCell Is Nothing Then
                    MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
                Else
                    ejecutarcomandows("compensacion.delcomp&val1=" & Convert.ToString(DataGridView1.CurrentRow.Cells("codcompensacion").Value), "Compensacion eliminada")
                    MsgBox(msg, MsgBoxStyle.Information, "Borrando datos")
                    btnlistarcomp_Click(sender, e)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The worker's overtime (tiempoextra.lstte segundosextras) and schedule non-compliance
    ''' (asist.incumpxfechaxusu incjoring, H:mm:ss) in the listed period, in minutes.
    ''' </summary>
    Sub calcular_valores()
        ' Uses the list period from dtpcomini and dtpcomfin, not the date chosen for a new
        ' compensation.
        Dim f1 As String = dtpcomini.Value.ToString("dd/MM/yyyy")
        Dim f2 As String = dtpcomfin.Value.ToString("dd/MM/yyyy")
        minuthoraextra = 0
        For Each fila As DataRow In creardatatablews("tiempoextra.lstte&val1=[codusuario." & codusuario & "&val2=[fecrsub1." & f1 & "&val3=[fecrsub2." & f2).Rows
            ' Each row is turned into whole minutes on its own, so two rows of 90 seconds add up
            ' to 2 minutes, not 3.
            minuthoraextra += Val(fila("segundosextras")) \ 60
        Next
        minutincumplimiento = 0
        ' Non-compliance is looked up by enrollnumber, not by codusuario.
        Dim dtinc As DataTable = creardatatablews("asist.incumpxfechaxusu&f1=" & f1 & "&f2=" & f2 & "&enrollnumber=" & enrollnumber)
        If dtinc.Rows.Count > 0 Then
            ' Only the first row is used; a leading minus is removed and the seconds are dropped,
            ' so "-1:25:40" gives 1*60+25 = 85.
            Dim partes As String() = dtinc.Rows(0)("incjoring").ToString.TrimStart("-"c).Split(":"c)
            If partes.Length >= 2 Then minutincumplimiento = Val(partes(0)) * 60 + Val(partes(1))
        End If
        ' Shows both totals so the user can see the limits a new compensation is checked against.
        txthorasextra.Text = minuthoraextra.ToString
        txtincumplimientohorario.Text = minutincumplimiento.ToString
    End Sub


#End Region

    '''''''''''''''''''''''''''Permisos''''''''''''''''''''''
#Region "permisos"
    Sub listarpermisos(ByVal sender As Object, ByVal e As System.EventArgs)
        btnlistarperm_Click(sender, e)

    End Sub
    ''' <summary>
    ''' Lists permissions between dtpperini and dtpperfin; the grid is set up only when it ends up
    ''' with columns and rows.
    ''' </summary>
    Private Sub btnlistarperm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlistarperm.Click
        Dim rows As String
        Dim get1 As String = "&val1=" & codusuario
        If Me.dtpperini.Value > Me.dtpperfin.Value Then
            MsgBox("La Fecha inicial no puede ser mayor a la Fecha final", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        get1 = get1 & "&val2=" & Me.dtpperini.Value.ToString("dd/MM/yyyy") & "&val3=" & Me.dtpperfin.Value.ToString("dd/MM/yyyy")
        rows = llenardatagrid(Me.DataGridView1, creardatatablews("permisos.lstperm" & get1))
        If DataGridView1.ColumnCount > 0 And DataGridView1.Rows.Count > 0 Then
            allbuttondisable()
            btnborrarperm.Enabled = True
            btnguardarperm.Enabled = True
            ' idpermiso and the raw fecha2 are hidden, and fecha2 is copied into an editable
            ' calendar column named "fecha" at index 1.
            DataGridView1.Columns("idpermiso").Visible = False
            DataGridView1.Columns("fecha2").Visible = False
            Dim calendarCol2 As New CalendarColumn()
            calendarCol2.HeaderText = "fecha"
            calendarCol2.Name = "fecha"
            DataGridView1.Columns.Insert(1, calendarCol2)
            For Each fila As DataGridViewRow In Me.DataGridView1.Rows
                fila.Cells("fecha").Value = fila.Cells("fecha2").Value
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds a permission after the same level, description and time-order checks used for
    ''' compensations.
    ''' </summary>
    Private Sub btnagperm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnagperm.Click
        Dim dtstmp As Data.DataTable
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        If codusuario = "" Then
            ' Control de seguridad: No se puede agregar un permiso sin un usuario seleccionado
            MsgBox("Error: No se pudo obtener el código del trabajador", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        If Me.txtdescpermiso.Text = "" Then
            MsgBox("No ha ingresado una descripción", MsgBoxStyle.Exclamation, "Agregar Permiso")
            Me.txtdescpermiso.Focus()
            Exit Sub
        End If
        If Me.dtpinipermiso.Value > Me.dtpfinpermiso.Value Then
            MsgBox("La hora inicial no puede ser mayor a la hora final", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Me.txtdescpermiso.Text.Length < 2 Then
            MsgBox("La descripcion es demasiado corta", MsgBoxStyle.Exclamation, "Agregar Permiso")
            Exit Sub
        End If


        ' Loads the day's existing permissions to reject a time range that overlaps one of them.
        dtstmp = creardatatablews("permisos.lstperm&val1=" & codusuario & "&val2=" & dtpfpermiso.Value.ToString("dd/MM/yyyy") & "&val3=" & dtpfpermiso.Value.ToString("dd/MM/yyyy"))
        If HayConflictoRango(dtstmp, dtpfpermiso.Value.Date, dtpinipermiso.Value.TimeOfDay, dtpfinpermiso.Value.TimeOfDay, "fecha2", "inicio", "fin") Then
            MsgBox("El rango de hoas ingresado se cruza con uno existente", MsgBoxStyle.Exclamation, "Agregar Justificacion")
            Me.txtdescjustif.Focus()
            Exit Sub
        End If

        ' Permission times are sent as HH:mm on 01/01/1900, without seconds.
        ejecutarcomandows("permisos.addperm&val1=" & codusuario & "&val2=" & Format(dtpfpermiso.Value, "dd/MM/yyyy") & "&val3=01/01/1900 " & Format(dtpinipermiso.Value, "HH:mm") & "&val4=01/01/1900 " & Format(dtpfinpermiso.Value, "HH:mm") & "&val5=" & Uri.EscapeDataString(txtdescpermiso.Text), "Permiso agregado")
        MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")
        ' Checks for an attendance record on the permission date, passing year, month and day
        ' separately; if there is none, one is created with the date as dd-MM-yyyy.
        If Not creardatatablews("asistencia2.listxfech&val1=" + codusuario + "&val2=" + dtpfpermiso.Value.ToString("yyyy") & "&val3=" + dtpfpermiso.Value.ToString("MM") + "&val4=" + dtpfpermiso.Value.ToString("dd") + "").Rows.Count > 0 Then
            ejecutarcomandows("asistencia2.addasist2&val1=" + dtpfpermiso.Value.ToString("dd-MM-yyyy") + "&val2=" + codusuario + "", "view")
        End If
        ' Reloads the permission list to show the new entry.
        btnlistarperm_Click(sender, e)
    End Sub

#End Region

End Class
