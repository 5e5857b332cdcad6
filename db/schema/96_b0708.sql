-- Columns and rows for the BAR chunks B07 (other costing screens, KAS210) and B08 (general
-- invoicing and the costing lists).
USE KAIBS;
-- LADE_GLOBAL (program start, iBSMENU) reads the global settings; CB_ALF_FIRMA=T books general
-- invoices (KABRK300) under the logged-in firm; the program folder is the working folder, print
-- templates and REB pictures lie in /tmp, which every machine has.
DELETE FROM KAVOR WHERE PROGRAMM = 'GLOBAL' AND BENUTZER = 'ALLE';
INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('GLOBAL', 'ALLE',
  'CB_ALF_FIRMA=T' || CHR(27) || 'DLL=.' || CHR(27) || 'DRUCK=/tmp' || CHR(27) || 'REB=/tmp' || CHR(27));
-- KAS210_KOPIERE_TL (copying sub-items) and the sub-item screens keep the calculation formula
-- text ("3*4=12,0000 m") in KABTL.RAF and RAL, as KABEKT does.
ALTER TABLE KABTL MODIFY RAF VARCHAR2(255), MODIFY RAL VARCHAR2(255);
-- KABPR111 opens the chunk's screens (KABRK300, KAL250 ... KABVA220) for a project of company 1.
DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B0708';
INSERT INTO KABPRO (FIRMA, NUMMER, KUERZEL, STATUS, KUBEZ1, KUBEZ2, KDNR) VALUES (1, 'B0708', 'MUSTER', 'A', 'Musterbau Schule', 'Neubau Turnhalle', '10000');
-- KABRK300 (general invoicing) reads the units of measure kept for all firms (FIRMA 0).
USE DBIBS;
DELETE FROM GLME WHERE FIRMA = 0 AND ME IN ('m', 'm2', 'm3', 'St', 'h', 'psch');
INSERT INTO GLME (FIRMA, ME, TEXT) VALUES (0, 'm', 'Meter'), (0, 'm2', 'Quadratmeter'), (0, 'm3', 'Kubikmeter'),
  (0, 'St', 'Stück'), (0, 'h', 'Stunden'), (0, 'psch', 'pauschal');
