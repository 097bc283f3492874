' Edits the yearly AFP commission rows for one pension regime through web-service command strings.
' Choosing a year lists the rows for that year, regime and user, and first asks the service to
' create them when none exist. Each finished cell edit sends the current row's Seguro and Comision
' back, keyed by codafpdetalle. Key filters on the grid and its editing text box limit typing to
' numeric input. codregimenpensionario and codusuario should be set before a year is chosen, since
' every request carries them.
Imports System.Windows.Forms.DataGridView
Imports System.Windows.Forms.DataGridViewCell
Public Class frmcomisionafp
    Public codregimenpensionario As String = ""
    Public codusuario As String = "0"
    Private Sub cboanio_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboanio.SelectedValueChanged
        ' An empty list triggers one insert call, and the same query then runs again so the grid
        ' shows the newly created rows.
        If creardatatablews("afpdetalle.lstafpdet&val1=" & cboanio.Text & "&val2=" & codregimenpensionario & "&val3=" & codusuario).Rows.Count = 0 Then
            ejecutarcomandows("afpdetalle.insafpdet2" & "&val1=" & cboanio.Text & "&val2=" & codregimenpensionario & "&val3=" & codusuario, "view")
        End If
        Call llenardatagrid(DataGridView1, creardatatablews("afpdetalle.lstafpdet&val1=" & cboanio.Text & "&val2=" & codregimenpensionario & "&val3=" & codusuario))

        If DataGridView1.Rows.Count > 0 Then
            ' The key column is only hidden, not removed, because the edit handler still reads it
            ' to build val3.
            If DataGridView1.Columns.Contains("codafpdetalle") Then DataGridView1.Columns("codafpdetalle").Visible = False
            DataGridView1.Columns("Descuento").ReadOnly = True
        End If
    End Sub
    Private Sub frmcomisionafp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboanio.Text = Now.Year.ToString("0000")
    End Sub

    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Dim strdatos As String = "afpdetalle.updafpdet"

        ' Non-numeric cells are sent as 0, so a Seguro of "abc" becomes "&val1=0".
        strdatos &= "&val1=" & IIf(IsNumeric(DataGridView1.CurrentRow.Cells("Seguro").Value), DataGridView1.CurrentRow.Cells("Seguro").Value.ToString, 0)
        strdatos &= "&val2=" & IIf(IsNumeric(DataGridView1.CurrentRow.Cells("Comision").Value), DataGridView1.CurrentRow.Cells("Comision").Value.ToString, 0)

        strdatos &= "&val3=" & DataGridView1.CurrentRow.Cells("codafpdetalle").Value.ToString
        strdatos &= "&val4=" & codusuario

        ejecutarcomandows(strdatos, "view")
        ' With codusuario "0", the regime's workers' codusuario values are joined with commas, so
        ' users 5 and 9 give "5,9".
        If codusuario = "0" Then
            Dim dt As DataTable = creardatatablews("trabajadorxcontrato.lsttxc&val1=[regimenttrib." & codregimenpensionario)

            Dim usuariosnocargados As String = ""
            If dt.Rows.Count > 0 Then
                For i As Integer = 0 To dt.Rows.Count - 1 Step 1
                    usuariosnocargados &= dt.Rows(i).Item("codusuario")
                    If i < dt.Rows.Count - 1 Then usuariosnocargados &= ","
                Next
            End If
        End If

    End Sub

    Private Sub DataGridView1_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError

    End Sub

    Private Sub DataGridView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress
        ' Lets only digits and control characters through at the grid level.
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub
    Private WithEvents txtNumeric As New DataGridViewTextBoxEditingControl
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        ' Holding the active editing control in the WithEvents field is what connects
        ' txtNumeric_KeyPress to the cell being edited.
        txtNumeric = DataGridView1.EditingControl
    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumeric.KeyPress
        ' Accepts character codes 48–57 (digits), 8 (backspace) and 46 (period).
        If (Convert.ToInt16(e.KeyChar) >= 48 And Convert.ToInt16(e.KeyChar) <= 57 Or Convert.ToInt16(e.KeyChar) = 8 Or Convert.ToInt16(e.KeyChar) = 46) Then
        Else
            e.Handled = True
        End If
        ' A period is refused in an empty cell or one that already has one: "12" accepts it,
        ' "12.5" does not.
        If Convert.ToInt16(e.KeyChar) = 46 Then
            If DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(DataGridView1.CurrentCell.ColumnIndex).EditedFormattedValue.ToString.Length = 0 Then
                e.Handled = True
            End If
            If (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(DataGridView1.CurrentCell.ColumnIndex).EditedFormattedValue.ToString.Contains(".")) Then
                e.Handled = True
            End If
        End If
    End Sub
End Class
