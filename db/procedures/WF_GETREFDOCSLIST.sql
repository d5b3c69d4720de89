-- WF_GETREFDOCSLIST(INSTANCEID): the reference documents of a workflow run, the files attached at
-- its steps' actions: one row per action with files, S their IDs as a comma list (SQL Server's
-- table-valued function dbo.WF_GETREFDOCSLIST, a selectable procedure here).
SET TERM ^ ;
CREATE OR ALTER PROCEDURE WF_GETREFDOCSLIST (
    INSTANCEID INTEGER)
RETURNS (
    S VARCHAR(1000))
AS
BEGIN
    FOR SELECT A.ATTACHDOCSID FROM WFUSERACTIONS A JOIN WFINSTANCEDDETAILS D ON D.PROCESSID = A.PROCESSID
        WHERE D.INSTANCEID = :INSTANCEID AND COALESCE(A.ATTACHDOCSID, '') <> ''
        ORDER BY A.USERACTIONID
        INTO :S
    DO
        SUSPEND;
END^
SET TERM ; ^
COMMIT;
