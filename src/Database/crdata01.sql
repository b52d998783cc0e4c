-- crdata01.mdb: imported data (cases, deaths, population) and interpretation keys.
-- Build with: sqlite3 crdata01.mdb < crdata01.sql
BEGIN;

CREATE TABLE tblDati (IDC TEXT NOT NULL, SES TEXT, ANN TEXT, TO1 TEXT, TO2 TEXT, MO1 TEXT, MO2 TEXT, BAS TEXT, FAS INTEGER, SOP TEXT, FOL TEXT, GRA TEXT);
CREATE TABLE tblMorti (ANN TEXT, SES TEXT, FAS INTEGER, ICD9 TEXT, NUM INTEGER);
CREATE TABLE tblPopolazione (ANN TEXT, SES TEXT, FAS INTEGER, NUM INTEGER);

CREATE TABLE cfgTestInterpretazioni (NTest TEXT, NCheck INTEGER, Tipo TEXT, Valore TEXT, Peso INTEGER NOT NULL, Atteso INTEGER, Osservato INTEGER, Gap INTEGER);
CREATE TABLE cfgInterpretazioni (strCodInterpretazione TEXT, strDescrizione TEXT, ValorePuntuale INTEGER, ValoreAtteso INTEGER, ValoreRelativo INTEGER);

-- Interpretation keys: one row for each check and type (A accuracy, C completeness) that the analysis
-- writes (tests 11 and 12 write none), grouped by Valore into the keys of cfgInterpretazioni.
INSERT INTO cfgTestInterpretazioni VALUES ('01', 1, 'A', 'COD', 100, NULL, NULL, NULL), ('01', 2, 'A', 'COD', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('02', 1, 'A', 'COD', 100, NULL, NULL, NULL), ('02', 2, 'A', 'COD', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('03', 1, 'A', 'BAS', 100, NULL, NULL, NULL), ('03', 1, 'C', 'BAS', 100, NULL, NULL, NULL), ('03', 2, 'A', 'BAS', 100, NULL, NULL, NULL), ('03', 2, 'C', 'BAS', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('04', 1, 'A', 'BAS', 100, NULL, NULL, NULL), ('04', 1, 'C', 'BAS', 100, NULL, NULL, NULL), ('04', 2, 'A', 'BAS', 100, NULL, NULL, NULL), ('04', 2, 'C', 'BAS', 100, NULL, NULL, NULL), ('04', 3, 'A', 'BAS', 100, NULL, NULL, NULL), ('04', 3, 'C', 'BAS', 100, NULL, NULL, NULL), ('04', 4, 'A', 'BAS', 100, NULL, NULL, NULL), ('04', 4, 'C', 'BAS', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('04', 5, 'A', 'BAS', 100, NULL, NULL, NULL), ('04', 5, 'C', 'BAS', 100, NULL, NULL, NULL), ('04', 6, 'A', 'BAS', 100, NULL, NULL, NULL), ('04', 6, 'C', 'BAS', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('05', 1, 'A', 'COD', 100, NULL, NULL, NULL), ('05', 2, 'A', 'COD', 100, NULL, NULL, NULL), ('05', 3, 'A', 'COD', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('06', 1, 'A', 'COD', 100, NULL, NULL, NULL), ('06', 2, 'A', 'COD', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('07', 1, 'C', 'MOR', 100, NULL, NULL, NULL), ('07', 2, 'C', 'MOR', 100, NULL, NULL, NULL), ('07', 3, 'C', 'MOR', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('08', 1, 'C', 'MOR', 100, NULL, NULL, NULL), ('08', 2, 'C', 'MOR', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('09', 1, 'C', 'MOR', 100, NULL, NULL, NULL), ('09', 2, 'C', 'MOR', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('10', 1, 'C', 'INC', 100, NULL, NULL, NULL), ('10', 2, 'C', 'INC', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('13', 1, 'C', 'BAS', 100, NULL, NULL, NULL), ('13', 2, 'C', 'BAS', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('14', 1, 'A', 'INC', 100, NULL, NULL, NULL), ('14', 2, 'A', 'INC', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('15', 1, 'C', 'FUP', 100, NULL, NULL, NULL), ('15', 2, 'C', 'FUP', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('16', 1, 'C', 'INC', 100, NULL, NULL, NULL), ('16', 2, 'C', 'INC', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('17', 1, 'A', 'COD', 100, NULL, NULL, NULL), ('17', 2, 'A', 'COD', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('18', 1, 'A', 'COD', 100, NULL, NULL, NULL), ('18', 2, 'A', 'COD', 100, NULL, NULL, NULL);
INSERT INTO cfgTestInterpretazioni VALUES ('19', 1, 'A', 'FUP', 100, NULL, NULL, NULL), ('19', 2, 'A', 'FUP', 100, NULL, NULL, NULL);

INSERT INTO cfgInterpretazioni VALUES ('COD', 'Codifica di sede e morfologia', NULL, 0, NULL);
INSERT INTO cfgInterpretazioni VALUES ('BAS', 'Base della diagnosi (D.C.O. e verifica microscopica)', NULL, 0, NULL);
INSERT INTO cfgInterpretazioni VALUES ('MOR', 'Coerenza con la mortalità', NULL, 0, NULL);
INSERT INTO cfgInterpretazioni VALUES ('INC', 'Livelli di incidenza rispetto alla popolazione', NULL, 0, NULL);
INSERT INTO cfgInterpretazioni VALUES ('FUP', 'Completezza del follow-up', NULL, 0, NULL);

COMMIT;
