''' <summary>
''' Report window whose public fields must be set by the caller before any report method runs. Each
''' method sends its own web-service query, loads the result into dgvpreview, and then adds
''' counters, derived columns, a bold TOTAL row and fixed column widths on top of what was loaded.
''' </summary>
Public Class preview
    ''' <summary>
    ''' Start of the reporting range, sent as dd/MM/yyyy in every dated query. detallereporteasist
    ''' (case 3) and faltas step this field forward one day at a time, so after either call it sits
    ''' one day past f2 and must be reset before another dated report.
    ''' </summary>
    Public f1 As Date
    ''' <summary>
    ''' End of the reporting range, included in it: the day loops run while f1 &lt;= f2, so a range
    ''' where both ends are the same day gives exactly one row.
    ''' </summary>
    Public f2 As Date
    ''' <summary>
    ''' Second range start, sent as f1a only by simulacion and simulacion_tardanza; simulacion also
    ''' shades every row dated on or after it.
    ''' </summary>
    Public f1a As Date
    ''' <summary>
    ''' Second range end, sent as f2a by the two simulation reports.
    ''' </summary>
    Public f2a As Date
    Public colindex As Integer = 0 'indica la columna que publicara la clase
    ''' <summary>
    ''' Employee key, appended as plain text to every per-person query string and also used for the
    ''' settings lookup and the export details.
    ''' </summary>
    Public enrollnumber As String
    Public codregistro As String
    ''' <summary>
    ''' Index of the cell in the final row that gets a highlight background; zero turns the
    ''' highlight off, so the first column can never be highlighted this way.
    ''' </summary>
    Public columgreen As Int16 = 0


    ''' <summary>
    ''' Builds the detail grid for the report column chosen by colindex; any other value leaves the
    ''' grid as it is and only refreshes the row count label.
    ''' </summary>
    Public Sub detallereporteasist()
        Select Case colindex
            Case 3
                Dim difedias As Integer
                difedias = DateDiff(DateInterval.Day, RTEvents.DateTimePicker3.Value, RTEvents.DateTimePicker2.Value)

                Dim dtsaas As DataTable
                ' Day table for the employee in the range; each calendar day is later found in it
                ' by comparing its fecha text with the day formatted as dd/MM/yyyy.
                dtsaas = creardatatablews("asist.lstfaltas1&f1=" + f1.ToString("dd/MM/yyyy") + "&f2=" + f2.ToString("dd/MM/yyyy") + "&enrollnumber=" + enrollnumber) ' tabla tipo dias
                dgvpreview.Columns.Add("Fecha", "Fecha")
                dgvpreview.Columns.Add("Estado", "Estado")
                Dim contator As Integer = 0
                ' One grid row per calendar day, both ends included, so a three-day range yields
                ' rows 0, 1 and 2; contator always points at the row just added.
                While f1 <= f2
                    dgvpreview.Rows.Add()
                    ' A LIKE pattern without wildcards matches only the exact text, so a day
                    ' absent from the table is shown as "Sin horario".
                    If dtsaas.Select("fecha like '" + f1.ToString("dd/MM/yyyy") + "'").Length = 0 Then
                        dgvpreview.Rows(contator).Cells(0).Value = f1.ToString("dd/MM/yyyy")
                        dgvpreview.Rows(contator).Cells(1).Value = "Sin horario"
                    Else
                        ' The shown date is taken from the table's first column rather than from
                        ' f1, so its text is in whatever format the service returns.
                        dgvpreview.Rows(contator).Cells(0).Value = dtsaas.Select("fecha like '" + f1.ToString("dd/MM/yyyy") + "'")(0).ItemArray(0).ToString
                        ' The second column holds a status code: 2 shows as "Descanso", 0 as
                        ' "Falta", and every other code as "Asistencia".
                        If dtsaas.Select("fecha like '" + f1.ToString("dd/MM/yyyy") + "'")(0).ItemArray(1) = 2 Then
                            dgvpreview.Rows(contator).Cells(1).Value = "Descanso"
                        ElseIf dtsaas.Select("fecha like '" + f1.ToString("dd/MM/yyyy") + "'")(0).ItemArray(1) = 0 Then
                            dgvpreview.Rows(contator).Cells(1).Value = "Falta"
                        Else
                            dgvpreview.Rows(contator).Cells(1).Value = "Asistencia"
                        End If
                    End If
                    ' Advances the shared field itself, which is why f1 ends one day past f2 once
                    ' the loop finishes.
                    f1 = f1.AddDays(1)
                    contator = contator + 1
                End While
            ' These cases just load the service table as returned: 13 to 16 use the same query as
            ' feriados and 17 to 21 the same as horasextra, without the extra formatting those
            ' methods add.
            Case 13, 14, 15, 16
                Dim consully As String = "asist.lsthefer1&f1=" + f1.ToString("dd/MM/yyyy") + "&f2=" + f2.ToString("dd/MM/yyyy") + "&enrollnumber=" + enrollnumber
                llenardatagrid2(dgvpreview, creardatatablews(consully))
            Case 17, 18, 19, 20, 21
                Dim consully As String = "asist.lsthe1&f1=" + f1.ToString("dd/MM/yyyy") + "&f2=" + f2.ToString("dd/MM/yyyy") + "&enrollnumber=" + enrollnumber
                llenardatagrid2(dgvpreview, creardatatablews(consully))
            Case 22 'TARDANZAS CONTROL ACCESO
                Dim consully As String = "asist.lstincjor&f1=" + f1.ToString("dd/MM/yyyy") + "&f2=" + f2.ToString("dd/MM/yyyy") + "&enrollnumber=" + enrollnumber
                llenardatagrid2(dgvpreview, creardatatablews(consully))
        End Select
        ' Counts the rows now in the grid; for case 3 this equals the number of days in the range.
        lblnumreg.Text = dgvpreview.RowCount.ToString
    End Sub
    ''' <summary>
    ''' Builds a day-by-day status grid for the range and appends a per-status tally to
    ''' lblstdsfaltas.
    ''' </summary>
    Public Sub faltas()

        Dim diasdif As Integer = DateDiff(DateInterval.Day, f1, f2)
        Dim dtsaas As DataTable
        ' Short counters of days per status; each starts at zero and is bumped once for every day
        ' that maps to it.
        Dim cantdias As Short, cantde As Short, cantdes As Short, cantds As Short, cantfer As Short, cantnocont As Short, cantsinhorario As Short

        dtsaas = creardatatablews("asist.lstfaltas1&f1=" + f1.ToString("dd/MM/yyyy") + "&f2=" + f2.ToString("dd/MM/yyyy") + "&enrollnumber=" + enrollnumber) ' tabla tipo dias
        dgvpreview.Columns.Add("Fecha", "Fecha")
        dgvpreview.Columns.Add("Estado", "Estado")
        Dim contador As Integer = 0
        Dim numero As Integer = 0
        While f1 <= f2
            dgvpreview.Rows.Add()
            ' When the service returns a table with no columns at all, every day is listed as "Sin
            ' horario" and no counter changes.
            If dtsaas.Columns.Count = 0 Then

                dgvpreview.Rows(contador).Cells(0).Value = f1.ToString("dd/MM/yyyy")
                dgvpreview.Rows(contador).Cells(1).Value = "Sin horario"
            ElseIf dtsaas.Columns.Count > 0 Then
                ' Days missing from the table are shown as "Sin horario" but are not counted; only
                ' status code 9 from the service adds to cantsinhorario.
                If dtsaas.Select("fecha like '" + f1.ToString("dd/MM/yyyy") + "'").Length = 0 Then

                    dgvpreview.Rows(contador).Cells(0).Value = f1.ToString("dd/MM/yyyy")
                    dgvpreview.Rows(contador).Cells(1).Value = "Sin horario"
                Else
                    If dtsaas.Columns.Count > 0 Then
                        dgvpreview.Rows(contador).Cells(0).Value = dtsaas.Select("fecha like '" + f1.ToString("dd/MM/yyyy") + "'")(0).ItemArray(0).ToString
                    Else
                        dgvpreview.Rows(contador).Cells(0).Value = f1.ToString("dd/MM/yyyy")
                    End If
                    If dtsaas.Columns.Count > 0 Then
                        ' numero takes the status code from the second column of the first
                        ' matching row; the same Select is run again for each read.
                        numero = dtsaas.Select("fecha like '" + f1.ToString("dd/MM/yyyy") + "'")(0).ItemArray(1)
                    Else
                        numero = 0
                    End If
                    ' Code mapping: 0 "Falta", 1 "Asistencia", 2 "Descanso", 3 "No contabilizado",
                    ' 4 "Dia Compensado", 5 "Feriado" with date and status in red, 9 "Sin
                    ' horario". Any other code is shown and counted as "Asistencia", so codes 0, 1
                    ' and 7 over three days give Asistencia 2 and Falta 1.
                    Select Case numero
                        Case 0
                            dgvpreview.Rows(contador).Cells(1).Value = "Falta"
                            cantdias = CType(cantdias + 1, Int16)
                        Case 1
                            dgvpreview.Rows(contador).Cells(1).Value = "Asistencia"
                            cantde = CType(cantde + 1, Int16)
                        Case 2
                            dgvpreview.Rows(contador).Cells(1).Value = "Descanso"
                            cantds = CType(cantds + 1, Int16)
                        Case 3
                            dgvpreview.Rows(contador).Cells(1).Value = "No contabilizado"
                            cantnocont = CType(cantnocont + 1, Int16)
                        Case 4
                            dgvpreview.Rows(contador).Cells(1).Value = "Dia Compensado"
                            cantdes = CType(cantdes + 1, Int16)
                        Case 5
                            dgvpreview.Rows(contador).Cells(1).Value = "Feriado"
                            dgvpreview.Rows(contador).Cells(0).Style.ForeColor = Color.Red
                            dgvpreview.Rows(contador).Cells(1).Style.ForeColor = Color.Red
                            cantfer = CType(cantfer + 1, Int16)
                        Case 9
                            dgvpreview.Rows(contador).Cells(1).Value = "Sin horario "
                            cantsinhorario = CType(cantsinhorario + 1, Int16)
                        Case Else
                            dgvpreview.Rows(contador).Cells(1).Value = "Asistencia"
                            cantde = CType(cantde + 1, Int16)
                    End Select
                End If
            End If
            f1 = f1.AddDays(1)
            contador = contador + 1
        End While
        ' The summary texts are appended with +=, so calling faltas twice on the same window
        ' repeats the summary after the first one.
        lblnumreg.Text = dgvpreview.RowCount.ToString
        lblstdsfaltas.Text += " Asistencia: " + cantde.ToString
        lblstdsfaltas.Text += ", Falta: " + cantdias.ToString
        lblstdsfaltas.Text += ", Descanso: " + cantds.ToString
        lblstdsfaltas.Text += ", No contabilizado: " + cantnocont.ToString
        lblstdsfaltas.Text += ", Feriado: " + cantfer.ToString
        lblstdsfaltas.Text += ", Sin horario: " + cantsinhorario.ToString

    End Sub
    Private Sub preview_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
    Public Sub feriados() 'funcion para visualizar los feriados dentro de un rango de fechas determinado
        Dim consully As String = "asist.lsthefer1&f1=" + f1.ToString("dd/MM/yyyy") + "&f2=" + f2.ToString("dd/MM/yyyy") + "&enrollnumber=" + enrollnumber
        llenardatagrid2(dgvpreview, creardatatablews(consully))
        lblnumreg.Text = dgvpreview.RowCount.ToString
        ' The header row is made taller only when the query returned rows.
        If dgvpreview.Rows.Count > 0 Then
            dgvpreview.ColumnHeadersHeight = 35
        End If
    End Sub

    ''' <summary>
    ''' Detailed attendance report: loads the per-day detail, adds three derived columns, computes
    ''' the counted time for each day, appends a bold TOTAL row, sorts by date and shows the export
    ''' controls. The later steps read cells by header text, so the service table must contain those
    ''' headers.
    ''' </summary>
    Public Sub asistencia()
        agregarfechadias(f1, f2) 'creamos las fechas que no estan en enrollende
        Dim comando As String = "asist.detrepasist"
        Dim limitenocturna As String = ""
        comando += ("&f1=" + f1.ToString("dd/MM/yyyy"))
        comando += ("&f2=" + f2.ToString("dd/MM/yyyy"))
        comando += ("&enrollnumber=" + enrollnumber)
        ' Every step inside the following block runs only if the query returned rows; with none,
        ' the export controls stay hidden.
        llenardatagrid2(dgvpreview, creardatatablews(comando))
        lblnumreg.Text = dgvpreview.RowCount.ToString


        If dgvpreview.Rows.Count > 0 Then
            ' These columns are added after loading, so they are the last three in the grid; the
            ' loop below fills them row by row.
            dgvpreview.Columns.Add("JornadaTotalContabilizada", "Jornada Total Contabilizada")
            dgvpreview.Columns.Add("DiasEfectivos", "Dias Efectivos")
            dgvpreview.Columns.Add("DiasContabilizados", "Dias Contabilizados")

            'total jornada habil
            Dim minutojornada As Int32 = 0
            ' Reused for both compensation lookups on each row.
            Dim dtcompendiasxcompenfec As DataTable
            Dim temp As String = ""
            Dim hora0 As Date
            Dim hora As Date
            Dim horaaux As Date
            Dim minjor As Integer = 0
            Dim ingreso As Integer = 0
            ' tot_real and tot_cont add up seconds, and minutojornada also holds seconds because
            ' its DateDiff is taken in seconds; SecondsToStrDate turns all three into text for the
            ' TOTAL row.
            Dim tot_real As Integer = 0
            Dim tot_cont As Integer = 0
            ' z counts rows marked effective and diascont counts rows marked counted.
            Dim z As Integer = 0
            Dim diascont As Integer = 0
            For i As Integer = 0 To dgvpreview.Rows.Count - 1
                temp = ""
                If Convert.ToString(dgvpreview.Rows(i).Cells("Fecha")) <> "" Then
                    ' Two service calls per row fetch the compensation entries for that date.
                    ' Their descripcion values are joined with commas, so entries "A" and "B"
                    ' become "A,B"; the comma is added only when another entry follows.
                    dtcompendiasxcompenfec = creardatatablews("compensacion.compxfincxusu" + "&enrollnumber=" + enrollnumber + "&f1=" & dgvpreview.Rows(i).Cells("Fecha").Value)
                    For g As Int16 = 0 To dtcompendiasxcompenfec.Rows.Count - 1
                        temp &= dtcompendiasxcompenfec.Rows(g)("descripcion")
                        If g < dtcompendiasxcompenfec.Rows.Count - 1 Then
                            temp = temp + ","
                        End If
                    Next
                    ' The observation cell is written only when at least one entry came back;
                    ' otherwise the value loaded from the service is kept.
                    If temp <> "" Then
                        dgvpreview.Rows(i).Cells("Observacion Jornada Adicional Por Compensacion").Value = temp
                    End If
                    temp = ""

                    ' Same join for the second compensation query, written into the
                    ' excess-for-compensation observation column.
                    dtcompendiasxcompenfec = creardatatablews("compensacion.compxfcomxusu" + "&enrollnumber=" + enrollnumber + "&f1=" & dgvpreview.Rows(i).Cells("Fecha").Value)
                    For g As Int16 = 0 To dtcompendiasxcompenfec.Rows.Count - 1
                        temp &= dtcompendiasxcompenfec.Rows(g)("descripcion")
                        If g < dtcompendiasxcompenfec.Rows.Count - 1 Then
                            temp = temp + ","
                        End If
                    Next
                    If temp <> "" Then
                        dgvpreview.Rows(i).Cells("Observacion Jornada Excendente Compensacion").Value = temp
                    End If

                End If

                ingreso = 0
                minjor = 0
                ' Reads the rest total as minutes of the day when it parses as a date or time;
                ' otherwise ingreso stays at zero from the reset above.
                If Convert.ToString(dgvpreview.Rows(i).Cells("Total Descanso").Value) <> "" Then
                    If IsDate(dgvpreview.Rows(i).Cells("Total Descanso").Value) Then
                        horaaux = Convert.ToDateTime(dgvpreview.Rows(i).Cells("Total Descanso").Value)
                        ingreso = horaaux.TimeOfDay.TotalMinutes
                    End If
                End If
                ' Scheduled time becomes seconds since midnight, so "08:00:00" gives 28800, and is
                ' added to the running schedule total; a blank cell adds nothing.
                If Convert.ToString(dgvpreview.Rows(i).Cells("Jornada Laboral Horario").Value) <> "" Then
                    hora = Convert.ToDateTime(dgvpreview.Rows(i).Cells("Jornada Laboral Horario").Value)
                    hora0 = Convert.ToDateTime("00:00:00")
                    minjor = DateDiff(DateInterval.Second, hora0, hora)
                    minutojornada = minutojornada + minjor
                End If

                ' Real worked time both feeds tot_real and becomes the starting point for the
                ' counted time; hora is set on every path, so nothing carries over from an earlier
                ' row.
                If Convert.ToString(dgvpreview.Rows(i).Cells("Jornada Real Laborada").Value) <> "" Then
                    hora = Convert.ToDateTime(dgvpreview.Rows(i).Cells("Jornada Real Laborada").Value)
                    hora0 = Convert.ToDateTime("00:00:00")
                    tot_real = tot_real + DateDiff(DateInterval.Second, hora0, hora)
                Else
                    ' With no real worked time the counted day starts from zero, not from the
                    ' scheduled time read above or the previous row.
                    hora = Convert.ToDateTime("00:00:00")
                End If

                ' Rows whose additional-time cell reads "Descanso" keep the real worked time as
                ' their counted time; for every other row, both compensation cells must parse as
                ' times.
                If Convert.ToString(dgvpreview.Rows(i).Cells("Jornada Adicional Por Compensacion").Value) <> "Descanso" Then

                    ' The signs are stripped, so only the size matters: the additional time is
                    ' always added and the excess-for-compensation time always subtracted. For
                    ' example, real 08:00:00 with "+01:00" and "-00:30" gives 08:30:00.
                    Dim dato1 As String = dgvpreview.Rows(i).Cells("Jornada Adicional Por Compensacion").Value.ToString.Trim("+"c).Trim("-"c)
                    horaaux = Convert.ToDateTime(dato1)
                    Dim minut As Double = horaaux.TimeOfDay.TotalMinutes
                    hora = hora.AddMinutes(minut)
                    Dim dato2 As String = dgvpreview.Rows(i).Cells("Jornada Exedente Para Compensacion").Value.ToString.Trim("+"c).Trim("-"c)
                    horaaux = Convert.ToDateTime(dato2)
                    minut = horaaux.TimeOfDay.TotalMinutes
                    ' hora carries a date part, so subtracting more than it holds wraps to the
                    ' previous day's clock time: 00:20:00 minus 30 minutes prints 23:50:00.
                    hora = hora.AddMinutes(minut * -1)
                End If
                ' Stored as HH:mm:ss text; the checks below compare this text, and tot_cont reads
                ' it back.
                dgvpreview.Rows(i).Cells("JornadaTotalContabilizada").Value = hora.ToString("HH:mm:ss")

                ' A counted time of exactly 00:00:00 marks the day as not effective; any other
                ' value, including a wrapped one, marks it effective and adds one to z.
                If hora.ToString("HH:mm:ss") <> "00:00:00" Then
                    dgvpreview.Rows(i).Cells("DiasEfectivos").Value = "Si"
                    z = z + 1
                Else
                    dgvpreview.Rows(i).Cells("DiasEfectivos").Value = "No"
                End If

                ' A day with no counted time still counts when the access-control observation
                ' contains "Descanso" or "Feriado". This test is case-sensitive, unlike the
                ' lower-cased one further down, and it means diascont can exceed z.
                If hora.ToString("HH:mm:ss") <> "00:00:00" Then
                    dgvpreview.Rows(i).Cells("DiasContabilizados").Value = "Si"
                    diascont = diascont + 1
                ElseIf dgvpreview.Rows(i).Cells("Observacion ControlAcceso").Value.ToString().Contains("Descanso") = True Or dgvpreview.Rows(i).Cells("Observacion ControlAcceso").Value.ToString().Contains("Feriado") = True Then
                    dgvpreview.Rows(i).Cells("DiasContabilizados").Value = "Si"
                    diascont = diascont + 1
                Else
                    dgvpreview.Rows(i).Cells("DiasContabilizados").Value = "No"
                End If

                ' Parsing the HH:mm:ss text back gives its seconds, so "08:30:00" adds 30600 to
                ' tot_cont.
                horaaux = Convert.ToDateTime(dgvpreview.Rows(i).Cells("JornadaTotalContabilizada").Value)
                tot_cont = tot_cont + horaaux.TimeOfDay.TotalSeconds

                ' A non-empty ffer value turns the whole row's text red; the ffer column itself is
                ' hidden at the end.
                If dgvpreview.Rows(i).Cells("ffer").Value.ToString <> "" Then
                    For Each cell As DataGridViewCell In dgvpreview.Rows(i).Cells
                        cell.Style.ForeColor = Color.Red
                    Next
                End If

                ' "excepcion feriado" is tested before "feriado" because the shorter text is
                ' contained in the longer one; swapping the order would send exception days into
                ' the unmarked branch. TextRow receives the row index, a label and the column
                ' indexes 3 to 12.
                If dgvpreview.Rows(i).Cells("Observacion ControlAcceso").Value.ToLower.Contains("excepcion feriado") Then
                    dgvpreview.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(165, 225, 160)
                    TextRow(dgvpreview, i, "Excepcion feriado", New Integer() {3, 4, 5, 6, 7, 8, 9, 10, 11, 12})
                ElseIf dgvpreview.Rows(i).Cells("Observacion ControlAcceso").Value.ToLower.Contains("feriado") Then
                    ' los feriados se dejan sin marcar
                ElseIf dgvpreview.Rows(i).Cells("Observacion ControlAcceso").Value.ToLower.Contains("descanso") Then
                    dgvpreview.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(245, 235, 140)
                    TextRow(dgvpreview, i, "Descanso", New Integer() {3, 4, 5, 6, 7, 8, 9, 10, 11, 12})
                End If
            Next

            Dim dtinc As DataTable
            ' Fetches the period's shortfall figures for the TOTAL row; only the first returned
            ' row is read, so the call must return at least one row.
            dtinc = creardatatablews("asist.incumpxfechaxusu" + "&f1=" + f1.ToString("dd/MM/yyyy") + "&f2=" + f2.ToString("dd/MM/yyyy") + "&enrollnumber=" + enrollnumber)
            Dim tinc As String
            Dim ttol As String
            tinc = dtinc.Rows(0).Item("incjoring").ToString
            ttol = dtinc.Rows(0).Item("incjoringtol").ToString
            ' Values are placed by position: the shortfall totals go in the second and third
            ' cells, the real and scheduled totals in the 20th and 21st, and the counted total, z
            ' and diascont in the last three. Those last three line up with the added columns only
            ' while the service keeps its column count and order.
            dgvpreview.Rows.Add("TOTAL:", tinc, ttol, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", SecondsToStrDate(tot_real), SecondsToStrDate(minutojornada), "", "", "", "", "", "", "", "", "", "", SecondsToStrDate(tot_cont), z.ToString, diascont.ToString)

            ' The export button, the limit box and its checkbox are made visible only here, so
            ' export is reached from this report.
            btnexport.Visible = True
            NumericUpDown2.Visible = True
            chk2.Visible = True
            ' Sorting goes through dgvpreview_SortCompare, where "TOTAL:" is not a date and sorts
            ' after every real date. The TOTAL row therefore stays at the bottom, and the next
            ' loop bolds it.
            dgvpreview.Sort(dgvpreview.Columns("Fecha"), System.ComponentModel.ListSortDirection.Ascending)
            dgvpreview.Columns(0).Frozen = True

            For Each cell As DataGridViewCell In dgvpreview.Rows(dgvpreview.Rows.Count - 1).Cells
                cell.Style.Font = New Font(dgvpreview.Font, FontStyle.Bold)
            Next
            ' Each fixed width below applies only when the header exists; AutoSizeMode is set to
            ' None first so that automatic sizing does not replace the width.
            dgvpreview.ColumnHeadersHeight = 35
            Dim x As String = "Minutos Excedente Ingreso"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 105
            End If

            x = "Minutos Excedente Contabilizados"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 105
            End If
            x = "Ingreso Real"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 50
            End If
            x = "Ingreso Contabilizado"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 75
            End If
            x = "Ingreso Horario"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 50
            End If
            x = "Ingreso Incumplido"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Ingreso Anticipado"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Salida Real"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 50
            End If
            x = "Salida Contabilizada"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 75
            End If
            x = "Salida Horario"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 50
            End If
            x = "Salida Incumplida"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Salida Excedente"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Observacion ControlAcceso"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 80
            End If
            x = "Inicio Descanso"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Fin Descanso"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Total Descanso"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Total Jornada Incumplida"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 80
            End If
            x = "Jornada Bruta Real Laborada"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 90
            End If
            x = "Jornada Real Laborada"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 80
            End If
            x = "Jornada Laboral Horario"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 90
            End If
            x = "Jornada Excedente"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Jornada Exedente Para Compensacion"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 110
            End If
            x = "Observacion Jornada Excendente Compensacion"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 145
            End If
            x = "Jornada Excedente Para Hora Extra"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 110
            End If
            x = "Observacion Jornada Excendente Hora Extra"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 130
            End If
            x = "Jornada Excedente Indefinida"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 105
            End If
            x = "Jornada Adicional Por Compensacion"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 110
            End If
            x = "Observacion Jornada Adicional Por Compensacion"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 150
            End If
            x = "Jornada Adicional Por Hora Extra"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 100
            End If
            x = "JornadaTotalContabilizada"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 90
            End If
            ' Highlights the chosen cell of the last row, which is the TOTAL row after sorting.
            If columgreen > 0 Then
                dgvpreview.Rows(dgvpreview.Rows.Count - 1).Cells(columgreen).Style.BackColor = Color.GreenYellow
            End If
            ' ffer is needed only for the red colouring above, so it is hidden once the rows are
            ' styled.
            If dgvpreview.Columns.Contains("ffer") Then
                dgvpreview.Columns("ffer").Visible = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' Overtime report: splits each day's minutes beyond the schedule into a first band of at most
    ''' 120 minutes and a second band holding the rest, and totals both bands.
    ''' </summary>
    Public Sub horasextra()
        Dim consully As String = "asist.lsthe1&f1=" + f1.ToString("dd/MM/yyyy") + "&f2=" + f2.ToString("dd/MM/yyyy") + "&enrollnumber=" + enrollnumber
        llenardatagrid2(dgvpreview, creardatatablews(consully))
        lblnumreg.Text = dgvpreview.RowCount.ToString
        Dim x As String = ""
        If dgvpreview.Rows.Count > 0 Then
            dgvpreview.ColumnHeadersHeight = 35
            x = "Ingreso Real"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60

            End If
            x = "Ingreso Contabilizado"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 75
            End If
            x = "Ingreso Horario"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Salida Real"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Salida Contabilizada"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 75
            End If
            x = "Salida Horario"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Inicio Refrigerio"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Fin Refrigerio"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Minutos Jornada"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 75
            End If
            x = "Minutos Totales"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Minutos Refrigerio"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Minutos Extra"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Minutos Trabajados"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 75
            End If
            x = "Minutos Compensados"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 75
            End If
            ' These two columns are added after loading, so they come last; the TOTAL row depends
            ' on that position.
            dgvpreview.Columns.Add("Minutos 25%", "Minutos 25%")
            dgvpreview.Columns.Add("Minutos 35%", "Minutos 35%")
            Dim mds25 As Integer = 0
            Dim mds35 As Integer = 0
            ' Holiday list, fetched once and matched for each row by its fecha2 text.
            Dim dtf As DataTable = creardatatablews("feriados.listfer")
            For Each row As DataGridViewRow In dgvpreview.Rows
                ' Both minute cells must be non-empty and nonzero; otherwise both bands are "0".
                If row.Cells("Minutos Jornada").Value.ToString <> "" And row.Cells("Minutos Jornada").Value.ToString <> "0" And row.Cells("Minutos Trabajados").Value.ToString <> "" And row.Cells("Minutos Trabajados").Value.ToString <> "0" Then
                    ' Values are converted with Convert.ToInt16, so minute counts above 32767
                    ' raise an overflow.
                    If Convert.ToInt16(row.Cells("Minutos Trabajados").Value) > Convert.ToInt16(row.Cells("Minutos Jornada").Value) Then
                        ' For example, 650 worked and 480 scheduled leave 170: the first band gets
                        ' 120 and the second 50. With 600 and 480 the difference is exactly 120,
                        ' which is not over 120, so it all goes to the first band and the second
                        ' is 0.
                        If Convert.ToInt16(row.Cells("Minutos Trabajados").Value) - Convert.ToInt16(row.Cells("Minutos Jornada").Value) > 120 Then
                            row.Cells("Minutos 25%").Value = "120"
                            mds25 += 120
                            mds35 += Convert.ToInt16(row.Cells("Minutos Trabajados").Value) - Convert.ToInt16(row.Cells("Minutos Jornada").Value) - 120
                            row.Cells("Minutos 35%").Value = (Convert.ToInt16(row.Cells("Minutos Trabajados").Value) - Convert.ToInt16(row.Cells("Minutos Jornada").Value) - 120).ToString
                        Else
                            row.Cells("Minutos 25%").Value = (Convert.ToInt16(row.Cells("Minutos Trabajados").Value) - Convert.ToInt16(row.Cells("Minutos Jornada").Value)).ToString
                            mds25 += Convert.ToInt16(row.Cells("Minutos Trabajados").Value) - Convert.ToInt16(row.Cells("Minutos Jornada").Value)
                            row.Cells("Minutos 35%").Value = "0"
                        End If
                    Else
                        row.Cells("Minutos 25%").Value = "0"
                        row.Cells("Minutos 35%").Value = "0"
                    End If
                Else
                    row.Cells("Minutos 25%").Value = "0"
                    row.Cells("Minutos 35%").Value = "0"
                End If
                ' Rows whose scheduled exit reads "Descanso" get a shaded background.
                If row.Cells("Salida Horario").Value.ToString = "Descanso" Or row.Cells("Salida Horario").Value.ToString = "Descanso" Then
                    row.DefaultCellStyle.BackColor = Color.FromArgb(245, 235, 140)
                End If
                If dtf.Rows.Count > 0 Then
                    If dtf.Select("fecha2='" & row.Cells("fecha").Value & "'").Length > 0 Then
                        For Each cell As DataGridViewCell In row.Cells
                            cell.Style.ForeColor = Color.Red
                        Next
                    End If
                End If
            Next
            ' mds25 and mds35 go in the 16th and 17th cells, which are the two added columns when
            ' the service returns fifteen columns.
            dgvpreview.Rows.Add("TOTAL:", "", "", "", "", "", "", "", "", "", "", "", "", "", "", mds25.ToString, mds35.ToString)
            If columgreen > 0 Then
                dgvpreview.Rows(dgvpreview.Rows.Count - 1).Cells(columgreen).Style.BackColor = Color.GreenYellow
            End If
        End If

    End Sub
    ''' <summary>
    ''' Shortfall report: for each row, sums three time columns into a per-row total, then appends a
    ''' bold row with the totals of four columns and of all per-row totals.
    ''' </summary>
    Public Sub incumplimiento()

        Dim consully As String = "asist.lstincjor&f1=" + f1.ToString("dd/MM/yyyy") + "&f2=" + f2.ToString("dd/MM/yyyy") + "&enrollnumber=" + enrollnumber
        Dim cantfilas As Long = 0
        Dim min5 As Integer
        Dim min8 As Integer
        Dim min9 As Integer
        Dim min10 As Integer
        Dim im As Integer = 0
        ' cantfilas keeps the return value of llenardatagrid2, but this method decides by the
        ' grid's own row count.
        cantfilas = llenardatagrid2(dgvpreview, creardatatablews(consully))
        lblnumreg.Text = dgvpreview.RowCount.ToString
        ' Total is added after loading; the per-row sum is written to index 11, which is this
        ' column when the service returns eleven columns.
        dgvpreview.Columns.Add("Total", "Total")
        If dgvpreview.Rows.Count > 0 Then
            Dim dtf As DataTable = creardatatablews("feriados.listfer")
            For o As Int16 = 0 To dgvpreview.Rows.Count - 1
                Dim min11 As Integer = 0
                ' Columns 7 to 10 hold times. Each non-empty cell adds its minutes of the day to
                ' that column's period total, so "01:15" adds 75.
                If dgvpreview.Rows(o).Cells(7).Value <> "" Then
                    min5 += Convert.ToDateTime(dgvpreview.Rows(o).Cells(7).Value).TimeOfDay.TotalMinutes
                End If
                If dgvpreview.Rows(o).Cells(8).Value <> "" Then
                    min8 += Convert.ToDateTime(dgvpreview.Rows(o).Cells(8).Value).TimeOfDay.TotalMinutes
                End If
                If dgvpreview.Rows(o).Cells(9).Value <> "" Then
                    min9 += Convert.ToDateTime(dgvpreview.Rows(o).Cells(9).Value).TimeOfDay.TotalMinutes
                End If
                If dgvpreview.Rows(o).Cells(10).Value <> "" Then
                    min10 += Convert.ToDateTime(dgvpreview.Rows(o).Cells(10).Value).TimeOfDay.TotalMinutes
                End If

                ' min11 restarts at zero for each row and adds only columns 7, 8 and 9, so 00:10,
                ' 00:05 and an empty cell give 15. Column 10 goes into its own total but not into
                ' this one.
                If dgvpreview.Rows(o).Cells(7).Value <> "" Then
                    min11 += Convert.ToDateTime(dgvpreview.Rows(o).Cells(7).Value).TimeOfDay.TotalMinutes
                End If
                If dgvpreview.Rows(o).Cells(8).Value <> "" Then
                    min11 += Convert.ToDateTime(dgvpreview.Rows(o).Cells(8).Value).TimeOfDay.TotalMinutes
                End If
                If dgvpreview.Rows(o).Cells(9).Value <> "" Then
                    min11 += Convert.ToDateTime(dgvpreview.Rows(o).Cells(9).Value).TimeOfDay.TotalMinutes
                End If
                im += min11
                dgvpreview.Rows(o).Cells(11).Value = MinutesToStrDate(min11)
                If dgvpreview.Rows(o).Cells("Salida Horario").Value.ToString = "Descanso" Or dgvpreview.Rows(o).Cells("Salida Horario").Value.ToString = "Descanso" Then
                    dgvpreview.Rows(o).DefaultCellStyle.BackColor = Color.FromArgb(245, 235, 140)
                End If
                If dtf.Rows.Count > 0 Then

                    If dtf.Select("fecha2='" + dgvpreview.Rows(o).Cells("fecha").Value.ToString + "'").Length > 0 Then
                        For Each cell As DataGridViewCell In dgvpreview.Rows(o).Cells
                            cell.Style.ForeColor = Color.Red
                        Next
                    End If
                End If
            Next
            ' Period totals by position: columns 7 to 10, then in column 11 the sum of every
            ' per-row total.
            dgvpreview.Rows.Add("TOTAL:", "", "", "", "", "", "", MinutesToStrDate(min5), MinutesToStrDate(min8), MinutesToStrDate(min9), MinutesToStrDate(min10), MinutesToStrDate(im))
            For Each cell As DataGridViewCell In dgvpreview.Rows(dgvpreview.Rows.Count - 1).Cells
                cell.Style.Font = New Font(dgvpreview.Font, FontStyle.Bold)
            Next
            dgvpreview.ColumnHeadersHeight = 35
            ' Columns 8 to 10 are sized by index, so these widths need a grid of at least eleven
            ' columns.
            dgvpreview.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            dgvpreview.Columns(8).Width = 82
            dgvpreview.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            dgvpreview.Columns(9).Width = 110
            dgvpreview.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            dgvpreview.Columns(10).Width = 100
            If dgvpreview.Columns.Contains("Ingreso Real") Then
                dgvpreview.Columns("Ingreso Real").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns("Ingreso Real").Width = 60

            End If
            If dgvpreview.Columns.Contains("Ingreso Contabilizado") Then
                dgvpreview.Columns("Ingreso Contabilizado").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns("Ingreso Contabilizado").Width = 75

            End If
            If dgvpreview.Columns.Contains("Ingreso Horario") Then
                dgvpreview.Columns("Ingreso Horario").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns("Ingreso Horario").Width = 60

            End If
            If dgvpreview.Columns.Contains("Salida Real") Then
                dgvpreview.Columns("Salida Real").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns("Salida Real").Width = 60

            End If
            If dgvpreview.Columns.Contains("Salida Contabilizado") Then
                dgvpreview.Columns("Salida Contabilizado").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns("Salida Contabilizado").Width = 80

            End If
            If dgvpreview.Columns.Contains("Salida Horario") Then
                dgvpreview.Columns("Salida Horario").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns("Salida Horario").Width = 60

            End If
            If dgvpreview.Columns.Contains("Incumplimiento por Falta") Then
                dgvpreview.Columns("Incumplimiento por Falta").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns("Incumplimiento por Falta").Width = 80
            End If
            If columgreen > 0 Then
                dgvpreview.Rows(dgvpreview.Rows.Count - 1).Cells(columgreen).Style.BackColor = Color.GreenYellow
            End If
        End If
    End Sub
    ''' <summary>
    ''' Discount table with no range or employee filter; the second heading label is hidden.
    ''' </summary>
    Public Sub descuentos()
        llenardatagrid(dgvpreview, creardatatablews("asist.lstdesc1"))
        Label1.Text = "TABLA DE DESCUENTOS"
        Label2.Visible = False
    End Sub
    ''' <summary>
    ''' Lateness report with a tolerance allowance: keeps a running total of minutes inside
    ''' tolerance and, once that total passes the configured limit, turns the overflow into day or
    ''' night discounts.
    ''' </summary>
    Public Sub tardanzas(Optional min_nocturas As String = "", Optional min_diurnas As String = "")
        Dim cantfilas As Long = 0
        Dim lim_min_acum_tol As Int16
        cantfilas = llenardatagrid2(dgvpreview, creardatatablews("asist.lsttardanza1&f1=" + f1.ToString("dd/MM/yyyy") + "&f2=" + f2.ToString("dd/MM/yyyy") + "&enrollnumber=" + enrollnumber))
        With dgvpreview
            lblnumreg.Text = .RowCount.ToString
            If .Rows.Count > 0 Then
                ' hora_noct and inc_en_tardanza are hidden from view but are still read in the
                ' loop below.
                If .Columns.Contains("hora_noct") Then
                    .Columns("hora_noct").Visible = False
                End If
                If .Columns.Contains("inc_en_tardanza") Then
                    .Columns("inc_en_tardanza").Visible = False
                End If
                .Columns.Add("Tipo_de_Horario", "Tipo de Horario")
                .Columns.Add("Acumulado", "Acumulado")
                .Columns.Add("DescuentoMinutosNoche", "Descuento Minutos Noche")
                .Columns.Add("DescuentoMinutosDia", "Descuento Minutos Dia")
                Dim consultaparam As String = ""

                ' The settings query is keyed by the company chosen in RTEvents.cboempresa when it
                ' has a positive value; otherwise it is keyed by enrollnumber.
                If RTEvents.cboempresa.SelectedValue IsNot Nothing AndAlso RTEvents.cboempresa.SelectedValue > 0 Then
                    consultaparam = "&val1=[codemp." + RTEvents.cboempresa.SelectedValue.ToString
                Else
                    consultaparam = "&val1=[codempxenroll." + enrollnumber
                End If
                ' The accumulators are Int16, so a total above 32767 raises an overflow.
                Dim limiteminutos As Int16 = 0
                Dim mind As Int16 = 0
                Dim mintotaled As Int16 = 0
                Dim minsnoc As Int16 = 0
                Dim mintotalnoc As Int16 = 0
                Dim acumtotal As Int16 = 0
                Dim minutosnoche As Int16 = 0
                Dim minutosdia As Int16 = 0
                Dim acum As Int16 = 0
                Dim dtemp As DataTable
                dtemp = creardatatablews("configuracion.lstconf" + consultaparam)
                ' With no settings row the limit stays 0, so the first minute inside tolerance is
                ' already over it.
                If dtemp.Rows.Count > 0 Then
                    lim_min_acum_tol = dtemp.Rows(0).Item("lim_min_acum_tol")
                End If
                ' acum is a running total across rows in their loaded order, so that order decides
                ' which day first crosses the limit.
                For Each row As DataGridViewRow In dgvpreview.Rows
                    If Not IsDBNull(row.Cells("hora_noct").Value) Then
                        If row.Cells("hora_noct").Value = 1 Then
                            row.Cells("Tipo_de_Horario").Value = "Nocturno"
                        Else
                            row.Cells("Tipo_de_Horario").Value = "Diurno"
                        End If
                    End If


                    If Not IsDBNull(row.Cells("Minutos Total Dentro Tolerancia").Value) Then

                        acum += row.Cells("Minutos Total Dentro Tolerancia").Value
                        row.Cells("Acumulado").Value = acum


                        row.Cells("DescuentoMinutosNoche").Value = 0
                        row.Cells("DescuentoMinutosDia").Value = 0
                        ' Example with limit 30 and in-tolerance minutes 10, 15, 12, 5: acum
                        ' becomes 10, 25, 37, 42. The third row crosses the limit (previous 25 <
                        ' 30) and gets 37 - 30 = 7. The fourth was already over (previous 37) and
                        ' gets its whole Minutos Antes Tolerancia value. A previous total exactly
                        ' equal to the limit also takes that whole-value branch.
                        If acum > lim_min_acum_tol Then
                            ' Rows with inc_en_tardanza other than 0 keep both discounts at 0 even
                            ' past the limit; otherwise hora_noct 1 sends the discount to the
                            ' night column and any other value to the day column.
                            If row.Cells("inc_en_tardanza").Value = 0 Then
                                If acum - row.Cells("Minutos Total Dentro Tolerancia").Value < lim_min_acum_tol Then
                                    If row.Cells("hora_noct").Value = 1 Then
                                        row.Cells("DescuentoMinutosNoche").Value = acum - lim_min_acum_tol
                                    Else
                                        row.Cells("DescuentoMinutosDia").Value = acum - lim_min_acum_tol
                                    End If
                                Else
                                    If row.Cells("hora_noct").Value = 1 Then
                                        row.Cells("DescuentoMinutosNoche").Value = row.Cells("Minutos Antes Tolerancia").Value
                                    Else
                                        row.Cells("DescuentoMinutosDia").Value = row.Cells("Minutos Antes Tolerancia").Value
                                    End If
                                End If
                            End If
                        End If

                    End If
                    ' Column totals skip empty cells; the cell text is turned into a number by
                    ' multiplying it by 1.
                    If row.Cells("Minutos Hasta Tolerancia").Value <> "" Then
                        limiteminutos += ((row.Cells("Minutos Hasta Tolerancia").Value) * 1)
                    End If
                    If row.Cells("Minutos Antes Tolerancia").Value <> "" Then
                        mind += (row.Cells("Minutos Antes Tolerancia").Value) * 1
                    End If
                    If row.Cells("Minutos Total Dentro Tolerancia").Value <> "" Then
                        mintotaled += (row.Cells("Minutos Total Dentro Tolerancia").Value) * 1
                    End If
                    If row.Cells("Minutos Despues Tolerancia").Value <> "" Then
                        minsnoc += ((row.Cells("Minutos Despues Tolerancia").Value) * 1)
                    End If
                    If row.Cells("Total Tardanza").Value <> "" Then
                        mintotalnoc += ((row.Cells("Total Tardanza").Value) * 1)
                    End If

                    If row.Cells("Acumulado").Value > 0 Then
                        acumtotal += (row.Cells("Acumulado").Value) * 1
                    End If
                    If row.Cells("DescuentoMinutosNoche").Value > 0 Then
                        minutosnoche += (row.Cells("DescuentoMinutosNoche").Value) * 1
                    End If
                    If row.Cells("DescuentoMinutosDia").Value > 0 Then
                        minutosdia += (row.Cells("DescuentoMinutosDia").Value) * 1
                    End If

                Next
                If dgvpreview.Rows.Count > 0 Then
                    ' The Acumulado shown in TOTAL is the last data row's running total, read
                    ' before the TOTAL row is added.
                    .Rows.Add("TOTAL:", "", "", "", "", limiteminutos.ToString, mind.ToString, mintotaled.ToString, minsnoc.ToString, mintotalnoc.ToString, "", "", "", dgvpreview.Rows(dgvpreview.Rows.Count - 1).Cells("Acumulado").Value.ToString, minutosnoche.ToString, minutosdia.ToString)
                    ' Writes the limit and what remains of it: 0 once acum passes the limit,
                    ' otherwise the limit minus acum, so 30 and 25 give 5.
                    rtxtotros.Text = ""
                    rtxtotros.SelectionFont = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                    rtxtotros.AppendText("Baul: ")
                    rtxtotros.SelectionFont = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    rtxtotros.AppendText(lim_min_acum_tol.ToString + "        ")
                    rtxtotros.SelectionFont = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                    rtxtotros.AppendText(" Restante de baul: ")
                    rtxtotros.SelectionFont = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    rtxtotros.AppendText(IIf(acum > lim_min_acum_tol, "0", (lim_min_acum_tol - acum).ToString))

                    For Each cell As DataGridViewCell In dgvpreview.Rows(dgvpreview.Rows.Count - 1).Cells
                        cell.Style.Font = New Font(dgvpreview.Font, FontStyle.Bold)
                    Next
                End If


                ' Widths are applied only when the loader reported rows.
                If cantfilas > 0 Then
                    dgvpreview.ColumnHeadersHeight = 35
                    If dgvpreview.Columns.Contains("Ingreso Real") Then
                        dgvpreview.Columns("Ingreso Real").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        dgvpreview.Columns("Ingreso Real").Width = 53

                    End If
                    If dgvpreview.Columns.Contains("Ingreso Contabilizado") Then
                        dgvpreview.Columns("Ingreso Contabilizado").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        dgvpreview.Columns("Ingreso Contabilizado").Width = 75

                    End If
                    If dgvpreview.Columns.Contains("Ingreso Horario") Then
                        dgvpreview.Columns("Ingreso Horario").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        dgvpreview.Columns("Ingreso Horario").Width = 50

                    End If
                    If dgvpreview.Columns.Contains("Tolerancia") Then
                        dgvpreview.Columns("Tolerancia").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        dgvpreview.Columns("Tolerancia").Width = 60

                    End If
                    If dgvpreview.Columns.Contains("Minutos Hasta Tolerancia") Then
                        dgvpreview.Columns("Minutos Hasta Tolerancia").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        dgvpreview.Columns("Minutos Hasta Tolerancia").Width = 85
                    End If
                    If dgvpreview.Columns.Contains("Minutos Antes Tolerancia") Then
                        dgvpreview.Columns("Minutos Antes Tolerancia").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        dgvpreview.Columns("Minutos Antes Tolerancia").Width = 85
                    End If
                    If dgvpreview.Columns.Contains("Minutos Total Dentro Tolerancia") Then
                        dgvpreview.Columns("Minutos Total Dentro Tolerancia").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        dgvpreview.Columns("Minutos Total Dentro Tolerancia").Width = 100
                    End If
                    If dgvpreview.Columns.Contains("Minutos Despues Tolerancia") Then
                        dgvpreview.Columns("Minutos Despues Tolerancia").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        dgvpreview.Columns("Minutos Despues Tolerancia").Width = 97
                    End If
                    If dgvpreview.Columns.Contains("Total Tardanza") Then
                        dgvpreview.Columns("Total Tardanza").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        dgvpreview.Columns("Total Tardanza").Width = 58
                    End If
                    If dgvpreview.Columns.Contains("Tipo_de_Horario") Then
                        dgvpreview.Columns("Tipo_de_Horario").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        dgvpreview.Columns("Tipo_de_Horario").Width = 58
                    End If
                    If dgvpreview.Columns.Contains("Acumulado") Then
                        dgvpreview.Columns("Acumulado").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        dgvpreview.Columns("Acumulado").Width = 65
                    End If
                    If dgvpreview.Columns.Contains("DescuentoMinutosNoche") Then
                        dgvpreview.Columns("DescuentoMinutosNoche").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        dgvpreview.Columns("DescuentoMinutosNoche").Width = 85
                    End If
                    If dgvpreview.Columns.Contains("DescuentoMinutosDia") Then
                        dgvpreview.Columns("DescuentoMinutosDia").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        dgvpreview.Columns("DescuentoMinutosDia").Width = 75
                    End If


                End If
                ' Highlights the chosen cell of the TOTAL row, which is the last one added.
                If columgreen > 0 Then
                    dgvpreview.Rows(dgvpreview.Rows.Count - 1).Cells(columgreen).Style.BackColor = Color.GreenYellow
                End If
            End If
        End With


    End Sub

    ''' <summary>
    ''' Simulation report over two ranges: like asistencia, it computes each day's counted time and
    ''' totals it, then marks holidays in red and the rows from f1a on in pink.
    ''' </summary>
    Public Sub simulacion()
        agregarfechadias(f1, f2) 'creamos las fechas que no estan en enrollende
        Dim comando As String = "asist.repdet2"
        comando += ("&f1=" + f1.ToString("dd/MM/yyyy"))
        comando += ("&f2=" + f2.ToString("dd/MM/yyyy"))
        comando += ("&f1a=" + f1a.ToString("dd/MM/yyyy"))
        comando += ("&f2a=" + f2a.ToString("dd/MM/yyyy"))
        comando += ("&usu=" + enrollnumber)
        llenardatagrid2(dgvpreview, creardatatablews(comando))
        lblnumreg.Text = dgvpreview.RowCount.ToString
        Dim x As String = ""

        If dgvpreview.Rows.Count > 0 Then
            dgvpreview.Columns.Add("JornadaTotalContabilizada", "Jornada Total Contabilizada")

            'total jornada habil
            Dim minutojornada As Int32 = 0

            Dim dtcompendiasxcompenfec As DataTable
            Dim ffer As DataTable
            Dim temp As String = ""
            Dim hora0 As Date
            Dim hora As Date
            Dim horaaux As Date
            Dim minjor As Integer = 0
            Dim ingreso As Integer = 0
            Dim tot_real As Integer = 0
            Dim tot_cont As Integer = 0
            ' Holiday list, fetched once for the whole loop.
            ffer = creardatatablews("feriados.listfer")
            For i As Integer = 0 To dgvpreview.Rows.Count - 1
                temp = ""
                If Not IsDBNull(dgvpreview.Rows(i).Cells("Fecha")) Then
                    If Convert.ToString(dgvpreview.Rows(i).Cells("Fecha").Value) <> "" Then
                        dtcompendiasxcompenfec = creardatatablews("compensacion.compxfincxusu" + "&enrollnumber=" + enrollnumber + "&f1=" & dgvpreview.Rows(i).Cells("Fecha").Value)
                        For g As Int16 = 0 To dtcompendiasxcompenfec.Rows.Count - 1
                            temp &= dtcompendiasxcompenfec.Rows(g)("descripcion")
                            If g < dtcompendiasxcompenfec.Rows.Count - 1 Then
                                temp = temp + ","
                            End If
                        Next
                        If temp <> "" Then
                            dgvpreview.Rows(i).Cells("Observacion Jornada Adicional Por Compensacion").Value = temp
                        End If
                        temp = ""

                        dtcompendiasxcompenfec = creardatatablews("compensacion.compxfcomxusu" + "&enrollnumber=" + enrollnumber + "&f1=" & dgvpreview.Rows(i).Cells("Fecha").Value)
                        For g As Int16 = 0 To dtcompendiasxcompenfec.Rows.Count - 1
                            temp &= dtcompendiasxcompenfec.Rows(g)("descripcion")
                            If g < dtcompendiasxcompenfec.Rows.Count - 1 Then
                                temp = temp + ","
                            End If
                        Next
                        If temp <> "" Then
                            dgvpreview.Rows(i).Cells("Observacion Jornada Excendente Compensacion").Value = temp
                        End If
                    End If
                End If

                ingreso = 0
                minjor = 0
                'total jornada habil
                If Not IsDBNull(dgvpreview.Rows(i).Cells("Total Descanso").Value) Then

                    If Convert.ToString(dgvpreview.Rows(i).Cells("Total Descanso").Value) <> "" Then
                        If IsDate(dgvpreview.Rows(i).Cells("Total Descanso").Value) Then
                            horaaux = Convert.ToDateTime(dgvpreview.Rows(i).Cells("Total Descanso").Value)
                            ingreso = horaaux.TimeOfDay.TotalMinutes
                        End If
                    End If

                End If
                If Not IsDBNull(dgvpreview.Rows(i).Cells("Jornada Laboral Horario").Value) Then

                    If Convert.ToString(dgvpreview.Rows(i).Cells("Jornada Laboral Horario").Value) <> "" Then

                        hora = Convert.ToDateTime(dgvpreview.Rows(i).Cells("Jornada Laboral Horario").Value)
                        hora0 = Convert.ToDateTime("00:00:00")
                        minjor = DateDiff(DateInterval.Second, hora0, hora)
                        minutojornada = minutojornada + minjor
                    End If
                End If
                ' A real worked time that cannot be parsed shows a warning and skips the rest of
                ' the row. That day gets no counted time, adds nothing to the totals and gets no
                ' colouring.
                Try
                    hora = Convert.ToDateTime(dgvpreview.Rows(i).Cells("Jornada Real Laborada").Value)
                    hora0 = Convert.ToDateTime("00:00:00")
                Catch ex As Exception
                    MsgBox("No se puede calcular el tiempo en el dia " + dgvpreview.Rows(i).Cells("Fecha").Value.ToString() + ", Debido a datos inconsistentes", MsgBoxStyle.Exclamation, Title)
                    Continue For
                End Try

                ' Unlike asistencia, there is no "Descanso" exception here: both compensation
                ' cells must parse for every row.
                Dim dato1 As String = dgvpreview.Rows(i).Cells("Jornada Adicional Por Compensacion").Value.ToString.Trim("+"c).Trim("-"c)
                horaaux = Convert.ToDateTime(dato1)
                Dim minut As Double = horaaux.TimeOfDay.TotalMinutes
                hora = hora.AddMinutes(minut)
                Dim dato2 As String = dgvpreview.Rows(i).Cells("Jornada Exedente Para Compensacion").Value.ToString.Trim("+"c).Trim("-"c)
                horaaux = Convert.ToDateTime(dato2)
                minut = horaaux.TimeOfDay.TotalMinutes
                hora = hora.AddMinutes(minut * -1)
                dgvpreview.Rows(i).Cells("JornadaTotalContabilizada").Value = hora.ToString("HH:mm:ss")
                'jornada real laborada
                horaaux = Convert.ToDateTime(dgvpreview.Rows(i).Cells("Jornada Real Laborada").Value)
                ' The real worked time is read again, this time as seconds of the day, for the
                ' real total.
                tot_real = tot_real + horaaux.TimeOfDay.TotalSeconds

                'jornada habil contabilizada
                horaaux = Convert.ToDateTime(dgvpreview.Rows(i).Cells("JornadaTotalContabilizada").Value)
                tot_cont = tot_cont + horaaux.TimeOfDay.TotalSeconds

                If ffer.Rows.Count > 0 Then
                    If ffer.Select("fecha2='" & dgvpreview.Rows(i).Cells("fecha").Value & "'").Length > 0 Then
                        For Each cell As DataGridViewCell In dgvpreview.Rows(i).Cells
                            cell.Style.ForeColor = Color.Red
                        Next
                    End If
                End If
                ' Rows dated on or after f1a get a pink background, which marks the second range.
                If Convert.ToDateTime(dgvpreview.Rows(i).Cells("Fecha").Value) >= f1a Then
                    dgvpreview.Rows(i).DefaultCellStyle.BackColor = Color.Pink
                End If
            Next

            ' TOTAL row by position: the real and scheduled totals go in the 18th and 19th cells,
            ' and the counted total in the 29th, which is the added column when the service
            ' returns 28 columns.
            dgvpreview.Rows.Add("TOTAL:", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", SecondsToStrDate(tot_real), SecondsToStrDate(minutojornada), "", "", "", "", "", "", "", "", "", SecondsToStrDate(tot_cont))

            ' Same date sort as in asistencia: the "TOTAL:" row sorts last, so the following bold
            ' loop reaches it.
            dgvpreview.Sort(dgvpreview.Columns("Fecha"), System.ComponentModel.ListSortDirection.Ascending)
            dgvpreview.Columns(0).Frozen = True

            For Each cell As DataGridViewCell In dgvpreview.Rows(dgvpreview.Rows.Count - 1).Cells
                cell.Style.Font = New Font(dgvpreview.Font, FontStyle.Bold)
            Next

            dgvpreview.ColumnHeadersHeight = 35
            x = "Ingreso Real"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 50

            End If
            x = "Ingreso Contabilizado"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 75

            End If
            x = "Ingreso Horario"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 50

            End If
            x = "Ingreso Incumplido"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Ingreso Anticipado"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Salida Real"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 50

            End If
            x = "Salida Contabilizada"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 75

            End If
            x = "Salida Horario"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 50

            End If
            x = "Salida Incumplida"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Salida Excedente"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Observacion ControlAcceso"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 80
            End If
            x = "Inicio Descanso"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Fin Descanso"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Total Descanso"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Total Jornada Incumplida"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 80
            End If
            x = "Jornada Bruta Real Laborada"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 90
            End If
            x = "Jornada Real Laborada"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 80
            End If
            x = "Jornada Laboral Horario"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 90
            End If
            x = "Jornada Excedente"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60
            End If
            x = "Jornada Exedente Para Compensacion"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 110
            End If
            x = "Observacion Jornada Excendente Compensacion"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 145
            End If

            x = "Jornada Excedente Para Hora Extra"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 110
            End If
            x = "Observacion Jornada Excendente Hora Extra"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 130
            End If
            x = "Jornada Excedente Indefinida"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 105
            End If
            x = "Jornada Adicional Por Compensacion"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 110
            End If
            x = "Observacion Jornada Adicional Por Compensacion"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 150
            End If
            x = "Jornada Adicional Por Hora Extra"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 100
            End If
            x = "JornadaTotalContabilizada"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 90
            End If

            If columgreen > 0 Then
                dgvpreview.Rows(dgvpreview.Rows.Count - 1).Cells(columgreen).Style.BackColor = Color.GreenYellow
            End If
        End If

    End Sub
    ''' <summary>
    ''' Shortfall simulation over both ranges: like incumplimiento, but each row's value is columns
    ''' 7, 8 and 9 minus column 10, and it is shown only when positive.
    ''' </summary>
    Public Sub simulacion_tardanza()
        Dim x As String = ""
        Dim consully As String = "asist.lstincjor2"
        Dim cantfilas As Long = 0
        Dim min5 As Integer
        Dim min8 As Integer
        Dim min9 As Integer
        Dim min10 As Integer
        Dim mint5 As Integer
        Dim mint8 As Integer
        Dim mint9 As Integer
        Dim mint10 As Integer

        consully += "&f1=" + f1.ToString("dd/MM/yyyy") + "&f2=" + f2.ToString("dd/MM/yyyy") + "&f1a=" + f1a.ToString("dd/MM/yyyy") + "&f2a=" + f2a.ToString("dd/MM/yyyy")
        consully += "&usu=" + enrollnumber
        cantfilas = llenardatagrid2(dgvpreview, creardatatablews(consully))

        ' The added column is last; each row's value is written to it by name.
        dgvpreview.Columns.Add("TotalIncumplimiento", "TotalIncumplimiento")
        lblnumreg.Text = dgvpreview.RowCount.ToString
        If dgvpreview.Rows.Count > 0 Then
            ' Holiday list, fetched once and matched per row by its fecha2 text to colour holiday
            ' rows red.
            Dim dtf As DataTable = creardatatablews("feriados.listfer")
            For o As Int16 = 0 To dgvpreview.Rows.Count - 1
                If dgvpreview.Rows(o).Cells(7).Value <> "" Then
                    min5 += Convert.ToDateTime(dgvpreview.Rows(o).Cells(7).Value).TimeOfDay.TotalMinutes
                    mint5 = Convert.ToDateTime(dgvpreview.Rows(o).Cells(7).Value).TimeOfDay.TotalMinutes
                End If
                If dgvpreview.Rows(o).Cells(8).Value <> "" Then
                    min8 += Convert.ToDateTime(dgvpreview.Rows(o).Cells(8).Value).TimeOfDay.TotalMinutes
                    mint8 = Convert.ToDateTime(dgvpreview.Rows(o).Cells(8).Value).TimeOfDay.TotalMinutes
                End If
                If dgvpreview.Rows(o).Cells(9).Value <> "" Then
                    min9 += Convert.ToDateTime(dgvpreview.Rows(o).Cells(9).Value).TimeOfDay.TotalMinutes
                    mint9 = Convert.ToDateTime(dgvpreview.Rows(o).Cells(9).Value).TimeOfDay.TotalMinutes
                End If
                If dgvpreview.Rows(o).Cells(10).Value <> "" Then
                    min10 += Convert.ToDateTime(dgvpreview.Rows(o).Cells(10).Value).TimeOfDay.TotalMinutes
                    mint10 = Convert.ToDateTime(dgvpreview.Rows(o).Cells(10).Value).TimeOfDay.TotalMinutes
                End If


                ' For example, 10, 5, 0 and 20 minutes give -5, so the cell stays empty; 10, 5, 0
                ' and 3 give 12.
                If (mint5 + mint8 + mint9 - mint10) > 0 Then
                    dgvpreview.Rows(o).Cells("TotalIncumplimiento").Value = MinutesToStrDate(mint5 + mint8 + mint9 - mint10)
                End If
                ' Reset for each row because the assignments above run only for non-empty cells;
                ' without the reset, an empty cell would reuse the previous row's minutes.
                mint5 = 0
                mint8 = 0
                mint9 = 0
                mint10 = 0



                If dtf.Rows.Count > 0 Then
                    If dtf.Select("fecha2='" & dgvpreview.Rows(o).Cells("fecha").Value & "'").Length > 0 Then
                        For Each cell As DataGridViewCell In dgvpreview.Rows(o).Cells
                            cell.Style.ForeColor = Color.Red
                        Next
                    End If
                End If
            Next
            ' The TOTAL value is min5 + min8 + min9 - min10 with no positive check, so it can
            ' differ from the sum of the shown row values: rows of -5 and 12 show only 12, but the
            ' total is 7.
            dgvpreview.Rows.Add("TOTAL:", "", "", "", "", "", "", MinutesToStrDate(min5), MinutesToStrDate(min8), MinutesToStrDate(min9), MinutesToStrDate(min10), MinutesToStrDate(min5 + min8 + min9 - min10))
            For Each cell As DataGridViewCell In dgvpreview.Rows(dgvpreview.Rows.Count - 1).Cells
                cell.Style.Font = New Font(dgvpreview.Font, FontStyle.Bold)
            Next
            dgvpreview.ColumnHeadersHeight = 35
            dgvpreview.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            dgvpreview.Columns(8).Width = 82
            dgvpreview.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            dgvpreview.Columns(9).Width = 110
            dgvpreview.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            dgvpreview.Columns(10).Width = 100
            x = "Ingreso Real"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60

            End If
            x = "Ingreso Contabilizado"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 75

            End If
            x = "Ingreso Horario"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60

            End If
            x = "Salida Real"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60

            End If
            x = "Salida Contabilizado"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 80

            End If
            x = "Salida Horario"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 60

            End If
            x = "Incumplimiento por Falta"
            If dgvpreview.Columns.Contains(x) Then
                dgvpreview.Columns(x).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                dgvpreview.Columns(x).Width = 80
            End If
            If columgreen > 0 Then
                dgvpreview.Rows(dgvpreview.Rows.Count - 1).Cells(columgreen).Style.BackColor = Color.GreenYellow
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the schedule entry for the employee on the f1 day only; f2 is not sent.
    ''' </summary>
    Public Sub ingresohorario()
        llenardatagrid(dgvpreview, creardatatablews("jornada.jor1&val1=" + enrollnumber + "&val2=" + f1.ToString("dd/MM/yyyy") + ""))
        Label2.Visible = False
    End Sub

    ''' <summary>
    ''' Same lookup as ingresohorario, using the second schedule query for the f1 day.
    ''' </summary>
    Public Sub salidahorario()
        llenardatagrid(dgvpreview, creardatatablews("jornada.jor2&val1=" + enrollnumber + "&val2=" + f1.ToString("dd/MM/yyyy") + ""))
        Label2.Visible = False
    End Sub
    ''' <summary>
    ''' Loads the change history for record codreg; index decides which counted column is hidden,
    ''' with 7 hiding the counted exit and 10 the counted entry.
    ''' </summary>
    Public Sub historialMod(index As Int16, codreg As String, fecha As String)
        llenardatagrid(dgvpreview, creardatatablews("asistencia_h.historial1&val1=" + codreg))
        If dgvpreview.Rows.Count > 0 Then
            Label1.Text = "Fecha de marcacion: " + fecha
            If index = 7 Then
                dgvpreview.Columns("Salida Contabilizada").Visible = False
            End If
            If index = 10 Then
                dgvpreview.Columns("Ingreso Contabilizado").Visible = False
            End If
        End If
        Label2.Visible = False
    End Sub

    ''' <summary>
    ''' Export: looks up the employee's name, document and position, checks the bottom row's
    ''' excess-entry minutes against a limit, and saves the grid under ruta with a timestamped name.
    ''' </summary>
    Private Sub btnexport_Click(sender As Object, e As EventArgs) Handles btnexport.Click
        Dim dtinfo As DataTable = creardatatablews("cargos.lstcargoxusuario" + "&val1=" + enrollnumber)
        Dim nombres As String = ""
        Dim nro_doc As String = ""
        Dim cargo As String = ""
        Dim validlimitetard As Boolean = False
        If dtinfo.Rows.Count > 0 Then
            nombres = dtinfo.Rows(0)("nombres")
            nro_doc = dtinfo.Rows(0)("dni")
            cargo = dtinfo.Rows(0)("cargo")

            Dim limnum As Int16 = 0
            Dim minutoingresorreal As String = ""
            ' Reads the bottom row, which in asistencia is the TOTAL row after sorting; this
            ' column must exist in the grid for the read to succeed.
            minutoingresorreal = dgvpreview.Rows(dgvpreview.Rows.Count - 1).Cells("Minutos Excedente Ingreso").Value.ToString
            ' The time text becomes minutes of the day, so "01:30:00" gives "90".
            minutoingresorreal = Convert.ToDateTime(minutoingresorreal).TimeOfDay.TotalMinutes.ToString
            If minutoingresorreal <> "" Then
                ' With the checkbox ticked, the box value is both the comparison limit and the
                ' value sent to the service for storage. Unticked, the limit is 0, so any positive
                ' minute count sets the flag.
                If chk2.Checked Then
                    limnum = Convert.ToInt16(NumericUpDown2.Value)
                    ejecutarcomandows("limitetardanza.updlimtar" + "&val1=" + NumericUpDown2.Value.ToString, "")
                End If

                ' The text is turned into a number by multiplying it by 1, so 90 against a limit
                ' of 60 sets validlimitetard.
                If minutoingresorreal * 1 > limnum Then
                    validlimitetard = True
                End If
            End If
        End If
        ' The file name is ruta plus "\Rep_", the name, an underscore, then year, month, day,
        ' hour, minute and second with no separators; month through second are padded to two
        ' digits. With no employee row the name part is empty and the flag stays false.
        Guardarcomotemp(dgvpreview, ruta + "\Rep_" + nombres + "_" + Now.Year.ToString("00") + Now.Month.ToString("00") + Now.Day.ToString("00") + Now.Hour.ToString("00") + Now.Minute.ToString("00") + Now.Second.ToString("00"), nombres, nro_doc, cargo, validlimitetard)
    End Sub

    ''' <summary>
    ''' Ticking the box loads the stored limit from the first returned row; unticking only disables
    ''' the box.
    ''' </summary>
    Private Sub chk2_CheckedChanged(sender As Object, e As EventArgs) Handles chk2.CheckedChanged
        NumericUpDown2.Enabled = chk2.Checked
        If chk2.Checked Then
            Dim dt As DataTable = creardatatablews("limitetardanza.lstlimite")
            If dt.Rows.Count > 0 Then
                NumericUpDown2.Value = Convert.ToInt16(dt.Rows(0)("limite"))
            End If
        End If
    End Sub

    Private Sub dgvpreview_AutoSizeColumnModeChanged(sender As Object, e As DataGridViewAutoSizeColumnModeEventArgs) Handles dgvpreview.AutoSizeColumnModeChanged

    End Sub

    Private Sub dgvpreview_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvpreview.CellDoubleClick

    End Sub

    ''' <summary>
    ''' The header shows the row's 1-based position, so index 0 shows "1".
    ''' </summary>
    Private Sub SetRowHeaderNumber(ByRef row As DataGridViewRow)
        row.HeaderCell.Value = String.Format("{0}", row.Index + 1)
    End Sub


    ''' <summary>
    ''' Only the first column, when its header reads Fecha in any case, is compared as dates.
    ''' Handled is set for every column, so other columns keep the default result of 0 and their
    ''' cells compare as equal.
    ''' </summary>
    Private Sub dgvpreview_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dgvpreview.SortCompare
        If e.Column.Index = 0 Then
            If dgvpreview.Columns(e.Column.Index).HeaderText.ToUpper = "FECHA" Then
                ' Non-date values map to a fixed far-future date, so "TOTAL:" and empty cells sort
                ' after all real dates in ascending order.
                e.SortResult = Date.Compare(CType(todatenull(e.CellValue1), Date), CType(todatenull(e.CellValue2), Date))
            End If
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Returns the cell value as a Date, or the fixed far-future date for anything IsDate rejects.
    ''' </summary>
    Public Function todatenull(cellvalue As Object) As Object
        If Not IsDate(cellvalue) Then
            Return CType("01/01/2300", Date)
        End If
        If cellvalue = "" Then
            Return CType("01/01/2300", Date)
        End If

        Return CType(cellvalue, Date)
    End Function

    ''' <summary>
    ''' Numbers each newly added row and widens the header area so the numbers fit.
    ''' </summary>
    Private Sub dgvpreview_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvpreview.RowsAdded
        For i As Integer = 0 To e.RowCount - 1
            SetRowHeaderNumber(dgvpreview.Rows(e.RowIndex + i))
        Next
        dgvpreview.RowHeadersWidth = 70
    End Sub

    ''' <summary>
    ''' Renumbers every row after a removal so the header numbers stay consecutive.
    ''' </summary>
    Private Sub dgvpreview_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvpreview.RowsRemoved
        For Each row As DataGridViewRow In dgvpreview.Rows
            SetRowHeaderNumber(row)
        Next
    End Sub

    Private Sub dgvpreview_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvpreview.CellContentClick

    End Sub

End Class
