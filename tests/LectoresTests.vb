''' <summary>R1-R3 and the reader side of W1 and W7, against the stand-in terminal 127.0.0.1:4370.</summary>
Public Class LectoresTests
    Inherits PruebaUi

    Public Sub New(ByVal servidor As ServidorWs)
        MyBase.New(servidor)
    End Sub

    ''' <summary>A terminal file with these lines, in a new folder that the stand-in terminal reads.</summary>
    Public Shared Function Terminal(ParamArray lineas As String()) As String
        ' Each call makes a new folder whose name ends in a 32-digit GUID without hyphens, so
        ' terminal files written by earlier tests never show up in this one.
        Dim d = Path.Combine(Path.GetTempPath(), "veltavia-term-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        File.WriteAllLines(Path.Combine(d, "127.0.0.1_4370.txt"), lineas)
        ' The environment variable is process-wide, so the folder from the most recent call to
        ' Terminal is the one every later read uses.
        Environment.SetEnvironmentVariable("ZKEM_STANDIN_DIR", d)
        ' Callers keep this path to read back what the window wrote to the terminal, as the
        ' transfer, ID and time-zone tests do.
        Return Path.Combine(d, "127.0.0.1_4370.txt")
    End Function

    ''' <summary>The main window with the terminal checked in the readers' list of the given box.</summary>
    Public Shared Function ConLector(ByVal lista As String) As RTEvents
        ' Level "1" is set before the window opens. In MaestrosTests, level "3" is refused with
        ' "No tiene privilegios para modificar" while level "1" saves, so this level lets the
        ' reader actions run.
        nivel = "1"
        Dim f = Principal()
        f.Show()
        Dim l As CheckedListBox = Campo(f, lista)
        Dim i = CType(l.DataSource, DataTable).Rows.Cast(Of DataRow).ToList().FindIndex(Function(r) r("ip").ToString = "127.0.0.1")
        l.SetItemChecked(i, True)
        ' The form is returned as RTEvents so tests can reach its controls, such as dtpinisincro
        ' and DataGridView1, without casting.
        Return f
    End Function

    <Fact>
    Public Sub ConectaAbreLaPuertaYDesconecta()
        ' One user is enough to make the terminal file exist so that connecting succeeds. Its
        ' contents are not checked here.
        Terminal("USER|1|Ana|123|0|1|")
        Dim f = ConLector("chelstmarcadores")
        Dim boton As Button = Campo(f, "btnConnect")
        Clic(f, "btnConnect_Click")
        Assert.Equal("Desconectar", boton.Text)
        ' The door button is clicked once while connected and once after disconnecting, which
        ' produces the two messages checked at the end, in that order.
        Clic(f, "Button14_Click")
        Clic(f, "btnConnect_Click")
        Assert.Equal("Conectar", boton.Text)
        Clic(f, "Button14_Click")
        ' Because the whole list must match exactly, connecting and disconnecting must not add any
        ' message of their own.
        Assert.Equal({"Se envio el pulso de apertura a la puerta", "Es necesario conectarse a un lector que administre la cerradura magnetica"}, Mensajes.ToArray())
        f.Close()
    End Sub

    <Fact>
    Public Sub ListaLasMarcacionesDelLectorEnElRango()
        Dim hoy = Date.Today
        ' User 7 gets two marks: one today at 08:05 and one 40 days ago at 17:00. A range from
        ' yesterday to today should keep only the first.
        Terminal("USER|7|Luis|1|0|1|", "LOG|7|1|0|" & hoy.ToString("yyyy-MM-dd") & " 08:05:00|0",
                 "LOG|7|1|1|" & hoy.AddDays(-40).ToString("yyyy-MM-dd") & " 17:00:00|0")
        Dim f = ConLector("chlstlector")
        f.dtpinisincro.Value = hoy.AddDays(-1)
        f.dtpfinsincro.Value = hoy
        f.cbosincroaccion.SelectedIndex = 0
        Clic(f, "Accion_Click")
        ' Exactly one row shows that the 40-day-old mark was dropped by the date range.
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        Assert.Equal("7", f.DataGridView1.Rows(0).Cells("enrollnumber").Value.ToString)
        Assert.Contains("08:05:00", f.DataGridView1.Rows(0).Cells("fecha").Value.ToString)
        f.Close()
    End Sub

    <Fact>
    Public Sub OrdenaLosIdsDeLosUsuariosDeDosLectores()
        Dim archivo = Terminal("USER|5|Ana|11|0|1|", "USER|9|O'Neil|22|0|1|")
        ' The second reader is the seeded "Lector USB" (no ip, port 0), which the stand-in terminal reads from "_0.txt".
        Dim otro = Path.Combine(Path.GetDirectoryName(archivo), "_0.txt")
        ' The USB reader's file holds user 3, so across both readers the original IDs are 3, 5 and
        ' 9.
        File.WriteAllLines(otro, {"USER|3|Ana Maria|33|0|1|"})
        Dim f = ConLector("chlstlector")
        ' An empty IP selects the USB reader's row. The first terminal is still checked from
        ' ConLector, so both readers take part in action 6.
        f.chlstlector.SetItemChecked(CType(f.chlstlector.DataSource, DataTable).Rows.Cast(Of DataRow).ToList().FindIndex(Function(r) r("ip").ToString = ""), True)
        f.cbosincroaccion.SelectedIndex = 6
        Clic(f, "Accion_Click")
        For Each lector In {archivo, otro}
            ' Each file is read again and its USER lines are sorted as text. The expected array
            ' shows IDs 3, 5 and 9 renumbered as 0, 1 and 2 in that order, with the same three
            ' users written to both readers. Each password stays with its name, and the apostrophe
            ' in O'Neil comes back unchanged.
            Dim usuarios = File.ReadAllLines(lector).Where(Function(l) l.StartsWith("USER|")).OrderBy(Function(l) l).ToArray()
            Assert.Equal({"USER|0|Ana Maria|33|0|1|", "USER|1|Ana|11|0|1|", "USER|2|O'Neil|22|0|1|"}, usuarios)
        Next

        f.Close()
    End Sub

    <Fact>
    Public Sub ImportaDelLectorElDedoDeLaHuellaYSinHuellaNoCuenta()
        ' Math.Max keeps a at 1 or more, and a and b sit just above the highest enrollnumber in
        ' the database. For example, if the highest is 41, then a is 42 and b is 43.
        Dim a = Math.Max(ObtenerMaximo(creardatatablews("usuarios.listusu"), "enrollnumber"), 0) + 1, b = a + 1
        ' Only worker a gets a TMP line, and its third field is 2. Worker b has no template at
        ' all.
        Terminal("USER|" & a & "|Dedo" & a & "|1|0|1|", "TMP|" & a & "|2|0|QUJDREVG", "USER|" & b & "|Sin" & b & "|2|0|1|")
        Dim f = ConLector("chelstmarcadores")
        f.rdblector.Checked = True
        Clic(f, "btnlistarusuarios_Click")
        ' Row 0 is expected to be worker a, whose finger index 2 comes from its TMP line.
        Assert.Equal(2, f.DataGridView1.Rows(0).Cells("Ind Huella").Value)
        f.chkallgrid.Checked = True
        Clic(f, "btnimportusu_Click")
        f.rdbbd.Checked = True
        Clic(f, "btnlistarusuarios_Click")
        ' Rows are found by ID rather than by position, because the database listing also holds
        ' other workers.
        Dim filas = {a, b}.Select(Function(n) f.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("Id Trabajador").Value.ToString = n.ToString))
        ' Worker a comes back as finger 2 with SI and worker b as 0 with NO. So a worker imported
        ' without a template is stored but not counted as having a fingerprint.
        Assert.Equal({"2 SI", "0 NO"}, filas.Select(Function(r) r.Cells("Ind Huella").Value.ToString & " " & r.Cells("Huella").Value.ToString))
        f.Close()
    End Sub

    <Fact>
    Public Sub InstalarYDesinstalarElServicioSinCmdDicenQueNoSePudo()
        Dim f = Abrir(0)
        Clic(f, "InstalarDesinstalarServicioToolStripMenuItem_Click")
        Clic(f, "DesinstalarServicioToolStripMenuItem_Click")
        ' The two menu actions must add five messages in all. Only the fourth, at index 3, is
        ' fixed, and it reports the failed install.
        Assert.Equal(5, Mensajes.Count)
        Assert.Equal("No se pudo instalar el servicio", Mensajes(3))
    End Sub

    ''' <summary>A worker entered in the database with a fingerprint, as the add-worker job leaves it.</summary>
    Private Shared Function TrabajadorConHuella(ByVal huella As String) As String
        ' Random.Next excludes its upper bound, so the ID falls between 50000 and 89999. A fresh
        ' ID on each run keeps collisions with earlier runs unlikely, though not impossible.
        Dim enroll = New Random().Next(50000, 90000).ToString
        ' val1 is the new ID, which is what later listings and lookups match on. Assert.True makes
        ' the test stop here if the web-service command does not succeed.
        Assert.True(ejecutarcomandows("usuarios.addusu&val1=" & enroll & "&val2=4321&val3=2&val4=[nullarg.&val5=D" & enroll & "&val6=Lector " & enroll & "&val7=&val8=&val9=[nullarg.&val10=01/01/1990&val11=[nullarg.&val12=0"))
        ' The fingerprint is written in a second call, after the worker exists. The Corregir test
        ' passes an empty string here.
        escribirhuellaws(enroll, huella)
        Return enroll
    End Function

    <Fact>
    Public Sub ListaLosTrabajadoresDeUnLector()
        ' The fourth field of the USER line is expected to appear in the Contraseña column, as the
        ' assertion below checks.
        Terminal("USER|31|Carla|5|0|1|")
        Dim f = ConLector("chelstmarcadores")
        f.rdblector.Checked = True
        Clic(f, "btnlistarusuarios_Click")
        Dim fila = f.DataGridView1.Rows(0)
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        Assert.Equal("31", fila.Cells("Id Trabajador").Value.ToString)
        Assert.Equal("5", fila.Cells("Contraseña").Value.ToString)
        f.Close()
    End Sub

    <Fact>
    Public Sub EnviaTrabajadoresConHuellaYLosBorraDelLectorYLaBase()
        ' Starting from an empty terminal file means any USER or TMP line found afterwards was
        ' written by the transfer.
        Dim archivo = Terminal()
        Dim enroll = TrabajadorConHuella("QUJDREVG")
        Dim f = ConLector("chelstmarcadores")
        f.rdbbd.Checked = True
        Clic(f, "btnlistarusuarios_Click")
        f.chkallgrid.Checked = True
        Clic(f, "btntranfhuella2_Click")
        Dim lineas = File.ReadAllLines(archivo)
        Assert.Contains(lineas, Function(x) x.StartsWith("USER|" & enroll & "|"))
        ' The TMP line must end with exactly the data given to TrabajadorConHuella, so the
        ' template reaches the terminal unaltered.
        Assert.Contains(lineas, Function(x) x.StartsWith("TMP|" & enroll & "|") AndAlso x.EndsWith("|QUJDREVG"))

        ' Clearing the check-all box before listing again leaves only the row selected below as
        ' the target of the delete.
        f.chkallgrid.Checked = False
        Clic(f, "btnlistarusuarios_Click")
        Assert.False(f.DataGridView1.Columns.Contains("Huella2"))
        Dim fila = f.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("Id Trabajador").Value.ToString = enroll)
        ' Both the current cell and the row's selection point at the new worker, so the delete
        ' targets it whichever of the two the handler reads.
        f.DataGridView1.CurrentCell = fila.Cells("Id Trabajador")
        fila.Selected = True
        Dim l As CheckedListBox = f.chelstmarcadores
        l.SetItemChecked(CType(l.DataSource, DataTable).Rows.Cast(Of DataRow).ToList().FindIndex(Function(r) r("ip").ToString = "127.0.0.1"), True)
        Clic(f, "btnborrarusulector_Click")
        Assert.DoesNotContain(File.ReadAllLines(archivo), Function(x) x.StartsWith("USER|" & enroll & "|"))
        ' The worker must be gone from both the terminal file and the database listing.
        Assert.DoesNotContain(enroll, creardatatablews("usuarios.listusu").Rows.Cast(Of DataRow).Select(Function(r) r("enrollnumber").ToString))
        f.Close()
    End Sub

    <Fact>
    Public Sub CorregirIdGuardaLasMarcacionesDelLectorConElIdDeLaPlataforma()
        Dim ayer = Date.Today.AddDays(-1)
        ' Terminal user 77 has one mark at 08:00 yesterday, and no database worker has that ID.
        Terminal("USER|77|Reloj|1|0|1|", "LOG|77|1|0|" & ayer.ToString("yyyy-MM-dd") & " 08:00:00|0")
        ' A database worker with an empty fingerprint supplies the platform ID that terminal user
        ' 77 is mapped to.
        Dim enroll = TrabajadorConHuella("")
        Dim f = ConLector("chlstlector")
        f.cbosincroaccion.SelectedIndex = 2
        Dim l As CheckedListBox = f.chlstlector
        ' The terminal is both selected and checked, so the reader user list loaded below comes
        ' from it.
        l.SelectedIndex = CType(l.DataSource, DataTable).Rows.Cast(Of DataRow).ToList().FindIndex(Function(r) r("ip").ToString = "127.0.0.1")
        l.SetItemChecked(l.SelectedIndex, True)
        f.chktrabsincro.Checked = True
        ' FindString matches by prefix, so the ID followed by a dash picks the item for this
        ' worker and not one whose ID merely starts with the same digits.
        f.cbosincrotrab.SelectedIndex = f.cbosincrotrab.FindString(enroll & "-")
        ' This loads the terminal's users into cbosincrotrabl, where 77 is then picked by an exact
        ' match.
        Clic(f, "btnlistarusu_Click")
        f.cbosincrotrabl.SelectedIndex = f.cbosincrotrabl.FindStringExact("77")
        f.dtpinisincro.Value = ayer
        f.dtpfinsincro.Value = Date.Today
        Clic(f, "Accion_Click")
        ' Marks are read back filtered by the platform ID over dates in dd/MM/yyyy form. One row
        ' at 08:00 shows that the terminal's mark for 77 was saved under enroll.
        Dim guardadas = creardatatablews("asistencia.lstsincro2&val1=" & ayer.ToString("dd/MM/yyyy") & "&val2=" & Date.Today.ToString("dd/MM/yyyy") & "&val3=[nullarg.]&val4=[ermnum." & enroll)
        Assert.Equal(1, guardadas.Rows.Count)
        Assert.Contains("08:00:00", guardadas.Rows(0)("fecha").ToString)
        Assert.Equal("Finalizo el proceso de sincronizacion con la base de datos", Mensajes.Last())
        f.Close()
    End Sub

    <Fact>
    Public Sub EnviaLasZonasHorariasDeLosTurnos()

        Dim archivo = Terminal()
        ' "TZ" plus the first six hex digits of a GUID gives a short shift name that is unlikely
        ' to repeat.
        Dim nombre = "TZ" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ejecutarcomandows("jornadas.addjor&val1=" & nombre & "&val2=1&val3=255|0|0|255&val4=0")
        Dim cod = creardatatablews("jornadas.lstjor&val1=[nomjor." & nombre & "&val2=[codjor.]").Rows(0)("codjornada").ToString
        ' Slot 1 is at 06:10 with -60 before and 60 after, and slot 2 is at 14:20 with the same
        ' margins. So the expected window opens at 06:10 - 60 = 05:10 and closes at 14:20 + 60 =
        ' 15:20.
        ejecutarcomandows("jornadadet.addjordet&val1=" & cod & "&val2=1&val3=-60&val4=1900/01/01 06:10:00&val5=5&val6=60&val7=0")
        ejecutarcomandows("jornadadet.addjordet&val1=" & cod & "&val2=2&val3=-60&val4=1900/01/01 14:20:00&val5=0&val6=60&val7=0")
        Dim h = creardatatablews("jornadaxusuario.rangos")
        ' FindIndex is zero-based, so the time-zone number expected on the terminal is i + 1.
        Dim i = h.Rows.Cast(Of DataRow).ToList().FindIndex(Function(r) r("h1").ToString.Contains("05:10") AndAlso r("h2").ToString.Contains("15:20"))
        Dim f = ConLector("chelstmarcadores")
        Clic(f, "Button1_Click")
        Dim lineas = File.ReadAllLines(archivo)
        ' Each zone line repeats the start and end as hhmm once for each of the 7 days. Here 0510
        ' and 1520 give 05101520 written seven times.
        Assert.Contains("TZ|" & (i + 1) & "|" & String.Concat(Enumerable.Repeat("05101520", 7)), lineas)
        ' Zone 50 must also be sent, spanning 00:00 to 23:59 on all seven days.
        Assert.Contains("TZ|50|" & String.Concat(Enumerable.Repeat("00002359", 7)), lineas)
        f.Close()
    End Sub

    <Fact>
    Public Sub UnLectorSinTerminalNoConecta()



        Terminal()
        File.Delete(Path.Combine(Environment.GetEnvironmentVariable("ZKEM_STANDIN_DIR"), "127.0.0.1_4370.txt"))
        Dim f = ConLector("chelstmarcadores")
        Clic(f, "btnConnect_Click")
        Assert.Equal("Conectar", CType(Campo(f, "btnConnect"), Button).Text)
        ' A failed connect leaves the button reading Conectar and adds only the failure message,
        ' which names the IP.
        Assert.Equal({"No se pudo conectar al lector: 127.0.0.1"}, Mensajes.ToArray())
        f.Close()
    End Sub
End Class
