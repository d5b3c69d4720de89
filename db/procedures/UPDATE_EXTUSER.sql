-- UPDATE_EXTUSER: adds (INTID 1) or changes (INTID 2, user UID) an external user: login name,
-- password (set when the user is added; changed only through the password dialog), full name,
-- e-mail, description, the user who takes over the user's items (OVERRIDEUSER), and the folders
-- shared with the user: FOLDERLIST their 10-character ids one after another, URIGHT three Y/N
-- letters (read, new file, new folder) per folder in the same order. UID comes back with the id.
SET TERM ^ ;
CREATE OR ALTER PROCEDURE UPDATE_EXTUSER (
    INTID        INTEGER,
    UNAME        VARCHAR(100),
    UPASS        VARCHAR(500),
    UFULLNAME    VARCHAR(200),
    UEMAIL       VARCHAR(200),
    UDESC        VARCHAR(500),
    OVERRIDEUSER CHAR(6),
    FOLDERLIST   VARCHAR(4000),
    URIGHT       VARCHAR(2000),
    UID          CHAR(6))
RETURNS (
    UID_ CHAR(6))
AS
DECLARE VARIABLE N INTEGER;
DECLARE VARIABLE I INTEGER = 0;
BEGIN
    IF (INTID = 1) THEN
    BEGIN
        SELECT COALESCE(MAX(CAST(SUBSTRING(USERID FROM 3) AS INTEGER)), 0) + 1 FROM EXTERNALUSER WHERE USERID STARTING WITH 'EU' INTO :N;
        UID = 'EU' || LPAD(N, 4, '0');
        INSERT INTO EXTERNALUSER (USERID, USERNAME, PASSWARD, FULLNAME, EMAIL, USERDESC, OVERRIDEUSER, DELFLAG)
            VALUES (:UID, :UNAME, :UPASS, :UFULLNAME, :UEMAIL, :UDESC, :OVERRIDEUSER, '1');
    END
    ELSE
        UPDATE EXTERNALUSER SET USERNAME = :UNAME, FULLNAME = :UFULLNAME, EMAIL = :UEMAIL, USERDESC = :UDESC,
            OVERRIDEUSER = :OVERRIDEUSER
            WHERE USERID = :UID;
    DELETE FROM EXTUSERFOLDER WHERE USERID = :UID;
    WHILE (I * 10 < CHAR_LENGTH(COALESCE(FOLDERLIST, ''))) DO
    BEGIN
        INSERT INTO EXTUSERFOLDER (USERID, FOLDERID, URIGHTS)
            VALUES (:UID, SUBSTRING(:FOLDERLIST FROM :I * 10 + 1 FOR 10), SUBSTRING(:URIGHT FROM :I * 3 + 1 FOR 3));
        I = I + 1;
    END
    UID_ = UID;
    SUSPEND;
END^
SET TERM ; ^
COMMIT;
