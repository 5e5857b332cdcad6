-- The bank screen FIBANKEN (GL) reads these FIBANK columns: its cheque number and its clearing
-- accounts for transfers, cheques, direct debits and foreign currency.
USE DBIBS;
ALTER TABLE FIBANK ADD COLUMN IF NOT EXISTS (SCHECKNR NUMBER, VERRECHKTO_UEB NUMBER, VERRECHKTO_SCH NUMBER,
  VERRECHKTO_LAST NUMBER, VERRECHKTO_FW NUMBER);
