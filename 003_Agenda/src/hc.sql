-- BD\hc.FDB (dos carpetas por encima de Agenda.exe; SQLite): el número de serie de este puesto.
CREATE TABLE NBTG_NUMERO_SERIE (Disco TEXT, Procesador TEXT);
INSERT INTO NBTG_NUMERO_SERIE (Disco, Procesador) VALUES ('DISCO1', 'PROC1');
