' Runs the actions of the attendance-synchronization screen. A dispatcher checks the date range
' and, for actions that modify data, the user's level, then calls the chosen routine. Listing and
' syncing both copy the checked readers into a new all-string table. They pass that table, the
' date range and an optional worker id to LstRegMarcador. Syncing also fetches stored attendance
' from the web service, compares it with compararParaDB and posts each row the comparison marks
' INSERT. A separate button checks month and year before calling processdata.
Imports System.IO.Ports
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The date check runs before every action. Indices 1 to 6 require level "1" or "2". Index 0
    ''' and any other index, including -1 when nothing is selected, list punches without a level
    ''' check.
    ''' </summary>
    Private Sub Accion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accion.Click
        If dtpinisincro.Value > dtpfinsincro.Value Then MsgBox("La Fecha inicial no puede ser mayor a la fecha final", MsgBoxStyle.Exclamation, "") : Exit Sub
        Select Case cbosincroaccion.SelectedIndex
            Case 0
                Call listarmarcacioneslector()
            Case 1
                If nivel <> "1" And nivel <> "2" Then MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title) : Exit Sub
                Call sincronizarbd(0)
            Case 2
                If nivel <> "1" And nivel <> "2" Then MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title) : Exit Sub
                Call sincronizarbd(1)
            Case 3
                If nivel <> "1" And nivel <> "2" Then MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title) : Exit Sub
                Call generartxtsap()
            Case 4
                If nivel <> "1" And nivel <> "2" Then MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title) : Exit Sub
                Call programaradicionalessap()
            Case 5
                If nivel <> "1" And nivel <> "2" Then MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title) : Exit Sub
                Call anularadicionalessap()
            Case 6
                If nivel <> "1" And nivel <> "2" Then MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title) : Exit Sub
                Call ordenarusuarios()
            Case Else
                Call listarmarcacioneslector()
        End Select
    End Sub
    ''' <summary>
    ''' tipoproc 0 stores the readers' punches as read. tipoproc 1 reads one reader worker's punches
    ''' and stores them under the chosen platform worker.
    ''' </summary>
    Private Sub sincronizarbd(ByVal tipoproc As Integer)
        Dim dttemp As DataTable
        Dim dtatt As DataTable
        Dim result As Object
        Dim pos As Integer
        Dim fecha As String = ""
        Dim colstmp As Integer()
        Dim param4 As String = ""
        Dim conops As Integer = 0
        Dim idtrabws As Integer = 0
        Dim idtrabws2 As Integer = 0
        If chlstlector.CheckedItems.Count <= 0 Then MsgBox("Debe seleccionar un lector", MsgBoxStyle.Exclamation, Title) : Exit Sub
        ' The worker combo text holds the id before the first "-", so "125-..." yields 125. The id
        ' stays 0 unless the worker checkbox is ticked.
        If chktrabsincro.Checked And cbosincrotrab.Text <> "" Then idtrabws = Microsoft.VisualBasic.Left(cbosincrotrab.Text, InStr(1, cbosincrotrab.Text, "-") - 1)
        If tipoproc = 1 Then
            If cbosincrotrab.Text = "Seleccione" Or cbosincrotrab.Text = "" Then MsgBox("Debe seleccionar un trabajador registrado en la plataforma") : Exit Sub
            If cbosincrotrabl.Text = "Seleccione" Or cbosincrotrabl.Text = "" Then MsgBox("Debe seleccionar un trabajador del lector asociado") : Exit Sub
            ' The reader list holds bare ids.
            idtrabws2 = cbosincrotrabl.Text
        End If
        If MsgBox("¿Confirma que desea sincronizar los registros con la base de datos?", MsgBoxStyle.YesNo, "Confirmacion") = MsgBoxResult.No Then Exit Sub
        ' Column names are copied from the reader list's source as String columns. Values are then
        ' copied by position, so column order follows the source.
        Dim dttrabselect As New DataTable
        Dim x As Int16
        For x = 0 To chlstlector.DataSource.Columns.Count - 1
            dttrabselect.Columns.Add(chlstlector.DataSource.Columns(x).ColumnName, GetType(String))
        Next
        Dim fila As Integer
        For fila = 0 To chlstlector.CheckedItems.Count - 1
            Dim row As DataRow = dttrabselect.NewRow()
            Dim y As Int16
            For y = 0 To chlstlector.CheckedItems.Item(fila).Row.ItemArray.length - 1
                row.Item(y) = chlstlector.CheckedItems.Item(fila).Row.ItemArray(y)
            Next
            dttrabselect.Rows.Add(row)
        Next
        ' Mode 1 reads the reader worker's punches and stores them under the platform worker.
        dttemp = LstRegMarcador(dtpinisincro.Value, dtpfinsincro.Value, dttrabselect, IIf(tipoproc = 1, idtrabws2, idtrabws), 0)
        ' Rewriting enrollnumber before the comparison makes both the match against stored
        ' attendance and the insert use the platform worker's id.
        If tipoproc = 1 Then
            For Each filatmp As DataRow In dttemp.Rows
                filatmp("enrollnumber") = idtrabws.ToString
            Next
        End If

        ' With no worker chosen, the service gets the null marker. Otherwise it gets the id after
        ' the marker text, which narrows the stored attendance to that worker.
        If idtrabws = 0 Then param4 = "&val4=[nullarg.]" Else param4 = "&val4=[ermnum." & idtrabws.ToString
        ' Both dates are sent as day/month/year with two-digit day and month, and the time of day
        ' is dropped.
        dtatt = creardatatablews("asistencia.lstsincro2&val1=" & dtpinisincro.Value.ToString("dd/MM/yyyy") & "&val2=" & dtpfinsincro.Value.ToString("dd/MM/yyyy") & "&val3=[nullarg.]" & param4)
        ' Positions 0, 1 and 3 are the columns passed to compararParaDB for matching. Reordering
        ' either table's columns changes what counts as a match.
        colstmp = {0, 1, 3}
        ' The local table gets this column here, before the comparison, so it is present when
        ' compararParaDB runs.
        dttemp.Columns.Add("codusuarioaut", GetType(String))
        result = compararParaDB(dtatt, dttemp, colstmp, 0)
        ' Result rows are read by the same index as dttemp rows, so the loop relies on the result
        ' keeping dttemp's row order and count.
        For pos = 0 To result.Rows.Count - 1
            fecha = dttemp.Rows(pos)("fecha")
            If result.Rows(pos)("observacion") = "INSERT" Then
                ' Only the name is URL-escaped. The reader code, enroll number and date go into
                ' the query as they are.
                ejecutarcomandows("asistencia.addasist&val1=" & dttemp.Rows(pos)("codmachine").ToString & "&val2=" & dttemp.Rows(pos)("enrollnumber").ToString & "&val3=" & Uri.EscapeDataString(dttemp.Rows(pos)("nombre").ToString) & "&val4=" & fecha, "view")
            End If
        Next
        Call MsgBox("Finalizo el proceso de sincronizacion con la base de datos", MsgBoxStyle.Information, Title)
    End Sub
    ''' <summary>
    ''' Lists the punches of the checked readers for the date range, optionally for one worker, and
    ''' shows the row count.
    ''' </summary>
    Private Sub listarmarcacioneslector()
        Dim regtot As Integer
        If chlstlector.CheckedItems.Count <= 0 Then MsgBox("Debe seleccionar un lector") : Exit Sub 'no hay marcadores seleccionados
        Dim dt As DataTable
        Dim dttrab As DataTable
        Dim codmc As String = ""
        Dim contador As Integer = 0
        Dim tickerbd As String = ""
        Dim idtrabws As Integer = 0
        If chktrabsincro.Checked And cbosincrotrab.Text <> "" Then idtrabws = Microsoft.VisualBasic.Left(cbosincrotrab.Text, InStr(1, cbosincrotrab.Text, "-") - 1)
        Dim x As Int32
        For x = 0 To chlstlector.CheckedItems.Count - 1
            codmc = codmc & chlstlector.CheckedItems.Item(x).Row.ItemArray(0).ToString
            If x < chlstlector.CheckedItems.Count - 1 Then codmc = codmc & ","
        Next
        dttrab = New DataTable
        Dim pos As Int16
        For pos = CShort(0) To CShort(chlstlector.DataSource.Columns.Count - 1)
            dttrab.Columns.Add(chlstlector.DataSource.Columns(pos).ColumnName, GetType(String))
        Next
        ' The rows are built the same way as in sincronizarbd, so both routines pass
        ' LstRegMarcador the same table shape.
        For x = 0 To chlstlector.CheckedItems.Count - 1
            Dim row As DataRow = dttrab.NewRow()
            Dim i As Int16
            For i = CShort(0) To chlstlector.CheckedItems.Item(x).Row.ItemArray.length - 1
                row.Item(i) = chlstlector.CheckedItems.Item(x).Row.ItemArray(i)
            Next
            dttrab.Rows.Add(row)
        Next
        dt = LstRegMarcador(dtpinisincro.Value, dtpfinsincro.Value, dttrab, idtrabws, 0)
        ' llenardatagrid fills the grid, and its return value is shown as the record total.
        regtot = llenardatagrid(DataGridView1, dt)
        label1.Text = "Total de registros " & regtot
    End Sub
    Private Sub btnprocesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprocesar.Click
        If nivel <> "1" And nivel <> "2" Then MsgBox("No tiene privilegios para procesar las marcaciones", MsgBoxStyle.Exclamation, Title) : Exit Sub
        If cbomes.Text = "" Then MsgBox("seleccione el mes que desea procesar", MsgBoxStyle.Exclamation, "procesando asistencia") : Exit Sub
        ' "Año" is the box's placeholder text. The year must be exactly four numeric characters.
        If txtanio.Text = "" Or txtanio.Text = "Año" Or Len(txtanio.Text) <> 4 Or Not IsNumeric(txtanio.Text) Then
            Call MsgBox("El año ingresado es incorrecto", MsgBoxStyle.Exclamation, "procesando asistencia")
            Exit Sub
        End If
        If MsgBox("¿Confirma que desea procesar la informacion?", MsgBoxStyle.YesNo, "Procesar") = vbYes Then
            ' The month index is zero-based, so index 2 becomes "03". The year goes in as typed.
            Call processdata((cbomes.SelectedIndex + 1).ToString("00"), txtanio.Text)
            Call MsgBox("Registros procesados", MsgBoxStyle.Information, Title)
            ' The overtime checkbox is cleared only after processing finishes, not when the user
            ' declines.
            Me.chkhorasextra.Checked = False
        End If
    End Sub
End Class
