' Loads attendance spreadsheets into DataGridView1, checks each row and sends each valid time mark
' to the web service, and provides a date-editing grid column. rdbhextras_Click clears the grid
' and fills it through Cargar, or opens cargararchivoexcel for the other format.
' importar_horasextras then checks the grid by column name and by column position, asks
' creardatatablews whether each mark already exists, and posts new marks with ejecutarcomandows.
' Results are reported in the grid itself, through row colours and text added to an Observaciones
' column. The remaining handlers manage the tolerance range, the bulk check list, tooltips and
' copying jornadas. CalendarColumn and CalendarCell give the grid a column whose values are
' DateTime and shown as dd/MM/yyyy.
Imports System
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Office.Interop

Partial Public Class RTEvents
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns at the first required column that is missing, so the user sees only one missing name
    ''' per attempt and nothing is sent until every column is present.
    ''' </summary>
    Sub importar_horasextras()
        If Not DataGridView1.Columns.Contains("Lector") Then
            MsgBox("El formato no contiene la columna Lector", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("Trabajador") Then
            MsgBox("El formato no contiene la columna Trabajador", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("Id Trabajador") Then
            MsgBox("El formato no contiene la columna Id Trabajador", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("Fecha") Then
            MsgBox("El formato no contiene la columna Fecha", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("Ingreso1") Then
            MsgBox("El formato no contiene la columna Ingreso1", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("Inicio Refrigerio1") Then
            MsgBox("El formato no contiene la columna Inicio Refrigerio1", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("Fin Refrigerio1") Then
            MsgBox("El formato no contiene la columna Fin Refrigerio1", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("Salida1") Then
            MsgBox("El formato no contiene la columna Salida1", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("Ingreso2") Then
            MsgBox("El formato no contiene la columna Ingreso2", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("Inicio Refrigerio2") Then
            MsgBox("El formato no contiene la columna Inicio Refrigerio2", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("Fin Refrigerio2") Then
            MsgBox("El formato no contiene la columna Fin Refrigerio2", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("Salida2") Then
            MsgBox("El formato no contiene la columna Salida2", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        ' Only the first row's Fecha is checked here; every row's date is checked again inside the
        ' loop.
        If Convert.ToString(DataGridView1.Rows(0).Cells("Fecha").Value) = "" Then
            MsgBox("El archivo no contiene Fechas", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        ' The column is created before any row is checked, so the later &= appends always have a
        ' cell to write to. Because it is added after loading, it becomes the last column, which
        ' the position-based loop below stops short of.
        If Not DataGridView1.Columns.Contains("Observaciones") Then
            DataGridView1.Columns.Add("Observaciones", "Observaciones")
        End If
        Dim r As Integer = 0
        If MsgBox("¿Confirma que desea cargar el archivo a la base de datos?", MsgBoxStyle.YesNo, "Cargar datos") = MsgBoxResult.Yes Then
            Dim lectorstr, enrrnumstr, ressultado, registrostr, trabajadorstr As String
            Dim fecha As DateTime
            For r = 0 To DataGridView1.RowCount - 1
                ' These checks are chained with ElseIf, so a row with no Lector, no Trabajador or
                ' a bad Fecha gets one red note and is skipped completely; none of its times are
                ' sent.
                If (DataGridView1.Rows(r).Cells("Lector").Value Is Nothing) OrElse (DataGridView1.Rows(r).Cells("Lector").Value.ToString = "") Then
                    DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(231, 76, 60)
                    DataGridView1.Rows(r).Cells("Observaciones").Value &= "No se ha ingresado lector"
                ElseIf (DataGridView1.Rows(r).Cells("Trabajador").Value Is Nothing) OrElse (DataGridView1.Rows(r).Cells("Trabajador").Value.ToString = "") Then
                    DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(231, 76, 60)
                    DataGridView1.Rows(r).Cells("Observaciones").Value &= "No se ha ingresado trabajador "
                ElseIf Not IsDate(DataGridView1.Rows(r).Cells("Fecha").Value) Then
                    DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(231, 76, 60)
                    DataGridView1.Rows(r).Cells("Observaciones").Value &= "Fecha incorrecta"

                Else
                    'comprobando el formato de las horas
                    If Not IsDate(DataGridView1.Rows(r).Cells("Ingreso2").Value) Then
                        ' Each failed time check paints the whole row orange and appends a note,
                        ' but the row is not skipped, so its valid times are still imported below.
                        ' Notes are appended with no separator between them.
                        DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(248, 146, 0)
                        DataGridView1.Rows(r).Cells("Observaciones").Value &= "Ingreso2: Fecha/Hora incorrecto"
                    End If
                    If Not IsDate(DataGridView1.Rows(r).Cells("Inicio Refrigerio2").Value) Then
                        DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(248, 146, 0)
                        DataGridView1.Rows(r).Cells("Observaciones").Value &= "Inicio Refrigerio2: Fecha/Hora incorrecto"
                    End If
                    If Not IsDate(DataGridView1.Rows(r).Cells("Fin Refrigerio2").Value) Then
                        DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(248, 146, 0)
                        DataGridView1.Rows(r).Cells("Observaciones").Value &= "Fin Refrigerio2: Fecha/Hora incorrecto"
                    End If
                    If Not IsDate(DataGridView1.Rows(r).Cells("Salida2").Value) Then
                        DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(248, 146, 0)
                        DataGridView1.Rows(r).Cells("Observaciones").Value &= "Salida2: Fecha/Hora incorrecto"
                    End If
                    If Not IsDate(DataGridView1.Rows(r).Cells("Ingreso1").Value) Then
                        DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(248, 146, 0)
                        DataGridView1.Rows(r).Cells("Observaciones").Value &= "Ingreso1: Fecha/Hora incorrecto"
                    End If
                    If Not IsDate(DataGridView1.Rows(r).Cells("Inicio Refrigerio1").Value) Then
                        DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(248, 146, 0)
                        DataGridView1.Rows(r).Cells("Observaciones").Value &= "Inicio Refrigerio1: Fecha/Hora incorrecto"
                    End If
                    If Not IsDate(DataGridView1.Rows(r).Cells("Fin Refrigerio1").Value) Then
                        DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(248, 146, 0)
                        DataGridView1.Rows(r).Cells("Observaciones").Value &= "Fin Refrigerio1: Fecha/Hora incorrecto"
                    End If
                    If Not IsDate(DataGridView1.Rows(r).Cells("Salida1").Value) Then
                        DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(248, 146, 0)
                        DataGridView1.Rows(r).Cells("Observaciones").Value &= "Salida1: Fecha/Hora incorrecto"
                    End If


                    ' Convert.ToString turns a Nothing cell into an empty string, so a blank Id
                    ' Trabajador is sent as an empty value rather than raising an error.
                    lectorstr = Convert.ToString(DataGridView1.Rows(r).Cells("Lector").Value)
                    enrrnumstr = Convert.ToString(DataGridView1.Rows(r).Cells("Id Trabajador").Value)
                    trabajadorstr = Convert.ToString(DataGridView1.Rows(r).Cells("Trabajador").Value)
                    ' The IsDate check above guarantees this conversion succeeds.
                    fecha = Convert.ToDateTime(DataGridView1.Rows(r).Cells("Fecha").Value)
                    Dim c As Integer = 0
                    ' Walks the columns by position, from index 4 through the next-to-last column,
                    ' so it depends on the grid's column order and not on names. A cell that is
                    ' not a date only turns that single cell red and is not sent.
                    For c = 4 To DataGridView1.ColumnCount - 2
                        Dim fechahora As DateTime
                        If Not IsDate(DataGridView1.Rows(r).Cells(c).Value) Then
                            DataGridView1.Rows(r).Cells(c).Style.BackColor = Color.Red
                        Else
                            fechahora = Convert.ToDateTime(DataGridView1.Rows(r).Cells(c).Value)
                            ' Joins the day, month and year of Fecha with the time of the cell,
                            ' with no zero padding. For example, day 5, month 3 and a mark at
                            ' 08:07:00 give "5/3/<year> 8:7:0". This same string is used both for
                            ' the duplicate lookup and for the insert.
                            registrostr = fecha.Day.ToString & "/" & fecha.Month.ToString & "/" & fecha.Year.ToString & " " & fechahora.Hour & ":" & fechahora.Minute.ToString & ":" & fechahora.Second.ToString()
                            ' The service is asked for existing records with this worker id and
                            ' timestamp, and zero rows means the mark is new. Every value is
                            ' passed through Uri.EscapeDataString so that spaces, slashes and
                            ' colons survive inside the query string.
                            If creardatatablews("asistencia.codreg&enrrnum=" & Uri.EscapeDataString(enrrnumstr) & "&reg=" & Uri.EscapeDataString(registrostr)).Rows.Count = 0 Then
                                'esta lista para ser insertada
                                ressultado = "asistencia.addreg&codm=" & Uri.EscapeDataString(lectorstr) & "&enrnum=" & Uri.EscapeDataString(enrrnumstr) & "&nom=" & Uri.EscapeDataString(trabajadorstr) & "&reg=" & Uri.EscapeDataString(registrostr)
                                ' Each time column of the row overwrites the row colour, so the
                                ' final colour comes from the last column processed. Observaciones
                                ' collects one note per column.
                                If ejecutarcomandows(ressultado, "view") Then
                                    DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(1, 227, 254)
                                    DataGridView1.Rows(r).Cells("Observaciones").Value &= "Importacion exitosa"
                                Else
                                    DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(231, 76, 60)
                                    DataGridView1.Rows(r).Cells("Observaciones").Value &= "No se pudo insertar el registro error BD"
                                End If
                            Else
                                ' A mark the service already holds is reported as a repeat and is
                                ' not sent again.
                                DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.FromArgb(231, 76, 60)
                                DataGridView1.Rows(r).Cells("Observaciones").Value &= "Registro repetido"
                            End If
                        End If
                    Next
                End If
            Next

        End If
    End Sub
    ''' <summary>
    ''' Handles a grid laid out as a matrix. Row 0 holds a worker name in each column from index 1,
    ''' column 0 holds dates, and the cells hold ranges in the form "HH:mm - HH:mm".
    ''' </summary>
    Sub importar_formatoLima()


        If Not DataGridView1.Columns.Contains("Observaciones") Then
            DataGridView1.Columns.Add("Observaciones", "Observaciones")
        End If

        ' Goes backwards so that RemoveAt does not shift rows that have not been visited yet.
        For i As Integer = DataGridView1.Rows.Count - 1 To 0 Step -1
            Dim Vacio As Boolean = True
            For Each cell As DataGridViewCell In DataGridView1.Rows(i).Cells
                ' A cell counts as filled only if it is not Nothing, not DBNull, and not blank
                ' after Trim.
                If (Not cell.Value Is Nothing) AndAlso (Not IsDBNull(cell.Value)) AndAlso (Not cell.Value.ToString.Trim = "") Then
                    Vacio = False
                    Exit For
                End If
            Next
            If Vacio Then DataGridView1.Rows.RemoveAt(i)
        Next
        Dim FechaBase As DateTime
        Dim diadelaSemana() As String
        ' The base date is read from row 1, because row 0 is the row of names.
        If IsDate(DataGridView1.Rows(1).Cells(0).Value.ToString()) Then
            FechaBase = Convert.ToDateTime(DataGridView1.Rows(1).Cells(0).Value.ToString())
        Else
            MsgBox("")
            Exit Sub
        End If
        Dim q2, q3 As String
        q2 = ""
        q3 = ""
        ' The header text is stripped of line breaks, trimmed and upper-cased, and single quotes
        ' are doubled so that the text can sit inside a DataTable.Select string literal.
        For column As Integer = 1 To DataGridView1.Columns.Count - 1
            q3 = DataGridView1.Rows(0).Cells(column).Value.ToString
            q3 = q3.Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbLf, "").Trim.ToUpper.Replace("'", "''")
            q2 = ""
            ' Requires every word of the name to appear in nombre. For example, "FIRST LAST" gives
            ' "nombre like '%FIRST%' AND nombre like '%LAST%'". A one-word header leaves q2 empty,
            ' and Select with an empty filter returns every row, so it matches only when dtusugral
            ' has a single row.
            If q3.Contains(" ") Then
                diadelaSemana = q3.Split(" ".ToCharArray(), StringSplitOptions.None)
                For o As Int16 = 0 To diadelaSemana.Length - 1
                    If q2.Length < 1 Then
                        q2 = "nombre like '%" & diadelaSemana(o) & "%'"
                    Else
                        q2 = q2 & " AND nombre like '%" & diadelaSemana(o) & "%'"
                    End If
                Next
            End If
            Dim valida As Boolean = False
            Dim lectorstr, enrrnumstr As String
            ' Only one matching user is accepted. From that row, ItemArray(2) gives the worker id
            ' and ItemArray(1) gives the lector.
            Dim miArreglo() As DataRow = dtusugral.Select(q2)
            If miArreglo.Length = 1 Then
                enrrnumstr = miArreglo(0).ItemArray(2)
                lectorstr = miArreglo(0).ItemArray(1)
                For row As Integer = 0 To DataGridView1.Rows.Count - 1
                    ' Contains("-") ensures Split yields at least two parts, so hor(1) exists.
                    ' Each side is cleared of line breaks before it is converted to DateTime.
                    If DataGridView1.Rows(row).Cells(column).Value.ToString.Contains("-") Then
                        Dim hor() As String
                        Dim d As String
                        Dim loghr, logfecha As String
                        d = " "
                        hor = DataGridView1.Rows(row).Cells(column).Value.ToString.Split("-".ToCharArray(), StringSplitOptions.None)
                        If hor(0).Trim <> "" And hor(1).Trim <> "" Then
                            loghr = Convert.ToDateTime(hor(0).Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbLf, "").Trim)
                            logfecha = Convert.ToDateTime(hor(1).Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbLf, "").Trim)
                        Else
                            ' Every note in this method is written to row 0 and replaces the text
                            ' already there, so only the latest note remains visible.
                            DataGridView1.Rows(0).Cells("Observaciones").Value = "No se puede encontrar los 2 horarios"
                        End If
                    Else
                        DataGridView1.Rows(0).Cells("Observaciones").Value = "No se encuentra el formato para las 2 horas: (HH:mm - HH:mm)"
                    End If

                Next


            ElseIf miArreglo.Length = 0 Then
                ' The name matched no user, so this column's cells are not read.
                DataGridView1.Rows(0).Cells("Observaciones").Value = "Nombre no encontrado"
            Else
                DataGridView1.Rows(0).Cells("Observaciones").Value = "Hay demasiadas coincidencias del Nombre"
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shared by three radio buttons, and it always starts from an empty, unbound grid. The
    ''' rdbformatoLyz choice hands off to the cargararchivoexcel form; the other two choices pick an
    ''' .xls file and load its "Hoja1" sheet.
    ''' </summary>
    Private Sub rdbhextras_Click(sender As Object, e As EventArgs) Handles rdbasist.Click, rdbhextras.Click, rdbformatoLyz.Click
        DataGridView1.DataSource = Nothing
        DataGridView1.Columns.Clear()
        DataGridView1.Rows.Clear()
        OpenFileDialog1.Filter = "user(*.xls)|*.xls"
        OpenFileDialog1.FileName = "1_StandardReport.xls"
        If rdbformatoLyz.Checked Then
            DataGridView1.DataSource = Nothing
            DataGridView1.Columns.Clear()
            DataGridView1.Rows.Clear()
            cargararchivoexcel.Show()
            Exit Sub
        End If
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Cargar(DataGridView1, OpenFileDialog1.FileName, "Hoja1")
            If DataGridView1.Columns.Contains("Id Trabajador") Then
                DataGridView1.Columns("Id Trabajador").Name = "Id Trabajador"
            End If
            If DataGridView1.Columns.Contains("DOI") Then
                ' Only Name changes here, not HeaderText, so code can find the column as "DNI"
                ' while the header still reads DOI.
                DataGridView1.Columns("DOI").Name = "DNI"
            End If
        Else
            ' After a cancelled dialog both radio buttons are unchecked, so the user can click one
            ' again to reopen the dialog.
            rdbhextras.Checked = False
            rdbasist.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Texts containing INGRESO or FIN allow a tolerance of 0 to 50; texts containing SALIDA or
    ''' INICIO allow -50 to 0. Value is set to 0 before the bounds change, and 0 lies inside both
    ''' ranges. If a text matches both groups, the second block wins.
    ''' </summary>
    Private Sub cbonomjornadadet_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cbonomjornadadet.SelectedValueChanged
        Dim borrador As String = ""
        borrador = cbonomjornadadet.Text
        'cambiar la tolerancia
        If cbonomjornadadet.Text.ToUpper.Contains("INGRESO") Or cbonomjornadadet.Text.ToUpper.Contains("FIN") Then
            Numtolerancia.Value = 0
            Numtolerancia.Minimum = 0
            Numtolerancia.Maximum = 50
        End If
        If cbonomjornadadet.Text.ToUpper.Contains("SALIDA") Or cbonomjornadadet.Text.ToUpper.Contains("INICIO") Then
            Numtolerancia.Value = 0
            Numtolerancia.Maximum = 0
            Numtolerancia.Minimum = -50
        End If
    End Sub
    Private Sub btnallcheck2_Click(sender As System.Object, e As System.EventArgs) Handles btnallcheck2.Click
        Dim btn As Button = CType(sender, Button)
        For i As Int16 = 0 To chelstmarcadores2.Items.Count - 1
            If btn.Text = "Marcar todos" Then
                chelstmarcadores2.SetItemChecked(i, True)
            ElseIf btn.Text = "Invertir seleccion" Then
                If chelstmarcadores2.GetItemCheckState(i) = CheckState.Checked Then
                    chelstmarcadores2.SetItemChecked(i, False)
                Else
                    chelstmarcadores2.SetItemChecked(i, True)
                End If
            Else
                chelstmarcadores2.SetItemChecked(i, False)
            End If
        Next
        If btn.Text = "Marcar todos" Then
            btnallcheck2.Text = "Desmarcar todos"
        Else
            btnallcheck2.Text = "Marcar todos"
        End If
    End Sub
    Private Sub DataGridView1_CellToolTipTextNeeded(sender As Object, e As DataGridViewCellToolTipTextNeededEventArgs) Handles DataGridView1.CellToolTipTextNeeded

        ' Negative indexes belong to header cells, which get no tooltip.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then

            'set the tooltip text for the current cell
            Dim valor = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            ' Header names are compared in upper case, so LOGO and COLOR columns get their hint
            ' whatever their letter case.
            If DataGridView1.Columns(e.ColumnIndex).HeaderText.ToString().ToUpper = "LOGO" Then
                If Not valor Is Nothing Then
                    e.ToolTipText = ("Presione ""C"" para cambiar")
                Else
                    e.ToolTipText = ("Presione ""C"" para cambiar")
                End If
            End If
            If DataGridView1.Columns(e.ColumnIndex).HeaderText.ToString().ToUpper = "COLOR" Then
                If Not valor Is Nothing Then
                    e.ToolTipText = ("Doble click para cambiar")
                Else
                    e.ToolTipText = ("Doble click para cambiar")
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' The list is rebuilt from the service each time it drops down, with "jors" used as both the
    ''' value and the display text.
    ''' </summary>
    Private Sub cbolsthors_DropDown(sender As Object, e As EventArgs) Handles cbolsthors.DropDown
        cbolsthors.DataSource = Nothing
        llenarcbo_id(cbolsthors, creardatatablews("jornadaxusuario.lstjxugr"), "jors", "jors", False, "1", "Seleccione")
    End Sub
    Private Sub btncopiarjor_Click(sender As Object, e As EventArgs) Handles btncopiarjor.Click
        ' Index 0 of cbomeshorario is the placeholder entry, so the other indexes map straight to
        ' month numbers.
        If cbomeshorario.SelectedIndex = 0 Then
            MsgBox("No ha seleccionado un periodo", MsgBoxStyle.Exclamation, Title)
            cbomeshorario.Focus()
            Exit Sub
        End If

        If cbolsthors.SelectedValue Is Nothing Then
            MsgBox("No ha seleccionado un periodo para copiar", MsgBoxStyle.Exclamation, Title)
            cbolsthors.Focus()
            Exit Sub
        End If
        If MsgBox("¿Confirma que desea Copiar copiar las jornadas del mes eleccionado?", MsgBoxStyle.YesNo, "Eliminando") = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim selection As String = ""
        selection = cbolsthors.SelectedValue
        ' The selection has the form "EMPRESA - JORNADA", and InStr counts from 1. For example,
        ' with "AB - CDE" InStr gives 3, so Left takes 2 characters ("AB") and Right takes 8-3-2=3
        ' characters ("CDE").
        Dim empresa = Strings.Left(selection, InStr(1, selection, " - ") - 1)
        Dim jornada = Strings.Right(selection, selection.Length - InStr(1, selection, " - ") - 2)


        Dim escalar1 = txtaniohorartio.Value.ToString()
        ' The month index is formatted with two digits, so index 3 is sent as "03".
        Dim escalar2 = cbomeshorario.SelectedIndex.ToString("00")

        ' val3 carries the jornada followed directly by the empresa. The schedule view is then
        ' refreshed through btnHorario_Click.
        ejecutarcomandows("jornadaxusuario.copyjxu&val1=" & escalar2 & "&val2=" & escalar1 & "&val3=" & Uri.EscapeDataString(jornada & empresa) & "", "view")
        btnHorario_Click(sender, e)
    End Sub

    Private Sub cboempresa_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboempresa.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Clears the grid in the same way as the rdbformatoLyz branch before opening
    ''' cargararchivoexcel.
    ''' </summary>
    Private Sub ImportarHojaExcelToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportarHojaExcelToolStripMenuItem.Click
        DataGridView1.DataSource = Nothing
        DataGridView1.Columns.Clear()
        DataGridView1.Rows.Clear()
        cargararchivoexcel.Show()
    End Sub

    Public Delegate Sub mydelegate(ByVal r As Integer, ByVal c As Integer)
    Public Delegate Sub mydelegate2(ByVal r As Integer, ByVal c As Integer)
End Class


'
'....CALENDARIO DATAGRIDVIEWCOLUMN
'


Public Class CalendarColumn
    Inherits DataGridViewColumn

    ''' <summary>
    ''' Passing a CalendarCell as the template makes every new row create a CalendarCell in this
    ''' column.
    ''' </summary>
    Public Sub New()
        MyBase.New(New CalendarCell())
    End Sub

    Public Overrides Property [CellTemplate]() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(value As DataGridViewCell)
            ' Nothing is accepted. Any other value passes only when CalendarCell can be assigned
            ' to the value's runtime type; otherwise the setter throws before the base template is
            ' changed.
            If value IsNot Nothing Then
                If Not value.[GetType]().IsAssignableFrom(GetType(CalendarCell)) Then
                    Throw New InvalidCastException("Must be a CalendarCell")
                End If
            End If
            MyBase.CellTemplate = value
        End Set
    End Property
End Class

Public Class CalendarCell
    Inherits DataGridViewTextBoxCell
    Public Sub New()
        ' This sets the display format only; the stored value stays a DateTime.
        Me.Style.Format = "dd/MM/yyyy"
    End Sub
    ''' <summary>
    ''' Seeds the editor with today's date when the cell is blank, and otherwise with the cell's
    ''' date with its time part removed. Any exception, such as from a value CDate cannot convert,
    ''' is caught, leaving only the base initialisation.
    ''' </summary>
    Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
        Try
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As CalendarEditingControl = CType(DataGridView.EditingControl, CalendarEditingControl)
            If Convert.ToString(Me.Value).Trim = "" Then
                ctl.Value = DateTime.Now.Date
            Else
                ctl.Value = CDate(Me.Value).Date
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Tells the grid which control to host while a cell of this type is being edited.
    ''' </summary>
    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(CalendarEditingControl)
        End Get
    End Property

    ''' <summary>
    ''' Declaring DateTime makes the grid parse and store edited values as dates rather than as
    ''' text.
    ''' </summary>
    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(DateTime)
        End Get
    End Property
End Class
