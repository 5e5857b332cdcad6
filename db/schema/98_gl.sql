-- Columns and rows the GL screens need beyond the common schema (issues 25, 26).
USE DBIBS;
-- GLADRESSEN (new address): the row version written with each address
ALTER TABLE GLADRES ADD COLUMN IF NOT EXISTS (U_VERSION VARCHAR2(255));
-- GLADRESSEN (save): the VAT id is text
ALTER TABLE GLADRES MODIFY UST_ID VARCHAR2(30);
-- GLARCHIVIEREN (archive documents): the keyword groups it lists
USE SDS;
ALTER TABLE ORKWGR ADD COLUMN IF NOT EXISTS (SDS_BEZEICHNUNG VARCHAR2(255), SDS_ART NUMBER);
CREATE TABLE IF NOT EXISTS ALPEGR (SDS_ID VARCHAR2(100) NOT NULL, SDS_NAME VARCHAR2(255), SDS_STATUS NUMBER, PRIMARY KEY (SDS_ID));
USE DBIBS;
-- FIAWSACHKTO (account search from FIBANKEN/FISTEUERSCHLUESSEL): the account columns it lists
ALTER TABLE FISACH ADD COLUMN IF NOT EXISTS (DATUM1 DATE, KST VARCHAR2(20), SL_UST NUMBER, KSTTR VARCHAR2(20), ME VARCHAR2(10),
  KZ_SV VARCHAR2(5), KZ_KTO_BB VARCHAR2(5));
-- GLPGMVERW, GLADM001, GLADM002 (programs): the list columns they add to their own ADPG tables
ALTER TABLE ADPG DROP COLUMN IF EXISTS XBATCH, DROP COLUMN IF EXISTS XALLES, DROP COLUMN IF EXISTS XINADMEN, DROP COLUMN IF EXISTS XINVERFAHREN;
-- GLKONVADRESSEN (address conversion): the list columns it adds to its own bank and exemption tables
ALTER TABLE GLBANKVERB DROP COLUMN IF EXISTS XLFDNR, DROP COLUMN IF EXISTS XSTATUS, DROP COLUMN IF EXISTS XANZAHL;
ALTER TABLE GLFREISTELLUNG DROP COLUMN IF EXISTS XLFDNR, DROP COLUMN IF EXISTS XSTATUS, DROP COLUMN IF EXISTS XANZAHL,
  DROP COLUMN IF EXISTS XADAP, DROP COLUMN IF EXISTS XANZ_GLFREISTELLUNG;
-- ADORACLEUSER (sessions and their locks): the lock's session number is of the session number's type
CREATE OR REPLACE VIEW V$LOCKED_OBJECT AS SELECT CAST(t.trx_mysql_thread_id AS SIGNED) SESSION_ID, l.lock_mode LOCKED_MODE,
  l.lock_table OBJECT_ID FROM information_schema.INNODB_LOCKS l JOIN information_schema.INNODB_TRX t ON t.trx_id = l.lock_trx_id;
-- GLSDSARCHIVSW (keyword fields of the archive): the field's content and kind
USE SDS;
ALTER TABLE ALDLGR ADD COLUMN IF NOT EXISTS (SDS_CHECK VARCHAR2(255), SDS_MASK VARCHAR2(255));
USE DBIBS;
-- GLMenuVerwKopieren (menu copy/import): the version mark of a copied menu
ALTER TABLE ADMEN ADD COLUMN IF NOT EXISTS (U_VERSION VARCHAR2(255));
-- GLANSPRECHPARTNER (new contact): an address holds several contacts, numbered by LFDNR
ALTER TABLE GLADAP MODIFY LFDNR NUMBER NOT NULL, DROP PRIMARY KEY, ADD PRIMARY KEY (IDENT, LFDNR);
-- GLTRANSLATE (new entry, import): a translation is keyed by kind, program, text id, language and level; the id is text
ALTER TABLE GLTRANSLATE MODIFY ART VARCHAR2(20) NOT NULL, MODIFY ID VARCHAR2(255) NOT NULL, MODIFY EBENE VARCHAR2(10) NOT NULL,
  DROP PRIMARY KEY, ADD PRIMARY KEY (ART, PROGRAMM, ID, SPRACHE, EBENE);
-- FISTEUERSCHLUESSEL (new tax key): the posting side of the down-payment account is a letter like the others
ALTER TABLE GLSL_UST MODIFY SA_ANZ VARCHAR2(255);
-- KAL350 (a user's first project invoice): the invoices' default tax key 0 at 19 %, and the
-- company's document range 0.0 as KABRK300 makes it where none is (numbers 0 to 999999999).
INSERT INTO GLSL_UST (FIRMA, GRP, SL_UST, ART, SATZ, BEZ) VALUES (1, 'GLOBAL', 0, 1, 19, 'Umsatzsteuer 19 %');
INSERT INTO KAIBS.KASBKR (FIRMA, JAHR, BKR, RNR, BEZ, FINR, RNR_VON, RNR_BIS, BEREICH) VALUES (1, 0, 0, 0, 'Rechnungen', 0, 0, 999999999, 'B');
-- GLBENUTZER (a new user's companies): the procedures a user is given companies in; KA is the
-- procedure BAR signs on to (iBSLOGIN lists the user's ADFAUSER companies of KA). The user level
-- is text, as GLBENUTZER writes it and iBSLOGIN reads it.
ALTER TABLE ADFAUSER MODIFY USERLEVEL VARCHAR2(10);
INSERT INTO GLPARAM (FIRMA, IDENT, SO_NR, DATEN) VALUES (0, 'VERFAHREN', 'KA', 'Bauauftragsrechnung');
-- The country list (GLFIRMA, the address screens): LKZ=name, the items parted by ESC.
INSERT INTO GLPARAM (FIRMA, IDENT, SO_NR, DATEN) VALUES (0, 'LAND', '#', 'D=Deutschland' || CHR(27) || 'A=Österreich' || CHR(27) || 'CH=Schweiz');
-- Postcodes the address screens' look-up (GLPLZSuchen) finds: PLZ is text and keeps its leading
-- zero; ART 1 marks a PO-box postcode, which the look-up leaves out.
INSERT INTO GLPLZ (LKZ, PLZ, NAME, ART) VALUES ('D', '04109', 'Leipzig', '0'), ('D', '01067', 'Dresden', '0');
-- The bank list (GLBANKDB, as GLBLZEINLESEN reads it in) that the address screens' bank code look-up
-- (GLBLZSuchen) finds: banks of the sevDTA stand-in's blz.csv.
INSERT INTO GLBANKDB (BLZ, LFDNR, VKBEZ, PLZ, ORT, BIC, KZ_BLZ_EIGEN) VALUES ('37040044', '000001', 'Commerzbank', '50667', 'Köln', 'COBADEFFXXX', 1),
  ('60050101', '000002', 'Landesbank Baden-Württemberg', '70173', 'Stuttgart', 'SOLADEST600', 1);
