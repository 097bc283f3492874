' Handlers on the RTEvents form that edit work-shift records through web-service commands and
' switch shift cells in the worker grid between text and drop-down lists. The delete and save
' handlers first check the shared privilege level `nivel`, validate the selected grid row, and
' send commands through `ejecutarcomandows`. Each one then shows the shared `msg` value and
' reloads the grid through `btnlstjornada_Click`. On the fourth tab, `CellEnter` and `CellLeave`
' queue `EjecutarConversionCelda` and `EjecutarRegresionCelda` with `BeginInvoke`, so the cell
' swap runs after the grid finishes its current event. The `banderaEvitarCellEnter` and
' `banderaEvitarCellLeave` flags keep each swap from restarting itself while it replaces the cell.
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    Private Sub btnborrartiempo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnborrartiempo.Click
        ' Only levels "1" and "2" may delete; the empty Then branch lets them through and every
        ' other level leaves here.
        If nivel = "1" Or nivel = "2" Then
        Else
            MsgBox("No tiene privilegios para borrar", vbExclamation, Title)
            Exit Sub
        End If

        If DataGridView1.Rows.Count = 0 Then
            MsgBox("No hay regitros paraborrar", vbExclamation, Title)
            Exit Sub
        End If

        If MsgBox("¿Confirma que desea borrar el tiempo de jornada en seleccion?", vbYesNo, "Eliminando") = vbYes Then
            If DataGridView1.CurrentCell Is Nothing Then
                MsgBox("No ha seleccionado un registro", vbExclamation, "Error")
                Exit Sub
            End If

            ' The detail key comes from the current row's `codjornadadet` column, so only that one
            ' time entry is removed, not the whole shift.
            Dim coddet As String = Convert.ToString(DataGridView1.CurrentRow.Cells("codjornadadet").Value)

            ejecutarcomandows("jornadadet.deljordet&val1=" & coddet, "Jornada eliminada")

            MsgBox(msg, MsgBoxStyle.Information, "Borrando datos")

            ' Reloading the list makes the grid show the state after the delete.
            btnlstjornada_Click(sender, e)
        End If
    End Sub

    Private Sub btnborrarjornada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnborrarjornada.Click
        If nivel = "1" Or nivel = "2" Then
        Else
            MsgBox("No tiene privilegios para borrar", vbExclamation, Title)
            Exit Sub
        End If

        If cbonomjornada.Text = "" Then
            MsgBox("No ha seleccionado ninguna jornada", vbExclamation, Title)
            Exit Sub
        End If

        Dim nombrejornada As String
        Dim dt As DataTable
        Dim codjornada As String = "]"

        Dim cadena As String

        ' InStr is 1-based, so its result used as a 0-based Substring start skips the dash. For
        ' "12-Mañana", InStr gives 3, `codjornada` becomes Substring(3, 6) = "Mañana" and
        ' `nombrejornada` becomes Left(…, 2) = "12". Text with no dash goes whole into
        ' `codjornada`, and `nombrejornada` stays "]".
        If cbonomjornada.Text.Contains("-") = True Then
            codjornada = cbonomjornada.Text.Substring(InStr(1, cbonomjornada.Text, "-"), cbonomjornada.Text.Length - InStr(1, cbonomjornada.Text, "-"))
            nombrejornada = Microsoft.VisualBasic.Left(cbonomjornada.Text, InStr(1, cbonomjornada.Text, "-") - 1)
        Else
            codjornada = cbonomjornada.Text
            nombrejornada = "]"
        End If

        dt = creardatatablews("jornadas.lstjor&val1=[nomjor." + codjornada + "&val2=[codjor." & nombrejornada)
        ' An empty lookup result means nothing matched, so the delete stops before asking for
        ' confirmation.
        If dt.Rows.Count = 0 Then
            MsgBox("No se pudo encontrar la jornada seleccionada", vbExclamation, Title)
            Exit Sub
        End If

        If MsgBox("¿Confirma que desea borrar la jornada en seleccion?", vbYesNo, "Eliminando") = vbYes Then
            ' The key sent to both delete commands is the one the lookup returned, not the text
            ' typed in the combo.
            Dim codjor As String = dt.Rows(0).Item("codjornada").ToString
            cadena = ""

            ' The header is deleted first and its detail rows second, both by the same key. Only
            ' the first call's `msg` is collected into the message box.
            ejecutarcomandows("jornadas.deljor&val1=" + codjor, "Jornada eliminada")
            cadena = cadena + msg

            ejecutarcomandows("jornadadet.deljordet2&val1=" + codjor, "Jornada eliminada")

            MsgBox(cadena, MsgBoxStyle.Information, "Borrando datos")

            ' Clearing the combo keeps the deleted shift from staying selected after the reload.
            cbonomjornada.Text = ""

            btnlstjornada_Click(sender, e)
        End If
    End Sub

    Private Sub btnGuardaTiempo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardaTiempo.Click
        If nivel = "1" Or nivel = "2" Then
        Else
            MsgBox("No tiene privilegios para modificar", vbExclamation, Title)
            Exit Sub
        End If

        If DataGridView1.ColumnCount <= 0 Or DataGridView1.Rows.Count <= 0 Then
            MsgBox("No hay registros para Guardar", vbExclamation, "Error")
            Exit Sub
        End If

        If DataGridView1.SelectedCells.Count <= 0 Then
            MsgBox("No ha seleccionado el registro que desea Guardar", vbExclamation, "Error")
            Exit Sub
        End If

        If DataGridView1.CurrentCell Is Nothing Then
            MsgBox("No ha seleccionado un registro", vbExclamation, "Error")
            Exit Sub
        End If

        ' Both key columns must sit at positions 0 and 1. Otherwise the grid holds some other
        ' listing and the cell names used below would not apply.
        If DataGridView1.Columns(0).HeaderText <> "codjornada" _
            OrElse DataGridView1.Columns(1).HeaderText <> "codjornadadet" Then
            MsgBox("La informacion de la tabla no pertenece a las Jornadas")
            Exit Sub
        End If

        Dim Auto_break As String
        Dim codjornada As String
        Dim sigdia As String
        Dim codtipodia As String

        ' Each `limitartextogridview` call returns text only when the cell breaks its pattern or
        ' length limits. Any non-empty result is shown and stops the save before the numeric
        ' checks below.
        Dim txtinicio As String = limitartextogridview("[0-9\-]", Convert.ToString(DataGridView1.CurrentRow.Cells("inicio deteccion").Value), 0, 999, 1)
        Dim txtfin As String = limitartextogridview("[0-9\-]", Convert.ToString(DataGridView1.CurrentRow.Cells("fin deteccion").Value), 0, 999, 1)
        Dim txttolerancia As String = limitartextogridview("[0-9\-]", Convert.ToString(DataGridView1.CurrentRow.Cells("tolerancia").Value), 1, 3, 1)
        Dim txthorario As String = limitartextogridview("[0-9:]", Convert.ToString(DataGridView1.CurrentRow.Cells("horario").Value), 7, 8, 1)
        Dim txtNombre As String = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ\-: ]", Convert.ToString(DataGridView1.CurrentRow.Cells("Nombre").Value), 2, 100, 1)

        Auto_break = "0"
        sigdia = "0"
        codtipodia = "0"

        If txtinicio <> "" Then
            MsgBox("Se ha detectado" & txtinicio & " en la columna Inicio Deteccion, por favor revisar")
            Exit Sub
        End If
        If txtfin <> "" Then
            MsgBox("Se ha detectado" & txtfin & " en la columna Fin Deteccion, por favor revisar")
            Exit Sub
        End If
        If txttolerancia <> "" Then
            MsgBox("Se ha detectado" & txttolerancia & " en la columna Tolerancia, por favor revisar")
            Exit Sub
        End If
        If txthorario <> "" Then
            MsgBox("Se ha detectado" & txthorario & " en la columna Horario, por favor revisar")
            Exit Sub
        End If
        If txtNombre <> "" Then
            MsgBox("Se ha detectado" & txtNombre & " en la columna Nombre, por favor revisar")
            Exit Sub
        End If

        ' Together these four checks keep the detection window to -240…0 before the start time and
        ' 0…240 after it. For example, -30 and 60 pass, but 10 or 300 stop the save.
        If DataGridView1.CurrentRow.Cells("inicio deteccion").Value > 0 Then
            MsgBox("El inicio de deteccion no puede ser mayor que 0")
            Exit Sub
        End If
        If DataGridView1.CurrentRow.Cells("fin deteccion").Value < 0 Then
            MsgBox("El fin deteccion no puede ser menor que 0")
            Exit Sub
        End If
        If DataGridView1.CurrentRow.Cells("inicio deteccion").Value < -240 Then
            MsgBox("El inicio de deteccion no puede ser menor que -240")
            Exit Sub
        End If
        If DataGridView1.CurrentRow.Cells("fin deteccion").Value > 240 Then
            MsgBox("El fin deteccion no puede ser mayor que 240")
            Exit Sub
        End If

        ' A row with an empty `codjornada` is skipped without a message, so nothing is saved for
        ' it.
        If Convert.ToString(DataGridView1.CurrentRow.Cells("codjornada").Value) <> "" Then
            codjornada = DataGridView1.CurrentRow.Cells("codjornada").Value.ToString

            If Convert.ToString(DataGridView1.CurrentRow.Cells("Tip_Jornada").Value) <> "" Then
                codtipodia = Convert.ToString(DataGridView1.CurrentRow.Cells("Tip_Jornada").Value)
                ' Only the part before " - " is kept as the day-type code. For example, "3 -
                ' Laboral" becomes "3".
                codtipodia = Microsoft.VisualBasic.Left(codtipodia, InStr(1, codtipodia, " - ") - 1)
            End If

            If DataGridView1.Columns.Contains("Auto break") Then
                ' The flag columns are read only when they exist. Otherwise `Auto_break` and
                ' `sigdia` keep "0".
                If DataGridView1.CurrentRow.Cells("Auto break").Value = True Then
                    Auto_break = "1"
                End If
            End If

            If DataGridView1.Columns.Contains("Sig.Dia") Then
                If DataGridView1.CurrentRow.Cells("Sig.Dia").Value = True Then
                    sigdia = "1"
                End If
            End If

            ' The start time is sent with the date prefix "1900/01/01 ", together with the
            ' detection range and the next-day flag. The current detail key goes in `val6`. Any
            ' rows returned count as an overlap with another schedule, and the save stops.
            If creardatatablews("jornadadet.valcrucehor&val1=" & codjornada & "&val2=1900/01/01 " & DataGridView1.CurrentRow.Cells("horario").Value & "&val3=" & sigdia & "&val4=" & DataGridView1.CurrentRow.Cells("inicio deteccion").Value & "&val5=" & DataGridView1.CurrentRow.Cells("fin deteccion").Value & "&val6=[codjordet." & DataGridView1.CurrentRow.Cells("codjornadadet").Value).Rows.Count > 0 Then
                MsgBox("El rango de horario seleccionado se cruza con otro horario", vbExclamation, Title)
                Exit Sub
            End If

            ' The colour is sent as "A|R|G|B", so opaque red becomes "255|255|0|0".
            ' `EjecutarRegresionCelda` reads this same format back with '|' as the separator.
            Dim bgcolor As Color = DataGridView1.CurrentRow.Cells("color").Style.BackColor

            ' The header update runs before the detail update. The message box then shows the
            ' shared `msg` value read after the second call.
            ejecutarcomandows("jornadas.updjor&val1=" & DataGridView1.CurrentRow.Cells("Nombre").Value _
                              & "&val2=" & codtipodia _
                              & "&val3=" & Auto_break _
                              & "&val4=" & bgcolor.A & "|" & bgcolor.R & "|" & bgcolor.G & "|" & bgcolor.B _
                              & "&val5=" & codjornada, "view")

            ejecutarcomandows("jornadadet.updjordet&val1=" & DataGridView1.CurrentRow.Cells("inicio deteccion").Value _
                              & "&val2=1900/01/01 " & DataGridView1.CurrentRow.Cells("horario").Value _
                              & "&val3=" & DataGridView1.CurrentRow.Cells("tolerancia").Value _
                              & "&val4=" & DataGridView1.CurrentRow.Cells("fin deteccion").Value _
                              & "&val5=" & sigdia _
                              & "&val6=" & DataGridView1.CurrentRow.Cells("codjornadadet").Value, "Jornada actualizada")

            MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")

            If cbonomjornada.Text <> "" Then
                ' The combo text is rebuilt as "code-name", the format `btnborrarjornada_Click`
                ' splits on the dash.
                cbonomjornada.Text = DataGridView1.CurrentRow.Cells("codjornada").Value.ToString & "-" & _
                                 Convert.ToString(DataGridView1.CurrentRow.Cells("Nombre").Value)
            End If

            btnlstjornada_Click(sender, e)
        End If
    End Sub

    Private Sub cbointervalo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbointervalo.SelectedIndexChanged
        ' A "Diaria" interval unchecks the next-day box as well as hiding it, so a hidden box
        ' never stays checked.
        If cbointervalo.Text = "Diaria" Then
            chksigdia.Checked = False
            chksigdia.Visible = False
        Else
            chksigdia.Visible = True
        End If
    End Sub

    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        ' This is set while `EjecutarConversionCelda` replaces a cell, so the `CellEnter` raised
        ' by that swap is ignored.
        If banderaEvitarCellEnter Then Exit Sub

        ' Cells that are already combo boxes are left alone.
        If TypeOf Me.DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewComboBoxCell Then
            Exit Sub
        End If

        ' Row and column are boxed into an array because `BeginInvoke` passes them as the target's
        ' arguments.
        Dim minuto As Object() = {e.RowIndex, e.ColumnIndex}
        If TabControl2.SelectedIndex = 3 Then
            ' Only the worker grid on tab index 3 qualifies, recognised by its first three
            ' headers. Those three identity columns are never converted, and nothing is converted
            ' while `btnHorario2` is disabled.
            If DataGridView1.Columns(0).HeaderText.ToUpper = "ID TRABAJADOR" _
            AndAlso DataGridView1.Columns(1).HeaderText.ToUpper = "NOMBRE" _
            AndAlso DataGridView1.Columns(2).HeaderText.ToUpper = "DNI" _
            Then
                If e.ColumnIndex > 2 Then
                    If btnHorario2.Enabled = True Then
                        Me.BeginInvoke(New mydelegate(AddressOf EjecutarConversionCelda), minuto)
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub EjecutarConversionCelda(ByVal r As Integer, ByVal c As Integer)
        If banderaEvitarCellEnter Then Exit Sub
        ' The flag and the read-only state stay set for the whole swap, so events raised by
        ' replacing the cell neither restart it nor start an edit.
        banderaEvitarCellEnter = True
        Me.DataGridView1.Rows(r).Cells(c).ReadOnly = True

        Dim dt As DataTable
        Dim combocell As DataGridViewComboBoxCell

        Dim orig As String = Convert.ToString(Me.DataGridView1.Rows(r).Cells(c).Value)
        ' The value is cut back to the text before " - " so it can match the combo's value member.
        ' For example, "5 - Noche" becomes "5".
        If orig.Contains(" - ") Then orig = Microsoft.VisualBasic.Left(orig, InStr(1, orig, " - ") - 1)

        dt = creardatatablews("jornadas.lstjor2")
        combocell = New DataGridViewComboBoxCell
        ' The list is built fresh from `jornadas.lstjor2` on each conversion, with `nombre` shown
        ' and `codjornada` as the value.
        llenarcbodatagrid_id(dt, combocell, "nombre", "codjornada", True, "", "Seleccione")
        combocell.FlatStyle = FlatStyle.Flat

        ConvertirCeldaAComboBox(Me.DataGridView1, r, c, combocell)

        ' The original code is put back after the swap, so the new combo shows the shift the cell
        ' already held.
        Me.DataGridView1.Rows(r).Cells(c).Value = orig
        Me.DataGridView1.Rows(r).Cells(c).ReadOnly = False

        banderaEvitarCellEnter = False
    End Sub

    Private Sub DataGridView1_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellLeave
        If banderaEvitarCellLeave Then Exit Sub

        ' Text cells are skipped, so only a cell that is currently a combo is turned back into
        ' text.
        If TypeOf Me.DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewTextBoxCell Then
            Exit Sub
        End If

        Dim minuto As Object() = {e.RowIndex, e.ColumnIndex}
        If TabControl2.SelectedIndex = 3 Then
            If DataGridView1.Columns(0).HeaderText.ToUpper = "ID TRABAJADOR" _
            AndAlso DataGridView1.Columns(1).HeaderText.ToUpper = "NOMBRE" _
            AndAlso DataGridView1.Columns(2).HeaderText.ToUpper = "DNI" _
            Then
                If e.ColumnIndex > 2 Then
                    If btnHorario2.Enabled = True Then
                        Me.BeginInvoke(New mydelegate(AddressOf EjecutarRegresionCelda), minuto)
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub EjecutarRegresionCelda(ByVal r As Integer, ByVal c As Integer)
        If banderaEvitarCellLeave Then Exit Sub
        banderaEvitarCellLeave = True

        Dim dv As DataRow()
        ' The displayed text is read before the cell is replaced, because the combo and its list
        ' are gone after the swap.
        Dim valcombo As String = DataGridView1.Rows(r).Cells(c).EditedFormattedValue
        Dim coloractual As Color = Color.White
        If TypeOf Me.DataGridView1.Rows(r).Cells(c) Is DataGridViewComboBoxCell Then
            Dim dgvcb As DataGridViewComboBoxCell = DirectCast(Me.DataGridView1.Rows(r).Cells(c), DataGridViewComboBoxCell)

            ' A real selection is looked up by `codjornada` in the combo's own data table. The
            ' third field of that row holds the "A|R|G|B" colour string, which is decoded for the
            ' background. An empty value or "0" leaves the background white.
            If Me.DataGridView1.Rows(r).Cells(c).Value <> "" AndAlso Me.DataGridView1.Rows(r).Cells(c).Value <> "0" Then
                dv = dgvcb.DataSource.Select("codjornada='" & DataGridView1.Rows(r).Cells(c).Value & "'")
                coloractual = ConvertirStringAColor(dv(0).ItemArray(2), "|"c)
            End If

        End If

        Dim dgvtb As New DataGridViewTextBoxCell
        ' An empty value gives an empty text cell. Anything else keeps the name that was shown in
        ' the combo, not the code.
        If Me.DataGridView1.Rows(r).Cells(c).Value = "" Then
            dgvtb.Value = ""
        Else
            dgvtb.Value = valcombo
        End If
        ConvertirCeldaATextbox(Me.DataGridView1, r, c, dgvtb)
        ' The colour is set after the replacement, because it has to apply to the new text cell.
        Me.DataGridView1.Rows(r).Cells(c).Style.BackColor = coloractual

        banderaEvitarCellLeave = False
    End Sub
End Class
