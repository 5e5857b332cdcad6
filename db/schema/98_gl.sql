-- Columns and rows the GL screens need beyond the common schema (issues 25, 26).
USE DBIBS;
-- GLADRESSEN (new address): the row version written with each address
ALTER TABLE GLADRES ADD COLUMN IF NOT EXISTS (U_VERSION VARCHAR2(255));
-- GLADRESSEN (save): the VAT id is text
ALTER TABLE GLADRES MODIFY UST_ID VARCHAR2(30);
