Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    Private Sub btnHorario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHorario.Click
        If cbomeshorario.SelectedIndex = 0 Then
            MsgBox("No ha seleccionado un periodo", MsgBoxStyle.Exclamation, Title)
            cbomeshorario.Focus()
        Else
            ' Disabled so a second click cannot start another load while this one runs; the Return
            ' after an empty grid, the end of the listing and the empty-result branch each enable
            ' it again.
            btnHorario.Enabled = False

            Dim sql As String = "usuarios.listusu3"
            sql = "jornadaxusuario.lstjorxusu&val1=" & cbomeshorario.SelectedIndex.ToString & "&val2=" & txtaniohorartio.Value.ToString
            ' No selection and a selected value of 0 both send the bare [jxucodemp.] parameter,
            ' and any other value is written after the dot; the area and site filters below follow
            ' the same rule with their own prefixes.
            If cboempresa.SelectedValue Is Nothing Then
                sql = sql & "&emp=[jxucodemp.]"
            Else
                sql = sql & "&emp=[jxucodemp." & CStr(IIf(cboempresa.SelectedValue = 0, "]", cboempresa.SelectedValue.ToString))
            End If
            If cboagarea.SelectedValue Is Nothing Then
                sql = sql & "&area=[jxucodar.]"
            Else
                sql = sql & "&area=[jxucodar." & CStr(IIf(cboagarea.SelectedValue = 0, "]", cboagarea.SelectedValue.ToString))
            End If

            If cbosede.SelectedValue Is Nothing Then
                sql = sql & "&sede=[juxcodsed.]"
            Else
                sql = sql & "&sede=[juxcodsed." & CStr(IIf(cbosede.SelectedValue = 0, "]", cbosede.SelectedValue.ToString))
            End If

            ' The worker filter comes from the combo's text, not its value: the placeholder
            ' "Seleccione", empty text and text without a hyphen all send an empty [codusu.]
            ' parameter.
            If cbotrabajador.Text <> "Seleccione" And cbotrabajador.Text <> "" Then
                If cbotrabajador.Text.Contains("-") Then
                    ' Only the text before the first hyphen is sent, e.g. "482-ABC" gives InStr 4,
                    ' so Left keeps 3 characters and "482" is appended.
                    sql = sql & "&enrollnumber=[codusu." & Microsoft.VisualBasic.Left(cbotrabajador.Text, InStr(1, cbotrabajador.Text, "-") - 1)
                Else
                    sql = sql & "&enrollnumber=[codusu.]"
                End If

            Else
                sql = sql & "&enrollnumber=[codusu.]"
            End If

            Dim dt, dt2 As DataTable
            Dim i As Integer
            ' dt holds the full result: columns 0-2 feed the grid directly and columns 3 onwards
            ' are read later as per-day jornada codes, so its column order matters to everything
            ' below.
            dt = creardatatablews(sql)
            dt2 = New DataTable
            ' An empty result only re-enables the button and leaves the grid untouched.
            If dt.Rows.Count > 0 Then
                ' Only the first three columns are copied into dt2, so the bound grid gets just
                ' those; day values are written into combo cells later instead of being bound as
                ' plain text columns.
                For i = 0 To 2
                    dt2.Columns.Add(dt.Columns(i).ColumnName)
                Next
                Dim dr, drnuevo As DataRow
                For Each dr In dt.Rows
                    drnuevo = dt2.NewRow
                    For i = 0 To 2
                        drnuevo(i) = dr(i)
                    Next
                    dt2.Rows.Add(drnuevo)
                Next
                ' The count returned by llenardatagrid is shown as the record total; zero stops
                ' here with the button enabled and no day columns added.
                Dim num = llenardatagrid(DataGridView1, dt2)
                label1.Text = "Total de registros " & CStr(num)
                If num = 0 Then
                    btnHorario.Enabled = True
                    Return
                End If

                ' One template combo cell, filled once, is shared by every day column created
                ' below, so all day cells offer the same jornada list.
                Dim cboj As New DataGridViewComboBoxCell
                cboj.FlatStyle = FlatStyle.Flat
                ' dtj is used twice: as the option source for the template cell and later as the
                ' lookup that gives each filled cell its colour through the row's third field.
                Dim dtj As DataTable = (creardatatablews("jornadas.lstjor2"))
                llenarcbodatagrid_id(dtj, cboj, "nombre", "codjornada", True, "", "Seleccione")


                Dim cols As Short = 0
                ' The year is padded to four digits so the yyyy/M/01 text always converts to the
                ' first day of the chosen month ("Todos", index 13, takes December).
                Dim mes As Date = Convert.ToDateTime(txtaniohorartio.Value.ToString("0000") & "/" & CStr(Math.Min(cbomeshorario.SelectedIndex, 12)) & "/01")

                cols = mes.AddMonths(1).AddDays(-1).Day
                'Creando columnas con los dias del mes
                'Cargaremos los feriadoss
                If cbomeshorario.SelectedIndex <> 13 Then
                    ' Holidays are loaded only for a single month, once, and then checked against
                    ' each day column's date.
                    Dim dtf As DataTable = (creardatatablews("feriados.listfer"))
                    ' Each pass adds one day column; because the grid already holds the three
                    ' bound columns, day i+1 lands at grid index i+3, which the header, name and
                    ' holiday lines rely on.
                    For i = 0 To cols - 1
                        ' The date text is built as dd/MM/yyyy and parsed with that exact pattern,
                        ' e.g. i = 4 and month 7 give "05/07/" plus the four-digit year, the fifth
                        ' of July.
                        Dim fecha As Date = Date.ParseExact((i + 1).ToString("00") & "/" & cbomeshorario.SelectedIndex.ToString("00") & "/" & txtaniohorartio.Value.ToString("0000"), "dd/MM/yyyy", Nothing)
                        ' The header is the Spanish weekday name plus the two-digit day, then
                        ' title-cased, e.g. "martes 05" becomes "Martes 05"; the day number keeps
                        ' the column names distinct within the month.
                        Dim d As String = fecha.ToString("dddd", New System.Globalization.CultureInfo("es-ES")) & " " & (i + 1).ToString("00")
                        d = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(d.ToLower())
                        ' Building the column from the template makes each of its cells a combo
                        ' cell with the jornada options.
                        Dim colt As New DataGridViewColumn(cboj)
                        DataGridView1.Columns.Add(colt)
                        DataGridView1.Columns(i + 3).HeaderText = d
                        DataGridView1.Columns(i + 3).Name = d
                        If dtf.Rows.Count > 0 Then
                            ' A day counts as a holiday when some feriados row has fecha2 text
                            ' equal to the date written as dd/MM/yyyy, so the match depends on
                            ' fecha2 being in that exact text form; such a header turns IndianRed.
                            If dtf.Select("fecha2='" & fecha.ToString("dd/MM/yyyy") & "'").Length > 0 Then
                                DataGridView1.Columns(i + 3).HeaderCell.Style.BackColor = Color.IndianRed
                            End If
                        End If
                    Next
                    Dim cell As Short = 0
                    ' Grid row i is paired with dt row i, which holds because dt2 was copied from
                    ' dt row by row in order and then bound.
                    For i = 0 To DataGridView1.RowCount - 1
                        Try
                            ' dt columns 3 to 33 are read as days 1 to 31 and written to the grid
                            ' cell with the same index, e.g. dt column 3 goes to the "... 01"
                            ' column; an empty code leaves the cell blank and uncoloured.
                            cell = 3
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                ' The matching jornada row's third field is passed to
                                ' ConvertirStringAColor with '|' as separator, and the result
                                ' becomes the cell's background; a code absent from dtj makes
                                ' Select return no rows, so indexing (0) throws.
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 4
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 5
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 6
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 7
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 8
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 9
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 10
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 11
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 12
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 13
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 14
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 15
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 16
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 17
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 18
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 19
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 20
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 21
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 22
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 23
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 24
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 25
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 26
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 27
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 28
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 29
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 30
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 31
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            cell = 32
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                            ' Day 31 is the last cell handled; any exception in this row, such as
                            ' a code missing from dtj or a day column that a shorter month does
                            ' not have, skips the rest of the row and the loop continues with the
                            ' next one.
                            cell = 33
                            If dt.Rows(i)(cell) <> "" Then

                                DataGridView1.Rows(i).Cells(cell).Value = IIf(dt.Rows(i)(cell) = "", "", dt.Rows(i)(cell))
                                DataGridView1.Rows(i).Cells(cell).Style.BackColor = ConvertirStringAColor(dtj.Select("codjornada='" & dt.Rows(i)(cell) & "'")(0).ItemArray(2), "|"c)
                            End If
                        Catch ex As Exception

                        End Try

                    Next

                Else
                    Dim colt As New DataGridViewColumn(cboj)
                    DataGridView1.Columns.Add(colt)
                    DataGridView1.Columns(3).HeaderText = "Jornada"
                    DataGridView1.Columns(3).Name = "Jornada"

                End If

                ' allbuttondisable() runs first, so the enabling that follows decides the final
                ' state of these buttons whatever that call set.
                allbuttondisable()
                btnHorario.Enabled = True
                ' The two save buttons are enabled only when the grid ended up with rows.
                If DataGridView1.RowCount > 0 Then
                    btnguardarhorario.Enabled = True
                    btnguardarhorario2.Enabled = True
                    ' Expects a bound column named "DNI"; only its header text changes to "DOI",
                    ' so code that looks the column up by name still uses "DNI".
                    DataGridView1.Columns("DNI").HeaderText = "DOI"
                End If
            Else
                btnHorario.Enabled = True
            End If
        End If
    End Sub


End Class
