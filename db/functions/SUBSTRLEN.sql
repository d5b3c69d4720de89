-- SUBSTRLEN(S, STARTPOS, LEN): LEN characters of S from position STARTPOS (1-based), as the legacy UDF
-- of that name gave them (the indexing service joins FILEVERSION to CONTAINER with it).
SET TERM ^ ;
CREATE OR ALTER FUNCTION SUBSTRLEN (
    S     VARCHAR(8000),
    STARTPOS INTEGER,
    LEN   INTEGER)
RETURNS VARCHAR(8000)
AS
BEGIN
    RETURN SUBSTRING(S FROM STARTPOS FOR LEN);
END^
SET TERM ; ^
COMMIT;
