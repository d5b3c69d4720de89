-- The Outlook filing rules of the COM add-in: one row per rule of an Outlook user (OLUSERNAME).
-- I_O: 0 for received mail, 1 for sent mail; ANDOR '0': any condition files the mail, else all
-- must hold; RULESTATUS 1 while the rule is active; DVUSERID: the vault user the rule files for.
CREATE TABLE RULEMASTER (
    RULEID     INTEGER NOT NULL PRIMARY KEY,
    RULENAME   VARCHAR(255),
    ANDOR      CHAR(1) DEFAULT '0',
    I_O        SMALLINT DEFAULT 0,
    RULESTATUS SMALLINT DEFAULT 1,
    DVUSERID   CHAR(6),
    OLUSERNAME VARCHAR(255)
);
