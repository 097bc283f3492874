''' <summary>
''' Lets the user choose sites for the worker in codusuario and writes the choice back to the
''' current row of RTEvents.DataGridView1. On load, the checked list is filled from a web-service
''' table. On accept, the checks are compared with the worker's existing site assignments, and the
''' codes to add and the codes to remove are recorded.
''' </summary>
Public Class selectsede
    Public codregistro As String
    Public codusuario As String
    Public seleccionados As String
    Private Sub selectsede_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        llenarchklstbox_id(chelssede, creardatatablews("sedes.lstsedxtrab&val1=" + codusuario), "sede", "codsede", "val")
    End Sub

    Private Sub btncancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancelar.Click
        Me.Close()
    End Sub

    Private Sub btnaceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaceptar.Click
        Dim in_sed As String
        Dim no_in_sed As String
        Dim Cont As Integer = 0
        Dim first As String = ""
        Dim last As String = ""
        Dim dict
        Dim i As Integer
        dict = New Dictionary(Of String, String)
        in_sed = ""
        no_in_sed = ""
        ' Existing assignments are keyed by column 0. Items are matched on their display text, so
        ' that text must equal the key for an item to count as already assigned.
        llenardict(dict, creardatatablews("trabajadorxsede.lsttrabxsed&val1=" + codusuario), 0, 1)
        For i = 0 To chelssede.Items.Count - 1
            If chelssede.GetItemChecked(i) = True Then
                If first = "" Then
                    first = chelssede.GetItemText(chelssede.Items(i))
                End If
                last = chelssede.GetItemText(chelssede.Items(i))
                Cont += 1
                If Not dict.Containskey(last) Then
                    in_sed += chelssede.Items(i).Row.ItemArray(1) & ","
                End If
            Else
                If dict.Containskey(chelssede.GetItemText(chelssede.Items(i))) Then
                    no_in_sed &= chelssede.Items(i).Row.ItemArray(1) & ","
                End If
            End If
        Next
        ' Drops the trailing comma, so "3,7," becomes "3,7".
        If in_sed <> "" Then
            in_sed = Strings.Left(in_sed, Len(in_sed) - 1)
        End If
        If no_in_sed <> "" Then
            no_in_sed = Strings.Left(no_in_sed, Len(no_in_sed) - 1)
        End If
        ' Stored as added|removed, for example "3|5"; either side can be empty.
        RTEvents.DataGridView1.CurrentRow.Cells("upd_sede").Value = in_sed + "|" + no_in_sed
        If Cont > 0 Then
            ' With three checked items A, B and C, the cell shows "(3)A...C".
            RTEvents.DataGridView1.CurrentCell.Value = "(" + Cont.ToString + ")" + first + "..." + last
        Else
            RTEvents.DataGridView1.CurrentCell.Value = ""
        End If
        Me.Close()
    End Sub
End Class
