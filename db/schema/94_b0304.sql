-- Rows of BAR chunks B03/B04 (KABPR111 and the project-data screens KAB*111).
USE KAIBS;
-- KABPR111 lists the company's projects; its menu opens the project-data screens for this one.
DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B03T';
INSERT INTO KABPRO (FIRMA, NUMMER, KUERZEL, STATUS, KUBEZ1, KUBEZ2, BAUHERR, OZ_MASKE, OZ_SCHRITT, USTNR)
  VALUES (1, 'B03T', 'MUSTER', 'AN', 'Musterprojekt B03', 'Rohbau', 'Stadt Berlin', 'S1S2PPPP', 10, 1);
-- KABPO113 (positions) needs the project's position types; without them its load stops. KABPA111
-- shows each type's comment, print, GAEB and ASTRA codes.
DELETE FROM KABPOA WHERE FIRMA = 1 AND PROJEKT = 'B03T';
INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, KOMMENTAR, DRNEP, GAEB, ASTRA, NEP, NURTEXT) VALUES (1, 'B03T', 1, 'N', 'Normalposition', 'Normalposition', 'F', 'N', 'N', 'F', 'F');
INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, KOMMENTAR, DRNEP, GAEB, ASTRA, NEP, NURTEXT) VALUES (1, 'B03T', 2, 'E', 'Eventualposition', 'Bedarfsposition', 'F', 'E', 'E', 'T', 'F');
-- KABPR111's Projekt anlegen numbers a new project after the company's pattern (KAVOR, the company
-- as three digits, user PROJEKT): the last number given, its digits counted up.
DELETE FROM KAVOR WHERE PROGRAMM = '001' AND BENUTZER = 'PROJEKT';
INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('001', 'PROJEKT', 'Projektkennung=P26-000' || CHR(27));
USE DBIBS;
-- KABAZ111/KABKD111 read the VAT rates of the company (group GLOBAL) for the project's USTNR.
DELETE FROM GLSL_UST WHERE FIRMA = 1 AND GRP = 'GLOBAL' AND SL_UST IN (1, 2);
INSERT INTO GLSL_UST (FIRMA, GRP, SL_UST, ART, SATZ, BEZ) VALUES (1, 'GLOBAL', 1, 1, 19, 'Umsatzsteuer 19 %');
INSERT INTO GLSL_UST (FIRMA, GRP, SL_UST, ART, SATZ, BEZ) VALUES (1, 'GLOBAL', 2, 1, 7, 'Umsatzsteuer 7 %');
USE KAIBS;
-- KABPO113: the sample user's window settings as the screen writes them on first use, but not
-- maximized: maximizing without a window manager (Xvfb) gives Mono a window 65558 pixels high,
-- whose background paint fails with a GDI+ error.
DELETE FROM KAVOR WHERE PROGRAMM = 'KABPO113' AND BENUTZER = 'IBS';
INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABPO113', 'IBS', 'PO113_HR=240' || CHR(27) || 'PO113_HG=240' || CHR(27) || 'PO113_HB=240' || CHR(27) || 'tsdd_RF=0' || CHR(27) || 'tsm_TT=T' || CHR(27) || 'FONT=Font 10' || CHR(27) || 'GRAD=8' || CHR(27) || 'DRANZ_ZH=25' || CHR(27) || 'PDF_QUER=F' || CHR(27) || 'SCHWARZ_WEISS=F' || CHR(27) || 'EXART_EXCEL=T' || CHR(27) || 'EXART_PDF=F' || CHR(27) || 'SPLITTER_VRE=600' || CHR(27) || 'SPLITTER_VER=360' || CHR(27) || 'SPLITTER_HLI=560' || CHR(27) || 'SPLITTER_HL2=160' || CHR(27) || 'REF_ALL=F' || CHR(27) || 'Mit_EPF=T' || CHR(27) || 'X_POS=0' || CHR(27) || 'Y_POS=0' || CHR(27) || 'ME_X=1280' || CHR(27) || 'ME_Y=960' || CHR(27) || 'MERKER_MAX=F');
-- KABPO113 (trades dropdown, L_HOLE_GW) adds KEY and BEZ to the KASGEW rows it reads; BEZ is a
-- column of the screens' own tables (KASGW006 dtGEW, KABGO115 SGANZdt), not of KASGEW.
ALTER TABLE KASGEW DROP COLUMN IF EXISTS BEZ;
-- KABAZ111 (new invoice, L_ANL_NEU) writes an empty invoice number and trade number; it and
-- KAL350 know an invoice by company, project, cost unit and number.
ALTER TABLE KABPRA MODIFY BNR VARCHAR2(100) NULL, MODIFY GEWERK_NR VARCHAR2(255), DROP PRIMARY KEY, ADD PRIMARY KEY (FIRMA, PROJEKT, KTR, AZNR);
-- KABAZ111 (invoice list, L_HOLE_AZ) adds its sum columns to the KABPRA rows it reads.
ALTER TABLE KABPRA DROP COLUMN IF EXISTS SUM_ER, DROP COLUMN IF EXISTS SUM_RE, DROP COLUMN IF EXISTS SUM_OF, DROP COLUMN IF EXISTS SUM_MP, DROP COLUMN IF EXISTS SUM_MW, DROP COLUMN IF EXISTS SUM_NE;
-- KABKA111 knows a project's cost type by company, project, group and number; a new project's cost
-- types (KABPR111 L_ANL_KANEU) leave BGK_AUS empty, and a cost type copied from one (KABKA111
-- L_ANL_NEU) and the builder's update keep it so.
ALTER TABLE KABKOA DROP PRIMARY KEY, MODIFY KAART VARCHAR2(100) NULL, MODIFY BGK_AUS CHAR(1) NULL, ADD PRIMARY KEY (FIRMA, PROJEKT, GRUPPE, NUMMER);
-- KABZG111 (surcharges) lists the project's cost types of a group with their factors.
DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B03T' AND GRUPPE = 'A';
INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, ME, KFAK, ZFAK, BGK, AGK, WUG, BFAK, ML) VALUES (1, 'B03T', 'A', '1', 'Lohn', 'LO', 'L', 'L', 'F', 'h', 1, 1, 1, 1, 1, 1, 0);
INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, ME, KFAK, ZFAK, BGK, AGK, WUG, BFAK, ML) VALUES (1, 'B03T', 'A', '2', 'Stoffe', 'ST', 'S', 'S', 'F', 'EUR', 1, 1, 1, 1, 1, 1, 0);
-- KABZG111 (L_HOLE_KA, and KABZG220/KABUR255 alike) adds its grid columns to the KABKOA rows it reads.
ALTER TABLE KABKOA DROP COLUMN IF EXISTS KFA, DROP COLUMN IF EXISTS MLA, DROP COLUMN IF EXISTS ZFA, DROP COLUMN IF EXISTS BGA, DROP COLUMN IF EXISTS AGA, DROP COLUMN IF EXISTS WUA,
  DROP COLUMN IF EXISTS MLB, DROP COLUMN IF EXISTS BFA, DROP COLUMN IF EXISTS BGP, DROP COLUMN IF EXISTS AGP, DROP COLUMN IF EXISTS WUP;
-- KABEA111 (F8) keeps in KABPRO the cost-type numbers (KABKOA NUMMER) of the six unit-price
-- columns and the default flag as T/F; KAL250 compares the numbers as text.
ALTER TABLE KABPRO MODIFY EPAUF_STD CHAR(1), MODIFY EPAUF_KA1 VARCHAR2(100), MODIFY EPAUF_KA2 VARCHAR2(100), MODIFY EPAUF_KA3 VARCHAR2(100), MODIFY EPAUF_KA4 VARCHAR2(100), MODIFY EPAUF_KA5 VARCHAR2(100), MODIFY EPAUF_KA6 VARCHAR2(100);
-- KABPR111 start (LADE_GLOBAL): the global row (93_b02.sql) names the remote-maintenance client;
-- none is to be had here, so an existing program that does nothing stands in for it.
UPDATE KAVOR SET DRVOR = DRVOR || 'FASTVIEWER=/bin/true' || CHR(27) WHERE PROGRAMM = 'GLOBAL' AND BENUTZER = 'ALLE';
