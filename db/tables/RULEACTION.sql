-- What a filing rule does with a matching mail: MENABLE '1' files the mail into the vault folder
-- whose id path is MAILPATH, AENABLE '1' files its attachments into ATTPATH.
CREATE TABLE RULEACTION (
    RULEID   INTEGER NOT NULL,
    MAILPATH VARCHAR(1000) DEFAULT '',
    ATTPATH  VARCHAR(1000) DEFAULT '',
    MENABLE  CHAR(1) DEFAULT '0',
    AENABLE  CHAR(1) DEFAULT '0'
);
CREATE INDEX RULEACTION_RULEID ON RULEACTION (RULEID);
