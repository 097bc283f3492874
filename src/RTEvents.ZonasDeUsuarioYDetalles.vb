' Pushes per-user time-zone strings to attendance readers and routes double-clicks on
' DataGridView1 cells to detail, edit or selector dialogs. sta_SetUserTZStr walks the readers in
' dtmarcador, connects with con_lector, writes one string per row of dttxh through the first
' lstaxCZKEM1 control, then disconnects with discon_lector. The dblclick_ handlers read the
' current row's cells by column name ("Id Trabajador", "Nombre", "codusuario") and pick a dialog
' by column index, so they depend on the grid's column order for each report. Reader failures are
' appended to the efnlog file in the application directory instead of being raised, and the
' dialogs are shown modally except opcionesusu and formimagen.
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns -1023 without contacting any reader when dthorario is empty, otherwise 1, even if a
    ''' connection or write failed. dttxh rows need enrollnumber, h1 and h2, and may carry
    ''' habilitartz.
    ''' </summary>
    Public Function sta_SetUserTZStr(ByVal dtmarcador As DataTable, ByVal dthorario As DataTable, ByVal dttxh As DataTable) As Short
        Dim idwErrorCode As Short
        Dim enrollnumber As Integer
        Dim dr() As DataRow
        Dim idx As Integer
        Dim ni As Short
        Dim nm As Short
        Dim ns As Short
        Dim stringTimeZone As String
        idx = -1
        enrollnumber = 0
        idwErrorCode = 0
        If dthorario.Rows.Count <= 0 Then
            escribirlog(My.Application.Info.DirectoryPath & "\efnlog", "No hay horarios: ")
            Return -1023
        End If
        For k As Integer = 0 To dtmarcador.Rows.Count - 1
            ' A reader whose connection fails is skipped with no log entry, and discon_lector is
            ' only called for readers that connected.
            If con_lector(dtmarcador.Rows(k).Item("ip"), dtmarcador.Rows(k).Item("puerto"), dtmarcador.Rows(k).Item("tipo")) = True Then
                For i As Integer = 0 To dttxh.Rows.Count - 1
                    enrollnumber = Convert.ToInt32(dttxh.Rows(i).Item("enrollnumber"))
                    ' A "0" in habilitartz sends the fixed string "50:0:0:1" and skips the
                    ' schedule lookup; when the column is absent, every user takes the lookup
                    ' path.
                    If dttxh.Columns.Contains("habilitartz") = True AndAlso dttxh.Rows(i).Item("habilitartz") = "0" Then
                        ' Every write goes through Item(0) of lstaxCZKEM1, whatever the value of
                        ' k. RefreshData runs after each successful write, so a reader with many
                        ' users is refreshed once per user.
                        If lstaxCZKEM1.Item(0).SetUserTZStr(iMachineNumber, enrollnumber, "50:0:0:1") Then
                            lstaxCZKEM1.Item(0).RefreshData(iMachineNumber)
                        Else
                            lstaxCZKEM1.Item(0).GetLastError(idwErrorCode)
                            escribirlog(My.Application.Info.DirectoryPath & "\efnlog", "Error: " & idwErrorCode & ", Con el usuario" & dttxh.Rows(i).Item("enrollnumber"))
                        End If
                    Else

                        ' Reset for each user so a match found for the previous user cannot carry
                        ' over.
                        idx = -1
                        ' Finds schedule rows whose h1 and h2 equal this user's pair; when several
                        ' match, only the first is used.
                        dr = dthorario.Select("h1 ='" & dttxh.Rows(i).Item("h1") & "' AND h2='" & dttxh.Rows(i).Item("h2") & "'")

                        If dr.Length > 0 Then
                            ' Locates that row's position in dthorario by reference, because
                            ' Select returns the row objects and not their indexes.
                            For j As Integer = 0 To dthorario.Rows.Count - 1
                                If dthorario.Rows(j) Is dr(0) Then
                                    idx = j
                                    Exit For
                                End If
                            Next
                        End If
                        ' The time-zone number is the 1-based row position: a match at row 2 gives
                        ' idx 2 and the string "3:0:0:1", while no match leaves idx at -1 and
                        ' gives "0:0:0:1".
                        ni = idx + 1 : nm = 0 : ns = 0
                        stringTimeZone = ni.ToString() + ":" + nm.ToString() + ":" + ns.ToString() + ":1"
                        If lstaxCZKEM1.Item(0).SetUserTZStr(iMachineNumber, enrollnumber, stringTimeZone) Then
                            lstaxCZKEM1.Item(0).RefreshData(iMachineNumber)
                        Else
                            lstaxCZKEM1.Item(0).GetLastError(idwErrorCode)
                            escribirlog(My.Application.Info.DirectoryPath & "\efnlog", "Error: " & idwErrorCode & ", Con el usuario" & dttxh.Rows(i).Item("enrollnumber"))
                        End If

                    End If

                Next
                ' Called after all users of this reader are written and before the next reader is
                ' connected.
                discon_lector(dtmarcador.Rows(k).Item("tipo"))
            End If
        Next
        Return 1
    End Function
    ''' <summary>
    ''' Opens a preview for column 23 or 25 of the payroll grid, limited to the month chosen in
    ''' cbomes1 and numanio1 and split at a company-specific day.
    ''' </summary>
    Public Sub dblclick_planilla(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim row() As DataRow
        Dim idempresaini As Integer = 0
        Dim f As preview
        Dim f1 As preview
        ' Takes the seventh field (index 6) of the selected company's row as a day offset; an
        ' empty value leaves it at 0.
        row = cboempresa.DataSource.Select("ID_Empresa ='" & cboempresa.SelectedValue & "'")
        If row.Length > 0 Then
            If row(0).ItemArray(6) <> "" Then
                idempresaini = Convert.ToInt32(row(0).ItemArray(6))
            End If
        End If
        ' And evaluates both sides; both branches require more than 23 columns before reading the
        ' header text.
        If e.ColumnIndex = 23 And DataGridView1.Columns.Count > 23 Then
            f = New preview
            f.Text = "Detalle_de_" & DataGridView1.Columns(e.ColumnIndex).HeaderText
            ' The dates are built as "01/MM/yyyy" strings, so parsing relies on a culture that
            ' reads the day first. For March 2024 with offset 20: f1 is 01/03/2024, f2 is
            ' 20/03/2024, f1a is 21/03/2024 and f2a is 31/03/2024. With offset 0, f2 falls on the
            ' last day of the previous month and f1a on the first.
            f.f1 = CDate("01/" & (cbomes1.SelectedIndex + 1).ToString("00") & "/" & (numanio1.Value).ToString("0000"))
            f.f2 = Convert.ToDateTime("01/" & (cbomes1.SelectedIndex + 1).ToString("00") & "/" & (numanio1.Value).ToString("0000")).AddDays(idempresaini - 1).ToString("dd/MM/yyyy")
            f.f1a = Convert.ToDateTime("01/" & (cbomes1.SelectedIndex + 1).ToString("00") & "/" & (numanio1.Value).ToString("0000")).AddDays(idempresaini).ToString("dd/MM/yyyy")
            f.f2a = Convert.ToDateTime("01/" & (cbomes1.SelectedIndex + 1).ToString("00") & "/" & (numanio1.Value).ToString("0000")).AddMonths(1).AddDays(-1).ToString("dd/MM/yyyy")

            f.lblnombre.Text = DataGridView1.CurrentRow.Cells("Nombre").Value.ToString
            f.enrollnumber = DataGridView1.CurrentRow.Cells("Id Trabajador").Value.ToString
            f.btnexport.Visible = False
            f.NumericUpDown2.Visible = False
            f.chk2.Visible = False
            ' columgreen is set before simulacion is called; the column 25 branch uses 11 and
            ' calls simulacion_tardanza instead.
            f.columgreen = 28


            f.simulacion()
            f.ShowDialog()
        End If
        If e.ColumnIndex = 25 And DataGridView1.Columns.Count > 23 Then
            f1 = New preview
            f1.Text = "Detalle_de_" & DataGridView1.Columns(e.ColumnIndex).HeaderText
            f1.f1 = CDate("01/" & (cbomes1.SelectedIndex + 1).ToString("00") & "/" & (numanio1.Value).ToString("0000"))
            f1.f2 = Convert.ToDateTime("01/" & (cbomes1.SelectedIndex + 1).ToString("00") & "/" & (numanio1.Value).ToString("0000")).AddDays(idempresaini - 1).ToString("dd/MM/yyyy")
            f1.f1a = Convert.ToDateTime("01/" & (cbomes1.SelectedIndex + 1).ToString("00") & "/" & (numanio1.Value).ToString("0000")).AddDays(idempresaini).ToString("dd/MM/yyyy")
            f1.f2a = Convert.ToDateTime("01/" & (cbomes1.SelectedIndex + 1).ToString("00") & "/" & (numanio1.Value).ToString("0000")).AddMonths(1).AddDays(-1).ToString("dd/MM/yyyy")

            f1.lblnombre.Text = DataGridView1.CurrentRow.Cells("Nombre").Value.ToString
            f1.enrollnumber = DataGridView1.CurrentRow.Cells("Id Trabajador").Value.ToString
            f1.btnexport.Visible = False
            f1.NumericUpDown2.Visible = False
            f1.chk2.Visible = False
            f1.columgreen = 11
            f1.simulacion_tardanza()
            f1.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Columns 4 to 12 open opcionesusu on the tab that matches the clicked column, filtered from
    ''' DateTimePicker3 (start) to DateTimePicker2 (end); any other column opens a preview.
    ''' </summary>
    Public Sub dblclick_asist(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If e.ColumnIndex >= 4 And e.ColumnIndex <= 12 And DataGridView1.Columns.Count > 8 Then
            opcionesusu.Show()
            Dim codusuario As String
            ' Uses the third field of the first dtusugral row with this enrollnumber; if no row
            ' matches, indexing (0) throws.
            codusuario = dtusugral.Select("enrollnumber='" & DataGridView1.CurrentRow.Cells("Id Trabajador").Value & "'")(0).ItemArray(2).ToString
            opcionesusu.codusuario = codusuario
            opcionesusu.enrollnumber = Convert.ToString(DataGridView1.CurrentRow.Cells("Id Trabajador").Value).ToString
            opcionesusu.pasarvariables(Convert.ToString(DataGridView1.CurrentRow.Cells("Nombre").Value))
            ' Checks the default-instance backing field of opcionesusu, which Show has already
            ' created here.
            If My.Forms.m_opcionesusu IsNot Nothing Then
                Select Case DataGridView1.CurrentCell.ColumnIndex
                    Case 4, 5
                        opcionesusu.TabControl1.SelectedIndex = 1
                        opcionesusu.dtpperini.Value = DateTimePicker3.Value
                        opcionesusu.dtpperfin.Value = DateTimePicker2.Value
                        opcionesusu.listarpermisos(sender, e)
                    Case 6, 7
                        opcionesusu.TabControl1.SelectedIndex = 0
                        opcionesusu.dtpjusini.Value = DateTimePicker3.Value
                        opcionesusu.dtpjusfin.Value = DateTimePicker2.Value
                        opcionesusu.listarjusti(sender, e)
                    Case 8, 9
                        opcionesusu.TabControl1.SelectedIndex = 2
                        opcionesusu.dtpcomini.Value = DateTimePicker3.Value
                        opcionesusu.dtpcomfin.Value = DateTimePicker2.Value
                        opcionesusu.listarcompensaciones(sender, e)
                    Case 10
                        opcionesusu.TabControl1.SelectedIndex = 3
                        opcionesusu.cbotipsubs.SelectedIndex = 0
                        opcionesusu.dtpsubini.Value = DateTimePicker3.Value
                        opcionesusu.dtpsubfin.Value = DateTimePicker2.Value
                        opcionesusu.listarsubsidio(sender, e)
                    ' Columns 10 and 11 share tab 3 and differ only in the cbotipsubs index (0 or
                    ' 1) set before listarsubsidio runs.
                    Case 11
                        opcionesusu.TabControl1.SelectedIndex = 3
                        opcionesusu.cbotipsubs.SelectedIndex = 1
                        opcionesusu.dtpsubini.Value = DateTimePicker3.Value
                        opcionesusu.dtpsubfin.Value = DateTimePicker2.Value
                        opcionesusu.listarsubsidio(sender, e)
                    Case 12
                        opcionesusu.TabControl1.SelectedIndex = 4
                        opcionesusu.dtpvacini.Value = DateTimePicker3.Value
                        opcionesusu.dtpvacfin.Value = DateTimePicker2.Value
                        opcionesusu.listarvacaciones(sender, e)
                    Case Else
                        opcionesusu.listarjusti(sender, e)
                End Select
                opcionesusu.Activate()
            End If
        Else
            ' The window title uses e.ColumnIndex, while colindex and the Select Case use
            ' CurrentCell, so both are expected to point to the same column.
            Dim f As New preview
            f.colindex = Me.DataGridView1.CurrentCell.ColumnIndex
            f.Text = "Detalle_de_" & DataGridView1.Columns(e.ColumnIndex).HeaderText
            f.f1 = DateTimePicker3.Value
            f.f2 = DateTimePicker2.Value
            f.lblnombre.Text = DataGridView1.CurrentRow.Cells("Nombre").Value.ToString
            f.enrollnumber = DataGridView1.CurrentRow.Cells("Id Trabajador").Value.ToString
            f.btnexport.Visible = False
            f.NumericUpDown2.Visible = False

            f.chk2.Visible = False
            ' Each case sets columgreen, and sometimes Width, before calling its loader; a column
            ' with no case, such as 0 to 2 or past 23, shows the preview with only the header
            ' fields filled.
            Select Case DataGridView1.CurrentCell.ColumnIndex
                Case 3
                    f.Width = 345
                    f.faltas()
                Case 13, 14, 15, 16
                    f.feriados()
                Case 17, 18
                    If DataGridView1.CurrentCell.ColumnIndex = 17 Then
                        f.columgreen = 15
                    End If
                    If DataGridView1.CurrentCell.ColumnIndex = 18 Then
                        f.columgreen = 16
                    End If
                    f.horasextra()
                Case 19, 20, 21
                    If DataGridView1.CurrentCell.ColumnIndex = 19 Then
                        f.columgreen = 32
                    End If
                    If DataGridView1.CurrentCell.ColumnIndex = 20 Then
                        f.columgreen = 33
                    End If
                    If DataGridView1.CurrentCell.ColumnIndex = 21 Then
                        f.columgreen = 31
                    End If
                    f.asistencia()


                Case 22
                    f.columgreen = 11
                    f.incumplimiento()
                Case 23
                    f.columgreen = 13

                    f.Width = 900

                    ' Called with two empty strings, unlike the other loaders, which take no
                    ' arguments.
                    f.tardanzas("", "")
            End Select
            f.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Only columns 7 and 10 (history), 8 (ingresohorario) and 11 (salidahorario) show a dialog;
    ''' clicks on 6, 9, 12, 13 or any other column do nothing.
    ''' </summary>
    Public Sub dblclick_controlacceso(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim f As New preview

        f.Text = "Detalle de " & DataGridView1.Columns(e.ColumnIndex).HeaderText
        Select Case DataGridView1.CurrentCell.ColumnIndex
            Case 6, 9

            Case 7, 10

                f.Width = 600
                f.codregistro = DataGridView1.CurrentRow.Cells("codregistro").Value
                ' historialMod gets the clicked column index, so columns 7 and 10 can load
                ' different histories for the same codregistro and Fecha.
                f.historialMod(e.ColumnIndex, DataGridView1.CurrentRow.Cells("codregistro").Value, DataGridView1.CurrentRow.Cells("Fecha").Value)
                f.ShowDialog()

            Case 8
                f.enrollnumber = DataGridView1.CurrentRow.Cells("Id Trabajador").Value
                ' Case 8 converts Fecha with Convert.ToDateTime, while case 11 assigns the cell
                ' value directly and relies on implicit conversion.
                f.f1 = Convert.ToDateTime(DataGridView1.CurrentRow.Cells("Fecha").Value)
                f.Width = 545
                f.Height = 245

                f.ingresohorario()
                f.ShowDialog()
            Case 11
                f.enrollnumber = DataGridView1.CurrentRow.Cells("Id Trabajador").Value
                f.f1 = DataGridView1.CurrentRow.Cells("Fecha").Value
                f.Width = 545
                f.Height = 245

                f.salidahorario()
                f.ShowDialog()

            Case 12

            Case 13


        End Select


    End Sub
    Public Sub dblclick_trabaj(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' A column index of -1 means the row header was double-clicked, which opens the full
        ' employee editor; a cell click opens the dialog for that field.
        If e.ColumnIndex = -1 Then
            Dim f = New editarusu

            ' Each field is copied only when the cell is not empty, so editarusu keeps its own
            ' defaults for blank cells.
            If DataGridView1.CurrentRow.Cells("codusuario").Value <> "" Then f.codusu = DataGridView1.CurrentRow.Cells("codusuario").Value
            If DataGridView1.CurrentRow.Cells("Id Trabajador").Value <> "" Then f.enrollnumber = DataGridView1.CurrentRow.Cells("Id Trabajador").Value
            If DataGridView1.CurrentRow.Cells("Nombre").Value <> "" Then f.nombres = DataGridView1.CurrentRow.Cells("Nombre").Value
            If DataGridView1.CurrentRow.Cells("DNI").Value <> "" Then f.dni = DataGridView1.CurrentRow.Cells("DNI").Value
            If DataGridView1.CurrentRow.Cells("Contraseña").Value <> "" Then f.passlogueo = DataGridView1.CurrentRow.Cells("Contraseña").Value
            If DataGridView1.CurrentRow.Cells("Telefono").Value <> "" Then f.telefono = DataGridView1.CurrentRow.Cells("Telefono").Value
            If DataGridView1.CurrentRow.Cells("Fecha Nac.2").Value <> "" Then f.fnac = DataGridView1.CurrentRow.Cells("Fecha Nac.2").Value
            If DataGridView1.CurrentRow.Cells("Sueldo").Value <> "" Then f.sueldo = DataGridView1.CurrentRow.Cells("Sueldo").Value
            If DataGridView1.CurrentRow.Cells("Correo").Value <> "" Then f.correo = DataGridView1.CurrentRow.Cells("Correo").Value
            If DataGridView1.Columns.Contains("asigfam") Then f.asigfam = DataGridView1.CurrentRow.Cells("asigfam").Value.ToString
            If DataGridView1.Columns.Contains("Activo2") Then f.chkact.Checked = (DataGridView1.CurrentRow.Cells("Activo2").Value.ToString = "1")

            If DataGridView1.CurrentRow.Cells("Estado Civ.2").Value <> "" Then
                If DataGridView1.CurrentRow.Cells("Estado Civ.2").Value <> "" Then
                    ' Keeps the third space-separated word of the display text; a value with fewer
                    ' than three words makes the (2) index throw.
                    f.ecivil = DataGridView1.CurrentRow.Cells("Estado Civ.2").Value.ToString.Split(" ")(2)
                End If
            End If
            If DataGridView1.CurrentRow.Cells("Sexo2").Value <> "" Then
                If DataGridView1.CurrentRow.Cells("Sexo2").Value <> "" Then
                    f.sexo = DataGridView1.CurrentRow.Cells("Sexo2").Value.ToString.Split(" ")(2)
                End If
            End If
            f.ShowDialog()
        Else
            ' The first three columns open opcionesusu on its justification list.
            If DataGridView1.CurrentCellAddress.X < 3 Then
                opcionesusu.Show()
                opcionesusu.enrollnumber = Convert.ToString(DataGridView1.CurrentRow.Cells("Id Trabajador").Value).ToString
                opcionesusu.codusuario = Convert.ToString(DataGridView1.CurrentRow.Cells("codusuario").Value)
                opcionesusu.pasarvariables(Convert.ToString(DataGridView1.CurrentRow.Cells("nombre").Value))
                If My.Forms.m_opcionesusu IsNot Nothing Then
                    opcionesusu.listarjusti(sender, e)
                    opcionesusu.Activate()

                End If
            End If
            ' The checks below are independent, so if several of these cells are selected at once,
            ' their dialogs open one after another.
            If DataGridView1.CurrentRow.Cells("Contrato").Selected Or DataGridView1.CurrentRow.Cells("Sueldo").Selected Or DataGridView1.CurrentRow.Cells("Fecha Ing.").Selected Or DataGridView1.CurrentRow.Cells("Fecha Cese").Selected Then
                Dim selectcontr As New asignarcontrato
                selectcontr.codusuario = Convert.ToString(DataGridView1.CurrentRow.Cells("codusuario").Value)
                ' The helper column is added on first use and hidden again once the dialog closes,
                ' since Columns.Add creates it visible.
                If DataGridView1.Columns.Contains("upd_contr") = False Then  'verificar si existe la columna
                    DataGridView1.Columns.Add("upd_contr", "upd_contr")
                End If
                selectcontr.cargardatos()
                selectcontr.ShowDialog()
                DataGridView1.Columns("upd_contr").Visible = False
            End If
            If DataGridView1.CurrentRow.Cells("Sede").Selected Then
                If DataGridView1.Columns.Contains("upd_sede") = False Then  'verificar si existe la columna
                    DataGridView1.Columns.Add("upd_sede", "upd_sede")
                End If
                Dim selectsede As New selectsede
                selectsede.codusuario = Convert.ToString(DataGridView1.CurrentRow.Cells("codusuario").Value)
                ' Passes whatever the helper column holds for this row; Convert.ToString turns an
                ' unset cell into an empty string.
                selectsede.seleccionados = Convert.ToString(DataGridView1.CurrentRow.Cells("upd_sede").Value)
                selectsede.ShowDialog()
                DataGridView1.Columns("upd_sede").Visible = False
            End If
            If DataGridView1.CurrentRow.Cells("Area").Selected Then
                If DataGridView1.Columns.Contains("upd_area") = False Then  'verificar si existe la columna
                    DataGridView1.Columns.Add("upd_area", "upd_area")
                    ' Only upd_area gets a "0" seed for the current row when its column is
                    ' created, so selectarea receives "0" instead of an empty string the first
                    ' time.
                    DataGridView1.CurrentRow.Cells("upd_area").Value = "0"
                End If
                Dim selectarea As New selectarea
                selectarea.codusuario = Convert.ToString(DataGridView1.CurrentRow.Cells("codusuario").Value)
                selectarea.seleccionados = Convert.ToString(DataGridView1.CurrentRow.Cells("upd_area").Value)
                selectarea.ShowDialog()
                DataGridView1.Columns("upd_area").Visible = False
            End If
            If DataGridView1.CurrentRow.Cells("Empresa").Selected Then
                If DataGridView1.Columns.Contains("upd_empr") = False Then  'verificar si existe la columna
                    DataGridView1.Columns.Add("upd_empr", "upd_empr")
                End If
                Dim selectempr As New selectempr
                selectempr.codusuario = Convert.ToString(DataGridView1.CurrentRow.Cells("codusuario").Value)
                selectempr.seleccionados = Convert.ToString(DataGridView1.CurrentRow.Cells("upd_empr").Value)
                selectempr.ShowDialog()
                DataGridView1.Columns("upd_empr").Visible = False
            End If
            If DataGridView1.CurrentRow.Cells("Marcador").Selected Then
                If DataGridView1.Columns.Contains("upd_marcad") = False Then  'verificar si existe la columna
                    DataGridView1.Columns.Add("upd_marcad", "upd_marcad")
                End If
                Dim selectmarc As New selectmarcador
                selectmarc.codusuario = Convert.ToString(DataGridView1.CurrentRow.Cells("codusuario").Value)
                selectmarc.seleccionados = Convert.ToString(DataGridView1.CurrentRow.Cells("upd_marcad").Value)
                selectmarc.ShowDialog()
                DataGridView1.Columns("upd_marcad").Visible = False
            End If
            If DataGridView1.CurrentRow.Cells("Firma").Selected Then
                ' Shown before idusuario is set and cargarimagen is called, so the image loads
                ' into a form that is already visible.
                formimagen.Show()
                formimagen.idusuario = Convert.ToString(DataGridView1.CurrentRow.Cells("Id Trabajador").Value)
                formimagen.cargarimagen()
            End If
        End If
    End Sub

End Class
