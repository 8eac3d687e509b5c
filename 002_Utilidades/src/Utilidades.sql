-- Tablas que lee y escribe Utilidades (colores, restricciones, traducciones, tamaño de pantalla,
-- incidencias y licencias). Los módulos crean su base de datos con este esquema y el suyo.
CREATE TABLE Parametros (IndiceCol INTEGER, TermID TEXT, ProC TEXT, cont INTEGER,
  cPadre TEXT, chijo TEXT, cnieto TEXT, cbisnieto TEXT, cTextBox TEXT, cboton TEXT, cletra TEXT,
  czoom1 TEXT, czoom2 TEXT, czoom3 TEXT, czoom4 TEXT, CBarras TEXT, cfoco TEXT, cresalto TEXT,
  csilver TEXT, cblack TEXT, ccabecera_grid TEXT, cfondo_grid TEXT, cfondo_lista TEXT,
  cletra_botonpanel TEXT, cfoco_grid TEXT, ccampo3 TEXT, ccampo4 TEXT);
INSERT INTO Parametros (cont, cPadre, chijo, cnieto, cbisnieto, cTextBox, cboton, cletra, czoom1, czoom2, czoom3, czoom4,
  CBarras, cfoco, cresalto, csilver, cblack, ccabecera_grid, cfondo_grid, cfondo_lista, cletra_botonpanel, cfoco_grid, ccampo3, ccampo4)
VALUES (50, '240,240,240', '225,230,240', '210,220,235', '200,210,230', '255,255,255', '70,110,170', '20,20,20',
  '90,140,200', '60,100,160', '40,80,140', '20,60,120', '50,90,150', '255,240,180', '255,220,120', '120,120,120', '255,255,255',
  '70,110,170', '245,245,250', '250,250,255', '255,255,255', '190,210,240', '230,230,230', '220,220,220');
INSERT INTO Parametros (cont, cPadre, chijo, cnieto, cbisnieto, cTextBox, cboton, cletra, czoom1, czoom2, czoom3, czoom4,
  CBarras, cfoco, cresalto, csilver, cblack, ccabecera_grid, cfondo_grid, cfondo_lista, cletra_botonpanel, cfoco_grid, ccampo3, ccampo4)
VALUES (60, '245,240,230', '240,228,210', '230,215,190', '220,205,180', '255,252,245', '160,90,40', '40,25,10',
  '200,140,80', '180,120,60', '160,100,40', '140,80,20', '150,90,40', '255,240,200', '255,210,150', '110,90,70', '255,255,255',
  '160,90,40', '250,245,238', '255,250,240', '255,255,255', '240,210,170', '235,225,210', '225,215,200');
CREATE TABLE FasesClien (ColuM1 INTEGER);
INSERT INTO FasesClien (ColuM1) VALUES (60);
CREATE TABLE Stipula (IntFormu TEXT, comando TEXT, rfolio TEXT, valor_restristipula TEXT);
CREATE TABLE traduccion ("cast" TEXT, traduccion TEXT);
CREATE TABLE PantallaUsuario (ancho INTEGER, alto INTEGER, Proc_Id TEXT);
CREATE TABLE incidencias (FECHA TEXT, HORA TEXT, CODINCIDENCIA INTEGER, TABLA TEXT, QUERY TEXT,
  CAMPO1 TEXT, DATO_ANT1 TEXT, DATO_NUE1 TEXT, CAMPO2 TEXT, DATO_ANT2 TEXT, DATO_NUE2 TEXT,
  CAMPO3 TEXT, DATO_ANT3 TEXT, DATO_NUE3 TEXT, TEXTOLIBREINCIDENCIA TEXT, CODEMPLEADO_AUTOR INTEGER);
CREATE TABLE codigos_incidencias (tipo_incidencia INTEGER, cod_incidencia INTEGER, condicion TEXT, situacion INTEGER);
CREATE TABLE licencias (cod_maq_principal TEXT, proc TEXT);
