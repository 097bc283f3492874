' Stand-in for the web service's api.php, part 3: punches (asistencia.*), daily attendance records
' (asistencia2.*, asistencia_h.*), the month processing and the reports (asist.*), WS.md section 5.
'
' Every report is computed plainly from what is stored: the punches (marcacion), the worker's shift
' of each day (jornadaxusuario, jornada, jornadadet), holidays, leave, compensations and the daily
' records (asistencia), whose non-empty times take the place of the ones found in the punches.
' A day of a shift (Jornada below) holds, in date-times of that day:
'   schedule: entry/exit/break times of the slots (horario, next day when sigdia = 1) and tolerances;
'   real:     first punch inside the entry slot's detection window, last punch inside the exit
'             window, first punch inside each break window;
'   counted:  entry = the scheduled time when the worker came no later than time + tolerance,
'             else the real entry; exit = the scheduled end when the worker left no earlier than
'             end - tolerance, else the real exit.
' Figures (minutes): late = real entry - scheduled entry; tardiness = late - tolerance (never < 0);
' left early = scheduled end - real exit; overtime = real exit - scheduled end; break = break punches
' (or the scheduled break); scheduled = end - entry - scheduled break; worked = counted exit -
' counted entry - break; absent = a scheduled working day, not a holiday, without any punch.
' Shift set 1 uses slot types 1..4 (Ingreso, Salida, Inicio/Fin_refrigerio), set 2 types 5..8.

