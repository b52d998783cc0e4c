-- CRconfig01.mdb: the checks of the 19 tests, the results of the other registries, the registries
-- and the ICD-10 to ICD-9 conversion. Build with: sqlite3 CRconfig01.mdb < CRconfig01.sql
BEGIN;

CREATE TABLE tblTest01 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest02 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest03 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest04 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest05 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest06 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest07 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest08 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest09 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest10 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest11 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest12 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest13 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest14 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest15 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest16 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest17 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest18 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);
CREATE TABLE tblTest19 (NCheck INTEGER, Descrizione TEXT, SQLNUM TEXT NOT NULL, SQLDEN TEXT NOT NULL, MinVal REAL, MaxVal REAL, Punti INTEGER NOT NULL, Obbligato INTEGER NOT NULL, Extra TEXT NOT NULL);

CREATE TABLE cfgEsitiTest (NTest TEXT, CODRT INTEGER, NCheck INTEGER, Numeratore INTEGER, Denominatore INTEGER, Valore REAL, Pesi TEXT);
CREATE TABLE cfgRegistri (IDRT INTEGER, Descr TEXT, Italia INTEGER NOT NULL, Nord INTEGER NOT NULL, Centro INTEGER NOT NULL, Sud INTEGER NOT NULL, Auto INTEGER NOT NULL, Ves INTEGER NOT NULL, Enc INTEGER NOT NULL, Mie INTEGER NOT NULL, Cut INTEGER NOT NULL);
CREATE TABLE cfgConvertiICD10 (ICD10 TEXT, ICD9 TEXT);

-- Checks: NCheck, Descrizione, SQLNUM, SQLDEN (conditions on tblDati, or on tblMorti for SQLNUM of tests 07-09),
-- MinVal, MaxVal (limits of the percentage or rate), Punti, Obbligato (-1 true, 0 false),
-- Extra ('0' general, '1' breast, '2' colon-rectum registries; 'C', 'E', 'V', 'M' dropped by the exclusions of
-- skin baso-squamous carcinomas, non-infiltrating CNS tumours, non-infiltrating bladder tumours, M9950+).
INSERT INTO tblTest01 VALUES (1, 'Stomaco: sottosede non specificata (C16.9)', 'TO1=''C16'' AND TO2=''9''', 'TO1=''C16''', 0, 40, 5, 0, '0');
INSERT INTO tblTest01 VALUES (2, 'Colon: sottosede non specificata (C18.9)', 'TO1=''C18'' AND TO2=''9''', 'TO1=''C18''', 0, 30, 5, 0, '0');

INSERT INTO tblTest02 VALUES (1, 'Sedi mal definite o ignote (C76, C80) su tutti i casi', 'TO1 IN (''C76'',''C80'')', 'SES IN (''1'',''2'')', 0, 5, 5, 0, '0');
INSERT INTO tblTest02 VALUES (2, 'Apparato digerente, sede non specificata (C26) sui tumori digestivi', 'TO1=''C26''', 'TO1 IN (''C15'',''C16'',''C17'',''C18'',''C19'',''C20'',''C21'',''C22'',''C23'',''C24'',''C25'',''C26'')', 0, 3, 5, 0, '0');

INSERT INTO tblTest03 VALUES (1, 'Casi D.C.O. su tutti i casi', 'BAS=''0''', 'SES IN (''1'',''2'')', 0, 5, 10, -1, '0');
INSERT INTO tblTest03 VALUES (2, 'Polmone: casi D.C.O.', 'TO1=''C34'' AND BAS=''0''', 'TO1=''C34''', 0, 10, 5, 0, '0');

