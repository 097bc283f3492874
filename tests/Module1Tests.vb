''' <summary>
''' The shared pieces of Module1 that the jobs rest on: the service reply turned into a table, the
''' table comparison, the grid text check and the settings file.
''' </summary>
Public Class Module1Tests
    Inherits PruebaUi

    ''' <summary>
    ''' Hands the shared service fixture to the base class, which the helpers used below rely on.
    ''' </summary>
    Public Sub New(ByVal servidor As ServidorWs)
        MyBase.New(servidor)
    End Sub

    <Fact>
    Public Sub ConvierteLaRespuestaEnFilasConSusComasYDosPuntos()
        ' The second item's value holds colons and a comma, so the parser has to split on the JSON
        ' structure and not on those characters. Columns take the key order of the items, a then
        ' b.
        Dim dt = New JsonToDataTable().ConvertJsonToDataTable("{""status"": ""0"", ""items"": [{""a"":""1"",""b"":""x""},{""a"":""2"",""b"":""08:15:30, y""}]}")
        Assert.Equal({"a", "b"}, dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("1", dt.Rows(0)("a"))
        Assert.Equal("08:15:30, y", dt.Rows(1)("b"))
    End Sub

    <Fact>
    Public Sub UnaRespuestaSinFilasDaUnaTablaVacia()
        ' A reply with line breaks and an empty items array has to give a table with neither
        ' columns nor rows, not an exception.
        Dim dt = New JsonToDataTable().ConvertJsonToDataTable("{" & vbLf & """status"": ""0""," & vbLf & """items"": []" & vbLf & "}")
        Assert.Equal(0, dt.Columns.Count)
        Assert.Equal(0, dt.Rows.Count)
        ' A reply cut off before its closing bracket ends, with an error, instead of looping.
        Dim cortada As New Threading.Thread(Sub()
                                                Try
                                                    Call New JsonToDataTable().ConvertJsonToDataTable("{""status"": ""0"", ""items"": [{""a"":""1""}")
                                                Catch
                                                End Try
                                            End Sub) With {.IsBackground = True}
        ' The conversion runs on a background thread so a parser stuck in a loop cannot keep the
        ' test host alive. Join returns False when five seconds pass, and that fails the
        ' assertion. Any exception is caught because the test only checks that the call ends.
        cortada.Start()
        Assert.True(cortada.Join(5000))
    End Sub

    <Fact>
    Public Sub UnServicioQueNoRespondeDaUnaTablaVacia()
        ' creardatatablews reads the shared urlbasews. Pointing it at a local address where
        ' nothing answers checks that a failed request still returns a non-null table with no
        ' columns.
        urlbasews = "http://127.0.0.1:9/ws/"
        Dim dt = creardatatablews("areas.listareas")
        Assert.NotNull(dt)
        Assert.Equal(0, dt.Columns.Count)
    End Sub

    <Fact>
    Public Sub CompararMarcaNuevasCambiadasYBorradas()
        Dim a As New DataTable, b As New DataTable
        For Each t In {a, b}
            t.Columns.Add("id", GetType(String)) : t.Columns.Add("hora", GetType(String))
        Next
        a.Rows.Add("1", "08:00") : a.Rows.Add("2", "09:00") : a.Rows.Add("3", "10:00")
        b.Rows.Add("1", "08:00") : b.Rows.Add("2", "09:30") : b.Rows.Add("4", "11:00")
        ' Key column 0 and compared column 1 give these results. Row 1 has the same hour, so
        ' NOTHING. Row 2 changes from 09:00 to 09:30, so UPDATE. Row 3 is only in a, so DELETE.
        ' Row 4 is only in b, so INSERT. The result carries an observacion column keyed by id.
        Dim c = compararParaDB(a, b, New Integer() {0}, 1)
        Dim obs = c.Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r("id")), Function(r) CStr(r("observacion")))
        Assert.Equal("NOTHING", obs("1"))
        Assert.Equal("UPDATE", obs("2"))
        Assert.Equal("DELETE", obs("3"))
        Assert.Equal("INSERT", obs("4"))
    End Sub

    <Fact>
    Public Sub LimitarTextoDeLaGrillaRechazaLoQueNoCabe()
        ' Here the pattern allows digits only and both length bounds are 8. A passing value gives
        ' an empty string, and each failure gives a fragment that begins with a space. The empty
        ' case, the length case and the bad-character case each give their own fragment, and the
        ' seven-digit-plus-letter value has the right length, so only its character check fails.
        Assert.Equal("", limitartextogridview("^[0-9]+$", "12345678", 8, 8, 1))
        Assert.Equal(" un valor vacio", limitartextogridview("^[0-9]+$", "", 8, 8, 1))
        Assert.Equal(" una longitud no permitida", limitartextogridview("^[0-9]+$", "123", 8, 8, 1))
        Assert.Equal(" un caracter no permitido", limitartextogridview("^[0-9]+$", "1234567a", 8, 8, 1))
    End Sub

    <Fact>
    Public Sub LaConfiguracionSeGuardaCifradaYSeLeeDeVuelta()
        ' The test writes to the real settings file next to the executable. Its text is saved here
        ' and written back in Finally, even when an assertion fails.
        Dim ini = Path.Combine(Application.StartupPath, "configuracion.ini")
        Dim original = File.ReadAllText(ini)
        Try
            leerconexion()
            Assert.StartsWith("http://127.0.0.1:", urlbasews)
            Assert.Equal("tmp", strComputer)
            Dim f As New configuracion
            f.Show()
            Assert.Equal("tmp", f.txtsmbhost.Text)
            f.txtsmbhost.Text = "Servidor_1"
            f.txtrutaboleta.Text = "/tmp/boletas"
            ' The save handler must not write the host as typed. It has to store the cambiartexto
            ' form under Aut_smb/win_host, and leerconexion must turn that back into strComputer
            ' and ruta.
            Clic(f, "btnguardar_Click")
            f.Dispose()
            Assert.DoesNotContain("Servidor_1", File.ReadAllText(ini))
            Assert.Equal(cambiartexto("Servidor_1"), mINI.IniGet(ini, "Aut_smb", "win_host", ""))
            leerconexion()
            Assert.Equal("Servidor_1", strComputer)
            Assert.Equal("/tmp/boletas", ruta)
        Finally
            File.WriteAllText(ini, original)
        End Try
    End Sub
End Class
