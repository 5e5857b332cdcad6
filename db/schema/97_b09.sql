-- Columns and rows the screens of chunk B09 (quantity take-off) need.
USE KAIBS;
-- KABNR310 recalculation (and KABME310, KABBL310): a line's sheet is the sheet number as text
-- ('02'), read back to find the sheet in KABMEK, whose BLATT is text.
ALTER TABLE KABMED MODIFY BLATT VARCHAR2(100) NOT NULL;
