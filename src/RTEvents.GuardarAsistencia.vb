' Saves the attendance row selected in DataGridView1, inserting a new attendance record or
' updating an existing one, by building "name&key=value" command strings for the creardatatablews
' and ejecutarcomandows helpers. The click handler first runs a chain of guards (privilege level,
' non-empty grid, required columns, a selected row with a valid date) and stops with a message at
' the first failure. It then reads the worker's schedule for that date and merges its next-day
' flags and auto-break setting with the grid values. Whether codregistro is empty decides insert
' or update. Afterwards it recalculates extra time for that single day and re-runs the search
' handler.
Imports zkemkeeper
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Partial Public Class RTEvents
Inherits System.Windows.Forms.Form
    Private Sub btnGuardarAsist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardarAsist.Click
        ' Only users whose nivel is "1" may save; any other level is turned away before the grid
        ' is read.
        If nivel <> "1" Then
            MsgBox("No tiene privilegios para modificar", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If DataGridView1.Rows.Count <= 0 Then
            MsgBox("No hay registros para Guardar", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        If DataGridView1.ColumnCount <= 0 Then
            MsgBox("No hay registros para Guardar", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        ' The codregistro column marks a grid loaded from the attendance table; without it nothing
        ' is saved.
        If Not DataGridView1.Columns.Contains("codregistro") Then
            MsgBox("El registro seleccionado no pertenece a la tabla Asistencia", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        ' Every column read below by name must exist, because indexing Cells by a missing name
        ' throws.
        If (Not DataGridView1.Columns.Contains("codregistro")) Or (Not DataGridView1.Columns.Contains("Id Trabajador")) Or (Not DataGridView1.Columns.Contains("Nombre")) Or _
            (Not DataGridView1.Columns.Contains("Fecha")) Or (Not DataGridView1.Columns.Contains("Ingreso Real")) Or _
            (Not DataGridView1.Columns.Contains("Salida Real")) Then
            MsgBox("Formato Invalido", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        ' Every later read goes through CurrentRow, so a row must be selected.
        If DataGridView1.CurrentCell Is Nothing Then
            MsgBox("No ha seleccionado un registro", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        ' Fecha must parse as a date because it becomes dia, which keys the schedule lookup and
        ' both save commands.
        If Not IsDate(DataGridView1.CurrentRow.Cells("Fecha").Value) Then
            MsgBox("Los datos ingresado no son correctos", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("Numero de Jornada") Then
            MsgBox("No se encuentra la columna que determina el numero de jornada", MsgBoxStyle.Exclamation, Title)
            Exit Sub
        End If
        Dim comando, autobk, indxhor, inibrk, finbrk, sigdia1, sigdia2 As String
        Dim dia As Date
        Dim tj1, tj2 As String
        Dim dtjor2 As DataTable
        dia = Convert.ToDateTime(DataGridView1.CurrentRow.Cells("Fecha").Value)
        ' Defaults kept when the schedule row leaves a field empty: no next-day flags, auto break
        ' on ("1").
        sigdia1 = "0"
        sigdia2 = "0"
        tj1 = "0"
        tj2 = "0"
        autobk = "1"
        indxhor = "1"
        ' Only the value "1" is treated specially below; any other value selects the offset of 4.
        indxhor = DataGridView1.CurrentRow.Cells("Numero de Jornada").Value.ToString
        comando = "jornadaxusuario.lstdschorario" + "&val1=" + dia.ToString("dd/MM/yyyy") + "&val2=" & DataGridView1.CurrentRow.Cells("Id Trabajador").Value
        ' For indxhor "1" tj1..tj4 are 1, 2, 3, 4; for any other value, e.g. "2", they are 5, 6,
        ' 7, 8. The insert command sends the same four numbers again.
        comando += "&tj1=" + Convert.ToString(1 + IIf(indxhor = "1", 0, 4))
        comando += "&tj2=" + Convert.ToString(2 + IIf(indxhor = "1", 0, 4))
        comando += "&tj3=" + Convert.ToString(3 + IIf(indxhor = "1", 0, 4))
        comando += "&tj4=" + Convert.ToString(4 + IIf(indxhor = "1", 0, 4))

        ' The schedule query must return at least one row; only the first row is used.
        dtjor2 = creardatatablews(comando)
        If dtjor2.Rows.Count <= 0 Then
            MsgBox("No se pudo determinar la jornada del trabajador en la fecha seleccionada", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If
        ' Non-empty schedule fields replace the defaults: s1 and s2 give the next-day flags, s3
        ' and s4 go into tj1 and tj2, autobreak into autobk.
        If dtjor2.Rows(0).Item("s1") <> "" Then
            sigdia1 = dtjor2.Rows(0).Item("s1")
        End If
        If dtjor2.Rows(0).Item("s2") <> "" Then
            sigdia2 = dtjor2.Rows(0).Item("s2")
        End If
        If dtjor2.Rows(0).Item("s3") <> "" Then
            tj1 = dtjor2.Rows(0).Item("s3")
        End If
        If dtjor2.Rows(0).Item("s4") <> "" Then
            tj2 = dtjor2.Rows(0).Item("s4")
        End If
        If dtjor2.Rows(0).Item("autobreak") <> "" Then
            autobk = dtjor2.Rows(0).Item("autobreak")
        End If
        ' The grid can only turn auto break off: a cell value of "0" forces autobk to "0", and any
        ' other value keeps the schedule's setting. Example: schedule "1" with cell "0" gives "0";
        ' schedule "0" with cell "1" stays "0".
        autobk = IIf(DataGridView1.CurrentRow.Cells("AutoBreak").Value = "0", "0", autobk)
        ' With auto break off, break start and end must be filled in and parse as times, since
        ' they are then sent as explicit values.
        If autobk = "0" Then
            If Convert.ToString(DataGridView1.CurrentRow.Cells("Inicio Break").Value) = "" Then
                MsgBox("No ha especificado la hora de inicio de Break", MsgBoxStyle.Exclamation, Title)
                Exit Sub
            End If
            If Convert.ToString(DataGridView1.CurrentRow.Cells("Fin Break").Value) = "" Then
                MsgBox("No ha especificado la hora de finalizacion de Break", MsgBoxStyle.Exclamation, Title)
                Exit Sub
            End If
            If Not IsDate(Convert.ToString(DataGridView1.CurrentRow.Cells("Inicio Break").Value)) Then
                MsgBox("La hora de inicio de Break no tiene el formato correcto", MsgBoxStyle.Exclamation, Title)
                Exit Sub
            End If
            If Not IsDate(Convert.ToString(DataGridView1.CurrentRow.Cells("Fin Break").Value)) Then
                MsgBox("La hora de finalizacion de Break no tiene el formato correcto", MsgBoxStyle.Exclamation, Title)
                Exit Sub
            End If
            inibrk = Convert.ToString(DataGridView1.CurrentRow.Cells("Inicio Break").Value)
            finbrk = Convert.ToString(DataGridView1.CurrentRow.Cells("Fin Break").Value)
        End If
        ' An empty codregistro means the row has no stored attendance record yet, so one is
        ' inserted; otherwise the stored record is updated.
        If Convert.ToString(DataGridView1.CurrentRow.Cells("codregistro").Value) = "" Then
            ' Insertion is refused when the lstju query for codjornada 0, this date and this
            ' worker returns any row, which the message treats as a rest day.
            If creardatatablews("jornadaxusuario.lstju" + "&val1=[codjornada." + "0" + "&val2=[fecha." + dia.ToString("dd/MM/yyyy") + "&val3=[jxucodusu." + (DataGridView1.CurrentRow.Cells("Id Trabajador").Value.ToString)).Rows.Count > 0 Then
                MsgBox("No se puede agregar registro de asistencia cuando el horario indica descanso", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title)
                Exit Sub
            End If
            comando = "asistencia2.addasist3"
            comando += "&val1=" + cusu
            comando += "&colnomb=[colnombres"
            comando += "&fech=" + dia.ToString("dd/MM/yyyy")
            ' Times are sent with the base date 01/01/1900 in front, e.g. a cell "08:30" becomes
            ' "01/01/1900 08:30"; a cell that does not parse as a date is sent as [nullarg.
            comando &= "&inicont=" & IIf(IsDate(DataGridView1.CurrentRow.Cells("Ingreso Contabilizado").Value), "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Ingreso Contabilizado").Value), "[nullarg")
            comando &= "&inireal=" & IIf(IsDate(DataGridView1.CurrentRow.Cells("Ingreso Real").Value), "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Ingreso Real").Value), "[nullarg")
            comando &= "&salcont=" & IIf(IsDate(DataGridView1.CurrentRow.Cells("Salida Contabilizada").Value), "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Salida Contabilizada").Value), "[nullarg")
            comando &= "&salreal=" & IIf(IsDate(DataGridView1.CurrentRow.Cells("Salida Real").Value), "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Salida Real").Value), "[nullarg")
            ' Next-day flags and autobk go as [nullarg when they are not numeric.
            comando &= "&sigdia1=" & IIf(IsNumeric(sigdia1), sigdia1, "[nullarg")
            comando &= "&sigdia2=" & IIf(IsNumeric(sigdia2), sigdia2, "[nullarg")
            comando += "&indxhor=" + indxhor
            comando &= "&autobk=" & IIf(IsNumeric(autobk), autobk, "[nullarg")
            comando &= "&obs=" & (DataGridView1.CurrentRow.Cells("Observacion").Value)
            comando += "&tj1=" + Convert.ToString(1 + IIf(indxhor = "1", 0, 4))
            comando += "&tj2=" + Convert.ToString(2 + IIf(indxhor = "1", 0, 4))
            comando += "&tj3=" + Convert.ToString(3 + IIf(indxhor = "1", 0, 4))
            comando += "&tj4=" + Convert.ToString(4 + IIf(indxhor = "1", 0, 4))
            ' The insert identifies the saving user with cusu and the worker with the grid's Id
            ' Trabajador.
            comando &= "&enrllnum=" & (DataGridView1.CurrentRow.Cells("Id Trabajador").Value)
            ejecutarcomandows(comando, "Asistencia actualizadas")
            MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")
        Else
            Dim comando2, enrllnum As String
            ' The worker's dtusugral row is found by enrollnumber, and its third column (ItemArray
            ' index 2) is sent as val2. At least one row must match, because index (0) of the
            ' Select result is taken.
            enrllnum = dtusugral.Select("enrollnumber='" & (DataGridView1.CurrentRow.Cells("Id Trabajador").Value) & "'")(0).ItemArray(2)
            ' comando2 holds the current grid values for asistencia_h.addhist, keyed by the
            ' attendance record id in val1.
            comando2 = "asistencia_h.addhist"
            comando2 += "&val1=" + Convert.ToString(DataGridView1.CurrentRow.Cells("codregistro").Value) ' ID REGISTRO DE ASISTENCIA
            comando2 += "&val2=" + Convert.ToString(enrllnum)
            comando2 += "&val3=" + Convert.ToString(DataGridView1.CurrentRow.Cells("Id Trabajador").Value)
            comando2 += "&val4=" + dia.ToString("dd/MM/yyyy")
            ' Here emptiness is tested with = "" rather than IsDate, so any non-empty text gets
            ' the 01/01/1900 prefix; a non-numeric autobk is sent as 0.
            comando2 &= "&val5=" & IIf(DataGridView1.CurrentRow.Cells("Ingreso Contabilizado").Value = "", "[nullarg", "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Ingreso Contabilizado").Value))
            comando2 &= "&val6=" & IIf(DataGridView1.CurrentRow.Cells("Salida Contabilizada").Value = "", "[nullarg", "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Salida Contabilizada").Value))
            comando2 &= "&val7=" & IIf(DataGridView1.CurrentRow.Cells("Inicio Break").Value = "", "[nullarg", "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Inicio Break").Value))
            comando2 &= "&val8=" & IIf(DataGridView1.CurrentRow.Cells("Fin Break").Value = "", "[nullarg", "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Fin Break").Value))
            comando2 += "&val9=" + Convert.ToString(IIf(IsNumeric(autobk), autobk, 0))
            comando2 += "&val10=" + Convert.ToString(cusu)
            comando2 += "&val11=" + Convert.ToString(DataGridView1.CurrentRow.Cells("Observacion").Value)

            ' The update identifies the user by idlogin, unlike the insert, which uses cusu;
            ' sigdia1 and sigdia2 are sent as they stand.
            comando = "asistencia2.updasist2" + "&val1=" + idlogin
            comando += "&fech=" + dia.ToString("dd/MM/yyyy")
            comando &= "&inicont=" & IIf(IsDate(DataGridView1.CurrentRow.Cells("Ingreso Contabilizado").Value), "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Ingreso Contabilizado").Value), "[nullarg")
            comando &= "&inireal=" & IIf(IsDate(DataGridView1.CurrentRow.Cells("Ingreso Real").Value), "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Ingreso Real").Value), "[nullarg")
            comando += "&sigdia1=" + sigdia1
            comando &= "&salcont=" & IIf(IsDate(DataGridView1.CurrentRow.Cells("Salida Contabilizada").Value), "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Salida Contabilizada").Value), "[nullarg")
            comando &= "&salreal=" & IIf(IsDate(DataGridView1.CurrentRow.Cells("Salida Real").Value), "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Salida Real").Value), "[nullarg")
            comando += "&sigdia2=" + sigdia2
            ' With auto break on, break times typed in the grid are dropped and both break fields
            ' go as [nullarg.
            If autobk = "1" Then
                comando += "&iniref=[nullarg"
                comando += "&finref=[nullarg"
            Else
                comando &= "&iniref=" & IIf(IsDate(DataGridView1.CurrentRow.Cells("Inicio Break").Value), "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Inicio Break").Value), "[nullarg")
                comando &= "&finref=" & IIf(IsDate(DataGridView1.CurrentRow.Cells("Fin Break").Value), "01/01/1900 " & (DataGridView1.CurrentRow.Cells("Fin Break").Value), "[nullarg")
            End If
            comando &= "&obs=" & IIf(DataGridView1.CurrentRow.Cells("Observacion").Value = "", "[nullarg", (DataGridView1.CurrentRow.Cells("Observacion").Value))
            ' The schedule's start, end and break times and their tolerances are forwarded from
            ' the first schedule row; non-date times become [nullarg and non-numeric tolerances
            ' become 0.
            comando &= "&inijor=" & IIf(IsDate(dtjor2.Rows(0).Item("inijor")), dtjor2.Rows(0).Item("inijor"), "[nullarg")
            comando &= "&initol=" & IIf(IsNumeric(dtjor2.Rows(0).Item("initol")), dtjor2.Rows(0).Item("initol"), 0)
            comando &= "&finjor=" & IIf(IsDate(dtjor2.Rows(0).Item("finjor")), dtjor2.Rows(0).Item("finjor"), "[nullarg")
            comando &= "&fintol=" & IIf(IsNumeric(dtjor2.Rows(0).Item("fintol")), dtjor2.Rows(0).Item("fintol"), 0)
            comando &= "&inibjor=" & IIf(IsDate(dtjor2.Rows(0).Item("inibjor")), dtjor2.Rows(0).Item("inibjor"), "[nullarg")
            comando &= "&inibtol=" & IIf(IsNumeric(dtjor2.Rows(0).Item("inibtol")), dtjor2.Rows(0).Item("inibtol"), 0)
            comando &= "&finbjor=" & IIf(IsDate(dtjor2.Rows(0).Item("finbjor")), dtjor2.Rows(0).Item("finbjor"), "[nullarg")
            comando &= "&finbtol=" & IIf(IsNumeric(dtjor2.Rows(0).Item("finbtol")), dtjor2.Rows(0).Item("finbtol"), 0)
            comando &= "&autobk=" & IIf(IsNumeric(autobk), autobk, 0)
            comando += "&codreg=" + Convert.ToString(DataGridView1.CurrentRow.Cells("codregistro").Value) ' ID REGISTRO DE ASISTENCIA

            ' The history command is sent first, with an empty second argument, and the update
            ' second; only the update is passed the text "Asistencia actualizadas".
            ejecutarcomandows(comando2, "")
            ejecutarcomandows(comando, "Asistencia actualizadas")
            MsgBox(msg, MsgBoxStyle.Information, "Guardando Datos")
        End If
        ' Runs after either branch: extra time is recalculated for this worker only, with start
        ' and end both set to dia, then the search handler runs again with the same sender and
        ' event arguments.
        calculartiempoextra(dia.ToString("dd/MM/yyyy"), dia.ToString("dd/MM/yyyy"), DataGridView1.CurrentRow.Cells("Id Trabajador").Value.ToString)
        btnbucar_Click(sender, e)

    End Sub
End Class
