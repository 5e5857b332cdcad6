-- Sample rows for chunks B05/B06 (position tools, tender, costing).
USE KAIBS;
-- KABTK215 and KABEN220 (costing) read the user's catalogue (KAUSER.KATALOG, "1" when blank) and
-- its part catalogues for sub-items, materials, devices and labour.
DELETE FROM KASKAT WHERE FIRMA = 1 AND NUMMER = '1';
INSERT INTO KASKAT (FIRMA, NUMMER, TYP, BEZ, UK_TL, UK_MA, UK_GE, UK_LO) VALUES (1, '1', 'T', 'Musterkatalog', '1', '1', '1', '1');
-- KABGO115 (tender) and KABPS115/KAL285 (price comparison) list the company's trades (KASGEW,
-- type P); without one the tender screen closes at once.
DELETE FROM KASGEW WHERE FIRMA = 1 AND TYP = 'P' AND NUMMER = '01';
INSERT INTO KASGEW (FIRMA, TYP, NUMMER, BEZ1) VALUES (1, 'P', '01', 'Rohbau');
