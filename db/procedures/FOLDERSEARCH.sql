-- FOLDERSEARCH(SRCHQUERY, UID): the cabinets and folders (not deleted) whose name holds the text
-- SRCHQUERY (any case; * and ? as wildcards), by name, with what the folder search's tree and
-- look-up show of them. The second result set is FOLDERSEARCH_RS2 (the rights rows of UID).
SET TERM ^ ;
CREATE OR ALTER PROCEDURE FOLDERSEARCH (
    SRCHQUERY VARCHAR(255),
    UID       CHAR(6))
RETURNS (
    FFID    CHAR(10),
    FNAME   VARCHAR(255),
    FDESC   VARCHAR(2000),
    SEID    CHAR(10),
    OWNERID CHAR(6),
    ICONID  INTEGER,
    FHEADER CHAR(10))
AS
DECLARE VARIABLE PATTERN VARCHAR(300);
BEGIN
    PATTERN = '%' || REPLACE(REPLACE(UPPER(TRIM(COALESCE(SRCHQUERY, ''))), '*', '%'), '?', '_') || '%';
    FOR SELECT F.FOLDERID, F.FOLDERNAME, F.FOLDERDESC, F.SECURITYID, F.OWNERID, F.ICONID, F.FOLDERHEADER
        FROM FOLDERSTRUCTURE F
        WHERE F.FOLDERDELETEFLAG = 'N' AND UPPER(F.FOLDERNAME) LIKE :PATTERN
        ORDER BY F.FOLDERNAME
        INTO :FFID, :FNAME, :FDESC, :SEID, :OWNERID, :ICONID, :FHEADER
    DO
        SUSPEND;
END^
SET TERM ; ^
COMMIT;
