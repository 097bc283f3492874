''' <summary>R1-R3 and the reader side of W1 and W7, against the stand-in terminal 127.0.0.1:4370.</summary>
Public Class LectoresTests
    Inherits PruebaUi

    Public Sub New(ByVal servidor As ServidorWs)
        MyBase.New(servidor)
    End Sub

    ''' <summary>A terminal file with these lines, in a new folder that the stand-in terminal reads.</summary>
    Public Shared Function Terminal(ParamArray lineas As String()) As String
        Dim d = Path.Combine(Path.GetTempPath(), "veltavia-term-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        File.WriteAllLines(Path.Combine(d, "127.0.0.1_4370.txt"), lineas)
        Environment.SetEnvironmentVariable("ZKEM_STANDIN_DIR", d)
        Return Path.Combine(d, "127.0.0.1_4370.txt")
    End Function

    ''' <summary>The main window with the terminal checked in the readers' list of the given box.</summary>
    Public Shared Function ConLector(ByVal lista As String) As RTEvents
        nivel = "1"
        Dim f = Principal()
        f.Show()
        Dim l As CheckedListBox = Campo(f, lista)
        Dim i = CType(l.DataSource, DataTable).Rows.Cast(Of DataRow).ToList().FindIndex(Function(r) r("ip").ToString = "127.0.0.1")
        l.SetItemChecked(i, True)
        Return f
    End Function

    <Fact>
    Public Sub ConectaAbreLaPuertaYDesconecta()
        Terminal("USER|1|Ana|123|0|1|")
        Dim f = ConLector("chelstmarcadores")
        Dim boton As Button = Campo(f, "btnConnect")
        Clic(f, "btnConnect_Click")
        Assert.Equal("Desconectar", boton.Text)
        Clic(f, "Button14_Click")
        Clic(f, "btnConnect_Click")
        Assert.Equal("Conectar", boton.Text)
        Clic(f, "Button14_Click")
        Assert.Equal({"Se envio el pulso de apertura a la puerta", "Es necesario conectarse a un lector que administre la cerradura magnetica"}, Mensajes.ToArray())
        f.Close()
    End Sub

    <Fact>
    Public Sub ListaLasMarcacionesDelLectorEnElRango()
        Dim hoy = Date.Today
        Terminal("USER|7|Luis|1|0|1|", "LOG|7|1|0|" & hoy.ToString("yyyy-MM-dd") & " 08:05:00|0",
                 "LOG|7|1|1|" & hoy.AddDays(-40).ToString("yyyy-MM-dd") & " 17:00:00|0")
        Dim f = ConLector("chlstlector")
        f.dtpinisincro.Value = hoy.AddDays(-1)
        f.dtpfinsincro.Value = hoy
        f.cbosincroaccion.SelectedIndex = 0
        Clic(f, "Accion_Click")
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        Assert.Equal("7", f.DataGridView1.Rows(0).Cells("enrollnumber").Value.ToString)
        Assert.Contains("08:05:00", f.DataGridView1.Rows(0).Cells("fecha").Value.ToString)
        f.Close()
    End Sub

    <Fact>
    Public Sub OrdenaLosIdsDeLosUsuariosDelLector()
        Dim archivo = Terminal("USER|5|Ana|11|0|1|", "USER|9|Bea|22|0|1|")
        Dim f = ConLector("chlstlector")
        f.cbosincroaccion.SelectedIndex = 6
        Clic(f, "Accion_Click")
        Dim usuarios = File.ReadAllLines(archivo).Where(Function(l) l.StartsWith("USER|")).ToArray()
        Assert.Equal({"USER|0|Ana|11|0|1|", "USER|1|Bea|22|0|1|"}, usuarios)

        f.Close()
    End Sub

    <Fact>
    Public Sub UnLectorSinTerminalNoConecta()


        Terminal()
        File.Delete(Path.Combine(Environment.GetEnvironmentVariable("ZKEM_STANDIN_DIR"), "127.0.0.1_4370.txt"))
        Dim f = ConLector("chelstmarcadores")
        Clic(f, "btnConnect_Click")
        Assert.Equal("Conectar", CType(Campo(f, "btnConnect"), Button).Text)
        Assert.Equal({"No se pudo conectar al lector: 127.0.0.1"}, Mensajes.ToArray())
        f.Close()
    End Sub
End Class
