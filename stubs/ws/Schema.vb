' Stand-in for the web service's database: the tables of every entity of WS.md section 4 (and the
' stored files and fingerprints of section 3), created when missing, and the seed (catalogs, two
' readers, one login) written when the database is empty.
' Stored formats: dates yyyy-MM-dd, times HH:mm:ss, date-times yyyy-MM-dd HH:mm:ss.

Public Module Schema
    Const Tables As String = "
CREATE TABLE IF NOT EXISTS empresa (codempresa INTEGER PRIMARY KEY, razonsocial TEXT, ruc TEXT, codregimentributario INTEGER,
  remype INTEGER DEFAULT 0, logo TEXT, diacierre INTEGER, lim_min_acum_tol INTEGER DEFAULT 0);
CREATE TABLE IF NOT EXISTS area (codarea INTEGER PRIMARY KEY, nombre TEXT);
CREATE TABLE IF NOT EXISTS cargo (codcargo INTEGER PRIMARY KEY, nombre TEXT);
CREATE TABLE IF NOT EXISTS sede (codsede INTEGER PRIMARY KEY, nombre TEXT, direccion TEXT);
CREATE TABLE IF NOT EXISTS marcador (idmarcador INTEGER PRIMARY KEY, nombre TEXT UNIQUE, ip TEXT, puerto TEXT, tipo TEXT);
CREATE TABLE IF NOT EXISTS marcadorxsede (codsede INTEGER, idmarcador INTEGER, PRIMARY KEY (codsede, idmarcador));
CREATE TABLE IF NOT EXISTS marcadorxjornada (codmarcadorxjornada INTEGER PRIMARY KEY, codjornada INTEGER, codmarcador INTEGER);
CREATE TABLE IF NOT EXISTS usuario (codusuario INTEGER PRIMARY KEY, enrollnumber INTEGER UNIQUE, nombres TEXT, dni TEXT,
  password TEXT, telefono TEXT, correo TEXT, idsexo INTEGER, idestcivil INTEGER, codcargo INTEGER, estado INTEGER,
  asigfam INTEGER DEFAULT 0, fnac TEXT, indhuella TEXT, huellaflag INTEGER DEFAULT 0);
CREATE TABLE IF NOT EXISTS trabajadorxempresa (codusuario INTEGER, codempresa INTEGER, PRIMARY KEY (codusuario, codempresa));
CREATE TABLE IF NOT EXISTS trabajadorxsede (codusuario INTEGER, codsede INTEGER, PRIMARY KEY (codusuario, codsede));
CREATE TABLE IF NOT EXISTS trabajadorxarea (codusuario INTEGER, codarea INTEGER, PRIMARY KEY (codusuario, codarea));
CREATE TABLE IF NOT EXISTS trabajadorxmarcador (codusuario INTEGER, idmarcador INTEGER, PRIMARY KEY (codusuario, idmarcador));
CREATE TABLE IF NOT EXISTS login (idlogueo INTEGER PRIMARY KEY, usuario TEXT, password TEXT, nivel INTEGER);
CREATE TABLE IF NOT EXISTS contrato (codcontrato INTEGER PRIMARY KEY, descripcion TEXT, codtipplanilla INTEGER,
  codregimenpensionario INTEGER, codregimensegsalud INTEGER, codeps INTEGER, aporteregpensionario REAL,
  aporteregsalud REAL, aporteeps REAL);
CREATE TABLE IF NOT EXISTS trabajadorxcontrato (codtrabajadorxcontrato INTEGER PRIMARY KEY, codcontrato INTEGER,
  codusuario INTEGER, finicio TEXT, fcese TEXT, cuspp TEXT, ncuenta TEXT, sueldo REAL, movilidad REAL,
  codcategoria INTEGER, hornoct INTEGER DEFAULT 0, usureg TEXT, activo INTEGER DEFAULT 1);
CREATE TABLE IF NOT EXISTS afpdetalle (codafpdetalle INTEGER PRIMARY KEY, anio INTEGER, codregimenpensionario INTEGER,
  codusuario INTEGER, periodo TEXT, Descuento REAL, Seguro REAL, Comision REAL);
CREATE TABLE IF NOT EXISTS conceptolab (codconceptolab TEXT PRIMARY KEY, descripcion TEXT, porcentaje REAL);
CREATE TABLE IF NOT EXISTS trabajadorxconceptoslab (codtrabajadorxconceptolab INTEGER PRIMARY KEY, codusuario INTEGER,
  codconceptolab TEXT, periodo TEXT, monto REAL, porcentaje REAL);
CREATE TABLE IF NOT EXISTS jornada (codjornada INTEGER PRIMARY KEY, nombre TEXT, frecuencia INTEGER, color TEXT, autobreak INTEGER DEFAULT 0);
CREATE TABLE IF NOT EXISTS jornadadet (codjornadadet INTEGER PRIMARY KEY, codjornada INTEGER, codtipjornada INTEGER,
  horario TEXT, inicio INTEGER, tolerancia INTEGER, fin INTEGER, sigdia INTEGER DEFAULT 0);
CREATE TABLE IF NOT EXISTS jornadaxusuario (codusuario INTEGER, fecha TEXT, codjornada INTEGER, PRIMARY KEY (codusuario, fecha));
CREATE TABLE IF NOT EXISTS feriado (idferiado INTEGER PRIMARY KEY, nombre TEXT, fecha TEXT);
CREATE TABLE IF NOT EXISTS marcacion (codregistrobt INTEGER PRIMARY KEY, codmachine TEXT, enrollnumber INTEGER, nombre TEXT,
  fechahora TEXT, def_manual TEXT, he_extraida INTEGER DEFAULT 0, usumod TEXT, procesado INTEGER DEFAULT 0);
CREATE TABLE IF NOT EXISTS asistencia (codregistro INTEGER PRIMARY KEY, codusuario INTEGER, enrollnumber INTEGER, nombre TEXT,
  fecha TEXT, indxhorario INTEGER, ingreso TEXT, salida TEXT, iniref TEXT, finref TEXT, ingreso2 TEXT, salida2 TEXT,
  ingresoreal TEXT, salidareal TEXT, inijor TEXT, initol TEXT, finjor TEXT, fintol TEXT, inibreak TEXT, inibtol TEXT,
  finbreak TEXT, finbtol TEXT, ab INTEGER DEFAULT 0, sigdia1 INTEGER DEFAULT 0, sigdia2 INTEGER DEFAULT 0, obs TEXT,
  codusuarioaut TEXT, archivo TEXT);
CREATE TABLE IF NOT EXISTS asistencia_h (codasistencia_h INTEGER PRIMARY KEY, codregistro INTEGER, codusuario INTEGER,
  enrollnumber INTEGER, fecha TEXT, ingreso TEXT, salida TEXT, inibreak TEXT, finbreak TEXT, autobreak INTEGER,
  usuario TEXT, obs TEXT, fechamod TEXT);
CREATE TABLE IF NOT EXISTS tiempoextra (codtiempoextra INTEGER PRIMARY KEY, codusuario INTEGER, enrollnumber INTEGER,
  fecha TEXT, segundosextras INTEGER, origen INTEGER);
CREATE TABLE IF NOT EXISTS justificacion (idjustificacion INTEGER PRIMARY KEY, codusuario INTEGER, fecha TEXT, inicio TEXT,
  fin TEXT, descripcion TEXT, archivo TEXT);
CREATE TABLE IF NOT EXISTS permiso (idpermiso INTEGER PRIMARY KEY, codusuario INTEGER, fecha TEXT, inicio TEXT, fin TEXT, descripcion TEXT);
CREATE TABLE IF NOT EXISTS compensacion (codcompensacion INTEGER PRIMARY KEY, codusuario INTEGER, idtipcompensacion INTEGER,
  fecha TEXT, inicio TEXT, fin TEXT, descripcion TEXT, fecharelacion TEXT);
CREATE TABLE IF NOT EXISTS subsidio (idsubsidio INTEGER PRIMARY KEY, codusuario INTEGER, inicio TEXT, fin TEXT, tipo INTEGER, descripcion TEXT);
CREATE TABLE IF NOT EXISTS vacaciones (idvacaciones INTEGER PRIMARY KEY, codusuario INTEGER, inicio TEXT, fin TEXT);
CREATE TABLE IF NOT EXISTS paramdeteccion (segundos INTEGER);
CREATE TABLE IF NOT EXISTS limitetardanza (limite INTEGER);
CREATE TABLE IF NOT EXISTS sexo (idsexo INTEGER PRIMARY KEY, descripcion TEXT);
CREATE TABLE IF NOT EXISTS estcivil (idestcivil INTEGER PRIMARY KEY, descripcion TEXT);
CREATE TABLE IF NOT EXISTS estadousuario (codigo INTEGER PRIMARY KEY, descripcion TEXT);
CREATE TABLE IF NOT EXISTS tipplanilla (codtipplanilla INTEGER PRIMARY KEY, descripcion TEXT);
CREATE TABLE IF NOT EXISTS regimensegsalud (codregimensegsalud INTEGER PRIMARY KEY, descripcion TEXT);
CREATE TABLE IF NOT EXISTS regimenpensionario (codregimenpensionario INTEGER PRIMARY KEY, descripcion TEXT,
  descuento REAL, seguro REAL, comision REAL);
CREATE TABLE IF NOT EXISTS eps (codeps INTEGER PRIMARY KEY, nombre TEXT);
CREATE TABLE IF NOT EXISTS regimentributario (codregimentributario INTEGER PRIMARY KEY, descripcion TEXT);
CREATE TABLE IF NOT EXISTS categorias (codcategoria INTEGER PRIMARY KEY, descripcion TEXT);
CREATE TABLE IF NOT EXISTS jerarquia (codjerarquia INTEGER PRIMARY KEY, descripcion TEXT);
CREATE TABLE IF NOT EXISTS tipjornada (codtipjornada INTEGER PRIMARY KEY, nombre TEXT);
CREATE TABLE IF NOT EXISTS tipcompensacion (idtipcompensacion INTEGER PRIMARY KEY, descripcion TEXT);
CREATE TABLE IF NOT EXISTS tipconfig (codtipconfig INTEGER PRIMARY KEY, descripcion TEXT);
CREATE TABLE IF NOT EXISTS tipcontrato (codtipcontrato INTEGER PRIMARY KEY, descripcion TEXT);
CREATE TABLE IF NOT EXISTS horasextrasadd (codcontrato INTEGER PRIMARY KEY, horas INTEGER);
CREATE TABLE IF NOT EXISTS datosrenta5 (coddatosrenta5 INTEGER PRIMARY KEY, codempresa INTEGER, codusuario INTEGER,
  renta REAL, finicio TEXT, fcese TEXT);
CREATE TABLE IF NOT EXISTS descuentos (coddescuento INTEGER PRIMARY KEY, descripcion TEXT, porcentaje REAL);
CREATE TABLE IF NOT EXISTS archivo (nombre TEXT PRIMARY KEY COLLATE NOCASE, contenido TEXT);
CREATE TABLE IF NOT EXISTS huella (idusu TEXT PRIMARY KEY, plantilla TEXT);
"

    Const Seed As String = "
INSERT INTO login (idlogueo, usuario, password, nivel) VALUES (1, 'admin', 'admin', 1);
INSERT INTO jerarquia VALUES (1, 'Superadministrador'), (2, 'Administrador'), (3, 'Supervisor'), (4, 'Consulta');
INSERT INTO marcador VALUES (0, 'Lector USB', '', '0', '1'), (1, 'Terminal 1', '127.0.0.1', '4370', '1');
INSERT INTO sexo VALUES (1, 'Masculino'), (2, 'Femenino');
INSERT INTO estcivil VALUES (1, 'Soltero'), (2, 'Casado'), (3, 'Viudo'), (4, 'Divorciado'), (5, 'Conviviente');
INSERT INTO estadousuario VALUES (1, 'Activo'), (2, 'Cesado');
INSERT INTO tipplanilla VALUES (1, 'Empleados'), (2, 'Obreros');
INSERT INTO regimensegsalud VALUES (1, 'EsSalud'), (2, 'EsSalud con EPS');
INSERT INTO regimenpensionario VALUES (1, 'ONP', 13, 0, 0), (2, 'AFP Habitat', 10, 1.37, 1.47),
  (3, 'AFP Integra', 10, 1.37, 1.55), (4, 'AFP Prima', 10, 1.37, 1.60), (5, 'AFP Profuturo', 10, 1.37, 1.69);
INSERT INTO eps VALUES (1, 'Pacifico EPS'), (2, 'Rimac EPS'), (3, 'Mapfre EPS'), (4, 'Sanitas EPS');
INSERT INTO regimentributario VALUES (1, 'Regimen General'), (2, 'Regimen MYPE Tributario'), (3, 'Regimen Especial');
INSERT INTO categorias VALUES (1, 'Sin contrato'), (2, 'Con contrato');
INSERT INTO tipjornada VALUES (1, 'Ingreso'), (2, 'Salida'), (3, 'Inicio_refrigerio'), (4, 'Fin_refrigerio'),
  (5, 'Ingreso2'), (6, 'Salida2'), (7, 'Inicio_refrigerio2'), (8, 'Fin_refrigerio2');
INSERT INTO tipcompensacion VALUES (1, 'Uso de horas extras'), (2, 'Compensacion de incumplimiento');
INSERT INTO tipconfig VALUES (1, 'Marcador por jornada');
INSERT INTO tipcontrato VALUES (1, 'Plazo indeterminado'), (2, 'Plazo fijo'), (3, 'Tiempo parcial');
INSERT INTO descuentos VALUES (1, 'Faltas', 100), (2, 'Tardanzas', 100), (3, 'Permisos sin goce', 100);
INSERT INTO conceptolab VALUES ('0201', 'Asignacion familiar', 10), ('0303', 'Trabajo en horario nocturno', 35),
  ('0605', 'Renta de quinta categoria', 0), ('0607', 'Sistema Nacional de Pensiones', 13),
  ('0608', 'SPP aportacion obligatoria', 10), ('0804', 'EsSalud', 9), ('0810', 'EPS', 2.25),
  ('00001', 'EsSalud con EPS', 6.75);
INSERT INTO jornada VALUES (0, 'Descanso', 1, '255|255|255|255', 0);
INSERT INTO paramdeteccion VALUES (60);
INSERT INTO limitetardanza VALUES (0);
"

    Public Sub CreateAndSeed()
        Wr(Nothing, Tables)
        If Scalar(Nothing, "SELECT COUNT(*) FROM login") = "0" Then
            Wr(Nothing, Seed)
            Console.WriteLine("ws: new database seeded (login admin/admin)")
        End If
    End Sub
End Module
