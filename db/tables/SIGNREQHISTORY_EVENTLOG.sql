-- What happened to sign requests: who (RECIPIENTEMAILID, or the user ID for the sender's own
-- actions) did what to which file, when and from where.
CREATE TABLE SIGNREQHISTORY_EVENTLOG (
    TOKENID          VARCHAR(50) NOT NULL,
    RECIPIENTEMAILID VARCHAR(200),
    FILEID           CHAR(10),
    FILENAME         VARCHAR(255),
    ACTIVITYDATE     TIMESTAMP,
    IPADRESS         VARCHAR(50),
    DEVICE           VARCHAR(200),
    ACTIVITY         VARCHAR(500)
);
CREATE INDEX SIGNREQHISTORY_EVENTLOG_TOKEN ON SIGNREQHISTORY_EVENTLOG (TOKENID);
