-- The tables CodPromociones reads and writes (SQLite; the build makes CodPromociones.mdb from it, which a
-- Jet connection string opens through the OLE DB stand-in). A terminal is named by disco_num & procAzure:
-- the example terminal here is DISCO1 + PROC1.

-- ComprobarPromocion: the promotion day of each terminal (disco_num).
CREATE TABLE PROMOCIONES (ID INTEGER PRIMARY KEY, disco_num TEXT, estado_promo_ok TEXT, tipo_promo INTEGER,
  descuento_promo DOUBLE, solo_si INTEGER, num_base INTEGER, orden INTEGER, id_promo INTEGER,
  inicio_promo DATE, fin_promo DATE, horas_limite INTEGER);

-- frmPromocion: the offers of each terminal (turno_codigo) and its users.
CREATE TABLE PROMOCION (PRM_Estado INTEGER, turno_codigo TEXT, PRM_Tipo TEXT, PRM_Fecha_Creacion DATETIME,
  PRM_observacion TEXT);
CREATE TABLE USUARIO (USR_Codigo INTEGER, turno_codigo TEXT, USR_ESTADO INTEGER);

-- ComprobarActualizacion: the refresh schedule (company 90); dates as yyyyMMdd text.
CREATE TABLE EstadisticasMayoristas (Compañia INTEGER, Dias_Totales INTEGER, Dia_Actualizacion TEXT,
  Dias_Actualizados INTEGER, Dia_Actualiza INTEGER);

-- ColorearNet: colour schemes ("R-G-B" texts, the first row in idUsuario<scheme> order) and, by caller
-- (nombreusu), form (CodDenominador) and terminal (idUsuario), the controls (clave) it disables.
CREATE TABLE un_usuario (idUsuario TEXT, nombreusu TEXT, CodDenominador TEXT, clave TEXT, idUsuario1 INTEGER,
  orden TEXT, fMnac TEXT, fcambpasi TEXT, horacambpasi TEXT, idrestriccion TEXT, apellidosusu TEXT,
  fecha_dar_baja TEXT, lderfol TEXT, m3 TEXT, lderpers TEXT, DLmenteW TEXT, m1 TEXT, m2 TEXT);
CREATE TABLE Imagen_Cliente (imagen TEXT);
CREATE TABLE Turnos_Referencias (Coincidencias TEXT, Texto TEXT, Nuevas INTEGER);
CREATE TABLE Restricciones_Textos (Texto TEXT);

-- IdiomasNet: control texts by their English text.
CREATE TABLE Idiomas_Controles (Idioma_Ingles TEXT, Idioma_Seleccionado TEXT);

-- ConexionNet.GenerarIncidencia: the change audit.
CREATE TABLE incidencias_secundaria (FECHA TEXT, HORA TEXT, CODINCIDENCIA INTEGER, TABLA TEXT, QUERY TEXT,
  CAMPO1 TEXT, CAMPO2 TEXT, CAMPO3 TEXT, CODEMPLEADO_AUTOR INTEGER);

-- RedimensionarNet: the saved size of each terminal, in a table named disco_num & procAzure.
CREATE TABLE DISCO1PROC1 (CodCia INTEGER, Resolución_Ancho INTEGER, Resolución_Alto INTEGER);
INSERT INTO DISCO1PROC1 (CodCia) VALUES (1);
