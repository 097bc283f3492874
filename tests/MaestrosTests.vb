''' <summary>
''' Master data through the main window's own handlers against the stand-in: S6 reader per shift
''' (configuracion_usu), M1 companies, M2 areas, M3 positions, M4 sites and their readers, M5
''' contract templates (frmeditcontrato), M6 holidays, M7 login accounts, M8 shifts, slots and
''' parameters. Each lists, adds what the next listing shows, is refused once, saves and deletes.
''' </summary>
Public Class MaestrosTests
    Inherits PruebaUi

    Public Sub New(ByVal servidor As ServidorWs)
        MyBase.New(servidor)
    End Sub

    ''' <summary>
    ''' Cells are compared as text. Convert.ToString turns Nothing or DBNull into an empty string,
    ''' so empty cells never match a non-empty value. The tests use this to show that a repeated add
    ''' left one row, not two.
    ''' </summary>
    Private Shared Function Cuantas(ByVal g As DataGridView, ByVal columna As String, ByVal valor As String) As Integer
        Return g.Rows.Cast(Of DataGridViewRow).Count(Function(x) Convert.ToString(x.Cells(columna).Value) = valor)
    End Function

    <Fact>
    Public Sub ElLectorPorJornadaSeListaYSeGuarda()
        Dim f = Abrir(4)
        Dim jornada = Nuevo("Turno")
        f.cbonomjornada.Text = jornada
        Clic(f, "btnagjornada_Click")
        Clic(f, "ParametrosDelSistemaToolStripMenuItem_Click")
        Dim c = veltavia.My.MyProject.Forms.configuracion_usu
        ' Type index 1 shows the grid of shifts with their readers that this test edits and
        ' reloads.
        c.cbotipconfig.SelectedIndex = 1
        ElegirEnCelda(Fila(c.DataGridView1, "Jornada", jornada).Cells("Marcador"), "Terminal 1")
        ' The save is tried first at level "3", which is refused, and then at level "1", which
        ' saves. This order gives the second and third expected messages.
        nivel = "3"
        Clic(c, "btnsaveconfig_Click")
        nivel = "1"
        Clic(c, "btnsaveconfig_Click")
        ' Switching the type away and back reloads the grid, so the check below reads what was
        ' stored rather than the edited cell.
        c.cbotipconfig.SelectedIndex = 0
        c.cbotipconfig.SelectedIndex = 1
        Dim celda = Fila(c.DataGridView1, "Jornada", jornada).Cells("Marcador")
        ' The stored value 1 is shown as Terminal 1, which is also the reader with idmarcador 1 in
        ' the sites test. So the cell keeps the reader ID and displays its name.
        Assert.Equal({"1", "Terminal 1"}, {celda.Value, celda.FormattedValue})
        Assert.Equal({"Jornada agregada exitosamente", "No tiene privilegios para modificar", "datos Guardados Correctamente"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub EmpresasConLogoYRegimenSeListanAgreganGuardanYBorran()
        Dim f = Abrir(5)
        Dim g = f.DataGridView1
        Dim nombre = Nuevo("Empresa"), otro = Nuevo("Empresa")
        ' A fresh GUID file name in the temp folder keeps the logo from clashing with other runs.
        ' It is deleted at the end of the test.
        Dim logo = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
        Using b As New Bitmap(20, 20)
            b.Save(logo, Imaging.ImageFormat.Png)
        End Using
        f.txtnomemp.Text = nombre
        f.txtrucemp.Text = "20123456789"
        ' The DropDown handler runs first so the combo has items before SelectedValue "2" is set.
        ' SelectionChangeCommitted then runs as it would after a user's pick.
        Invocar(f, "cboregimentrib_DropDown", f.cboregimentrib, EventArgs.Empty)
        f.cboregimentrib.SelectedValue = "2"
        Invocar(f, "cboregimentrib_SelectionChangeCommitted", f.cboregimentrib, EventArgs.Empty)
        f.chkremype.Checked = True
        ' lblruta carries the path of the logo file used by the create handler.
        f.lblruta.Text = logo
        Clic(f, "btncrearemp_Click")
        ' The same name is entered again and must be refused with "Nombre de Empresa repetido".
        f.txtnomemp.Text = nombre
        f.txtrucemp.Text = "20123456789"
        Clic(f, "btncrearemp_Click")
        Clic(f, "btnlstemp_Click")
        Assert.Equal(1, Cuantas(g, "Empresa", nombre))
        Dim r = Fila(g, "Empresa", nombre)
        Assert.Equal("2", r.Cells("Regimen tributario").Value)
        Assert.Equal(True, r.Cells("Remype").Value)
        Assert.NotNull(r.Cells("img").Value)
        Using w As New Net.WebClient
            ' The stored file is downloaded through opfile.php using the logo2 cell as its name.
            ' It must equal the URL-safe Base64 of the PNG's bytes, so the logo survives the
            ' upload unchanged.
            Assert.Equal(UrlSafeBase64Encode(Convert.ToBase64String(File.ReadAllBytes(logo))), w.DownloadString(ws.Url & "opfile.php?nfile=" & r.Cells("logo2").Value.ToString()))
        End Using
        ' Name and regime are edited directly in the grid, and the save handler reads them from
        ' there.
        r.Cells("Empresa").Value = otro
        r.Cells("Regimen tributario").Value = "3"
        Clic(f, "btnguardaremp_Click")
        Clic(f, "btnlstemp_Click")
        Assert.Equal("3", Fila(g, "Empresa", otro).Cells("Regimen tributario").Value)
        Clic(f, "btnborraremp_Click")
        Clic(f, "btnlstemp_Click")
        Assert.Null(Fila(g, "Empresa", otro))
        ' The delete asks for confirmation, and the confirmation text is recorded as a message
        ' before the success message.
        Assert.Equal({"Empresa agregada exitosamente", "Nombre de Empresa repetido", "Empresa actualizada exitosamente",
                      "¿Confirma que desea borrar la Empresa en seleccion?", "Empresa eliminada exitosamente"}, Mensajes.ToArray())
        File.Delete(logo)
    End Sub

    <Fact>
    Public Sub AreasSeListanAgreganGuardanYBorran()
        Dim f = Abrir(7)
        Dim g = f.DataGridView1
        Dim nombre = Nuevo("Area"), otro = Nuevo("Area")
        f.txtnomarea.Text = nombre
        Clic(f, "btnagrarea_Click")
        f.txtnomarea.Text = nombre
        Clic(f, "btnagrarea_Click")
        Clic(f, "btnlstarea_Click")
        ' A count of exactly 1 shows that the second add with the same name created no row.
        Assert.Equal(1, Cuantas(g, "Area", nombre))
        Fila(g, "Area", nombre).Cells("Area").Value = otro
        Clic(f, "btnguardarar_Click")
        Clic(f, "btnlstarea_Click")
        Assert.NotNull(Fila(g, "Area", otro))
        Clic(f, "btnborrararea_Click")
        Clic(f, "btnlstarea_Click")
        Assert.Null(Fila(g, "Area", otro))
        Assert.Equal({"Area agregada exitosamente", "Nombre de Area repetido", "Area actualizada exitosamente",
                      "¿Confirma que desea borrar el area en seleccion?", "Area eliminada exitosamente"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub CargosSeListanAgreganGuardanYBorran()
        Dim f = Abrir(8)
        Dim g = f.DataGridView1
        Dim nombre = Nuevo("Cargo"), otro = Nuevo("Cargo")
        f.txtnomcargo.Text = nombre
        Clic(f, "btnagregarcargo_Click")
        f.txtnomcargo.Text = nombre
        Clic(f, "btnagregarcargo_Click")
        Clic(f, "btnlstcargo_Click")
        ' Same pattern as areas: the duplicate add is refused, and only one row carries the name.
        Assert.Equal(1, Cuantas(g, "Cargo", nombre))
        Fila(g, "Cargo", nombre).Cells("Cargo").Value = otro
        Clic(f, "btnguardarcargo_Click")
        Clic(f, "btnlstcargo_Click")
        Assert.NotNull(Fila(g, "Cargo", otro))
        Clic(f, "btnborrarcargo_Click")
        Clic(f, "btnlstcargo_Click")
        Assert.Null(Fila(g, "Cargo", otro))
        Assert.Equal({"Cargo agregado exitosamente", "Nombre de Cargo repetido", "Cargo actualizado exitosamente",
                      "¿Confirma que desea borrar el cargo en seleccion?", "Cargo eliminado exitosamente"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub SedesConSusLectoresSeListanAgreganGuardanYBorran()
        Dim f = Abrir(6)
        Dim g = f.DataGridView1
        Dim nombre = Nuevo("Sede"), otro = Nuevo("Sede")
        f.txtagsede.Text = nombre
        Dim lectores = CType(f.chelstmarcadores2.DataSource, DataTable).Rows.Cast(Of DataRow).ToList()
        ' The reader with idmarcador 1 is checked, and the new site's row must then list it as
        ' Terminal 1.
        f.chelstmarcadores2.SetItemChecked(lectores.FindIndex(Function(l) l("idmarcador").ToString = "1"), True)
        Clic(f, "btnagsedes_Click")
        f.txtagsede.Text = nombre
        Clic(f, "btnagsedes_Click")
        Clic(f, "btnlistarsedes_Click")
        Assert.Equal(1, Cuantas(g, "Sede", nombre))
        Dim r = Fila(g, "Sede", nombre)
        Assert.Equal("Terminal 1", r.Cells("Lector asociado").Value)
        g.CurrentCell = r.Cells("Lector asociado")
        ' The first lambda double-clicks the reader cell of the site's row. The second receives
        ' the selectmarcadorxsede dialog, checks Lector USB, unchecks Terminal 1 and accepts.
        EnDialogo(Of selectmarcadorxsede)(
            Sub() Invocar(f, "DataGridView1_CellDoubleClick", g, New DataGridViewCellEventArgs(g.CurrentCell.ColumnIndex, r.Index)),
            Sub(d)
                d.chelsmarcadorxsede.SetItemChecked(d.chelsmarcadorxsede.Items.IndexOf("Lector USB"), True)
                d.chelsmarcadorxsede.SetItemChecked(d.chelsmarcadorxsede.Items.IndexOf("Terminal 1"), False)
                Clic(d, "btnaceptmarcador_Click")
            End Sub)
        r.Cells("Sede").Value = otro
        Clic(f, "btnguardarsedes_Click")
        Clic(f, "btnlistarsedes_Click")
        ' After the rename and save, the site shows only Lector USB as its reader.
        Assert.Equal("Lector USB", Fila(g, "Sede", otro).Cells("Lector asociado").Value)
        Clic(f, "btnborrarsedes_Click")
        Clic(f, "btnlistarsedes_Click")
        Assert.Null(Fila(g, "Sede", otro))
        Assert.Equal({"Sede agregada exitosamente", "Nombre de Sede repetido", "Sede actualizada exitosamente",
                      "¿Confirma que desea borrar la sede selecionada?", "Sede eliminada exitosamente"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub ContratosSeListanAgreganEditanYBorran()
        Dim f = Abrir(2)
        Dim g = f.DataGridView1
        ' Names containing an ampersand must come back unchanged through the edit dialog, the save
        ' and the listings.
        Dim nombre = Nuevo("Contrato"), otro = Nuevo("Contrato & Cia")
        ' Three adds are made: nombre, another fresh name, then nombre again. The third is
        ' refused, giving two add messages followed by the repeated-description message.
        For Each descripcion In {nombre, Nuevo("Contrato"), nombre}
            ElegirRegimenes(f)
            f.txtdescripcontrato.Text = descripcion
            Clic(f, "btnagrcontrato_Click")
        Next
        Clic(f, "btnlstcontrato_Click")
        Assert.Equal(1, Cuantas(g, "descripcion", nombre))
        Dim r = Fila(g, "descripcion", nombre)
        ' The four columns must hold what ElegirRegimenes chose before each add.
        Assert.Equal({"AFP Integra", "Obreros", "EsSalud", "9"},
                     {r.Cells("Regn.Pensionario").Value, r.Cells("Tip.Planilla").Value, r.Cells("Regn.Salud").Value, r.Cells("Aport.Salud").Value})
        g.BeginEdit(True)
        EnDialogo(Of frmeditcontrato)(
            Sub() Invocar(f, "DataGridView1_CellDoubleClick", g, New DataGridViewCellEventArgs(g.CurrentCell.ColumnIndex, r.Index)),
            Sub(d)
                Assert.Equal(nombre, d.txtdescripcontrato.Text)
                d.txtdescripcontrato.Text = otro
                Clic(d, "btnaceptar_Click")
            End Sub)
        Assert.Contains("Contrato modificado exitosamente", Mensajes)
        ' Moving the current cell to another row ends the edit on r, so r's cell can be read
        ' before relisting. Two contracts were added, so the other row always exists.
        g.CurrentCell = g.Rows(If(r.Index = 0, 1, 0)).Cells("descripcion")
        Assert.Equal(otro, r.Cells("descripcion").Value)
        Clic(f, "btnlstcontrato_Click")
        Assert.Equal("AFP Integra", Fila(g, "descripcion", otro).Cells("Regn.Pensionario").Value)
        Dim guardado = Nuevo("Contrato & Hijos")
        Fila(g, "descripcion", otro).Cells("descripcion").Value = guardado
        Clic(f, "btnguardarcontrato_Click")
        Clic(f, "btnlstcontrato_Click")
        Assert.Equal("AFP Integra", Fila(g, "descripcion", guardado).Cells("Regn.Pensionario").Value)
        Clic(f, "btnborrarcontrato_Click")
        ' The grid is captured right after the delete and must equal a fresh listing. So the
        ' delete leaves the grid showing exactly what the listing returns.
        Dim quedan = g.Rows.Cast(Of DataGridViewRow).Select(Function(x) x.Cells("descripcion").Value).ToArray()
        Clic(f, "btnlstcontrato_Click")
        Assert.Equal(g.Rows.Cast(Of DataGridViewRow).Select(Function(x) x.Cells("descripcion").Value).ToArray(), quedan)
        Assert.Null(Fila(g, "descripcion", guardado))
        Assert.Equal({"Contrato agregado exitosamente", "Contrato agregado exitosamente", "Descripcion de contrato repetida", "Contrato modificado exitosamente",
                      "Datos guardados", "Datos eliminados"}, Mensajes.ToArray())

    End Sub

    <Fact>
    Public Sub FeriadosSeListanAgreganGuardanYBorran()
        Dim f = Abrir(9)
        Dim g = f.DataGridView1
        Dim nombre = Nuevo("Feriado"), otro = Nuevo("Feriado")
        ' A random day from 0 to 299,999 days after 1 January 2100 keeps the date clear of
        ' holidays left by other runs.
        Dim dia = New Date(2100, 1, 1).AddDays(New Random().Next(0, 300000))
        f.txtnombreferiado.Text = nombre
        f.DateTimePicker4.Value = dia
        Clic(f, "btnagferiado_Click")
        ' A different name on the same date is refused with "Fecha Repetida", so holidays are kept
        ' unique by date.
        f.txtnombreferiado.Text = otro
        Clic(f, "btnagferiado_Click")
        Clic(f, "btnlistarferiado_Click")
        Assert.Null(Fila(g, "Nombre", otro))
        Dim r = Fila(g, "Nombre", nombre)
        Assert.Equal(dia.ToString("dd/MM/yyyy"), r.Cells("Fecha").Value)
        r.Cells("Nombre").Value = otro
        ' The date is moved one day through the grid cell as dd/MM/yyyy text.
        r.Cells("Fecha").Value = dia.AddDays(1).ToString("dd/MM/yyyy")
        Clic(f, "btnguardarferiado_Click")
        Clic(f, "btnlistarferiado_Click")
        Assert.Equal(dia.AddDays(1).ToString("dd/MM/yyyy"), Fila(g, "Nombre", otro).Cells("Fecha").Value)
        Clic(f, "btnborrarferiado_Click")
        Clic(f, "btnlistarferiado_Click")
        Assert.Null(Fila(g, "Nombre", otro))
        Assert.Equal({"Feriado agregado exitosamente", "Fecha Repetida", "Feriado actualizado exitosamente",
                      "¿Confirma que desea borrar el registro seleccionado?", "Feriado eliminado exitosamente"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub CuentasDeAccesoSeListanAgreganGuardanYBorran()
        Dim f = Abrir(10)
        Dim g = f.DataGridView1
        Dim usuario = Nuevo("Usuario"), otro = Nuevo("Usuario")
        ' The DropDown handler fills the account types before SelectedIndex is set.
        Invocar(f, "cbotipusuario_DropDown", f.cbotipusuario, EventArgs.Empty)
        For Each clave In {"clave1", "clave2"}
            f.txtusu.Text = usuario
            f.txtpass.Text = clave
            ' Index 2 is expected to store level "3", shown as Supervisor.
            f.cbotipusuario.SelectedIndex = 2
            Clic(f, "btnagrlogin_Click")
        Next
        Clic(f, "btnlstlogin_Click")
        Assert.Equal(1, Cuantas(g, "Usuario", usuario))
        Dim r = Fila(g, "Usuario", usuario)
        Assert.Equal({"3", "Supervisor"}, {r.Cells("Nivel").Value, r.Cells("Nivel").FormattedValue})
        ' Choosing Administrador in the cell stores level "2", as the relisting shows.
        ElegirEnCelda(r.Cells("Nivel"), "Administrador")
        r.Cells("Usuario").Value = otro
        Clic(f, "btnguardarlogin_Click")
        Clic(f, "btnlstlogin_Click")
        Assert.Equal("2", Fila(g, "Usuario", otro).Cells("Nivel").Value)
        ' Working at level "2" from here, choosing type index 0 still stores level "2".
        nivel = "2"
        Dim tercero = Nuevo("Usuario")
        f.txtusu.Text = tercero
        f.txtpass.Text = "clave3"
        Invocar(f, "cbotipusuario_DropDown", f.cbotipusuario, EventArgs.Empty)
        f.cbotipusuario.SelectedIndex = 0
        Clic(f, "btnagrlogin_Click")
        Clic(f, "btnlstlogin_Click")
        Assert.Equal("2", Fila(g, "Usuario", tercero).Cells("Nivel").Value)
        ' No listed row may have Nivel2 below 2 or Nivel different from Nivel2. So a level-2
        ' session sees no level-1 account, and the two level columns agree.
        Assert.DoesNotContain(g.Rows.Cast(Of DataGridViewRow), Function(x) Val(x.Cells("Nivel2").Value) < 2 OrElse x.Cells("Nivel").Value <> x.Cells("Nivel2").Value)
        Assert.Equal(1, Cuantas(g, "Usuario", otro))
        ' Level "1" is restored before the delete.
        nivel = "1"
        ' Fila is called only for its effect on the grid before the delete; its return value is
        ' ignored.
        Fila(g, "Usuario", otro)
        Clic(f, "btnborrarlogin_Click")
        Clic(f, "btnlstlogin_Click")
        Assert.Null(Fila(g, "Usuario", otro))
        Assert.Equal({"Usuario agregado exitosamente", "Nombre de Usuario repetido", "Usuario actualizado exitosamente", "Usuario agregado exitosamente",
                      "¿Confirma que desea borrar el registro seleccionado?", "Usuario eliminado exitosamente"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub JornadasConColorYSusHorariosSeAgreganListanYBorran()
        Dim f = Abrir(4)
        Dim g = f.DataGridView1
        Dim jornada = Nuevo("Turno")
        Dim tono = Color.FromArgb(255, 10, 120, 200)
        f.cbonomjornada.Text = jornada
        f.cbointervalo.Text = "Diaria"
        f.Panel2.BackColor = tono
        Clic(f, "btnagjornada_Click")
        ' After the add, the combo text becomes the new shift's code, a dash and the name.
        Dim codnom = f.cbonomjornada.Text
        Assert.EndsWith("-" & jornada, codnom)
        ' Adding the code-and-name again, and then its upper-case form, are both refused, so the
        ' repeat check ignores letter case.
        Clic(f, "btnagjornada_Click")
        f.cbonomjornada.Text = codnom.ToUpper()
        Clic(f, "btnagjornada_Click")
        Dim otra = Nuevo("Turno")
        f.cbonomjornada.Text = otra
        Clic(f, "btnagjornada_Click")
        Assert.EndsWith("-" & otra, f.cbonomjornada.Text)
        f.cbonomjornada.Text = codnom
        Invocar(f, "cbonomjornadadet_Click", f.cbonomjornadadet, EventArgs.Empty)
        ' Hour 8 goes to slot 0, and hours 17 and 18 go to slot 1. The third add is refused
        ' because that slot is already in the list.
        For Each hora In {8, 17, 18}
            f.cbonomjornadadet.SelectedIndex = If(hora = 8, 0, 1)
            f.dtphorario.Value = Today.AddHours(hora)
            f.NumAntes.Value = -30
            f.NumDespues.Value = 30
            f.Numtolerancia.Value = 0
            Clic(f, "btnagrjordet_Click")
        Next
        Clic(f, "btnlstjornada_Click")
        Assert.Equal({"08:00:00", "17:00:00"}, g.Rows.Cast(Of DataGridViewRow).Select(Function(x) x.Cells("horario").Value).ToArray())
        ' The first schedule row's color cell must be painted with the color taken from Panel2.
        Assert.Equal(tono.ToArgb(), g.Rows(0).Cells("color").Style.BackColor.ToArgb())
        Fila(g, "horario", "17:00:00")
        Clic(f, "btnborrartiempo_Click")
        Clic(f, "btnlstjornada_Click")
        Assert.Equal({"08:00:00"}, g.Rows.Cast(Of DataGridViewRow).Select(Function(x) x.Cells("horario").Value).ToArray())
        f.cbonomjornada.Text = codnom
        Clic(f, "btnborrarjornada_Click")
        ' Running DropDown reloads the combo's table, so the check reads the shifts as stored.
        Invocar(f, "cbonomjornada_DropDown", f.cbonomjornada, EventArgs.Empty)
        Assert.DoesNotContain(codnom, CType(f.cbonomjornada.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(x) x("codnom").ToString()))
        Assert.Equal({"Jornada agregada exitosamente", "Nombre de jornada repetido", "Nombre de jornada repetido", "Jornada agregada exitosamente", "Horario agregado exitosamente", "Horario agregado exitosamente",
                      "El tipo de jonada que ha seleccionado ya esta en lista", "¿Confirma que desea borrar el tiempo de jornada en seleccion?",
                      "Jornada eliminada exitosamente", "¿Confirma que desea borrar la jornada en seleccion?", "Jornada eliminada exitosamente"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub LasEntradasYElFinDeRefrigerioAdmitenTolerancia()
        Dim f = Abrir(4)
        f.cbonomjornada.Text = Nuevo("Turno")
        f.cbointervalo.Text = "Diaria"
        Clic(f, "btnagjornada_Click")
        Invocar(f, "cbonomjornadadet_Click", f.cbonomjornadadet, EventArgs.Empty)
        ' Slot 0 at 08:00 and slot 3 at 11:00 both accept a tolerance of 5.
        For Each slot In {0, 3}
            f.cbonomjornadadet.SelectedIndex = slot
            f.dtphorario.Value = Today.AddHours(8 + slot)
            f.NumAntes.Value = -30
            f.NumDespues.Value = 30
            f.Numtolerancia.Value = 5
            Clic(f, "btnagrjordet_Click")
        Next
        Assert.Equal({"Jornada agregada exitosamente", "Horario agregado exitosamente", "Horario agregado exitosamente"}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub SegundosDeDeteccionYLimiteDeTardanzaSeGuardan()
        Dim empresa = Nuevo("Empresa")
        ' The company is created directly through the web service, and its code is then looked up
        ' by name.
        ejecutarcomandows("empresas.addemp&val1=1&val2=20100000001&val3=" & empresa & "&val4=0&val5=[nullarg")
        Dim cod = creardatatablews("empresas.lstemp3&val1=" & empresa).Rows(0)("codempresa").ToString()
        Dim f = Abrir(4)
        Dim antes = f.NumericUpDown1.Value
        f.NumericUpDown1.Value = antes + 5
        Clic(f, "btnsaveconfjor_Click")
        ' Switching tabs away and back reloads the value, so the check reads what was saved. The
        ' old value is saved again afterwards so the setting is left as it was found.
        f.TabControl2.SelectedIndex = 0
        f.TabControl2.SelectedIndex = 4
        Assert.Equal(antes + 5, f.NumericUpDown1.Value)
        f.NumericUpDown1.Value = antes
        Clic(f, "btnsaveconfjor_Click")
        ' Saving the lateness limit before choosing a company must be refused with "Debe
        ' Seleccionar una empresa".
        Clic(f, "btnlimittardanza_Click")
        Invocar(f, "cboempresa_DropDown", f.cboempresa, EventArgs.Empty)
        f.cboempresa.SelectedValue = cod
        f.NumericUpDown2.Value = 25
        Clic(f, "btnlimittardanza_Click")
        f.NumericUpDown2.Value = 0
        ' The value is cleared to 0 before DropDownClosed reloads it, so reading 25 shows that the
        ' limit was saved for this company.
        Invocar(f, "cboempresa_DropDownClosed", f.cboempresa, EventArgs.Empty)
        Assert.Equal(25D, f.NumericUpDown2.Value)
        Assert.Equal({" Tiempo de deteccion actualizado exitosamente", " Tiempo de deteccion actualizado exitosamente",
                      "Debe Seleccionar una empresa", "Tiempo limite de tardanza actualizado exitosamente"}, Mensajes.ToArray())
    End Sub
End Class
