-- Sample rows for chunks B05/B06 (position tools, tender, costing).
USE KAIBS;
-- KABTK215 and KABEN220 (costing) read the user's catalogue (KAUSER.KATALOG, "1" when blank) and
-- its part catalogues for sub-items, materials, devices and labour.
DELETE FROM KASKAT WHERE FIRMA = 1 AND NUMMER = '1';
INSERT INTO KASKAT (FIRMA, NUMMER, TYP, BEZ, UK_TL, UK_MA, UK_GE, UK_LO) VALUES (1, '1', 'T', 'Musterkatalog', '1', '1', '1', '1');
