-- READFROMFILESTREAM(INIT, FID, FILEOFFSET, LENGTHOFDATA): LENGTHOFDATA bytes of a file's stored
-- content (CONTAINER.DOCUMENT) from byte FILEOFFSET (1-based; 0 = from the start), as one row.
-- INIT is the stream code of the caller's read ('6' a whole file in one call, '0' chunks); both
-- read the same content.
SET TERM ^ ;
CREATE OR ALTER PROCEDURE READFROMFILESTREAM (
    INIT         CHAR(1),
    FID          VARCHAR(20),
    FILEOFFSET   BIGINT,
    LENGTHOFDATA INTEGER)
RETURNS (
    DATA BLOB SUB_TYPE BINARY)
AS
BEGIN
    SELECT SUBSTRING(DOCUMENT FROM IIF(:FILEOFFSET < 1, 1, :FILEOFFSET) FOR :LENGTHOFDATA)
      FROM CONTAINER WHERE FILEID = :FID INTO :DATA;
    SUSPEND;
END^
SET TERM ; ^
COMMIT;
