-- REPORTS 8 (REPORTS(REPORTTYPE, CONDITION) for REPORTTYPE 8): the documents with their number of
-- versions and where they are (the folder names from the cabinet down), numbered. The number and
-- the place are read as Column1 and Column2 (unnamed columns on SQL Server). CONDITION is not used.
SET TERM ^ ;
CREATE OR ALTER PROCEDURE REPORTS_8 (
    REPORTTYPE INTEGER,
    CONDITION  VARCHAR(8000))
RETURNS (
    "Column1" INTEGER,
    FILENAME  VARCHAR(255),
    "Column2" VARCHAR(8000),
    VERSIONS  INTEGER)
AS
DECLARE VARIABLE FOLDERID CHAR(10);
BEGIN
    "Column1" = 0;
    FOR SELECT FILENAME, FOLDERID, COALESCE(VERSIONS, 1) FROM CONTAINER
        WHERE FILEDELETEFLAG = 'N'
        ORDER BY FILENAME
        INTO :FILENAME, :FOLDERID, :VERSIONS
    DO
    BEGIN
        "Column1" = "Column1" + 1;
        "Column2" = NULL;
        SELECT SUBSTRING(PATH FROM POSITION('>' IN PATH) + 1) FROM GETPATH(:FOLDERID, 'N') INTO :"Column2";
        SUSPEND;
    END
END^
SET TERM ; ^
COMMIT;