INSERT INTO tblTest04 VALUES (1, 'Casi con verifica microscopica su tutti i casi', 'BAS IN (''5'',''6'',''7'')', 'SES IN (''1'',''2'')', 70, 100, 10, 0, '0');
INSERT INTO tblTest04 VALUES (2, 'Stomaco: casi con verifica microscopica', 'TO1=''C16'' AND BAS IN (''5'',''6'',''7'')', 'TO1=''C16''', 60, 100, 5, 0, '0');
INSERT INTO tblTest04 VALUES (3, 'Mammella: casi con verifica microscopica', 'TO1=''C50'' AND BAS IN (''5'',''6'',''7'')', 'TO1=''C50''', 85, 100, 5, 0, '1');
INSERT INTO tblTest04 VALUES (4, 'Colon-retto: casi con verifica microscopica', 'TO1 IN (''C18'',''C19'',''C20'') AND BAS IN (''5'',''6'',''7'')', 'TO1 IN (''C18'',''C19'',''C20'')', 80, 100, 5, 0, '2');
INSERT INTO tblTest04 VALUES (5, 'Cute: carcinomi baso-squamocellulari (M8070, M8090) con verifica microscopica', 'TO1=''C44'' AND MO1 IN (''8070'',''8090'') AND BAS IN (''5'',''6'',''7'')', 'TO1=''C44'' AND MO1 IN (''8070'',''8090'')', 90, 100, 5, 0, 'C');
INSERT INTO tblTest04 VALUES (6, 'Encefalo e SNC (C70-C72): casi con verifica microscopica', 'TO1 IN (''C70'',''C71'',''C72'') AND BAS IN (''5'',''6'',''7'')', 'TO1 IN (''C70'',''C71'',''C72'')', 40, 100, 5, 0, 'E');

INSERT INTO tblTest05 VALUES (1, 'Stomaco: adenocarcinomi NAS (M8140)', 'TO1=''C16'' AND MO1=''8140''', 'TO1=''C16''', 20, 70, 5, 0, '0');
INSERT INTO tblTest05 VALUES (2, 'Polmone: carcinomi a piccole cellule (M8041)', 'TO1=''C34'' AND MO1=''8041''', 'TO1=''C34''', 5, 25, 5, 0, '0');
INSERT INTO tblTest05 VALUES (3, 'Emolinfopoietici: neoplasie mieloproliferative e mielodisplastiche (M9950+)', 'MO1 LIKE ''995%'' OR MO1 LIKE ''996%'' OR MO1 LIKE ''997%'' OR MO1 LIKE ''998%'' OR MO1 LIKE ''999%''', 'MO1 LIKE ''959%'' OR MO1 LIKE ''96%'' OR MO1 LIKE ''97%'' OR MO1 LIKE ''98%'' OR MO1 LIKE ''99%''', 5, 40, 5, 0, 'M');

INSERT INTO tblTest06 VALUES (1, 'Tumori maligni NAS (M8000, M8001) su tutti i casi', 'MO1 IN (''8000'',''8001'')', 'SES IN (''1'',''2'')', 0, 10, 5, 0, '0');
INSERT INTO tblTest06 VALUES (2, 'Polmone: carcinomi NAS (M8010)', 'TO1=''C34'' AND MO1=''8010''', 'TO1=''C34''', 0, 20, 5, 0, '0');

INSERT INTO tblTest07 VALUES (1, 'Stomaco: rapporto mortalità/incidenza', 'ICD9=''151''', 'TO1=''C16''', 40, 100, 10, 0, '0');
INSERT INTO tblTest07 VALUES (2, 'Polmone: rapporto mortalità/incidenza', 'ICD9=''162''', 'TO1 IN (''C33'',''C34'')', 50, 110, 10, 0, '0');
INSERT INTO tblTest07 VALUES (3, 'Vescica: rapporto mortalità/incidenza', 'ICD9=''188''', 'TO1=''C67''', 15, 60, 10, 0, 'V');

INSERT INTO tblTest08 VALUES (1, 'Stomaco: trend del rapporto M/I', 'ICD9=''151''', 'TO1=''C16''', NULL, NULL, 5, 0, '0');
INSERT INTO tblTest08 VALUES (2, 'Polmone: trend del rapporto M/I', 'ICD9=''162''', 'TO1 IN (''C33'',''C34'')', NULL, NULL, 5, 0, '0');

