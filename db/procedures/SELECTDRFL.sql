-- SELECTDRFL(INTID, FLID, UID): the filing-location tree of the watch-folder window. INTID 1: the
-- cabinets (FLID unused); INTID 2: the folders in the cabinet or folder FLID. Not deleted ones, by
-- name: DFID and FOLDERID the item's id, DFNAME its name, SEID its security id, HASCHILD whether
-- folders lie below it, CKOUT who has it checked out. The rights rows for UID are SELECTDRFL_RS2.
SET TERM ^ ;
CREATE OR ALTER PROCEDURE SELECTDRFL (
    INTID INTEGER,
    FLID  VARCHAR(20),
    UID   CHAR(6))
RETURNS (
    DFID     CHAR(10),
    DFNAME   VARCHAR(255),
    FOLDERID CHAR(10),
    SEID     CHAR(10),
    NOTES    VARCHAR(4000),
    OWNERID  CHAR(6),
    ICONID   INTEGER,
    HASCHILD BIT,
    CKOUT    CHAR(6))
AS
BEGIN
    FOR SELECT F.FOLDERID, F.FOLDERNAME, F.SECURITYID, F.NOTES, F.OWNERID, COALESCE(F.ICONID, 0), F.CHECKOUTBY
        FROM FOLDERSTRUCTURE F
        WHERE F.FOLDERDELETEFLAG = 'N'
          AND ((:INTID = 1 AND F.FOLDERHEADER IS NULL) OR (:INTID = 2 AND F.FOLDERHEADER = :FLID))
        ORDER BY F.FOLDERNAME
        INTO :FOLDERID, :DFNAME, :SEID, :NOTES, :OWNERID, :ICONID, :CKOUT
    DO
    BEGIN
        DFID = FOLDERID;
        HASCHILD = 0;
        IF (EXISTS (SELECT 1 FROM FOLDERSTRUCTURE C WHERE C.FOLDERHEADER = :FOLDERID AND C.FOLDERDELETEFLAG = 'N')) THEN
            HASCHILD = 1;
        SUSPEND;
    END
END^
SET TERM ; ^
COMMIT;
