''' <summary>
''' Lets the user pick an .xls file, lists its sheets in cbohojaxls and shows the selected sheet in
''' RTEvents.DataGridView1. The loadfile flag is cleared while the combo box is rebound, so the
''' selection handler skips loading until the click handler has loaded the first sheet and set the
''' flag again.
''' </summary>
Public Class cargararchivoexcel

    Dim loadfile As Boolean = False

    Private Sub btnselfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselfile.Click
        Me.OpenFileDialog1.Filter = "user(*.xls)|*.xls"
        ' Kept so a cancelled dialog restores the earlier file name instead of the suggested
        ' default.
        Dim prevfile As String = OpenFileDialog1.FileName
        OpenFileDialog1.FileName = "1_StandardReport.xls"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            loadfile = False
            Me.txtrutafile.Text = OpenFileDialog1.FileName

            cbohojaxls.DataSource = Nothing
            llenarcbo_id(cbohojaxls, hojas_excel(OpenFileDialog1.FileName), "TABLE_NAME", "TABLE_NAME", False, "1", "Seleccione")

            ' Every "$" is removed from the sheet name, not only a trailing one.
            Dim tablexlsx As String = cbohojaxls.Text.Replace("$", "")

            llenardatagrid2(RTEvents.DataGridView1, excel_datatable2(OpenFileDialog1.FileName, tablexlsx))
            loadfile = True
        Else
            OpenFileDialog1.FileName = prevfile
        End If
    End Sub

    Private Sub cbohojaxls_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbohojaxls.SelectedIndexChanged
        If loadfile = True Then
            Dim tablexlsx As String = cbohojaxls.Text.Replace("$", "")

            llenardatagrid2(RTEvents.DataGridView1, excel_datatable2(OpenFileDialog1.FileName, tablexlsx))
        End If
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Close()
    End Sub
End Class