INSERT INTO tblTest09 VALUES (1, 'Colon-retto: stabilità del rapporto M/I', 'ICD9 IN (''153'',''154'')', 'TO1 IN (''C18'',''C19'',''C20'')', NULL, NULL, 5, 0, '0');
INSERT INTO tblTest09 VALUES (2, 'Mammella femminile: stabilità del rapporto M/I', 'ICD9=''174'' AND SES=''2''', 'TO1=''C50'' AND SES=''2''', NULL, NULL, 5, 0, '0');

INSERT INTO tblTest10 VALUES (1, 'Stomaco, maschi: tasso standardizzato (x 100.000)', 'TO1=''C16'' AND SES=''1''', 'SES=''1''', 5, 60, 10, 0, '0');
INSERT INTO tblTest10 VALUES (2, 'Mammella, femmine: tasso standardizzato (x 100.000)', 'TO1=''C50'' AND SES=''2''', 'SES=''2''', 50, 250, 10, 0, '0');

INSERT INTO tblTest11 VALUES (1, 'Stomaco: percentuale di maschi', 'TO1=''C16'' AND SES=''1''', 'TO1=''C16''', 45, 75, 5, 0, '0');
INSERT INTO tblTest11 VALUES (2, 'Polmone: percentuale di maschi', 'TO1=''C34'' AND SES=''1''', 'TO1=''C34''', 55, 90, 5, 0, '0');

INSERT INTO tblTest12 VALUES (1, 'Stomaco, maschi: tassi età-specifici', 'TO1=''C16'' AND SES=''1''', 'SES=''1''', NULL, NULL, 5, 0, '0');
INSERT INTO tblTest12 VALUES (2, 'Mammella, femmine: tassi età-specifici', 'TO1=''C50'' AND SES=''2''', 'SES=''2''', NULL, NULL, 5, 0, '0');

INSERT INTO tblTest13 VALUES (1, 'Colon-retto: stabilità annuale della verifica microscopica', 'TO1 IN (''C18'',''C19'',''C20'') AND BAS IN (''5'',''6'',''7'')', 'TO1 IN (''C18'',''C19'',''C20'')', NULL, NULL, 5, 0, '0');
INSERT INTO tblTest13 VALUES (2, 'Polmone: stabilità annuale della verifica microscopica', 'TO1=''C34'' AND BAS IN (''5'',''6'',''7'')', 'TO1=''C34''', NULL, NULL, 5, 0, '0');

INSERT INTO tblTest14 VALUES (1, 'Tutti i tumori infantili (0-14 anni)', 'SES IN (''1'',''2'')', 'SES IN (''1'',''2'')', 5, 40, 5, 0, '0');
INSERT INTO tblTest14 VALUES (2, 'Leucemie infantili (M98-M99)', 'MO1 LIKE ''98%'' OR MO1 LIKE ''99%''', 'SES IN (''1'',''2'')', 1, 12, 5, 0, '0');

INSERT INTO tblTest15 VALUES (1, 'Stomaco: vivi a 1 anno dalla diagnosi', 'TO1=''C16'' AND SOP=''1''', 'TO1=''C16'' AND SOP IN (''1'',''2'')', 30, 80, 5, 0, '0');
INSERT INTO tblTest15 VALUES (2, 'Mammella femminile: vivi a 1 anno dalla diagnosi', 'TO1=''C50'' AND SES=''2'' AND SOP=''1''', 'TO1=''C50'' AND SES=''2'' AND SOP IN (''1'',''2'')', 85, 100, 5, 0, '0');

