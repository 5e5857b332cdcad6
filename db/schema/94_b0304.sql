-- Rows of BAR chunks B03/B04 (KABPR111 and the project-data screens KAB*111).
USE KAIBS;
-- KABPR111 lists the company's projects; its menu opens the project-data screens for this one.
DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B03T';
INSERT INTO KABPRO (FIRMA, NUMMER, KUERZEL, STATUS, KUBEZ1, KUBEZ2, BAUHERR, OZ_MASKE, OZ_SCHRITT)
  VALUES (1, 'B03T', 'MUSTER', 'AN', 'Musterprojekt B03', 'Rohbau', 'Stadt Berlin', 'S1S2PPPP', 10);
