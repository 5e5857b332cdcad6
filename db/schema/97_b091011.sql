-- Columns the screens of chunks B09-B11 need in another form than the derived schema gives.
USE KAIBS;
-- KABBL310 new/saved sheet (and KABME310, ARCHIV): the quantity columns of a sheet are flags
-- written with iBSDBBool ('T'/'F') and read with iBSBool.
ALTER TABLE KABMEK MODIFY FA_MENGE VARCHAR2(1), MODIFY LV_MENGE VARCHAR2(1), MODIFY VA_MENGE VARCHAR2(1),
  MODIFY GS_MENGE VARCHAR2(1), MODIFY GL_MENGE VARCHAR2(1), MODIFY AU_MENGE VARCHAR2(1);
-- KASST007 project states: a company holds many states, each under its number STATUS.
ALTER TABLE KASPST MODIFY STATUS VARCHAR2(255) NOT NULL, DROP PRIMARY KEY, ADD PRIMARY KEY (FIRMA, STATUS);
