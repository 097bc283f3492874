''' <summary>
''' A form for choosing a configuration type and, for type 1, editing which marker belongs to each
''' shift. The type list and the grid rows come from creardatatablews, and the marker choices come
''' from RTEvents.chelstmarcadores. Picking a type fills the grid and adds a combo column preset
''' from the hidden codmarcador values. Saving sends one update per row through ejecutarcomandows,
''' and only users at level 1 or 2 may save.
''' </summary>
Public Class configuracion_usu

    Private Sub configuracion_usu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        llenarcbo_id(cbotipconfig, creardatatablews("tipconfig.lsttipconf"), "descripcion", "codtipconfig", True, "1", "Seleccione")
    End Sub
    Private Sub btncancelconfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancelconfig.Click
        Me.Close()
    End Sub

    Private Sub btnsaveconfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsaveconfig.Click
        ' Index 0 is the "Seleccione" entry added by llenarcbo_id, so nothing is saved until a
        ' real type is chosen.
        If cbotipconfig.SelectedIndex = 0 Then Exit Sub
        Dim tipconfig As UInt16 = Convert.ToUInt16(cbotipconfig.SelectedValue)
        ' Only type 1 has a save path, so other types do nothing here.
        If tipconfig = 1 Then
            Guardarmarcadorxjornada()
        End If
    End Sub
    Private Sub cbotipconfig_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbotipconfig.DropDown
        ' The list bound at Load is kept, so opening it keeps the chosen type and its grid.
        If cbotipconfig.DataSource IsNot Nothing Then Exit Sub
        cbotipconfig.DataSource = Nothing
        llenarcbo_id(cbotipconfig, creardatatablews("tipconfig.lsttipconf"), "descripcion", "codtipconfig", True, "1", "Seleccione")
    End Sub

    Private Sub cbotipconfig_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbotipconfig.SelectedIndexChanged
        ' Choosing the placeholder empties the grid, so rows from an earlier type are not left on
        ' screen.
        If cbotipconfig.SelectedIndex = 0 Then DataGridView1.DataSource = Nothing : Exit Sub
        Dim tipconfig As UInt16 = Convert.ToUInt16(cbotipconfig.SelectedValue)
        If tipconfig = 1 Then 'marcador x jornada
            Call llenardatagrid(DataGridView1, creardatatablews("marcadorxjornada.lstmarxjor"))
            ' The raw code column is hidden, and its value is copied into the visible Marcador
            ' combo column below.
            DataGridView1.Columns("codmarcador").Visible = False
            Dim celcboestruc As New DataGridViewComboBoxCell
            Call llenarcbodatagrid_id(RTEvents.chelstmarcadores.DataSource, celcboestruc, "nombre", "idmarcador", False, "1", "Seleccione")
            ' The combo cell is the column's template, so every row offers the same marker list.
            Dim colum As New DataGridViewColumn(celcboestruc)
            DataGridView1.Columns.Add(colum)
            colum.HeaderText = "Marcador"
            colum.Name = "Marcador"

            ' Each row's combo starts at its stored marker code, and a row whose compare or
            ' assignment throws keeps an empty combo because the Catch ignores the error.
            For Each fila As DataGridViewRow In DataGridView1.Rows
                Try
                    If DataGridView1.Columns.Contains("codmarcador") AndAlso fila.Cells("codmarcador").Value <> "" Then
                        fila.Cells("Marcador").Value = fila.Cells("codmarcador").Value
                    End If
                Catch ex As Exception

                End Try
            Next
        End If
    End Sub
    Public Sub Guardarmarcadorxjornada()
        ' Users at any other level get a warning and nothing is sent.
        If Not (nivel = "1" Or nivel = "2") Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        ' ColumnCount is zero until a type has loaded the grid, so no rows are sent then, yet the
        ' success message below still shows.
        If DataGridView1.ColumnCount > 0 Then
            For i As Int16 = 0 To DataGridView1.RowCount - 1
                ' The blank new-row placeholder has no codmarcadorxjornada, so it is skipped.
                If DataGridView1.Rows(i).IsNewRow Then Continue For
                ' val1 is the chosen marker and val2 the row's key, so marker 3 on key 12 sends
                ' "marcadorxjornada.updmarcxjor&val1=3&val2=12".
                ejecutarcomandows("marcadorxjornada.updmarcxjor&val1=" & DataGridView1.Rows(i).Cells("Marcador").Value & "&val2=" & DataGridView1.Rows(i).Cells("codmarcadorxjornada").Value, "view")
            Next
        End If
        MsgBox("datos Guardados Correctamente", MsgBoxStyle.Information, Title)
    End Sub

End Class
