''' <summary>
''' Shows a checklist for codusuario and, on accept, records in the current row of
''' RTEvents.DataGridView1 which entries were checked or unchecked compared with those already
''' stored for codusuario. Load fills the checklist from a query built with codusuario, so
''' codusuario must be set before the form is shown. Accept builds one dictionary of the stored
''' entries and another that maps each entry's text to its code, then compares the check states
''' against them.
''' </summary>
Public Class selectmarcador
    'CODIGO PARA EL LEVENTE MARCADORES
    Public codusuario, seleccionados As String
    Private Sub selectmarcador_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        llenarchklstbox(chelsmarcador, creardatatablews("marcadores.lsttrabxmarc&val1=" & codusuario))
    End Sub

    Private Sub btncancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancelar.Click
        Me.Close()
    End Sub

    Private Sub btnaceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaceptar.Click
        Dim contadorselec As Integer = 0
        Dim strcontaselec, strvalselec As String
        Dim dictacseleccionados = New Dictionary(Of String, String)
        Dim dictcodmarcadores = New Dictionary(Of String, String)
        Dim rescodselecteds As String = ""
        Dim resvalselecteds As String = ""
        llenardict(dictacseleccionados, creardatatablews("trabajadorxmarcador.lsttrabxmar&val1=" & codusuario), 0, 1)
        llenardict(dictcodmarcadores, creardatatablews("marcadores.lsttrabxmarc&val1=0"), 0, 1)
        ' Each item is compared with the stored set: checked but not stored puts its code in
        ' rescodselecteds, unchecked but stored puts it in resvalselecteds, and an unchanged item
        ' adds nothing.
        For i As Integer = 0 To chelsmarcador.Items.Count - 1
            If chelsmarcador.GetItemChecked(i) Then
                ' strcontaselec starts as Nothing, which VB treats as equal to "", so it keeps the
                ' first checked item while strvalselec is overwritten until it holds the last one.
                If strcontaselec = "" Then
                    strcontaselec = chelsmarcador.Items(i)
                End If
                strvalselec = chelsmarcador.Items(i)
                contadorselec = contadorselec + 1
                If Not dictacseleccionados.Containskey(chelsmarcador.Items(i)) Then
                    ' a encaso es false y no lo seleccionó...
                    rescodselecteds += dictcodmarcadores.Item(chelsmarcador.Items(i)) & ","
                End If
            Else
                ' Si puede seleccionar y en caso haya sido false en la BD...
                If dictacseleccionados.Containskey(chelsmarcador.Items(i)) Then
                    '...y haces todas las vueltas para obtener el codigo JAJAJA
                    resvalselecteds += dictcodmarcadores.Item(chelsmarcador.Items(i)) & ","
                End If
            End If
        Next
        If rescodselecteds <> "" Then
            rescodselecteds = Microsoft.VisualBasic.Left(rescodselecteds, Len(rescodselecteds) - 1)
        End If
        If resvalselecteds <> "" Then
            resvalselecteds = Microsoft.VisualBasic.Left(resvalselecteds, Len(resvalselecteds) - 1)
        End If
        ' Example: items A, B, C have codes 1, 2, 3, B is already stored, and A and B are checked,
        ' so the cell gets "1|" because A is new and nothing was removed.
        RTEvents.DataGridView1.CurrentRow.Cells("upd_marcad").Value = rescodselecteds & "|" & resvalselecteds
        If contadorselec > 0 Then
            ' With the same example this shows "(2)A...B"; when nothing is checked the cell is
            ' cleared.
            RTEvents.DataGridView1.CurrentCell.Value = "(" + contadorselec.ToString + ")" + strcontaselec + "..." + strvalselec
        Else
            RTEvents.DataGridView1.CurrentCell.Value = ""
        End If
        Me.Close()
    End Sub
End Class
