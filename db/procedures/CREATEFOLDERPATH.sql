-- CREATEFOLDERPATH: makes the folders of FOLDERPATH ("name\name\...\", names from the top) under the
-- folder FOLDERID ("FD........\"; NULL: the first name is a cabinet) where they are not there yet,
-- and gives the id of the last one back (FOLDERIDPATH). A folder found by its name is used as it is;
-- a new one is owned by UID and takes its parent's security, audit settings and profiles (a new
-- cabinet: UID's full rights and the default audit settings), and the profile PROFID with the index values PROPROPERTYIDS /
-- PROPROPERTYVALS ("id,id," / "value♠value♠") it was named from.
SET TERM ^ ;
CREATE OR ALTER PROCEDURE CREATEFOLDERPATH (
    FOLDERPATH      VARCHAR(8000),
    FOLDERID        VARCHAR(20),
    UID             CHAR(6),
    PROPROPERTYIDS  VARCHAR(8000),
    PROPROPERTYVALS VARCHAR(8000),
    PROFID          VARCHAR(10))
RETURNS (
    FOLDERIDPATH CHAR(10))
AS
DECLARE VARIABLE REST VARCHAR(8000);
DECLARE VARIABLE NAME VARCHAR(255);
DECLARE VARIABLE P INTEGER;
DECLARE VARIABLE PARENT CHAR(10);
DECLARE VARIABLE FOUND CHAR(10);
DECLARE VARIABLE SE CHAR(10);
DECLARE VARIABLE AU CHAR(10);
DECLARE VARIABLE PF CHAR(10);
DECLARE VARIABLE INH SMALLINT;
BEGIN
    PARENT = NULLIF(TRIM(REPLACE(COALESCE(FOLDERID, ''), '\', '')), '');
    REST = REPLACE(COALESCE(FOLDERPATH, ''), '/', '\');
    WHILE (REST <> '') DO
    BEGIN
        P = POSITION('\' IN REST);
        IF (P = 0) THEN
        BEGIN
            NAME = TRIM(REST);
            REST = '';
        END
        ELSE
        BEGIN
            NAME = TRIM(SUBSTRING(REST FROM 1 FOR P - 1));
            REST = SUBSTRING(REST FROM P + 1);
        END
        IF (NAME <> '') THEN
        BEGIN
            FOUND = NULL;
            SELECT FIRST 1 F.FOLDERID FROM FOLDERSTRUCTURE F
                WHERE UPPER(F.FOLDERNAME) = UPPER(:NAME) AND COALESCE(F.FOLDERDELETEFLAG, 'N') = 'N'
                  AND (F.FOLDERHEADER = :PARENT OR (:PARENT IS NULL AND F.FOLDERHEADER IS NULL))
                INTO :FOUND;
            IF (FOUND IS NULL) THEN
            BEGIN
                SE = NULL; AU = NULL; PF = NULL; INH = 0;
                IF (PARENT IS NOT NULL) THEN
                BEGIN
                    SELECT SECURITYID, AUDITID, AUDITINHERIT FROM FOLDERSTRUCTURE WHERE FOLDERID = :PARENT INTO :SE, :AU, :INH;
                    SELECT FIRST 1 PROFILEID FROM FOLDERPROFILE WHERE FOLDERID = :PARENT AND DEFAULTPROFILE = 1 INTO :PF;
                END
                SELECT FIRST 1 FOLDERID FROM NEWFOLDER('IMPORT', 'NEWFOLDER', NULL, :UID, :PARENT, :NAME, NULL, NULL, :SE, 1,
                        IIF(:SE IS NULL, 'YYYYYYYYYYYY,', NULL), IIF(:SE IS NULL, :UID || ',', NULL), NULL,
                        (SELECT LIST(TRIM(PROFILEID), ',') FROM FOLDERPROFILE WHERE FOLDERID = :PARENT),
                        (SELECT LIST(IIF(DEFAULTPROFILE = 1, '1', '0'), ',') FROM FOLDERPROFILE WHERE FOLDERID = :PARENT),
                        1, COALESCE(:AU, 'AT00000001'), 1, NULL, NULL, NULL,
                        NULLIF(TRIM(:PROFID), ''), :PROPROPERTYIDS, :PROPROPERTYVALS, NULL, NULL, NULL, NULL, 0, NULL, NULL, NULL,
                        NULL, NULL, NULL, COALESCE(:INH, 0))
                    INTO :FOUND;
            END
            PARENT = FOUND;
        END
    END
    FOLDERIDPATH = PARENT;
    SUSPEND;
END^
SET TERM ; ^
COMMIT;
