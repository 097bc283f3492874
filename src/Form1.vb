''' <summary>
''' About window, also shown at the start: the program's title and version.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Acerca de " & Title
        lbltitulo.Text = Title
        lblversion.Text = "Versión " & My.Application.Info.Version.ToString
    End Sub

    Private Sub btncerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncerrar.Click
        Me.Close()
    End Sub
End Class
