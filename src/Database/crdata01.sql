-- crdata01.mdb: imported data (cases, deaths, population) and interpretation keys.
-- Build with: sqlite3 crdata01.mdb < crdata01.sql
BEGIN;

CREATE TABLE tblDati (IDC TEXT NOT NULL, SES TEXT, ANN TEXT, TO1 TEXT, TO2 TEXT, MO1 TEXT, MO2 TEXT, BAS TEXT, FAS INTEGER, SOP TEXT, FOL TEXT, GRA TEXT);
CREATE TABLE tblMorti (ANN TEXT, SES TEXT, FAS INTEGER, ICD9 TEXT, NUM INTEGER);
CREATE TABLE tblPopolazione (ANN TEXT, SES TEXT, FAS INTEGER, NUM INTEGER);

CREATE TABLE cfgTestInterpretazioni (NTest TEXT, NCheck INTEGER, Tipo TEXT, Valore TEXT, Peso INTEGER NOT NULL, Atteso INTEGER, Osservato INTEGER, Gap INTEGER);
CREATE TABLE cfgInterpretazioni (strCodInterpretazione TEXT, strDescrizione TEXT, ValorePuntuale INTEGER, ValoreAtteso INTEGER, ValoreRelativo INTEGER);

COMMIT;
