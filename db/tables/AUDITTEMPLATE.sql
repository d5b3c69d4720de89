-- The audited events of an audit template: AUDITFLG has one 0/1 per event, character i for event i + 1.
CREATE TABLE AUDITTEMPLATE (
    AUDITTEMPID CHAR(10) NOT NULL PRIMARY KEY,
    AUDITFLG    VARCHAR(50)
);
