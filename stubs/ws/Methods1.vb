' Stand-in for the web service's api.php methods, part 1 (WS.md section 5): login, jerarquia,
' the catalogs, empresas, diacierre, configuracion, paramdeteccion, limitetardanza, areas, cargos,
' sedes, marcadores, marcadorxsede, marcadorxjornada, contratos, afpdetalle, conceptoslab,
' feriados, jornadas, jornadadet. Each method is plain parameterised SQL (see Core.vb).

Public Module Methods1
    ' Linked flag of a checklist: "1" when the join found a row.
    Const Flag As String = "CASE WHEN x.codusuario IS NULL THEN '0' ELSE '1' END AS val"

    ' Months 1..12 of the year @val1 as yyyy-MM-01, for the AFP rows.
    Const AfpInsert As String = "
WITH RECURSIVE m(n) AS (SELECT 1 UNION ALL SELECT n + 1 FROM m WHERE n < 12)
INSERT INTO afpdetalle (anio, codregimenpensionario, codusuario, periodo, Descuento, Seguro, Comision)
SELECT @val1, p.codregimenpensionario, COALESCE(@val3, 0), printf('%04d-%02d-01', @val1, m.n),
  COALESCE(g.Descuento, p.descuento), COALESCE(g.Seguro, p.seguro), COALESCE(g.Comision, p.comision)
FROM m CROSS JOIN regimenpensionario p
LEFT JOIN afpdetalle g ON g.codusuario = 0 AND g.codregimenpensionario = p.codregimenpensionario
  AND g.periodo = printf('%04d-%02d-01', @val1, m.n)
