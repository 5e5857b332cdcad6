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
