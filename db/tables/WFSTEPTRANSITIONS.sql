-- The ways out of a step. MOVESTOSTEP: the next step ('' or NULL ends the workflow);
-- TRANSOCCURSWHEN: 0 when every participant has acted, 1 on the first action, 2 before document
-- check-in, 3 on moving to the next step.
CREATE TABLE WFSTEPTRANSITIONS (
    TRANSID                 VARCHAR(20) NOT NULL PRIMARY KEY,
    STEPID                  VARCHAR(20),
    ACTIONNAME              VARCHAR(255),
    MOVESTOSTEP             VARCHAR(20),
    ORDERNO                 INTEGER DEFAULT 0,
    TRANSOCCURSWHEN         SMALLINT DEFAULT 0,
    DIGITALLYSIGN           BIT DEFAULT 0,
    REQPASSWORD             BIT DEFAULT 0,
    PREVENTATTACHDOC        BIT DEFAULT 0,
    ASSIGNTOPREVPARTICIPANT BIT DEFAULT 0,
    SIGNATUREVISIBILITY     BIT DEFAULT 0,
    SIGNATURELOCATION       SMALLINT DEFAULT 0,
    TRANSINDEXIDS           VARCHAR(1000)
);
CREATE INDEX WFSTEPTRANSITIONS_STEPID ON WFSTEPTRANSITIONS (STEPID);
