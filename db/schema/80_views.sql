-- What Oracle offers every schema and MariaDB lacks, in each of DBIBS, KAIBS and GEIBS:
-- synonyms (every table of DBIBS and KAIBS is seen from the other databases under its name, as
-- the code runs its statements over either connection and names GEIBS.GEART), the V$ views and
-- DBA_OBJECTS over the server's own state, and sys_context('USERENV', ...).
USE DBIBS;
DELIMITER //
CREATE OR REPLACE PROCEDURE IBS_VIEWS AS
  n INT;
BEGIN
  FOR t IN (SELECT table_schema s, table_name tn FROM information_schema.tables
            WHERE table_schema IN ('dbibs', 'kaibs') AND table_type = 'BASE TABLE') LOOP
    FOR d IN (SELECT schema_name x FROM information_schema.schemata
              WHERE schema_name IN ('dbibs', 'kaibs', 'geibs') AND schema_name <> t.s) LOOP
      SELECT COUNT(*) INTO n FROM information_schema.tables
       WHERE table_schema = d.x AND table_name = t.tn AND table_type = 'BASE TABLE';
      IF n = 0 THEN
        EXECUTE IMMEDIATE 'CREATE OR REPLACE VIEW ' || d.x || '.' || t.tn || ' AS SELECT * FROM ' || t.s || '.' || t.tn;
      END IF;
    END LOOP;
  END LOOP;
  FOR d IN (SELECT schema_name x FROM information_schema.schemata WHERE schema_name IN ('dbibs', 'kaibs', 'geibs')) LOOP
    EXECUTE IMMEDIATE 'CREATE OR REPLACE VIEW ' || d.x || '.V$SESSION AS SELECT ID SID, USER USERNAME, '
      || 'SUBSTRING_INDEX(HOST, '':'', 1) MACHINE, USER OSUSER, DB PROGRAM, SYSDATE - INTERVAL TIME SECOND LOGON_TIME, '
      || 'CASE WHEN COMMAND = ''Daemon'' THEN ''BACKGROUND'' ELSE ''USER'' END TYPE FROM information_schema.PROCESSLIST';
    EXECUTE IMMEDIATE 'CREATE OR REPLACE VIEW ' || d.x || '.V$LOCKED_OBJECT AS SELECT t.trx_mysql_thread_id SESSION_ID, '
      || 'l.lock_mode LOCKED_MODE, l.lock_table OBJECT_ID FROM information_schema.INNODB_LOCKS l '
      || 'JOIN information_schema.INNODB_TRX t ON t.trx_id = l.lock_trx_id';
    EXECUTE IMMEDIATE 'CREATE OR REPLACE VIEW ' || d.x || '.DBA_OBJECTS AS SELECT CONCAT(''`'', table_schema, ''`.`'', '
      || 'table_name, ''`'') OBJECT_ID, UPPER(table_name) OBJECT_NAME, UPPER(table_schema) OWNER, '
      || 'CASE WHEN table_type = ''VIEW'' THEN ''VIEW'' ELSE ''TABLE'' END OBJECT_TYPE FROM information_schema.TABLES';
    EXECUTE IMMEDIATE 'CREATE OR REPLACE VIEW ' || d.x || '.V$PARAMETER AS SELECT LOWER(VARIABLE_NAME) NAME, '
      || 'VARIABLE_VALUE VALUE FROM information_schema.SESSION_VARIABLES';
  END LOOP;
END;
//
CREATE OR REPLACE FUNCTION sys_context(namespace VARCHAR2, parameter VARCHAR2) RETURN VARCHAR2 AS
BEGIN
  RETURN CASE UPPER(parameter) WHEN 'SERVER_HOST' THEN @@hostname END;
END;
//
USE KAIBS//
CREATE OR REPLACE FUNCTION sys_context(namespace VARCHAR2, parameter VARCHAR2) RETURN VARCHAR2 AS
BEGIN
  RETURN CASE UPPER(parameter) WHEN 'SERVER_HOST' THEN @@hostname END;
END;
//
USE GEIBS//
CREATE OR REPLACE FUNCTION sys_context(namespace VARCHAR2, parameter VARCHAR2) RETURN VARCHAR2 AS
BEGIN
  RETURN CASE UPPER(parameter) WHEN 'SERVER_HOST' THEN @@hostname END;
END;
//
DELIMITER ;
CALL DBIBS.IBS_VIEWS();
