-- Columns the screens of chunks B09-B11 need in another form than the derived schema gives.
USE KAIBS;
-- KABBL310 new/saved sheet (and KABME310, ARCHIV): the quantity columns of a sheet are flags
-- written with iBSDBBool ('T'/'F') and read with iBSBool.
ALTER TABLE KABMEK MODIFY FA_MENGE VARCHAR2(1), MODIFY LV_MENGE VARCHAR2(1), MODIFY VA_MENGE VARCHAR2(1),
  MODIFY GS_MENGE VARCHAR2(1), MODIFY GL_MENGE VARCHAR2(1), MODIFY AU_MENGE VARCHAR2(1);
-- KASST007 project states: a company holds many states, each under its number STATUS.
ALTER TABLE KASPST MODIFY STATUS VARCHAR2(255) NOT NULL, DROP PRIMARY KEY, ADD PRIMARY KEY (FIRMA, STATUS);
USE KAIBS;
-- KASGE022, KASLO024, KASMA020, KASTL030 (master data): a goods, labour, material, sub-item and
-- trade catalogue each (numbers are unique across types: the screens look a number up alone).
DELETE FROM KASKAT WHERE FIRMA = 1 AND NUMMER IN ('2', '3', '4', '5', '6');
INSERT INTO KASKAT (FIRMA, NUMMER, TYP, BEZ) VALUES (1, '2', 'G', 'Geräte'), (1, '3', 'L', 'Lohn'),
  (1, '4', 'M', 'Material'), (1, '5', 'S', 'Teilleistungen'), (1, '6', 'W', 'Gewerke');
-- KASPA004 (position types): the list adds its own checkbox column NEPA to the KASPOA rows.
ALTER TABLE KASPOA DROP COLUMN IF EXISTS NEPA;
-- KASPA004 (position types): a new type is copied from the one shown last, so the company
-- starts with a normal and a contingency position.
DELETE FROM KASPOA WHERE FIRMA = 1 AND NUMMER IN (1, 2);
INSERT INTO KASPOA (FIRMA, NUMMER, BEZEICHNUNG, KURZ, NEP) VALUES (1, 1, 'Normalposition', 'NP', 'F'),
  (1, 2, 'Bedarfsposition', 'BP', 'T');
-- KASFT001 (company tables): the company's row of linked companies, as KABPR111 writes it for a
-- company without one.
DELETE FROM KASFIT WHERE FIRMA = 1;
INSERT INTO KASFIT (FIRMA, FA_FIRMA, ST_FIRMA, PA_FIRMA, KA_FIRMA, KT_FIRMA, GE_FIRMA, MA_FIRMA, LO_FIRMA,
  TL_FIRMA, EH_FIRMA, ZB_FIRMA, US_FIRMA, SD_FIRMA, GW_FIRMA, UV_FIRMA, PR_FIRMA, KUERZEL_EURO)
  VALUES (1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 'EUR');
-- KASGE022, KASLO024 (devices, labour): the cost types a new entry is booked to.
DELETE FROM KASKOA WHERE FIRMA = 1 AND NUMMER IN ('1', '2', '3');
-- Each with its kind (KAART L/M/G, as KASKA010 offers them), ART (S priced in hours, B in amounts,
-- as KASKA010 writes it: wage in hours) and BGK_AUS, which a new project's cost types (KABPR111,
-- KABKOA) take over.
INSERT INTO KASKOA (FIRMA, NUMMER, BEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, BGK, AGK, WUG, BFAK, BFAK_K) VALUES
  (1, '1', 'Lohn', 'L', 'S', 'F', 1, 1, 1, 1, 1, 1, 1), (1, '2', 'Material', 'M', 'B', 'F', 1, 1, 1, 1, 1, 1, 1), (1, '3', 'Geräte', 'G', 'B', 'F', 1, 1, 1, 1, 1, 1, 1);
-- KASLO024 (labour): an item's cost type KA is a cost type number (KASKOA.NUMMER), saved as text.
ALTER TABLE KASLON MODIFY KA VARCHAR2(100);
-- KAL370 F8 (take-off print): a sheet exists when the first column of its row (SELECT *), the
-- company, is not 0.
ALTER TABLE KABMEK MODIFY FIRMA NUMBER NOT NULL FIRST;
-- KAL350 F8 (invoice): a position is invoiced when the first column of one of its take-off
-- lines (SELECT * FROM KABMED), the company, is not 0.
ALTER TABLE KABMED MODIFY FIRMA NUMBER NOT NULL FIRST;
USE DBIBS;
-- KABUB795 transfer (target costs to cost accounting): a posting is kept per company, month,
-- cost centre, account and running number; the month is the date chosen in MONAT.
ALTER TABLE CTEPOS MODIFY MONAT DATE NOT NULL, MODIFY SACH_KTO NUMBER NOT NULL, MODIFY LFD_NR NUMBER NOT NULL,
  DROP PRIMARY KEY, ADD PRIMARY KEY (FIRMA, MONAT, KST, SACH_KTO, LFD_NR);
