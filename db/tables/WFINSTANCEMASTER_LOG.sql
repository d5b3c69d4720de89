-- The names a workflow run was started with, kept for history: workflow name, documents
-- (DOCNAMES "♠"-separated in the order of DOCIDS) and the initiating user's name.
CREATE TABLE WFINSTANCEMASTER_LOG (
    INSTANCEID   INTEGER NOT NULL PRIMARY KEY,
    WFNAME       VARCHAR(255),
    INITIATEDATE TIMESTAMP,
    INITIATEDBY  VARCHAR(200),
    DOCIDS       VARCHAR(1000),
    DOCNAMES     VARCHAR(2000)
);
