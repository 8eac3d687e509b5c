-- Agenda.mdb, la base de datos de la agenda que se elige al arrancar (SQLite: el sustituto de OLE DB la
-- abre con la cadena Jet). La build la crea con Utilidades.sql (tablas de colores, tamaño, traducción...)
-- y este fichero: las tablas y columnas que leen y escriben las pantallas de Agenda.
ALTER TABLE Parametros ADD COLUMN PRM_LANGUAGE TEXT;
CREATE TABLE ParametrosAgenda (NumCita INTEGER, Valor_Ent INTEGER);
INSERT INTO ParametrosAgenda (NumCita, Valor_Ent) VALUES (1, 0);
CREATE TABLE NOMBREEMPRESA (TITULO TEXT);
CREATE TABLE user_info (userkey TEXT, identifier INTEGER);
CREATE TABLE idiomas (CodIdioma TEXT, Nombre_idioma TEXT, Nombre_idiomaIng TEXT, porDefecto TEXT);
INSERT INTO idiomas (CodIdioma, Nombre_idioma, Nombre_idiomaIng, porDefecto) VALUES ('es-ES', 'Español', 'Spanish', 'SI');
CREATE TABLE control_aplicacion (mesAviso INTEGER);
CREATE TABLE datosenvios (idinternet TEXT);
CREATE TABLE configuracion (qr TEXT, qr_logo INTEGER);
CREATE TABLE AVISOSMANUALES (ESTADO TEXT);
CREATE TABLE P_PLANTILLA (chkEmail INTEGER);
CREATE TABLE P_PROVEEDOR (nomComercial TEXT, E_Email TEXT, E_Email2 TEXT, E_Email3 TEXT,
  E_Contrasenia1 TEXT, E_Contrasenia2 TEXT, E_Contrasenia3 TEXT);
INSERT INTO P_PROVEEDOR (nomComercial, E_Email) VALUES ('Agenda', 'agenda@negocio.example');

-- Empleados, clientes y servicios
CREATE TABLE Mapero (ID INTEGER PRIMARY KEY, Nombre TEXT, Alias TEXT, Imagen TEXT, Color TEXT, Puesto TEXT,
  Inicio TEXT, Fin TEXT, Activo INTEGER, Cal_Empleado INTEGER);
CREATE TABLE HORASEMPLEADOS (IDEMPLEADO INTEGER, DIASEMANA INTEGER, HORAINITURNO TEXT, HORAFINTURNO TEXT);
CREATE TABLE doctores (id_doctor INTEGER PRIMARY KEY, nombre TEXT, apellidos TEXT);
CREATE TABLE horarios (id_doctor INTEGER, dia_semana INTEGER, hora_inicio TEXT, hora_fin TEXT);
CREATE TABLE horas_validas (hora_inicio TEXT, hora_fin TEXT, intervalo INTEGER);
CREATE TABLE HorarioPersonalizado (HoraComienzo TEXT, HoraFin TEXT, DuracionCita INTEGER);
CREATE TABLE Empleado (Id INTEGER PRIMARY KEY, Nombre TEXT, Apellido1 TEXT, Apellido2 TEXT, Foto TEXT, Color TEXT,
  Direccion TEXT, Telefono1 TEXT);
CREATE TABLE Empleado_Horarios (IdEmpleado INTEGER, indice INTEGER, MañanaDesde TEXT, MañanaHasta TEXT, Activado TEXT);
CREATE TABLE Sucursales (Cerrada INTEGER);
CREATE TABLE OpcionesGenerales_Valores (Valor TEXT);
CREATE TABLE MantenimientoBase (Valor TEXT);
CREATE TABLE Clientes (ID INTEGER PRIMARY KEY, num_cliente INTEGER, Codigo TEXT, Nombre TEXT, Telefono TEXT, email TEXT,
  CC TEXT, Obs TEXT, Foto TEXT, Orden INTEGER);
