-- Documents checked out to be edited in the client's own editor (saved back to the vault as they
-- are edited): by whom, the vault's modified time at the check-out and as the last save left it
-- (MODIFIED), and whether the local copy was found locked by its editor (LOCKED 1).
CREATE TABLE CHECKOUTFILELIST (
    FILEID   CHAR(10) NOT NULL PRIMARY KEY,
    USERID   CHAR(6),
    MODIFIED TIMESTAMP,
    LOCKED   SMALLINT DEFAULT 0
);
