-- BAR chunk B01 (settings screens and check programs).
USE KAIBS;
-- KADFA900, KABPR111, PRSUCH: the status lists add their display columns KEY, BEZ and KAT to the
-- KASPST rows they read, so the table holds none of them; one company has many statuses.
ALTER TABLE KASPST DROP COLUMN IF EXISTS BEZ, DROP COLUMN IF EXISTS KAT;
ALTER TABLE KASPST DROP PRIMARY KEY, ADD PRIMARY KEY (FIRMA, STATUS);
-- KADFA900 (user settings): the main catalogue the user chooses from (KASKAT TYP H).
DELETE FROM KASKAT WHERE FIRMA = 1 AND NUMMER = '1' AND TYP = 'H';
INSERT INTO KASKAT (FIRMA, NUMMER, TYP, BEZ) VALUES (1, '1', 'H', 'Hauptkatalog');
-- AMAIL's address button and the other callers of GLADRESSEN's returned row (KABDT111, KABKT111,
-- KABGO115, KABAD111, KABKO500, KAL370, KASGW006) read the address number as its first column.
ALTER TABLE DBIBS.GLADRES MODIFY IDENT NUMBER NOT NULL FIRST;
