-- Sample rows for BAR chunk B02 (GAEB and Excel import, archive and restore, master-data exchange).
-- KAVOR is made by 30_zalravo.sql, which loads first.

-- KABDT111 (GAEB import, XML handed to JALRINEX-Import.exe), KABAR700/KABRA710 (archive and
-- restore): the global settings row. DLL is the program directory, here the one BAR runs in,
-- where the build puts JALRINEX-Import.exe beside BAR.exe; ARCHIV is the archive folder, made
-- by KABAR700 on first use. CB_ALF_FIRMA=T books general invoices (KABRK300) under the
-- logged-in firm; print templates and REB pictures lie in /tmp.
DELETE FROM KAIBS.KAVOR WHERE PROGRAMM = 'GLOBAL' AND BENUTZER = 'ALLE';
INSERT INTO KAIBS.KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('GLOBAL', 'ALLE', 'CB_ALF_FIRMA=T' || CHR(27) || 'DLL=.' || CHR(27) ||
  'DRUCK=/tmp' || CHR(27) || 'REB=/tmp' || CHR(27) || 'TMP=/tmp' || CHR(27) || 'ARCHIV=/tmp/ibs-archiv' || CHR(27));

-- KABIE790 (master-data import): the material import stores these flags and marks as text.
ALTER TABLE KAIBS.KASMAT MODIFY COLUMN IF EXISTS EP_NACHWEIS VARCHAR2(20), MODIFY COLUMN IF EXISTS KZ_MENGE VARCHAR2(20),
  MODIFY COLUMN IF EXISTS MENGE_BUCHEN VARCHAR2(20), MODIFY COLUMN IF EXISTS NR_TEXART VARCHAR2(20);

-- KABIE790 (master-data export): each record line starts with its table's key column (tagged
-- IBS_<table>:FIRMA or :IDENT), which the import recognises the line by, so that column comes first.
ALTER TABLE KAIBS.KASKOA MODIFY COLUMN FIRMA NUMBER NOT NULL FIRST;
ALTER TABLE KAIBS.KASGEW MODIFY COLUMN FIRMA NUMBER NOT NULL FIRST;
ALTER TABLE KAIBS.KASBKR MODIFY COLUMN FIRMA NUMBER NOT NULL FIRST;
ALTER TABLE DBIBS.GLME MODIFY COLUMN FIRMA NUMBER NOT NULL FIRST;
ALTER TABLE DBIBS.GLADRES MODIFY COLUMN IDENT NUMBER NOT NULL FIRST;

-- KABIE790 (master-data import): the wage and device cost types are codes stored as text, and
-- the status import writes the version mark.
ALTER TABLE KAIBS.KASLON MODIFY COLUMN IF EXISTS KA VARCHAR2(20);
ALTER TABLE KAIBS.KASGER MODIFY COLUMN IF EXISTS LO_KA VARCHAR2(20);
ALTER TABLE KAIBS.KASPST ADD COLUMN IF NOT EXISTS (U_VERSION VARCHAR2(255));

-- KABIE790 (user-settings import): the version mark and the function-key programs and names of a user (F1..F0) are
-- written into KAUSERZ.
ALTER TABLE KAIBS.KAUSERZ ADD COLUMN IF NOT EXISTS (U_VERSION VARCHAR2(255), F1_PRO VARCHAR2(217), F1_BEZ VARCHAR2(217), F2_PRO VARCHAR2(217), F2_BEZ VARCHAR2(217), F3_PRO VARCHAR2(217), F3_BEZ VARCHAR2(217), F4_PRO VARCHAR2(217), F4_BEZ VARCHAR2(217), F5_PRO VARCHAR2(217), F5_BEZ VARCHAR2(217), F6_PRO VARCHAR2(217), F6_BEZ VARCHAR2(217), F7_PRO VARCHAR2(217), F7_BEZ VARCHAR2(217), F8_PRO VARCHAR2(217), F8_BEZ VARCHAR2(217), F9_PRO VARCHAR2(217), F9_BEZ VARCHAR2(217), F0_PRO VARCHAR2(217), F0_BEZ VARCHAR2(217));

-- KABIE790 (user-settings import): the picture flag of a user's settings is stored as text.
ALTER TABLE KAIBS.KAUSER MODIFY COLUMN IF EXISTS MIT_BILD VARCHAR2(20);
