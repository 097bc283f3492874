''' <summary>
''' Deletes the contract types the user checks. Load fills the list from the web service. On accept,
''' after a Yes to the confirmation, the checked texts are joined into a quoted, comma-separated
''' list and sent to the deletion command, and the form closes.
''' </summary>
Public Class selectcontr
    Public descripcion As String
    Private Sub selectcontr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        llenarchklstbox(Me.chelscontr, creardatatablews("tipcontrato.lsttipcontr"))
    End Sub

    Private Sub btnaceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaceptar.Click
        Dim resul As MsgBoxResult
        resul = MsgBox("se eliminara(n) registro(s) de la Base de datos ¿desea continuar?", MsgBoxStyle.YesNo, "Eliminando")
        If resul = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim i As Integer = 0
        While i <= chelscontr.Items.Count - 1
            If chelscontr.GetItemChecked(i) = True Then
                ' Each item is used directly as text; checking "x" and "y" builds "'x','y',".
                descripcion += "'" & chelscontr.Items(i) & "',"
            End If
            i += 1
        End While
        ' With nothing checked the handler returns without a message and the form stays open;
        ' descripcion is a field, so any text it already held is kept in front.
        If String.IsNullOrEmpty(descripcion) Then
            Exit Sub
        End If
        descripcion = descripcion.TrimEnd(",")
        ' Removes the trailing comma and the first character, so "'a','b'," becomes "a','b'". With
        ' nothing checked the handler has already returned above.
        descripcion = descripcion.Substring(1, descripcion.Length - 1)
        Call ejecutarcomandows("tipcontrato.deltipct&val1=" & descripcion, "view")
        MsgBox("Contrato eliminado exitosamente", MsgBoxStyle.OkOnly, "Eliminando")
        Me.Close()
    End Sub

    Private Sub btncancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancelar.Click
        Me.Close()
    End Sub
End Class
