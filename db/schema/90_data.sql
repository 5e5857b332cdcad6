-- The rows the start needs: one company, one user of procedure KA with the password "ibs" (stored
-- as the login dialog's KlarCode compares it), and the settings that choose the main window (the
-- main menu: CB_HOE). No licence rows: GLLIZENZ stays empty. KASFIT is left to the start, which
-- writes the company's row itself.
USE DBIBS;
DELETE FROM GLFIRMA WHERE FIRMA = 1;
INSERT INTO GLFIRMA (FIRMA, KBEZ, BEZ1, BEZ2, STRASSE, PLZ, ORT, LKZ, RECHTSFORM, KZ_FIBU, KZ_BEBU) VALUES (1, 'MUSTER', 'Probebau GmbH', 'Hoch- und Tiefbau', 'Hauptstraße 1', '10115', 'Berlin', 'D', 'K', 'O', 'O');
DELETE FROM ADUSER WHERE BENUTZER = 'IBS';
INSERT INTO ADUSER (BENUTZER, PASSWORT, NAME, KZ_ADMIN) VALUES ('IBS', 'L1V', 'iBS Benutzer', 'T');
DELETE FROM ADFAUSER WHERE BENUTZER = 'IBS';
INSERT INTO ADFAUSER (VERFAHREN, BENUTZER, FIRMA, USERLEVEL) VALUES ('KA', 'IBS', 1, 9);

USE KAIBS;
DELETE FROM KAUSERZ WHERE BENUTZER = 'IBS';
INSERT INTO KAUSERZ (BENUTZER, DATEN) VALUES ('IBS', 'CB_HOE=T');
-- The user's KA row (current project, catalogue): "0" is the project the program gives a new user.
DELETE FROM KAUSER WHERE BENUTZER = 'IBS';
INSERT INTO KAUSER (BENUTZER, FIRMA, PROJEKT) VALUES ('IBS', 1, '0');
-- KAVOR is the GAEB import's table (30_zalravo.sql); its rows go in once it stands.
DELIMITER //
DECLARE
  n INT;
BEGIN
  SELECT COUNT(*) INTO n FROM information_schema.tables WHERE table_schema = 'kaibs' AND table_name = 'kavor';
  IF n > 0 THEN
    EXECUTE IMMEDIATE 'DELETE FROM KAVOR WHERE PROGRAMM = ''MENUE'' AND BENUTZER IN (''firma'', ''IBS'')';
    EXECUTE IMMEDIATE 'INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES (''MENUE'', ''firma'', ''ALF=F'')';
    EXECUTE IMMEDIATE 'INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES (''MENUE'', ''IBS'', ''ALF=F'' || CHR(27) || ''HOE=T'')';
  END IF;
END;
//
DELIMITER ;
