Partial Module Module1

    ''' <summary>
    ''' Turns a colour stored as "A|R|G|B" (the order in which jornadas.addjor writes it) into a
    ''' Color. Text that is not four numbers gives White.
    ''' </summary>
    Public Function ConvertirStringAColor(ByVal texto As String, ByVal separador As Char) As Color
        Dim partes As String() = Convert.ToString(texto).Split(separador)
        If partes.Length <> 4 OrElse Not partes.All(Function(p) IsNumeric(p)) Then Return Color.White
        Return Color.FromArgb(CInt(partes(0)), CInt(partes(1)), CInt(partes(2)), CInt(partes(3)))
    End Function

    ''' <summary>
    ''' A total of minutes as "HH:mm"; hours do not wrap at 24 (1500 gives "25:00").
    ''' </summary>
    Public Function MinutesToStrDate(ByVal minutos As Object) As String
        Dim total As Long = Math.Abs(CLng(Val(minutos)))
        Return IIf(Val(minutos) < 0, "-", "") & (total \ 60).ToString("00") & ":" & (total Mod 60).ToString("00")
    End Function

    ''' <summary>
    ''' A total of seconds as "HH:mm:ss"; hours do not wrap at 24 (633600 gives "176:00:00").
    ''' </summary>
    Public Function SecondsToStrDate(ByVal segundos As Object) As String
        Dim total As Long = Math.Abs(CLng(Val(segundos)))
        Return IIf(Val(segundos) < 0, "-", "") & (total \ 3600).ToString("00") & ":" & ((total Mod 3600) \ 60).ToString("00") & ":" & (total Mod 60).ToString("00")
    End Function

    ''' <summary>
    ''' Writes one text into the given cells of a grid row.
    ''' </summary>
    Public Sub TextRow(ByVal dgv As DataGridView, ByVal fila As Integer, ByVal texto As String, ByVal celdas As Integer())
        For Each c As Integer In celdas
            If c < dgv.ColumnCount Then dgv.Rows(fila).Cells(c).Value = texto
        Next
    End Sub

    ''' <summary>
    ''' True when the range inicio-fin on fecha overlaps a row of dt with the same date, read from
    ''' the columns colfecha (dd/MM/yyyy), colinicio and colfin (HH:mm:ss).
    ''' </summary>
    Public Function HayConflictoRango(ByVal dt As DataTable, ByVal fecha As Date, ByVal inicio As TimeSpan, ByVal fin As TimeSpan, ByVal colfecha As String, ByVal colinicio As String, ByVal colfin As String) As Boolean
        If Not dt.Columns.Contains(colfecha) Then Return False
        For Each fila As DataRow In dt.Rows
            If Date.ParseExact(fila(colfecha).ToString.Substring(0, 10), "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) = fecha.Date _
                AndAlso inicio < TimeSpan.Parse(fila(colfin).ToString) AndAlso TimeSpan.Parse(fila(colinicio).ToString) < fin Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Puts the combo cell in place of a schedule cell while it is edited.
    ''' </summary>
    Public Sub ConvertirCeldaAComboBox(ByVal dgv As DataGridView, ByVal r As Integer, ByVal c As Integer, ByVal combo As DataGridViewComboBoxCell)
        dgv.Rows(r).Cells(c) = combo
        ' Mono's Cells(c) setter inserts instead of replacing: drop the old cell pushed to c + 1.
        If dgv.Rows(r).Cells.Count > dgv.ColumnCount Then dgv.Rows(r).Cells.RemoveAt(c + 1)
    End Sub

    ''' <summary>
    ''' Puts a text cell back in place of the schedule combo cell.
    ''' </summary>
    Public Sub ConvertirCeldaATextbox(ByVal dgv As DataGridView, ByVal r As Integer, ByVal c As Integer, ByVal texto As DataGridViewTextBoxCell)
        dgv.Rows(r).Cells(c) = texto
        If dgv.Rows(r).Cells.Count > dgv.ColumnCount Then dgv.Rows(r).Cells.RemoveAt(c + 1)
    End Sub

    ''' <summary>
    ''' Removes row i of a grid; a row bound to a table goes with its data row (Mono's RemoveAt
    ''' leaves the data row, and the grid then shows it in place of another). The current cell is
    ''' let go first: Mono moves it into the row that takes the removed one's place and writes the
    ''' text being edited into that row.
    ''' </summary>
    Public Sub QuitarFila(ByVal dgv As DataGridView, ByVal i As Integer)
        Dim vista As DataRowView = TryCast(dgv.Rows(i).DataBoundItem, DataRowView)
        dgv.CurrentCell = Nothing
        If vista Is Nothing Then dgv.Rows.RemoveAt(i) Else vista.Delete()
    End Sub

    ''' <summary>
    ''' Makes sure the daily attendance has a row per worker and date of the range before a report.
    ''' </summary>
    Public Sub agregarfechadias(ByVal f1 As Date, ByVal f2 As Date)
        ejecutarcomandows("asistencia2.agregarfechas&val1=" & f1.ToString("dd/MM/yyyy") & "&val2=" & f2.ToString("dd/MM/yyyy"), "view")
    End Sub

    ''' <summary>
    ''' Computes and stores the overtime of the range (dd/MM/yyyy), for one worker's enroll number
    ''' or, when it is "", for all; it is read back through tiempoextra.lstte.
    ''' </summary>
    Public Sub calculartiempoextra(ByVal f1 As String, ByVal f2 As String, ByVal enrollnumber As String)
        ejecutarcomandows("tiempoextra.calcular&val1=" & f1 & "&val2=" & f2 & "&val3=[ermnum." & IIf(enrollnumber = "", "]", enrollnumber), "view")
    End Sub

End Module
