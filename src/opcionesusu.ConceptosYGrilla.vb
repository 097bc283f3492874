' Drives part of an options form for records such as compensations, permits and justifications,
' which share one grid. Switching tabs clears the grid, and the third tab also fills the start and
' end pickers with the current month before recalculating. A single key filter serves four
' description boxes. The compensation type picks the wording of two date labels, and cells in the
' file column get a tooltip.
Partial Public Class opcionesusu
    Inherits System.Windows.Forms.Form

    Private Sub btnguardarcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnguardarcon.Click
    End Sub
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Clearing the data source on every tab change keeps the grid from showing the previous
        ' tab's rows.
        DataGridView1.DataSource = Nothing
        Select Case TabControl1.SelectedIndex
            Case 0
            Case 1
            Case 2
                'fecha por mes
                dtpcomini.Value = Convert.ToDateTime("01/" & (DateTime.Now.Month).ToString("00") & "/" & (DateTime.Now.Year).ToString("00"))
                ' The last day comes from the first of the month plus one month minus one day,
                ' e.g. 01/02/2024 → 01/03/2024 → 29/02/2024, giving "29/02/2024".
                dtpcomfin.Value = Convert.ToDateTime((Convert.ToDateTime("01/" & (DateTime.Now.Month).ToString("00") & "/" & (DateTime.Now.Year).ToString("00")).AddMonths(1).AddDays(-1).Day).ToString("00") & "/" & (DateTime.Now.Month).ToString("00") & "/" & (DateTime.Now.Year).ToString("00"))
                ' Called only after both pickers hold the new month range.
                calcular_valores()

            Case 3
        End Select
    End Sub

    ''' <summary>
    ''' Turns off both the delete and save buttons for justifications, permits, compensations,
    ''' subsidies and vacations.
    ''' </summary>
    Private Sub allbuttondisable()
        btnborrarjust.Enabled = False
        btnguardarjust.Enabled = False
        btnborrarperm.Enabled = False
        btnguardarperm.Enabled = False
        btnborrarcomp.Enabled = False
        btnguardarcomp.Enabled = False
        btnborrarsubsidio.Enabled = False
        btnguardarsubsidio.Enabled = False
        btnborrarvacaciones.Enabled = False
        btnguardarvac.Enabled = False
    End Sub

    ''' <summary>
    ''' One handler for four description boxes; the pattern allows digits, letters including ñ and
    ''' accented vowels, @, hyphen, underscore and space.
    ''' </summary>
    Private Sub txtcarpeta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdescjustif.KeyPress, txtdesccomp.KeyPress, txtdescpermiso.KeyPress, txtcomentsubs.KeyPress
        limitartextotextbox("[0-9a-zA-ZñÑáéíóúÁÉÍÓÚ@\-_ ]", e)
    End Sub

    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
    End Sub

    Private Sub cbotipcompensacion_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbotipcompensacion.SelectionChangeCommitted
        ' Index 0 is the overtime case; any other index is the non-compliance case.
        If cbotipcompensacion.SelectedIndex = 0 Then
            Label57.Text = "Fecha con horas Extras"
            lblfecharelacion.Text = "Fecha a Compensar"
        Else
            Label57.Text = "Fecha de Incumplimiento"
            lblfecharelacion.Text = "Fecha para Compensar"
        End If
    End Sub
    Private Sub cbotipcompensacion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbotipcompensacion.SelectedIndexChanged
    End Sub
    Private Sub DataGridView1_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs) Handles DataGridView1.CellToolTipTextNeeded
        ' Negative indices mean header cells, so they are skipped; the file column is found by
        ' header text, ignoring case.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso DataGridView1.Columns(e.ColumnIndex).HeaderText.ToString.ToUpper = "ARCHIVO" Then
            Dim archivo = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If archivo IsNot Nothing Then
                e.ToolTipText = "Presione ""C"" para cambiar"
            Else
                e.ToolTipText = "Presione ""C"" para cambiar"
            End If
        End If

    End Sub

End Class
