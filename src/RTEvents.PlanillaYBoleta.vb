' Builds the payroll (planilla) and pay slip (boleta) tables for this form by sending command
' strings to a service layer, using creardatatablews to read tables and ejecutarcomandows to
' write. Before listing, the code writes derived labour-concept amounts for each worker for the
' period: a monthly share of the yearly renta, night-hour pay, family allowance and
' calculartiempoextra. These writes run before the final list query so that query returns rows
' that include them. reporte_de_planilla builds the period dates from the month and year controls
' and the company's closing day, then fills DataGridView1. The worker table dtusugral and the
' combo selections are state shared by several methods.
Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the slip table from "asist.lstbol" once the concept writes have run. When chkhedesc
    ''' is checked, it also adds each slip's extra hours from "horasextrasadd.lstheadd" into fixed
    ''' rows of that slip's block.
    ''' </summary>
    Public Function datatableboleta(ByVal fecha1 As String, ByVal fecha2 As String, ByVal fecha1a As String, ByVal fecha2a As String, ByVal codempresa As String, Optional ByVal enrollnumber As String = "") As DataTable
        'llameme a la busqueda de las horas extras 
        calcularquinta(enrollnumber, codempresa)
        ' With chkhornoc checked, night-hour pay is written. Otherwise the deltrabxconlab command
        ' is sent for concept code 0303, which is the same code calcularhorasnoct writes under.
        If chkhornoc.Checked Then
            calcularhorasnoct(fecha1, fecha2, fecha1a, fecha2a)
        Else
            ejecutarcomandows("trabajadorxconceptoslab.deltrabxconlab&val1=[codusuario.]&val2=[peri1.]&val3=[peri2.]&codreglab=0303", "view")
        End If
        'asignacion familiar 
        calcularasigfam(fecha2, enrollnumber)
        calculartiempoextra(fecha1, fecha2, "")

        Dim cadws As String = "asist.lstbol&fecha1=" & fecha1 & "&fecha2=" & fecha2 & "&fecha1a=" & fecha1a & "&fecha2a=" & fecha2a
        cadws = cadws & "&codempresa=" & codempresa
        ' An empty enrollnumber gives "&errnum=[codusu.]". Otherwise the number follows the prefix
        ' with no closing bracket, so "45" gives "&errnum=[codusu.45". The filters in
        ' datatableplantilla use the same pattern.
        cadws = cadws & "&errnum=[codusu." & IIf(enrollnumber = "", "]", enrollnumber)


        ' Both branches send the same query. Only the checked case changes the rows before
        ' returning them.
        If Not chkhedesc.Checked Then
            Dim dt As DataTable = creardatatablews(cadws)
            Return dt
        End If
        'hora extra
        Dim dte As DataTable = creardatatablews(cadws)

        Dim resto As Integer = 0
        Dim dte2 As DataTable

        Dim precio As Double = 0
        Dim codcontrato As String
        For I As Integer = 0 To dte.Rows.Count - 1 Step 1
            resto = I - Int(I / 26) * 26
            'obtener valor de hora extra
            If resto = 0 Then
                ' Column b at offset +13 is divided by 30 and then by 8 to give an hourly rate,
                ' and a block with an empty value there is skipped. For example, 2400 gives
                ' 2400/30/8 = 10.00. Column b at offset +5 supplies the contract code for the
                ' lookup.
                If dte.Rows(I + 13).Item("b") <> "" Then
                    precio = Convert.ToDouble(Math.Round(dte.Rows(I + 13).Item("b") / 30 / 8, 2))
                    codcontrato = dte.Rows(I + 5).Item("b")

                    dte2 = creardatatablews("horasextrasadd.lstheadd&val1=" & codcontrato)
                    If dte2.Rows.Count > 0 Then
                        ' Only the first returned row is used, and empty hours count as 0. The
                        ' amount is hours × rate × 1.25, rounded to 2 decimals. For example, 8
                        ' hours at 10.00 gives 100.00.
                        Dim contadorvalor1 As Integer = If(dte2.Rows(0)("horas").ToString = "", "0", dte2.Rows(0)("horas").ToString)
                        Dim total As Double = Math.Round(contadorvalor1 * precio * 1.25, 2)
                        If dte2.Rows(0).Item("horas") <> "" Then
                            dte.Rows(I + 5).Item("g") = dte2.Rows(0).Item("horas").ToString
                        End If

                        'resto con la suma de las horas extras 

                        dte.Rows(I + 15).Item("b") += total

                        'calculo para minorar la deduccion sobre horas extras
                        dte.Rows(I + 19).Item("d") = (dte.Rows(I + 19).Item("d") * 1) + total
                        ' The "* 1" turns the cell value into a number before adding, so text
                        ' cells do not get concatenated. The total is added to column d at offsets
                        ' +19, +21 and +23, and offset +15 column b gets it too.
                        dte.Rows(I + 21).Item("d") = (dte.Rows(I + 21).Item("d") * 1) + total
                        dte.Rows(I + 23).Item("d") = (dte.Rows(I + 23).Item("d") * 1) + total
                        ' Once the new d at offset +21 is positive, column f at offsets +17 and
                        ' +21 becomes 13% of it, rounded to a whole number. Row +23 d is then set
                        ' to d minus that f, which replaces the addition made just above. For
                        ' example, d = 1100 gives f = 143 and row +23 d = 957.
                        If dte.Rows(I + 21).Item("d") * 1 > 0 Then
                            dte.Rows(I + 17).Item("f") = Math.Round(dte.Rows(I + 21).Item("d") * 0.13)
                            dte.Rows(I + 21).Item("f") = Math.Round(dte.Rows(I + 21).Item("d") * 0.13)
                        End If
                        ' Column h at offsets +13 and +17 becomes 9% of the updated d, rounded to
                        ' 2 decimals. For example, d = 1100 gives 99.00.
                        If dte.Rows(I + 21).Item("d") * 1 > 0 Then
                            dte.Rows(I + 13).Item("h") = Math.Round(dte.Rows(I + 21).Item("d") * 0.09, 2)
                            dte.Rows(I + 17).Item("h") = Math.Round(dte.Rows(I + 21).Item("d") * 0.09, 2)
                        End If
                        'Asegap
                        dte.Rows(I + 23).Item("d") = dte.Rows(I + 21).Item("d") * 1 - dte.Rows(I + 21).Item("f") * 1
                    End If
                End If
            End If
        Next
        Return dte
    End Function
    Public Function datatableboleta2(ByVal fecha1 As String, ByVal fecha2 As String, ByVal fecha1a As String, ByVal fecha2a As String, ByVal codempresa As String, Optional ByVal enrollnumber As String = "") As DataTable

        Return New DataTable

    End Function
    Function reporte_de_planilla() As Boolean
        'llenar la planilla 
        Dim cadtrabajador As String = ""
        Dim nfil As Integer = 0

        ' The selected company is found in the combo's DataSource, and column 6 of its row holds
        ' the closing day. If no row matches or that value is empty, the function shows a message
        ' and exits, returning False.
        Dim row() As DataRow = cboempresa.DataSource.Select("ID_Empresa ='" & cboempresa.SelectedValue & "'")
        Dim dia As Integer
        If row.Length > 0 Then
            If row(0).ItemArray(6) = "" Then
                MsgBox("No ha establecido una fecha de cierre", MsgBoxStyle.Exclamation, Title)
                Exit Function
            End If
        Else
            MsgBox("No ha establecido una fecha de cierre", MsgBoxStyle.Exclamation, Title)
            Exit Function
        End If
        dia = row(0).ItemArray(6)

        ' With closing day 25, fecha1 is day 01 and fecha2 is day 25 of the chosen month. fecha1a
        ' is day 26 of that month, and fecha2a is its last day, found as the first day of the next
        ' month minus one day. Convert.ToDateTime parses these strings with the current culture,
        ' so the day-first format depends on that culture.
        Dim fecha1 As String = "01/" & (cbomes1.SelectedIndex + 1).ToString("00") & "/" & numanio1.Value.ToString("0000")
        Dim fecha2 As String = Convert.ToDateTime(dia.ToString("00") & "/" & (cbomes1.SelectedIndex + 1).ToString("00") & "/" & numanio1.Value.ToString("0000")).ToString("dd/MM/yyyy")
        Dim fecha1a As String = Convert.ToDateTime(fecha2).AddDays(1).ToString("dd/MM/yyyy")
        Dim fecha2a2 As Date = Convert.ToDateTime(("01/" + (cbomes1.SelectedIndex + 1).ToString("00") & "/" & numanio1.Value.ToString("0000"))).AddMonths(1)
        Dim fecha2a As String = fecha2a2.AddDays(-1).ToString("dd/MM/yyyy")

        ' The worker code is the text before the first "-" in the combo, so "123-Name" gives
        ' "123". It is taken only when the text is longer than 3 characters and is not
        ' "Seleccione". Otherwise it stays empty, and the queries then cover all workers.
        If cbotrabajador.Text <> "Seleccione" And cbotrabajador.Text <> "" Then
            If cbotrabajador.Text.Length > 3 Then
                If cbotrabajador.Text.Contains("-") Then
                    cadtrabajador = Microsoft.VisualBasic.Left(cbotrabajador.Text, InStr(1, cbotrabajador.Text, "-") - 1)
                End If
            End If

        End If
        If cboplanttilla.SelectedIndex = 1 Then
            nfil = llenardatagrid2(Me.DataGridView1, datatableplantilla2(fecha1, fecha2, "", "", cboempresa.SelectedValue.ToString, cadtrabajador))
        Else
            'llamada para el calculo de la asignacion familiar
            'asignacion familiar 
            calcularasigfam(fecha1, cadtrabajador)
            If True Then
                Call calculartiempoextra(fecha1, fecha2, "")
            End If


            ' Family allowance is written for fecha1's month, and extra time is computed, before
            ' the payroll query. This lets the returned rows include those concepts.
            ' datatableboleta passes fecha2 instead, but both dates fall in the same month, so the
            ' same month is written.
            nfil = llenardatagrid2(Me.DataGridView1, datatableplantilla(fecha1, fecha2, fecha1a, fecha2a, cboempresa.SelectedValue.ToString, cadtrabajador))
        End If

        Me.label1.Text = "Total de registros " & nfil

        ' Cells in columns 23 and 25 are drawn blue and underlined, so the grid must have at least
        ' 26 columns whenever any rows exist.
        If Me.DataGridView1.Rows.Count > 0 Then
            Me.DataGridView1.ColumnHeadersHeight = 35
            For Each row2 As DataGridViewRow In Me.DataGridView1.Rows
                row2.Cells(23).Style.ForeColor = Color.Blue
                row2.Cells(23).Style.Font = New Font(DataGridView1.Font, FontStyle.Underline)

                row2.Cells(25).Style.ForeColor = Color.Blue
                row2.Cells(25).Style.Font = New Font(DataGridView1.Font, FontStyle.Underline)
            Next
        End If
        Return True
    End Function
    Public Function datatableplantilla(ByVal fecha1 As String, ByVal fecha2 As String, ByVal fecha1a As String, ByVal fecha2a As String, ByVal codempresa As String, Optional ByVal enrollnumber As String = "") As DataTable
        ' The query always sends the period and company, then adds a join type and a filter for
        ' company, sede and area. A selected value above 0 gives "joininner" with that id. A value
        ' of 0 gives "joinleft" with an empty filter such as "[joinemp.]", and no selection gives
        ' the same left join.
        Dim cadws As String = "asist.plan&f1=" & fecha1 & "&f2=" & fecha2 & "&f1a=" & fecha1a & "&f2a=" & fecha2a & "&codempresa=" & codempresa
        cadws = cadws & "&enrollnum=[pnlenrollnum." & IIf(enrollnumber = "", "]", enrollnumber)

        If cboempresa.SelectedValue IsNot Nothing Then
            cadws = cadws & "&jnemp=[" & IIf(cboempresa.SelectedValue > 0, "joininner", "joinleft")
            cadws = cadws & "&jnwhereemp=[joinemp." & IIf(cboempresa.SelectedValue = 0, "]", cboempresa.SelectedValue.ToString)
        Else
            cadws = cadws & "&jnwhereemp=[joinemp.]&jnemp=[joinleft"
        End If
        If cbosede.SelectedValue IsNot Nothing Then
            cadws = cadws & "&jnsed=[" & IIf(cbosede.SelectedValue > 0, "joininner", "joinleft")
            cadws = cadws & "&jnwheresede=[joinsede." & IIf(cbosede.SelectedValue = 0, "]", cbosede.SelectedValue.ToString)
        Else
            cadws = cadws & "&jnwheresede=[joinsede.]&jnsed=[joinleft"
        End If

        If cboagarea.SelectedValue IsNot Nothing Then
            cadws = cadws & "&jnwherear=[joinarea." & IIf(cboagarea.SelectedValue = 0, "]", cboagarea.SelectedValue.ToString)
            cadws = cadws & "&jnar=[" & IIf(cboagarea.SelectedValue > 0, "joininner", "joinleft")
        Else
            cadws = cadws & "&jnwherear=[joinarea.]&jnar=[joinleft"
        End If


        Dim datos As DataTable = creardatatablews(cadws)


        Dim i, contador, partesueldo, haberdiario As Integer
        partesueldo = 0
        i = 0
        contador = 0
        haberdiario = 0
        If datos.Rows.Count > 0 Then
            'determino el numero de partes 
            partesueldo = datos.Rows(0).Item("Parte_sueldo")
            If partesueldo = 0 Then
                partesueldo = 1
            End If
            For i = 0 To partesueldo - 1 Step 1
                datos.Columns.Add("Parte Sueldo " & (i + 1).ToString).SetOrdinal(6 + i)
            Next

            For i = 0 To datos.Rows.Count - 1 Step 1 'lleno las columnas con sus respectivas partes 
                ' haberdiario is an Integer, so each part is the sueldo divided by the number of
                ' parts, rounded to a whole number. For example, 1500 in 2 parts gives 750 each,
                ' and 1001 in 2 parts gives 500.5, which is stored as 500.
                haberdiario = IIf(datos.Rows(i).Item("sueldo") = 0, 0, datos.Rows(i).Item("sueldo") / partesueldo)
                For contador = 0 To partesueldo - 1 Step 1
                    datos.Rows(i).Item("Parte Sueldo " & (contador + 1).ToString) = haberdiario
                Next
            Next
            datos.Columns.Remove("Parte_sueldo")
        End If
        Return datos

    End Function
    Function datatableplantilla2(ByVal fecha1 As String, ByVal fecha2 As String, ByVal fecha1a As String, ByVal fecha2a As String, ByVal codempresa As String, Optional ByVal enrollnumber As String = "") As DataTable

        Return New DataTable

    End Function
    Function calcularquinta(ByVal enrollnumber As String, ByVal codempresa As String)
        'selecciono la constante de renta y lo divido entre 12 para su rateo o estimación

        Dim codconcepto As String = ""
        Dim renta As Double = 0
        Dim codusuario As String = ""
        Dim finicio, fcese As Date


        ' The function needs concept 0605 and returns False without writing anything when it has
        ' no codconceptolab. For each worker in the company's renta list, the yearly renta divided
        ' by 12 is written once per month, followed by an updrenta call for the whole range.
        Dim dt As DataTable = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0605")
        If dt.Rows.Count > 0 AndAlso IIf(dt.Rows(0).Item("codconceptolab") <> "", True, False) Then
            codconcepto = dt.Rows(0).Item("codconceptolab").ToString
        Else
            Return False
        End If
        dt = creardatatablews("datosrenta5.lstrentaxemp&val1=" & codempresa)
        If dt.Rows.Count > 0 Then
            Dim contador As Int16
            For contador = 0 To dt.Rows.Count - 1
                If dt.Rows(contador).Item("renta") <> "" Then
                    renta = Math.Round(dt.Rows(contador).Item("renta") / 12, 2)
                Else
                    renta = 0
                End If

                finicio = dt.Rows(contador).Item("finicio")
                fcese = dt.Rows(contador).Item("fcese")

                ' The start moves to day 1 of its month, so the loop writes one entry per month up
                ' to and including fcese's month. A start in the middle of one month with a cease
                ' two months later gives three entries. A renta of 6000 gives 500.00 each.
                finicio = New DateTime(finicio.Year, finicio.Month, 1)

                codusuario = dt.Rows(contador).Item("codusuario")
                While finicio <= fcese
                    Dim cadenas As String
                    cadenas = "trabajadorxconceptoslab.addconceptolab&val1=" & codconcepto & "&val2=" & codusuario & "&val3=" & finicio.ToString("dd/MM/yyyy") & "&val4=" & renta.ToString & "&val5=" & 0
                    ejecutarcomandows(cadenas, "view")
                    finicio = finicio.AddMonths(1)
                End While
                ejecutarcomandows("trabajadorxconceptoslab.updrenta&val1=" & renta & "&val2=" & dt.Rows(contador).Item("codusuario").ToString & "&val3=" & dt.Rows(contador).Item("finicio").ToString & "&val4=" & dt.Rows(contador).Item("fcese").ToString & "&val5=" & codconcepto, "view")
            Next
        End If
        Return True
    End Function
    Function calcularhorasnoct(ByVal fecha1 As String, ByVal fecha2 As String, ByVal fecha1a As String, ByVal fecha2a As String)
        Dim dt, dt2 As DataTable
        Dim codusuario As String = ""
        Dim codconcepto As String = ""

        Dim montoh, montoasig, haberbasico As Double
        Dim montomensual As Int16
        Dim valordia As Double
        Dim horno As Integer
        montoh = 0
        montoasig = 0
        haberbasico = 0
        montomensual = 0

        dt = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0201")
        If dt.Rows.Count > 0 Then
            ' The base allowance is concept 0201's porcentaje × 10.25, and it stays 0 when that
            ' concept is missing. It is the same figure calcularasigfam writes.
            montoasig = dt.Rows(0).Item("porcentaje") * 10.25
        End If


        dt = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0303")
        If dt.Rows.Count > 0 AndAlso IIf(dt.Rows(0).Item("codconceptolab") <> "", True, False) Then
            codconcepto = dt.Rows(0).Item("codconceptolab").ToString
        Else
            MsgBox("No se ha definido el concepto de Horas Nocturnas", MsgBoxStyle.Exclamation, Title)
            Return False
        End If
        'CODCONLABORAL: 1.81 OBTENGO LAS HORAS NOCTURNAS
        dt = creardatatablews("asistencia2.lsthornoct&flab1=" & fecha1 & "&flab2=" & fecha2 & "&fpro1=" & fecha1a & "&fpro2=" & fecha2a)

        If dt.Rows.Count > 0 Then
            dt2 = creardatatablews("trabajadorxcontrato.lsttxc&val1=[nullarg.]")
            Dim filtro() As DataRow
            For I As Int16 = 0 To dt.Rows.Count - 1
                codusuario = dt.Rows(I).Item("codusuario")
                haberbasico = 0
                horno = 0
                montomensual = 0
                valordia = 0

                filtro = dt2.Select("codusuario='" & codusuario & "'")

                If filtro.Length > 0 Then
                    ' Contract columns 3, 4 and 5 are read as basic pay, the night-hours flag and
                    ' a monthly count. Workers with no contract row are skipped. The dtusugral
                    ' lookup needs the worker to exist there, otherwise indexing (0) fails.
                    haberbasico = filtro(0).ItemArray(3)
                    horno = filtro(0).ItemArray(4)
                    montomensual = Convert.ToInt16(filtro(0).ItemArray(5))


                    If dtusugral.Select("codusuario='" & codusuario & "'")(0).ItemArray(5) <> "" Then
                        valordia = montoasig * montomensual * 1
                    End If

                    ' Pay is written only when the flag is non-zero and basic pay plus allowance
                    ' is below 1383.75. The rate is basic pay /30 /8 × 0.35, rounded, multiplied
                    ' by night minutes /60, and the sum is capped at 1383.75. For example, 1200
                    ' pay and 600 minutes give 1.75 × 10 = 17.50, with no cap. With 1380 pay, the
                    ' rate is 2.01 and the amount 20.10, which is cut to 3.75.
                    If haberbasico + valordia < 1383.75 And horno <> 0 Then
                        montoh = Math.Round(dt.Rows(I).Item("M_nocturnos") / 60 * (Math.Round(haberbasico / 30 / 8 * 0.35, 2)), 2)
                        If haberbasico + valordia + montoh > 1383.75 Then
                            montoh = 1383.75 - (haberbasico + valordia)
                        End If
                        ' The amount is written under concept 0303, dated the first day of
                        ' fecha2's month.
                        Dim cadenatmp As String = "trabajadorxconceptoslab.addconceptolab&val1=" & codconcepto.ToString & "&val2=" & codusuario & "&val3=" & "01/" & Convert.ToDateTime(fecha2).ToString("MM/yyyy") & "&val4=" & montoh.ToString & "&val5=" & 0
                        'ejecucion 
                        ejecutarcomandows(cadenatmp, "view")
                    End If
                End If
            Next
        End If
        Return True
    End Function
    Function calcularasigfam(ByVal fecha As String, Optional ByVal enrollnumber As String = "")

        Dim dt As DataTable
        Dim codusuario As String = ""
        Dim codconcepto As String = ""
        Dim montomensual As Double = 0
        Dim porcentaje As Double
        'codigresoxassinacion
        dt = creardatatablews("conceptoslab.conlabporcent&codconlab=[codconlab.0201")
        If dt.Rows.Count > 0 AndAlso IIf(dt.Rows(0).Item("codconceptolab") <> "", True, False) Then
            If dt.Rows(0).Item("codconceptolab") <> "" Then codconcepto = dt.Rows(0).Item("codconceptolab").ToString
            If dt.Rows(0).Item("porcentaje") <> "" Then porcentaje = dt.Rows(0).Item("porcentaje")
        Else
            Return False
        End If
        Dim dtfiltro() As DataRow
        ' The LIKE filter with an empty enrollnumber matches every worker. A number also matches
        ' any enrollnumber that contains it, so "12" matches "112".
        dtfiltro = dtusugral.Select("enrollnumber like '%" & enrollnumber & "%'")

        'debo insertar en afpdetalle 
        ejecutarcomandows("afpdetalle.insafpdet3&val1=" & Convert.ToDateTime(fecha).ToString("yyyy") & "&val3=" & 0, "view")
        Dim I As Int32
        For I = 0 To dtfiltro.Length - 1 Step 1
            codusuario = dtfiltro(I).ItemArray(2)
            ejecutarcomandows("trabajadorxconceptoslab.addconceptolab3&val1=" & codusuario, "view")
            ' Only a worker whose column 5 is exactly "1" gets porcentaje × 10.25, rounded to 2
            ' decimals, and every other worker gets 0. For example, a porcentaje of 10 gives
            ' 102.50. An empty porcentaje leaves the amount 0, and each worker gets
            ' addconceptolab3 before the amount is written for the first day of fecha's month.
            If dtfiltro(I).ItemArray(5) <> "" And dtfiltro(I).ItemArray(2) <> "" AndAlso dtfiltro(I).ItemArray(5) = "1" Then
                montomensual = Math.Round((porcentaje * 10.25), 2)
            Else
                montomensual = 0
            End If
            Dim cadenatmp As String = "trabajadorxconceptoslab.addconceptolab&val1=" & codconcepto & "&val2=" & codusuario & "&val3=" & "01/" & Convert.ToDateTime(fecha).ToString("MM/yyyy") & "&val4=" & montomensual.ToString & "&val5=" & porcentaje.ToString
            ejecutarcomandows(cadenatmp, "view")
        Next
        Return True
    End Function
    Private Sub btnapldescuento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnapldescuento.Click
    End Sub
    Private Sub btnlstdescuento_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlstdescuento.Click
        ' The preview form is filled by descuentos before it is shown as a modal dialog, and it is
        ' disposed once the dialog closes.
        Dim preview As New preview
        Call preview.descuentos()
        preview.ShowDialog()
        preview.Dispose()
    End Sub

End Class
