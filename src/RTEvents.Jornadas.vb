' Adds time entries to a work schedule and lists a schedule's entries on the RTEvents form. The
' add handler checks the user level and both combo boxes, and gets the schedule code from text in
' the form code-name or from the list that the jornadas.lstjor web query returns. It can create
' the schedule first, then checks the new time against the entries already stored and asks the
' server whether its before/after window overlaps another entry. Only when that overlap query
' returns no rows does it send jornadadet.addjordet, then it calls the list handler to refresh the
' grid. The list handler fills DataGridView1, hides raw columns and adds combo and checkbox
' columns whose values are copied from those hidden columns row by row.
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    Private Sub btnagrjordet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnagrjordet.Click
        ' Only the level strings "1", "2" and "3" may add entries; any other value of nivel,
        ' including an empty one, stops here before any web call.
        If nivel <> "1" And nivel <> "2" And nivel <> "3" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        ' The schedule text must contain a dash, because every later parse splits it at the first
        ' "-" into code and name.
        If cbonomjornada.Text = "" Or cbonomjornada.Text.Contains("-") = False Then
            MsgBox("Seleccione un Jornada", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Agregando horarios")
            cbonomjornada.Focus()
            Exit Sub
        End If
        If cbonomjornadadet.Text = "" Then
            MsgBox("Seleccione el tipo de horatio", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Agregando horarios")
            cbonomjornadadet.Focus()
            Exit Sub
        End If

        Dim fila As DataRow()
        Dim dataf As DataTable
        Dim vcodjor As String
        Dim vnomjor As String
        ' Sent to the server as "0" or "1"; it becomes "1" only when the next-day box is checked.
        Dim npermito As String = "0"

        vnomjor = cbonomjornada.Text
        ' "]" means no schedule code has been found yet; it is tested after the lookup to decide
        ' whether to offer creating the schedule.
        vcodjor = "]"

        ' With no list item selected, the typed text is looked up instead. Both its code column
        ' and its name column are compared against the whole text, and the first match supplies
        ' the name and code.
        If cbonomjornada.SelectedValue Is Nothing Then
            If cbonomjornada.Text.Contains("-") Then
                ' Left takes everything before the first dash, so for "12-Turno A" InStr gives 3
                ' and Left(text, 2) is "12"; the list is fetched only when that prefix is numeric.
                If IsNumeric(Strings.Left(cbonomjornada.Text, InStr(1, cbonomjornada.Text, "-") - 1)) Then
                    dataf = creardatatablews("jornadas.lstjor&val1=[nullarg]&val2=[nullarg]")
                    For i = 0 To dataf.Rows.Count - 1

                        ' The loop exits at the first row whose code or name equals the full combo
                        ' text. If none matches, vcodjor stays "]".
                        If dataf.Rows(i).Item("codnom") = cbonomjornada.Text Or dataf.Rows(i).Item("nombre") = cbonomjornada.Text Then
                            vnomjor = dataf.Rows(i).Item("nombre")
                            vcodjor = dataf.Rows(i).Item("codjornada")
                            Exit For
                        End If
                    Next
                End If
            End If
        Else
            ' With an item selected, the text is split directly: for "12-Turno A" (length 10),
            ' InStr is 3, so Substring(3, 7) gives the name "Turno A" and Left(text, 2) gives the
            ' code "12".
            vnomjor = cbonomjornada.Text.Substring(InStr(1, cbonomjornada.Text, "-"), cbonomjornada.Text.Length - InStr(1, cbonomjornada.Text, "-"))
            vcodjor = Strings.Left(cbonomjornada.Text, InStr(1, cbonomjornada.Text, "-") - 1)
        End If

        If vcodjor = "]" Then
            If MsgBox("Esa jornada aun no existe desea crearla?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Sistema") = MsgBoxResult.No Then
                Exit Sub
            Else
                ' If the user agrees, the schedule-creation handler runs with the same sender and
                ' arguments. The code is then parsed again from the combo text, so this step
                ' relies on that handler leaving the text in code-name form.
                btnagjornada_Click(sender, e)
                vnomjor = cbonomjornada.Text.Substring(InStr(1, cbonomjornada.Text, "-"), cbonomjornada.Text.Length - InStr(1, cbonomjornada.Text, "-"))
                vcodjor = Strings.Left(cbonomjornada.Text, InStr(1, cbonomjornada.Text, "-") - 1)
            End If
        End If

        ' Loads the entries already saved for this schedule code. Both the duplicate check and the
        ' time-order checks below read only this table.
        Dim datalistjordet As DataTable = creardatatablews("jornadadet.jordeteval2&val1=" & vcodjor)

        ' With no saved entries there is nothing to compare, so both the duplicate check and the
        ' ordering checks are skipped.
        If datalistjordet.Rows.Count > 0 Then

            'Buscando si el tipo de horario se esta duplicando
            fila = datalistjordet.Select("nombre ='" + cbonomjornadadet.Text + "'")
            ' An entry type whose name already appears in the schedule is rejected, so each type
            ' appears at most once per schedule.
            If fila.Length > 0 Then

                MsgBox("El tipo de jonada que ha seleccionado ya esta en lista", MsgBoxStyle.Exclamation, "Agregando horarios")
                cbonomjornadadet.Focus()
                Exit Sub
            End If

            'la frecuencia es diaria y El dia no es siguiente
            If cbonomjornadadet.SelectedIndex > 0 And chksigdia.Checked = False Then
                ' The combo index is one less than the type code that is stored (the insert sends
                ' SelectedIndex + 1), so case 1 is type 2. Judging by the messages, types 1, 3 and
                ' 4 are the entry, break start and break end. Index 0 (type 1) and any next-day
                ' entry skip these checks.
                Select Case cbonomjornadadet.SelectedIndex
                    'hora de salida eval
                    Case 1
                        fila = datalistjordet.Select("codtipjornada = 1")
                        If fila.Length > 0 Then
                            ' Compares the time in the second column of the first saved type-1 row
                            ' with the picker's time. The picker's time is formatted as HH:mm:ss
                            ' and parsed back, so only its time of day is used; an equal or
                            ' earlier new time is rejected.
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Ingreso", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If

                        ' Type 2 must also be later than a saved break start (type 3), if one
                        ' exists.
                        fila = datalistjordet.Select("codtipjornada = 3")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Inicio (Refrigerio)", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If

                        ' The last check for type 2 compares it with a saved break end (type 4),
                        ' so type 2 must come after every earlier point already on record.
                        fila = datalistjordet.Select("codtipjornada = 4")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Fin(Refrigerio)", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If

                    ' The break start (type 3) is checked only against the entry, because it is
                    ' the first point after it.
                    Case 2 '2=inicio de refrigerio
                        fila = datalistjordet.Select("codtipjornada = 1")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Ingreso", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If

                    ' The break end (type 4) must follow both the entry and the break start; the
                    ' break end itself is not checked, since it is the type being added.
                    Case 3 '3 = fin de refrigerio
                        fila = datalistjordet.Select("codtipjornada = 1")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Ingreso", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If
                        fila = datalistjordet.Select("codtipjornada = 3")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Inicio (Refrigerio)", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If
                    ' Indexes 4 through 7 (types 5 to 8) all run the same three checks against the
                    ' entry, break start and break end. Each stored point that is missing is
                    ' simply skipped.
                    Case 4
                        fila = datalistjordet.Select("codtipjornada = 1")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Ingreso", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If
                        fila = datalistjordet.Select("codtipjornada = 3")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Inicio (Refrigerio)", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If
                        fila = datalistjordet.Select("codtipjornada = 4")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Fin(Refrigerio)", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If
                    Case 5
                        fila = datalistjordet.Select("codtipjornada = 1")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Ingreso", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If

                        fila = datalistjordet.Select("codtipjornada = 3")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Inicio (Refrigerio)", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If

                        fila = datalistjordet.Select("codtipjornada = 4")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Fin(Refrigerio)", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If
                    Case 6
                        fila = datalistjordet.Select("codtipjornada = 1")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Ingreso", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If
                        fila = datalistjordet.Select("codtipjornada = 3")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Inicio (Refrigerio)", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If
                        fila = datalistjordet.Select("codtipjornada = 4")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Fin(Refrigerio)", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If
                    Case 7
                        fila = datalistjordet.Select("codtipjornada = 1")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Ingreso", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If

                        fila = datalistjordet.Select("codtipjornada = 3")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Inicio (Refrigerio)", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If

                        fila = datalistjordet.Select("codtipjornada = 4")
                        If fila.Length > 0 Then
                            If Convert.ToDateTime(fila(0).ItemArray(1)) >= Convert.ToDateTime(dtphorario.Value.ToString("HH:mm:ss")) Then
                                MsgBox("La Jonada " + cbonomjornadadet.Text + " no puede tener un tiempo inferio o igual al Fin(Refrigerio)", MsgBoxStyle.Exclamation, "Agregando horarios")
                                cbonomjornadadet.Focus()
                                Exit Sub
                            End If
                        End If
                End Select
            End If
        End If

        ' Indexes 1 and 5, which the message treats as exit times, must have zero tolerance; the
        ' value 0 still passes.
        If (cbonomjornadadet.SelectedIndex = 1 Or cbonomjornadadet.SelectedIndex = 5) And Numtolerancia.Value > 0 Then
            MsgBox("No se puede agregar una tolerancia mayor a Cero en el Horario de salida ", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If

        If cbonomjornada.Text = "" Then
            MsgBox("No ha ingresado o seleccionado una jornada", MsgBoxStyle.Exclamation, "Agregando horarios")
            cbonomjornada.Focus()
            Exit Sub
        End If

        ' When checked, the next-day flag sets npermito to "1". That value goes to both the
        ' overlap query and the insert, and because the ordering checks above were skipped it is
        ' the server that judges the time.
        If chksigdia.Checked = True Then
            npermito = "1"
        End If

        'si jornadadet.valcrucehor no retorna ningun registro, se agrega el horario
        If creardatatablews("jornadadet.valcrucehor&val1=" & vcodjor & "&val2=1900/01/01 " & Format(dtphorario.Value, "HH:mm:ss") & "&val3=" & npermito & "&val4=" & NumAntes.Value.ToString & "&val5=" & NumDespues.Value.ToString & "&val6=[codjordet.]").Rows.Count > 0 Then
            MsgBox("El rango de horario seleccionado se cruza con otro horario", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        Else
            ' Parameters go in a fixed order: code, type (index + 1), before minutes, time,
            ' tolerance, after minutes and next-day flag. The swapped positions of the time and
            ' the before value compared with the overlap query matter if either call is changed.
            ejecutarcomandows("jornadadet.addjordet&val1=" & vcodjor & "&val2=" & CStr(cbonomjornadadet.SelectedIndex + 1) & "&val3=" & NumAntes.Value.ToString & "&val4=1900/01/01 " & Format(dtphorario.Value, "HH:mm:ss") & "&val5=" & Numtolerancia.Value.ToString & "&val6=" & NumDespues.Value.ToString & "&val7=" & npermito, "Horario agregado")
            ' Shows msg, which this handler does not assign, after the command has been sent.
            MsgBox(msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Guardando Datos")
            Panel2.BackColor = Color.White
            ' Reloads the grid through the list handler, so the new entry and the rebuilt extra
            ' columns appear at once.
            btnlstjornada_Click(sender, e)
        End If
    End Sub
    Private Sub btnlstjornada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlstjornada.Click

        Dim reg As String
        Dim vcodjor As String
        Dim vnomjor As String

        ' Uses the same dash split as the add handler. Without a dash, the whole text (or "]" when
        ' it is empty) becomes the name, and the code is "]".
        If cbonomjornada.Text.Contains("-") Then
            vnomjor = cbonomjornada.Text.Substring(InStr(1, cbonomjornada.Text, "-"), cbonomjornada.Text.Length - InStr(1, cbonomjornada.Text, "-"))
            vcodjor = Strings.Left(cbonomjornada.Text, InStr(1, cbonomjornada.Text, "-") - 1)
        Else

            vnomjor = IIf(cbonomjornada.Text = "", "]", cbonomjornada.Text)
            vcodjor = "]"
        End If
        ' llenardatagrid fills the grid and returns the row count as text. The count is shown in
        ' the label and converted with CDbl below.
        reg = llenardatagrid(DataGridView1, creardatatablews("jornadas.listjordet&val1=[nomjor." & vnomjor & "&val2=[codjor." & vcodjor))
        label1.Text = "Total de registros " & reg

        ' The grid is reworked only when rows came back; with zero rows the buttons and columns
        ' stay as they were.
        If CDbl(reg) > 0 Then
            ' Disables all buttons first and then enables only delete and save, so that on this
            ' screen those two are the only actions open while entries are listed.
            allbuttondisable()
            btnborrartiempo.Enabled = True
            btnGuardaTiempo.Enabled = True

            ' These columns hold the raw values that are copied into the editable combo and
            ' checkbox columns added below, so they stay in the grid but are hidden.
            DataGridView1.Columns("codjornadadet").Visible = False
            DataGridView1.Columns("Tip_Jornada2").Visible = False
            DataGridView1.Columns("autobreak").Visible = False
            DataGridView1.Columns("sigdia").Visible = False

            DataGridView1.Columns("Tip. Registro").HeaderText = "Tip. Horario"

            Dim combo As New DataGridViewComboBoxCell
            combo.Items.Add("1 - Diaria")
            combo.Items.Add("2 - Amanecida")

            Dim combolista As New DataGridViewColumn(combo)

            ' The frequency combo is inserted at position 9. Its cells accept only its two item
            ' texts, so a copied value must match "1 - Diaria" or "2 - Amanecida" exactly.
            DataGridView1.Columns.Insert(9, combolista)

            combolista.HeaderText = "Frec. Jornada"
            combolista.Name = "Tip_Jornada"
            combolista.ValueType = GetType(System.String)

            Dim text As New DataGridViewCheckBoxCell
            Dim textcolumn As New DataGridViewColumn(text)
            ' Sig.Dia goes in at 11 and Auto break then goes in at 10, which pushes Sig.Dia to 12;
            ' changing the insert order changes the final layout.
            DataGridView1.Columns.Insert(11, textcolumn)
            textcolumn.HeaderText = "Sig.Dia"
            textcolumn.Name = "Sig.Dia"

            Dim text2 As New DataGridViewCheckBoxCell
            Dim textcolumn2 As New DataGridViewColumn(text2)
            DataGridView1.Columns.Insert(10, textcolumn2)
            textcolumn2.HeaderText = "Auto break"
            textcolumn2.Name = "Auto break"
            textcolumn2.ValueType = GetType(System.String)

            ' Each row is processed inside its own Try, so a bad value shows an error for that row
            ' and the loop goes on with the next one.
            For Each fila As DataGridViewRow In DataGridView1.Rows
                Try

                    ' A raw value of 1 ticks the matching checkbox. Any other value, empty or
                    ' Nothing leaves the box unchecked.
                    If fila.Cells("autobreak").Value <> "" Then
                        If Not fila.Cells("autobreak").Value Is Nothing Then
                            If fila.Cells("autobreak").Value = 1 Then
                                fila.Cells("Auto break").Value = CBool(1)
                            End If
                        End If
                    End If

                    If fila.Cells("sigdia").Value <> "" Then
                        If Not fila.Cells("sigdia").Value Is Nothing Then
                            If fila.Cells("sigdia").Value = 1 Then
                                fila.Cells("Sig.Dia").Value = CBool(1)
                            End If
                        End If
                    End If

                    ' The combo value is copied only for rows that have a schedule code, from the
                    ' hidden Tip_Jornada2 text.
                    If fila.Cells("codjornada").Value <> "" Then
                        If Not fila.Cells("codjornada").Value Is Nothing Then
                            If fila.Cells("codjornada").Value.ToString <> "" Then
                                fila.Cells("Tip_Jornada").Value = fila.Cells("Tip_Jornada2").Value
                            End If
                        End If
                    End If

                    Dim clr As String, style2 As Object
                    ' The color is stored as four "|"-separated numbers passed to FromArgb as
                    ' alpha, red, green and blue, so "255|0|128|0" paints an opaque green. The
                    ' cell text is cleared so that only the background color shows.
                    If fila.Cells("color").Value <> "" Then
                        If Not fila.Cells("color").Value Is Nothing Then
                            If fila.Cells("color").Value.ToString <> "" Then
                                clr = fila.Cells("color").Value.ToString
                                style2 = clr.Split("|")
                                fila.Cells("color").Value = ""
                                fila.Cells("color").Style.BackColor = Color.FromArgb(style2(0), style2(1), style2(2), style2(3))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    MsgBox("Error: " & ex.Message, MsgBoxStyle.Exclamation, Title)
                End Try
            Next

            ' The tooltip is set on the color column only after the rows are colored, and only
            ' when the list has rows.
            DataGridView1.Columns("color").ToolTipText = "Doble click para cambiar"
        End If
    End Sub
End Class