INSERT INTO tblTest16 VALUES (1, 'Tutti i tumori, maschi: S.I.R. annuale', 'SES=''1''', 'SES=''1''', NULL, NULL, 5, 0, '0');
INSERT INTO tblTest16 VALUES (2, 'Mammella, femmine: S.I.R. annuale', 'TO1=''C50'' AND SES=''2''', 'SES=''2''', NULL, NULL, 5, 0, '0');

INSERT INTO tblTest17 VALUES (1, 'Stomaco con morfologia squamocellulare (M8070)', 'TO1=''C16'' AND MO1=''8070''', 'TO1=''C16''', 0, 3, 5, 0, '0');
INSERT INTO tblTest17 VALUES (2, 'Melanomi (M8720) in sedi diverse da cute e occhio', 'MO1=''8720'' AND TO1<>''C44'' AND TO1<>''C69''', 'MO1=''8720''', 0, 5, 5, 0, '0');

INSERT INTO tblTest18 VALUES (1, 'Stomaco: grading non noto', 'TO1=''C16'' AND GRA=''9''', 'TO1=''C16''', 0, 50, 5, 0, '0');
INSERT INTO tblTest18 VALUES (2, 'Colon-retto: grading non noto', 'TO1 IN (''C18'',''C19'',''C20'') AND GRA=''9''', 'TO1 IN (''C18'',''C19'',''C20'')', 0, 40, 5, 0, '0');

-- Check 2 of test 19 also gets AND FOL<='<follow-up year>' from the program.
INSERT INTO tblTest19 VALUES (1, 'Casi con stato in vita non noto', 'SOP=''0''', 'SES IN (''1'',''2'')', 0, 5, 5, 0, '0');
INSERT INTO tblTest19 VALUES (2, 'Casi non deceduti con follow-up non aggiornato', 'SOP<>''2''', 'SOP<>''2''', 0, 10, 5, 0, '0');

-- Registries: weights by zone (Italia, Nord, Centro, Sud), Auto out of 10 (a manual run uses 10-Auto),
-- and the weights of the V/E/M/C rows.
INSERT INTO cfgRegistri VALUES (1, 'REGISTRO A', 1, 3, 1, 1, 5, 1, 1, 1, 1);
INSERT INTO cfgRegistri VALUES (2, 'REGISTRO B', 1, 1, 3, 1, 5, 1, 1, 1, 1);
INSERT INTO cfgRegistri VALUES (3, 'REGISTRO C', 1, 1, 1, 3, 5, 1, 1, 1, 1);

