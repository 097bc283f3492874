''' <summary>
''' Login window: checks the user and password through the service (login.acceso), sets idlogin,
''' cusu and nivel, and opens the main window. Closing it, or closing the main window other than
''' through Archivo > Salir (which shows this window again), ends the program.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Title & " - Iniciar sesión"
        Try
            leerconexion()
        Catch ex As Exception
            MsgBox("No se pudo leer la configuración: " & ex.Message, MsgBoxStyle.Exclamation, Title)
        End Try
    End Sub

    Private Sub btningresar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btningresar.Click
        If txtusuario.Text = "" Or txtpass.Text = "" Then
            MsgBox("Ingrese el usuario y la contraseña", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        Dim dt As DataTable = creardatatablews("login.acceso&usu=" & Uri.EscapeDataString(txtusuario.Text) & "&ps=" & Uri.EscapeDataString(txtpass.Text))
        If dt.Rows.Count = 0 Then
            MsgBox("Usuario o contraseña incorrectos", MsgBoxStyle.Exclamation, Title)
            txtpass.Text = ""
            Exit Sub
        End If
        idlogin = dt.Rows(0)("ID_logueo").ToString
        cusu = idlogin
        nivel = dt.Rows(0)("Nivel").ToString
        txtpass.Text = ""
        Me.Hide()
        AddHandler RTEvents.FormClosed, AddressOf principal_FormClosed
        RTEvents.Show()
    End Sub

    Private Sub principal_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        RemoveHandler DirectCast(sender, Form).FormClosed, AddressOf principal_FormClosed
        If Not Me.Visible Then Me.Close()
    End Sub

    Private Sub btnconfiguracion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnconfiguracion.Click
        configuracion.ShowDialog()
        Try
            leerconexion()
        Catch ex As Exception
            MsgBox("No se pudo leer la configuración: " & ex.Message, MsgBoxStyle.Exclamation, Title)
        End Try
    End Sub
End Class