WHERE ((@val2 IS NULL AND p.codregimenpensionario > 1) OR p.codregimenpensionario = @val2)
  AND NOT EXISTS (SELECT 1 FROM afpdetalle a WHERE a.codusuario = COALESCE(@val3, 0)
    AND a.codregimenpensionario = p.codregimenpensionario AND a.periodo = printf('%04d-%02d-01', @val1, m.n))"

    ' A slot's detection window in minutes from the shift day's midnight.
    Const NewStart As String = "(tmin(@val2) + @val3 * 1440 + @val4)"
    Const NewEnd As String = "(tmin(@val2) + @val3 * 1440 + @val5)"
    Const OldStart As String = "(tmin(horario) + sigdia * 1440 + inicio)"
    Const OldEnd As String = "(tmin(horario) + sigdia * 1440 + fin)"

    Public Sub RegisterMethods()
        ' login (app users) and jerarquia (levels 1..4)
        AddMethod("login.acceso", Function(r) Sel(r, "SELECT idlogueo AS ID_logueo, usuario AS Usuario, nivel AS Nivel FROM login WHERE usuario = @usu AND password = @ps"))
        AddMethod("login.list", Function(r) Sel(r, "SELECT idlogueo AS ID_logueo, usuario AS Usuario, '*****' AS ""Contraseña"", nivel AS Nivel2 FROM login ORDER BY idlogueo"))
        AddMethod("login.verirep", Function(r) Sel(r, "SELECT idlogueo AS ID_logueo, usuario AS Usuario FROM login WHERE lower(usuario) = lower(@usu)"))
        AddMethod("login.addlogin", Function(r) Wr(r, "INSERT INTO login (usuario, password, nivel) VALUES (@usu, @ps, @niv)"))
        AddMethod("login.dlus", Function(r) Wr(r, "DELETE FROM login WHERE idlogueo = @idu"))
        AddMethod("login.updrel", Function(r) Wr(r, "UPDATE login SET usuario = @usu, nivel = @niv WHERE idlogueo = @idl"))
        AddMethod("login.updfull", Function(r) Wr(r, "UPDATE login SET usuario = @usu, nivel = @niv, password = @pss WHERE idlogueo = @idl"))
        AddMethod("jerarquia.jerarquia", Function(r) Sel(r, "SELECT descripcion, codjerarquia FROM jerarquia ORDER BY codjerarquia"))

        ' catalogs
        AddMethod("sexo.lissxo", Function(r) Sel(r, "SELECT idsexo || ' - ' || descripcion AS sexo FROM sexo ORDER BY idsexo"))
        AddMethod("sexo.listsexo", Function(r) Sel(r, "SELECT descripcion, idsexo FROM sexo ORDER BY idsexo"))
        AddMethod("estcivil.lisestc", Function(r) Sel(r, "SELECT idestcivil || ' - ' || descripcion AS estcivil FROM estcivil ORDER BY idestcivil"))
        AddMethod("estcivil.listestciv", Function(r) Sel(r, "SELECT descripcion, idestcivil FROM estcivil ORDER BY idestcivil"))
        AddMethod("estadousuario.listestusu", Function(r) Sel(r, "SELECT descripcion, codigo FROM estadousuario ORDER BY codigo"))
        AddMethod("tipplanilla.lsttippla", Function(r) Sel(r, "SELECT descripcion, codtipplanilla FROM tipplanilla ORDER BY codtipplanilla"))
        AddMethod("regimensegsalud.lstregsalud", Function(r) Sel(r, "SELECT descripcion, codregimensegsalud FROM regimensegsalud ORDER BY codregimensegsalud"))
        AddMethod("regimenpensionario.lstregpen", Function(r) Sel(r, "SELECT descripcion, codregimenpensionario FROM regimenpensionario ORDER BY codregimenpensionario"))
        AddMethod("eps.lsteps", Function(r) Sel(r, "SELECT nombre, codeps FROM eps ORDER BY codeps"))
        AddMethod("regimentributario.lstregtri1", Function(r) Sel(r, "SELECT descripcion, codregimentributario FROM regimentributario ORDER BY codregimentributario"))
        AddMethod("categorias.lstcat", Function(r) Sel(r, "SELECT descripcion, codcategoria FROM categorias ORDER BY codcategoria"))
        AddMethod("tipcompensacion.lsttipcomp", Function(r) Sel(r, "SELECT descripcion, idtipcompensacion FROM tipcompensacion ORDER BY idtipcompensacion"))
        AddMethod("tipcompensacion.lsttipcomp2", Function(r) Sel(r, "SELECT descripcion, idtipcompensacion FROM tipcompensacion ORDER BY idtipcompensacion"))
        AddMethod("tipconfig.lsttipconf", Function(r) Sel(r, "SELECT descripcion, codtipconfig FROM tipconfig ORDER BY codtipconfig"))
        AddMethod("tipcontrato.lsttipcontr", Function(r) Sel(r, "SELECT descripcion, '0' AS val FROM tipcontrato ORDER BY codtipcontrato"))
        ' val1 is the checked descriptions as a','b' (the client strips the first quote only).
        AddMethod("tipcontrato.deltipct", Function(r) Wr(r, "DELETE FROM tipcontrato WHERE instr(',''' || trim(@val1, '''') || ''',', ',''' || descripcion || ''',') > 0"))
        AddMethod("tipjornada.lisnomtipjor", Function(r) Sel(r, "SELECT nombre FROM tipjornada ORDER BY codtipjornada"))
        AddMethod("tipojornada.lstxnombre", Function(r) Sel(r, "SELECT codtipjornada FROM tipjornada WHERE nombre = @val1"))

        ' empresas, diacierre, configuracion, paramdeteccion, limitetardanza
        AddMethod("empresas.lisemp", Function(r) Sel(r, "SELECT codempresa AS ID_Empresa, razonsocial AS Empresa, ruc AS RUC, codregimentributario AS codregimentributario2, remype AS Remype2, logo AS logo2, diacierre FROM empresa ORDER BY codempresa"))
        AddMethod("empresas.lstemp3", Function(r) Sel(r, "SELECT logo, codempresa, razonsocial FROM empresa WHERE lower(razonsocial) = lower(@val1)"))
        AddMethod("empresas.nextcod", Function(r) Sel(r, "SELECT COALESCE(MAX(codempresa), 0) + 1 AS codempresa FROM empresa"))
        AddMethod("empresas.lstempxus", Function(r) Sel(r, "SELECT e.razonsocial AS nombre, e.codempresa, " & Flag & " FROM empresa e LEFT JOIN trabajadorxempresa x ON x.codempresa = e.codempresa AND x.codusuario = @val1 ORDER BY e.codempresa"))
        AddMethod("empresas.addemp", Function(r) Wr(r, "INSERT INTO empresa (codregimentributario, ruc, razonsocial, remype, logo) VALUES (@val1, @val2, @val3, COALESCE(@val4, 0), @val5)"))
        ' [nullarg = keep the stored value.
        AddMethod("empresas.updemp", Function(r) Wr(r, "UPDATE empresa SET razonsocial = COALESCE(@val1, razonsocial), ruc = COALESCE(@val2, ruc), codregimentributario = COALESCE(@val3, codregimentributario), remype = COALESCE(@val4, remype), logo = COALESCE(@val5, logo) WHERE codempresa = @val6"))
        AddMethod("empresas.delemp", Function(r) Wr(r, "DELETE FROM empresa WHERE codempresa = @val1; DELETE FROM trabajadorxempresa WHERE codempresa = @val1"))
        AddMethod("diacierre.adddiacierre", Function(r) Wr(r, "UPDATE empresa SET diacierre = @val1 WHERE codempresa = @val2"))
        AddMethod("diacierre.upddiacierre", Function(r) Wr(r, "UPDATE empresa SET diacierre = @val1 WHERE codempresa = @val2"))
        ' val1 is [codemp.N or [codempxenroll.ENROLL (the worker's first company).
        AddMethod("configuracion.lstconf", Function(r) Sel(r, "SELECT lim_min_acum_tol FROM empresa WHERE codempresa = @codemp OR codempresa = (SELECT MIN(x.codempresa) FROM trabajadorxempresa x JOIN usuario u ON u.codusuario = x.codusuario WHERE u.enrollnumber = @codempxenroll) ORDER BY codempresa"))
        AddMethod("configuracion.updlimite", Function(r) Wr(r, "UPDATE empresa SET lim_min_acum_tol = @val2 WHERE codempresa = @val1"))
        AddMethod("paramdeteccion.seg", Function(r) Sel(r, "SELECT segundos FROM paramdeteccion"))
        AddMethod("paramdeteccion.updseg", Function(r) Wr(r, "UPDATE paramdeteccion SET segundos = @val1"))
        AddMethod("limitetardanza.lstlimite", Function(r) Sel(r, "SELECT limite FROM limitetardanza"))
        AddMethod("limitetardanza.updlimtar", Function(r) Wr(r, "UPDATE limitetardanza SET limite = @val1"))

        ' areas
        AddMethod("areas.codarea", Function(r) Sel(r, "SELECT codarea, nombre FROM area WHERE lower(nombre) = lower(@nom)"))
        AddMethod("areas.listareas", Function(r) Sel(r, "SELECT codarea AS ID_Area, nombre AS Area FROM area ORDER BY codarea"))
        AddMethod("areas.listar2", Function(r) Sel(r, "SELECT nombre, codarea FROM area ORDER BY nombre"))
        AddMethod("areas.listareaxus", Function(r) Sel(r, "SELECT a.nombre, a.codarea, " & Flag & " FROM area a LEFT JOIN trabajadorxarea x ON x.codarea = a.codarea AND x.codusuario = @val1 ORDER BY a.nombre"))
        AddMethod("areas.addar", Function(r) Wr(r, "INSERT INTO area (nombre) VALUES (@nom)"))
        AddMethod("areas.updar", Function(r) Wr(r, "UPDATE area SET nombre = @nom WHERE codarea = @codar"))
        AddMethod("areas.dlar", Function(r) Wr(r, "DELETE FROM area WHERE codarea = @codar; DELETE FROM trabajadorxarea WHERE codarea = @codar"))

        ' cargos: nom is a LIKE pattern (% stripped, case-insensitive contains, "" = all)
        AddMethod("cargos.lstcargo1", Function(r) Sel(r, "SELECT codcargo AS ID_Cargo, nombre AS Cargo FROM cargo WHERE @nom IS NULL OR lower(nombre) LIKE '%' || lower(replace(@nom, '%', '')) || '%' ORDER BY codcargo"))
        AddMethod("cargos.lstcargo2", Function(r) Sel(r, "SELECT codcargo || ' - ' || nombre AS cargo FROM cargo ORDER BY codcargo"))
        AddMethod("cargos.lstcargoxusuario", Function(r) Sel(r, "SELECT u.nombres, u.dni, c.nombre AS cargo FROM usuario u LEFT JOIN cargo c ON c.codcargo = u.codcargo WHERE u.enrollnumber = @val1"))
        AddMethod("cargos.addcargo", Function(r) Wr(r, "INSERT INTO cargo (nombre) VALUES (@val1)"))
        AddMethod("cargos.updcargo", Function(r) Wr(r, "UPDATE cargo SET nombre = @val1 WHERE codcargo = @val2"))
        AddMethod("cargos.delcargo", Function(r) Wr(r, "DELETE FROM cargo WHERE codcargo = @val1"))

        ' sedes
        AddMethod("sedes.listsed", Function(r) Sel(r, "SELECT s.codsede, s.nombre AS Sede, COALESCE((SELECT group_concat(m.nombre, ' / ') FROM marcadorxsede x JOIN marcador m ON m.idmarcador = x.idmarcador WHERE x.codsede = s.codsede), '') AS ""Lector asociado"" FROM sede s ORDER BY s.codsede"))
        ' val1 [sede.NAME with val2 [likearg] = that name (exact, case-insensitive); [nullarg] = all.
        AddMethod("sedes.lstsedes", Function(r) Sel(r, "SELECT nombre AS sede, codsede FROM sede WHERE @val1 IS NULL OR lower(nombre) = lower(@val1) ORDER BY nombre"))
        AddMethod("sedes.ultcodsede", Function(r) Sel(r, "SELECT MAX(codsede) AS codsede FROM sede"))
        AddMethod("sedes.lstsedxtrab", Function(r) Sel(r, "SELECT s.nombre AS sede, s.codsede, " & Flag & " FROM sede s LEFT JOIN trabajadorxsede x ON x.codsede = s.codsede AND x.codusuario = @val1 ORDER BY s.nombre"))
        AddMethod("sedes.addsed", Function(r) Wr(r, "INSERT INTO sede (nombre, direccion) VALUES (@val1, @val2)"))
        AddMethod("sedes.updmarcxsed", Function(r) Wr(r, "UPDATE sede SET nombre = @nom WHERE codsede = @codsed"))
        AddMethod("sedes.dlsed", Function(r) Wr(r, "DELETE FROM sede WHERE codsede = @codsed; DELETE FROM trabajadorxsede WHERE codsede = @codsed"))

        ' marcadores (clocks), marcadorxsede, marcadorxjornada
        AddMethod("marcadores.lstmarcador", Function(r) Sel(r, "SELECT nombre, idmarcador, ip, puerto, tipo FROM marcador ORDER BY idmarcador"))
        ' val1 is the clock names as A','B (the client strips the outer quotes).
        AddMethod("marcadores.listar", Function(r) Sel(r, "SELECT nombre, idmarcador, ip, puerto, tipo FROM marcador WHERE instr(',''' || trim(@val1, '''') || ''',', ',''' || nombre || ''',') > 0 ORDER BY idmarcador"))
        ' val1=0: (nombre, idmarcador) of every clock; val1=CODUSU: (nombre, val) with the worker's links.
        AddMethod("marcadores.lsttrabxmarc", Function(r)
                                                  If r.Raw("val1") = "0" Then Return Sel(r, "SELECT nombre, idmarcador FROM marcador ORDER BY idmarcador")
                                                  Return Sel(r, "SELECT m.nombre, " & Flag & " FROM marcador m LEFT JOIN trabajadorxmarcador x ON x.idmarcador = m.idmarcador AND x.codusuario = @val1 ORDER BY m.idmarcador")
                                              End Function)
        AddMethod("marcadores.lstmarcxsed2", Function(r) Sel(r, "SELECT m.nombre, CASE WHEN x.codsede IS NULL THEN '0' ELSE '1' END AS val FROM marcador m LEFT JOIN marcadorxsede x ON x.idmarcador = m.idmarcador AND x.codsede = @val1 ORDER BY m.idmarcador"))
        AddMethod("marcadorxsede.lstmarcxsed", Function(r) Sel(r, "SELECT m.nombre, m.idmarcador FROM marcadorxsede x JOIN marcador m ON m.idmarcador = x.idmarcador WHERE x.codsede = @val1 ORDER BY m.idmarcador"))
        ' idmar is one code or [inarg.a,b,c
        AddMethod("marcadorxsede.addmarcxsed", Function(r) Wr(r, "INSERT OR IGNORE INTO marcadorxsede (codsede, idmarcador) SELECT @codsed, idmarcador FROM marcador WHERE instr(',' || @idmar || ',', ',' || idmarcador || ',') > 0"))
        AddMethod("marcadorxsede.dlmarcxsed", Function(r) Wr(r, "DELETE FROM marcadorxsede WHERE codsede = @codsed AND instr(',' || @idmar || ',', ',' || idmarcador || ',') > 0"))
        AddMethod("marcadorxsede.dlmarcxsed2", Function(r) Wr(r, "DELETE FROM marcadorxsede WHERE codsede = @codsed"))
        AddMethod("marcadorxjornada.lstmarxjor", Function(r) Sel(r, "SELECT x.codmarcador, x.codmarcadorxjornada, j.codjornada, j.nombre AS Jornada FROM marcadorxjornada x JOIN jornada j ON j.codjornada = x.codjornada ORDER BY j.codjornada"))
        AddMethod("marcadorxjornada.updmarcxjor", Function(r) Wr(r, "UPDATE marcadorxjornada SET codmarcador = NULLIF(@val1, '') WHERE codmarcadorxjornada = @val2"))

        ' contratos (templates)
        AddMethod("contratos.lstcont", Function(r) Sel(r, "SELECT descripcion, codcontrato, codtipplanilla, codregimensegsalud, codeps, codregimenpensionario, aporteregpensionario, aporteregsalud, aporteeps FROM contrato WHERE (@codcont IS NULL OR codcontrato = @codcont) AND (@desccont IS NULL OR lower(descripcion) = lower(@desccont)) AND (@codcont2 IS NULL OR codcontrato <> @codcont2) ORDER BY codcontrato"))
        AddMethod("contratos.lstcont2", Function(r) Sel(r, "SELECT c.codcontrato, c.descripcion, rp.descripcion AS ""Regn.Pensionario"", tp.descripcion AS ""Tip.Planilla"", rs.descripcion AS ""Regn.Salud"", e.nombre AS Eps, c.aporteregpensionario AS ""Aport.Reg.Pensionario"", c.aporteregsalud AS ""Aport.Salud"", c.aporteeps AS ""Aport.Eps"", c.codtipplanilla, c.codregimensegsalud, c.codeps, c.codregimenpensionario FROM contrato c LEFT JOIN regimenpensionario rp ON rp.codregimenpensionario = c.codregimenpensionario LEFT JOIN tipplanilla tp ON tp.codtipplanilla = c.codtipplanilla LEFT JOIN regimensegsalud rs ON rs.codregimensegsalud = c.codregimensegsalud LEFT JOIN eps e ON e.codeps = c.codeps ORDER BY c.codcontrato"))
        AddMethod("contratos.ultcodcont", Function(r) Sel(r, "SELECT MAX(codcontrato) AS codcontrato FROM contrato"))
        AddMethod("contratos.insetcontr", Function(r) Wr(r, "INSERT INTO contrato (descripcion, codtipplanilla, codregimenpensionario, codregimensegsalud, codeps, aporteregpensionario, aporteregsalud, aporteeps) VALUES (@val1, @val2, @val3, @val4, @val5, @val6, @val7, @val8)"))
        AddMethod("contratos.updcont", Function(r) Wr(r, "UPDATE contrato SET descripcion = @val1, codtipplanilla = @val2, codregimenpensionario = @val3, codregimensegsalud = @val4, codeps = @val5, aporteregpensionario = @val6, aporteregsalud = @val7, aporteeps = @val8 WHERE codcontrato = @val9"))
        AddMethod("contratos.delcontato", Function(r) Wr(r, "DELETE FROM contrato WHERE codcontrato = @val1"))

        ' afpdetalle: 12 monthly rows per year, AFP regime and worker (codusuario 0 = global defaults)
        AddMethod("afpdetalle.lstafpdet", Function(r) Sel(r, "SELECT codafpdetalle, substr(periodo, 6, 2) || '/' || substr(periodo, 1, 4) AS Periodo, Descuento, Seguro, Comision FROM afpdetalle WHERE anio = @val1 AND codregimenpensionario = @val2 AND codusuario = @val3 ORDER BY periodo"))
        AddMethod("afpdetalle.codafpdet", Function(r) Sel(r, "SELECT codafpdetalle, codregimenpensionario, periodo FROM afpdetalle WHERE codusuario = @val2 AND codusuario <> 0 AND periodo BETWEEN date(isodate(@f1), 'start of month') AND isodate(@f2) ORDER BY periodo"))
        AddMethod("afpdetalle.insafpdet2", Function(r) Wr(r, AfpInsert))
        AddMethod("afpdetalle.insafpdet3", Function(r) Wr(r, AfpInsert))
        AddMethod("afpdetalle.updafpdet", Function(r) Wr(r, "UPDATE afpdetalle SET Seguro = @val1, Comision = @val2 WHERE codafpdetalle = @val3 AND (@val4 IS NULL OR codusuario = @val4)"))
        AddMethod("afpdetalle.delafpdet", Function(r) Wr(r, "DELETE FROM afpdetalle WHERE codusuario = @codusu AND codusuario <> 0 AND periodo BETWEEN date(isodate(@f1), 'start of month') AND isodate(@f2)"))
        AddMethod("afpdetalle.afpdetupdusu", Function(r) Wr(r, "UPDATE afpdetalle SET codusuario = @val1 WHERE codusuario = @val2 AND codusuario <> 0"))

        ' conceptoslab
        AddMethod("conceptoslab.conlabporcent", Function(r) Sel(r, "SELECT porcentaje, codconceptolab, descripcion FROM conceptolab WHERE @codconlab IS NULL OR codconceptolab = @codconlab ORDER BY codconceptolab"))

        ' feriados
        AddMethod("feriados.listfer", Function(r) Sel(r, "SELECT idferiado, nombre AS Nombre, strftime('%d/%m/%Y', fecha) AS Fecha2 FROM feriado ORDER BY fecha"))
        AddMethod("feriados.addfer", Function(r) Wr(r, "INSERT INTO feriado (fecha, nombre) VALUES (isodate(@val1), @val2)"))
        AddMethod("feriados.updfer", Function(r) Wr(r, "UPDATE feriado SET nombre = @val1, fecha = isodate(@val2) WHERE idferiado = @val3"))
        AddMethod("feriados.delfer", Function(r) Wr(r, "DELETE FROM feriado WHERE idferiado = @val1"))

        ' jornadas (shifts); val1 [nomjor.NAME and val2 [codjor.CODE filter, closed tokens = all
        AddMethod("jornadas.lstjor", Function(r) Sel(r, "SELECT codjornada, nombre, codjornada || '-' || nombre AS codnom FROM jornada WHERE (@nomjor IS NULL OR nombre = @nomjor) AND (@codjor IS NULL OR codjornada = @codjor) ORDER BY codjornada"))
        AddMethod("jornadas.lstjor2", Function(r) Sel(r, "SELECT codjornada, nombre, color FROM jornada ORDER BY codjornada"))
        AddMethod("jornadas.listjordet", Function(r) Sel(r, "SELECT j.codjornada, d.codjornadadet, j.nombre AS Nombre, t.nombre AS ""Tip. Registro"", d.horario, d.inicio AS ""inicio deteccion"", d.tolerancia, d.fin AS ""fin deteccion"", j.frecuencia || ' - ' || CASE j.frecuencia WHEN 2 THEN 'Amanecida' ELSE 'Diaria' END AS Tip_Jornada2, j.autobreak, d.sigdia, j.color FROM jornada j JOIN jornadadet d ON d.codjornada = j.codjornada LEFT JOIN tipjornada t ON t.codtipjornada = d.codtipjornada WHERE (@nomjor IS NULL OR j.nombre = @nomjor) AND (@codjor IS NULL OR j.codjornada = @codjor) ORDER BY j.codjornada, d.codtipjornada"))
        ' A new shift also gets its (empty) reader row for marcadorxjornada.
        AddMethod("jornadas.addjor", Function(r) Wr(r, "INSERT INTO jornada (nombre, frecuencia, color, autobreak) VALUES (@val1, @val2, @val3, COALESCE(@val4, 0)); INSERT INTO marcadorxjornada (codjornada) VALUES (last_insert_rowid())"))
        AddMethod("jornadas.updjor", Function(r) Wr(r, "UPDATE jornada SET nombre = @val1, frecuencia = @val2, autobreak = @val3, color = @val4 WHERE codjornada = @val5"))
        AddMethod("jornadas.deljor", Function(r) Wr(r, "DELETE FROM jornada WHERE codjornada = @val1; DELETE FROM jornadadet WHERE codjornada = @val1; DELETE FROM marcadorxjornada WHERE codjornada = @val1"))

        ' jornadadet (slots); times arrive as 1900/01/01 T, offsets in minutes
        AddMethod("jornadadet.jordeteval2", Function(r) Sel(r, "SELECT d.codjornadadet, d.horario, t.nombre, d.codtipjornada FROM jornadadet d LEFT JOIN tipjornada t ON t.codtipjornada = d.codtipjornada WHERE d.codjornada = @val1 ORDER BY d.codtipjornada"))
        ' Rows = slots of the shift (except val6) whose detection window overlaps the new one.
        AddMethod("jornadadet.valcrucehor", Function(r) Sel(r, "SELECT codjornadadet, codtipjornada, horario FROM jornadadet WHERE codjornada = @val1 AND (@val6 IS NULL OR codjornadadet <> @val6) AND " & NewStart & " < " & OldEnd & " AND " & OldStart & " < " & NewEnd))
        AddMethod("jornadadet.addjordet", Function(r) Wr(r, "INSERT INTO jornadadet (codjornada, codtipjornada, inicio, horario, tolerancia, fin, sigdia) VALUES (@val1, @val2, @val3, isotime(@val4), @val5, @val6, COALESCE(@val7, 0))"))
        AddMethod("jornadadet.updjordet", Function(r) Wr(r, "UPDATE jornadadet SET inicio = @val1, horario = isotime(@val2), tolerancia = @val3, fin = @val4, sigdia = COALESCE(@val5, 0) WHERE codjornadadet = @val6"))
        AddMethod("jornadadet.deljordet", Function(r) Wr(r, "DELETE FROM jornadadet WHERE codjornadadet = @val1"))
        AddMethod("jornadadet.deljordet2", Function(r) Wr(r, "DELETE FROM jornadadet WHERE codjornada = @val1"))
    End Sub
End Module
