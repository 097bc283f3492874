' Stand-in for the web service's api.php, part 2: workers (usuarios), their links (trabajadorxempresa,
' trabajadorxsede, trabajadorxarea, trabajadorxmarcador, varios), contracts and labour concepts
' (trabajadorxcontrato, trabajadorxconceptoslab, datosrenta5, horasextrasadd, second), schedules
' (jornadaxusuario, jornada), overtime (tiempoextra, with the computed tiempoextra.calcular), leave
' (justificaciones, permisos, compensacion, subsidios, vacaciones) and the client helper
' asistencia2.agregarfechas; WS.md section 5. Plain parameterised SQL as in Core.vb.
' tiempoextra.origen: 0 = computed by tiempoextra.calcular, 1 = entered by a person (addte, inserttxe9).

Public Module Methods2
    ' The worker's current contract: the newest active one, else the newest.
    Const CurTxc As String = "(SELECT t2.codtrabajadorxcontrato FROM trabajadorxcontrato t2 WHERE t2.codusuario = u.codusuario ORDER BY COALESCE(t2.activo, 1) DESC, t2.codtrabajadorxcontrato DESC LIMIT 1)"

    ' Worker filters by company, site and area: the names of three parameters holding a code (null = no filter).
    Function LinkFilter(emp As String, sed As String, ar As String) As String
        Return " AND (@" & emp & " IS NULL OR EXISTS (SELECT 1 FROM trabajadorxempresa f WHERE f.codusuario = u.codusuario AND f.codempresa = @" & emp & "))" &
               " AND (@" & sed & " IS NULL OR EXISTS (SELECT 1 FROM trabajadorxsede f WHERE f.codusuario = u.codusuario AND f.codsede = @" & sed & "))" &
               " AND (@" & ar & " IS NULL OR EXISTS (SELECT 1 FROM trabajadorxarea f WHERE f.codusuario = u.codusuario AND f.codarea = @" & ar & "))"
    End Function

    ' Names of a worker's linked items, joined.
    Function Linked(table As String, col As String, other As String, otherCol As String, nameCol As String) As String
        Return "COALESCE((SELECT group_concat(o." & nameCol & ", ', ') FROM " & table & " x JOIN " & other & " o ON o." & otherCol & " = x." & col &
               " WHERE x.codusuario = u.codusuario), '')"
    End Function

    ' varios.*: the link table and column of a client table code.
    Function VariosTable(code As Object, ByRef col As String) As String
        Select Case CStr(If(IsDBNull(code), "", code))
            Case "tbltxa" : col = "codarea" : Return "trabajadorxarea"
            Case "tbltxs" : col = "codsede" : Return "trabajadorxsede"
            Case "tbltxe" : col = "codempresa" : Return "trabajadorxempresa"
            Case "tbltxm" : col = "idmarcador" : Return "trabajadorxmarcador"
        End Select
        Return ""
    End Function

    ' A stored time of the record of fecha as a date-time: real dates are kept, 1900 dates count
    ' days from 1900-01-01, bare times fall on fecha (+ extraDays).
    Private Function M2Place(fecha As Date, text As String, extraDays As Integer) As Date?
        Dim p As DateTime? = ParseWhen(text)
        If p Is Nothing Then Return Nothing
        If p.Value.Year > 1900 Then Return p.Value
        Dim days As Integer = If(p.Value.Year = 1900, (p.Value.Date - New Date(1900, 1, 1)).Days, 0)
        Return fecha.Date.AddDays(days + extraDays).Add(p.Value.TimeOfDay)
    End Function

    ' tiempoextra.calcular: per worker and day of val1..val2, the seconds of the real exit
    ' (salidareal, else salida) past the scheduled end (finjor, else the exit slot of the worker's
    ' shift that day), summed over the day's records; stored as computed rows (origen 0), never
    ' over a row a person entered.
    Function CalcularTiempoExtra(r As Req) As String
        Dim d1 As DateTime? = ParseWhen(CStr(If(IsDBNull(r.Value("val1")), "", r.Value("val1"))))
        Dim d2 As DateTime? = ParseWhen(CStr(If(IsDBNull(r.Value("val2")), "", r.Value("val2"))))
        If d1 Is Nothing Then Return WriteReply("1")
        If d2 Is Nothing Then d2 = d1
        Dim f1 As String = d1.Value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        Dim f2 As String = d2.Value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        Dim sql As New StringBuilder()
        Dim w As New Req()
        Dim n As Integer = 0
        For Each u In Query("SELECT codusuario, enrollnumber FROM usuario WHERE @p0 IS NULL OR enrollnumber = @p0", r.Value("val3"))
            Dim perDay As New Dictionary(Of String, Long)
            For Each a In Query("SELECT fecha, COALESCE(indxhorario, 1) AS indx, COALESCE(NULLIF(salidareal, ''), salida) AS sal, finjor, COALESCE(sigdia2, 0) AS sd2 " &
                                 "FROM asistencia WHERE codusuario = @p0 AND fecha BETWEEN @p1 AND @p2", u("codusuario"), f1, f2)
                Dim fecha As Date = Date.ParseExact(a("fecha"), "yyyy-MM-dd", CultureInfo.InvariantCulture)
                Dim salida As Date? = M2Place(fecha, a("sal"), CInt(Val(a("sd2"))))
                If salida Is Nothing Then Continue For
                Dim fin As Date? = M2Place(fecha, a("finjor"), 0)
                If fin Is Nothing Then
                    Dim slot = Query("SELECT d.horario, COALESCE(d.sigdia, 0) AS sigdia FROM jornadaxusuario x JOIN jornadadet d ON d.codjornada = x.codjornada " &
                                      "WHERE x.codusuario = @p0 AND x.fecha = @p1 AND d.codtipjornada = @p2", u("codusuario"), a("fecha"), If(a("indx") = "2", 6, 2))
                    If slot.Count = 0 Then Continue For
                    fin = M2Place(fecha, slot(0)("horario"), CInt(Val(slot(0)("sigdia"))))
                    If fin Is Nothing Then Continue For
                End If
                Dim secs As Long = CLng(Math.Floor((salida.Value - fin.Value).TotalSeconds))
                If secs <= 0 Then Continue For
                If Not perDay.ContainsKey(a("fecha")) Then perDay(a("fecha")) = 0
                perDay(a("fecha")) += secs
            Next
            w.Params("u" & n) = u("codusuario")
            w.Params("e" & n) = u("enrollnumber")
            sql.Append("DELETE FROM tiempoextra WHERE codusuario = @u" & n & " AND COALESCE(origen, 1) = 0 AND fecha BETWEEN @f1 AND @f2;")
            For Each kv In perDay
                Dim k As String = n & "_" & kv.Key.Replace("-", "")
                w.Params("d" & k) = kv.Key
                w.Params("s" & k) = kv.Value
                sql.Append("INSERT INTO tiempoextra (codusuario, enrollnumber, fecha, segundosextras, origen) SELECT @u" & n & ", @e" & n & ", @d" & k & ", @s" & k & ", 0 " &
                           "WHERE NOT EXISTS (SELECT 1 FROM tiempoextra WHERE codusuario = @u" & n & " AND fecha = @d" & k & ");")
            Next
            n += 1
        Next
        If sql.Length = 0 Then Return WriteReply("0")
        w.Params("f1") = f1
        w.Params("f2") = f2
        Return Wr(w, sql.ToString())
    End Function

    ' jornadaxusuario.lstjorxusu: one row per matching worker, days 1..31 of month val1 (13 = year
    ' mode, shown as December) of year val2 with the shift code or "".
    Function LstJorXUsu(r As Req) As String
        Dim m As Integer = CInt(Val(CStr(If(IsDBNull(r.Value("val1")), "1", r.Value("val1")))))
        r.Params("mm") = Math.Min(Math.Max(m, 1), 12)
        r.Params("yy") = CInt(Val(CStr(If(IsDBNull(r.Value("val2")), "0", r.Value("val2")))))
        Dim sql As New StringBuilder("SELECT u.enrollnumber AS ""Id Trabajador"", COALESCE(u.nombres, '') AS Nombre, COALESCE(u.dni, '') AS DNI")
        For d As Integer = 1 To 31
            sql.Append(", COALESCE((SELECT CAST(x.codjornada AS TEXT) FROM jornadaxusuario x WHERE x.codusuario = u.codusuario AND x.fecha = printf('%04d-%02d-%02d', @yy, @mm, " & d &
                       ") AND x.codjornada IN (SELECT codjornada FROM jornada)), '') AS d" & d.ToString("00"))
        Next
        sql.Append(" FROM usuario u WHERE (@enrollnumber IS NULL OR u.enrollnumber = @enrollnumber)" & LinkFilter("emp", "sede", "area") & " ORDER BY u.enrollnumber")
        Return Sel(r, sql.ToString())
    End Function

    Public Sub RegisterMethods()
        ' ---- usuarios (workers)
        AddMethod("usuarios.listusu", Function(r) Sel(r, "SELECT enrollnumber || '-' || COALESCE(nombres, '') AS nombre, enrollnumber, codusuario, COALESCE(dni, '') AS dni, " &
            "COALESCE(nombres, '') AS nombres, COALESCE(asigfam, 0) AS asigfam FROM usuario ORDER BY enrollnumber"))
        AddMethod("usuarios.listusu2", Function(r) Sel(r, "SELECT u.codusuario, u.enrollnumber AS ""Id Trabajador"", COALESCE(u.nombres, '') AS Nombre, COALESCE(u.dni, '') AS DNI, " &
            "COALESCE(u.password, '') AS ""Contraseña"", COALESCE(u.telefono, '') AS Telefono, COALESCE(u.correo, '') AS Correo, COALESCE(t.sueldo, '') AS Sueldo, " &
            "COALESCE(u.indhuella, '') AS ""Ind Huella"", CASE WHEN COALESCE(u.huellaflag, 0) <> 0 OR EXISTS (SELECT 1 FROM huella h WHERE h.idusu = CAST(u.enrollnumber AS TEXT) AND h.plantilla <> '') THEN 'SI' ELSE 'NO' END AS Huella, " &
            Linked("trabajadorxsede", "codsede", "sede", "codsede", "nombre") & " AS Sede, " &
            Linked("trabajadorxarea", "codarea", "area", "codarea", "nombre") & " AS Area, " &
            Linked("trabajadorxempresa", "codempresa", "empresa", "codempresa", "razonsocial") & " AS Empresa, " &
            Linked("trabajadorxmarcador", "idmarcador", "marcador", "idmarcador", "nombre") & " AS Marcador, " &
            "CASE WHEN t.codtrabajadorxcontrato IS NULL THEN '' WHEN COALESCE(t.codcontrato, 0) = 0 THEN 'Sin Contrato' ELSE COALESCE(c.descripcion, '') END AS Contrato, " &
            "strftime('%d/%m/%Y', t.finicio) AS ""Fecha Ing."", strftime('%d/%m/%Y', t.fcese) AS ""Fecha Cese"", strftime('%d/%m/%Y', t.fcese) AS ""Fecha Cese2"", " &
            "CASE WHEN sx.idsexo IS NULL THEN '' ELSE sx.idsexo || ' - ' || sx.descripcion END AS Sexo2, " &
            "CASE WHEN ec.idestcivil IS NULL THEN '' ELSE ec.idestcivil || ' - ' || ec.descripcion END AS ""Estado Civ.2"", " &
            "strftime('%d/%m/%Y', u.fnac) AS ""Fecha Nac.2"", CASE WHEN cg.codcargo IS NULL THEN '' ELSE cg.codcargo || ' - ' || cg.nombre END AS Cargo2, " &
            "COALESCE(u.estado, '') AS Activo2, COALESCE(u.asigfam, 0) AS asigfam " &
            "FROM usuario u LEFT JOIN trabajadorxcontrato t ON t.codtrabajadorxcontrato = " & CurTxc & " LEFT JOIN contrato c ON c.codcontrato = t.codcontrato " &
            "LEFT JOIN sexo sx ON sx.idsexo = u.idsexo LEFT JOIN estcivil ec ON ec.idestcivil = u.idestcivil LEFT JOIN cargo cg ON cg.codcargo = u.codcargo " &
            "WHERE (@usu IS NULL OR u.enrollnumber = @usu OR lower(u.nombres) = lower(@usu))" & LinkFilter("jnwhereemp", "jnwheresede", "jnwherear") & " ORDER BY u.enrollnumber"))
        AddMethod("usuarios.usuxcontra", Function(r) Sel(r, "SELECT COALESCE(u.nombres, '') AS nombres, COALESCE(u.dni, '') AS dni, strftime('%d/%m/%Y', t.finicio) AS finicio, " &
            "strftime('%d/%m/%Y', t.fcese) AS fcese, t.cuspp, t.ncuenta, t.sueldo, t.movilidad, t.hornoct, t.codcategoria, t.codcontrato, c.descripcion, c.codtipplanilla, " &
            "c.codregimenpensionario, c.aporteregpensionario, c.codregimensegsalud, c.aporteregsalud, c.codeps, c.aporteeps " &
            "FROM usuario u LEFT JOIN trabajadorxcontrato t ON t.codtrabajadorxcontrato = " & CurTxc & " LEFT JOIN contrato c ON c.codcontrato = t.codcontrato " &
            "WHERE u.codusuario = @val1"))
        AddMethod("usuarios.codusuxerrnm", Function(r) Sel(r, "SELECT codusuario FROM usuario WHERE enrollnumber = @errnm"))
        ' val3 "2" = added with a fingerprint.
        AddMethod("usuarios.addusu", Function(r) Wr(r, "INSERT INTO usuario (enrollnumber, password, huellaflag, codcargo, dni, nombres, telefono, correo, idsexo, fnac, " &
            "idestcivil, asigfam, estado) VALUES (@val1, @val2, CASE WHEN @val3 = '2' THEN 1 ELSE 0 END, @val4, @val5, @val6, @val7, @val8, @val9, isodate(@val10), @val11, " &
            "COALESCE(@val12, 0), 1)"))
        ' Imported from a clock: a known enroll number is updated instead.
        AddMethod("usuarios.addusu2", Function(r) Wr(r, "UPDATE usuario SET dni = COALESCE(@val2, dni), nombres = COALESCE(@val3, nombres), password = COALESCE(@val4, password), " &
            "indhuella = COALESCE(@val5, indhuella), huellaflag = COALESCE(@val6, huellaflag) WHERE enrollnumber = @val1; " &
            "INSERT INTO usuario (enrollnumber, dni, nombres, password, indhuella, huellaflag, estado, asigfam) SELECT @val1, @val2, @val3, @val4, @val5, COALESCE(@val6, 0), 1, 0 " &
            "WHERE NOT EXISTS (SELECT 1 FROM usuario WHERE enrollnumber = @val1)"))
        AddMethod("usuarios.updhuella", Function(r) Wr(r, "UPDATE usuario SET huellaflag = @val1 WHERE enrollnumber = @val2"))
        AddMethod("usuarios.delusu", Function(r) Wr(r, "DELETE FROM trabajadorxempresa WHERE codusuario IN (SELECT codusuario FROM usuario WHERE enrollnumber = @val1); " &
            "DELETE FROM trabajadorxsede WHERE codusuario IN (SELECT codusuario FROM usuario WHERE enrollnumber = @val1); " &
            "DELETE FROM trabajadorxarea WHERE codusuario IN (SELECT codusuario FROM usuario WHERE enrollnumber = @val1); " &
            "DELETE FROM trabajadorxmarcador WHERE codusuario IN (SELECT codusuario FROM usuario WHERE enrollnumber = @val1); " &
            "DELETE FROM jornadaxusuario WHERE codusuario IN (SELECT codusuario FROM usuario WHERE enrollnumber = @val1); " &
            "DELETE FROM usuario WHERE enrollnumber = @val1"))
        ' [nullarg. = keep; val7 may be the cargo code, its name or "code - name"; estado "" or "0" = keep.
        AddMethod("usuarios.updus", Function(r) Wr(r, "UPDATE usuario SET nombres = COALESCE(@val1, nombres), dni = COALESCE(@val2, dni), password = COALESCE(@val3, password), " &
            "telefono = COALESCE(@val4, telefono), idsexo = COALESCE(@val5, idsexo), idestcivil = COALESCE(@val6, idestcivil), " &
            "codcargo = CASE WHEN @val7 IS NULL THEN codcargo ELSE COALESCE((SELECT codcargo FROM cargo WHERE codcargo = @val7), " &
            "(SELECT codcargo FROM cargo WHERE lower(nombre) = lower(@val7) OR lower(codcargo || ' - ' || nombre) = lower(@val7)), codcargo) END, " &
            "estado = CASE WHEN @val8 IS NULL OR @val8 IN ('', '0') THEN estado ELSE @val8 END, asigfam = COALESCE(@val9, asigfam), correo = COALESCE(@val10, correo), " &
            "fnac = COALESCE(isodate(@val11), fnac), enrollnumber = COALESCE(@val13, enrollnumber) WHERE codusuario = @val12"))

        ' ---- links: lists (name, code), adds, varios
        AddMethod("trabajadorxempresa.lsttrabxem", Function(r) Sel(r, "SELECT e.razonsocial AS nombre, e.codempresa FROM trabajadorxempresa x JOIN empresa e ON e.codempresa = x.codempresa WHERE x.codusuario = @val1 ORDER BY e.codempresa"))
        AddMethod("trabajadorxsede.lsttrabxsed", Function(r) Sel(r, "SELECT s.nombre AS sede, s.codsede FROM trabajadorxsede x JOIN sede s ON s.codsede = x.codsede WHERE x.codusuario = @val1 ORDER BY s.nombre"))
        AddMethod("trabajadorxarea.lsttrabxar", Function(r) Sel(r, "SELECT a.nombre, a.codarea FROM trabajadorxarea x JOIN area a ON a.codarea = x.codarea WHERE x.codusuario = @val1 ORDER BY a.nombre"))
        AddMethod("trabajadorxmarcador.lsttrabxmar", Function(r) Sel(r, "SELECT m.nombre, m.idmarcador FROM trabajadorxmarcador x JOIN marcador m ON m.idmarcador = x.idmarcador WHERE x.codusuario = @val1 ORDER BY m.idmarcador"))
        AddMethod("trabajadorxempresa.addtrxemp", Function(r) Wr(r, "INSERT OR IGNORE INTO trabajadorxempresa (codusuario, codempresa) VALUES (@val1, @val2)"))
        AddMethod("trabajadorxsede.addtrxsed", Function(r) Wr(r, "INSERT OR IGNORE INTO trabajadorxsede (codusuario, codsede) VALUES (@val1, @val2)"))
        AddMethod("trabajadorxarea.addtrxar", Function(r) Wr(r, "INSERT OR IGNORE INTO trabajadorxarea (codusuario, codarea) VALUES (@val1, @val2)"))
        AddMethod("varios.addvarios", Function(r)
                                          Dim col As String = ""
                                          Dim tbl As String = VariosTable(r.Value("tblvarios"), col)
                                          If tbl = "" Then Return WriteReply("1")
                                          Return Wr(r, "INSERT OR IGNORE INTO " & tbl & " (codusuario, " & col & ") VALUES (@val1, @val2)")
                                      End Function)
        ' val2 is [inarg.a,b (codes).
        AddMethod("varios.delvarios", Function(r)
                                          Dim col As String = ""
                                          Dim tbl As String = VariosTable(r.Value("tblvarios"), col)
                                          If tbl = "" Then Return WriteReply("1")
                                          Return Wr(r, "DELETE FROM " & tbl & " WHERE codusuario = @val1 AND instr(',' || replace(@val2, ' ', '') || ',', ',' || " & col & " || ',') > 0")
                                      End Function)

        ' ---- trabajadorxcontrato (dates stored yyyy-MM-dd); activo 0 = replaced by a newer contract
        AddMethod("trabajadorxcontrato.rangolabxcodusu", Function(r) Sel(r, "SELECT strftime('%d/%m/%Y', finicio) AS finicio, strftime('%d/%m/%Y', fcese) AS fcese FROM trabajadorxcontrato " &
            "WHERE codusuario = @val1 AND finicio IS NOT NULL ORDER BY COALESCE(activo, 1) DESC, codtrabajadorxcontrato DESC LIMIT 1"))
        ' val1 [txccodusu.CODUSU | [regimenttrib.CODREGPENS | [nullarg.] (all); active contracts.
        AddMethod("trabajadorxcontrato.lsttxc", Function(r) Sel(r, "SELECT t.codtrabajadorxcontrato, t.codusuario, t.codcontrato, COALESCE(t.sueldo, 0) AS sueldo, " &
            "COALESCE(t.hornoct, 0) AS hornoct, COALESCE(u.asigfam, 0) AS asigfam FROM trabajadorxcontrato t LEFT JOIN usuario u ON u.codusuario = t.codusuario " &
            "LEFT JOIN contrato c ON c.codcontrato = t.codcontrato WHERE COALESCE(t.activo, 1) = 1 AND (@txccodusu IS NULL OR t.codusuario = @txccodusu) " &
            "AND (@regimenttrib IS NULL OR c.codregimenpensionario = @regimenttrib) ORDER BY t.codusuario, t.codtrabajadorxcontrato DESC"))
        AddMethod("trabajadorxcontrato.ultcodtxc", Function(r) Sel(r, "SELECT COALESCE(MAX(codtrabajadorxcontrato), '') AS c FROM trabajadorxcontrato WHERE codusuario = @val1"))
        ' Rows = another contract of the worker (codtxc excluded) overlapping val3..val4.
        AddMethod("trabajadorxcontrato.valfecha", Function(r) Sel(r, "SELECT codtrabajadorxcontrato, strftime('%d/%m/%Y', finicio) AS finicio, strftime('%d/%m/%Y', fcese) AS fcese " &
            "FROM trabajadorxcontrato WHERE codusuario = @val1 AND (@codtxc IS NULL OR codtrabajadorxcontrato <> @codtxc) " &
            "AND finicio <= COALESCE(isodate(@val4), '9999-12-31') AND COALESCE(fcese, '9999-12-31') >= isodate(@val3)"))
        AddMethod("trabajadorxcontrato.addtxc", Function(r) Wr(r, "INSERT INTO trabajadorxcontrato (codcontrato, codusuario, finicio, fcese, cuspp, ncuenta, sueldo, movilidad, " &
            "codcategoria, usureg, hornoct, activo) VALUES (COALESCE(NULLIF(@val1, ''), 0), @val2, isodate(@val3), isodate(@val4), @val5, @val6, NULLIF(@val7, ''), " &
            "COALESCE(NULLIF(@val8, ''), 0), NULLIF(@val9, ''), @val10, COALESCE(NULLIF(@val11, ''), 0), 1)"))
        AddMethod("trabajadorxcontrato.updtxc", Function(r) Wr(r, "UPDATE trabajadorxcontrato SET codcontrato = COALESCE(NULLIF(@val1, ''), 0), finicio = isodate(@val2), " &
            "fcese = isodate(@val3), cuspp = @val4, ncuenta = @val5, sueldo = NULLIF(@val6, ''), movilidad = COALESCE(NULLIF(@val7, ''), 0), codcategoria = NULLIF(@val8, ''), " &
            "hornoct = COALESCE(NULLIF(@val9, ''), 0), usureg = @val10 WHERE codtrabajadorxcontrato = @val11"))
        AddMethod("trabajadorxcontrato.desctivarant", Function(r) Wr(r, "UPDATE trabajadorxcontrato SET activo = 0 WHERE codusuario = @val1 " &
            "AND codtrabajadorxcontrato < (SELECT MAX(codtrabajadorxcontrato) FROM trabajadorxcontrato WHERE codusuario = @val1)"))
        ' A temporary worker code for a worker not saved yet (seconds since 1970: never a real codusuario).
        AddMethod("second.ofday", Function(r) Sel(r, "SELECT CAST(strftime('%s', 'now') AS INTEGER) AS num"))

        ' ---- labour concepts per worker and month (periodo stored yyyy-MM-01)
        AddMethod("trabajadorxconceptoslab.addconceptolab", Function(r) Wr(r, "DELETE FROM trabajadorxconceptoslab WHERE codusuario = @val2 AND codconceptolab = @val1 " &
            "AND periodo = date(isodate(@val3), 'start of month'); INSERT INTO trabajadorxconceptoslab (codusuario, codconceptolab, periodo, monto, porcentaje) " &
            "VALUES (@val2, @val1, date(isodate(@val3), 'start of month'), @val4, @val5)"))
        ' Family allowance (0201) of the month: percentage of the minimum wage (as the client: % x 10.25).
        AddMethod("trabajadorxconceptoslab.addtrabxconlab", Function(r) Wr(r, "DELETE FROM trabajadorxconceptoslab WHERE codusuario = @val1 AND codconceptolab = '0201' " &
            "AND periodo = date(isodate(@val2), 'start of month'); INSERT INTO trabajadorxconceptoslab (codusuario, codconceptolab, periodo, monto, porcentaje) " &
            "SELECT @val1, codconceptolab, date(isodate(@val2), 'start of month'), ROUND(porcentaje * 10.25, 2), porcentaje FROM conceptolab WHERE codconceptolab = '0201'"))
        ' The default concepts of every month of the current contract: pension (0607 ONP / 0608 AFP),
        ' health (0804, or 00001 + 0810 with EPS) and the family allowance (0201) when asigfam = 1.
        AddMethod("trabajadorxconceptoslab.addconceptolab3", Function(r) Wr(r, "DELETE FROM trabajadorxconceptoslab WHERE codusuario = @val1 " &
            "AND codconceptolab IN ('0201', '0607', '0608', '0804', '0810', '00001'); " &
            "WITH RECURSIVE k(codusuario, m, f, s, rp, rs, ap, asl, ae) AS (" &
            "SELECT t.codusuario, date(t.finicio, 'start of month'), COALESCE(t.fcese, date('now')), COALESCE(t.sueldo, 0), c.codregimenpensionario, c.codregimensegsalud, " &
            "NULLIF(c.aporteregpensionario, ''), NULLIF(c.aporteregsalud, ''), NULLIF(c.aporteeps, '') FROM usuario u JOIN trabajadorxcontrato t ON t.codtrabajadorxcontrato = " & CurTxc &
            " LEFT JOIN contrato c ON c.codcontrato = t.codcontrato WHERE u.codusuario = @val1 AND t.finicio IS NOT NULL " &
            "UNION ALL SELECT codusuario, date(m, '+1 month'), f, s, rp, rs, ap, asl, ae FROM k WHERE date(m, '+1 month') <= f) " &
            "INSERT INTO trabajadorxconceptoslab (codusuario, codconceptolab, periodo, monto, porcentaje) " &
            "SELECT codusuario, code, m, CASE WHEN code = '0201' THEN ROUND(pct * 10.25, 2) ELSE ROUND(s * pct / 100.0, 2) END, pct FROM (" &
            "SELECT k.codusuario, k.m, k.s, CASE WHEN k.rp = 1 THEN '0607' ELSE '0608' END AS code, COALESCE(k.ap, p.descuento) AS pct FROM k JOIN regimenpensionario p ON p.codregimenpensionario = k.rp " &
            "UNION ALL SELECT k.codusuario, k.m, k.s, CASE WHEN k.rs = 2 THEN '00001' ELSE '0804' END, COALESCE(k.asl, (SELECT porcentaje FROM conceptolab WHERE codconceptolab = CASE WHEN k.rs = 2 THEN '00001' ELSE '0804' END)) FROM k WHERE k.rs IS NOT NULL " &
            "UNION ALL SELECT k.codusuario, k.m, k.s, '0810', COALESCE(k.ae, (SELECT porcentaje FROM conceptolab WHERE codconceptolab = '0810')) FROM k WHERE k.rs = 2 " &
            "UNION ALL SELECT k.codusuario, k.m, k.s, '0201', (SELECT porcentaje FROM conceptolab WHERE codconceptolab = '0201') FROM k JOIN usuario u ON u.codusuario = k.codusuario WHERE u.asigfam = 1" &
            ") WHERE pct IS NOT NULL"))
        ' codreglab = the concept code (0303 = night hours); worker and periods optional.
        AddMethod("trabajadorxconceptoslab.deltrabxconlab", Function(r) Wr(r, "DELETE FROM trabajadorxconceptoslab WHERE codconceptolab = @codreglab " &
            "AND (@codusuario IS NULL OR codusuario = @codusuario) AND (@peri1 IS NULL OR periodo >= date(isodate(@peri1), 'start of month')) " &
            "AND (@peri2 IS NULL OR periodo <= isodate(@peri2))"))
        AddMethod("trabajadorxconceptoslab.updrenta", Function(r) Wr(r, "UPDATE trabajadorxconceptoslab SET monto = @val1 WHERE codusuario = @val2 AND codconceptolab = @val5 " &
            "AND periodo BETWEEN date(isodate(@val3), 'start of month') AND isodate(@val4)"))
        ' Missing dates of a renta row are taken from the worker's current contract.
        AddMethod("datosrenta5.lstrentaxemp", Function(r) Sel(r, "SELECT d.renta, strftime('%d/%m/%Y', COALESCE(isodate(d.finicio), t.finicio)) AS finicio, " &
            "strftime('%d/%m/%Y', COALESCE(isodate(d.fcese), t.fcese)) AS fcese, d.codusuario FROM datosrenta5 d LEFT JOIN usuario u ON u.codusuario = d.codusuario " &
            "LEFT JOIN trabajadorxcontrato t ON t.codtrabajadorxcontrato = " & CurTxc & " WHERE d.codempresa = @val1 " &
            "AND COALESCE(isodate(d.finicio), t.finicio) IS NOT NULL AND COALESCE(isodate(d.fcese), t.fcese) IS NOT NULL ORDER BY d.codusuario"))
        AddMethod("horasextrasadd.lstheadd", Function(r) Sel(r, "SELECT horas FROM horasextrasadd WHERE codcontrato = @val1"))

        ' ---- jornadaxusuario (schedules: worker, day, shift)
        AddMethod("jornadaxusuario.lstjorxusu", AddressOf LstJorXUsu)
        ' Month val1 (13 = whole year) of year val2, workers matching usuemp/usuar/usused/usu.
        AddMethod("jornadaxusuario.deljorxus", Function(r) Wr(r, "DELETE FROM jornadaxusuario WHERE substr(fecha, 1, 4) = printf('%04d', @val2) " &
            "AND (CAST(@val1 AS INTEGER) = 13 OR CAST(substr(fecha, 6, 2) AS INTEGER) = CAST(@val1 AS INTEGER)) " &
            "AND codusuario IN (SELECT u.codusuario FROM usuario u WHERE (@usu IS NULL OR u.enrollnumber = @usu)" & LinkFilter("usuemp", "usused", "usuar") & ")"))
        ' val1 = shift code; "" = no shift that day.
        AddMethod("jornadaxusuario.addjorxus", Function(r) Wr(r, "DELETE FROM jornadaxusuario WHERE fecha = isodate(@val3) " &
            "AND codusuario IN (SELECT codusuario FROM usuario WHERE enrollnumber = @val2); " &
            "INSERT INTO jornadaxusuario (codusuario, fecha, codjornada) SELECT codusuario, f, cj FROM (SELECT u.codusuario, isodate(@val3) AS f, " &
            "(SELECT codjornada FROM jornada WHERE CAST(codjornada AS TEXT) = @val1) AS cj " &
            "FROM usuario u WHERE u.enrollnumber = @val2) WHERE f IS NOT NULL AND cj IS NOT NULL"))
        AddMethod("jornadaxusuario.deljorxus2", Function(r) Wr(r, "DELETE FROM jornadaxusuario WHERE substr(fecha, 1, 4) = printf('%04d', @val1) " &
            "AND codusuario IN (SELECT codusuario FROM usuario WHERE enrollnumber = @val2)"))
        ' Schedules are keyed by codusuario; the copies of the enroll number are re-keyed.
        AddMethod("jornadaxusuario.updenrollnumber", Function(r) Wr(r, "UPDATE tiempoextra SET enrollnumber = @val1 WHERE codusuario = @val2; " &
            "UPDATE asistencia SET enrollnumber = @val1 WHERE codusuario = @val2"))
        ' Months that have schedules, as "MM - yyyy"; copyjxu then gets val3 = "yyyyMM".
        AddMethod("jornadaxusuario.lstjxugr", Function(r) Sel(r, "SELECT DISTINCT substr(fecha, 6, 2) || ' - ' || substr(fecha, 1, 4) AS jors FROM jornadaxusuario " &
            "WHERE fecha IS NOT NULL ORDER BY substr(fecha, 1, 4) DESC, substr(fecha, 6, 2) DESC"))
        ' Copies the source month val3 (yyyyMM) onto month val1 of year val2, day by day.
        AddMethod("jornadaxusuario.copyjxu", Function(r) Wr(r, "INSERT OR REPLACE INTO jornadaxusuario (codusuario, fecha, codjornada) SELECT codusuario, t, codjornada FROM (" &
            "SELECT codusuario, codjornada, printf('%04d-%02d-%s', CAST(@val2 AS INTEGER), CAST(@val1 AS INTEGER), substr(fecha, 9, 2)) AS t FROM jornadaxusuario " &
            "WHERE substr(fecha, 1, 7) = substr(@val3, 1, 4) || '-' || substr(@val3, 5, 2)) WHERE date(t) = t"))
        ' The worker's slots tj1..tj4 of the shift of day val1, placed on that day (next day when sigdia = 1).
        AddMethod("jornadaxusuario.lstdschorario", Function(r) Sel(r, "SELECT COALESCE(e.sigdia, 0) AS s1, COALESCE(s.sigdia, 0) AS s2, COALESCE(b1.sigdia, 0) AS s3, " &
            "COALESCE(b2.sigdia, 0) AS s4, COALESCE(j.autobreak, 0) AS autobreak, " &
            "strftime('%d/%m/%Y %H:%M:%S', x.fecha || ' ' || e.horario, '+' || COALESCE(e.sigdia, 0) || ' days') AS inijor, COALESCE(e.tolerancia, 0) AS initol, " &
            "strftime('%d/%m/%Y %H:%M:%S', x.fecha || ' ' || s.horario, '+' || COALESCE(s.sigdia, 0) || ' days') AS finjor, COALESCE(s.tolerancia, 0) AS fintol, " &
            "strftime('%d/%m/%Y %H:%M:%S', x.fecha || ' ' || b1.horario, '+' || COALESCE(b1.sigdia, 0) || ' days') AS inibjor, COALESCE(b1.tolerancia, 0) AS inibtol, " &
            "strftime('%d/%m/%Y %H:%M:%S', x.fecha || ' ' || b2.horario, '+' || COALESCE(b2.sigdia, 0) || ' days') AS finbjor, COALESCE(b2.tolerancia, 0) AS finbtol " &
            "FROM usuario u JOIN jornadaxusuario x ON x.codusuario = u.codusuario AND x.fecha = isodate(@val1) JOIN jornada j ON j.codjornada = x.codjornada " &
            "LEFT JOIN jornadadet e ON e.codjornada = j.codjornada AND e.codtipjornada = @tj1 LEFT JOIN jornadadet s ON s.codjornada = j.codjornada AND s.codtipjornada = @tj2 " &
            "LEFT JOIN jornadadet b1 ON b1.codjornada = j.codjornada AND b1.codtipjornada = @tj3 LEFT JOIN jornadadet b2 ON b2.codjornada = j.codjornada AND b2.codtipjornada = @tj4 " &
            "WHERE u.enrollnumber = @val2"))
        ' Rows = the worker's shift that day is val1 (codjornada 0 = rest day).
        AddMethod("jornadaxusuario.lstju", Function(r) Sel(r, "SELECT x.codusuario, x.codjornada, strftime('%d/%m/%Y', x.fecha) AS fecha FROM jornadaxusuario x " &
            "JOIN usuario u ON u.codusuario = x.codusuario WHERE x.codjornada = @codjornada AND x.fecha = isodate(@fecha) AND u.enrollnumber = @jxucodusu"))
        ' Clock time zones: entry detection start to exit detection end of each shift.
        Const H1 As String = "time(e.horario, e.inicio || ' minutes')"
        Const H2 As String = "time(s.horario, s.fin || ' minutes')"
        AddMethod("jornadaxusuario.rangos", Function(r) Sel(r, "SELECT DISTINCT " & H1 & " AS h1, " & H2 & " AS h2 FROM jornada j " &
            "JOIN jornadadet e ON e.codjornada = j.codjornada AND e.codtipjornada = 1 JOIN jornadadet s ON s.codjornada = j.codjornada AND s.codtipjornada = 2 " &
            "ORDER BY h1, h2 LIMIT 49"))
        ' Each worker's range of today's shift; habilitartz "0" = no shift today, no restriction.
        AddMethod("jornadaxusuario.txh", Function(r) Sel(r, "SELECT u.enrollnumber, COALESCE(" & H1 & ", '') AS h1, COALESCE(" & H2 & ", '') AS h2, " &
            "CASE WHEN e.codjornadadet IS NULL OR s.codjornadadet IS NULL THEN '0' ELSE '1' END AS habilitartz FROM usuario u " &
            "LEFT JOIN jornadaxusuario x ON x.codusuario = u.codusuario AND x.fecha = date('now', 'localtime') " &
            "LEFT JOIN jornadadet e ON e.codjornada = x.codjornada AND e.codtipjornada = 1 LEFT JOIN jornadadet s ON s.codjornada = x.codjornada AND s.codtipjornada = 2 " &
            "ORDER BY u.enrollnumber"))
        ' The worker's entry (jor1) / exit (jor2) slots of the shift of day val2.
        Const JorDay As String = "SELECT strftime('%d/%m/%Y', x.fecha) AS Fecha, j.nombre AS Jornada, t.nombre AS ""Tip. Registro"", d.horario AS Horario, " &
            "d.tolerancia AS Tolerancia, time(d.horario, d.inicio || ' minutes') AS ""Inicio deteccion"", time(d.horario, d.fin || ' minutes') AS ""Fin deteccion"", " &
            "COALESCE(d.sigdia, 0) AS sigdia FROM usuario u JOIN jornadaxusuario x ON x.codusuario = u.codusuario AND x.fecha = isodate(@val2) " &
            "JOIN jornada j ON j.codjornada = x.codjornada JOIN jornadadet d ON d.codjornada = j.codjornada LEFT JOIN tipjornada t ON t.codtipjornada = d.codtipjornada " &
            "WHERE u.enrollnumber = @val1 AND d.codtipjornada IN "
        AddMethod("jornada.jor1", Function(r) Sel(r, JorDay & "(1, 5) ORDER BY d.codtipjornada"))
        AddMethod("jornada.jor2", Function(r) Sel(r, JorDay & "(2, 6) ORDER BY d.codtipjornada"))

        ' ---- tiempoextra (overtime seconds per worker and day)
        ' val1 [ermnum.ENROLL | [codusuario.CODUSU, val2/val3 the range.
        AddMethod("tiempoextra.lstte", Function(r) Sel(r, "SELECT segundosextras, strftime('%d/%m/%Y', fecha) AS fecha, enrollnumber, codusuario, origen FROM tiempoextra " &
            "WHERE (@ermnum IS NULL OR enrollnumber = @ermnum OR codusuario IN (SELECT codusuario FROM usuario WHERE enrollnumber = @ermnum)) " &
            "AND (@codusuario IS NULL OR codusuario = @codusuario) AND (@val2 IS NULL OR fecha >= isodate(@val2)) AND (@val3 IS NULL OR fecha <= isodate(@val3)) " &
            "ORDER BY fecha, codusuario"))
        Const WorkerOf As String = "COALESCE(NULLIF(@val1, ''), (SELECT codusuario FROM usuario WHERE enrollnumber = @val2))"
        AddMethod("tiempoextra.addte", Function(r) Wr(r, "DELETE FROM tiempoextra WHERE codusuario = " & WorkerOf & " AND fecha = isodate(@val3) AND COALESCE(origen, 1) = 0; " &
            "INSERT INTO tiempoextra (codusuario, enrollnumber, fecha, segundosextras, origen) VALUES (" & WorkerOf & ", @val2, isodate(@val3), CAST(@val4 AS INTEGER), 1)"))
        AddMethod("tiempoextra.delete9", Function(r) Wr(r, "DELETE FROM tiempoextra WHERE codusuario = @val1 AND fecha = isodate(@val2)"))
        AddMethod("tiempoextra.inserttxe9", Function(r) Wr(r, "INSERT INTO tiempoextra (codusuario, enrollnumber, fecha, segundosextras, origen) VALUES (" & WorkerOf &
            ", @val2, isodate(@val3), CAST(@val4 AS INTEGER), 1)"))
        AddMethod("tiempoextra.calcular", AddressOf CalcularTiempoExtra)

        ' ---- client helper agregarfechadias: an empty daily record (set 1) per worker (not cesado) and day
        AddMethod("asistencia2.agregarfechas", Function(r) Wr(r, "WITH RECURSIVE d(f) AS (SELECT isodate(@val1) UNION ALL SELECT date(f, '+1 day') FROM d " &
            "WHERE f < COALESCE(isodate(@val2), isodate(@val1))) INSERT INTO asistencia (codusuario, enrollnumber, nombre, fecha, indxhorario) " &
            "SELECT u.codusuario, u.enrollnumber, u.nombres, d.f, 1 FROM usuario u CROSS JOIN d WHERE d.f IS NOT NULL AND COALESCE(u.estado, 1) <> 2 " &
            "AND NOT EXISTS (SELECT 1 FROM asistencia a WHERE a.codusuario = u.codusuario AND a.fecha = d.f AND COALESCE(a.indxhorario, 1) = 1)"))

        ' ---- leave, per worker (CODUSU); dates yyyy-MM-dd, times HH:mm:ss
        AddMethod("justificaciones.lstjust", Function(r) Sel(r, "SELECT idjustificacion, strftime('%d/%m/%Y', fecha) AS fecha2, COALESCE(inicio, '') AS inicio, COALESCE(fin, '') AS fin, " &
            "COALESCE(descripcion, '') AS descripcion, COALESCE(NULLIF(archivo, ''), '0') AS archivo FROM justificacion WHERE codusuario = @val1 " &
            "AND fecha BETWEEN isodate(@val2) AND isodate(@val3) ORDER BY fecha, inicio"))
        AddMethod("justificaciones.addjust", Function(r) Wr(r, "INSERT INTO justificacion (codusuario, fecha, inicio, fin, descripcion, archivo) VALUES (@val1, isodate(@val2), " &
            "isotime(@val3), isotime(@val4), @val5, @val6)"))
        AddMethod("justificaciones.updjust", Function(r) Wr(r, "UPDATE justificacion SET fecha = isodate(@val1), inicio = isotime(@val2), fin = isotime(@val3), descripcion = @val4 WHERE idjustificacion = @val5"))
        AddMethod("justificaciones.deljust", Function(r) Wr(r, "DELETE FROM justificacion WHERE idjustificacion = @val1"))

        AddMethod("permisos.lstperm", Function(r) Sel(r, "SELECT idpermiso, strftime('%d/%m/%Y', fecha) AS fecha2, COALESCE(inicio, '') AS inicio, COALESCE(fin, '') AS fin, " &
            "COALESCE(descripcion, '') AS descripcion FROM permiso WHERE codusuario = @val1 AND fecha BETWEEN isodate(@val2) AND isodate(@val3) ORDER BY fecha, inicio"))
        AddMethod("permisos.addperm", Function(r) Wr(r, "INSERT INTO permiso (codusuario, fecha, inicio, fin, descripcion) VALUES (@val1, isodate(@val2), isotime(@val3), isotime(@val4), @val5)"))
        AddMethod("permisos.updperm", Function(r) Wr(r, "UPDATE permiso SET fecha = isodate(@val1), inicio = isotime(@val2), fin = isotime(@val3), descripcion = @val4 WHERE idpermiso = @val5"))
        AddMethod("permisos.delperm", Function(r) Wr(r, "DELETE FROM permiso WHERE idpermiso = @val1"))

        ' fecha = the date the time is made up (Fecha2), fecharelacion = the date absent (Fecha4).
        AddMethod("compensacion.lstcomxus", Function(r) Sel(r, "SELECT c.codcompensacion, COALESCE(c.inicio, '') AS inicio, COALESCE(c.fin, '') AS fin, " &
            "strftime('%d/%m/%Y', c.fecha) AS Fecha2, strftime('%d/%m/%Y', c.fecharelacion) AS Fecha4, COALESCE(c.descripcion, '') AS descripcion, " &
            "COALESCE(t.descripcion, '') AS Tipo FROM compensacion c LEFT JOIN tipcompensacion t ON t.idtipcompensacion = c.idtipcompensacion " &
            "WHERE c.codusuario = @val1 AND c.fecha BETWEEN isodate(@val2) AND isodate(@val3) ORDER BY c.fecha, c.inicio"))
        ' By the date of the non-compliance (fecharelacion) / by the compensation date (fecha).
        AddMethod("compensacion.compxfincxusu", Function(r) Sel(r, "SELECT c.descripcion, c.codcompensacion, c.inicio, c.fin FROM compensacion c JOIN usuario u ON u.codusuario = c.codusuario " &
            "WHERE u.enrollnumber = @enrollnumber AND c.fecharelacion = isodate(@f1) ORDER BY c.inicio"))
        AddMethod("compensacion.compxfcomxusu", Function(r) Sel(r, "SELECT c.descripcion, c.codcompensacion, c.inicio, c.fin FROM compensacion c JOIN usuario u ON u.codusuario = c.codusuario " &
            "WHERE u.enrollnumber = @enrollnumber AND c.fecha = isodate(@f1) ORDER BY c.inicio"))
        AddMethod("compensacion.addcomp", Function(r) Wr(r, "INSERT INTO compensacion (codusuario, idtipcompensacion, fecha, inicio, fin, descripcion, fecharelacion) VALUES " &
            "(@val1, @val2, isodate(@val3), isotime(@val4), isotime(@val5), @val6, isodate(@val7))"))
        AddMethod("compensacion.updcomp", Function(r) Wr(r, "UPDATE compensacion SET fecha = isodate(@val1), inicio = isotime(@val2), fin = isotime(@val3), descripcion = @val4, " &
            "fecharelacion = isodate(@val5) WHERE codcompensacion = @val6"))
        AddMethod("compensacion.delcomp", Function(r) Wr(r, "DELETE FROM compensacion WHERE codcompensacion = @val1"))

        ' Periods overlapping val2..val3.
        AddMethod("subsidios.lstsubs", Function(r) Sel(r, "SELECT idsubsidio, tipo || ' - ' || CASE tipo WHEN 1 THEN 'Maternidad' ELSE 'Enfermedad' END AS Subsidio2, " &
            "strftime('%d/%m/%Y', inicio) AS Inicio2, strftime('%d/%m/%Y', fin) AS Fin2, COALESCE(descripcion, '') AS descripcion FROM subsidio " &
            "WHERE codusuario = @val1 AND inicio <= isodate(@val3) AND fin >= isodate(@val2) ORDER BY inicio"))
        AddMethod("subsidios.addsubs", Function(r) Wr(r, "INSERT INTO subsidio (codusuario, inicio, fin, tipo, descripcion) VALUES (@val1, isodate(@val2), isodate(@val3), @val4, @val5)"))
        AddMethod("subsidios.updsubs", Function(r) Wr(r, "UPDATE subsidio SET tipo = @val1, inicio = isodate(@val2), fin = isodate(@val3), descripcion = @val4 WHERE idsubsidio = @val5"))
        AddMethod("subsidios.delsub", Function(r) Wr(r, "DELETE FROM subsidio WHERE idsubsidio = @val1"))

        AddMethod("vacaciones.lstvacac", Function(r) Sel(r, "SELECT idvacaciones, strftime('%d/%m/%Y', inicio) AS inicio2, strftime('%d/%m/%Y', fin) AS fin2, " &
            "CAST(julianday(fin) - julianday(inicio) + 1 AS INTEGER) AS dias FROM vacaciones WHERE codusuario = @val1 AND inicio <= isodate(@val3) AND fin >= isodate(@val2) ORDER BY inicio"))
        AddMethod("vacaciones.addvacac", Function(r) Wr(r, "INSERT INTO vacaciones (codusuario, inicio, fin) VALUES (@val1, isodate(@val2), isodate(@val3))"))
        AddMethod("vacaciones.updvac", Function(r) Wr(r, "UPDATE vacaciones SET inicio = isodate(@val1), fin = isodate(@val3) WHERE idvacaciones = @val4 AND (@val2 IS NULL OR codusuario = @val2)"))
        AddMethod("vacaciones.delvacac", Function(r) Wr(r, "DELETE FROM vacaciones WHERE idvacaciones = @val1"))
    End Sub
End Module