CREATE TABLE persona (codigo INTEGER, nombre TEXT, apellidos TEXT);
CREATE TABLE Secciones (ID INTEGER PRIMARY KEY, Descripcion TEXT, CodSeccion INTEGER, Precio REAL, Duracion INTEGER,
  ColorBoton TEXT);
CREATE TABLE Servicio (ID INTEGER PRIMARY KEY, Descripcion TEXT, CodSeccion INTEGER, Precio REAL, Duracion INTEGER,
  IVA INTEGER, ColorBoton TEXT);
CREATE TABLE servicios (id INTEGER, codservicio INTEGER, num_servicio INTEGER, nombre TEXT, nombre_servicio TEXT,
  codFSS INTEGER, Observaciones TEXT);
CREATE TABLE TpvFamSubFamServicio (id INTEGER, Nombre TEXT);

-- Citas
CREATE TABLE citas (num_cita INTEGER, numcita INTEGER, ID_Cita INTEGER, num_cliente INTEGER, codcli INTEGER,
  ID_Cliente INTEGER, num_empleado INTEGER, ID_Mapero INTEGER, IdEmpleado INTEGER, num_cita_dia INTEGER,
  fecha TEXT, hasta TEXT, hora_prevista TEXT, Hora TEXT, Hora_Inicio TEXT, Fecha_Inicio TEXT,
  observaciones TEXT, color TEXT, num_servicio INTEGER, nombre_servicio TEXT, ID_Servicio INTEGER, Servicio TEXT,
  Duracion INTEGER, pendientepago INTEGER, estado INTEGER, cod_empresa INTEGER, email_aviso TEXT, Operador INTEGER,
  ESTADOAVISO TEXT, TXTMENSAJE TEXT, numAviso INTEGER, codtie TEXT, idEmp INTEGER, idDispSMS TEXT,
  TelefAvisoSMS TEXT, Id INTEGER);
CREATE TABLE servicios_prestados (numcita INTEGER, codservicio INTEGER, fecha TEXT, citacliente INTEGER);
-- Citas con motivo (frmMotivo) y agenda general
CREATE TABLE H_CITA (NumCita INTEGER, Longitud INTEGER, _Empleado INTEGER, Color INTEGER, Motivo TEXT,
  EmailEnviado INTEGER, Hora TEXT, HoraFinal TEXT, Fecha TEXT, Internet INTEGER, CampañaInternet INTEGER,
  Linea INTEGER, Estado TEXT, Observaciones TEXT);
CREATE TABLE Agenda (Id_Agenda INTEGER, Id INTEGER, Evento TEXT, Recibo TEXT, Comentario TEXT);
CREATE TABLE AgendaTurnos (Id INTEGER PRIMARY KEY AUTOINCREMENT, Fecha DATE);
CREATE TABLE General (CodigoPadre TEXT, Nombre TEXT, CodigoArticulo TEXT, CC TEXT, ctd TEXT, Hora TEXT, Lunes TEXT,
  Martes TEXT, Miercoles TEXT, Jueves TEXT, Viernes TEXT, Sabado TEXT, Domingo TEXT, Obs TEXT, Sentido TEXT, Fecha TEXT);
CREATE TABLE Parametros_VariosA (ultimafechanomostrar TEXT, ultimafechanomostrar_AMB TEXT, Castigos TEXT);
CREATE TABLE CalendarioAgendaNoMostrar (idcalendar TEXT, fechanomostrar TEXT);
CREATE TABLE Seg_Listado_Dispositivos (Id_Unico TEXT, Activo INTEGER, Id_Dispositivo TEXT);
-- Programación de citas de un cliente (frmProgramarAgendaCitas)
CREATE TABLE Cita (ID INTEGER PRIMARY KEY AUTOINCREMENT, Fecha DATE, Hora TEXT, Empleado TEXT, Cliente INTEGER,
  Servicio TEXT, Duracion INTEGER, Mostrar INTEGER);
CREATE TABLE DetalleEntradas (Detalle_ID INTEGER, TipoEntrada_ID INTEGER, Cantidad REAL);
