''' <summary>A6: the grid and the import templates exported through the Excel stand-in; A5's loaders.</summary>
Public Class ExportarTests
    Inherits PruebaUi

    Public Sub New(ByVal servidor As ServidorWs)
        MyBase.New(servidor)
    End Sub

    <Fact>
    Public Sub GuardarEscribeLaGrillaEnLaCarpetaDeBoletas()
        nivel = "1"
        Dim f = Principal()
        f.Show()
        Dim nombre = "Exportada " & Guid.NewGuid().ToString("N").Substring(0, 6)
        f.txtnomarea.Text = nombre
        Clic(f, "btnagrarea_Click")
        Clic(f, "btnlstarea_Click")
        ruta = CarpetaNueva()
        f.TabControl2.SelectedIndex = 2
        Clic(f, "GuardarToolStripMenuItem_Click")
        Dim lineas = File.ReadAllLines(Directory.GetFiles(ruta, "Rep_*").Single())
        Assert.Equal("Nombre de area", lineas(0).Split(vbTab)(0))
        Assert.Contains(nombre, lineas.Select(Function(l) l.Split(vbTab)(0)))
        Directory.Delete(ruta, True)
        f.Close()
    End Sub

    <Fact>
    Public Sub ElFormatoLyzAbreSuPropioCargador()
        nivel = "1"
        Dim f = Principal()
        f.Show()
        f.rdbformatoLyz.Checked = True
        Clic(f, "rdbhextras_Click")
        Assert.NotNull(Application.OpenForms("cargararchivoexcel"))
        Application.OpenForms("cargararchivoexcel").Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub ExportarFormatosDaLasCabecerasDeAsistenciaYHorasExtra()

        Dim carpeta = CarpetaNueva()
        Environment.SetEnvironmentVariable("EXCEL_STANDIN_DIR", carpeta)
        nivel = "1"
        Dim f = Principal()
        f.Show()
        Clic(f, "ExportarFormatoDeAsistenciaToolStripMenuItem_Click")
        Clic(f, "ExportarFormatoDeHorasExtraToolStripMenuItem_Click")
        For i As Integer = 1 To 30
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Next
        Dim cabeceras = Directory.GetFiles(carpeta, "libro*.txt").OrderBy(Function(x) x).Select(Function(x) File.ReadAllLines(x)(0)).ToArray()
        Assert.Equal({"Lector" & vbTab & "Id Trabajador" & vbTab & "Trabajador" & vbTab & "Fecha" & vbTab & "Hora",
                      "Id Trabajador" & vbTab & "Fecha" & vbTab & "Segundos"}, cabeceras)
        Environment.SetEnvironmentVariable("EXCEL_STANDIN_DIR", Nothing)
        Directory.Delete(carpeta, True)
        f.Close()
    End Sub
End Class
