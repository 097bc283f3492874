' Builds attendance and pay-slip reports in DataGridView1 from the filters chosen on the form.
' Each report method turns the date pickers, the worker combo and the company, area and site
' combos into a string of "&key=[value" pairs, hands it to creardatatablews, and loads the
' returned table into the grid with llenardatagrid or llenardatagrid2, writing the returned count
' into label1. After loading, the detail and lateness reports hide the internal columns, add a
' "Sustento" image column, and color rows using the holiday list from "feriados.listfer".
' Boleta_de_pago works out the month's date bounds from the selected company's closing day, then
' either shows pay-slip rows in the grid or saves them to an Excel file. Every method overwrites
' the same DataGridView1 and label1.
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.OleDb


Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

#Region "Reportes"
    Public Sub Registrodia(ByVal extracols As String)

        ' Runs before the query string is built, and gets both picker values even when chkrangos
        ' is off.
        agregarfechadias(DateTimePicker3.Value, DateTimePicker2.Value)

        Dim sql As String = "asist.detail"
        ' When chkrangos is checked, both dates are sent as a range under dfec1 and dfec2.
        ' Otherwise only DateTimePicker3 is sent, under dfec, and fec2 carries a bare "[dfec]"
        ' marker. Dates go out as dd/MM/yyyy.
        If chkrangos.Checked Then
            sql &= "&fec1=[dfec1." & Format(DateTimePicker3.Value, "dd/MM/yyyy")
            sql &= "&fec2=[dfec2." & Format(DateTimePicker2.Value, "dd/MM/yyyy")
        Else
            sql &= "&fec1=[dfec." & Format(DateTimePicker3.Value, "dd/MM/yyyy")
            sql &= "&fec2=[dfec]"
        End If


        ' The worker code is the text before the first hyphen, so "123-Name" gives "123". Text
        ' without a hyphen sends an empty codusu2 filter.
        If cbotrabajador.Text <> "" AndAlso cbotrabajador.Text <> "" AndAlso cbotrabajador.Text.Contains("-") Then
            sql &= "&usu=[codusu2." & Microsoft.VisualBasic.Left(cbotrabajador.Text, InStr(1, cbotrabajador.Text, "-") - 1)
        Else
            sql &= "&usu=[codusu2.]"
        End If

        ' Company, area and site follow the same pattern. A value of 0 sends an empty filter ("]")
        ' with joinleft, and a positive value sends the id with joininner. When nothing is
        ' selected, the pair sent is the same as for 0.
        If cboempresa.SelectedValue IsNot Nothing Then
            sql &= "&jnwhereemp=[joinemp." & IIf(cboempresa.SelectedValue = 0, "]", cboempresa.SelectedValue.ToString)
            sql &= "&jnemp=[" & IIf(cboempresa.SelectedValue > 0, "joininner", "joinleft")
        Else
            sql &= "&jnwhereemp=[joinemp.]"
            sql &= "&jnemp=[joinleft"
        End If
        If cboagarea.SelectedValue IsNot Nothing Then
            sql &= "&jnwherear=[joinarea." & IIf(cboagarea.SelectedValue = 0, "]", cboagarea.SelectedValue.ToString)
            sql &= "&jnar=[" & IIf(cboagarea.SelectedValue > 0, "joininner", "joinleft")
        Else
            sql &= "&jnwherear=[joinarea.]"
            sql &= "&jnar=[joinleft"
        End If
        If cbosede.SelectedValue IsNot Nothing Then
            sql &= "&jnwheresede=[joinsede." & IIf(cbosede.SelectedValue = 0, "]", cbosede.SelectedValue.ToString)
            sql &= "&jnsed=[" & IIf(cbosede.SelectedValue > 0, "joininner", "joinleft")
        Else
            sql &= "&jnwheresede=[joinsede.]"
            sql &= "&jnsed=[joinleft"
        End If
        ' The caller's extra columns go after every filter pair.
        sql &= extracols
        Dim resul As Integer

        ' The count returned by llenardatagrid2 is what label1 reports.
        resul = llenardatagrid2(DataGridView1, creardatatablews(sql))
        label1.Text = "Total de registros " & resul

        If DataGridView1.Rows.Count > 0 Then
            If DataGridView1.Columns.Contains("codregistro") Then
                DataGridView1.Columns("codregistro").Visible = False
            End If
            If DataGridView1.Columns.Contains("archivo") Then
                DataGridView1.Columns("archivo").Visible = False
            End If
            ' The image column is added after the data is bound, and the loop below looks it up by
            ' the name "img".
            Dim colboton As New DataGridViewImageColumn()
            Dim icono1 As Image

            ' The icon is loaded only if img\doc.png exists under the application folder.
            If File.Exists(IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "img", "doc.png")) Then
                icono1 = Image.FromFile(IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "img", "doc.png"))
            End If

            DataGridView1.Columns.Add(colboton)
            colboton.HeaderText = "Sustento"
            colboton.Name = "img"
            Dim tablafer As DataTable
            tablafer = creardatatablews("feriados.listfer")

            For Each row As DataGridViewRow In DataGridView1.Rows
                ' A row shows the document icon only when archivo has a value other than "0".
                If (row.Cells("archivo").Value IsNot Nothing) AndAlso Not (row.Cells("archivo").Value = "0") Then
                    row.Cells("img").Value = icono1
                End If
                If row.Cells("Salida Horario").Value IsNot Nothing Then
                    If row.Cells("Salida Horario").Value.ToString = "Descanso" Then
                        ' Row backgrounds are set in order. "Descanso" rows turn yellow first, and
                        ' a non-empty Autorizado then replaces that with light blue, because the
                        ' later assignment wins.
                        row.DefaultCellStyle.BackColor = Color.FromArgb(245, 235, 140)
                    End If
                End If
                If row.Cells("Autorizado").Value <> "" Then
                    row.DefaultCellStyle.BackColor = Color.FromArgb(100, 227, 254)
                End If

                If tablafer.Rows.Count > 0 Then
                    ' Holiday rows are found by matching the grid's fecha value, as text, against
                    ' the holiday table's fecha2 column, so the two formats must match exactly. A
                    ' match turns the text of every cell in the row red, whatever the background.
                    If tablafer.Select("fecha2='" & row.Cells("fecha").Value & "'").Length > 0 Then
                        For Each cl As DataGridViewCell In row.Cells
                            cl.Style.ForeColor = Color.Red
                        Next

                    End If

                End If

            Next

        End If

    End Sub
    Public Sub Registrototalizado(ByVal extracols As String)
        agregarfechadias(DateTimePicker3.Value, DateTimePicker2.Value)
        ' This query sends dates as yyyy/MM/dd under f1 and f2, unlike the dd/MM/yyyy dfec markers
        ' used by the other reports.
        Dim sql As String = "asist.rpasist&f1=" & Format(DateTimePicker3.Value, "yyyy/MM/dd") & "&f2=" & Format(DateTimePicker2.Value, "yyyy/MM/dd")
        sql &= extracols
        Dim resul As Integer
        Dim fer1 As String = ""
        Dim fer2 As String = ""
        Dim fer3 As String = ""
        ' Called with both dates as dd/MM/yyyy and an empty third argument before the query runs.
        calculartiempoextra(Format(DateTimePicker3.Value, "dd/MM/yyyy"), Format(DateTimePicker2.Value, "dd/MM/yyyy"), "")

        ' With no worker chosen, "codusu.1" is sent.
        If cbotrabajador.Text <> "Seleccione" AndAlso cbotrabajador.Text <> "" AndAlso cbotrabajador.Text.Contains("-") Then
            sql &= "&usu=[codusu." & Microsoft.VisualBasic.Left(cbotrabajador.Text, InStr(1, cbotrabajador.Text, "-") - 1)
        Else
            sql &= "&usu=[codusu.1]"
        End If
        ' The same join keys as in Registrodia are sent, but company, site and area come in a
        ' different order, and each pair is written in the reverse order.
        If cboempresa.SelectedValue IsNot Nothing Then
            sql &= "&jnemp=[" & IIf(cboempresa.SelectedValue > 0, "joininner", "joinleft")
            sql &= "&jnwhereemp=[joinemp." & IIf(cboempresa.SelectedValue = 0, "]", cboempresa.SelectedValue.ToString)
        Else
            sql &= "&jnemp=[joinleft&jnwhereemp=[joinemp.]"
        End If
        If cbosede.SelectedValue IsNot Nothing Then
            sql &= "&jnsed=[" & IIf(cbosede.SelectedValue > 0, "joininner", "joinleft")
            sql &= "&jnwheresede=[joinsede." & IIf(cbosede.SelectedValue = 0, "]", cbosede.SelectedValue.ToString)

        Else

            sql &= "&jnsed=[joinleft&jnwheresede=[joinsede.]"

        End If
        If cboagarea.SelectedValue IsNot Nothing Then
            sql &= "&jnar=[" & IIf(cboagarea.SelectedValue > 0, "joininner", "joinleft")
            sql &= "&jnwherear=[joinarea." & IIf(cboagarea.SelectedValue = 0, "]", cboagarea.SelectedValue.ToString)

        Else
            sql &= "&jnar=[joinleft&jnwherear=[joinarea.]"
        End If

        resul = llenardatagrid2(DataGridView1, creardatatablews(sql))
        label1.Text = "Total de registros " & resul
        If DataGridView1.Rows.Count > 0 Then

            ' Every cell from the fourth column (index 3) onward is drawn blue and underlined. The
            ' first three columns keep the default style.
            For Each row As DataGridViewRow In DataGridView1.Rows

                Dim i As Short
                For i = 3 To DataGridView1.Columns.Count - 1
                    row.Cells(i).Style.ForeColor = Color.Blue
                    row.Cells(i).Style.Font = New Font(DataGridView1.Font, FontStyle.Underline)
                Next

            Next
        End If


    End Sub
