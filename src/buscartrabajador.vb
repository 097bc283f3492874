''' <summary>
''' Runs a worker search form with a name box and optional company and area filters, whose values
''' are read when the search button is pressed. Each filter combo box is disabled on load and is
''' enabled only while its matching checkbox is ticked. The name box shows a gray prompt as a
''' placeholder, and the focus handlers use the gray color to tell the prompt from typed text.
''' Clicking either combo box empties its list before a query string for that list is built.
''' </summary>
Public Class buscartrabajador

   
    Private Sub buscartrabajador_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.cbobsqempresa.Enabled = False
        Me.cbobsqarea.Enabled = False
        ' The gray color has to go with the prompt text, because GotFocus clears the box only when
        ' it sees gray.
        Me.txttrabajadorbsq.ForeColor = Color.Gray
        Me.txttrabajadorbsq.Text = "Ingrese El nombre"

    End Sub

    Private Sub btnbsqcancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbsqcancelar.Click

        Me.Close()

    End Sub

    Private Sub txttrabajadorbsq_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txttrabajadorbsq.GotFocus
        ' The color marks the prompt, not the text, so if a user types the prompt words in black
        ' they are kept.
        If txttrabajadorbsq.ForeColor = Color.Gray Then
            txttrabajadorbsq.Text = ""
            txttrabajadorbsq.ForeColor = Color.Black
        End If
    End Sub

    Private Sub txttrabajadorbsq_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txttrabajadorbsq.LostFocus
        ' Len counts spaces, so text made only of spaces stays as it is and the prompt does not
        ' come back.
        If Len(Me.txttrabajadorbsq.Text) = 0 Then
            txttrabajadorbsq.ForeColor = Color.Gray
            txttrabajadorbsq.Text = "Ingrese El nombre"
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txttrabajadorbsq.TextChanged

    End Sub

    Private Sub chkempresa_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkempresa.CheckedChanged

        ' Unticking disables the box but keeps its text, and the search button reads that text
        ' either way.
        If Me.chkempresa.Checked = True Then
            Me.cbobsqempresa.Enabled = True
        Else
            Me.cbobsqempresa.Enabled = False

        End If
    End Sub

    Private Sub chkarea_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkarea.CheckedChanged
        If Me.chkarea.Checked = True Then
            Me.cbobsqarea.Enabled = True
        Else
            Me.cbobsqarea.Enabled = False

        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim empresa, area As String
        Dim nombre_trabajador As String

        If Me.cbobsqempresa.Text <> "" Then
            empresa = Me.cbobsqempresa.Text
        Else
            empresa = ""
        End If
        If Me.cbobsqarea.Text <> "" Then
            area = Me.cbobsqarea.Text
        Else
            area = ""
        End If
        ' While the prompt is showing, its text is not empty, so it passes this check.
        If Me.txttrabajadorbsq.Text <> "" Then
            nombre_trabajador = Me.txttrabajadorbsq.Text
        Else
            nombre_trabajador = ""
        End If
        Me.Close()
    End Sub

    Private Sub cbobsqempresa_Click(sender As Object, e As EventArgs) Handles cbobsqempresa.Click
        ' The list is emptied on every click, so earlier entries are gone before the query below.
        Me.cbobsqempresa.Items.Clear()
        Dim sql As String = "Select nombre FROM empresas"


    End Sub

    Private Sub cbobsqarea_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbobsqarea.Click
        Me.cbobsqarea.Items.Clear()
        Dim sql As String = "Select nombre FROM area"

    End Sub
End Class
