''' <summary>
''' Lets a user pick areas for the user code in codusuario and records the result in the current row
''' of RTEvents.DataGridView1. Load fills the checked list from the web service; accept fetches a
''' second list whose display names are the areas already linked. Each item is then sorted: checked
''' and not yet linked goes into one comma list, unchecked but linked goes into the other. Both
''' lists are joined as "new|removed" in the upd_area cell, and the current cell gets a
''' count-and-names summary.
''' </summary>
Public Class selectarea
    Public codusuario As String
    Public seleccionados As String
    Private Sub selectarea_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' codusuario must be set before the form is shown, because Load puts it into the request.
        llenarchklstbox_id(Me.chelsarea, creardatatablews("areas.listareaxus&val1=" & codusuario), "nombre", "codarea", "val")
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
        ' The dictionary is only used through ContainsKey against each item's display text, so its
        ' keys must match those texts.
        llenardict(dicttrabx, creardatatablews("trabajadorxarea.lsttrabxar&val1=" & codusuario), 0, 1)

        For i As Integer = 0 To Me.chelsarea.Items.Count - 1
            If Me.chelsarea.GetItemChecked(i) = True Then
                ' codtrabajador keeps the first checked item's text and trabajador ends up with
                ' the last.
                If codtrabajador = "" Then
                    codtrabajador = Me.chelsarea.GetItemText(Me.chelsarea.Items(i))
                End If
                trabajador = Me.chelsarea.GetItemText(Me.chelsarea.Items(i))
                cont = cont + 1
                If dicttrabx.Containskey(trabajador) = False Then
                    ' The code added is the second column of the item's data row, not its display
                    ' text.
                    strseleccion = strseleccion & Me.chelsarea.Items(i).Row.ItemArray(1) & ","
                End If
            Else
                If dicttrabx.Containskey(Me.chelsarea.GetItemText(Me.chelsarea.Items(i))) Then
                    strcheckednoselec = strcheckednoselec & Me.chelsarea.Items(i).Row.ItemArray(1) & ","
                End If
            End If
        Next
        If strseleccion <> "" Then
            ' Drops the trailing comma left by the loop.
            strseleccion = Microsoft.VisualBasic.Left(strseleccion, Len(strseleccion) - 1)
        End If
        If strcheckednoselec <> "" Then
            strcheckednoselec = Microsoft.VisualBasic.Left(strcheckednoselec, Len(strcheckednoselec) - 1)
        End If
        ' If items with codes 3 and 7 are newly checked and linked item 5 is unchecked, the cell
        ' gets "3,7|5"; with no changes it gets "|".
        RTEvents.DataGridView1.CurrentRow.Cells().Item("upd_area").Value = strseleccion & "|" & strcheckednoselec

        If cont > 0 Then
            ' Three checked items whose first is "A" and last is "C" give "(3)A...C".
            RTEvents.DataGridView1.CurrentCell.Value = "(" & cont.ToString & ")" & codtrabajador & "..." & trabajador
        Else
            RTEvents.DataGridView1.CurrentCell.Value = ""
        End If
        Me.Close()
    End Sub
End Class
