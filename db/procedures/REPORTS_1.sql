-- REPORTS 1 (REPORTS(REPORTTYPE, CONDITION) for REPORTTYPE 1): the documents in the vault per file
-- extension, numbered. The number and the count are read as Column1 and Column2 (unnamed columns
-- on SQL Server). CONDITION is not used.
SET TERM ^ ;
CREATE OR ALTER PROCEDURE REPORTS_1 (
    REPORTTYPE INTEGER,
    CONDITION  VARCHAR(8000))
RETURNS (
    "Column1"         INTEGER,
    DOCUMENTEXTENSION VARCHAR(255),
    "Column2"         INTEGER)
AS
BEGIN
    "Column1" = 0;
    FOR SELECT LOWER(IIF(POSITION('.' IN REVERSE(FILENAME)) > 0, RIGHT(FILENAME, POSITION('.' IN REVERSE(FILENAME)) - 1), '')), COUNT(*)
        FROM CONTAINER WHERE FILEDELETEFLAG = 'N'
        GROUP BY 1 ORDER BY 1
        INTO :DOCUMENTEXTENSION, :"Column2"
    DO
    BEGIN
        "Column1" = "Column1" + 1;
        SUSPEND;
    END
END^
SET TERM ; ^
COMMIT;
