-- The audit trail of documents deleted for good: the file's name and where it was (FILEPATH), who did
-- what (EVENT, as AUDITEVENT's event numbers) and when.
CREATE TABLE PERMANENTDELTRAIL (
    FILEID    CHAR(10),
    FILENAME  VARCHAR(255),
    FILEPATH  VARCHAR(4000),
    USERID    CHAR(6),
    EVENT     INTEGER,
    EVENTTIME TIMESTAMP DEFAULT CURRENT_TIMESTAMP
);
