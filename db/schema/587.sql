-- Part 587 (CLDTVTRAS, the data class of the pocket PC terminals' transfer, 107 CLETVTRAS): the columns of the work
-- tables of what a terminal sends back that the code keeps and the tables lack: a head's payment, amount paid
-- (collections add to it) and destination (gefadi), and a row's stock causal (ttmopernp).
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_codpaga integer;
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_impacc numeric(18,6);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_coddest integer;
ALTER TABLE ttmopernp ADD COLUMN IF NOT EXISTS mn_causale integer;
