''' <summary>R4: the USB fingerprint scanner through RTEvents' own buttons.</summary>
Public Class EscanerTests
    Inherits PruebaUi

    Public Sub New(ByVal servidor As ServidorWs)
        MyBase.New(servidor)
    End Sub

    ''' <summary>
    ''' Opens the main window, ticks the marker-list item whose idmarcador is "0" and connects
    ''' through btnConnect_Click. The button's text changing to "Desconectar" is how the connection
    ''' is confirmed; both tests rely on it before calling bnOpen_Click.
    ''' </summary>
    Private Function AbrirConEscaner() As RTEvents
        nivel = "1"
        Dim f = Principal()
        f.Show()
        ' The row's position in the bound DataTable is used directly as the item index of the
        ' checked list.
        Dim i = CType(f.chelstmarcadores.DataSource, DataTable).Rows.Cast(Of DataRow).ToList().FindIndex(Function(r) r("idmarcador").ToString = "0")
        f.chelstmarcadores.SetItemChecked(i, True)
        Clic(f, "btnConnect_Click")
        Assert.Equal("Desconectar", CType(Campo(f, "btnConnect"), Button).Text)
        Return f
    End Function

    <Fact>
    Public Sub AbreYLiberaElEscaner()
        Dim f = AbrirConEscaner()
        Clic(f, "bnOpen_Click")
        Assert.Contains("Open succ", CType(Campo(f, "textRes"), RichTextBox).Text)
        ' Opening the scanner disables bnOpen and enables btMatch; bnFree_Click below is checked
        ' to swap both back.
        Assert.False(CType(Campo(f, "bnOpen"), Button).Enabled)
        Assert.True(CType(Campo(f, "btMatch"), Button).Enabled)
        Clic(f, "bnFree_Click")
        Assert.True(CType(Campo(f, "bnOpen"), Button).Enabled)
        Assert.False(CType(Campo(f, "btMatch"), Button).Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub CompararDaLaPuntuacionDeDosPlantillas()
        Dim f = AbrirConEscaner()
        Clic(f, "bnOpen_Click")
        ' a holds the bytes 1 through 64.
        Dim a As Byte() = Enumerable.Range(1, 64).Select(Function(x) CByte(x)).ToArray()
        Dim capturada As Byte() = Campo(f, "CapTmp")
        ' CapTmp is zeroed and its first 64 bytes set to a, so the captured template and the
        ' Base64 one in txthuellabin carry the same bytes.
        Array.Clear(capturada, 0, capturada.Length)
        Array.Copy(a, capturada, a.Length)
        Dim res = CType(Campo(f, "textRes"), RichTextBox)
        f.txthuellabin.Text = Convert.ToBase64String(a)
        Clic(f, "btMatch_Click")
        Assert.EndsWith("Match score=100", res.Text.TrimEnd())
        ' Each byte x becomes 255 - x (1 becomes 254, 64 becomes 191), so no byte matches the
        ' capture and the score expected is 0.
        f.txthuellabin.Text = Convert.ToBase64String(a.Select(Function(x) CByte(255 - x)).ToArray())
        Clic(f, "btMatch_Click")
        Assert.EndsWith("Match score=0", res.Text.TrimEnd())
        Clic(f, "bnFree_Click")
        f.Close()
    End Sub
End Class