#End Region
    Public Sub Tardanza(ByVal extracols As String)
        Dim resul As Integer
        ' The string starts empty, and the "asist.tard" prefix is added at the call that loads the
        ' grid.
        Dim sql As String = ""

        If chkrangos.Checked Then
            sql &= "&fec1=[dfec1." & Format(DateTimePicker3.Value, "dd/MM/yyyy")
            sql &= "&fec2=[dfec2." & Format(DateTimePicker2.Value, "dd/MM/yyyy")
        Else
            sql &= "&fec1=[dfec." & Format(DateTimePicker3.Value, "dd/MM/yyyy")
            sql &= "&fec2=[dfec]"
        End If
        If cbotrabajador.Text <> "Seleccione" AndAlso cbotrabajador.Text <> "" AndAlso cbotrabajador.Text.Contains("-") Then
            sql &= "&usu=[codusu2." & Microsoft.VisualBasic.Left(cbotrabajador.Text, InStr(1, cbotrabajador.Text, "-") - 1)
        Else
            ' With no worker chosen, "codusu2.1" is sent.
            sql &= "&usu=[codusu2.1]"
        End If
        If cboempresa.SelectedValue IsNot Nothing Then
            sql &= "&jnemp=[" & IIf(cboempresa.SelectedValue > 0, "joininner", "joinleft")
            sql &= "&jnwhereemp=[joinemp." & IIf(cboempresa.SelectedValue = 0, "]", cboempresa.SelectedValue.ToString)
        Else
            sql &= "&jnemp=[joinleft&jnwhereemp=[joinemp.]"
        End If
        If cbosede.SelectedValue IsNot Nothing Then
            sql &= "&jnsed=[" & IIf(cbosede.SelectedValue > 0, "joininner", "joinleft")
            sql &= "&jnwheresede=[joinsede." & IIf(cbosede.SelectedValue = 0, "]", cbosede.SelectedValue.ToString)

        Else

            sql &= "&jnsed=[joinleft&jnwheresede=[joinsede.]"

        End If
        If cboagarea.SelectedValue IsNot Nothing Then
            sql &= "&jnar=[" & IIf(cboagarea.SelectedValue > 0, "joininner", "joinleft")
            sql &= "&jnwherear=[joinarea." & IIf(cboagarea.SelectedValue = 0, "]", cboagarea.SelectedValue.ToString)

        Else
            sql &= "&jnar=[joinleft&jnwherear=[joinarea.]"
        End If
        ' The old DataSource is detached before the new table is loaded.
        DataGridView1.DataSource = Nothing

        resul = llenardatagrid(DataGridView1, creardatatablews("asist.tard" & sql))

        label1.Text = "Total de registros " & resul
        If DataGridView1.RowCount > 0 And resul > 0 Then
            ' The styling below runs only when both the grid and the returned count show rows.
            DataGridView1.ColumnHeadersHeight = 35
            If DataGridView1.Columns.Contains("codregistro") Then
                DataGridView1.Columns("codregistro").Visible = False
            End If
            If DataGridView1.Columns.Contains("archivo") Then
                DataGridView1.Columns("archivo").Visible = False
            End If
            ' The image column, holiday coloring and icons all run only when no "img" column
            ' exists yet.
            If Not DataGridView1.Columns.Contains("img") Then
                Dim colboton As New DataGridViewImageColumn()
                Dim icono1 As Image

                ' Here doc.png becomes the column's default image, so every row shows it. icono1
                ' is then reloaded with none.png, which is placed only on rows whose archivo is
                ' "0". This is the reverse of Registrodia, which adds an icon only to rows that
                ' have a file.
                icono1 = Image.FromFile(IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "img", "doc.png"))
                colboton.Image = icono1
                DataGridView1.Columns.Add(colboton)
                colboton.HeaderText = "Sustento"
                colboton.Name = "img"
                icono1 = Image.FromFile(IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "img", "none.png"))
                Dim tablafer As DataTable
                tablafer = creardatatablews("feriados.listfer")
                ' Both the holiday coloring and the icon step depend on the "archivo" column being
                ' present.
                If DataGridView1.Columns.Contains("archivo") Then
                    For Each row As DataGridViewRow In DataGridView1.Rows
                        If tablafer.Rows.Count > 0 Then
                            If tablafer.Select("fecha2='" & row.Cells("fecha").Value & "'").Length > 0 Then
                                For Each cl As DataGridViewCell In row.Cells
                                    cl.Style.ForeColor = Color.Red
                                Next
                            End If
                        End If
                        If row.Cells("archivo").Value IsNot Nothing Then
                            If row.Cells("archivo").Value = "0" Then
                                row.Cells("img").Value = icono1
                            End If
                        End If
                    Next
                End If
            End If
        End If
        ' An empty result replaces the whole grid with one "Observaciones" column holding a single
        ' message row, stretched to fill the width.
        If resul = 0 Then
            DataGridView1.Rows.Clear()
            DataGridView1.Columns.Clear()
            DataGridView1.Columns.Add("Observaciones", "Observaciones")
            DataGridView1.Rows.Add("No hay registros de incumplimiento de jornada en la(s) fechas seleccionada(s)")
            DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        End If
    End Sub

    ''' <summary>
    ''' modo 0 shows the pay slip in the grid, and modo 1 writes it to rutaboleta. For any other
    ''' value, only label1 is cleared.
    ''' </summary>
    Public Sub Boleta_de_pago(ByVal rutaboleta As String, Optional ByVal modo As Integer = 0)
        Dim codtrab As String = ""

        ' The company combo's DataSource is searched for the selected ID_Empresa. The closing day
        ' is read from the seventh field (index 6). A missing row or an empty value shows a
        ' warning and leaves the method.
        Dim cierres = cboempresa.DataSource

        Dim fila() As DataRow = cierres.Select("ID_Empresa ='" & cboempresa.SelectedValue & "'")
        Dim diacierre As Integer
        If fila.Length > 0 Then
            If fila(0).ItemArray(6) = "" Then
                MsgBox("No ha establecido una fecha de cierre", MsgBoxStyle.Exclamation, Title)
                Exit Sub
            Else
                diacierre = fila(0).ItemArray(6)

            End If

        Else
            MsgBox("No ha establecido una fecha de cierre", MsgBoxStyle.Exclamation, Title)

            Exit Sub

        End If
        ' fec1 is the first day of the chosen month. cbomes1 is zero-based, so index 0 gives "01".
        Dim fec1 As String = "01/" & (cbomes1.SelectedIndex + 1).ToString("00") & "/" & numanio1.Value.ToString("0000")
        Dim fec2 As String
        ' fec2 is the closing day in the chosen month, and fec20 is the day after it. For example,
        ' closing day 25 gives days 25 and 26. Convert.ToDateTime parses with the current culture,
        ' so it must read day first. A closing day past the month's end fails to convert.
        fec2 = (Convert.ToDateTime((diacierre.ToString("00") & "/" & (cbomes1.SelectedIndex + 1).ToString("00") & "/" & numanio1.Value.ToString("0000")))).ToString("dd/MM/yyyy")
        Dim fec20 As String
        fec20 = Convert.ToDateTime(fec2).AddDays(1).ToString("dd/MM/yyyy")
        Dim fec30 As String
        ' fec30 is the month's last day, worked out as the first day plus one month minus one day.
        ' For month index 1 in a leap year, this gives day 29.
        fec30 = (Convert.ToDateTime(("01/" & (cbomes1.SelectedIndex + 1).ToString("00") & "/" & numanio1.Value.ToString("0000")))).AddMonths(1).AddDays(-1).ToString("dd/MM/yyyy")

        ' codtrab is set only when the worker text is longer than three characters and contains a
        ' hyphen. Otherwise an empty code is passed.
        If Not (cbotrabajador.Text = "Seleccione") And Not (cbotrabajador.Text = "") Then
            If cbotrabajador.Text.Length > 3 Then
                If cbotrabajador.Text.Contains("-") Then
                    codtrab = Microsoft.VisualBasic.Left(cbotrabajador.Text, InStr(1, cbotrabajador.Text, "-") - 1)
                End If
            End If
        End If
        If modo = 0 Then
            ' cboplanttilla index 1 selects datatableboleta2, and any other index selects
            ' datatableboleta. Both receive the same four dates, the company id and the worker
            ' code.
            If cboplanttilla.SelectedIndex = 1 Then
                llenardatagrid2(DataGridView1, datatableboleta2(fec1, fec2, fec20, fec30, cboempresa.SelectedValue.ToString, codtrab))
                If DataGridView1.ColumnCount > 1 Then
                    If DataGridView1.Columns.Contains("idlineaboleta") Then
                        DataGridView1.Columns("idlineaboleta").Visible = False
                    End If
                End If
            Else
                llenardatagrid2(DataGridView1, datatableboleta(fec1, fec2, fec20, fec30, cboempresa.SelectedValue.ToString, codtrab))
                If DataGridView1.ColumnCount > 1 Then
                    If DataGridView1.Columns.Contains("idlineaboleta") Then
                        DataGridView1.Columns("idlineaboleta").Visible = False
                    End If
                End If
            End If

        Else
            If modo = 1 Then
                Dim logo As String = ""
                Try
                    ' The logo is looked up by the company's display text. Any failure, including
                    ' an empty result, leaves logo empty.
                    logo = creardatatablews("empresas.lstemp3&val1=" & cboempresa.Text).Rows(0)("logo").ToString
                Catch ex As Exception
                End Try
                If cboplanttilla.SelectedIndex = 1 Then
                    ' With template index 1 an empty logo is passed. Only the other template gets
                    ' the company logo.
                    Guardardatatablexls(datatableboleta2(fec1, fec2, fec20, fec30, cboempresa.SelectedValue.ToString, codtrab), rutaboleta, "")
                Else

                    Guardardatatablexls(datatableboleta(fec1, fec2, fec20, fec30, cboempresa.SelectedValue.ToString, codtrab), rutaboleta, logo)
                End If
            End If
        End If
        ' label1 is cleared on every path that gets past the closing-day check.
        label1.Text = ""

    End Sub


End Class
