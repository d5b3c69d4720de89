-- Participants of a step with several participants still to get their reminder before the step
-- falls due (EMAILSENT 1 once mailed); the rows go when all are mailed.
CREATE TABLE WFUSER_DUEREMINDER (
    PROCESSID INTEGER NOT NULL,
    USERID    CHAR(6) NOT NULL,
    EMAILSENT BIT DEFAULT 0,
    PRIMARY KEY (PROCESSID, USERID)
);
