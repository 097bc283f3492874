Public Class formimagen
    Public idusuario As String

    Private Sub formimagen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    Public Sub cargarimagen()
        ' The path is \\strComputer\Imagen\<idusuario>.jpg, so idusuario must be set before this
        ' is called. If no file exists, no picture is shown and no message either.
        PictureBox1.Image = Nothing
        If System.IO.File.Exists("\\" & strComputer & "\Imagen\" & idusuario & ".jpg") Then
            Try
                ' Read through a stream: the image loader does not map the share path under Mono.
                PictureBox1.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes("\\" & strComputer & "\Imagen\" & idusuario & ".jpg")))
            Catch ex As Exception
                MsgBox("error:" & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Firma")
            End Try
        End If

    End Sub
    Private Sub btnbrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowser.Click
        ' Only .jpg files can be picked, because the copy is always saved under the user's id with
        ' a .jpg extension.
        OpenFileDialog1.Filter = "user(*.jpg)|*.jpg"
        OpenFileDialog1.FileName = "firma.jpg"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' This overwrites any existing image for the user. The picture is reloaded only
                ' after the copy succeeds, so a failed copy keeps the old image on screen.
                System.IO.File.Copy(OpenFileDialog1.FileName, "\\" & strComputer & "\Imagen\" & idusuario & ".jpg", True)
                Call cargarimagen()
                MsgBox("Archivo cambiado satisfactoriamente", MsgBoxStyle.Information, "Cambio de imagen")
            Catch ex As Exception
                MsgBox("error: " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
End Class
