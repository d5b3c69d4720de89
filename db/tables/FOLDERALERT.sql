-- The e-mail alert of a cabinet or folder: its name, the address alerts go to, the events that
-- send one (ALERTVALUE: one 0/1 per event, as AUDITTEMPLATE.AUDITFLG) and when they are sent
-- (FREQTYPE Immediately/Daily/Weekly/Monthly, FREQDAY, FREQTIME).
CREATE TABLE FOLDERALERT (
    FOLDERID   CHAR(10) NOT NULL PRIMARY KEY,
    ALERTNAME  VARCHAR(250),
    USEREMAIL  VARCHAR(1000),
    ALERTVALUE VARCHAR(50),
    FREQTYPE   VARCHAR(20),
    FREQDAY    VARCHAR(10),
    FREQTIME   VARCHAR(10),
    INHERIT    BIT DEFAULT 0
);
