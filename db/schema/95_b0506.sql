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
-- KABPS115: the sample user's window settings as the screen writes them on first use, but not
-- maximized: under Xvfb without a window manager Mono cannot maximize it, and its trade list DD_GW
-- (right in a panel as wide as the screen) would lie beyond the narrower window.
DELETE FROM KAVOR WHERE PROGRAMM = 'KABPS115' AND BENUTZER = 'IBS';
INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABPS115', 'IBS', 'tsm_TT=T' || CHR(27) || 'TLB=U' || CHR(27) || 'ANZ_IB=T' || CHR(27) || 'GRAD=8' || CHR(27) || 'DRANZ_ZH=25' || CHR(27) || 'PDF_QUER=F' || CHR(27) || 'SCHWARZ_WEISS=F' || CHR(27) || 'KZ_HOCH=K' || CHR(27) || 'KZ_TIEF=K' || CHR(27) || 'FEHL_PREIS=H' || CHR(27) || 'EXART_EXCEL=T' || CHR(27) || 'EXART_PDF=F' || CHR(27) || 'KA_UEB=2' || CHR(27) || 'BIEANZ=T' || CHR(27) || 'MAANZ_BI=6' || CHR(27) || 'OZANZ_ZH=55' || CHR(27) || 'FAUTO=T' || CHR(27) || 'X_POS=0' || CHR(27) || 'Y_POS=0' || CHR(27) || 'ME_X=1600' || CHR(27) || 'ME_Y=950' || CHR(27) || 'MERKER_MAX=F');
-- KABEN220 (detail costing) lists the company's master data types (KASSDA: wages, material,
-- equipment) in its entry grid; without one it stops with "Keine Stammdatenarten vorhanden".
-- Each has the calculation kind (RART) that KASSA012 offers for it; KAL603 and KAL604 read it.
DELETE FROM KASSDA WHERE FIRMA = 1 AND NUMMER IN ('L', 'M', 'G');
INSERT INTO KASSDA (FIRMA, NUMMER, TABELLE, BEZ, RART) VALUES (1, 'L', 'L', 'Lohn', 'S'), (1, 'M', 'M', 'Material', 'M'), (1, 'G', 'G', 'Geräte', 'L');
-- KABEN220 builds its labour, equipment, material and sub-item trees from catalogue 1 and
-- warns at every start while one of them is empty. Labour and material carry the cost types
-- (KASKOA 1 wage, 2 material) that KASLO024 and KASMA020 give a new entry and KASTL030 reads,
-- with their prices (hours per unit, material price).
DELETE FROM KASLON WHERE FIRMA = 1 AND KATALOG = '1' AND NUMMER = '100';
INSERT INTO KASLON (FIRMA, KATALOG, NUMMER, BEZ, ME, KA, STD) VALUES (1, '1', '100', 'Facharbeiter', 'h', '1', 1);
DELETE FROM KASGER WHERE FIRMA = 1 AND KATALOG = '1' AND NUMMER = '100';
INSERT INTO KASGER (FIRMA, KATALOG, NUMMER, BEZ, ME) VALUES (1, '1', '100', 'Bagger', 'h');
DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG = '1' AND NUMMER = '100';
INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER, KBEZ, BEZ, ME, KA, KPREIS) VALUES (1, '1', '100', 'Beton', 'Beton C25/30', 'm3', '2', 95);
DELETE FROM KASTL WHERE FIRMA = 1 AND KATALOG = '1' AND NUMMER = '100';
INSERT INTO KASTL (FIRMA, KATALOG, NUMMER, BEZ, ME) VALUES (1, '1', '100', 'Mauerwerk', 'm2');
