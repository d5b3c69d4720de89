-- GETALL_4(INTID 4, FID, UID): GETALL's kind 4 (the main window's Audit Trail tab): what was done
-- to the document or folder, newest first: when, by whom, the event (the names of the client's
-- AuditEvent list), the remark, and whether it was allowed or denied.
SET TERM ^ ;
CREATE OR ALTER PROCEDURE GETALL_4 (
    INTID INTEGER,
    FID   VARCHAR(4000),
    UID   CHAR(6))
RETURNS (
    EVENTTIME TIMESTAMP,
    USERNAME  VARCHAR(100),
    EVENT     VARCHAR(30),
    REMARKS   VARCHAR(2000),
    ACCESS    VARCHAR(10))
AS
DECLARE VARIABLE ID VARCHAR(4000);
DECLARE VARIABLE EV INTEGER;
DECLARE VARIABLE ACC SMALLINT;
BEGIN
    ID = TRIM(FID);
    WHILE (POSITION('\' IN ID) > 0) DO ID = SUBSTRING(ID FROM POSITION('\' IN ID) + 1);
    ID = SUBSTRING(ID FROM 1 FOR 10);
    FOR SELECT A.EVENTTIME, U.USERNAME, A.EVENTID, A.REMARKS, A.ACCESS
        FROM AUDITEVENT A LEFT JOIN USERMASTER U ON U.USERID = A.USERID
        WHERE A.FILEID = :ID ORDER BY A.EVENTTIME DESC
        INTO :EVENTTIME, :USERNAME, :EV, :REMARKS, :ACC
    DO
    BEGIN
        EVENT = DECODE(EV, 1, 'Subsetting', 2, 'Viewed', 3, 'Import', 4, 'Copy', 5, 'Routed', 6, 'Renamed', 7, 'Move',
                       8, 'CheckedIn', 9, 'CheckedOut', 10, 'VersionChanged', 11, 'ChangeAudit', 12, 'ProfileChanged',
                       13, 'ChangedSecurity', 14, 'ChangedOwner', 15, 'Delete', 16, 'Restore', 17, 'PermanentDeleted',
                       18, 'Export', 19, 'Scan', 20, 'Overwrite', 21, 'PrintPreview', 22, 'DocumentNoteChanged',
                       23, 'UndoCheckout', 24, 'Share', 25, 'AssignFlag', 26, 'WFInitiate', 27, 'WFComplete', 28, 'WFCancel',
                       29, 'SharedSpace', 30, 'PrintEvent', 31, 'ExportAs', EV);
        ACCESS = IIF(COALESCE(ACC, 0) = 0, 'Allowed', 'Denied');
        SUSPEND;
    END
END^
SET TERM ; ^
COMMIT;
