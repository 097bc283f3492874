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
        ' ruta is pointed at a new empty folder, so the Rep_* file found below can only be the one
        ' this save writes; Single fails on none or several.
        ruta = CarpetaNueva()
        f.TabControl2.SelectedIndex = 2
        Clic(f, "GuardarToolStripMenuItem_Click")
        Dim lineas = File.ReadAllLines(Directory.GetFiles(ruta, "Rep_*").Single())
        Assert.Equal("Nombre de area", lineas(0).Split(vbTab)(0))
        Assert.Contains(nombre, lineas.Select(Function(l) l.Split(vbTab)(0)))
        Directory.Delete(ruta, True)
        f.Close()
    End Sub

    ''' <summary>A private field declared in the type of obj or in one of its base types.</summary>
    Private Shared Function CampoBase(ByVal obj As Object, ByVal nombre As String) As Object
        ' GetField with NonPublic does not return private fields declared in a base type, so the
        ' loop climbs BaseType until the type that declares nombre is found.
        Dim t = obj.GetType()
        While t.GetField(nombre, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) Is Nothing
            t = t.BaseType
        End While
        Return t.GetField(nombre, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(obj)
    End Function

    <Fact>
    Public Sub GuardarComoEscribeLaGrillaDondeSeElige()
        Dim f = Abrir(2)
        Dim nombre = Nuevo("Exportada")
        f.txtnomarea.Text = nombre
        Clic(f, "btnagrarea_Click")
        Dim destino = Path.Combine(CarpetaNueva(), "areas.xls")
        ' Saving shows the dialog modally and blocks the click, so a timer fills in the path while
        ' the dialog is open.
        Dim d As SaveFileDialog = f.SaveFileDialog1
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim forma As Form = CampoBase(d, "form")
                               ' The dialog's inner form may not exist or be shown yet; the timer
                               ' stops before filling, so it acts only once.
                               If forma Is Nothing OrElse Not forma.Visible Then Return
                               t.Stop()
                               CType(CampoBase(d, "fileNameComboBox"), ComboBox).Text = destino
                               CType(CampoBase(d, "openSaveButton"), Button).PerformClick()
                           End Sub
        t.Start()
        Clic(f, "GuardarComoToolStripMenuItem_Click")
        ' Reached only after the dialog has closed and the save has returned.
        t.Dispose()
        Assert.Contains(nombre, File.ReadAllLines(destino).Select(Function(l) l.Split(vbTab)(0)))
        Directory.Delete(Path.GetDirectoryName(destino), True)
    End Sub

    <Fact>
    Public Sub ElFormatoLyzAbreSuPropioCargador()

        nivel = "1"
        Dim f = Principal()
        f.Show()
        ' With the Lyz format chosen, rdbhextras_Click is expected to open the cargararchivoexcel
        ' form, found by name among the open forms.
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
        ' Pumps messages for about 3 seconds (30 × 100 ms) so both exports can finish writing
        ' their books.
        For i As Integer = 1 To 30
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Next
        ' Only the first line of each book, its header, is compared, with files in name order:
        ' attendance first, then overtime.
        Dim cabeceras = Directory.GetFiles(carpeta, "libro*.txt").OrderBy(Function(x) x).Select(Function(x) File.ReadAllLines(x)(0)).ToArray()
        Assert.Equal({"Lector" & vbTab & "Id Trabajador" & vbTab & "Trabajador" & vbTab & "Fecha" & vbTab & "Hora",
                      "Id Trabajador" & vbTab & "Fecha" & vbTab & "Segundos"}, cabeceras)
        Environment.SetEnvironmentVariable("EXCEL_STANDIN_DIR", Nothing)
        Directory.Delete(carpeta, True)
        f.Close()
    End Sub
End Class
