-- Workflow definitions. AVAILABLEPROFILES: comma-separated profile IDs the workflow can be started on;
-- PROFILETRIGGER: the profile that starts it by itself; TRANSINDEXIDS: index properties it sets.
CREATE TABLE WFMASTER (
    WFID              INTEGER NOT NULL PRIMARY KEY,
    WFNAME            VARCHAR(255),
    WFDESC            VARCHAR(2000),
    AVAILABLEPROFILES VARCHAR(1000),
    PROFILETRIGGER    VARCHAR(10),
    TRANSINDEXIDS     VARCHAR(1000),
    MANAGERS          VARCHAR(1000)
);
