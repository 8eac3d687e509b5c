-- The program's database (SQLite; the build makes FacturacionElectronica.mdb from it).
-- ParametrosHacienda: the user and password for the authority's token service (those the stand-in
-- stubs/Hacienda is configured with). Factura: the invoices by key, with the state the authority gave.
CREATE TABLE ParametrosHacienda (Usuario TEXT, Password TEXT);
INSERT INTO ParametrosHacienda (Usuario, Password) VALUES ('usuario_pruebas', 'clave_pruebas');

CREATE TABLE Factura (Clave TEXT PRIMARY KEY, Estado TEXT);
INSERT INTO Factura (Clave, Estado) VALUES ('50601012400310123456700100001010000000001100000001', '');
