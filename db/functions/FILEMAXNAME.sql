-- FILEMAXNAME(NAME, FOLDERID, ISFILE): a name for a new item in the folder that no file (ISFILE 1)
-- or folder (ISFILE 0) there has yet: NAME itself when it is free, otherwise "name (n).ext" (a
-- folder: "name (n)") with the smallest n that is free. Names are compared without regard to case.
SET TERM ^ ;
CREATE OR ALTER FUNCTION FILEMAXNAME (
    NAME     VARCHAR(255),
    FOLDERID VARCHAR(20),
    ISFILE   SMALLINT)
RETURNS VARCHAR(300)
AS
DECLARE VARIABLE BASE VARCHAR(255);
DECLARE VARIABLE EXT VARCHAR(255) = '';
DECLARE VARIABLE CANDIDATE VARCHAR(300);
DECLARE VARIABLE N INTEGER = 0;
DECLARE VARIABLE P INTEGER;
DECLARE VARIABLE FID CHAR(10);
BEGIN
    FID = SUBSTRING(FOLDERID FROM 1 FOR 10);
    BASE = NAME;
    IF (ISFILE = 1) THEN
    BEGIN
        -- the extension starts at the last dot (a leading dot is part of the name)
        P = CHAR_LENGTH(NAME);
        WHILE (P > 1 AND SUBSTRING(NAME FROM P FOR 1) <> '.') DO P = P - 1;
        IF (P > 1) THEN
        BEGIN
            BASE = SUBSTRING(NAME FROM 1 FOR P - 1);
            EXT = SUBSTRING(NAME FROM P);
        END
    END
    CANDIDATE = NAME;
    WHILE ((ISFILE = 1 AND EXISTS (SELECT 1 FROM CONTAINER WHERE FOLDERID = :FID AND UPPER(FILENAME) = UPPER(:CANDIDATE)
                AND COALESCE(FILEDELETEFLAG, 'N') = 'N'))
        OR (ISFILE <> 1 AND EXISTS (SELECT 1 FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = :FID AND UPPER(FOLDERNAME) = UPPER(:CANDIDATE)
                AND COALESCE(FOLDERDELETEFLAG, 'N') = 'N'))) DO
    BEGIN
        N = N + 1;
        CANDIDATE = BASE || ' (' || N || ')' || EXT;
    END
    RETURN CANDIDATE;
END^
SET TERM ; ^
COMMIT;
