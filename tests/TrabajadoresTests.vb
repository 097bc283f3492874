''' <summary>
''' Workers through the main window's own handlers against the stand-in: W1 listing, W2 adding with
''' a contract and fingerprint, W3 grid edits with the pickers, W4 the editarusu dialog, W5 the
''' opcionesusu tabs, W6 importing grid rows, and M9 the schedules of the Asig/Jornada tab.
''' </summary>
Public Class TrabajadoresTests
    Inherits PruebaUi

    ''' <summary>
    ''' Hands the shared service fixture to the base class that Abrir, Clic, Invocar and Mensajes
    ''' come from.
    ''' </summary>
    Public Sub New(ByVal servidor As ServidorWs)
        MyBase.New(servidor)
    End Sub

    ''' <summary>A worker stored through the stand-in: {enroll, codusuario, nombre, dni}.</summary>
    Private Shared Function Alta() As String()
        ' The DNI is a random eight-digit number. The enroll number is one above the highest
        ' enrollnumber listed, and Math.Max makes a negative maximum count as 0: a maximum of 41
        ' gives "42", and -1 gives "1".
        Dim nombre = Nuevo("Trab"), dni = New Random().Next(10000000, 99999999).ToString
        Dim enroll = (Math.Max(ObtenerMaximo(creardatatablews("usuarios.listusu"), "enrollnumber"), 0) + 1).ToString
        ' Fields go by position. Later tests read back the password 4321, the phone, sex code 1
        ' (shown as "1 - Masculino") and the birth date given here.
        ejecutarcomandows("usuarios.addusu&val1=" & enroll & "&val2=4321&val3=1&val4=[nullarg.&val5=" & dni & "&val6=" & nombre &
                          "&val7=987654321&val8=ana@correo.pe&val9=1&val10=15/05/1990&val11=1&val12=1")
        ' The list is fetched again to learn the codusuario the service assigned, matched by
        ' enrollnumber. Indexing (0) throws if the insert stored nothing. Callers depend on the
        ' order enroll, code, name, dni.
        Return {enroll, creardatatablews("usuarios.listusu").Select("enrollnumber='" & enroll & "'")(0)("codusuario").ToString, nombre, dni}
    End Function

    ''' <summary>The worker's row of the database listing, made the current row.</summary>
    Private Shared Function Listar(ByVal f As RTEvents, ByVal nombre As String) As DataGridViewRow
        ' With rdbbd checked, the list handler reads from the database. The function returns
        ' Nothing when no row has the name, and callers assert on that.
        f.rdbbd.Checked = True
        Clic(f, "btnlistarusuarios_Click")
        Dim r = f.DataGridView1.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(x) Convert.ToString(x.Cells("Nombre").Value) = nombre)
        ' Making the row current matters because the save, dialog and option handlers act on the
        ' current row.
        If r IsNot Nothing Then f.DataGridView1.CurrentCell = r.Cells("Nombre")
        Return r
    End Function

    Private Shared Function Codigo(ByVal tabla As DataTable, ByVal columnaNombre As String, ByVal nombre As String, ByVal columnaCodigo As String) As String
        ' This returns the code column of the first row whose name column equals nombre. Select
        ' with no match makes (0) throw, so a failed insert shows up here.
        Return tabla.Select(columnaNombre & "='" & nombre & "'")(0)(columnaCodigo).ToString
    End Function

    ''' <summary>A company, a site and an area: {empresa, codempresa, sede, codsede, area, codarea}.</summary>
    Private Shared Function Lugares() As String()
        ' Each entity is added through the service and then looked up by name in its own listing
        ' to get the generated code. ElegirLugares reads the codes at indexes 1, 3 and 5.
        Dim emp = Nuevo("Empresa"), sed = Nuevo("Sede"), are = Nuevo("Area")
        ejecutarcomandows("empresas.addemp&val1=1&val2=20100000001&val3=" & emp & "&val4=0&val5=[nullarg")
        ejecutarcomandows("sedes.addsed&val1=" & sed & "&val2=Av 1")
        ejecutarcomandows("areas.addar&nom=" & are)
        Return {emp, Codigo(creardatatablews("empresas.lisemp"), "Empresa", emp, "ID_Empresa"),
                sed, Codigo(creardatatablews("sedes.lstsedes&val1=[nullarg]&val2=[nullarg]"), "sede", sed, "codsede"),
                are, Codigo(creardatatablews("areas.listar2"), "nombre", are, "codarea")}
    End Function

    <Fact>
    Public Sub ListaLosTrabajadoresDeLaBaseConSusDatos()
        Dim t = Alta()
        Dim f = Abrir(1)
        ' The first listing runs with rdbbd unchecked. That click must produce the single expected
        ' message "No ha seleccionado un opcion", and the later listing through Listar must add
        ' none.
        f.rdbbd.Checked = False
        Clic(f, "btnlistarusuarios_Click")
        Dim r = Listar(f, t(2))
        Assert.Equal({t(0), t(3), "4321", "987654321"}, {r.Cells("Id Trabajador").Value, r.Cells("DNI").Value, r.Cells("Contraseña").Value, r.Cells("Telefono").Value})
        Assert.Equal("1 - Masculino", r.Cells("Sexo").Value)
        Assert.Equal("", Convert.ToString(r.Cells("Observaciones").Value))
        Assert.Equal({"No ha seleccionado un opcion"}, Mensajes.ToArray())
        ' Sorting keeps the birth date and marks no contract about to end for a worker without one.
        f.DataGridView1.Sort(f.DataGridView1.Columns("Nombre"), System.ComponentModel.ListSortDirection.Descending)
        ' The row is found again by name after sorting because the sort changes row positions.
        r = f.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(x) Convert.ToString(x.Cells("Nombre").Value) = t(2))
        Assert.Equal({"15/05/1990", ""}, {Convert.ToString(r.Cells("Fecha Nac.").Value), Convert.ToString(r.Cells("Observaciones").Value)})
    End Sub

    ''' <summary>Picks the company, site and area of Lugares in the add-worker panel.</summary>
    Private Shared Sub ElegirLugares(ByVal f As RTEvents, ByVal l As String())
        ' Each DropDown handler is invoked before SelectedValue is set because setting a value
        ' only takes effect once the handler has filled the combo with items holding that code.
        Invocar(f, "cboempresa_DropDown", f.cboempresa, EventArgs.Empty)
        f.cboempresa.SelectedValue = l(1)
        Invocar(f, "cbosede_DropDown", f.cbosede, EventArgs.Empty)
        f.cbosede.SelectedValue = l(3)
        Invocar(f, "cboagarea_DropDown", f.cboagarea, EventArgs.Empty)
        f.cboagarea.SelectedValue = l(5)
    End Sub

    <Fact>
    Public Sub AgregaUnTrabajadorConContratoNuevoYHuella()
        Dim l = Lugares()
        Dim nombre = Nuevo("Nuevo"), contrato = Nuevo("Contrato"), dni = New Random().Next(10000000, 99999999).ToString
        Dim f = Abrir(1)
        f.txtagnomb.Text = nombre
        f.txtagdni.Text = dni
        f.txthuellabin.Text = "SHVlbGxhIGRlIHBydWViYQ=="
        ElegirLugares(f, l)
        ' The click opens asignarcontrato, and the project's default instance of that form is the
        ' one filled in below.
        Clic(f, "asignarcontrato_Click")
        Dim a = veltavia.My.MyProject.Forms.asignarcontrato
        Invocar(a, "cbocategoria_DropDown", a.cbocategoria, EventArgs.Empty)
        a.cbocategoria.SelectedValue = "2"
        ' Value 0 followed by the commit handler selects the contract option whose description is
        ' typed next, so the worker gets a contract named contrato.
        Invocar(a, "cbocontrato_DropDown", a.cbocontrato, EventArgs.Empty)
        a.cbocontrato.SelectedValue = 0
        Invocar(a, "cbocontrato_SelectionChangeCommitted", a.cbocontrato, EventArgs.Empty)
        a.txtdesccontrato.Text = contrato
        ElegirRegimenes(a)
        ' mes is the first day of the current month: on the 17th, AddDays(1 - 17) goes back 16
        ' days. Entry three days before and end two days after make a five-day span, which is
        ' rejected as too short. The next attempt, from the first to the last day of the month, is
        ' accepted.
        Dim mes = Today.AddDays(1 - Today.Day)
        a.dtpfingreso.Value = mes.AddDays(-3)
        a.dtpfcese.Value = mes.AddDays(2)
        a.txtsueldo.Text = "1500"
        Clic(a, "btnaceptar_Click")
        Assert.Equal({"El rango de ingreso y cese es muy corto"}, Mensajes.ToArray())
        a.dtpfingreso.Value = mes
        a.dtpfcese.Value = mes.AddMonths(1).AddDays(-1)
        Clic(a, "btnaceptar_Click")
        ' The first add succeeds after the signature prompt. The second keeps the same name with
        ' another DNI and must end with "Nombre de usuario repetido".
        Clic(f, "btnagusu_Click")
        f.txtagnomb.Text = nombre
        f.txtagdni.Text = "55555555"
        Clic(f, "btnagusu_Click")
        Dim r = Listar(f, nombre)
        ' The collected messages serve as the failure text, so a rejected add shows why it failed.
        Assert.True(r IsNot Nothing, String.Join(" / ", Mensajes))
        Assert.Equal({l(2), l(0), l(4), contrato, "1500", "SI"},
                     {r.Cells("Sede").Value, r.Cells("Empresa").Value, r.Cells("Area").Value, r.Cells("Contrato").Value, r.Cells("Sueldo").Value, r.Cells("Huella").Value})
        Using w As New Net.WebClient
            ' The service's ophuella.php returns the stored fingerprint, which must equal the
            ' UrlSafeBase64Encode form of the text entered in txthuellabin.
            Assert.Equal(UrlSafeBase64Encode("SHVlbGxhIGRlIHBydWViYQ=="), w.DownloadString(ws.Url & "ophuella.php?idusu=" & r.Cells("Id Trabajador").Value.ToString))
        End Using
        Assert.Equal({"El rango de ingreso y cese es muy corto", "No ha seleccionado una firma, ¿desea continuar sin Firma?"}, Mensajes.Take(2))
        Assert.Equal("Nombre de usuario repetido", Mensajes.Last())
    End Sub

    <Fact>
    Public Sub AgregaSinHuellaElPlaceholderYSinLaFirmaDelTrabajadorAnterior()
        Dim l = Lugares()
        Dim nombres = {Nuevo("Firmado"), Nuevo("Sin Firma")}
        Dim f = Abrir(1)
        ' rutafirma is shared state. It is set once before the loop, and only the first worker
        ' goes through the contract dialog.
        rutafirma = Path.Combine(CarpetaNueva(), "firma.jpg")
        File.WriteAllText(rutafirma, "FIRMA")
        For Each nombre In nombres
            f.txtagnomb.Text = nombre
            f.txtagdni.Text = New Random().Next(10000000, 99999999).ToString
            ElegirLugares(f, l)
            ' Is compares references. This works because nombre is the same string object taken
            ' from nombres.
            If nombre Is nombres(0) Then
                Clic(f, "asignarcontrato_Click")
                ElegirRegimenes(veltavia.My.MyProject.Forms.asignarcontrato)
            End If
            Clic(f, "btnagusu_Click")
        Next
        ' Neither worker has a fingerprint, so both show NO. Only the first has a Firma_<id>.jpg
        ' stored, so the signature chosen for one add must not reach the next worker.
        Assert.Equal({"NO True", "NO False"}, nombres.Select(Function(n) Listar(f, n)).Select(Function(r) r.Cells("Huella").Value.ToString & " " &
                     (leerfilews("Firma_" & r.Cells("Id Trabajador").Value.ToString & ".jpg") <> "")))
        ' The fingerprint prompt appears once per add, so there are exactly two.
        Assert.Equal(2, Mensajes.FindAll(Function(m) m = "No ha ingresado una huella, ¿desea continuar sin huella?").Count)
        Assert.Contains("No ha seleccionado una firma, ¿desea continuar sin Firma?", Mensajes)
    End Sub

    ''' <summary>Double-clicks the row's cell in columna, marks the picker that opens and accepts it.</summary>
    Private Shared Sub Escoger(Of T As Form)(ByVal f As RTEvents, ByVal r As DataGridViewRow, ByVal columna As String, ByVal marcar As Action(Of T))
        ' EnDialogo runs the first action, which opens the modal T, and then the second action on
        ' the open dialog. The event args carry the current cell's column and the row's index, so
        ' the handler picks the picker for that column.
        Dim g = f.DataGridView1
        g.CurrentCell = r.Cells(columna)
        EnDialogo(Of T)(Sub() Invocar(f, "DataGridView1_CellDoubleClick", g, New DataGridViewCellEventArgs(g.CurrentCell.ColumnIndex, r.Index)),
                        Sub(d)
                            marcar(d)
                            Clic(d, "btnaceptar_Click")
                        End Sub)
    End Sub

    <Fact>
    Public Sub GuardaLaFilaEditadaConSedeAreaEmpresaLectorYContrato()
        Dim l = Lugares()
        Dim t = Alta()
        ' This gives the worker a contract that starts on day 1 two months back, so the Sueldo
        ' cell has an existing contract to edit. In May, val3 becomes 01/03/<year>.
        ejecutarcomandows("trabajadorxcontrato.addtxc&val1=0&val2=" & t(1) & "&val3=01/" & Today.AddMonths(-2).ToString("MM/yyyy") &
                          "&val4=[nullarg.&val5=&val6=&val7=1200&val8=0&val9=1&val10=1&val11=0")
        Dim f = Abrir(1)
        Dim g = f.DataGridView1
        Dim r = Listar(f, t(2))
        r.Cells("Telefono").Value = "912345678"
        ' Each picker checks its item by exact display text and is accepted. The chosen names then
        ' sit in the row until the save.
        Escoger(Of selectsede)(f, r, "Sede", Sub(d) d.chelssede.SetItemChecked(d.chelssede.FindStringExact(l(2)), True))
        Escoger(Of selectarea)(f, r, "Area", Sub(d) d.chelsarea.SetItemChecked(d.chelsarea.FindStringExact(l(4)), True))
        Escoger(Of selectempr)(f, r, "Empresa", Sub(d) d.chelsempr.SetItemChecked(d.chelsempr.FindStringExact(l(0)), True))
        Escoger(Of selectmarcador)(f, r, "Marcador", Sub(d) d.chelsmarcador.SetItemChecked(d.chelsmarcador.FindStringExact("Terminal 1"), True))
        ' The current cell goes back to Telefono so the save runs on this row.
        g.CurrentCell = r.Cells("Telefono")
        Clic(f, "btnguardarus_Click")
        ' Observaciones holds per-row save errors, which start with "No se pudo".
        Assert.DoesNotContain("No se pudo", Convert.ToString(r.Cells("Observaciones").Value))
        r = Listar(f, t(2))
        Assert.Equal({"912345678", l(2), l(4), l(0), "Terminal 1"},
                     {r.Cells("Telefono").Value, r.Cells("Sede").Value, r.Cells("Area").Value, r.Cells("Empresa").Value, r.Cells("Marcador").Value})
        ' Double-clicking Sueldo opens asignarcontrato. rdbcontedit chooses to edit the existing
        ' contract, with a new salary and end date.
        Escoger(Of asignarcontrato)(f, r, "Sueldo", Sub(d)
                                                  d.rdbcontedit.Checked = True
                                                  d.txtsueldo.Text = "2500"
                                                  d.dtpfcese.Value = Today.AddMonths(10)
                                              End Sub)
        ' The main form must be enabled again once the contract dialog closes, or the button click
        ' that follows would not act.
        Assert.True(f.Enabled)
        ' PerformClick goes through the button itself and not the handler, so it only runs while
        ' the form and button are enabled.
        f.btnguardarus.PerformClick()
        Assert.Equal("2500", Listar(f, t(2)).Cells("Sueldo").Value)
    End Sub

    <Fact>
    Public Sub ElDialogoEditarusuMuestraYGuardaElTrabajadorSinBorrarlo()
        Dim t = Alta()
        Dim f = Abrir(1)
        Dim g = f.DataGridView1
        Dim r = Listar(f, t(2))
        ' Column index -1 is the row header. Double-clicking there opens editarusu for the whole
        ' worker instead of a column picker.
        EnDialogo(Of editarusu)(
            Sub() Invocar(f, "DataGridView1_CellDoubleClick", g, New DataGridViewCellEventArgs(-1, r.Index)),
            Sub(d)
                ' The dialog has to show what Alta stored. Sex code 1 appears as Masculino, and
                ' civil-state code 1 as Soltero.
                Assert.Equal({t(2), t(3), "4321", "987654321", "Masculino", "Soltero"},
                             {d.txtagnomb.Text, d.txtagdni.Text, d.txtagcontr.Text, d.txtagcell.Text, d.cboagsexo.Text, d.cboestcivil.Text})
                Assert.Equal(New Date(1990, 5, 15), d.dtpagfnac.Value.Date)
                d.txtagcorreo.Text = "luis@correo.pe"
                d.cboagsexo.SelectedIndex = d.cboagsexo.FindStringExact("Femenino")
                Clic(d, "btnguardarus_Click")
            End Sub)
        r = Listar(f, t(2))
        ' After the save only the email and sex differ, and the birth date still reads the same in
        ' Fecha Nac.2. The single "Datos Actualizados" message shows the worker was updated
        ' without any delete prompt.
        Assert.Equal({t(2), t(3), "4321", "987654321", "luis@correo.pe", "2 - Femenino", "15/05/1990"},
                     {r.Cells("Nombre").Value, r.Cells("DNI").Value, r.Cells("Contraseña").Value, r.Cells("Telefono").Value,
                      r.Cells("Correo").Value, r.Cells("Sexo").Value, r.Cells("Fecha Nac.2").Value})
        Assert.Equal({"Datos Actualizados"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub LaFirmaSeMuestraDesdeLaCarpetaCompartidaSoloParaSuTrabajador()
        Dim t = Alta(), otro = Alta()
        ' With strComputer set to tmp, the signature is read as /tmp/Imagen/<enroll>.jpg. The
        ' other worker's file is deleted so that its double-click finds nothing.
        strComputer = "tmp"
        Directory.CreateDirectory("/tmp/Imagen")
        Dim foto = Path.Combine("/tmp/Imagen", t(0) & ".jpg")
        File.Delete(Path.Combine("/tmp/Imagen", otro(0) & ".jpg"))
        Using b As New Bitmap(30, 20)
            b.Save(foto, Imaging.ImageFormat.Jpeg)
        End Using
        Dim f = Abrir(1)
        Dim tamanos As New List(Of Size)
        For Each w In {t, otro}
            Dim r = Listar(f, w(2))
            f.DataGridView1.CurrentCell = r.Cells("Firma")
            Invocar(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(r.Cells("Firma").ColumnIndex, r.Index))
            Dim imagen = veltavia.My.MyProject.Forms.formimagen.PictureBox1.Image
            ' The second worker has to give Size.Empty. The image shown for the first worker
            ' therefore must not stay in formimagen's PictureBox.
            tamanos.Add(If(imagen Is Nothing, Size.Empty, imagen.Size))
        Next
        File.Delete(foto)
        ' A missing file must not raise any message either, as Assert.Empty checks.
        Assert.Equal({New Size(30, 20), Size.Empty}, tamanos.ToArray())
        Assert.Empty(Mensajes)
    End Sub

    <Fact>
    Public Sub EditarusuGuardaInactivoYSubeLaFirmaSoloAlTrabajadorQueLaEligio()
        Dim t = Alta(), u = Alta()
        Dim firma = Path.Combine(CarpetaNueva(), "firma.jpg")
        File.WriteAllText(firma, "FIRMA")
        Dim f = Abrir(1)
        For Each x In {t, u}
            Dim r = Listar(f, x(2))
            EnDialogo(Of editarusu)(Sub() Invocar(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(-1, r.Index)),
                                    Sub(d)
                                        ' In a single-line If, both statements after Then run only
                                        ' for t. Only t gets the signature path and the unchecked
                                        ' Activo box.
                                        If x Is t Then rutafirma = firma : d.chkact.Checked = False
                                        Clic(d, "btnguardarus_Click")
                                    End Sub)
        Next
        Dim activo = Listar(f, t(2)).Cells("Activo")
        ' An unchecked chkact is stored as 2 and displayed as Cesado. The signature is uploaded as
        ' firma_<enroll>.jpg for t only, not for u, which was saved afterwards.
        Assert.Equal({"2", "Cesado"}, {activo.Value, activo.FormattedValue})
        Assert.Equal({True, False}, {leerfilews("firma_" & t(0) & ".jpg") <> "", leerfilews("firma_" & u(0) & ".jpg") <> ""})
    End Sub

    ''' <summary>The worker's opcionesusu, opened from the first cells of the worker's row.</summary>
    Private Shared Function Opciones(ByVal f As RTEvents, ByVal t As String()) As opcionesusu
        ' Double-clicking the Id Trabajador cell opens opcionesusu. Its codusuario must match the
        ' code Alta got back.
        Dim r = Listar(f, t(2))
        f.DataGridView1.CurrentCell = r.Cells("Id Trabajador")
        Invocar(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(f.DataGridView1.CurrentCell.ColumnIndex, r.Index))
        Dim o = veltavia.My.MyProject.Forms.opcionesusu
        Assert.Equal(t(1), o.codusuario)
        Return o
    End Function

    <Fact>
    Public Sub JustificacionesSeAgreganSinCruceNiDescripcionVaciaYSeBorran()
        Dim t = Alta()
        Dim f = Abrir(1)
        Dim o = Opciones(f, t)
        ' The first justification, 9:00 to 10:00, is saved after the no-image prompt. The second,
        ' 9:30 to 11:00, overlaps it and is refused. The third, 12:00 to 13:00, has an empty
        ' description and is refused. That leaves one row.
        o.dtpfjustif.Value = Today
        o.dtpingjustif.Value = Today.AddHours(9)
        o.dtpsaljustif.Value = Today.AddHours(10)
        o.txtdescjustif.Text = "Cita medica"
        Clic(o, "btnsavjustif_Click")
        o.dtpingjustif.Value = Today.AddHours(9.5)
        o.dtpsaljustif.Value = Today.AddHours(11)
        Clic(o, "btnsavjustif_Click")
        o.dtpingjustif.Value = Today.AddHours(12)
        o.dtpsaljustif.Value = Today.AddHours(13)
        o.txtdescjustif.Text = ""
        Clic(o, "btnsavjustif_Click")
        Assert.Equal(1, o.DataGridView1.Rows.Count)
        Assert.Equal("Cita medica", o.DataGridView1.Rows(0).Cells("descripcion").Value)
        Clic(o, "btnborrarjust_Click")
        Assert.Equal(0, o.DataGridView1.Rows.Count)
        ' A KeyDown with C after the delete must add no message, since the list holds exactly six.
        Invocar(o, "DataGridView1_KeyDown", o.DataGridView1, New KeyEventArgs(Keys.C))
        Assert.Equal({"No se ha seleccionado imagen desea continuar?", "Justificacion agregado exitosamente", "El rango de hoas ingresado se cruza con uno existente",
                      "No ha ingresado una descripcion", "¿Confirma que desea borrar la justificacion en seleccion?", "Justificacion eliminada exitosamente"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub CompensacionMuestraLasHorasExtrasYNoPasaDeEllas()
        Dim t = Alta()
        ' val4 is 3600, and the tab is expected to show it as 60 extra hours.
        ejecutarcomandows("tiempoextra.addte&val1=" & t(1) & "&val2=" & t(0) & "&val3=" & Today.ToString("dd/MM/yyyy") & "&val4=3600")
        Dim f = Abrir(1)
        Dim o = Opciones(f, t)
        o.TabControl1.SelectedIndex = 2
        Assert.Equal("60", o.txthorasextra.Text)
        Assert.Equal("0", o.txtincumplimientohorario.Text)
        ' 8:00 to 9:30 is 90 against 60 available, so it is refused. 8:00 to 8:30 is 30 and is
        ' accepted.
        o.cbotipcompensacion.SelectedValue = "1"
        o.dtpfechacomp.Value = Today
        o.dtpiniciocomp.Value = Today.AddHours(8)
        o.dtpfincomp.Value = Today.AddHours(9.5)
        o.txtdesccomp.Text = "Salida temprano"
        Clic(o, "btnagregarcomp_Click")
        o.dtpfincomp.Value = Today.AddHours(8.5)
        Clic(o, "btnagregarcomp_Click")
        Assert.Equal(1, o.DataGridView1.Rows.Count)
        ' A non-date text in the fecha cell makes the save refuse with the date-format message.
        ' The delete that follows still removes the row.
        o.DataGridView1.Rows(0).Cells("fecha").Value = "fecha"
        Clic(o, "btnguardarcomp_Click")
        Clic(o, "btnborrarcomp_Click")
        Assert.Equal(0, o.DataGridView1.Rows.Count)
        Assert.Equal({"El tiempo a compensar es mayor a las horas extras", "Compensacion agregada exitosamente", "La fecha de permiso no tiene el formato de fecha",
                      "¿Confirma que desea borrar la compensacion en seleccion?", "Compensacion eliminada exitosamente"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub PermisosSubsidiosYVacacionesSeAgreganListanYBorran()
        Dim t = Alta()
        Dim f = Abrir(1)
        Dim o = Opciones(f, t)
        ' Each tab index reuses DataGridView1: 1 is permits, 3 subsidies, 4 vacations. The second
        ' identical permit is refused as overlapping.
        o.TabControl1.SelectedIndex = 1
        o.dtpfpermiso.Value = Today
        o.dtpinipermiso.Value = Today.AddHours(15)
        o.dtpfinpermiso.Value = Today.AddHours(16)
        o.txtdescpermiso.Text = "Tramite"
        Clic(o, "btnagperm_Click")
        Clic(o, "btnagperm_Click")
        Assert.Equal(1, o.DataGridView1.Rows.Count)
        Clic(o, "btnborrarperm_Click")
        Assert.Equal(0, o.DataGridView1.Rows.Count)
        o.TabControl1.SelectedIndex = 3
        o.cbotipsubs.SelectedIndex = 1
        o.dtpinisubs.Value = Today : o.dtpfinsubs.Value = Today.AddDays(3)
        o.dtpsubini.Value = Today : o.dtpsubfin.Value = Today.AddDays(3)
        o.txtcomentsubs.Text = "Descanso medico"
        Clic(o, "btnagsubsidio_Click")
        Assert.Equal("Descanso medico", o.DataGridView1.Rows(0).Cells("descripcion").Value)
        Clic(o, "btnborrarsubsidio_Click")
        Assert.Equal(0, o.DataGridView1.Rows.Count)
        o.TabControl1.SelectedIndex = 4
        o.dtpinivacaciones.Value = Today : o.dtpfinvacaciones.Value = Today.AddDays(14)
        o.dtpvacini.Value = Today : o.dtpvacfin.Value = Today.AddDays(14)
        Clic(o, "btnagvacaciones_Click")
        ' Fourteen days after the start, counting both ends, gives 15 days.
        Assert.Equal("15", o.DataGridView1.Rows(0).Cells("dias").Value)
        Clic(o, "btnborrarvacaciones_Click")
        Assert.Equal(0, o.DataGridView1.Rows.Count)
        Assert.Equal({"Permiso agregado exitosamente", "El rango de hoas ingresado se cruza con uno existente",
                      "¿Confirma que desea borrar el permiso en seleccion?", "Permiso eliminado exitosamente",
                      "Subsidio agregado exitosamente", "¿Confirma que desea borrar el subsidio en seleccion?", "Subsidio eliminado exitosamente",
                      "Vacacion agregada exitosamente", "¿Confirma que desea borrar la vacacion en seleccion?", "Vacacion eliminado exitosamente"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub ImportaFilasComoTrabajadoresYSoloHuellas()
        ' Alta makes sure at least one worker exists. The enroll is then worked out the same way,
        ' and the DNI is 7 followed by that enroll.
        Alta()
        Dim enroll = (Math.Max(ObtenerMaximo(creardatatablews("usuarios.listusu"), "enrollnumber"), 0) + 1).ToString
        Dim nombre = Nuevo("Importado")
        Dim f = Abrir(1)
        Dim tabla As New DataTable
        For Each c In {"Id Trabajador", "DNI", "Nombre", "Contraseña", "Huella2"}
            tabla.Columns.Add(c)
        Next
        tabla.Rows.Add(enroll, "7" & enroll, nombre, "1234", "UExBTlRJTExBMQ==")
        ' The grid is rebound to a table shaped like an import file. Columns are cleared so the
        ' grid rebuilds its columns from tabla.
        f.DataGridView1.DataSource = Nothing
        f.DataGridView1.Columns.Clear()
        f.DataGridView1.DataSource = tabla
        f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells(0)
        ' The first import stores the worker. The second reuses the id and must report "El ID de
        ' usuario ya existe" in Observaciones.
        Clic(f, "btnimportusu_Click")
        Clic(f, "btnimportusu_Click")
        Assert.Contains("El ID de usuario ya existe", Convert.ToString(f.DataGridView1.Rows(0).Cells("Observaciones").Value))
        tabla.Rows(0)("Huella2") = ""
        ' In fingerprint-only mode, a blank Huella2 is refused. A new value then replaces the
        ' stored fingerprint of the existing worker, and the service returns it exactly as given.
        f.chksolohuella.Checked = True
        Clic(f, "btnimportusu_Click")
        Assert.Contains("Error: Huella invalida o en blanco", Convert.ToString(f.DataGridView1.Rows(0).Cells("Observaciones").Value))
        tabla.Rows(0)("Huella2") = "UExBTlRJTExBMg=="
        Clic(f, "btnimportusu_Click")
        Dim r = Listar(f, nombre)
        Assert.True(r IsNot Nothing, String.Join(" / ", Mensajes))
        Assert.Equal({enroll, "7" & enroll, "1234", "SI"}, {r.Cells("Id Trabajador").Value, r.Cells("DNI").Value, r.Cells("Contraseña").Value, r.Cells("Huella").Value})
        Using w As New Net.WebClient
            Assert.Equal("UExBTlRJTExBMg==", w.DownloadString(ws.Url & "ophuella.php?idusu=" & enroll))
        End Using
    End Sub
    ''' <summary>A shift with a colour, stored through the stand-in: {codjornada, nombre}.</summary>
    Private Shared Function Turno(ByVal tono As Color) As String()
        Dim nombre = Nuevo("Turno")
        ' The colour is sent as A|R|G|B in decimal, for example 255|200|30|60.
        ejecutarcomandows("jornadas.addjor&val1=" & nombre & "&val2=1&val3=" & tono.A & "|" & tono.R & "|" & tono.G & "|" & tono.B & "&val4=0")
        Return {Codigo(creardatatablews("jornadas.lstjor2"), "nombre", nombre, "codjornada"), nombre}
    End Function

    ''' <summary>The schedule grid of one worker for period indice (1-12, 13 = Todos) of anio.</summary>
    Private Shared Function Horario(ByVal f As RTEvents, ByVal t As String(), ByVal indice As Integer, ByVal anio As Integer) As DataGridViewRow
        ' The worker is chosen by the "<enroll>-<name>" text. Index 1 to 12 is a month and 13 the
        ' whole year. Single throws unless exactly one row has the enroll in column 0.
        f.cbotrabajador.Text = t(0) & "-" & t(2)
        f.cbomeshorario.SelectedIndex = indice
        f.txtaniohorartio.Value = anio
        Clic(f, "btnHorario_Click")
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(x) Convert.ToString(x.Cells(0).Value) = t(0))
    End Function

    <Fact>
    Public Sub HorarioDelMesSeAsignaGuardaYListaConSuColor()
        Dim tono = Color.FromArgb(255, 200, 30, 60)
        Dim j = Turno(tono), otro = Turno(Color.FromArgb(255, 0, 128, 0))
        Dim t = Alta()
        Dim f = Abrir(3)
        Dim g = f.DataGridView1
        ' Index 2 is February. There are 31 columns: three leading columns plus 28 day columns, so
        ' day d is column d + 2.
        Dim r = Horario(f, t, 2, 2031)
        Assert.Equal(31, g.ColumnCount)
        Invocar(f, "cboasigjornada_DropDown", f.cboasigjornada, EventArgs.Empty)
        f.cboasigjornada.SelectedValue = j(0)
        ' The edit starts on day 3, and btntfila fills the row with shift j.
        g.CurrentCell = r.Cells(5)
        g.BeginEdit(True)
        Clic(f, "btntfila_Click")
        ' Conversion turns cell 8 into a CeldaComboLista for picking. Regression turns it back
        ' into a text cell coloured like the chosen shift, here green.
        Invocar(f, "EjecutarConversionCelda", r.Index, 8)
        Assert.IsType(Of CeldaComboLista)(r.Cells(8))
        r.Cells(8).Value = otro(0)
        Invocar(f, "EjecutarRegresionCelda", r.Index, 8)
        Assert.IsType(Of DataGridViewTextBoxCell)(r.Cells(8))
        Assert.Equal(Color.FromArgb(255, 0, 128, 0).ToArgb(), r.Cells(8).Style.BackColor.ToArgb())
        r.Cells(8).Value = otro(0)
        Assert.Equal(j(1), r.Cells(6).FormattedValue)
        ElegirEnCelda(r.Cells(6), otro(1))
        ' Choosing Nothing in cell 7 leaves its shift as it was, as the expected value j at i = 4
        ' shows.
        ElegirEnCelda(r.Cells(7), Nothing)
        Assert.Equal({otro(0), otro(1)}, {r.Cells(6).Value, r.Cells(6).FormattedValue})
        Clic(f, "btnguardarhorario_Click")
        r = Horario(f, t, 2, 2031)
        ' Cells 3 to 30 are days 1 to 28, so i = c - 3. Days 4 and 6, at i = 3 and i = 5, must
        ' hold otro, and the others j.
        Dim dias = Enumerable.Range(3, 28).Select(Function(c) Convert.ToString(r.Cells(c).Value)).ToArray()
        Assert.Equal(Enumerable.Repeat(j(0), 28).Select(Function(x, i) If(i = 3 OrElse i = 5, otro(0), x)).ToArray(), dias)
        ' Cell 10 is day 8, which still has j's colour with red 200, green 30 and blue 60.
        Assert.Equal(tono.ToArgb(), r.Cells(10).Style.BackColor.ToArgb())
        Assert.Equal({"¿Confirma que desea actualizar los registros?", "Datos actualizados"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub TodoElAnioSeListaYGuardaConUnTurno()
        Dim j = Turno(Color.FromArgb(255, 10, 20, 30))
        Dim t = Alta()
        Dim f = Abrir(3)
        ' The whole-year view has one Jornada column at index 3. Saving it assigns the shift to
        ' every day, checked at July day 15 (3 + 14) and December day 31 (3 + 30).
        Dim r = Horario(f, t, 13, 2032)
        Assert.Equal("Jornada", f.DataGridView1.Columns(3).Name)
        r.Cells(3).Value = j(0)
        Clic(f, "btnguardarhorario_Click")
        Assert.Equal(j(0), Horario(f, t, 7, 2032).Cells(3 + 14).Value)
        Assert.Equal(j(0), Horario(f, t, 12, 2032).Cells(3 + 30).Value)
    End Sub

    <Fact>
    Public Sub CopiaLosTurnosDeOtroPeriodo()
        Dim j = Turno(Color.FromArgb(255, 90, 90, 200))
        Dim t = Alta()
        Dim f = Abrir(3)
        ' April is listed first. A shift is then stored directly on day 10 of April, and index 5
        ' selects May as the target month.
        Horario(f, t, 4, 2033)
        ejecutarcomandows("jornadaxusuario.addjorxus&val1=" & j(0) & "&val2=" & t(0) & "&val3=10/04/2033")
        f.cbomeshorario.SelectedIndex = 5
        Invocar(f, "cbolsthors_DropDown", f.cbolsthors, EventArgs.Empty)
        ' The DropDown handler fills cbolsthors before the source period "04 - 2033" is chosen.
        ' Copying puts j on May day 10, which is cell 3 + 9.
        f.cbolsthors.SelectedValue = "04 - 2033"
        Clic(f, "btncopiarjor_Click")
        Dim r = f.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(x) Convert.ToString(x.Cells(0).Value) = t(0))
        Assert.Equal(j(0), r.Cells(3 + 9).Value)
    End Sub
End Class
