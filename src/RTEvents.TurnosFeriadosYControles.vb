' Event handlers for a Windows Forms window that share one grid, DataGridView1, across several
' tasks: filling schedule cells with a chosen jornada value, listing and editing holiday records,
' filtering keystrokes in input boxes, and showing or hiding controls as tabs and options change.
' The holiday handlers form a loop. Add, save and delete each send a command string through
' ejecutarcomandows, show msg, then call btnlistarferiado_Click to rebuild the grid, which appends
' a calendar column and copies Fecha2 values into it. Save and delete read the current row by the
' column names that the list handler sets up, and the list handler is the one that enables their
' buttons. Changes to holidays are allowed only when the shared nivel field is "1" or "2". Row
' headers are renumbered whenever rows are added or removed.
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills every cell of the current row from column index 3 onward with the selected jornada
    ''' value and leaves columns 0 to 2 unchanged. The guards run in order, so the first failing
    ''' precondition shows its message and stops the handler.
    ''' </summary>
    Private Sub btntfila_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntfila.Click
        If DataGridView1.RowCount <= 0 Then
            MsgBox("No hay registos en la tabla", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        ElseIf cboasigjornada.Text = "" Or cboasigjornada.Items.Count < 1 Then
            MsgBox("No ha seleccionado una jornada", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        ElseIf (DataGridView1.SelectedCells.Count <= 0) Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        ElseIf DataGridView1.CurrentRow Is Nothing Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        Else
            Try
                ' For a row with 10 columns, cells 3 through 9 receive SelectedValue. If an
                ' assignment throws, the cells already set keep their new values and the Catch
                ' shows the error text.
                For Each c As DataGridViewCell In DataGridView1.CurrentRow.Cells
                    If c.ColumnIndex > 2 Then
                        c.Value = cboasigjornada.SelectedValue
                    End If
                Next
            Catch ex As Exception
                MsgBox("Error " & ex.Message, MsgBoxStyle.Exclamation, "Error")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills one column down every row, using the column of the current cell. When that cell is in
    ''' columns 0 to 2, nothing is written and no message appears.
    ''' </summary>
    Private Sub btntcolumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntcolumn.Click
        If DataGridView1.RowCount <= 0 Then
            MsgBox("No hay registos en la tabla", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        ElseIf cboasigjornada.Text = "" Or cboasigjornada.Items.Count < 1 Then
            MsgBox("No ha seleccionado una jornada", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        ElseIf DataGridView1.SelectedCells.Count <= 0 Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        ElseIf DataGridView1.CurrentCell Is Nothing Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        Else
            If DataGridView1.CurrentCell.ColumnIndex > 2 Then
                Try
                    For Each r As DataGridViewRow In DataGridView1.Rows
                        r.Cells(DataGridView1.CurrentCell.ColumnIndex).Value = cboasigjornada.SelectedValue
                    Next
                Catch ex As Exception
                    MsgBox("Error ", MsgBoxStyle.Exclamation, "Error")
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same fill to every row with no selection needed. There is no Try here, so a
    ''' failing cell assignment is not caught in this handler.
    ''' </summary>
    Private Sub btntregistros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntregistros.Click
        If DataGridView1.RowCount <= 0 Then
            MsgBox("No hay registos en la tabla", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        ElseIf cboasigjornada.Text = "" Or cboasigjornada.Items.Count < 1 Then
            MsgBox("No ha seleccionado una jornada", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        Else
            For Each r As DataGridViewRow In DataGridView1.Rows
                For Each c As DataGridViewCell In r.Cells
                    If c.ColumnIndex > 2 Then
                        c.Value = cboasigjornada.SelectedValue
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' The DataSource is cleared before refilling, so each time the list opens it is rebuilt from a
    ''' fresh "jornadas.lstjor2" table instead of keeping the earlier items.
    ''' </summary>
    Private Sub cboasigjornada_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboasigjornada.DropDown
        cboasigjornada.DataSource = Nothing
        llenarcbo_id(cboasigjornada, creardatatablews("jornadas.lstjor2"), "nombre", "codjornada", True, "", "Seleccione")
    End Sub
    Private Sub btnlistarferiado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlistarferiado.Click
        ' The count comes back as text and is shown as is in label1.
        Dim total As String = llenardatagrid(DataGridView1, creardatatablews("feriados.listfer"))
        label1.Text = "Total de registros " & total
        
        ' Runs only when the load produced columns. An empty result leaves the buttons and layout
        ' as they were.
        If DataGridView1.ColumnCount > 0 Then
            allbuttondisable()
            btnborrarferiado.Enabled = True
            btnguardarferiado.Enabled = True
            ' The calendar column is appended after the loaded columns. Renaming index 3 reaches
            ' it only when the loaded data has exactly three columns. Later code reads and writes
            ' the date by the name "Fecha".
            Dim col As New CalendarColumn
            DataGridView1.Columns.Add(col)

            DataGridView1.Columns(3).HeaderText = "Fecha"
            DataGridView1.Columns(3).Name = "Fecha"

            DataGridView1.Columns("Nombre").HeaderText = "Descripción"
            For Each r As DataGridViewRow In DataGridView1.Rows
                ' Copies each row's Fecha2 into the calendar cell so the date can be edited with a
                ' picker. Rows with a blank Fecha2 are skipped, and the Contains check skips the
                ' whole copy when that column is absent.
                If (DataGridView1.Columns.Contains("Fecha2") AndAlso _
                    r.Cells("Fecha2").Value.ToString <> "") Then
                    r.Cells("Fecha").Value = r.Cells("Fecha2").Value
                End If
            Next
            If DataGridView1.Columns.Contains("Nombre") Then
                DataGridView1.Columns("Nombre").Width = 280
            End If
            ' Fecha2 and idferiado are hidden but remain in the grid, and save and delete still
            ' read idferiado from the current row.
            If DataGridView1.Columns.Contains("Fecha2") Then
                DataGridView1.Columns("Fecha2").Visible = False
            End If
            If DataGridView1.Columns.Contains("idferiado") Then
                DataGridView1.Columns("idferiado").Visible = False
            End If
        End If
    End Sub

    Private Sub btnagferiado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnagferiado.Click
        ' Only nivel values "1" and "2" pass. Any other value, including an empty one, is refused
        ' before any input is checked.
        If Not (nivel = "1" Or nivel = "2") Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        ElseIf txtnombreferiado.Text = "" Then
            MsgBox("Ingrese el nombre", MsgBoxStyle.Exclamation, "Agregando Feriado")
            Exit Sub
        ElseIf txtnombreferiado.Text.Length < 2 Then
            MsgBox("La longitud minima es de 2 carateres", MsgBoxStyle.Exclamation, "Agregando Feriado")
            Exit Sub
        Else
            ' A non-empty result means something in the name was flagged, and that text is placed
            ' inside the warning. An empty result lets the add continue.
            Dim resp As String = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ ]", txtnombreferiado.Text, 2, 100, 0)
            If resp <> "" Then
                MsgBox("se ha detectado" + resp + " en la descripcion del feriado, por favor revisar", MsgBoxStyle.Exclamation, Title)
                Exit Sub
            End If
            ' Duplicate check. The list is fetched again and each fecha2 is compared as text with
            ' the picker's date in dd/MM/yyyy form. For example, day 7 of month 11 becomes
            ' "07/11/" plus the four-digit year. The first match stops the add.
            Dim dt As DataTable = creardatatablews("feriados.listfer")
            If dt.Rows.Count > 0 Then
                For i As Integer = 0 To dt.Rows.Count - 1
                    If dt.Rows(i).Item("fecha2") = DateTimePicker4.Value.ToString("dd/MM/yyyy") Then
                        MsgBox("Fecha Repetida", MsgBoxStyle.Exclamation, "Agregando Feriado")
                        Exit Sub
                    End If
                Next
            End If
            ' val1 is the date in the same dd/MM/yyyy text form used by the duplicate check, and
            ' val2 is the name exactly as typed.
            ejecutarcomandows("feriados.addfer&val1=" & DateTimePicker4.Value.ToString("dd/MM/yyyy") & _
                              "&val2=" & txtnombreferiado.Text, "Feriado agregado")
            ' Shows whatever msg holds after the command. Then the name box is cleared and the
            ' grid is reloaded so the new holiday appears.
            MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")
            txtnombreferiado.Text = ""
            btnlistarferiado_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Saves only the current row. It takes the id from the hidden idferiado column, the
    ''' description from Nombre and the date from the calendar Fecha column. With no columns or no
    ''' selected cell, nothing happens and no message is shown.
    ''' </summary>
    Private Sub btnguardarferiado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardarferiado.Click
        If Not (nivel = "1" Or nivel = "2") Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        ElseIf DataGridView1.ColumnCount > 0 And DataGridView1.SelectedCells.Count > 0 Then
            If DataGridView1.CurrentCell Is Nothing Then
                MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If
            Dim tf As String
            ' Convert.ToString turns Nothing or DBNull into "", which the check further down then
            ' treats as missing.
            Dim id As String = Convert.ToString(DataGridView1.CurrentRow.Cells("idferiado").Value)
            Dim ds As String = Convert.ToString(DataGridView1.CurrentRow.Cells("Nombre").Value)
            Dim validardes As String = limitartextogridview("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ ]", ds, 2, 100, 0)
            If validardes <> "" Then
                MsgBox("se ha detectado" + validardes + " en la columna Descripcion, por favor revisar")
                Exit Sub
            End If
            ' A valid date ends in dd/MM/yyyy, the same text form used when adding and when
            ' checking for repeats.
            If IsDate(DataGridView1.CurrentRow.Cells("Fecha").Value) Then
                Dim dt As Date = Convert.ToDateTime(DataGridView1.CurrentRow.Cells("Fecha").Value)
                tf = dt.ToString("dd/MM/yyyy")
            Else
                MsgBox("Ingrese una fecha valida", MsgBoxStyle.Exclamation, Title)
                Exit Sub
            End If
            ' An empty description or id skips the update silently.
            If ds <> "" And id <> "" Then
                ' The parameter order differs from add: the description is val1, the date is val2
                ' and the id is val3.
                ejecutarcomandows("feriados.updfer&val1=" + ds + "&val2=" + tf + "&val3=" + id, "Feriado actualizado")
                MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")
                btnlistarferiado_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The confirmation is asked before the selection is checked. The record removed is the one
    ''' whose idferiado is in the current row. An empty grid does nothing after a Yes.
    ''' </summary>
    Private Sub btnborrarferiado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnborrarferiado.Click
        If Not (nivel = "1" Or nivel = "2") Then
            MsgBox("No tiene privilegios para borrar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        Else
            If MsgBox("¿Confirma que desea borrar el registro seleccionado?", MsgBoxStyle.YesNo, "Borrando datos") = MsgBoxResult.Yes Then
                If DataGridView1.Rows.Count > 0 Then
                    If DataGridView1.CurrentCell Is Nothing Then
                        MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Borrando datos")
                        Exit Sub
                    End If
                    ejecutarcomandows("feriados.delfer&val1=" & Convert.ToString(DataGridView1.CurrentRow.Cells("idferiado").Value), "Feriado eliminado")
                    MsgBox(msg, MsgBoxStyle.Information, "Borrando datos")
                    btnlistarferiado_Click(sender, e)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shared by four inputs. Only numeric characters and control keys such as Backspace get
    ''' through. Any other key is marked Handled so it never reaches the text.
    ''' </summary>
    Private Sub txtrucemp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtrucemp.KeyPress, txtagcontr.KeyPress, cmbIdx.KeyPress, txtagcell.KeyPress
        If Not (Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' One character pattern is applied to six inputs at once, including the user and password
    ''' boxes, so changing it affects all of them.
    ''' </summary>
    Private Sub txtagnomb_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtagnomb.KeyPress, txtnomarea.KeyPress, txtnombreferiado.KeyPress, txtusu.KeyPress, txtpass.KeyPress, txtagsede.KeyPress
        limitartextotextbox("[0-9a-zA-ZñÑ$%&!#.\- ]", e)
    End Sub
    Private Sub cbonomjornada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbonomjornada.KeyPress
        limitartextotextbox("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ\-: ]", e)
    End Sub
    Private Sub txtagdni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtagdni.KeyPress
        limitartextotextbox("[0-9a-zA-Z ]", e)
    End Sub
    Private Sub txtagcorreo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtagcorreo.KeyPress
        limitartextotextbox("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ.@]", e)
    End Sub
    Private Sub cboagTipContrato_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        limitartextotextbox("[0-9a-zA-Z_ñÑáéíóúÁÉÍÓÚ ]", e)
    End Sub
    Private Sub txtnomemp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtnomemp.KeyPress
        limitartextotextbox("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ. ]", e)
    End Sub
    ''' <summary>
    ''' Turns off the save and delete buttons of every section. The list handler then turns back on
    ''' only the pair it needs.
    ''' </summary>
    Private Sub allbuttondisable()
        btnborrarusulector.Enabled = False
        btnguardarus.Enabled = False
        btnborrarlogin.Enabled = False
        btnguardarlogin.Enabled = False
        btnborraremp.Enabled = False
        btnguardaremp.Enabled = False
        btnborrararea.Enabled = False
        btnguardarar.Enabled = False
        btnborrartiempo.Enabled = False
        btnGuardaTiempo.Enabled = False
        btnborrarsedes.Enabled = False
        btnguardarsedes.Enabled = False
        btnborrarferiado.Enabled = False
        btnguardarferiado.Enabled = False
        btnguardarhorario.Enabled = False
        btnguardarhorario2.Enabled = False
    End Sub
    ''' <summary>
    ''' When checked, range mode enables the two range pickers and the month and year inputs and
    ''' disables the single-date picker 1. When unchecked, the reverse applies.
    ''' </summary>
    Private Sub chkrangos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkrangos.CheckedChanged
        If chkrangos.Checked = True Then
            DateTimePicker3.Enabled = True
            DateTimePicker2.Enabled = True
            DateTimePicker1.Enabled = False
            cbomes1.Enabled = True
            numanio1.Enabled = True
        Else
            DateTimePicker3.Enabled = False
            DateTimePicker2.Enabled = False
            cbomes1.Enabled = False
            numanio1.Enabled = False
            DateTimePicker1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Each switch first resets controls and hides the attendance controls. Only tab 0 shows them
    ''' again. Each index sets tabseleccionado, and index 12 sets nothing.
    ''' </summary>
    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl2.SelectedIndexChanged
        restablecercontroles()
        ocultarcontrolasistencia()
        Select Case TabControl2.SelectedIndex
            Case 0
                tabseleccionado = "asistencia"
                mostrarcontrolasistencia()
            Case 1
                cboagsexo.Text = "Masculino"
                cboestcivil.Text = "Soltero"
                tabseleccionado = "trabajadores"
                rdbbd.Checked = True
            Case 2
                tabseleccionado = "contratos"
            Case 3
                tabseleccionado = "horarios"
            Case 4
                ' Reads "segundos" from the first row of "paramdeteccion.seg". An empty table
                ' throws at Rows(0), and so does a value outside the NumericUpDown range when it
                ' is assigned.
                Dim totaldesc As String = creardatatablews("paramdeteccion.seg").Rows(0)("segundos").ToString
                NumericUpDown1.Value = Convert.ToInt32(totaldesc)
                tabseleccionado = "jornadas"
            Case 5
                tabseleccionado = "empresas"
            Case 6
                tabseleccionado = "sedes"
            Case 7
                tabseleccionado = "areas"
            Case 8
                tabseleccionado = "cargos"
            Case 9
                tabseleccionado = "feriados"
            Case 10
                tabseleccionado = "usuarios"
            Case 11
                tabseleccionado = "herramientas"
            Case 12
        End Select
    End Sub
    ''' <summary>
    ''' The exact opposite of mostrarcontrolasistencia for the same eleven controls.
    ''' </summary>
    Public Sub ocultarcontrolasistencia()
        chkrangos.Visible = False
        DateTimePicker3.Visible = False
        Label14.Visible = False
        DateTimePicker2.Visible = False
        Label3.Visible = False
        chkverempresa.Visible = False
        chkversede.Visible = False
        chkverarea.Visible = False
        chkverjornada.Visible = False
        cbolector2.Visible = False
        Label68.Visible = False
    End Sub
    Public Sub mostrarcontrolasistencia()
        chkrangos.Visible = True
        DateTimePicker3.Visible = True
        Label14.Visible = True
        DateTimePicker2.Visible = True
        Label3.Visible = True
        chkverempresa.Visible = True
        chkversede.Visible = True
        chkverarea.Visible = True
        chkverjornada.Visible = True
        cbolector2.Visible = True
        Label68.Visible = True
    End Sub
    ''' <summary>
    ''' Setting Checked to False raises chkrangos_CheckedChanged when the box was checked, which
    ''' re-enables DateTimePicker1. cbolector2 and Label68 stay hidden here, unlike the rest.
    ''' </summary>
    Public Sub restablecercontroles()
        chkrangos.Checked = False

        chkrangos.Visible = True
        DateTimePicker3.Visible = True
        Label14.Visible = True
        DateTimePicker2.Visible = True
        Label3.Visible = True
        chkverempresa.Visible = True
        chkversede.Visible = True
        chkverarea.Visible = True
        chkverjornada.Visible = True
        cbolector2.Visible = False
        Label68.Visible = False

        cbotipreporte.SelectedIndex = 0

        cbomes1.Visible = False
        numanio1.Visible = False
    End Sub

    ''' <summary>
    ''' Reader mode shows the marker checklist and the transfer button and disables adding and
    ''' saving. Database mode reverses this. Because the event fires on both check and uncheck, the
    ''' ElseIf also covers the moment this button is cleared.
    ''' </summary>
    Private Sub rdblector_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdblector.CheckedChanged
        If rdblector.Checked = True Then
            chelstmarcadores.Visible = True
            btntranfhuella2.Visible = True
            chksolohuella.Visible = False
            chksolohuella.Checked = False
            btnagusu.Enabled = False
            btnguardarus.Enabled = False

            btnallcheck.Visible = True
            chelstmarcadores.Visible = True
        ElseIf rdbbd.Checked = True Then
            btntranfhuella2.Visible = False
            chksolohuella.Visible = True
            btnborrarusulector.Enabled = True
            btnagusu.Enabled = True
            btnguardarus.Enabled = True

            btnallcheck.Visible = False
            chelstmarcadores.Visible = False
        End If
    End Sub

    Private Sub rdbbd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbbd.CheckedChanged
        If rdblector.Checked = True Then
            btntranfhuella2.Visible = True
        ElseIf rdbbd.Checked = True Then
            btntranfhuella2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The grid is emptied completely before loading so no earlier columns mix with the sheet. The
    ''' file is read from the sheet named "Hoja1".
    ''' </summary>
    Private Sub AbrirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbrirToolStripMenuItem.Click
        DataGridView1.DataSource = Nothing
        DataGridView1.Columns.Clear()
        DataGridView1.Rows.Clear()
        OpenFileDialog1.Filter = "user(*.xls)|*.xls"
        OpenFileDialog1.FileName = "1_StandardReport.xls"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Cargar(DataGridView1, OpenFileDialog1.FileName, "Hoja1")
            If DataGridView1.Columns.Contains("Id Trabajador") Then
                DataGridView1.Columns("Id Trabajador").Name = "Id Trabajador"
            End If
            If DataGridView1.Columns.Contains("DOI") Then
                ' Only the column Name changes, so code that looks up "DNI" finds the column that
                ' came in as "DOI".
                DataGridView1.Columns("DOI").Name = "DNI"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Form2 is shown before this form closes.
    ''' </summary>
    Private Sub SalirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripMenuItem.Click
        If MsgBox("¿Esta seguro que desea salir de la plataforma?", MsgBoxStyle.YesNo, "Saliendo") = MsgBoxResult.Yes Then
            Form2.Show()
            Me.Close()
        End If
    End Sub

    Private Sub AcercadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcercadeToolStripMenuItem.Click
        Form1.Show()
    End Sub

    ''' <summary>
    ''' "Año" serves as a gray placeholder. It is removed on focus and put back when the box is left
    ''' empty.
    ''' </summary>
    Private Sub txtanio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtanio.GotFocus
        If txtanio.Text = "Año" Then
            txtanio.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Allows only Backspace (code 8) and codes 48 to 57, the digits 0 to 9. The text turns black
    ''' as soon as typing starts, replacing the placeholder gray.
    ''' </summary>
    Private Sub txtanio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtanio.KeyPress
        txtanio.ForeColor = Color.Black
        If Not Asc(e.KeyChar) = 8 Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtanio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtanio.LostFocus
        If txtanio.Text = "" Then
            txtanio.Text = "Año"
            txtanio.ForeColor = Color.Gray
        End If
    End Sub

    Private Sub btnallcheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnallcheck.Click
        Dim boton As Button = CType(sender, Button)
        For i As Short = 0 To chelstmarcadores.Items.Count - 1
            If boton.Text = "Marcar todos" Then
                chelstmarcadores.SetItemChecked(i, True)
            ElseIf boton.Text = "Invertir seleccion" Then
                If chelstmarcadores.GetItemCheckState(i) = CheckState.Checked Then
                    chelstmarcadores.SetItemChecked(i, False)
                Else
                    chelstmarcadores.SetItemChecked(i, True)
                End If
            Else
                chelstmarcadores.SetItemChecked(i, False)
            End If
        Next
        If boton.Text = "Marcar todos" Then
            btnallcheck.Text = "Desmarcar todos"
        Else
            btnallcheck.Text = "Marcar todos"
        End If
    End Sub

    ''' <summary>
    ''' Numbers only the newly added rows. For example, adding 3 rows at index 5 labels them 6, 7
    ''' and 8.
    ''' </summary>
    Private Sub DataGridView1_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded

        For i As Integer = 0 To e.RowCount - 1
            SetRowHeaderNumber(DataGridView1.Rows(e.RowIndex + i))
        Next

        ' A fixed width leaves room for multi-digit row numbers.
        DataGridView1.RowHeadersWidth = 70
    End Sub

    ''' <summary>
    ''' After a removal every row is renumbered, because the rows that followed have moved up and
    ''' their old labels would be off by the count removed.
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        For Each row As DataGridViewRow In DataGridView1.Rows
            SetRowHeaderNumber(row)
        Next
    End Sub

    Private Sub SetRowHeaderNumber(ByRef row As DataGridViewRow)
        row.HeaderCell.Value = String.Format("{0}", row.Index + 1)
    End Sub

    ''' <summary>
    ''' The attendance save button shows only on tab 0. Tab 1 shows the range pickers. The other
    ''' tabs switch to month and year inputs only when report type index 5 is selected.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        btnGuardarAsist.Visible = False
        If TabControl1.SelectedIndex = 0 Then
            btnGuardarAsist.Visible = True
        ElseIf TabControl1.SelectedIndex = 1 Then
            DateTimePicker3.Visible = True
            DateTimePicker2.Visible = True
            cbomes1.Visible = False
            numanio1.Visible = False
        Else
            If cbotipreporte.SelectedIndex = 5 Then
                DateTimePicker3.Visible = False
                DateTimePicker2.Visible = False
                cbomes1.Visible = True
                numanio1.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' All five controls are hidden first. Template 0 then shows only chkdesctard, template 1 shows
    ''' the two discount buttons and two checkboxes, and any other index leaves all of them hidden.
    ''' </summary>
    Private Sub cboplanttilla_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboplanttilla.SelectedIndexChanged
        btnlstdescuento.Visible = False
        btnapldescuento.Visible = False
        chkhornoc.Visible = False
        chkhedesc.Visible = False
        chkdesctard.Visible = False
        Select Case cboplanttilla.SelectedIndex
            Case 0
                chkdesctard.Visible = True
            Case 1
                btnlstdescuento.Visible = True
                btnapldescuento.Visible = True
                chkhornoc.Visible = True
                chkhedesc.Visible = True
        End Select
    End Sub
End Class
