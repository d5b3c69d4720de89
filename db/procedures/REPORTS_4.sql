-- REPORTS 4 (REPORTS(REPORTTYPE, CONDITION) for REPORTTYPE 4): the documents each user has checked
-- out, numbered. The number and the count are read as Column1 and Column2 (unnamed columns on SQL
-- Server). CONDITION is not used.
SET TERM ^ ;
CREATE OR ALTER PROCEDURE REPORTS_4 (
    REPORTTYPE INTEGER,
    CONDITION  VARCHAR(8000))
RETURNS (
    "Column1" INTEGER,
    USERNAME  VARCHAR(100),
    "Column2" INTEGER)
AS
BEGIN
    "Column1" = 0;
    FOR SELECT U.USERNAME, COUNT(*) FROM CONTAINER C INNER JOIN USERMASTER U ON U.USERID = C.CHECKOUTBY
        WHERE C.FILEDELETEFLAG = 'N' AND C.CHECKOUTFLG = 1
        GROUP BY U.USERNAME ORDER BY U.USERNAME
        INTO :USERNAME, :"Column2"
    DO
    BEGIN
        "Column1" = "Column1" + 1;
        SUSPEND;
    END
END^
SET TERM ; ^
COMMIT;
