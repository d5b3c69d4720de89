-- WF_GETUSERIDS(IDS, WFID, PROCESSID): the users of a participant list (user ids URnnnn and group
-- ids GRnnnn, comma-separated; a group gives its members), each once, comma-separated, in the
-- order given. WFID and PROCESSID name the workflow and step it is asked for.
SET TERM ^ ;
CREATE OR ALTER FUNCTION WF_GETUSERIDS (
    IDS       VARCHAR(8000),
    WFID      INTEGER,
    PROCESSID INTEGER)
RETURNS VARCHAR(8000)
AS
DECLARE VARIABLE REST VARCHAR(8000);
DECLARE VARIABLE POS INTEGER;
DECLARE VARIABLE ID VARCHAR(20);
DECLARE VARIABLE UID CHAR(6);
DECLARE VARIABLE USERS VARCHAR(8000) = '';
BEGIN
    REST = COALESCE(IDS, '') || ',';
    WHILE (REST <> '') DO
    BEGIN
        POS = POSITION(',' IN REST);
        ID = TRIM(SUBSTRING(REST FROM 1 FOR POS - 1));
        REST = SUBSTRING(REST FROM POS + 1);
        IF (ID STARTING WITH 'GR') THEN
        BEGIN
            FOR SELECT USERID FROM USERGROUP WHERE GROUPID = :ID ORDER BY USERID INTO :UID DO
                IF (POSITION(',' || TRIM(UID) || ',' IN ',' || USERS || ',') = 0) THEN
                    USERS = IIF(USERS = '', TRIM(UID), USERS || ',' || TRIM(UID));
        END
        ELSE IF (ID <> '' AND POSITION(',' || ID || ',' IN ',' || USERS || ',') = 0) THEN
            USERS = IIF(USERS = '', ID, USERS || ',' || ID);
    END
    RETURN USERS;
END^
SET TERM ; ^
COMMIT;
