-- REPORTS 13 (the report procedure REPORTS(REPORTTYPE, CONDITION) for REPORTTYPE 13; the SQL Server
-- stand-in calls REPORTS_13): the documents in the vault per profile, numbered. The number and the
-- count are unnamed on SQL Server, so the callers read them as Column1 and Column2.
SET TERM ^ ;
CREATE OR ALTER PROCEDURE REPORTS_13 (
    REPORTTYPE INTEGER,
    CONDITION  VARCHAR(8000))
RETURNS (
    "Column1"   INTEGER,
    PROFILENAME VARCHAR(255),
    "Column2"   INTEGER)
AS
BEGIN
    "Column1" = 0;
    FOR SELECT P.PROFILENAME, COUNT(C.FILEID) FROM PROFILE P
        LEFT JOIN CONTAINER C ON C.PROFID = P.PROFILEID AND C.FILEDELETEFLAG = 'N'
        GROUP BY P.PROFILENAME ORDER BY P.PROFILENAME
        INTO :PROFILENAME, :"Column2"
    DO
    BEGIN
        "Column1" = "Column1" + 1;
        SUSPEND;
    END
END^
SET TERM ; ^
COMMIT;
