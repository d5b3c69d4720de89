-- GETALL_5(INTID 5, FID, UID): GETALL's kind 5 (the main window's Relations tab): the documents and
-- folders related to FID (FILERELATION, either way round) that are not deleted: the id, where it
-- is by name (the cabinet's name down to its own, joined by "\") and by id (PATH), who has it
-- checked out, a folder's icon and a document's type.
SET TERM ^ ;
CREATE OR ALTER PROCEDURE GETALL_5 (
    INTID INTEGER,
    FID   VARCHAR(4000),
    UID   CHAR(6))
RETURNS (
    FFID       CHAR(10),
    FNAME      VARCHAR(4000),
    CHECKOUTBY CHAR(6),
    ICONID     INTEGER,
    DOCTYPE    SMALLINT,
    PATH       VARCHAR(4000))
AS
DECLARE VARIABLE ID VARCHAR(4000);
DECLARE VARIABLE P VARCHAR(8000);
BEGIN
    ID = TRIM(FID);
    WHILE (POSITION('\' IN ID) > 0) DO ID = SUBSTRING(ID FROM POSITION('\' IN ID) + 1);
    ID = SUBSTRING(ID FROM 1 FOR 10);
    FOR SELECT IIF(R.FFID = :ID, R.RELATEDFFID, R.FFID) FROM FILERELATION R
        WHERE R.FFID = :ID OR R.RELATEDFFID = :ID
        INTO :FFID
    DO
    BEGIN
        CHECKOUTBY = NULL; ICONID = NULL; DOCTYPE = NULL; P = NULL;
        IF (FFID STARTING WITH 'FL') THEN
            SELECT NULLIF(TRIM(CHECKOUTBY), ''), COALESCE(DOCUMENTTYPE, 0) FROM CONTAINER
                WHERE FILEID = :FFID AND COALESCE(FILEDELETEFLAG, 'N') = 'N' INTO :CHECKOUTBY, :DOCTYPE;
        ELSE
            SELECT NULLIF(TRIM(CHECKOUTBY), ''), ICONID, 0 FROM FOLDERSTRUCTURE
                WHERE FOLDERID = :FFID AND COALESCE(FOLDERDELETEFLAG, 'N') = 'N' INTO :CHECKOUTBY, :ICONID, :DOCTYPE;
        IF (DOCTYPE IS NOT NULL) THEN
        BEGIN
            SELECT G.PATH FROM GETPATH(:FFID, 'N') G INTO :P;
            PATH = SUBSTRING(P FROM 1 FOR POSITION('>' IN P) - 1);
            FNAME = SUBSTRING(P FROM POSITION('>' IN P) + 1);
            SUSPEND;
        END
    END
END^
SET TERM ; ^
COMMIT;