Public Module Methods3

    ' ---------------------------------------------------------------- data helpers

    ' The read reply of rows built in VB.
    Function Answer(cols As List(Of String), rows As List(Of String())) As String
        LastRows = rows.Count
        Return ReadReply("0", cols, rows)
    End Function

    ' The first non-empty value among the request keys given (DBNull when none).
    Function FirstOf(r As Req, ParamArray keys() As String) As Object
        For Each k As String In keys
            Dim v As Object = r.Value(k)
            If Not IsDBNull(v) AndAlso CStr(v) <> "" Then Return v
        Next
        Return DBNull.Value
    End Function

    Function DateArg(r As Req, key As String) As Date?
        Dim v As Object = r.Value(key)
        If IsDBNull(v) Then Return Nothing
        Dim d As DateTime? = ParseWhen(CStr(v))
        If d Is Nothing Then Return Nothing
        Return d.Value.Date
    End Function

    Function Dd(x As Date) As String
        Return x.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    Function Iso(x As Date) As String
        Return x.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function

    Function Tt(x As Date?) As String
        If x Is Nothing Then Return ""
        Return x.Value.ToString("HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    Function Dt(x As Date?) As String
        If x Is Nothing Then Return ""
        Return x.Value.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    Function IsoDt(x As Date?) As Object
        If x Is Nothing Then Return DBNull.Value
        Return x.Value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    ' Minutes as H:mm:ss text ("08:30:00"); sign kept in front when asked.
    Function Hms(minutes As Integer, Optional sign As String = "") As String
        Return sign & String.Format("{0:00}:{1:00}:00", minutes \ 60, minutes Mod 60)
    End Function

    Function HmsOrEmpty(minutes As Integer) As String
        Return If(minutes > 0, Hms(minutes), "")
    End Function

    Function Mins(a As Date?, b As Date?) As Integer
        If a Is Nothing OrElse b Is Nothing Then Return 0
        Return CInt(Math.Floor((b.Value - a.Value).TotalMinutes))
    End Function

    Function Pos(n As Integer) As Integer
        Return Math.Max(0, n)
    End Function

    Function Num(x As Double) As String
        Return x.ToString("0.00", CultureInfo.InvariantCulture)
    End Function

    Function Dbl(s As String) As Double
        Dim d As Double
        If Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
        Return 0
    End Function

    ' A time the client sends on a dummy date (01/01/1900 T, 02/01/1900 T = next day) or a stored
    ' date-time, as a date-time of the shift day fecha (+ extraDays).
    Function OnDay(fecha As Date, text As String, Optional extraDays As Integer = 0) As Date?
        Dim p As DateTime? = ParseWhen(text)
        If p Is Nothing Then Return Nothing
        If p.Value.Year > 1900 Then Return p.Value
        Dim days As Integer = If(p.Value.Year = 1900, (p.Value.Date - New Date(1900, 1, 1)).Days, 0)
        Return fecha.Date.AddDays(days + extraDays).Add(p.Value.TimeOfDay)
    End Function

    ' ---------------------------------------------------------------- workers, shifts, days

    ' Workers matching the report's filters: enroll number, company, site, area (WS.md section 2).
    Function Workers(r As Req, enroll As Object) As List(Of Dictionary(Of String, String))
        Dim emp As Object = FirstOf(r, "joinemp", "codempresa")
        Return Query("SELECT u.codusuario, u.enrollnumber, COALESCE(u.nombres, '') AS nombres, COALESCE(u.dni, '') AS dni FROM usuario u " &
            "WHERE (@p0 IS NULL OR u.enrollnumber = @p0) " &
            "AND (@p1 IS NULL OR u.codusuario IN (SELECT codusuario FROM trabajadorxempresa WHERE codempresa = @p1)) " &
            "AND (@p2 IS NULL OR u.codusuario IN (SELECT codusuario FROM trabajadorxsede WHERE codsede = @p2)) " &
            "AND (@p3 IS NULL OR u.codusuario IN (SELECT codusuario FROM trabajadorxarea WHERE codarea = @p3)) " &
            "ORDER BY u.enrollnumber", enroll, emp, r.Value("joinsede"), r.Value("joinarea"))
    End Function

    Function WorkerByEnroll(enroll As Object) As Dictionary(Of String, String)
        Dim list = Query("SELECT codusuario, enrollnumber, COALESCE(nombres, '') AS nombres, COALESCE(dni, '') AS dni FROM usuario WHERE enrollnumber = @p0", enroll)
        If list.Count = 0 Then Return Nothing
        Return list(0)
    End Function

    ' Names of the optional columns col1..col4 (or empcol/sedecol/areacol) asked for, in order.
    Function ExtraCols(r As Req) As List(Of String)
        Dim names As New List(Of String)
        For Each k As String In {"col1", "col2", "col3", "col4", "empcol", "sedecol", "areacol"}
            Select Case CStr(If(IsDBNull(r.Value(k)), "", r.Value(k)))
                Case "emp" : names.Add("Empresa")
                Case "sed" : names.Add("Sede")
                Case "are" : names.Add("Area")
                Case "jor" : names.Add("Jornada")
            End Select
        Next
        Return names
    End Function

    Function ExtraVals(names As List(Of String), codusuario As String, jornada As String) As List(Of String)
        Dim vals As New List(Of String)
        For Each n As String In names
            Select Case n
                Case "Empresa" : vals.Add(Query("SELECT COALESCE(group_concat(e.razonsocial, ' / '), '') AS v FROM trabajadorxempresa x JOIN empresa e ON e.codempresa = x.codempresa WHERE x.codusuario = @p0", codusuario)(0)("v"))
                Case "Sede" : vals.Add(Query("SELECT COALESCE(group_concat(s.nombre, ' / '), '') AS v FROM trabajadorxsede x JOIN sede s ON s.codsede = x.codsede WHERE x.codusuario = @p0", codusuario)(0)("v"))
                Case "Area" : vals.Add(Query("SELECT COALESCE(group_concat(a.nombre, ' / '), '') AS v FROM trabajadorxarea x JOIN area a ON a.codarea = x.codarea WHERE x.codusuario = @p0", codusuario)(0)("v"))
                Case "Jornada" : vals.Add(jornada)
            End Select
        Next
        Return vals
    End Function

    Class Slot
        Public Tipo As Integer
        Public Hora As Date          ' scheduled time on the shift day (next day when sigdia = 1)
        Public Tol As Integer
        Public Desde As Date         ' detection window
        Public Hasta As Date
        Public Sigdia As Integer
    End Class

    Class Shift
        Public Cod As String = ""    ' "" = no schedule that day
        Public Nombre As String = ""
        Public Frecuencia As String = ""
        Public AutoBreak As String = "0"
        Public Slots As New Dictionary(Of Integer, Slot)
    End Class

    ' The worker's shift of a day, with its slots placed on that day.
    Function ShiftOn(codusuario As String, fecha As Date) As Shift
        Dim s As New Shift()
        Dim rows = Query("SELECT x.codjornada, COALESCE(j.nombre, '') AS nombre, COALESCE(j.frecuencia, '') AS frecuencia, COALESCE(j.autobreak, 0) AS autobreak " &
            "FROM jornadaxusuario x LEFT JOIN jornada j ON j.codjornada = x.codjornada WHERE x.codusuario = @p0 AND isodate(x.fecha) = @p1", codusuario, Iso(fecha))
        If rows.Count = 0 OrElse rows(0)("codjornada") = "" Then Return s
        s.Cod = rows(0)("codjornada")
        s.Nombre = rows(0)("nombre")
        s.Frecuencia = rows(0)("frecuencia")
        s.AutoBreak = rows(0)("autobreak")
        For Each d In Query("SELECT codtipjornada, tmin(horario) AS m, COALESCE(tolerancia, 0) AS tol, COALESCE(inicio, 0) AS ini, COALESCE(fin, 0) AS fin, COALESCE(sigdia, 0) AS sigdia FROM jornadadet WHERE codjornada = @p0", s.Cod)
            If d("m") = "" Then Continue For
            Dim sl As New Slot()
            sl.Tipo = CInt(d("codtipjornada"))
            sl.Sigdia = CInt(d("sigdia"))
            sl.Hora = fecha.Date.AddDays(sl.Sigdia).AddMinutes(CInt(d("m")))
            sl.Tol = CInt(d("tol"))
            sl.Desde = sl.Hora.AddMinutes(CInt(d("ini")))
            sl.Hasta = sl.Hora.AddMinutes(CInt(d("fin")))
            s.Slots(sl.Tipo) = sl
        Next
        Return s
    End Function

    Function SlotOf(s As Shift, tipo As Integer) As Slot
        If s.Slots.ContainsKey(tipo) Then Return s.Slots(tipo)
        Return Nothing
    End Function

    ' Shift sets a day has: 1, and 2 when the shift has a second entry or exit slot.
    Function Sets(s As Shift) As List(Of Integer)
        Dim l As New List(Of Integer) From {1}
        If s.Slots.ContainsKey(5) OrElse s.Slots.ContainsKey(6) Then l.Add(2)
        Return l
    End Function

    ' The worker's punches from the day before f1 to two days after f2, in order.
    Function PunchesOf(enroll As String, f1 As Date, f2 As Date) As List(Of Date)
        Dim l As New List(Of Date)
        For Each p In Query("SELECT fechahora FROM marcacion WHERE enrollnumber = @p0 AND fechahora >= @p1 AND fechahora < @p2 ORDER BY fechahora",
                           enroll, Iso(f1.AddDays(-1)), Iso(f2.AddDays(3)))
            Dim d As DateTime? = ParseWhen(p("fechahora"))
            If d IsNot Nothing Then l.Add(d.Value)
        Next
        Return l
    End Function

    Function FirstIn(punches As List(Of Date), sl As Slot) As Date?
        If sl Is Nothing Then Return Nothing
        For Each p In punches
            If p >= sl.Desde AndAlso p <= sl.Hasta Then Return p
        Next
        Return Nothing
    End Function

    Function LastIn(punches As List(Of Date), sl As Slot) As Date?
        If sl Is Nothing Then Return Nothing
        Dim found As Date? = Nothing
        For Each p In punches
            If p >= sl.Desde AndAlso p <= sl.Hasta Then found = p
        Next
        Return found
    End Function

    Function HolidayMap() As Dictionary(Of String, String)
        Dim h As New Dictionary(Of String, String)
        For Each f In Query("SELECT isodate(fecha) AS f, COALESCE(nombre, '') AS nombre FROM feriado")
            If f("f") <> "" Then h(f("f")) = f("nombre")
        Next
        Return h
    End Function

    ' One worker's day of one shift set.
    Class Jornada
        Public Codusuario As String = ""
        Public Enroll As String = ""
        Public Nombre As String = ""
        Public Fecha As Date
        Public Indx As Integer = 1
        Public Shift As New Shift()
        Public Feriado As String = ""
        Public Simulated As Boolean
        Public Inijor, Finjor, Inibreak, Finbreak As Date?
        Public Initol, Fintol, Inibtol, Finbtol As Integer
        Public InReal, OutReal, BrkIni, BrkFin, InCont, OutCont As Date?
        Public Codregistro As String = ""
        Public Obs As String = ""
        Public Aut As String = ""

        ' A schedule exists for the day but it is a rest day (shift 0 or a shift without entry/exit).
        Public Function Rest() As Boolean
            Return Shift.Cod <> "" AndAlso Inijor Is Nothing AndAlso Finjor Is Nothing
        End Function
        Public Function Scheduled() As Boolean
            Return Inijor IsNot Nothing OrElse Finjor IsNot Nothing
        End Function
        Public Function Attended() As Boolean
            Return InReal IsNot Nothing OrElse OutReal IsNot Nothing
        End Function
        Public Function Absent() As Boolean
            Return Scheduled() AndAlso Not Attended() AndAlso Feriado = ""
        End Function
        Public Function Late() As Integer
            Return Pos(Mins(Inijor, InReal))
        End Function
        Public Function Tardiness() As Integer
            Return Pos(Late() - Initol)
        End Function
        Public Function EntryShort() As Integer      ' counted entry past the scheduled one
            Return Pos(Mins(Inijor, InCont))
        End Function
        Public Function EntryEarly() As Integer
            Return Pos(Mins(InReal, Inijor))
        End Function
        Public Function ExitShort() As Integer       ' scheduled end past the counted exit
            Return Pos(Mins(OutCont, Finjor))
        End Function
        Public Function Overtime() As Integer
            Return Pos(Mins(Finjor, OutReal))
        End Function
        Public Function SchedBreak() As Integer
            Return Pos(Mins(Inibreak, Finbreak))
        End Function
        Public Function BreakTaken() As Integer
            If BrkIni IsNot Nothing AndAlso BrkFin IsNot Nothing Then Return Pos(Mins(BrkIni, BrkFin))
            If Attended() Then Return SchedBreak()
            Return 0
        End Function
        Public Function SchedMinutes() As Integer
            If Inijor Is Nothing OrElse Finjor Is Nothing Then Return 0
            Return Pos(Mins(Inijor, Finjor) - SchedBreak())
        End Function
        Public Function GrossMinutes() As Integer
            Return Pos(Mins(InReal, OutReal))
        End Function
        Public Function WorkedMinutes() As Integer   ' real exit - counted entry - break
            If InCont Is Nothing OrElse OutReal Is Nothing Then Return 0
            Return Pos(Mins(InCont, OutReal) - BreakTaken())
        End Function
        Public Function CountedMinutes() As Integer  ' counted exit - counted entry - break
            If InCont Is Nothing OrElse OutCont Is Nothing Then Return 0
            Return Pos(Mins(InCont, OutCont) - BreakTaken())
        End Function
        Public Function AbsentMinutes() As Integer
            Return If(Absent(), SchedMinutes(), 0)
        End Function
    End Class

    ' Builds a worker's day from the schedule and the punches; with useStored, the non-empty times
    ' of the stored daily record replace the computed ones. Days from simFrom on are simulated as
    ' worked exactly as scheduled.
    Function MakeDay(w As Dictionary(Of String, String), fecha As Date, indx As Integer, s As Shift, punches As List(Of Date),
                     holidays As Dictionary(Of String, String), useStored As Boolean, Optional simFrom As Date? = Nothing) As Jornada
        Dim j As New Jornada()
        j.Codusuario = w("codusuario") : j.Enroll = w("enrollnumber") : j.Nombre = w("nombres")
        j.Fecha = fecha : j.Indx = indx : j.Shift = s
        If holidays.ContainsKey(Iso(fecha)) Then j.Feriado = If(holidays(Iso(fecha)) = "", "Feriado", holidays(Iso(fecha)))
        Dim a As Integer = If(indx = 1, 0, 4)
        Dim sIn As Slot = SlotOf(s, a + 1), sOut As Slot = SlotOf(s, a + 2), sB1 As Slot = SlotOf(s, a + 3), sB2 As Slot = SlotOf(s, a + 4)
        If sIn IsNot Nothing Then j.Inijor = sIn.Hora : j.Initol = sIn.Tol
        If sOut IsNot Nothing Then j.Finjor = sOut.Hora : j.Fintol = sOut.Tol
        If sB1 IsNot Nothing Then j.Inibreak = sB1.Hora : j.Inibtol = sB1.Tol
        If sB2 IsNot Nothing Then j.Finbreak = sB2.Hora : j.Finbtol = sB2.Tol

        If simFrom IsNot Nothing AndAlso fecha >= simFrom.Value Then
            j.Simulated = True
            j.InReal = j.Inijor : j.OutReal = j.Finjor : j.BrkIni = j.Inibreak : j.BrkFin = j.Finbreak
        Else
            j.InReal = FirstIn(punches, sIn)
            j.OutReal = LastIn(punches, sOut)
            j.BrkIni = FirstIn(punches, sB1)
            j.BrkFin = FirstIn(punches, sB2)
        End If
        If j.InReal IsNot Nothing Then j.InCont = If(j.Inijor IsNot Nothing AndAlso j.InReal.Value <= j.Inijor.Value.AddMinutes(j.Initol), j.Inijor, j.InReal)
        If j.OutReal IsNot Nothing Then j.OutCont = If(j.Finjor IsNot Nothing AndAlso j.OutReal.Value >= j.Finjor.Value.AddMinutes(-j.Fintol), j.Finjor, j.OutReal)

        If useStored AndAlso Not j.Simulated Then
            Dim st = Query("SELECT * FROM asistencia WHERE codusuario = @p0 AND fecha = @p1 AND COALESCE(indxhorario, 1) = CAST(@p2 AS INTEGER) ORDER BY codregistro", j.Codusuario, Iso(fecha), indx)
            If st.Count > 0 Then
                Dim x = st(0)
                j.Codregistro = x("codregistro") : j.Obs = x("obs") : j.Aut = x("codusuarioaut")
                If x("ingreso") <> "" Then j.InCont = OnDay(fecha, x("ingreso"))
                If x("salida") <> "" Then j.OutCont = OnDay(fecha, x("salida"))
                If x("ingresoreal") <> "" Then j.InReal = OnDay(fecha, x("ingresoreal"))
                If x("salidareal") <> "" Then j.OutReal = OnDay(fecha, x("salidareal"))
                If x("iniref") <> "" Then j.BrkIni = OnDay(fecha, x("iniref"))
                If x("finref") <> "" Then j.BrkFin = OnDay(fecha, x("finref"))
                ' a counted time entered by hand without its real one stands for both
                If j.InReal Is Nothing Then j.InReal = j.InCont
                If j.OutReal Is Nothing Then j.OutReal = j.OutCont
            End If
        End If
        Return j
    End Function

    ' Every day of f1..f2 of a worker: one per shift set; days without schedule give one day.
    Function DaysOf(w As Dictionary(Of String, String), f1 As Date, f2 As Date, useStored As Boolean, Optional simFrom As Date? = Nothing) As List(Of Jornada)
        Dim list As New List(Of Jornada)
        Dim punches = PunchesOf(w("enrollnumber"), f1, f2)
        Dim holidays = HolidayMap()
        Dim d As Date = f1
        While d <= f2
            Dim s As Shift = ShiftOn(w("codusuario"), d)
            For Each indx In Sets(s)
                list.Add(MakeDay(w, d, indx, s, punches, holidays, useStored, simFrom))
            Next
            d = d.AddDays(1)
        End While
        Return list
    End Function

    ' Minutes of the worker's compensations dated fecha (byRelation: whose related date is fecha).
    Function CompMinutes(codusuario As String, fecha As Date, byRelation As Boolean) As Integer
        Dim col As String = If(byRelation, "fecharelacion", "fecha")
        Dim v As String = Query("SELECT COALESCE(SUM(tmin(fin) - tmin(inicio)), 0) AS m FROM compensacion WHERE codusuario = @p0 AND isodate(" & col & ") = @p1", codusuario, Iso(fecha))(0)("m")
        Return Pos(CInt(Dbl(v)))
    End Function

    ' Days of f1..f2 covered by the worker's rows of a leave table with inicio/fin dates.
    Function LeaveDays(table As String, codusuario As String, f1 As Date, f2 As Date, Optional tipo As String = "") As Integer
        Dim n As Integer = 0
        Dim sql As String = "SELECT isodate(inicio) AS i, isodate(fin) AS f FROM " & table & " WHERE codusuario = @p0" & If(tipo <> "", " AND tipo = @p1", "")
        For Each x In Query(sql, codusuario, tipo)
            If x("i") = "" OrElse x("f") = "" Then Continue For
            Dim a As Date = Date.ParseExact(x("i"), "yyyy-MM-dd", CultureInfo.InvariantCulture)
            Dim b As Date = Date.ParseExact(x("f"), "yyyy-MM-dd", CultureInfo.InvariantCulture)
            If a < f1 Then a = f1
            If b > f2 Then b = f2
            If b >= a Then n += (b - a).Days + 1
        Next
        Return n
    End Function

    Function OnLeave(codusuario As String, fecha As Date) As Boolean
        Return LeaveDays("vacaciones", codusuario, fecha, fecha) + LeaveDays("subsidio", codusuario, fecha, fecha) > 0
    End Function

    ' Day status of asist.lstfaltas1: 0 falta, 1 asistencia, 2 descanso, 3 no contabilizado
    ' (vacation or subsidy), 4 compensado, 5 feriado, 9 sin horario.
    Function DayStatus(j As Jornada) As Integer
        If j.Attended() Then Return 1
        If j.Shift.Cod = "" Then Return 9
        If j.Rest() Then Return 2
        If j.Feriado <> "" Then Return 5
        If OnLeave(j.Codusuario, j.Fecha) Then Return 3
        If CompMinutes(j.Codusuario, j.Fecha, False) > 0 Then Return 4
        Return 0
    End Function

    ' Totals of a worker over f1..f2 (simulated from simFrom), shared by rpasist, plan and lstbol.
    Class Totals
        Public Faltas, Efectivos, Contabilizados, He25, He35, Counted, Incumplimiento, Tardanza, Late, Scheduled, Noct As Integer
        Public FeriadosTot, FeriadosLab, FeriadosDesc, FeriadosNoLab As Integer
    End Class

    Function TotalsOf(w As Dictionary(Of String, String), f1 As Date, f2 As Date, Optional simFrom As Date? = Nothing) As Totals
        Dim t As New Totals()
        For Each j In DaysOf(w, f1, f2, True, simFrom)
            If j.Indx = 1 Then
                Dim st As Integer = DayStatus(j)
                If st = 0 Then t.Faltas += 1
                If st = 1 Then t.Efectivos += 1
                If st = 1 OrElse st = 2 OrElse st = 5 OrElse st = 4 Then t.Contabilizados += 1
                If j.Feriado <> "" Then
                    t.FeriadosTot += 1
                    If j.Attended() Then
                        t.FeriadosLab += 1
                    ElseIf j.Rest() OrElse j.Shift.Cod = "" Then
                        t.FeriadosDesc += 1
                    Else
                        t.FeriadosNoLab += 1
                    End If
                End If
            End If
            Dim ot As Integer = j.Overtime()
            t.He25 += Math.Min(ot, 120)
            t.He35 += Pos(ot - 120)
            t.Counted += j.CountedMinutes()
            t.Scheduled += j.SchedMinutes()
            t.Incumplimiento += j.EntryShort() + j.ExitShort() + j.AbsentMinutes()
            t.Tardanza += j.Tardiness()
            t.Late += j.Late()
            t.Noct += NightMinutes(j.InReal, j.OutReal)
        Next
        Return t
    End Function

    ' Minutes of a..b inside the night hours 22:00-06:00.
    Function NightMinutes(a As Date?, b As Date?) As Integer
        If a Is Nothing OrElse b Is Nothing OrElse b.Value <= a.Value Then Return 0
        Dim n As Integer = 0
        Dim d As Date = a.Value.Date.AddDays(-1)
        While d <= b.Value.Date
            Dim ns As Date = d.AddHours(22), ne As Date = d.AddHours(30)
            Dim s As Date = If(a.Value > ns, a.Value, ns), e As Date = If(b.Value < ne, b.Value, ne)
            If e > s Then n += CInt((e - s).TotalMinutes)
            d = d.AddDays(1)
        End While
        Return n
    End Function

    ' Range of the detail-like reports: fec1 alone = one day, fec1 + fec2 = range.
    Sub RangeOf(r As Req, k1 As String, k2 As String, ByRef f1 As Date, ByRef f2 As Date)
        Dim a As Date? = DateArg(r, k1), b As Date? = DateArg(r, k2)
        f1 = If(a, Date.Today)
        f2 = If(b, f1)
    End Sub

    ' ---------------------------------------------------------------- asist.* reports

    ' asist.detail: access-control report, one row per worker, day and shift set.
    Function Detail(r As Req) As String
        Dim f1, f2 As Date
        RangeOf(r, "fec1", "fec2", f1, f2)
        Dim extra = ExtraCols(r)
        Dim cols As New List(Of String) From {"codregistro", "archivo", "Id Trabajador", "Numero de Jornada", "Nombre", "Fecha", "Ingreso Real",
            "Ingreso Contabilizado", "Ingreso Horario", "Salida Real", "Salida Contabilizada", "Salida Horario", "Inicio Break", "Fin Break",
            "AutoBreak", "Observacion", "Autorizado"}
        cols.AddRange(extra)
        Dim rows As New List(Of String())
        For Each w In Workers(r, FirstOf(r, "usu"))
            For Each j In DaysOf(w, f1, f2, True)
                Dim archivo As String = Query("SELECT COALESCE(MAX(archivo), '0') AS a FROM justificacion WHERE codusuario = @p0 AND isodate(fecha) = @p1 AND COALESCE(archivo, '0') NOT IN ('', '0')", j.Codusuario, Iso(j.Fecha))(0)("a")
                Dim row As New List(Of String) From {j.Codregistro, archivo, j.Enroll, CStr(j.Indx), j.Nombre, Dd(j.Fecha), Tt(j.InReal), Tt(j.InCont),
                    Tt(j.Inijor), Tt(j.OutReal), Tt(j.OutCont), If(j.Rest(), "Descanso", Tt(j.Finjor)), Tt(j.BrkIni), Tt(j.BrkFin), j.Shift.AutoBreak, j.Obs, j.Aut}
                row.AddRange(ExtraVals(extra, j.Codusuario, j.Shift.Nombre))
                rows.Add(row.ToArray())
            Next
        Next
        Return Answer(cols, rows)
    End Function

    ' asist.rpasist: totals per worker over f1..f2.
    Function RpAsist(r As Req) As String
        Dim f1 As Date = If(DateArg(r, "f1"), Date.Today), f2 As Date = If(DateArg(r, "f2"), f1)
        Dim extra = ExtraCols(r)
        Dim cols As New List(Of String) From {"Id Trabajador", "DNI", "Nombre", "Nº Falta", "Permisos", "Horas Permiso", "Justificaciones",
            "Horas Justificacion", "Compensaciones", "Horas Compensacion", "Subsidio Maternidad", "Subsidio Enfermedad", "Vacaciones",
            "Feriados", "Feriados Laborados", "Feriados en Descanso", "Feriados No Laborados", "HE 25%", "HE 35%", "Dias Efectivos",
            "Dias Contabilizados", "Jornada Contabilizada", "Incumplimiento", "Tardanza"}
        cols.AddRange(extra)
        Dim rows As New List(Of String())
        For Each w In Workers(r, FirstOf(r, "usu"))
            Dim t As Totals = TotalsOf(w, f1, f2)
            Dim row As New List(Of String) From {w("enrollnumber"), w("dni"), w("nombres"), CStr(t.Faltas)}
            For Each tb As String In {"permiso", "justificacion", "compensacion"}
                Dim x = Query("SELECT COUNT(*) AS n, COALESCE(SUM(tmin(fin) - tmin(inicio)), 0) AS m FROM " & tb & " WHERE codusuario = @p0 AND isodate(fecha) BETWEEN @p1 AND @p2", w("codusuario"), Iso(f1), Iso(f2))(0)
                row.Add(x("n"))
                row.Add(Hms(Pos(CInt(Dbl(x("m"))))))
            Next
            row.Add(CStr(LeaveDays("subsidio", w("codusuario"), f1, f2, "1")))
            row.Add(CStr(LeaveDays("subsidio", w("codusuario"), f1, f2, "2")))
            row.Add(CStr(LeaveDays("vacaciones", w("codusuario"), f1, f2)))
            row.AddRange({CStr(t.FeriadosTot), CStr(t.FeriadosLab), CStr(t.FeriadosDesc), CStr(t.FeriadosNoLab), CStr(t.He25), CStr(t.He35),
                          CStr(t.Efectivos), CStr(t.Contabilizados), Hms(t.Counted), CStr(t.Incumplimiento), CStr(t.Tardanza)})
            row.AddRange(ExtraVals(extra, w("codusuario"), ""))
            rows.Add(row.ToArray())
        Next
        Return Answer(cols, rows)
    End Function

    ' asist.tard: the days with non-compliance (tardiness, early exit or absence).
    Function Tard(r As Req) As String
        Dim f1, f2 As Date
        RangeOf(r, "fec1", "fec2", f1, f2)
        Dim extra = ExtraCols(r)
        Dim cols As New List(Of String) From {"codregistro", "archivo", "fecha", "Id Trabajador", "Nombre", "Ingreso Horario", "Ingreso Real",
            "Tolerancia", "Tardanza", "Salida Horario", "Salida Real", "Salida Anticipada", "Falta", "Observacion"}
        cols.AddRange(extra)
        Dim rows As New List(Of String())
        For Each w In Workers(r, FirstOf(r, "usu"))
            For Each j In DaysOf(w, f1, f2, True)
                If j.Tardiness() = 0 AndAlso j.ExitShort() = 0 AndAlso Not (j.Absent() AndAlso DayStatus(j) = 0) Then Continue For
                Dim archivo As String = Query("SELECT COALESCE(MAX(archivo), '0') AS a FROM justificacion WHERE codusuario = @p0 AND isodate(fecha) = @p1 AND COALESCE(archivo, '0') NOT IN ('', '0')", j.Codusuario, Iso(j.Fecha))(0)("a")
                Dim row As New List(Of String) From {j.Codregistro, archivo, Dd(j.Fecha), j.Enroll, j.Nombre, Tt(j.Inijor), Tt(j.InReal), CStr(j.Initol),
                    CStr(j.Tardiness()), Tt(j.Finjor), Tt(j.OutReal), CStr(j.ExitShort()), If(j.Absent(), "Si", "No"), j.Obs}
                row.AddRange(ExtraVals(extra, j.Codusuario, j.Shift.Nombre))
                rows.Add(row.ToArray())
            Next
        Next
        Return Answer(cols, rows)
    End Function

    ' asist.mintrab: daily entry, exit and worked hours (labour-ministry format).
    Function MinTrab(r As Req) As String
        Dim f1, f2 As Date
        RangeOf(r, "fec1", "fec2", f1, f2)
        Dim extra = ExtraCols(r)
        Dim cols As New List(Of String) From {"Id Trabajador", "Nombre", "DNI", "Fecha", "Ingreso", "Salida", "Inicio Refrigerio", "Fin Refrigerio",
            "Horas Trabajadas", "Observacion"}
        cols.AddRange(extra)
        Dim rows As New List(Of String())
        For Each w In Workers(r, FirstOf(r, "usu"))
            For Each j In DaysOf(w, f1, f2, True)
                Dim obs As String = If(j.Feriado <> "", "Feriado", If(j.Rest(), "Descanso", If(j.Absent(), "Falta", j.Obs)))
                Dim row As New List(Of String) From {j.Enroll, j.Nombre, w("dni"), Dd(j.Fecha), Tt(j.InReal), Tt(j.OutReal), Tt(j.BrkIni), Tt(j.BrkFin),
                    If(j.Attended(), Hms(Pos(j.GrossMinutes() - j.BreakTaken())), ""), obs}
                row.AddRange(ExtraVals(extra, j.Codusuario, j.Shift.Nombre))
                rows.Add(row.ToArray())
            Next
        Next
        Return Answer(cols, rows)
    End Function

    ' The worker's latest active contract with its pension regime ("" fields when none).
    Function ContractOf(codusuario As String) As Dictionary(Of String, String)
        Dim l = Query("SELECT x.codcontrato, COALESCE(c.descripcion, '') AS descripcion, COALESCE(x.sueldo, 0) AS sueldo, COALESCE(x.hornoct, 0) AS hornoct, " &
            "COALESCE(strftime('%d/%m/%Y', isodate(x.finicio)), '') AS finicio, COALESCE(strftime('%d/%m/%Y', isodate(x.fcese)), '') AS fcese, COALESCE(x.cuspp, '') AS cuspp, " &
            "COALESCE(p.descripcion, '') AS regimen, COALESCE(NULLIF(c.aporteregpensionario, ''), p.descuento, 0) AS aporte " &
            "FROM trabajadorxcontrato x LEFT JOIN contrato c ON c.codcontrato = x.codcontrato LEFT JOIN regimenpensionario p ON p.codregimenpensionario = c.codregimenpensionario " &
            "WHERE x.codusuario = @p0 ORDER BY COALESCE(x.activo, 1) DESC, x.codtrabajadorxcontrato DESC LIMIT 1", codusuario)
        If l.Count > 0 Then Return l(0)
        Dim empty As New Dictionary(Of String, String)
        For Each k In {"codcontrato", "descripcion", "finicio", "fcese", "cuspp", "regimen"}
            empty(k) = ""
        Next
        empty("sueldo") = "0" : empty("hornoct") = "0" : empty("aporte") = "0"
        Return empty
    End Function

    ' Amount of a labour concept of the worker for the month of fecha.
    Function ConceptAmount(codusuario As String, concepto As String, fecha As Date) As Double
        Return Dbl(Query("SELECT COALESCE(SUM(monto), 0) AS m FROM trabajadorxconceptoslab WHERE codusuario = @p0 AND codconceptolab = @p1 AND substr(isodate(periodo), 1, 7) = @p2",
                        codusuario, concepto, fecha.ToString("yyyy-MM", CultureInfo.InvariantCulture))(0)("m"))
    End Function

    ' Pay of a worker's month: f1..f2 real, f1a..f2a simulated as scheduled.
    Class Pay
        Public C As Dictionary(Of String, String)
        Public T As Totals
        Public Sueldo, AsigFam, HeMonto, Noct, DescFaltas, DescTard, Ingresos, Base, Pension, Renta, Neto, EsSalud As Double
    End Class

    Function PayOf(w As Dictionary(Of String, String), f1 As Date, f2a As Date, simFrom As Date?) As Pay
        Dim p As New Pay()
        p.C = ContractOf(w("codusuario"))
        p.T = TotalsOf(w, f1, f2a, simFrom)
        p.Sueldo = Dbl(p.C("sueldo"))
        Dim hora As Double = Math.Round(p.Sueldo / 30 / 8, 2)
        p.AsigFam = ConceptAmount(w("codusuario"), "0201", f1)
        p.Noct = ConceptAmount(w("codusuario"), "0303", f1)
        p.Renta = ConceptAmount(w("codusuario"), "0605", f1)
        p.HeMonto = Math.Round(p.T.He25 / 60.0 * hora * 1.25 + p.T.He35 / 60.0 * hora * 1.35, 2)
        p.DescFaltas = Math.Round(p.Sueldo / 30 * p.T.Faltas, 2)
        p.DescTard = Math.Round(hora / 60 * p.T.Tardanza, 2)
        p.Ingresos = p.Sueldo + p.AsigFam + p.HeMonto + p.Noct
        p.Base = Math.Max(0, p.Ingresos - p.DescFaltas - p.DescTard)
        p.Pension = Math.Round(p.Base * Dbl(p.C("aporte")) / 100, 2)
        p.EsSalud = Math.Round(p.Base * 0.09, 2)
        p.Neto = Math.Round(p.Base - p.Pension - p.Renta, 2)
        Return p
    End Function

    ' asist.plan: payroll sheet, one row per worker. Parte_sueldo (@4) is removed by the client
    ' after it inserts the salary parts at 6, so the columns from @6 on keep their positions
    ' (@23 counted working time opens the payroll simulation, @25 tardiness the tardiness one).
    Function Plan(r As Req) As String
        Dim f1 As Date = If(DateArg(r, "f1"), Date.Today)
        Dim f2 As Date = If(DateArg(r, "f2"), f1)
        Dim f1a As Date? = DateArg(r, "f1a")
        Dim f2a As Date = If(DateArg(r, "f2a"), f2)
        Dim cols As New List(Of String) From {"Id Trabajador", "Nombre", "DNI", "Sueldo", "Parte_sueldo", "Contrato", "Fecha Ingreso", "Regimen Pensionario",
            "Asignacion Familiar", "Dias Laborables", "Dias Efectivos", "Faltas", "Descuento Faltas", "Minutos HE 25%", "Minutos HE 35%", "Monto Horas Extra",
            "Horas Nocturnas", "Total Ingresos", "Descuento Tardanza", "Base Imponible", "Aporte Pension", "Renta Quinta", "Neto a Pagar",
            "Jornada Contabilizada", "EsSalud", "Tardanza"}
        Dim rows As New List(Of String())
        For Each w In Workers(r, FirstOf(r, "pnlenrollnum", "enrollnum"))
            Dim p As Pay = PayOf(w, f1, f2a, f1a)
            Dim laborables As Integer = p.T.Efectivos + p.T.Faltas
            rows.Add({w("enrollnumber"), w("nombres"), w("dni"), Num(p.Sueldo), "1", p.C("descripcion"), p.C("finicio"), p.C("regimen"),
                Num(p.AsigFam), CStr(laborables), CStr(p.T.Efectivos), CStr(p.T.Faltas), Num(p.DescFaltas), CStr(p.T.He25), CStr(p.T.He35), Num(p.HeMonto),
                Num(p.Noct), Num(p.Ingresos), Num(p.DescTard), Num(p.Base), Num(p.Pension), Num(p.Renta), Num(p.Neto),
                Hms(p.T.Counted), Num(p.EsSalud), CStr(p.T.Tardanza)})
        Next
        Return Answer(cols, rows)
    End Function

    ' asist.lstbol: payslips, a block of 26 rows per worker in columns a..h.
    Function LstBol(r As Req) As String
        Dim f1 As Date = If(DateArg(r, "fecha1"), Date.Today)
        Dim f2 As Date = If(DateArg(r, "fecha2"), f1)
        Dim f1a As Date? = DateArg(r, "fecha1a")
        Dim f2a As Date = If(DateArg(r, "fecha2a"), f2)
        Dim cols As New List(Of String) From {"idlineaboleta", "a", "b", "c", "d", "e", "f", "g", "h"}
        Dim rows As New List(Of String())
        Dim empresa = Query("SELECT COALESCE(razonsocial, '') AS razonsocial, COALESCE(ruc, '') AS ruc FROM empresa WHERE codempresa = @p0", r.Value("codempresa"))
        Dim razon As String = If(empresa.Count > 0, empresa(0)("razonsocial"), ""), ruc As String = If(empresa.Count > 0, empresa(0)("ruc"), "")
        Dim line As Integer = 0
        For Each w In Workers(r, FirstOf(r, "errnum"))
            Dim p As Pay = PayOf(w, f1, f2a, f1a)
            Dim cargo As String = Query("SELECT COALESCE(c.nombre, '') AS n FROM usuario u LEFT JOIN cargo c ON c.codcargo = u.codcargo WHERE u.codusuario = @p0", w("codusuario"))(0)("n")
            Dim blank As String = "---------------"
            Dim b(25)() As String
            For i As Integer = 0 To 25
                b(i) = {blank, "", "", "", "", "", "", ""}
            Next
            b(0) = {"", "", "", "BOLETA DE PAGO", "", "", "", ""}
            b(1) = {"Empresa", razon, "", "", "RUC", ruc, "", ""}
            b(2) = {"Periodo", Dd(f1) & " al " & Dd(f2a), "", "", "", "", "", ""}
            b(3) = {"Trabajador", w("nombres"), "", "", "DNI", w("dni"), "", ""}
            b(4) = {"Id Trabajador", w("enrollnumber"), "", "", "Cargo", cargo, "", ""}
            b(5) = {"Contrato", p.C("codcontrato"), p.C("descripcion"), "", "", "Horas extra", Num((p.T.He25 + p.T.He35) / 60.0), ""}
            b(6) = {"Fecha ingreso", p.C("finicio"), "", "", "Fecha cese", p.C("fcese"), "", ""}
            b(7) = {"Regimen pensionario", p.C("regimen"), "", "", "CUSPP", p.C("cuspp"), "", ""}
            b(8) = {"Dias laborados", CStr(p.T.Efectivos), "Faltas", CStr(p.T.Faltas), "Tardanza (min)", CStr(p.T.Tardanza), "", ""}
            b(10) = {"INGRESOS", "", "DESCUENTOS", "", "APORTES TRABAJADOR", "", "APORTES EMPLEADOR", ""}
            b(12) = {"Concepto", "Monto", "Concepto", "Monto", "Concepto", "Monto", "Concepto", "Monto"}
            b(13) = {"Remuneracion basica", Num(p.Sueldo), "Faltas", Num(p.DescFaltas), "", "", "EsSalud", Num(p.EsSalud)}
            b(14) = {"Asignacion familiar", Num(p.AsigFam), "Tardanzas", Num(p.DescTard), "", "", "", ""}
            b(15) = {"Horas extra", Num(p.HeMonto), "", "", "", "", "", ""}
            b(16) = {"Horas nocturnas", Num(p.Noct), "", "", "", "", "", ""}
            b(17) = {"Total ingresos", Num(p.Ingresos), "", "", "Aporte pension", Num(p.Pension), "EsSalud", Num(p.EsSalud)}
            b(19) = {"", "", "Remuneracion computable", Num(p.Base), "", "", "", ""}
            b(21) = {"", "", "Base imponible", Num(p.Base), "Total aportes", Num(p.Pension), "", ""}
            b(23) = {"", "", "Neto a pagar", Num(p.Neto), "Renta quinta", Num(p.Renta), "", ""}
            For i As Integer = 0 To 25
                line += 1
                Dim row As New List(Of String) From {CStr(line)}
                row.AddRange(b(i))
                rows.Add(row.ToArray())
            Next
        Next
        Return Answer(cols, rows)
    End Function

    ' asist.lstfaltas1: status of every day of f1..f2 (see DayStatus).
    Function LstFaltas(r As Req) As String
        Dim cols As New List(Of String) From {"fecha", "estado"}
        Dim rows As New List(Of String())
        Dim w = WorkerByEnroll(r.Value("enrollnumber"))
        If w IsNot Nothing Then
            For Each j In DaysOf(w, DateArg(r, "f1").Value, DateArg(r, "f2").Value, True)
                If j.Indx = 1 Then rows.Add({Dd(j.Fecha), CStr(DayStatus(j))})
            Next
        End If
        Return Answer(cols, rows)
    End Function

    ' asist.lsthefer1: the holidays of f1..f2 and what the worker did on them.
    Function LstHeFer(r As Req) As String
        Dim cols As New List(Of String) From {"Fecha", "Feriado", "Ingreso Real", "Salida Real", "Minutos Trabajados", "Laborado"}
        Dim rows As New List(Of String())
        Dim w = WorkerByEnroll(r.Value("enrollnumber"))
        If w IsNot Nothing Then
            For Each j In DaysOf(w, DateArg(r, "f1").Value, DateArg(r, "f2").Value, True)
                If j.Feriado = "" OrElse j.Indx <> 1 Then Continue For
                rows.Add({Dd(j.Fecha), j.Feriado, Tt(j.InReal), Tt(j.OutReal), CStr(Pos(j.GrossMinutes() - j.BreakTaken())), If(j.Attended(), "Si", "No")})
            Next
        End If
        Return Answer(cols, rows)
    End Function

    ' asist.lsthe1: daily minutes for overtime (exactly 15 columns).
    Function LstHe(r As Req) As String
        Dim cols As New List(Of String) From {"fecha", "Ingreso Real", "Ingreso Contabilizado", "Ingreso Horario", "Salida Real", "Salida Contabilizada",
            "Salida Horario", "Inicio Refrigerio", "Fin Refrigerio", "Minutos Jornada", "Minutos Totales", "Minutos Refrigerio", "Minutos Extra",
            "Minutos Trabajados", "Minutos Compensados"}
        Dim rows As New List(Of String())
        Dim w = WorkerByEnroll(r.Value("enrollnumber"))
        If w IsNot Nothing Then
            For Each j In DaysOf(w, DateArg(r, "f1").Value, DateArg(r, "f2").Value, True)
                If j.Shift.Cod = "" AndAlso Not j.Attended() Then Continue For
                If j.Rest() AndAlso Not j.Attended() Then
                    rows.Add({Dd(j.Fecha), "", "", "", "", "", "Descanso", "", "", "", "", "", "", "", ""})
                    Continue For
                End If
                rows.Add({Dd(j.Fecha), Tt(j.InReal), Tt(j.InCont), Tt(j.Inijor), Tt(j.OutReal), Tt(j.OutCont), Tt(j.Finjor), Tt(j.BrkIni), Tt(j.BrkFin),
                    CStr(j.SchedMinutes()), CStr(j.GrossMinutes()), CStr(j.BreakTaken()), CStr(j.Overtime()), CStr(j.WorkedMinutes()),
                    CStr(CompMinutes(j.Codusuario, j.Fecha, False))})
            Next
        End If
        Return Answer(cols, rows)
    End Function

    ' asist.lstincjor / lstincjor2: daily non-compliance (exactly 11 columns, @7..@10 T or "").
    Function LstIncJor(r As Req, enroll As Object, f1 As Date, f2 As Date, simFrom As Date?) As String
        Dim cols As New List(Of String) From {"fecha", "Ingreso Real", "Ingreso Contabilizado", "Ingreso Horario", "Salida Real", "Salida Contabilizado",
            "Salida Horario", "Incumplimiento Ingreso", "Incumplimiento Salida", "Incumplimiento por Falta", "Tiempo Compensado"}
        Dim rows As New List(Of String())
        Dim w = WorkerByEnroll(enroll)
        If w IsNot Nothing Then
            For Each j In DaysOf(w, f1, f2, True, simFrom)
                If j.Shift.Cod = "" AndAlso Not j.Attended() Then Continue For
                Dim comp As Integer = CompMinutes(j.Codusuario, j.Fecha, False)
                rows.Add({Dd(j.Fecha), Tt(j.InReal), Tt(j.InCont), Tt(j.Inijor), Tt(j.OutReal), Tt(j.OutCont), If(j.Rest(), "Descanso", Tt(j.Finjor)),
                    HmsOrEmpty(j.EntryShort()), HmsOrEmpty(j.ExitShort()), HmsOrEmpty(If(DayStatus(j) = 0, j.AbsentMinutes(), 0)), HmsOrEmpty(comp)})
            Next
        End If
        Return Answer(cols, rows)
    End Function

    ' asist.detrepasist (31 columns, full = True) and asist.repdet2 (28 columns): the detailed
    ' attendance of the worker's days.
    Function DetRep(r As Req, enroll As Object, f1 As Date, f2 As Date, simFrom As Date?, full As Boolean) As String
        Dim cols As New List(Of String)
        cols.Add("Fecha")
        If full Then cols.AddRange({"Minutos Excedente Ingreso", "Minutos Excedente Contabilizados"})
        cols.AddRange({"Ingreso Real", "Ingreso Contabilizado", "Ingreso Horario", "Ingreso Incumplido", "Ingreso Anticipado", "Salida Real",
            "Salida Contabilizada", "Salida Horario", "Salida Incumplida", "Salida Excedente", "Observacion ControlAcceso", "Inicio Descanso",
            "Fin Descanso", "Total Descanso", "Total Jornada Incumplida", "Jornada Bruta Real Laborada", "Jornada Real Laborada",
            "Jornada Laboral Horario", "Jornada Excedente", "Jornada Exedente Para Compensacion", "Observacion Jornada Excendente Compensacion",
            "Jornada Excedente Para Hora Extra", "Observacion Jornada Excendente Hora Extra", "Jornada Excedente Indefinida",
            "Jornada Adicional Por Compensacion", "Observacion Jornada Adicional Por Compensacion", "Jornada Adicional Por Hora Extra"})
        If full Then cols.Add("ffer")
        Dim rows As New List(Of String())
        Dim w = WorkerByEnroll(enroll)
        If w IsNot Nothing Then
            For Each j In DaysOf(w, f1, f2, True, simFrom)
                Dim obs As String = j.Obs
                If j.Shift.Cod = "" AndAlso Not j.Attended() Then obs = "Sin horario"
                If j.Rest() Then obs = "Descanso"
                If j.Feriado <> "" Then obs = If(j.Attended(), "Excepcion feriado", "Feriado")
                Dim compIn As Integer = CompMinutes(j.Codusuario, j.Fecha, False)
                Dim compOut As Integer = CompMinutes(j.Codusuario, j.Fecha, True)
                Dim row As New List(Of String)
                row.Add(Dd(j.Fecha))
                If full Then row.AddRange({Hms(j.Late()), Hms(j.Tardiness())})
                row.AddRange({Tt(j.InReal), Tt(j.InCont), Tt(j.Inijor), HmsOrEmpty(j.EntryShort()), HmsOrEmpty(j.EntryEarly()), Tt(j.OutReal),
                    Tt(j.OutCont), If(j.Rest(), "Descanso", Tt(j.Finjor)), HmsOrEmpty(j.ExitShort()), HmsOrEmpty(j.Overtime()), obs, Tt(j.BrkIni),
                    Tt(j.BrkFin), Hms(j.BreakTaken()), Hms(j.EntryShort() + j.ExitShort() + If(DayStatus(j) = 0, j.AbsentMinutes(), 0)),
                    Hms(j.GrossMinutes()), Hms(j.CountedMinutes()), Hms(j.SchedMinutes()), Hms(j.Overtime()), Hms(compOut, "-"), "",
                    Hms(Pos(j.Overtime() - compOut)), "", Hms(0), If(full AndAlso j.Rest(), "Descanso", Hms(compIn, "+")), "", Hms(0)})
                If full Then row.Add(If(j.Feriado <> "", j.Feriado, ""))
                rows.Add(row.ToArray())
            Next
        End If
        Return Answer(cols, rows)
    End Function

    ' asist.incumpxfechaxusu: always one row; incjoring = minutes late in all (T),
    ' incjoringtol = minutes late past the tolerance (T).
    Function IncumpXFecha(r As Req) As String
        Dim late As Integer = 0, tard As Integer = 0
        Dim w = WorkerByEnroll(r.Value("enrollnumber"))
        If w IsNot Nothing Then
            For Each j In DaysOf(w, DateArg(r, "f1").Value, DateArg(r, "f2").Value, True)
                late += j.Late()
                tard += j.Tardiness()
            Next
        End If
        Return Answer(New List(Of String) From {"incjoring", "incjoringtol"}, New List(Of String()) From {New String() {Hms(late), Hms(tard)}})
    End Function

    ' asist.lsttardanza1: the worked days with a scheduled entry (exactly 12 columns).
    Function LstTardanza(r As Req) As String
        Dim cols As New List(Of String) From {"Fecha", "Ingreso Real", "Ingreso Contabilizado", "Ingreso Horario", "Tolerancia", "Minutos Hasta Tolerancia",
            "Minutos Antes Tolerancia", "Minutos Total Dentro Tolerancia", "Minutos Despues Tolerancia", "Total Tardanza", "hora_noct", "inc_en_tardanza"}
        Dim rows As New List(Of String())
        Dim w = WorkerByEnroll(r.Value("enrollnumber"))
        If w IsNot Nothing Then
            For Each j In DaysOf(w, DateArg(r, "f1").Value, DateArg(r, "f2").Value, True)
                If j.Inijor Is Nothing OrElse j.InReal Is Nothing Then Continue For
                Dim inside As Integer = Math.Min(j.Late(), j.Initol)
                rows.Add({Dd(j.Fecha), Tt(j.InReal), Tt(j.InCont), Tt(j.Inijor), CStr(j.Initol), CStr(j.Initol), CStr(inside), CStr(inside),
                    CStr(j.Tardiness()), CStr(j.Tardiness()), If(j.Shift.Frecuencia = "2", "1", "0"), If(j.Tardiness() > 0, "1", "0")})
            Next
        End If
        Return Answer(cols, rows)
    End Function

    ' ---------------------------------------------------------------- month processing

    Const SincroCols As String = "enrollnumber, codusuario, nombre, fecha, codusuarioaut, indxhorario, ingreso, salida, iniref, finref, ingreso2, salida2, inijor, initol, finjor, fintol, inibreak, inibtol, finbreak, finbtol, ab"

    Function DtCol(c As String) As String
        Return "COALESCE(strftime('%d/%m/%Y %H:%M:%S', " & c & "), '') AS " & c
    End Function

    ' asist.sincrocomp1: the stored daily records of the month for set indx (ingreso2/salida2 are
    ' the real entry and exit, stored as ingresoreal/salidareal).
    Function SincroComp(r As Req) As String
        Return Sel(r, "SELECT enrollnumber, codusuario, COALESCE(nombre, '') AS nombre, strftime('%d/%m/%Y', fecha) AS fecha, COALESCE(codusuarioaut, '') AS codusuarioaut, " &
            "COALESCE(indxhorario, 1) AS indxhorario, " & DtCol("ingreso") & ", " & DtCol("salida") & ", " & DtCol("iniref") & ", " & DtCol("finref") & ", " &
            "COALESCE(strftime('%d/%m/%Y %H:%M:%S', ingresoreal), '') AS ingreso2, COALESCE(strftime('%d/%m/%Y %H:%M:%S', salidareal), '') AS salida2, " &
            DtCol("inijor") & ", COALESCE(initol, 0) AS initol, " & DtCol("finjor") & ", COALESCE(fintol, 0) AS fintol, " & DtCol("inibreak") &
            ", COALESCE(inibtol, 0) AS inibtol, " & DtCol("finbreak") & ", COALESCE(finbtol, 0) AS finbtol, COALESCE(ab, 0) AS ab " &
            "FROM asistencia WHERE strftime('%m', fecha) = printf('%02d', @val1) AND strftime('%Y', fecha) = @val2 AND COALESCE(indxhorario, 1) = CAST(@indx AS INTEGER) " &
            "ORDER BY codusuario, fecha")
    End Function

    ' asist.sincro1: the daily records of the month for set indx computed from punches and schedules.
    Function Sincro(r As Req) As String
        Dim y As Integer = CInt(r.Value("val2")), m As Integer = CInt(r.Value("val1")), indx As Integer = CInt(If(IsDBNull(r.Value("indx")), "1", r.Value("indx")))
        Dim f1 As New Date(y, m, 1)
        Dim f2 As Date = f1.AddMonths(1).AddDays(-1)
        Dim rows As New List(Of String())
        For Each w In Query("SELECT codusuario, enrollnumber, COALESCE(nombres, '') AS nombres, COALESCE(dni, '') AS dni FROM usuario ORDER BY codusuario")
            For Each j In DaysOf(w, f1, f2, False)
                If j.Indx <> indx OrElse Not j.Scheduled() Then Continue For
                rows.Add({j.Enroll, j.Codusuario, j.Nombre, Dd(j.Fecha), "", CStr(j.Indx), Dt(j.InCont), Dt(j.OutCont), Dt(j.BrkIni), Dt(j.BrkFin),
                    Dt(j.InReal), Dt(j.OutReal), Dt(j.Inijor), CStr(j.Initol), Dt(j.Finjor), CStr(j.Fintol), Dt(j.Inibreak), CStr(j.Inibtol),
                    Dt(j.Finbreak), CStr(j.Finbtol), j.Shift.AutoBreak})
            Next
        Next
        Dim cols As New List(Of String)
        For Each c As String In SincroCols.Split(","c)
            cols.Add(c.Trim())
        Next
        Return Answer(cols, rows)
    End Function

    ' ---------------------------------------------------------------- punches (asistencia.*)

    ' Slot type name of a punch, its shift day's schedule and next-day flags (asistencia.dtbt).
    Function PunchRow(p As Dictionary(Of String, String), earlier As List(Of Date)) As String()
        Dim at As Date = ParseWhen(p("fechahora")).Value
        Dim tipo As String = "No identificado"
        Dim s As Shift = Nothing
        Dim hit As Slot = Nothing
        For Each back As Integer In {0, 1}
            Dim cand As Shift = ShiftOn(p("codusuario"), at.Date.AddDays(-back))
            If s Is Nothing AndAlso back = 0 Then s = cand
            For Each sl In cand.Slots.Values
                If at >= sl.Desde AndAlso at <= sl.Hasta Then hit = sl : s = cand
            Next
            If hit IsNot Nothing Then Exit For
        Next
        If hit IsNot Nothing Then
            tipo = Query("SELECT COALESCE(nombre, '') AS n FROM tipjornada WHERE codtipjornada = @p0", hit.Tipo)(0)("n")
            For Each e In earlier
                If e >= hit.Desde AndAlso e < at Then tipo &= "+" : Exit For
            Next
        End If
        If p("def_manual") <> "" Then tipo = "Definido como: " & p("def_manual")
        Dim set2 As Boolean = hit IsNot Nothing AndAlso hit.Tipo > 4
        Dim sIn As Slot = SlotOf(s, If(set2, 5, 1)), sOut As Slot = SlotOf(s, If(set2, 6, 2))
        Dim row As New List(Of String) From {p("codregistrobt"), p("enrollnumber"), p("nombre"), Dd(at), Tt(at), tipo,
            If(sIn Is Nothing, "", Tt(sIn.Hora)), If(sOut Is Nothing, "", Tt(sOut.Hora)), p("he_extraida"), p("lector"), p("file"), Dt(at)}
        For t As Integer = 1 To 8
            Dim sl As Slot = SlotOf(s, t)
            row.Add(If(sl Is Nothing, If(t <= 2, "0", ""), CStr(sl.Sigdia)))
        Next
        Return row.ToArray()
    End Function

    Function Dtbt(r As Req) As String
        Dim f1 As Date? = DateArg(r, "val2"), f2 As Date? = f1
        If f1 Is Nothing Then f1 = DateArg(r, "val3") : f2 = DateArg(r, "val4")
        Dim extra = ExtraCols(r)
        Dim cols As New List(Of String) From {"codregistrobt", "Id Trabajador", "Trabajador", "Registro", "Hora", "Tip.Reg", "HrioIng", "HrioSal",
            "he_extraida", "Lector", "file", "FechaHora", "sigdia1", "sigdia2", "sigdia3", "sigdia4", "sigdia5", "sigdia6", "sigdia7", "sigdia8"}
        cols.AddRange(extra)
        Dim emp As Object = r.Value("joinemp")
        Dim list = Query("SELECT m.codregistrobt, m.enrollnumber, COALESCE(m.nombre, u.nombres, '') AS nombre, m.fechahora, COALESCE(m.def_manual, '') AS def_manual, " &
            "COALESCE(m.he_extraida, 0) AS he_extraida, COALESCE(k.nombre, m.codmachine, '') AS lector, COALESCE(u.codusuario, '') AS codusuario, " &
            "CASE WHEN EXISTS (SELECT 1 FROM archivo a WHERE a.nombre = 'Firma_' || m.enrollnumber || '.jpg') THEN 'Firma_' || m.enrollnumber || '.jpg' ELSE '' END AS file " &
            "FROM marcacion m LEFT JOIN usuario u ON u.enrollnumber = m.enrollnumber LEFT JOIN marcador k ON CAST(k.idmarcador AS TEXT) = CAST(m.codmachine AS TEXT) " &
            "WHERE (@p0 IS NULL OR m.enrollnumber = @p0) AND (@p1 IS NULL OR date(m.fechahora) >= @p1) AND (@p2 IS NULL OR date(m.fechahora) <= @p2) " &
            "AND (@p3 IS NULL OR COALESCE(m.procesado, 0) = CAST(@p3 AS INTEGER)) AND (@p4 IS NULL OR k.nombre = @p4) " &
            "AND (@p5 IS NULL OR u.codusuario IN (SELECT codusuario FROM trabajadorxempresa WHERE codempresa = @p5)) " &
            "AND (@p6 IS NULL OR u.codusuario IN (SELECT codusuario FROM trabajadorxsede WHERE codsede = @p6)) " &
            "AND (@p7 IS NULL OR u.codusuario IN (SELECT codusuario FROM trabajadorxarea WHERE codarea = @p7)) " &
            "ORDER BY m.enrollnumber, m.fechahora",
            r.Value("val1"), If(f1 Is Nothing, Nothing, Iso(f1.Value)), If(f2 Is Nothing, Nothing, Iso(f2.Value)), r.Value("val6"), r.Value("val5"),
            emp, r.Value("joinsede"), r.Value("joinarea"))
        Dim rows As New List(Of String())
        For Each p In list
            Dim day As Date = ParseWhen(p("fechahora")).Value.Date
            Dim row As New List(Of String)(PunchRow(p, PunchesOf(p("enrollnumber"), day, day)))
            row.AddRange(ExtraVals(extra, p("codusuario"), ""))
            rows.Add(row.ToArray())
        Next
        Return Answer(cols, rows)
    End Function

    ' ---------------------------------------------------------------- daily records (asistencia2.*)

    ' The asistencia column a client token names (asistencia2.updasist1 / insert9).
    Function RecordColumn(tag As String) As String
        Select Case tag
            Case "ingreso", "salida", "ingresoreal", "salidareal" : Return tag
            Case "inirefrigerio" : Return "iniref"
            Case "finrefrigerio" : Return "finref"
        End Select
        Return ""
    End Function

    ' asistencia2.updasist1 / insert9: sets one time (and its real one) of the worker's record of
    ' fech, set indx; the record is made when missing.
    Function SetRecordTime(r As Req) As String
        Dim w = WorkerByEnroll(r.Value("errn"))
        If w Is Nothing Then Return WriteReply("1")
        Dim fecha As Date = DateArg(r, "fech").Value
        Dim indx As String = If(IsDBNull(r.Value("indx")), "1", CStr(r.Value("indx")))
        Dim c1 As String = RecordColumn(CStr(If(IsDBNull(r.Value("campo1")), "", r.Value("campo1"))))
        Dim c2 As String = RecordColumn(CStr(If(IsDBNull(r.Value("campo2")), "", r.Value("campo2"))))
        If c1 = "" Then Return WriteReply("1")
        Exec("INSERT INTO asistencia (codusuario, enrollnumber, nombre, fecha, indxhorario) SELECT @p0, @p1, @p2, @p3, @p4 " &
             "WHERE NOT EXISTS (SELECT 1 FROM asistencia WHERE codusuario = @p0 AND fecha = @p3 AND COALESCE(indxhorario, 1) = CAST(@p4 AS INTEGER))",
             w("codusuario"), w("enrollnumber"), w("nombres"), Iso(fecha), indx)
        Dim v1 As Object = IsoDt(OnDay(fecha, CStr(If(IsDBNull(r.Value("val1")), "", r.Value("val1")))))
        Exec("UPDATE asistencia SET " & c1 & " = @p0, codusuarioaut = @p1, obs = @p2 WHERE codusuario = @p3 AND fecha = @p4 AND COALESCE(indxhorario, 1) = CAST(@p5 AS INTEGER)",
             v1, r.Value("cusu"), r.Value("obs"), w("codusuario"), Iso(fecha), indx)
        If c2 <> "" Then
            Dim v2 As Object = IsoDt(OnDay(fecha, CStr(If(IsDBNull(r.Value("val2")), "", r.Value("val2")))))
            Exec("UPDATE asistencia SET " & c2 & " = @p0 WHERE codusuario = @p1 AND fecha = @p2 AND COALESCE(indxhorario, 1) = CAST(@p3 AS INTEGER)", v2, w("codusuario"), Iso(fecha), indx)
        End If
        Return WriteReply("0")
    End Function

    ' asistencia2.asistencia2: the stored time (HORA) of a slot type's column.
    Function RecordHora(r As Req) As String
        Dim name As String = CStr(If(IsDBNull(r.Value("val1")), "", r.Value("val1")))
        Dim indx As String = If(name.EndsWith("2"), "2", "1")
        Dim col As String = RecordColumn(name.TrimEnd("2"c).ToLowerInvariant().Replace("inicio_refrigerio", "inirefrigerio").Replace("fin_refrigerio", "finrefrigerio"))
        If col = "" Then Return Answer(New List(Of String), New List(Of String()))
        Return Sel(r, "SELECT COALESCE(strftime('%H:%M:%S', " & col & "), '') AS HORA FROM asistencia a JOIN usuario u ON u.codusuario = a.codusuario " &
                   "WHERE u.enrollnumber = @val2 AND a.fecha = isodate(@val3) AND COALESCE(a.indxhorario, 1) = " & indx)
    End Function

    ' asistencia2.addasist3: a daily record entered in the access-control grid; its schedule comes
    ' from the worker's slots tj1..tj4 that day.
    Function AddAsist3(r As Req) As String
        Dim w = WorkerByEnroll(r.Value("enrllnum"))
        If w Is Nothing Then Return WriteReply("1")
        Dim fecha As Date = DateArg(r, "fech").Value
        Dim s As Shift = ShiftOn(w("codusuario"), fecha)
        Dim sl(3) As Slot
        For i As Integer = 0 To 3
            Dim v As Object = r.Value("tj" & (i + 1))
            If Not IsDBNull(v) AndAlso IsNumeric(v) Then sl(i) = SlotOf(s, CInt(v))
        Next
        Dim sd1 As Integer = CInt(Val(If(IsDBNull(r.Value("sigdia1")), "0", r.Value("sigdia1"))))
        Dim sd2 As Integer = CInt(Val(If(IsDBNull(r.Value("sigdia2")), "0", r.Value("sigdia2"))))
        Exec("INSERT INTO asistencia (codusuario, enrollnumber, nombre, fecha, indxhorario, ingreso, ingresoreal, salida, salidareal, sigdia1, sigdia2, ab, obs, codusuarioaut, " &
             "inijor, initol, finjor, fintol, inibreak, inibtol, finbreak, finbtol) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, " &
             "@p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21)",
             w("codusuario"), w("enrollnumber"), w("nombres"), Iso(fecha), If(IsDBNull(r.Value("indxhor")), "1", r.Value("indxhor")),
             IsoDt(OnDay(fecha, CStr(If(IsDBNull(r.Value("inicont")), "", r.Value("inicont"))), sd1)),
             IsoDt(OnDay(fecha, CStr(If(IsDBNull(r.Value("inireal")), "", r.Value("inireal"))), sd1)),
             IsoDt(OnDay(fecha, CStr(If(IsDBNull(r.Value("salcont")), "", r.Value("salcont"))), sd2)),
             IsoDt(OnDay(fecha, CStr(If(IsDBNull(r.Value("salreal")), "", r.Value("salreal"))), sd2)),
             sd1, sd2, If(IsDBNull(r.Value("autobk")), s.AutoBreak, r.Value("autobk")), r.Value("obs"), r.Value("val1"),
             SlotTime(sl(0)), SlotTol(sl(0)), SlotTime(sl(1)), SlotTol(sl(1)), SlotTime(sl(2)), SlotTol(sl(2)), SlotTime(sl(3)), SlotTol(sl(3)))
        Return WriteReply("0")
    End Function

    Function SlotTime(sl As Slot) As Object
        If sl Is Nothing Then Return DBNull.Value
        Return IsoDt(sl.Hora)
    End Function

    Function SlotTol(sl As Slot) As Object
        If sl Is Nothing Then Return 0
        Return sl.Tol
    End Function

    ' asistencia2.updasist2: the record edited in the access-control grid (codreg).
    Function UpdAsist2(r As Req) As String
        Dim x = Query("SELECT fecha FROM asistencia WHERE codregistro = @p0", r.Value("codreg"))
        If x.Count = 0 Then Return WriteReply("1")
        Dim fecha As Date = Date.ParseExact(x(0)("fecha"), "yyyy-MM-dd", CultureInfo.InvariantCulture)
        Dim sd1 As Integer = CInt(Val(If(IsDBNull(r.Value("sigdia1")), "0", r.Value("sigdia1"))))
        Dim sd2 As Integer = CInt(Val(If(IsDBNull(r.Value("sigdia2")), "0", r.Value("sigdia2"))))
        Dim t = Function(k As String, extra As Integer) IsoDt(OnDay(fecha, CStr(If(IsDBNull(r.Value(k)), "", r.Value(k))), extra))
        Exec("UPDATE asistencia SET codusuarioaut = @p0, ingreso = @p1, ingresoreal = @p2, sigdia1 = @p3, salida = @p4, salidareal = @p5, sigdia2 = @p6, " &
             "iniref = @p7, finref = @p8, obs = @p9, inijor = @p10, initol = @p11, finjor = @p12, fintol = @p13, inibreak = @p14, inibtol = @p15, " &
             "finbreak = @p16, finbtol = @p17, ab = @p18 WHERE codregistro = @p19",
             r.Value("val1"), t("inicont", sd1), t("inireal", sd1), sd1, t("salcont", sd2), t("salreal", sd2), sd2, t("iniref", 0), t("finref", 0),
             r.Value("obs"), t("inijor", 0), r.Value("initol"), t("finjor", 0), r.Value("fintol"), t("inibjor", 0), r.Value("inibtol"),
             t("finbjor", 0), r.Value("finbtol"), r.Value("autobk"), r.Value("codreg"))
        Return WriteReply("0")
    End Function

    ' asistencia2.lsthornoct: night minutes (22:00-06:00) worked per worker over flab1..flab2.
    Function LstHorNoct(r As Req) As String
        Dim f1 As Date = DateArg(r, "flab1").Value, f2 As Date = If(DateArg(r, "flab2"), f1)
        Dim rows As New List(Of String())
        For Each w In Query("SELECT codusuario, enrollnumber, COALESCE(nombres, '') AS nombres, COALESCE(dni, '') AS dni FROM usuario ORDER BY codusuario")
            Dim n As Integer = 0
            For Each j In DaysOf(w, f1, f2, True)
                n += NightMinutes(j.InReal, j.OutReal)
            Next
            If n > 0 Then rows.Add({w("codusuario"), CStr(n)})
        Next
        Return Answer(New List(Of String) From {"codusuario", "M_nocturnos"}, rows)
    End Function

    ' ---------------------------------------------------------------- registration

    Const MonthWhere As String = " WHERE strftime('%m', fechahora) = printf('%02d', @val1) AND strftime('%Y', fechahora) = @val2"

    Public Sub RegisterMethods()
        ' reports
        AddMethod("asist.detail", AddressOf Detail)
        AddMethod("asist.rpasist", AddressOf RpAsist)
        AddMethod("asist.tard", AddressOf Tard)
        AddMethod("asist.mintrab", AddressOf MinTrab)
        AddMethod("asist.plan", AddressOf Plan)
        AddMethod("asist.lstbol", AddressOf LstBol)
        AddMethod("asist.lstdesc1", Function(r) Sel(r, "SELECT coddescuento AS Codigo, descripcion AS Descripcion, porcentaje AS Porcentaje FROM descuentos ORDER BY coddescuento"))
        AddMethod("asist.lstfaltas1", AddressOf LstFaltas)
        AddMethod("asist.lsthefer1", AddressOf LstHeFer)
        AddMethod("asist.lsthe1", AddressOf LstHe)
        AddMethod("asist.lstincjor", Function(r) LstIncJor(r, r.Value("enrollnumber"), DateArg(r, "f1").Value, DateArg(r, "f2").Value, Nothing))
        AddMethod("asist.lstincjor2", Function(r) LstIncJor(r, r.Value("usu"), DateArg(r, "f1").Value, If(DateArg(r, "f2a"), DateArg(r, "f2").Value), DateArg(r, "f1a")))
        AddMethod("asist.detrepasist", Function(r) DetRep(r, r.Value("enrollnumber"), DateArg(r, "f1").Value, DateArg(r, "f2").Value, Nothing, True))
        AddMethod("asist.repdet2", Function(r) DetRep(r, r.Value("usu"), DateArg(r, "f1").Value, If(DateArg(r, "f2a"), DateArg(r, "f2").Value), DateArg(r, "f1a"), False))
        AddMethod("asist.incumpxfechaxusu", AddressOf IncumpXFecha)
        AddMethod("asist.lsttardanza1", AddressOf LstTardanza)

        ' month processing (RTEvents.ProcesarMes): punches of the month are marked processed when pass 2 ends
        AddMethod("asist.sincroprepare", Function(r) Wr(r, "UPDATE marcacion SET procesado = 0" & MonthWhere))
        AddMethod("asist.sincrocomp1", AddressOf SincroComp)
        AddMethod("asist.sincro1", AddressOf Sincro)
        AddMethod("asist.sincroadd", Function(r) Wr(r, "INSERT INTO asistencia (indxhorario, codusuario, enrollnumber, nombre, fecha, ingreso, salida, iniref, finref, " &
            "ingresoreal, salidareal, inijor, initol, finjor, fintol, inibreak, inibtol, finbreak, finbtol, ab) VALUES (@val1, @val2, @val3, @val4, isodate(@val5), " &
            "isodt(@val6), isodt(@val7), isodt(@val8), isodt(@val9), isodt(@val10), isodt(@val11), isodt(@val12), @val13, isodt(@val14), @val15, isodt(@val16), @val17, " &
            "isodt(@val18), @val19, @val20)"))
        AddMethod("asist.sincroupd", Function(r) Wr(r, "UPDATE asistencia SET nombre = @val1, inijor = isodt(@val2), initol = @val3, finjor = isodt(@val4), fintol = @val5, " &
            "inibreak = isodt(@val6), inibtol = @val7, finbreak = isodt(@val8), finbtol = @val9, ab = @val10 " &
            "WHERE fecha = isodate(@val11) AND codusuario = @val12 AND COALESCE(indxhorario, 1) = CAST(@val13 AS INTEGER)"))
        AddMethod("asist.sincroupd2", Function(r) Wr(r, "UPDATE asistencia SET nombre = @val1, ingreso = isodt(@val2), salida = isodt(@val3), iniref = isodt(@val4), " &
            "finref = isodt(@val5), ingresoreal = isodt(@val6), salidareal = isodt(@val7), inijor = isodt(@val8), initol = @val9, finjor = isodt(@val10), fintol = @val11, " &
            "inibreak = isodt(@val12), inibtol = @val13, finbreak = isodt(@val14), finbtol = @val15, ab = @val16 " &
            "WHERE fecha = isodate(@val17) AND codusuario = @val18 AND COALESCE(indxhorario, 1) = CAST(@val19 AS INTEGER)"))
        AddMethod("asist.sincrodel", Function(r) Wr(r, "DELETE FROM asistencia WHERE fecha = isodate(@val1) AND codusuario = @val2 AND COALESCE(indxhorario, 1) = CAST(@val3 AS INTEGER)"))
        AddMethod("asist.sincrocomplete1", Function(r) Wr(r, "UPDATE marcacion SET procesado = CASE WHEN @indx = '2' THEN 1 ELSE procesado END" & MonthWhere))

        ' punches
        AddMethod("asistencia.dtbt", AddressOf Dtbt)
        AddMethod("asistencia.lstsincro2", Function(r) Sel(r, "SELECT COALESCE(codmachine, '') AS codmachine, enrollnumber, COALESCE(nombre, '') AS nombre, " &
            "strftime('%d/%m/%Y %H:%M:%S', fechahora) AS fecha, COALESCE(usumod, '') AS codusuarioaut FROM marcacion " &
            "WHERE date(fechahora) BETWEEN isodate(@val1) AND isodate(@val2) AND (@val4 IS NULL OR enrollnumber = @val4) ORDER BY fechahora"))
        AddMethod("asistencia.addasist", Function(r) Wr(r, "INSERT INTO marcacion (codmachine, enrollnumber, nombre, fechahora) VALUES (@val1, @val2, @val3, isodt(@val4))"))
        AddMethod("asistencia.codreg", Function(r) Sel(r, "SELECT codregistrobt FROM marcacion WHERE enrollnumber = @enrrnum AND fechahora = isodt(@reg)"))
        AddMethod("asistencia.addreg", Function(r) Wr(r, "INSERT INTO marcacion (codmachine, enrollnumber, nombre, fechahora) VALUES (@codm, @enrnum, @nom, isodt(@reg))"))
        AddMethod("asistencia.lstasistencia", Function(r) Sel(r, "SELECT COALESCE(def_manual, '') AS def_manual FROM marcacion WHERE codregistrobt = @val1"))
        AddMethod("asistencia.upd9", Function(r) Wr(r, "UPDATE marcacion SET he_extraida = @val1, usumod = @val2, def_manual = @val3 WHERE codregistrobt = @val4"))

        ' daily records
        AddMethod("asistencia2.listxfech", Function(r) Sel(r, "SELECT codregistro, COALESCE(indxhorario, 1) AS indxhorario FROM asistencia WHERE codusuario = @val1 AND fecha = printf('%04d-%02d-%02d', @val2, @val3, @val4)"))
        AddMethod("asistencia2.addasist2", Function(r) Wr(r, "INSERT INTO asistencia (codusuario, enrollnumber, nombre, fecha, indxhorario) SELECT codusuario, enrollnumber, nombres, isodate(@val1), 1 FROM usuario WHERE codusuario = @val2"))
        AddMethod("asistencia2.asistencia2", AddressOf RecordHora)
        AddMethod("asistencia2.updasist1", AddressOf SetRecordTime)
        AddMethod("asistencia2.insert9", AddressOf SetRecordTime)
        AddMethod("asistencia2.addasist3", AddressOf AddAsist3)
        AddMethod("asistencia2.updasist2", AddressOf UpdAsist2)
        AddMethod("asistencia2.lsthornoct", AddressOf LstHorNoct)

        ' history of edited records
        AddMethod("asistencia_h.addhist", Function(r) Wr(r, "INSERT INTO asistencia_h (codregistro, codusuario, enrollnumber, fecha, ingreso, salida, inibreak, finbreak, autobreak, usuario, obs, fechamod) " &
            "VALUES (@val1, @val2, @val3, isodate(@val4), isotime(@val5), isotime(@val6), isotime(@val7), isotime(@val8), @val9, @val10, @val11, datetime('now', 'localtime'))"))
        AddMethod("asistencia_h.historial1", Function(r) Sel(r, "SELECT strftime('%d/%m/%Y %H:%M:%S', fechamod) AS ""Fecha Modificacion"", COALESCE(usuario, '') AS Usuario, " &
            "COALESCE(ingreso, '') AS ""Ingreso Contabilizado"", COALESCE(salida, '') AS ""Salida Contabilizada"", COALESCE(inibreak, '') AS ""Inicio Break"", " &
            "COALESCE(finbreak, '') AS ""Fin Break"", COALESCE(autobreak, '') AS AutoBreak, COALESCE(obs, '') AS Observacion FROM asistencia_h WHERE codregistro = @val1 ORDER BY codasistencia_h"))
    End Sub
End Module
