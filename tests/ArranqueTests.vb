''' <summary>S1 start, S2 login, S4 about, S5 logout.</summary>
Public Class ArranqueTests
    Inherits PruebaUi

    Public Sub New(ByVal servidor As ServidorWs)
        MyBase.New(servidor)
    End Sub

    <Fact>
    Public Sub ElInicioLlegaALaVentanaPrincipalTrasElLogin()
        Dim principalAbierta As Boolean = False
        ' Tick is raised only while a message loop runs, so the handler acts while Module1.Main is
        ' running; it stops the timer first so the login is driven once.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Assert.True(Application.OpenForms("Form1") IsNot Nothing)
                               Dim login As Form2 = Application.OpenForms("Form2")
                               ' Points the program's web service base at the test server before
                               ' the login button sends its check.
                               urlbasews = ws.Url
                               login.txtusuario.Text = "admin"
                               login.txtpass.Text = "admin"
                               Clic(login, "btningresar_Click")
                               ' Kept in a local because the asserts can run only after Main has
                               ' returned.
                               principalAbierta = Principal().Visible AndAlso Not login.Visible
                               Principal().Close()
                           End Sub
        t.Start()
        Module1.Main()
        Assert.True(principalAbierta)
        Assert.Equal("1", nivel)
        Assert.False(String.IsNullOrEmpty(idlogin))
        Assert.Equal(idlogin, cusu)
    End Sub

    <Fact>
    Public Sub UnaContrasenaErradaOVaciaNoEntra()
        Dim login As New Form2
        login.Show()
        urlbasews = ws.Url
        ' Cleared so that Assert.Null shows neither attempt set a level.
        nivel = Nothing
        login.txtusuario.Text = "admin"
        login.txtpass.Text = "otra"
        Clic(login, "btningresar_Click")
        login.txtpass.Text = ""
        Clic(login, "btningresar_Click")
        ' One message per click, in order: the wrong password first, then the empty one.
        Assert.Equal({"Usuario o contraseña incorrectos", "Ingrese el usuario y la contraseña"}, Mensajes.ToArray())
        Assert.True(login.Visible)
        Assert.Null(nivel)
        login.Close()
    End Sub
End Class
