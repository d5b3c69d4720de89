-- SPADESPLIT(LIST): the entries of a list the client joins with "♠" (each entry ends with one;
-- text after the last "♠" is an entry when it is not empty), numbered from 1. Empty entries keep
-- their place, so lists sent side by side pair up by IDX.
SET TERM ^ ;
CREATE OR ALTER PROCEDURE SPADESPLIT (
    LIST VARCHAR(8000))
RETURNS (
    IDX  INTEGER,
    ITEM VARCHAR(4000))
AS
DECLARE VARIABLE P INTEGER;
DECLARE VARIABLE REST VARCHAR(8000);
BEGIN
    IDX = 0;
    REST = COALESCE(LIST, '');
    WHILE (REST <> '') DO
    BEGIN
        P = POSITION('♠' IN REST);
        IDX = IDX + 1;
        IF (P = 0) THEN
        BEGIN
            ITEM = REST;
            REST = '';
        END
        ELSE
        BEGIN
            ITEM = SUBSTRING(REST FROM 1 FOR P - 1);
            REST = SUBSTRING(REST FROM P + 1);
        END
        SUSPEND;
    END
END^
SET TERM ; ^
COMMIT;
