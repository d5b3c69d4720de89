-- SQL Server's bit: 0/1 in a SMALLINT, so T-SQL's "= 1" and "= 'True'" (adapted) work; the SQL Server
-- stand-in hands the columns of this domain back as Boolean, as SQL Server does.
CREATE DOMAIN BIT AS SMALLINT CHECK (VALUE IS NULL OR VALUE IN (0, 1));
