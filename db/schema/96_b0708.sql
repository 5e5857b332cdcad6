-- Columns and rows for the BAR chunks B07 (other costing screens, KAS210) and B08 (general
-- invoicing and the costing lists).
USE KAIBS;
-- The global settings row (KAVOR GLOBAL/ALLE) that LADE_GLOBAL reads is in 93_b02.sql.
-- The cost type screens (KABNR220, KABUR255, KABZG220, KABNO220, KABUB220, KABUM218) read the
-- project's cost types with SELECT * and add their display columns (KNR, MLA ... UPR, BGN, UMB ...)
-- to them, so KABKOA does not hold these columns.
ALTER TABLE KABKOA DROP COLUMN IF EXISTS AGA, DROP COLUMN IF EXISTS AGP, DROP COLUMN IF EXISTS BAU,
  DROP COLUMN IF EXISTS BFA, DROP COLUMN IF EXISTS BGA, DROP COLUMN IF EXISTS BGB,
  DROP COLUMN IF EXISTS BGN, DROP COLUMN IF EXISTS BGP, DROP COLUMN IF EXISTS FAW,
  DROP COLUMN IF EXISTS GEM, DROP COLUMN IF EXISTS HKA, DROP COLUMN IF EXISTS KBZ,
  DROP COLUMN IF EXISTS KFA, DROP COLUMN IF EXISTS KNR, DROP COLUMN IF EXISTS KOS,
  DROP COLUMN IF EXISTS MLA, DROP COLUMN IF EXISTS MLB, DROP COLUMN IF EXISTS MLZ,
  DROP COLUMN IF EXISTS NEP, DROP COLUMN IF EXISTS NET, DROP COLUMN IF EXISTS SHK,
  DROP COLUMN IF EXISTS STD, DROP COLUMN IF EXISTS SUM, DROP COLUMN IF EXISTS UMB,
  DROP COLUMN IF EXISTS UMP, DROP COLUMN IF EXISTS UMR, DROP COLUMN IF EXISTS UPR,
  DROP COLUMN IF EXISTS WUA, DROP COLUMN IF EXISTS WUP, DROP COLUMN IF EXISTS ZFA;
-- KABPR111 opens the chunk's screens (KABRK300, KAL250 ... KABVA220) for a project of company 1; its OZ
-- mask (a two-digit stage, four-digit positions) reads the stage part its positions carry.
DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B0708';
INSERT INTO KABPRO (FIRMA, NUMMER, KUERZEL, STATUS, KUBEZ1, KUBEZ2, KDNR, OZ_S1_STELLEN, OZ_PO_STELLEN, OZ_IX_STELLEN) VALUES (1, 'B0708', 'MUSTER', 'A', 'Musterbau Schule', 'Neubau Turnhalle', '10000', 2, 4, 0);
-- The costing lists of project B0708 (KAL268 subcontractors, KABUR255 original costing) read its
-- cost types: wages, material, equipment and subcontracting, numbered 1 to 4 as KABTK215 reads
-- them (KA 1 hours, 2-9 amounts) and KAL265 its wage type 1; the wage in hours (ART S, at a mean
-- wage ML of 40), the others in amounts (ART B), as KASKA010 writes them.
DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B0708';
INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, ML, KFAK, ZFAK, BFAK, BGK, AGK, WUG) VALUES
  (1, 'B0708', 'A', '1', 'Lohn', 'Lohn', 'L', 'S', 'F', 40, 1, 1, 1, 1, 1, 1), (1, 'B0708', 'A', '2', 'Material', 'Mat.', 'M', 'B', 'F', 0, 1, 1, 1, 1, 1, 1),
  (1, 'B0708', 'A', '3', 'Geräte', 'Ger.', 'G', 'B', 'F', 0, 1, 1, 1, 1, 1, 1), (1, 'B0708', 'A', '4', 'Nachunternehmer', 'NU', 'B', 'B', 'F', 0, 1, 1, 1, 1, 1, 1);
-- The costing screens opened from KABPR111 for B0708 (KABSK210, KABKK213, KABKA215, KABVA220, KAL250 ...)
-- close at once on a project without positions: a title and two positions of the project's type 1
-- (no planned hours, STD_VOR 0, which KAL350 reads as a number; the total GP_KAL of the target or
-- costed price, which KAL265 adds up for the fixed prices).
DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B0708';
INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, DIM, LV_MENGE, VA_MENGE, EP_KAL, EP_ZIEL, GP_KAL, POSART, STD_VOR) VALUES
  (1, 'B0708', '   :   :   :   :  1:        :   ', 'T', 'Rohbau', NULL, 0, 0, 0, 0, 0, NULL, 0),
  (1, 'B0708', '   :   :   :   :  1:      10:   ', 'F', 'Beton C25/30', 'm3', 12.5, 0, 80, 0, 1000, '1', 0),
  (1, 'B0708', '   :   :   :   :  1:      20:   ', 'F', 'Schalung', 'm2', 3, 0, 40, 45, 135, '1', 0);
DELETE FROM KABPOA WHERE FIRMA = 1 AND PROJEKT = 'B0708';
INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, KOMMENTAR, DRNEP, GAEB, ASTRA, NEP, NURTEXT) VALUES
  (1, 'B0708', 1, 'N', 'Normalposition', 'Normalposition', 'F', 'N', 'N', 'F', 'F');
-- KABRK300 (general invoicing) reads the units of measure kept for all firms (FIRMA 0).
USE DBIBS;
DELETE FROM GLME WHERE FIRMA = 0 AND ME IN ('m', 'm2', 'm3', 'St', 'h', 'psch');
INSERT INTO GLME (FIRMA, ME, TEXT) VALUES (0, 'm', 'Meter'), (0, 'm2', 'Quadratmeter'), (0, 'm3', 'Kubikmeter'),
  (0, 'St', 'Stück'), (0, 'h', 'Stunden'), (0, 'psch', 'pauschal');
-- KABBU300 (booking invoices, from KABRK300) takes the booking month of the firm's bookkeeping.
DELETE FROM FIFIRMA WHERE FIRMA = 1;
INSERT INTO FIFIRMA (FIRMA, BUMO) VALUES (1, '01.12.2026');