-- Results of the registries: Numeratore/Denominatore (tests 01-07, 11, 15, 17, 18), Valore as a rate per
-- 100,000 (tests 10, 14), or the age band 1-5 in Numeratore and its rate in Valore (test 12).
INSERT INTO cfgEsitiTest VALUES ('01', 1, 1, 95, 380, NULL, NULL), ('01', 2, 1, 110, 420, NULL, NULL), ('01', 3, 1, 70, 300, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('01', 1, 2, 60, 900, NULL, NULL), ('01', 2, 2, 85, 1000, NULL, NULL), ('01', 3, 2, 50, 700, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('02', 1, 1, 300, 12000, NULL, NULL), ('02', 2, 1, 380, 14000, NULL, NULL), ('02', 3, 1, 260, 9000, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('02', 1, 2, 25, 3100, NULL, NULL), ('02', 2, 2, 30, 3500, NULL, NULL), ('02', 3, 2, 28, 2400, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('03', 1, 1, 180, 12000, NULL, NULL), ('03', 2, 1, 250, 14000, NULL, NULL), ('03', 3, 1, 200, 9000, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('03', 1, 2, 40, 1500, NULL, NULL), ('03', 2, 2, 55, 1700, NULL, NULL), ('03', 3, 2, 45, 1100, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('04', 1, 1, 10200, 12000, NULL, NULL), ('04', 2, 1, 11700, 14000, NULL, NULL), ('04', 3, 1, 7400, 9000, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('04', 1, 2, 320, 380, NULL, NULL), ('04', 2, 2, 345, 420, NULL, NULL), ('04', 3, 2, 240, 300, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('04', 1, 3, 1850, 1950, NULL, NULL), ('04', 2, 3, 2100, 2230, NULL, NULL), ('04', 3, 3, 1380, 1480, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('04', 1, 4, 1200, 1300, NULL, NULL), ('04', 2, 4, 1350, 1480, NULL, NULL), ('04', 3, 4, 900, 1000, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('04', 1, 5, 2890, 2950, NULL, 'C'), ('04', 2, 5, 3380, 3460, NULL, 'C'), ('04', 3, 5, 2140, 2200, NULL, 'C');
INSERT INTO cfgEsitiTest VALUES ('04', 1, 6, 180, 300, NULL, 'E'), ('04', 2, 6, 215, 340, NULL, 'E'), ('04', 3, 6, 140, 230, NULL, 'E');
INSERT INTO cfgEsitiTest VALUES ('05', 1, 1, 150, 380, NULL, NULL), ('05', 2, 1, 160, 420, NULL, NULL), ('05', 3, 1, 125, 300, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('05', 1, 2, 190, 1500, NULL, NULL), ('05', 2, 2, 200, 1700, NULL, NULL), ('05', 3, 2, 140, 1100, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('05', 1, 3, 300, 1700, NULL, 'M'), ('05', 2, 3, 360, 1950, NULL, 'M'), ('05', 3, 3, 240, 1350, NULL, 'M');
INSERT INTO cfgEsitiTest VALUES ('06', 1, 1, 360, 12000, NULL, NULL), ('06', 2, 1, 490, 14000, NULL, NULL), ('06', 3, 1, 360, 9000, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('06', 1, 2, 120, 1500, NULL, NULL), ('06', 2, 2, 150, 1700, NULL, NULL), ('06', 3, 2, 110, 1100, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('07', 1, 1, 250, 380, NULL, NULL), ('07', 2, 1, 270, 420, NULL, NULL), ('07', 3, 1, 200, 300, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('07', 1, 2, 1250, 1500, NULL, NULL), ('07', 2, 2, 1400, 1700, NULL, NULL), ('07', 3, 2, 930, 1100, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('07', 1, 3, 330, 1100, NULL, 'V'), ('07', 2, 3, 380, 1250, NULL, 'V'), ('07', 3, 3, 260, 850, NULL, 'V');
INSERT INTO cfgEsitiTest VALUES ('10', 1, 1, NULL, NULL, 18.5, NULL), ('10', 2, 1, NULL, NULL, 21.0, NULL), ('10', 3, 1, NULL, NULL, 16.2, NULL);
INSERT INTO cfgEsitiTest VALUES ('10', 1, 2, NULL, NULL, 125.0, NULL), ('10', 2, 2, NULL, NULL, 118.4, NULL), ('10', 3, 2, NULL, NULL, 110.7, NULL);
INSERT INTO cfgEsitiTest VALUES ('11', 1, 1, 225, 380, NULL, NULL), ('11', 2, 1, 245, 420, NULL, NULL), ('11', 3, 1, 180, 300, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('11', 1, 2, 1050, 1500, NULL, NULL), ('11', 2, 2, 1160, 1700, NULL, NULL), ('11', 3, 2, 790, 1100, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('12', 1, 1, 1, NULL, 0.0, NULL), ('12', 2, 1, 1, NULL, 0.0, NULL), ('12', 3, 1, 1, NULL, 0.1, NULL);
INSERT INTO cfgEsitiTest VALUES ('12', 1, 1, 2, NULL, 1.5, NULL), ('12', 2, 1, 2, NULL, 1.8, NULL), ('12', 3, 1, 2, NULL, 1.2, NULL);
INSERT INTO cfgEsitiTest VALUES ('12', 1, 1, 3, NULL, 15.0, NULL), ('12', 2, 1, 3, NULL, 18.0, NULL), ('12', 3, 1, 3, NULL, 13.0, NULL);
INSERT INTO cfgEsitiTest VALUES ('12', 1, 1, 4, NULL, 60.0, NULL), ('12', 2, 1, 4, NULL, 68.0, NULL), ('12', 3, 1, 4, NULL, 55.0, NULL);
INSERT INTO cfgEsitiTest VALUES ('12', 1, 1, 5, NULL, 160.0, NULL), ('12', 2, 1, 5, NULL, 175.0, NULL), ('12', 3, 1, 5, NULL, 150.0, NULL);
INSERT INTO cfgEsitiTest VALUES ('12', 1, 2, 1, NULL, 0.0, NULL), ('12', 2, 2, 1, NULL, 0.0, NULL), ('12', 3, 2, 1, NULL, 0.0, NULL);
INSERT INTO cfgEsitiTest VALUES ('12', 1, 2, 2, NULL, 25.0, NULL), ('12', 2, 2, 2, NULL, 28.0, NULL), ('12', 3, 2, 2, NULL, 23.0, NULL);
INSERT INTO cfgEsitiTest VALUES ('12', 1, 2, 3, NULL, 190.0, NULL), ('12', 2, 2, 3, NULL, 205.0, NULL), ('12', 3, 2, 3, NULL, 180.0, NULL);
INSERT INTO cfgEsitiTest VALUES ('12', 1, 2, 4, NULL, 280.0, NULL), ('12', 2, 2, 4, NULL, 295.0, NULL), ('12', 3, 2, 4, NULL, 265.0, NULL);
INSERT INTO cfgEsitiTest VALUES ('12', 1, 2, 5, NULL, 300.0, NULL), ('12', 2, 2, 5, NULL, 320.0, NULL), ('12', 3, 2, 5, NULL, 290.0, NULL);
INSERT INTO cfgEsitiTest VALUES ('14', 1, 1, NULL, NULL, 16.5, NULL), ('14', 2, 1, NULL, NULL, 17.8, NULL), ('14', 3, 1, NULL, NULL, 15.9, NULL);
INSERT INTO cfgEsitiTest VALUES ('14', 1, 2, NULL, NULL, 4.6, NULL), ('14', 2, 2, NULL, NULL, 5.1, NULL), ('14', 3, 2, NULL, NULL, 4.3, NULL);
INSERT INTO cfgEsitiTest VALUES ('15', 1, 1, 190, 360, NULL, NULL), ('15', 2, 1, 205, 400, NULL, NULL), ('15', 3, 1, 140, 285, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('15', 1, 2, 1800, 1900, NULL, NULL), ('15', 2, 2, 2010, 2130, NULL, NULL), ('15', 3, 2, 1330, 1420, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('17', 1, 1, 4, 380, NULL, NULL), ('17', 2, 1, 3, 420, NULL, NULL), ('17', 3, 1, 3, 300, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('17', 1, 2, 6, 420, NULL, NULL), ('17', 2, 2, 8, 460, NULL, NULL), ('17', 3, 2, 5, 300, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('18', 1, 1, 110, 380, NULL, NULL), ('18', 2, 1, 135, 420, NULL, NULL), ('18', 3, 1, 100, 300, NULL, NULL);
INSERT INTO cfgEsitiTest VALUES ('18', 1, 2, 260, 1300, NULL, NULL), ('18', 2, 2, 310, 1480, NULL, NULL), ('18', 3, 2, 230, 1000, NULL, NULL);

INSERT INTO cfgConvertiICD10 VALUES ('C15', '150'), ('C16', '151'), ('C18', '153'), ('C19', '154'), ('C20', '154'), ('C21', '154'),
  ('C22', '155'), ('C25', '157'), ('C26', '159'), ('C33', '162'), ('C34', '162'), ('C43', '172'), ('C50', '174'), ('C61', '185'),
  ('C67', '188'), ('C71', '191'), ('C80', '199');

COMMIT;
