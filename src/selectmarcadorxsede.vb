''' <summary>
''' Shows a checklist for codsede and, on accept, records in the upd_marcadxsede cell of the current
''' RTEvents row which entries were newly checked or unchecked. Both the checklist and the set of
''' stored entries come from queries built with codsede, so codsede must be set before the form is
''' shown. The map from entry text to code is taken from the DataSource of
''' RTEvents.chelstmarcadores, so that control must already be bound when accept is pressed.
''' </summary>
Public Class selectmarcadorxsede
    'CODIGO PARA EL MODULO DE RTEVENTS MARCADOR X SEDE
    Public codsede As String
    Private Sub selectmarcadorxsede_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        llenarchklstbox(chelsmarcadorxsede, creardatatablews("marcadores.lstmarcxsed2&val1=" & codsede))
    End Sub

    Private Sub btnacancelmarcador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnacancelmarcador.Click
        Me.Close()
    End Sub

    Private Sub btnaceptmarcador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaceptmarcador.Click
        Dim contadorselec As Integer = 0
        Dim strcontaselec, strvalselec As String
        Dim dictacseleccionados = New Dictionary(Of String, String)
        Dim dictcodmarcadores = New Dictionary(Of String, String)
        Dim rescodselecteds As String = ""
        Dim resvalselecteds As String = ""
        llenardict(dictacseleccionados, creardatatablews("marcadorxsede.lstmarcxsed&val1=" & codsede), 0, 1)
        ' The keys taken from this DataSource must match this form's item texts, or the Item
        ' lookups below throw KeyNotFoundException.
        llenardict(dictcodmarcadores, RTEvents.chelstmarcadores.DataSource, 0, 1)
        For i As Integer = 0 To chelsmarcadorxsede.Items.Count - 1
            If chelsmarcadorxsede.GetItemChecked(i) Then
                If strcontaselec = "" Then
                    strcontaselec = chelsmarcadorxsede.Items(i)
                End If
                strvalselec = chelsmarcadorxsede.Items(i)
                contadorselec = contadorselec + 1
                ' Only changes are recorded: an item that is checked now but absent from the
                ' stored set counts as added, and the Else branch records as removed an unchecked
                ' item that was stored.
                If Not dictacseleccionados.Containskey(chelsmarcadorxsede.Items(i)) Then
                    ' a encaso es false y no lo seleccionó...
                    rescodselecteds = rescodselecteds & dictcodmarcadores.Item(chelsmarcadorxsede.Items(i)) & ","
                End If
            Else
                ' Si puede seleccionar y en caso haya sido false en la BD...
                If dictacseleccionados.Containskey(chelsmarcadorxsede.Items(i)) Then
                    '...y haces todas las vueltas para obtener el codigo JAJAJA
                    resvalselecteds = resvalselecteds & dictcodmarcadores.Item(chelsmarcadorxsede.Items(i)) & ","
                End If
            End If
        Next
        If rescodselecteds <> "" Then
            ' Drops the trailing comma, so "4,7," becomes "4,7"; an empty list stays "".
            rescodselecteds = Microsoft.VisualBasic.Left(rescodselecteds, Len(rescodselecteds) - 1)
        End If
        If resvalselecteds <> "" Then
            resvalselecteds = Microsoft.VisualBasic.Left(resvalselecteds, Len(resvalselecteds) - 1)
        End If
        ' Stored as added|removed, so when nothing changed the cell still gets "|".
        RTEvents.DataGridView1.CurrentRow.Cells("upd_marcadxsede").Value = rescodselecteds & "|" & resvalselecteds
        If contadorselec > 0 Then
            ' Shows the count with the first and last checked items, so checking X, Y and Z gives
            ' "(3)X...Z".
            RTEvents.DataGridView1.CurrentCell.Value = "(" + contadorselec.ToString + ")" + strcontaselec + "..." + strvalselec
        Else
            RTEvents.DataGridView1.CurrentCell.Value = ""
        End If
        Me.Close()
    End Sub
End Class
