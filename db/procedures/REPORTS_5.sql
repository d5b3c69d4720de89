-- REPORTS 5 (REPORTS(REPORTTYPE, CONDITION) for REPORTTYPE 5): the OCR summary, four numbered rows
-- in the order the client labels them: documents OCRed (OCR_FLAG 5), waiting for OCR (1 import,
-- 2 scan, 4 processing, 7 re-OCR), skipped (6 failure, 8 unavailable, 9 not a PDF, 10 text based,
-- 11 digitally signed) and not marked for OCR (0, 3 or none). Columns are read as Column1 to
-- Column3 (unnamed columns on SQL Server). CONDITION is not used.
SET TERM ^ ;
CREATE OR ALTER PROCEDURE REPORTS_5 (
    REPORTTYPE INTEGER,
    CONDITION  VARCHAR(8000))
RETURNS (
    "Column1" INTEGER,
    "Column2" VARCHAR(50),
    "Column3" INTEGER)
AS
BEGIN
    "Column1" = 1; "Column2" = 'OCRed';
    SELECT COUNT(*) FROM CONTAINER WHERE FILEDELETEFLAG = 'N' AND OCR_FLAG = 5 INTO :"Column3";
    SUSPEND;
    "Column1" = 2; "Column2" = 'Pending OCR';
    SELECT COUNT(*) FROM CONTAINER WHERE FILEDELETEFLAG = 'N' AND OCR_FLAG IN (1, 2, 4, 7) INTO :"Column3";
    SUSPEND;
    "Column1" = 3; "Column2" = 'Skipped';
    SELECT COUNT(*) FROM CONTAINER WHERE FILEDELETEFLAG = 'N' AND OCR_FLAG IN (6, 8, 9, 10, 11) INTO :"Column3";
    SUSPEND;
    "Column1" = 4; "Column2" = 'Not marked for OCR';
    SELECT COUNT(*) FROM CONTAINER WHERE FILEDELETEFLAG = 'N' AND COALESCE(OCR_FLAG, 0) IN (0, 3) INTO :"Column3";
    SUSPEND;
END^
SET TERM ; ^
COMMIT;
