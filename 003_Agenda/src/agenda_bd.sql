-- agenda.bd, junto a Agenda.exe (SQLite): la base local de la agenda para los móviles. Administradores
-- guarda la cuenta con la que se vinculan los terminales; MovReservas, las reservas que se les envían.
-- conexiones_smartphones.bd lleva la misma tabla Administradores; el propio programa crea en ella Conectados.
CREATE TABLE Administradores (id_UUID TEXT PRIMARY KEY, Enviar_SMS INTEGER);
CREATE TABLE MovReservas (Id INTEGER PRIMARY KEY, Fecha TEXT, Hora TEXT, Cliente TEXT, Telefono TEXT, Servicio TEXT,
  Empleado TEXT);
