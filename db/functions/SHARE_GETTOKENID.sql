-- SHARE_GETTOKENID(): a new token for a public share link or a file request link (the link's
-- address carries it): 32 hexadecimal characters of a random UUID.
SET TERM ^ ;
CREATE OR ALTER FUNCTION SHARE_GETTOKENID
RETURNS VARCHAR(50)
AS
BEGIN
    RETURN REPLACE(UUID_TO_CHAR(GEN_UUID()), '-', '');
END^
SET TERM ; ^
COMMIT;
