' Lists, adds, edits and deletes a worker's permits, subsidies and vacations in the shared
' DataGridView1, and keeps the percentage and amount fields of the concepts section mutually
' exclusive. Each listing handler builds a command string from codusuario and a date range, passes
' it to creardatatablews and loads the result with llenardatagrid. It then hides the raw columns
' and inserts editable combo or calendar columns filled from them. Save and delete handlers read
' the grid's current row, validate it, send a "module.action&val1=..." command through
' ejecutarcomandows, show the shared msg field and rerun the listing. Edits therefore depend on a
' prior listing having created the named columns.
Imports System
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Imports System.Data.OleDb

Partial Public Class opcionesusu
    Inherits System.Windows.Forms.Form


#Region "BOTONES PERMISOS GOCE"

    ''' <summary>
    ''' Saves the current permit row. The checks run in a fixed order: access level, then selection,
    ''' then time and description text, then the date. The first check that fails shows its message
    ''' and returns before any command is sent.
    ''' </summary>
    Private Sub btnguardarperm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardarperm.Click
        ' Only access levels "1" and "2" may change data. Any other value, including an empty
        ' string, stops the handler here.
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If

        ' And does not short-circuit, so both counts are always read. An empty grid or a grid with
        ' no selected cells falls through silently with no message.
        If DataGridView1.ColumnCount > 0 And DataGridView1.SelectedCells.Count > 0 Then
            If DataGridView1.CurrentCell Is Nothing Then
                MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            Else
                Dim final, descr As String

                ' ToString turns a database null into an empty string. An empty id is later caught
                ' by the id check, and then nothing is sent.
                Dim id As String = DataGridView1.CurrentRow.Cells("idpermiso").Value.ToString()
                Dim horaini2 As String = DataGridView1.CurrentRow.Cells("inicio").Value.ToString()
                final = DataGridView1.CurrentRow.Cells("fin").Value.ToString()
                descr = DataGridView1.CurrentRow.Cells("descripcion").Value.ToString()
                Dim descr2, final2 As String
                ' A non-empty result from limitartextogridview is treated as a rejection and shown
                ' to the user. The times are checked against digits and colons. The description is
                ' checked against letters (including Spanish accented ones), digits, @, hyphen,
                ' underscore and space.
                Dim horaini As String = limitartextogridview("[0-9:]", horaini2, 8, 8, 0)
                final2 = limitartextogridview("[0-9:]", final, 8, 8, 0)
                descr2 = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ@\-_ ]", descr, 2, 255, 0)

                ' Only the first failing field is reported. The user must fix it and save again to
                ' see whether the next field passes.
                If horaini <> "" Then
                    MsgBox("se ha detectado" + horaini + ",por favor revisar")
                    Exit Sub
                ElseIf final2 <> "" Then
                    MsgBox("se ha detectado" + final2 + ",por favor revisar")
                    Exit Sub
                ElseIf descr2 <> "" Then
                    MsgBox("se ha detectado" + descr2 + ",por favor revisar")
                    Exit Sub
                Else
                    ' An empty id ends the handler with no command and no message.
                    If id <> "" Then
                        Dim fecha As String
                        ' The date cell must be parseable as a date. The value is then reformatted
                        ' day-first, and the slash in the pattern is the current culture's date
                        ' separator.
                        If IsDate(DataGridView1.CurrentRow.Cells("fecha").Value) Then
                            Dim fecha2 As DateTime = Convert.ToDateTime(DataGridView1.CurrentRow.Cells("fecha").Value)
                            fecha = fecha2.ToString("dd/MM/yyyy")
                        Else
                            MsgBox("La fecha de permiso no tiene el formato de fecha", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
                            fecha = ""
                            Exit Sub
                        End If
                        ' The times are sent as full date-times on a fixed base date, so an inicio
                        ' of "08:30:00" goes out as "01/01/1900 08:30:00". The original cell texts
                        ' are sent, not the checker results. Only the description is URL-escaped.
                        ejecutarcomandows("permisos.updperm&val1=" & fecha & "&val2=01/01/1900 " & horaini2 & "&val3=01/01/1900 " & final & "&val4=" & Uri.EscapeDataString(descr) & "&val5=" & id & "", "Permiso actualizado ")
                        ' msg is the shared field displayed right after the command. The title
                        ' stays "Guardando Datos" whatever it holds.
                        MsgBox(msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Guardando Datos")

                        ' Rerunning the permit listing handler with the same sender and arguments
                        ' brings the grid back in line with what was just saved.
                        btnlistarperm_Click(sender, e)
                    End If
                End If
            End If


        End If
    End Sub

    ''' <summary>
    ''' Deletes the permit in the current row after the same access check as saving.
    ''' </summary>
    Private Sub btnborrarperm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnborrarperm.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para borrar", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If
        ' The confirmation is asked first. Because of AndAlso, a "No" skips the row count. A "Yes"
        ' on an empty grid does nothing further.
        If MsgBox("¿Confirma que desea borrar el permiso en seleccion?", MsgBoxStyle.YesNo, "Eliminando") = MsgBoxResult.Yes AndAlso DataGridView1.Rows.Count > 0 Then
            If DataGridView1.CurrentCell Is Nothing Then
                MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
            ' Convert.ToString turns a Nothing id into an empty string instead of throwing, so the
            ' delete command is still sent in that case.
            ejecutarcomandows("permisos.delperm&val1=" + Convert.ToString(DataGridView1.CurrentRow.Cells("idpermiso").Value), "Permiso eliminado")

            MsgBox(msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Borrando datos")

            btnlistarperm_Click(sender, e)
        End If

    End Sub

#End Region

#Region "BOTONES SUBSIDIO"

    ''' <summary>
    ''' Public entry point that lets code outside this handler trigger the subsidy listing without a
    ''' real button click.
    ''' </summary>
    Public Sub listarsubsidio(sender As Object, e As EventArgs)
        btnlistarsubsidio_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Loads the worker's subsidies for the chosen range. It then rebuilds the type, start and end
    ''' columns as editable controls filled from the hidden raw columns.
    ''' </summary>
    Private Sub btnlistarsubsidio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlistarsubsidio.Click
        ' Rejects a reversed range before any request is made. Equal start and end dates are
        ' allowed.
        If dtpsubini.Value > dtpsubfin.Value Then
            MsgBox("La Fecha inicial no puede ser mayor a la Fecha final", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If
        ' The command carries codusuario as val1 and the range bounds, day first, as val2 and
        ' val3.
        llenardatagrid(DataGridView1, creardatatablews("subsidios.lstsubs&val1=" + codusuario + "&val2=" + dtpsubini.Value.ToString("dd/MM/yyyy") + "&val3=" + dtpsubfin.Value.ToString("dd/MM/yyyy") + ""))
        ' When the result is empty, no columns are inserted and the button states are left
        ' untouched.
        If DataGridView1.ColumnCount > 0 And DataGridView1.Rows.Count > 0 Then
            ' allbuttondisable runs first so that only the two subsidy buttons end up enabled.
            ' Reversing the order would disable them again.
            allbuttondisable()
            btnborrarsubsidio.Enabled = True
            btnguardarsubsidio.Enabled = True

            ' The raw server columns stay in the grid, hidden, as the source for the editable
            ' copies inserted below.
            DataGridView1.Columns("idsubsidio").Visible = False
            DataGridView1.Columns("Subsidio2").Visible = False
            DataGridView1.Columns("Inicio2").Visible = False
            DataGridView1.Columns("Fin2").Visible = False

            ' Items follow the "N - Name" pattern. The save handler parses the leading number from
            ' the chosen item, so new items must keep the " - " separator.
            Dim Col1 As New DataGridViewComboBoxCell
            Col1.Items.Add("1 - Maternidad")
            Col1.Items.Add("2 - Enfermedad")
            Dim c5 As New DataGridViewColumn(Col1)
            c5.HeaderText = "Subsidio"
            c5.Name = "Subsidio"
            ' The editable columns are inserted at fixed positions 1, 2 and 3, each one pushing
            ' the following columns right.
            DataGridView1.Columns.Insert(1, c5)


            Dim Inicio As New CalendarColumn()
            Inicio.HeaderText = "Inicio"
            Inicio.Name = "Inicio"
            DataGridView1.Columns.Insert(2, Inicio)

            Dim Fin As New CalendarColumn()
            Fin.HeaderText = "Fin"
            Fin.Name = "Fin"
            DataGridView1.Columns.Insert(3, Fin)

            ' Fills each editable cell from its hidden twin. For the combo cell to display a
            ' value, Subsidio2 must exactly match one of the two item strings.
            For Each row As DataGridViewRow In DataGridView1.Rows
                row.Cells("Subsidio").Value = row.Cells("Subsidio2").Value
                row.Cells("Inicio").Value = row.Cells("Inicio2").Value

                row.Cells("Fin").Value = row.Cells("Fin2").Value
            Next
        End If

    End Sub

    ''' <summary>
    ''' Adds a subsidy from the entry controls and relists using the listing range, which may not
    ''' include the new record.
    ''' </summary>
    Private Sub btnagsubsidio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnagsubsidio.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If

        ' Without a worker code there is no one to attach the subsidy to, so it stops here. The
        ' date order is checked only after this.
        If codusuario = "" Then
            MsgBox("Error: No se pudo obtener el código de trabajador", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        ElseIf dtpinisubs.Value > dtpfinsubs.Value Then
            MsgBox("La fecha inicial no puede ser mayor a la fecha final", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If

        ' The empty case is checked first so it gets its own message and the focus moves to the
        ' box. A one-character text then fails the minimum of 2.
        If txtcomentsubs.Text = "" Then
            MsgBox("No ha ingresado una descripción", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Agregar Subsidio")
            txtcomentsubs.Focus()
            Exit Sub
        ElseIf txtcomentsubs.Text.Length() < 2 Then
            MsgBox("la longitud mínima es de 2 carateres", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Agregar Subsidio")
            Exit Sub
        End If


        ' The type code is SelectedIndex + 1, so index 0 sends 1 (maternity) and index 1 sends 2.
        ' With no selection, SelectedIndex is -1 and 0 is sent.
        ejecutarcomandows("subsidios.addsubs&val1=" + codusuario + "&val2=" + Format(dtpinisubs.Value, "dd/MM/yyyy") + "&val3=" & Format(dtpfinsubs.Value, "dd/MM/yyyy") + "&val4=" & cbotipsubs.SelectedIndex + 1 & "&val5=" & Uri.EscapeDataString(txtcomentsubs.Text), "Subsidio agregado")

        MsgBox(msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Guardando Datos")
        btnlistarsubsidio_Click(sender, e)


    End Sub

    ''' <summary>
    ''' Saves the edited subsidy row. It reads the inserted editable columns, not the hidden copies,
    ''' so changes the user made in the grid are what get sent.
    ''' </summary>
    Private Sub btnguardarsubsidio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardarsubsidio.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If
        If DataGridView1.ColumnCount > 0 And DataGridView1.SelectedCells.Count > 0 Then

            If DataGridView1.CurrentCell Is Nothing Then
                MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            Else
                Dim Inicio As String
                Dim final As String
                Dim id As String = DataGridView1.CurrentRow.Cells("idsubsidio").Value.ToString()
                Dim horaini, final2 As String
                Dim horaini2 As String
                ' Column lookup by name ignores case, so "inicio" finds the "Inicio" calendar
                ' column inserted by the listing.
                If IsDate(DataGridView1.CurrentRow.Cells("inicio").Value) Then
                    Dim fecha2 As DateTime = Convert.ToDateTime(DataGridView1.CurrentRow.Cells("inicio").Value)
                    horaini = fecha2.ToString("dd/MM/yyyy")
                Else
                    MsgBox("La fecha de permiso no tiene el formato de fecha")
                    horaini = ""
                    Exit Sub
                End If
                ' The variable Inicio receives the end date from the "fin" cell. It is sent as
                ' val3.
                If IsDate(DataGridView1.CurrentRow.Cells("fin").Value) Then
                    Inicio = Convert.ToDateTime(DataGridView1.CurrentRow.Cells("fin").Value).ToString("dd/MM/yyyy")
                Else
                    MsgBox("La fecha de permiso no tiene el formato de fecha")
                    Inicio = ""
                    Exit Sub
                End If
                final = DataGridView1.CurrentRow.Cells("descripcion").Value.ToString()
                ' Only the description goes through limitartextogridview. The two dates were
                ' already validated by IsDate.
                final2 = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ@\-_ ]", final, 2, 255, 0)

                If final2 <> "" Then
                    MsgBox("se ha detectado" + final2 + ",por favor revisar")
                    Exit Sub
                Else
                    ' The type code is the text before " - ". For example, "2 - Enfermedad" has "
                    ' - " at position 2, so Left keeps 1 character and gives "2".
                    If Convert.ToString(DataGridView1.CurrentRow.Cells("Subsidio").Value) <> "" Then
                        horaini2 = Convert.ToString(DataGridView1.CurrentRow.Cells("Subsidio").Value)
                        ' A non-empty value must contain " - ". Otherwise InStr returns 0 and Left
                        ' is asked for a negative length, which throws.
                        horaini2 = Strings.Left(horaini2, InStr(1, horaini2, " - ", CompareMethod.Binary) - 1)
                    Else
                        ' A blank combo cell is saved as type 1.
                        horaini2 = "1"
                    End If


                    If id <> "" Then
                        ' The parameter order is type code, start, end, escaped description, id.
                        ' Only the description is URL-escaped.
                        ejecutarcomandows("subsidios.updsubs&val1=" + horaini2 + "&val2=" + horaini + "&val3=" + Inicio + "&val4=" + Uri.EscapeDataString(final) + "&val5=" + id + "", "Subsidio actualizado")

                        MsgBox(msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Guardando Datos")

                        btnlistarsubsidio_Click(sender, e)

                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Deletes the current subsidy, following the same confirm-then-check order as the permit
    ''' delete.
    ''' </summary>
    Private Sub btnborrarsubsidio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnborrarsubsidio.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para borrar", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If
        If MsgBox("¿Confirma que desea borrar el subsidio en seleccion?", MsgBoxStyle.YesNo, "Eliminando") = MsgBoxResult.Yes AndAlso DataGridView1.Rows.Count > 0 Then
            If DataGridView1.CurrentCell Is Nothing Then
                MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
            ejecutarcomandows("subsidios.delsub&val1=" + Convert.ToString(DataGridView1.CurrentRow.Cells("idsubsidio").Value), "Subsidio eliminado")
            MsgBox(msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Borrando datos")
            btnlistarsubsidio_Click(sender, e)
        End If

    End Sub

#End Region

#Region "BOTONES VACACIONES"

    ''' <summary>
    ''' Public entry point that lets code outside this handler trigger the vacation listing without
    ''' a real button click.
    ''' </summary>
    Public Sub listarvacaciones(sender As Object, e As EventArgs)
        btnlstvacaciones_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Loads the worker's vacations for the chosen range and replaces the raw start and end columns
    ''' with editable calendar columns.
    ''' </summary>
    Private Sub btnlstvacaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlstvacaciones.Click
        If dtpvacini.Value > dtpvacfin.Value Then
            MsgBox("La Fecha inicial no puede ser mayor a la Fecha final", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If
        llenardatagrid(DataGridView1, creardatatablews("vacaciones.lstvacac&val1=" + codusuario + "&val2=" + dtpvacini.Value.ToString("dd/MM/yyyy") + "&val3=" + dtpvacfin.Value.ToString("dd/MM/yyyy") + ""))
        ' Unlike the subsidy listing, only the row count is tested before hiding. The columns
        ' named here must therefore exist whenever rows come back.
        If DataGridView1.Rows.Count > 0 Then
            DataGridView1.Columns("idvacaciones").Visible = False
            DataGridView1.Columns("inicio2").Visible = False
            DataGridView1.Columns("fin2").Visible = False

            If DataGridView1.ColumnCount > 0 Then
                ' allbuttondisable runs first, then only the vacation delete and save buttons are
                ' turned back on.
                allbuttondisable()
                btnborrarvacaciones.Enabled = True
                btnguardarvac.Enabled = True
                ' The lower-case names "inicio" and "fin" are the ones the vacation save handler
                ' reads.
                Dim inicio As New CalendarColumn()
                inicio.HeaderText = "inicio"
                inicio.Name = "inicio"
                DataGridView1.Columns.Insert(2, inicio)

                Dim fin As New CalendarColumn()
                fin.HeaderText = "fin"
                fin.Name = "fin"
                DataGridView1.Columns.Insert(3, fin)

                ' Copies each raw value into its calendar cell so the visible columns start with
                ' the stored dates.
                For Each row As DataGridViewRow In DataGridView1.Rows
                    row.Cells("inicio").Value = row.Cells("inicio2").Value
                    row.Cells("fin").Value = row.Cells("fin2").Value
                Next

            End If


        End If
    End Sub

    ''' <summary>
    ''' Adds a vacation from the two date pickers. It checks the date order before the worker code
    ''' and has no description to validate.
    ''' </summary>
    Private Sub btnagvacaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnagvacaciones.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para borrar", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If
        If dtpinivacaciones.Value > dtpfinvacaciones.Value Then
            MsgBox("La fecha inicial no puede ser mayor a la fecha final", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        ElseIf codusuario = "" Then
            MsgBox("Error: No se pudo obtener el código de trabajador", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If
        ' The command sends the worker code and the start and end dates day first, then the grid
        ' is relisted with the listing range.
        ejecutarcomandows("vacaciones.addvacac&val1=" + codusuario + "&val2=" + Format(dtpinivacaciones.Value, "dd/MM/yyyy") + "&val3=" & Format(dtpfinvacaciones.Value, "dd/MM/yyyy"), "Vacacion agregada")
        MsgBox(msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Guardando Datos")
        btnlstvacaciones_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Deletes the current vacation. Unlike the permit and subsidy deletes, an empty grid is
    ''' rejected before the confirmation dialog appears.
    ''' </summary>
    Private Sub btnborrarvacaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnborrarvacaciones.Click
        If nivel <> "1" And nivel <> "2" Then
            MsgBox("No tiene privilegios para borrar", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If
        ' Or evaluates both sides. Either no columns or no rows is enough to stop here.
        If DataGridView1.ColumnCount <= 0 Or DataGridView1.Rows.Count <= 0 Then
            MsgBox("No hay registros para Eliminar", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        If MsgBox("¿Confirma que desea borrar la vacacion en seleccion?", MsgBoxStyle.YesNo, "Eliminando") = MsgBoxResult.Yes Then

            If DataGridView1.CurrentCell Is Nothing Then

                MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If

            ' Convert.ToString turns a Nothing id into an empty string, so the delete command is
            ' still sent in that case.
            ejecutarcomandows("vacaciones.delvacac&val1=" + Convert.ToString(DataGridView1.CurrentRow.Cells("idvacaciones").Value), "Vacacion eliminado")
            MsgBox(msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Borrando datos")
            btnlstvacaciones_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Saves the edited vacation row. It runs through three selection guards, then validates both
    ''' dates before sending anything.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardarvac.Click
        If nivel <> "1" And nivel <> "2" Then

            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If

        If DataGridView1.ColumnCount <= 0 Or DataGridView1.Rows.Count <= 0 Then

            MsgBox("No hay registros para Guardar", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If

        If DataGridView1.SelectedCells.Count <= 0 Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If

        If DataGridView1.CurrentCell Is Nothing Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If

        ' Convert.ToString yields an empty string for a Nothing id, which the id check below turns
        ' into a silent no-op.
        Dim idvaca As String = Convert.ToString(DataGridView1.CurrentRow.Cells("idvacaciones").Value)
        Dim fecha2, fecha3 As String
        ' This reads the inserted "inicio" calendar column, so an edited date is sent rather than
        ' the hidden original.
        If IsDate(DataGridView1.CurrentRow.Cells("inicio").Value) Then
            Dim fecha As DateTime = Convert.ToDateTime(DataGridView1.CurrentRow.Cells("inicio").Value)
            fecha2 = fecha.ToString("dd/MM/yyyy")
        Else
            MsgBox("La fecha de permiso no tiene el formato de fecha", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            fecha2 = ""
            Exit Sub
        End If
        If IsDate(DataGridView1.CurrentRow.Cells("fin").Value) Then
            fecha3 = Convert.ToDateTime(DataGridView1.CurrentRow.Cells("fin").Value).ToString("dd/MM/yyyy")
        Else
            MsgBox("La fecha de permiso no tiene el formato de fecha", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            fecha2 = ""
            fecha3 = ""
            Exit Sub
        End If
        If idvaca <> "" Then
            ' The parameter order differs from the other updates: start date, worker code, end
            ' date, then the record id.
            ejecutarcomandows("vacaciones.updvac&val1=" + fecha2 + "&val2=" + codusuario + "&val3=" + fecha3 + "&val4=" + idvaca + "", "Vacacion actualizada")

            MsgBox(msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Guardando Datos")

            btnlstvacaciones_Click(sender, e)

        End If

    End Sub

#End Region

#Region "BOTONES CONCEPTOS"

    ''' <summary>
    ''' Changing the concept type clears the concept list and unbinds the description combo, so no
    ''' entry from the previous type stays selectable.
    ''' </summary>
    Private Sub cbotipconcepto_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbotipconcepto.SelectedValueChanged
        cboconceptos.Items.Clear()
        cbodesconcepto.DataSource = Nothing
    End Sub

    Private Sub cboconceptos_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboconceptos.DropDown

    End Sub

    ''' <summary>
    ''' A new concept selection unbinds the description combo, forcing it to be rebound for the
    ''' chosen concept.
    ''' </summary>
    Private Sub cboconceptos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboconceptos.SelectedIndexChanged
        cbodesconcepto.DataSource = Nothing
    End Sub

    Private Sub cbodesconcepto_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbodesconcepto.DropDown

    End Sub

    ''' <summary>
    ''' Percentage and amount are mutually exclusive. Setting a positive percentage clears the
    ''' amount. That fires TextChanged with an empty text, which changes nothing, so the two
    ''' handlers do not loop.
    ''' </summary>
    Private Sub numporcentconcepto_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numporcentconcepto.ValueChanged
        If numporcentconcepto.Value > 0 Then
            txtmontoconcepto.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Discards any keystroke that is neither a numeric character nor a control key such as
    ''' backspace.
    ''' </summary>
    Private Sub txtmontoconcepto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmontoconcepto.KeyPress
        If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Typing an amount resets the percentage to 0. ValueChanged then sees 0, which is not
    ''' positive, so the amount is left intact.
    ''' </summary>
    Private Sub txtmontoconcepto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmontoconcepto.TextChanged
        If txtmontoconcepto.Text <> "" Then
            numporcentconcepto.Value = 0
        End If
    End Sub
    Private Sub btnlistarcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlistarcon.Click

    End Sub

    Private Sub btnagregarcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnagregarcon.Click

    End Sub

    Private Sub btnborrarcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnborrarcon.Click

    End Sub


#End Region


End Class
