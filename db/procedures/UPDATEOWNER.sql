-- UPDATEOWNER(INTID, FLID, SUID, DUID, CID): gives a file or folder to the new owner DUID.
-- INTID 1: the file FLID; 2: the folder FLID with all its subfolders and the files in them;
-- 3: the folder FLID alone. SUID is the owner it had and CID the user who changes it (the
-- change owner dialog sends both; the audit entry is the client's).
SET TERM ^ ;
CREATE OR ALTER PROCEDURE UPDATEOWNER (
    INTID SMALLINT,
    FLID  VARCHAR(20),
    SUID  CHAR(6),
    DUID  CHAR(6),
    CID   CHAR(6))
AS
DECLARE VARIABLE ID CHAR(10);
BEGIN
    IF (INTID = 1) THEN
        UPDATE CONTAINER SET OWNERID = :DUID WHERE FILEID = :FLID;
    ELSE IF (INTID = 3) THEN
        UPDATE FOLDERSTRUCTURE SET OWNERID = :DUID WHERE FOLDERID = :FLID;
    ELSE IF (INTID = 2) THEN
        FOR WITH RECURSIVE TREE AS (
                SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERID = :FLID
                UNION ALL
                SELECT F.FOLDERID FROM FOLDERSTRUCTURE F JOIN TREE T ON F.FOLDERHEADER = T.FOLDERID)
            SELECT FOLDERID FROM TREE INTO :ID
        DO
        BEGIN
            UPDATE FOLDERSTRUCTURE SET OWNERID = :DUID WHERE FOLDERID = :ID;
            UPDATE CONTAINER SET OWNERID = :DUID WHERE FOLDERID = :ID;
        END
END^
SET TERM ; ^
COMMIT;
