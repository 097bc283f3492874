''' <summary>
''' Lets a user choose companies for the user code in codusuario and writes the choice into the
''' current row of RTEvents.DataGridView1. Load fills the checked list from the web service. Accept
''' loads the companies already linked into a dictionary keyed by display name and walks the list
''' once. Newly checked items and unchecked items that were linked go into two comma lists, stored
''' as "new|removed" in upd_empr. The current cell shows how many are checked along with the first
''' and last names.
''' </summary>
Public Class selectempr
    Public codregistro As String
    Public codusuario As String
    Public seleccionados As String
    Private Sub selectempr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' codusuario must be assigned before showing the form, since the list request is built
        ' from it here.
        llenarchklstbox_id(Me.chelsempr, creardatatablews("empresas.lstempxus&val1=" & codusuario), "nombre", "codempresa", "val")
    End Sub

    Private Sub btncancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancelar.Click
        Me.Close()
    End Sub

    Private Sub btnaceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaceptar.Click
        Dim dicttrabx As Object
        Dim strseleccion As String
        Dim strcheckednoselec As String
        Dim cont As Integer = 0
        Dim codtrabajador As String = ""
        Dim trabajador As String = ""
        dicttrabx = New Dictionary(Of String, String)
        strseleccion = ""
        strcheckednoselec = ""
        ' Only ContainsKey is used on this dictionary, checked against each item's display text.
        llenardict(dicttrabx, creardatatablews("trabajadorxempresa.lsttrabxem&val1=" & codusuario), 0, 1)

        For i As Integer = 0 To Me.chelsempr.Items.Count - 1
            If Me.chelsempr.GetItemChecked(i) = True Then
                ' The first checked item's text is kept here, and trabajador is overwritten on
                ' every checked item, so it ends as the last one.
                If codtrabajador = "" Then
                    codtrabajador = Me.chelsempr.GetItemText(Me.chelsempr.Items(i))
                End If
                trabajador = Me.chelsempr.GetItemText(Me.chelsempr.Items(i))
                cont = cont + 1
                If dicttrabx.Containskey(trabajador) = False Then
                    ' Checked items already in the dictionary add nothing, so only new links are
                    ' listed, using the second column of the item's row.
                    strseleccion = strseleccion & Me.chelsempr.Items(i).Row.ItemArray(1) & ","
                End If
            Else
                ' An unchecked item that is in the dictionary is listed as a link to remove.
                If dicttrabx.Containskey(Me.chelsempr.GetItemText(Me.chelsempr.Items(i))) Then
                    strcheckednoselec = strcheckednoselec & Me.chelsempr.Items(i).Row.ItemArray(1) & ","
                End If
            End If
        Next
        If strseleccion <> "" Then
            ' Removes the comma left after the last code.
            strseleccion = Microsoft.VisualBasic.Left(strseleccion, Len(strseleccion) - 1)
        End If
        If strcheckednoselec <> "" Then
            strcheckednoselec = Microsoft.VisualBasic.Left(strcheckednoselec, Len(strcheckednoselec) - 1)
        End If
        ' For example, newly checked codes 2 and 4 with linked 9 unchecked give "2,4|9".
        RTEvents.DataGridView1.CurrentRow.Cells().Item("upd_empr").Value = strseleccion & "|" & strcheckednoselec

        If cont > 0 Then
            ' Two checked items named "P" then "Q" show "(2)P...Q"; none checked clears the cell.
            RTEvents.DataGridView1.CurrentCell.Value = "(" & cont.ToString & ")" & codtrabajador & "..." & trabajador
        Else
            RTEvents.DataGridView1.CurrentCell.Value = ""
        End If
        Me.Close()
    End Sub
End Class
