-- The audit trail: what a user did (EVENTID, the numbers of the client's AuditEvent enum) to a
-- file or folder, when, with what remark, and whether it was allowed (ACCESS 0) or denied (1).
-- EVENT is EVENTID under the name the server manager's audit viewer reads.
CREATE TABLE AUDITEVENT (
    FILEID    CHAR(10) NOT NULL,
    USERID    CHAR(6),
    EVENTID   INTEGER,
    EVENTTIME TIMESTAMP DEFAULT CURRENT_TIMESTAMP,
    FLG       SMALLINT,
    REMARKS   VARCHAR(2000),
    ACCESS    SMALLINT,
    EVENT     COMPUTED BY (EVENTID)
);
CREATE INDEX AUDITEVENT_FILEID ON AUDITEVENT (FILEID);
