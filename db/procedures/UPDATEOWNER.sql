-- UPDATEOWNER: the client's two owner dialogs call it, each with its own parameters by name.
-- Ownership override (APPLYTOFILEFOLDERS, FILEFOLDERID, NEWUID, CURUID, OWNERSETTING, STATE):
-- sets (OWNERSETTING 1) or clears (0) the ownership override of folder FILEFOLDERID to user
-- NEWUID, and with APPLYTOFILEFOLDERS 1 that of every folder under it; CURUID is who changes it.
-- Change owner (INTID, FLID, SUID, DUID, CID): gives a file or folder to the new owner DUID.
-- INTID 1: the file FLID; 2: the folder FLID with all its subfolders and the files in them;
-- 3: the folder FLID alone. SUID is the owner it had and CID the user who changes it (the
-- change owner dialog sends both; the audit entry is the client's).
SET TERM ^ ;
CREATE OR ALTER PROCEDURE UPDATEOWNER (
    APPLYTOFILEFOLDERS SMALLINT,
    FILEFOLDERID       CHAR(10),
    NEWUID             CHAR(6),
    CURUID             CHAR(6),
    OWNERSETTING       SMALLINT,
    STATE              SMALLINT,
    INTID              SMALLINT = NULL,
    FLID               VARCHAR(20) = NULL,
    SUID               CHAR(6) = NULL,
    DUID               CHAR(6) = NULL,
    CID                CHAR(6) = NULL)
AS
DECLARE VARIABLE SUBID CHAR(10);
DECLARE VARIABLE ID CHAR(10);
BEGIN
    IF (INTID IS NOT NULL) THEN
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
        EXIT;
    END
    IF (OWNERSETTING = 1 AND COALESCE(TRIM(NEWUID), '') <> '') THEN
        UPDATE OR INSERT INTO FOLDEROWNERSHIP (FOLDERID, OWNERID, CHANGEDBY, CHANGEDON)
            VALUES (:FILEFOLDERID, :NEWUID, :CURUID, CURRENT_TIMESTAMP) MATCHING (FOLDERID);
    ELSE
        DELETE FROM FOLDEROWNERSHIP WHERE FOLDERID = :FILEFOLDERID;
    IF (APPLYTOFILEFOLDERS = 1) THEN
        FOR SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = :FILEFOLDERID INTO :SUBID DO
            EXECUTE PROCEDURE UPDATEOWNER (1, :SUBID, :NEWUID, :CURUID, :OWNERSETTING, :STATE);
END^
SET TERM ; ^
COMMIT;
