-- Columns and rows for the BAR chunks B07 (other costing screens, KAS210) and B08 (general
-- invoicing and the costing lists).
USE KAIBS;
-- KAS210_KOPIERE_TL (copying sub-items) and the sub-item screens keep the calculation formula
-- text ("3*4=12,0000 m") in KABTL.RAF and RAL, as KABEKT does.
ALTER TABLE KABTL MODIFY RAF VARCHAR2(255), MODIFY RAL VARCHAR2(255);
