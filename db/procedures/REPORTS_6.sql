-- REPORTS 6 (REPORTS(REPORTTYPE, CONDITION) for REPORTTYPE 6): the checked-out documents, by who
-- holds them, with where they are (the folder names from the cabinet down; read as Column1, an
-- unnamed column on SQL Server). CONDITION: the holders' user names separated by commas; empty for
-- every user.
SET TERM ^ ;
CREATE OR ALTER PROCEDURE REPORTS_6 (
    REPORTTYPE INTEGER,
    CONDITION  VARCHAR(8000))
RETURNS (
    USERNAME  VARCHAR(100),
    FILENAME  VARCHAR(255),
    "Column1" VARCHAR(8000))
AS
DECLARE VARIABLE FOLDERID CHAR(10);
BEGIN
    FOR SELECT U.USERNAME, C.FILENAME, C.FOLDERID FROM CONTAINER C INNER JOIN USERMASTER U ON U.USERID = C.CHECKOUTBY
        WHERE C.FILEDELETEFLAG = 'N' AND C.CHECKOUTFLG = 1
          AND (COALESCE(:CONDITION, '') = '' OR (',' || :CONDITION || ',') CONTAINING (',' || U.USERNAME || ','))
        ORDER BY U.USERNAME, C.FILENAME
        INTO :USERNAME, :FILENAME, :FOLDERID
    DO
    BEGIN
        "Column1" = NULL;
        SELECT SUBSTRING(PATH FROM POSITION('>' IN PATH) + 1) FROM GETPATH(:FOLDERID, 'N') INTO :"Column1";
        SUSPEND;
    END
END^
SET TERM ; ^
COMMIT;
