''' <summary>
''' The attendance jobs through the main window's own handlers against the stand-in: A1 reports
''' and their exports, A2 drill-downs (preview), A3 raw punches, one row's edit, the overtime
''' editor and the closing day, A4 month processing, and R2's copy of a reader's punches into the
''' database. The data (a company, site, area, shift 08:00 +5 min tolerance to 17:00, a worker, his
''' May 2024 schedule, a holiday and his punches on the stand-in terminal) is entered once per run.
''' </summary>
Public Class AsistenciaTests
    Inherits PruebaUi

    ' Punches of May 2024 (schedule on days 6 to 10, holiday on the 9th): the 6th 20 minutes late,
    ' the 7th one hour of overtime (and a stray punch at 12:30), the 8th absent, the 10th leaves 30 minutes early.
    Private Shared ReadOnly Marcas As String() = {"2024-05-06 08:20:00", "2024-05-06 17:00:00", "2024-05-07 08:00:00", "2024-05-07 12:30:00", "2024-05-07 18:00:00",
                                                  "2024-05-09 08:00:00", "2024-05-09 17:00:00", "2024-05-10 08:00:00", "2024-05-10 16:30:00"}
    ''' <summary>
    ''' Shared because xUnit builds a new instance for every test. Preparar sets it only after all
    ''' data is in, so if a run fails midway, the next test's constructor enters everything again.
    ''' </summary>
    Private Shared listo As Boolean
    ''' <summary>
    ''' Filled by Preparar and read by the tests: the company id, the shift code, the worker's
    ''' enroll number and his name.
    ''' </summary>
    Private Shared codemp, codjor, enroll, nombre As String

    Public Sub New(ByVal servidor As ServidorWs)
        MyBase.New(servidor)
        Preparar()
        ' Drops the messages of Preparar and of earlier tests, so each test's Mensajes asserts see
        ' only its own dialogs.
        Mensajes.Clear()
    End Sub

    ''' <summary>Picks in a combo, after its own list is loaded by handler, the item whose column holds texto; gives its value.</summary>
    Private Shared Function Elegir(ByVal f As RTEvents, ByVal combo As ComboBox, ByVal handler As String, ByVal columna As String, ByVal texto As String) As String
        ' The DropDown handler fills the combo's DataSource. Select then takes the first row whose
        ' column equals texto, and indexing with (0) throws IndexOutOfRangeException when nothing
        ' matches.
        Invocar(f, handler, combo, EventArgs.Empty)
        Dim valor = CType(combo.DataSource, DataTable).Select(columna & "='" & texto & "'")(0)(combo.ValueMember).ToString
        combo.SelectedValue = valor
        Return valor
    End Function

    ''' <summary>The tax regime of a new company (Empresas tab).</summary>
    Private Shared Sub Regimen(ByVal f As RTEvents)
        Invocar(f, "cboregimentrib_DropDown", f.cboregimentrib, EventArgs.Empty)
        f.cboregimentrib.SelectedValue = "2"
        ' WinForms raises SelectionChangeCommitted only on a user's choice, not when SelectedValue
        ' is set in code, so the handler is invoked by hand.
        Invocar(f, "cboregimentrib_SelectionChangeCommitted", f.cboregimentrib, EventArgs.Empty)
    End Sub

    ''' <summary>The punch lines of the worker for the stand-in terminal.</summary>
    Private Shared Function Terminal(ByVal marcas As IEnumerable(Of String)) As String
        ' Lines in the CZKEM file layout: one USER line with password 1, privilege 0 and enabled
        ' 1, then one LOG line per punch with verify mode 1, in/out 0 and work code 0.
        Return LectoresTests.Terminal({"USER|" & enroll & "|" & nombre & "|1|0|1|"}.Concat(marcas.Select(Function(m) "LOG|" & enroll & "|1|0|" & m & "|0")).ToArray())
    End Function

    ''' <summary>R2: copies the terminal's punches of May 2024 to the database (Herramientas, action 1).</summary>
    Private Shared Sub CopiarMarcaciones()
        Dim f = LectoresTests.ConLector("chlstlector")
        f.TabControl2.SelectedIndex = 11
        ' The whole of May, so every punch in Marcas falls inside the copy window.
        f.dtpinisincro.Value = New Date(2024, 5, 1)
        f.dtpfinsincro.Value = New Date(2024, 5, 31)
        f.cbosincroaccion.SelectedIndex = 1
        Clic(f, "Accion_Click")
    End Sub

    Private Shared Sub Preparar()
        If listo Then Return
        ' Six hex characters of a new Guid make this run's names unique, which lets the later
        ' Select filters by name find only this run's rows.
        Dim id = Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim f = Abrir(5)
        f.txtnomemp.Text = "Empresa Asis " & id
        f.txtrucemp.Text = "20111111111"
        Regimen(f)
        Clic(f, "btncrearemp_Click")
        f.TabControl2.SelectedIndex = 6
        f.txtagsede.Text = "Sede Asis " & id
        Clic(f, "btnagsedes_Click")
        f.TabControl2.SelectedIndex = 7
        f.txtnomarea.Text = "Area Asis " & id
        Clic(f, "btnagrarea_Click")
        f.TabControl2.SelectedIndex = 9
        f.txtnombreferiado.Text = "Feriado Asis " & id
        f.DateTimePicker4.Value = New Date(2024, 5, 9)
        Clic(f, "btnagferiado_Click")

        f.TabControl2.SelectedIndex = 4
        f.cbonomjornada.Text = "Turno Asis " & id
        f.cbointervalo.Text = "Diaria"
        f.chkautobreak.Checked = True
        Clic(f, "btnagjornada_Click")
        ' Takes the text before the first "-" of the shift combo as the shift code, which the
        ' schedule grid and the June assignment use.
        codjor = f.cbonomjornada.Text.Split("-"c)(0)
        Invocar(f, "cbonomjornadadet_Click", f.cbonomjornadadet, EventArgs.Empty)
        For Each hora In {8, 17}
            ' Detail item 0 gets 08:00 with 5 minutes of tolerance and item 1 gets 17:00 with
            ' none, both with the same -60 and 120 window.
            f.cbonomjornadadet.SelectedIndex = If(hora = 8, 0, 1)
            f.dtphorario.Value = Today.AddHours(hora)
            f.NumAntes.Value = -60
            f.NumDespues.Value = 120
            f.Numtolerancia.Value = If(hora = 8, 5, 0)
            Clic(f, "btnagrjordet_Click")
        Next

        f.TabControl2.SelectedIndex = 1
        nombre = "Trabajador Asis " & id
        f.txtagnomb.Text = nombre
        ' An eight-digit number; Random.Next excludes its upper bound, so the value lies from
        ' 10000000 to 99999998.
        f.txtagdni.Text = New Random().Next(10000000, 99999999).ToString
        codemp = Elegir(f, f.cboempresa, "cboempresa_DropDown", "Empresa", "Empresa Asis " & id)
        Elegir(f, f.cbosede, "cbosede_DropDown", "sede", "Sede Asis " & id)
        Elegir(f, f.cboagarea, "cboagarea_DropDown", "nombre", "Area Asis " & id)
        Clic(f, "btnagusu_Click")
        ' The enroll number the program gave the new worker, found by his run-unique name. It keys
        ' his terminal punches and every Fila lookup by "Id Trabajador".
        enroll = creardatatablews("usuarios.listusu").Select("nombres='" & nombre & "'")(0)("enrollnumber").ToString

        f.TabControl2.SelectedIndex = 3
        f.cbomeshorario.SelectedIndex = 5
        f.txtaniohorartio.Value = 2024
        Elegir(f, f.cboempresa, "cboempresa_DropDown", "ID_Empresa", codemp)
        Clic(f, "btnHorario_Click")
        For dia As Integer = 6 To 10
            ' The grid column for day d is d + 2 (day 6 is column 8), so days 6 to 10 get the
            ' shift. The 9th among them is the holiday entered above.
            f.DataGridView1.Rows(0).Cells(dia + 2).Value = codjor
        Next
        Clic(f, "btnguardarhorario_Click")

        f.TabControl2.SelectedIndex = 0
        f.cbotipreporte.SelectedIndex = 4
        Elegir(f, f.cboempresa, "cboempresa_DropDown", "ID_Empresa", codemp)
        Invocar(f, "cboempresa_DropDownClosed", f.cboempresa, EventArgs.Empty)
        ' Planilla and Boleta (reports 4 and 5) warn until the company has a closing day, as
        ' SinDiaDeCierrePlanillaYBoletaAvisanHastaQueSeFija checks.
        f.nmdiacierre.Value = 28
        Clic(f, "btnfcierre_Click")

        ' Writes the terminal with all nine punches and copies them into the database; only after
        ' this is listo set.
        Terminal(Marcas)
        CopiarMarcaciones()
        f.Close()
        listo = True
    End Sub

    ''' <summary>Runs report tipo (cbotipreporte) for the worker's company over 6 to 10 May 2024 (May 2024 for 4 and 5).</summary>
    Private Shared Function Reporte(ByVal tipo As Integer) As DataGridView
        Dim f = Abrir(0)
        f.TabControl1.SelectedIndex = 0
        f.cbotipreporte.SelectedIndex = tipo
        f.chkrangos.Checked = True
        f.DateTimePicker3.Value = New Date(2024, 5, 6)
        f.DateTimePicker2.Value = New Date(2024, 5, 10)
        ' Month index 4 with year 2024 is the May that the monthly reports 4 and 5 read; the date
        ' pickers serve the range reports.
        f.cbomes1.SelectedIndex = 4
        f.numanio1.Value = 2024
        f.cbotrabajador.Text = ""
        Elegir(f, f.cboempresa, "cboempresa_DropDown", "ID_Empresa", codemp)
        Invocar(f, "cboempresa_DropDownClosed", f.cboempresa, EventArgs.Empty)
        Clic(f, "btnbucar_Click")
        Return f.DataGridView1
    End Function

    Private Shared Function Texto(ByVal r As DataGridViewRow, ByVal columna As String) As String
        Return Convert.ToString(r.Cells(columna).Value)
    End Function

    ''' <summary>Double-clicks cell columna of row r of the main grid and runs accion on the preview that opens.</summary>
    Private Shared Sub Detalle(ByVal r As DataGridViewRow, ByVal columna As Integer, ByVal accion As Action(Of preview))
        Dim g = r.DataGridView
        g.CurrentCell = r.Cells(columna)
        EnDialogo(Of preview)(Sub() Invocar(Principal(), "DataGridView1_CellDoubleClick", g, New DataGridViewCellEventArgs(columna, r.Index)), accion)
    End Sub

    Private Shared Function Columna(ByVal p As preview, ByVal fecha As String, ByVal titulo As String) As String
        Dim g = p.dgvpreview
        ' The header match ignores case. First throws InvalidOperationException when no column or
        ' row matches, which fails the test at once.
        Dim c = g.Columns.Cast(Of DataGridViewColumn).First(Function(x) x.HeaderText.Equals(titulo, StringComparison.OrdinalIgnoreCase)).Index
        ' The row is the first whose first cell starts with fecha, so passing "TOTAL:" picks the
        ' totals row.
        Return Convert.ToString(g.Rows.Cast(Of DataGridViewRow).First(Function(x) Convert.ToString(x.Cells(0).Value).StartsWith(fecha)).Cells(c).Value)
    End Function

    ' ---------------------------------------------------------------- A1 reports

    <Fact>
    Public Sub ControlDeAccesoDaLasMarcacionesDeCadaDia()
        Dim g = Reporte(0)
        ' The 6th's real entry is the late 08:20 punch, and the 7th's real exit is 18:00, not the
        ' stray 12:30. The absent 8th has no entry.
        Assert.Equal("08:20:00", Texto(Fila(g, "Fecha", "06/05/2024"), "Ingreso Real"))
        Assert.Equal("18:00:00", Texto(Fila(g, "Fecha", "07/05/2024"), "Salida Real"))
        Assert.Equal("", Texto(Fila(g, "Fecha", "08/05/2024"), "Ingreso Real"))
    End Sub

    <Fact>
    Public Sub AsistenciaTotalizaFaltasTardanzaYFeriados()
        Dim f = Abrir(0)
        f.cbotipreporte.SelectedIndex = 1
        ' This first search, with no range ticked, must give the single warning asserted last;
        ' only the Reporte(1) call yields the row.
        f.chkrangos.Checked = False
        Clic(f, "btnbucar_Click")
        Dim r = Fila(Reporte(1), "Id Trabajador", enroll)
        ' One absence (the 8th); 20 - 5 = 15 minutes late (08:20 against 08:00 with 5 of
        ' tolerance); and one holiday worked (the 9th).
        Assert.Equal({"1", "15", "1"}, {Texto(r, "Nº Falta"), Texto(r, "Tardanza"), Texto(r, "Feriados Laborados")})
        Assert.Equal({"Este reporte requiere un rango"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub MinisterioDeTrabajoDaLasHorasTrabajadasYSeExporta()
        Dim r = Fila(Reporte(2), "Fecha", "06/05/2024")
        ' From 08:20 to 17:00 on the 6th is 8 hours 40 minutes.
        Assert.Equal("08:40:00", Texto(r, "Horas Trabajadas"))
        ' A fresh folder, so Single() finds exactly the one Rep_* file the export writes. The file
        ' must also carry the company's tax number 20111111111.
        ruta = CarpetaNueva()
        Clic(Principal(), "GuardarToolStripMenuItem_Click")
        Dim contenido = File.ReadAllText(Directory.GetFiles(ruta, "Rep_*").Single())
        Assert.Contains("08:40:00", contenido)
        Assert.Contains("20111111111", contenido)
        Directory.Delete(ruta, True)
    End Sub

    <Fact>
    Public Sub IncumplimientoDaLaTardanzaMenosLaToleranciaYLaSalidaAnticipada()
        Dim g = Reporte(3)
        ' Lateness is 20 - 5 = 15 minutes. On the 10th he left at 16:30, 30 minutes before 17:00.
        Assert.Equal("15", Texto(Fila(g, "fecha", "06/05/2024"), "Tardanza"))
        Assert.Equal("Si", Texto(Fila(g, "fecha", "08/05/2024"), "Falta"))
        Assert.Equal("30", Texto(Fila(g, "fecha", "10/05/2024"), "Salida Anticipada"))
    End Sub

    <Fact>
    Public Sub PlanillaDaFaltasYTardanzaSoloAlAdministrador()
        ' With level 3, the search below is refused, giving the one message asserted at the end.
        nivel = "3"
        Dim f = Principal()
        f.Show()
        f.cbotipreporte.SelectedIndex = 4
        Clic(f, "btnbucar_Click")
        Dim r = Fila(Reporte(4), "Id Trabajador", enroll)
        ' The same totals as the summary: one absence and 15 minutes late.
        Assert.Equal({"1", "15"}, {Texto(r, "Faltas"), Texto(r, "Tardanza")})
        Assert.Equal({"No tiene privilegios para generar este reporte"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub BoletaDePagoSeMuestraYSeExporta()
        Dim r = Fila(Reporte(5), "a", "Dias laborados")
        Assert.Equal({"1", "15"}, {Texto(r, "d"), Texto(r, "f")})
        ruta = CarpetaNueva()
        Clic(Principal(), "GuardarToolStripMenuItem_Click")
        Dim contenido = File.ReadAllText(Directory.GetFiles(ruta, "Rep_*").Single())
        Assert.Contains("Tardanza (min)", contenido)
        Assert.Contains(nombre, contenido)
        Directory.Delete(ruta, True)
    End Sub

    <Fact>
    Public Sub SinDiaDeCierrePlanillaYBoletaAvisanHastaQueSeFija()
        Dim f = Abrir(5)
        ' A second company with no closing day, so both monthly reports must warn for it.
        Dim otra = "Empresa Cierre " & Guid.NewGuid().ToString("N").Substring(0, 6)
        f.txtnomemp.Text = otra
        f.txtrucemp.Text = "20222222222"
        Regimen(f)
        Clic(f, "btncrearemp_Click")
        f.TabControl2.SelectedIndex = 0
        ' Drops the messages from creating the company, so the final assert counts only the
        ' warnings.
        Mensajes.Clear()
        For Each tipo In {4, 5}
            f.cbotipreporte.SelectedIndex = tipo
            f.chkrangos.Checked = True
            Elegir(f, f.cboempresa, "cboempresa_DropDown", "Empresa", otra)
            Invocar(f, "cboempresa_DropDownClosed", f.cboempresa, EventArgs.Empty)
            ' Setting SelectedIndex to the value it already holds raises no change event. The type
            ' is moved to 0 and back so the program reacts to it with the new company selected.
            f.cbotipreporte.SelectedIndex = 0
            f.cbotipreporte.SelectedIndex = tipo
            f.chkrangos.Checked = True
            Clic(f, "btnbucar_Click")
        Next
        f.nmdiacierre.Value = 12
        Clic(f, "btnfcierre_Click")
        ' Reopening and closing the company list loads the saved closing day back, so nmdiacierre
        ' must read 12.
        Elegir(f, f.cboempresa, "cboempresa_DropDown", "Empresa", otra)
        Invocar(f, "cboempresa_DropDownClosed", f.cboempresa, EventArgs.Empty)
        Assert.Equal(12D, f.nmdiacierre.Value)
        For Each tipo In {4, 5}
            f.cbotipreporte.SelectedIndex = tipo
            ' The worker's company already has day 28, so these searches must add no message. The
            ' final assert checks this by still holding just the two warnings from the first loop.
            Elegir(f, f.cboempresa, "cboempresa_DropDown", "ID_Empresa", codemp)
            f.cbomes1.SelectedIndex = 1
            f.numanio1.Value = 2023
            Clic(f, "btnbucar_Click")
        Next
        Assert.Equal({"No ha establecido una fecha de cierre", "No ha establecido una fecha de cierre"}, Mensajes.ToArray())
    End Sub

    ' ---------------------------------------------------------------- A2 drill-downs

    <Fact>
    Public Sub FaltasDelResumenCuentanCadaDia()
        Dim r = Fila(Reporte(1), "Id Trabajador", enroll)
        Detalle(r, 3, Sub(p)
                          Assert.Equal("Falta", Columna(p, "08/05/2024", "Estado"))
                          ' Days 6, 7, 9 and 10 give Asistencia 4, and the 8th gives Falta 1.
                          Assert.Contains("Asistencia: 4, Falta: 1, Descanso: 0, No contabilizado: 0, Feriado: 0, Sin horario: 0", p.lblstdsfaltas.Text)
                      End Sub)
        ' A vacation on the absent day makes it "No contabilizado".
        Dim codusu = creardatatablews("usuarios.codusuxerrnm&errnm=" & enroll).Rows(0)("codusuario").ToString
        ejecutarcomandows("vacaciones.addvacac&val1=" & codusu & "&val2=08/05/2024&val3=08/05/2024")
        Try
            r = Fila(Reporte(1), "Id Trabajador", enroll)
            Detalle(r, 3, Sub(p) Assert.Contains("Falta: 0, Descanso: 0, No contabilizado: 1,", p.lblstdsfaltas.Text))
        Finally
            For Each v As DataRow In creardatatablews("vacaciones.lstvacac&val1=" & codusu & "&val2=01/05/2024&val3=31/05/2024").Rows
                ejecutarcomandows("vacaciones.delvacac&val1=" & v("idvacaciones").ToString)
            Next
        End Try

    End Sub

    <Fact>
    Public Sub FeriadosYHorasExtraDelResumenDanSusDias()
        Dim r = Fila(Reporte(1), "Id Trabajador", enroll)
        ' Columns 13 and 17 open the day-by-day preview of the holiday (the 9th, out at 17:00) and
        ' of overtime (the 7th, out at 18:00).
        Detalle(r, 13, Sub(p) Assert.Equal("17:00:00", Columna(p, "09/05/2024", "Salida Real")))
        Detalle(r, 17, Sub(p) Assert.Equal("18:00:00", Columna(p, "07/05/2024", "Salida Real")))
    End Sub

    <Fact>
    Public Sub AsistenciaDetalladaSeExportaConSuLimite()
        Dim r = Fila(Reporte(1), "Id Trabajador", enroll)
        ruta = CarpetaNueva()
        Detalle(r, 19, Sub(p)
                           Assert.Equal("08:20:00", Columna(p, "06/05/2024", "Ingreso Real"))
                           Assert.Equal("Excepcion feriado", Columna(p, "09/05/2024", "Ingreso Real"))
                           ' The totals row adds the scheduled 9 hours (08:00 to 17:00) of the
                           ' five days 6 to 10: 5 × 9 = 45.
                           Assert.Equal("45:00:00", Columna(p, "TOTAL:", "Jornada Laboral Horario"))
                           ' After the export, the limit 7 set here is what
                           ' limitetardanza.lstlimite returns.
                           p.chk2.Checked = True
                           p.NumericUpDown2.Value = 7
                           Clic(p, "btnexport_Click")
                       End Sub)
        Dim contenido = File.ReadAllText(Directory.GetFiles(ruta, "Rep_*").Single())
        Assert.Contains(nombre, contenido)
        Assert.Contains("08:20:00", contenido)
        Principal().cbotipreporte.SelectedIndex = 2
        Assert.True(Principal().DateTimePicker1.Enabled)
        Assert.Equal("7", creardatatablews("limitetardanza.lstlimite").Rows(0)("limite").ToString)
        Directory.Delete(ruta, True)
    End Sub

    <Fact>
    Public Sub IncumplimientoYTardanzasDelResumenDanElDiaTarde()
        Dim r = Fila(Reporte(1), "Id Trabajador", enroll)
        Detalle(r, 22, Sub(p)
                           Assert.Equal("08:20:00", Columna(p, "06/05/2024", "Ingreso Real"))
                           ' 09:00 is the whole scheduled day of the one absence, 08:00 to 17:00.
                           Assert.Equal("09:00", Columna(p, "TOTAL:", "Incumplimiento por Falta"))
                       End Sub)
        Detalle(r, 23, Sub(p) Assert.Equal("08:20:00", Columna(p, "06/05/2024", "Ingreso Real")))
    End Sub

    <Fact>
    Public Sub SimulacionesDeLaPlanillaDanSusDias()
        Dim r = Fila(Reporte(4), "Id Trabajador", enroll)
        Detalle(r, 23, Sub(p) Assert.Equal("08:20:00", Columna(p, "06/05/2024", "Ingreso Real")))
        Detalle(r, 25, Sub(p) Assert.Equal("08:20:00", Columna(p, "06/05/2024", "Ingreso Real")))
    End Sub

    <Fact>
    Public Sub IngresoYSalidaHorarioDelControlDeAcceso()
        Dim g = Reporte(0)
        Dim r = Fila(g, "Fecha", "06/05/2024")
        ' All cells are joined into one string, so the scheduled time is found whichever column
        ' holds it: 08:00 for the entry cell (column 8) and 17:00 for the exit cell (column 11).
        Detalle(r, 8, Sub(p) Assert.Contains("08:00", String.Join(" ", p.dgvpreview.Rows.Cast(Of DataGridViewRow).SelectMany(Function(x) x.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value))))))
        Detalle(r, 11, Sub(p) Assert.Contains("17:00", String.Join(" ", p.dgvpreview.Rows.Cast(Of DataGridViewRow).SelectMany(Function(x) x.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value))))))
    End Sub

    ' ---------------------------------------------------------------- A3, A4

    <Fact>
    Public Sub EditarUnDiaLoGuardaYDejaSuHistorial()
        Dim g = Reporte(0)
        Dim r = Fila(g, "Fecha", "10/05/2024")
        ' Both the real and the counted exit of the 10th become 17:00, with a note. After saving,
        ' report 3 must no longer list the 10th, as no early exit is left, and the note shows in
        ' the column 10 drill-down.
        r.Cells("Salida Real").Value = "17:00:00"
        r.Cells("Salida Contabilizada").Value = "17:00:00"
        r.Cells("Observacion").Value = "Permiso verbal"
        g.CurrentCell = r.Cells("Salida Real")
        Clic(Principal(), "btnGuardarAsist_Click")
        r = Fila(g, "Fecha", "10/05/2024")
        Assert.Equal("17:00:00", Texto(r, "Salida Real"))
        Assert.DoesNotContain("10/05/2024", Reporte(3).Rows.Cast(Of DataGridViewRow).Select(Function(x) Texto(x, "fecha")))
        Detalle(Fila(Reporte(0), "Fecha", "10/05/2024"), 10, Sub(p) Assert.Contains("Permiso verbal", String.Join(" ", p.dgvpreview.Rows.Cast(Of DataGridViewRow).SelectMany(Function(x) x.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value))))))
    End Sub

    ''' <summary>Lists the worker's raw punches of desde..hasta (Bruto tab, kind tipo).</summary>
    Private Shared Function Bruto(ByVal desde As Date, ByVal hasta As Date, ByVal tipo As Integer) As DataGridView
        Dim f = Abrir(0)
        f.TabControl1.SelectedIndex = 1
        f.chkrangos.Checked = True
        f.DateTimePicker3.Value = desde
        f.DateTimePicker2.Value = hasta
        ' The worker is chosen by "enroll-name" text. Tipo 0 lists punches as entered, while
        ' ProcesarElMes reads the processed ones with tipo 1.
        f.cbotrabajador.Text = enroll & "-" & nombre
        f.cbotipreportebruto.SelectedIndex = tipo
        Clic(f, "btndatabt_Click")
        Return f.DataGridView1
    End Function

    ''' <summary>Double-clicks the Tip.Reg cell of the punch at hora and runs accion on the overtime
    ''' editor; the closed editor is disposed here, as Mono fails when its finalizer runs at exit.</summary>
    Private Shared Sub Editor(ByVal g As DataGridView, ByVal hora As String, ByVal accion As Action(Of formhoraextra))
        ' First throws when no punch has that time. The punch times of each day tested are
        ' distinct, so one row is meant.
        Dim r = g.Rows.Cast(Of DataGridViewRow).First(Function(x) Texto(x, "Hora") = hora)
        Dim editor As formhoraextra = Nothing
        g.CurrentCell = r.Cells("Tip.Reg")
        EnDialogo(Of formhoraextra)(Sub() Invocar(Principal(), "DataGridView1_CellDoubleClick", g, New DataGridViewCellEventArgs(r.Cells("Tip.Reg").ColumnIndex, r.Index)),
                                    Sub(d)
                                        editor = d
                                        accion(d)
                                    End Sub)
        editor.Dispose()
    End Sub

    <Fact>
    Public Sub MarcacionesEnBrutoAbrenElEditorDeHorasExtra()
        Dim g = Bruto(New Date(2024, 5, 6), New Date(2024, 5, 10), 0)
        ' Substring(11) drops the 11 characters of "2024-05-06 ", leaving "08:20:00". The grid
        ' must list the nine punches in Marcas order.
        Assert.Equal(Marcas.Select(Function(m) m.Substring(11)).ToArray(), g.Rows.Cast(Of DataGridViewRow).Select(Function(x) Texto(x, "Hora")).ToArray())
        Editor(g, "12:30:00", Sub(d) Assert.Equal(enroll, d.enrollnumber))
    End Sub

    <Fact>
    Public Sub ElEditorDeHorasExtraSoloCuentaLaEntradaAnticipada()
        ' A day of June with the shift and two entry punches; the second one (08:05) opens the editor.
        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & codjor & "&val2=" & enroll & "&val3=04/06/2024")
        For Each m In {"08:00:00", "08:05:00"}
            ejecutarcomandows("asistencia.addasist&val1=1&val2=" & enroll & "&val3=" & Uri.EscapeDataString(nombre) & "&val4=04/06/2024 " & m)
        Next
        Dim g = Bruto(New Date(2024, 6, 4), New Date(2024, 6, 4), 0)
        ' Picks the types in order, the time after the first one, and saves.
        Dim editar = Sub(hora As String, tipos As String())
                         Editor(g, "08:05:00", Sub(d)
                                                   d.cmbtipjornada.SelectedIndex = d.cmbtipjornada.FindStringExact(tipos(0))
                                                   d.dtphoraextra.Value = Today.Add(TimeSpan.Parse(hora))
                                                   If tipos.Length > 1 Then d.cmbtipjornada.SelectedIndex = d.cmbtipjornada.FindStringExact(tipos(1))
                                                   Clic(d, "btnguardar_Click")
                                               End Sub)
                     End Sub
        Dim extra = Function() creardatatablews("tiempoextra.lstte&val1=[ermnum." & enroll & "&val2=[fecrsub1.04/06/2024&val3=[fecrsub2.04/06/2024").Rows.Cast(Of DataRow).Select(Function(x) x("segundosextras").ToString).ToArray()
        ' An exit at 18:30 switched to Inicio_refrigerio and a second entry at 08:30 give no
        ' overtime. Only Ingreso at 07:45 does: 15 minutes before the 08:00 start, 15 × 60 = 900
        ' seconds.
        editar("18:30", {"Salida", "Inicio_refrigerio"})
        Assert.Empty(extra())
        editar("08:30", {"Ingreso2"})
        Assert.Empty(extra())
        editar("07:45", {"Ingreso"})
        Assert.Equal({"900"}, extra())
    End Sub

    <Fact>
    Public Sub ProcesarElMesMarcaLasMarcacionesComoProcesadas()
        Dim f = Abrir(0)
        ' Month index 4 with year 2024 is the May that holds the punches.
        f.cbomes.SelectedIndex = 4
        f.txtanio.Text = "2024"
        Clic(f, "btnprocesar_Click")
        ' All nine May punches must now list as processed; the confirmation message comes first,
        ' then the done message.
        Assert.Equal(Marcas.Length, Bruto(New Date(2024, 5, 1), New Date(2024, 5, 31), 1).Rows.Count)
        Assert.Equal({"¿Confirma que desea procesar la informacion?", "Registros procesados"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub MostrarDescuentosListaLaTablaDeDescuentos()
        Dim f = Abrir(0)
        EnDialogo(Of preview)(Sub() Clic(f, "btnlstdescuento_Click_1"), Sub(p) Assert.Contains("Faltas", p.dgvpreview.Rows.Cast(Of DataGridViewRow).Select(Function(x) Texto(x, "Descripcion"))))
    End Sub

    ' ---------------------------------------------------------------- R2

    <Fact>
    Public Sub CopiarMarcacionesQueElLectorYaNoTieneNoDuplicaNiBorra()
        ' The terminal now lacks the first punch (08:20 on the 6th). After copying again, the
        ' database still holds nine May rows for the worker: the missing punch was not deleted and
        ' the other eight were not added twice.
        Terminal(Marcas.Skip(1))
        CopiarMarcaciones()
        Dim t = creardatatablews("asistencia.lstsincro2&val1=01/05/2024&val2=31/05/2024&val3=[nullarg.]&val4=[ermnum." & enroll)
        Assert.Equal(Marcas.Length, t.Rows.Count)
        Assert.Equal({"¿Confirma que desea sincronizar los registros con la base de datos?", "Finalizo el proceso de sincronizacion con la base de datos"}, Mensajes.ToArray())
    End Sub
End Class
