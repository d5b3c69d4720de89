-- A user's workflow alert options: which events alert him, by e-mail and/or notification, how
-- often (FREQUENCYTYPE 0 immediately, else on a schedule of FREQUENCYDAY/FREQUENCYTIME), the
-- reminder before a step falls due, and the user his steps are delegated to between two dates.
CREATE TABLE WFUSEROPTIONS (
    USERID                  CHAR(6) NOT NULL PRIMARY KEY,
    NEWTASKTOME             BIT DEFAULT 1,
    TASKOVERDUETOME         BIT DEFAULT 1,
    WFASSIGNEDTOMECANCELLED BIT DEFAULT 1,
    WFINITIATEDCOMPLETED    BIT DEFAULT 1,
    WFINITIATEDALLEVENTS    BIT DEFAULT 0,
    WFMANAGECOMPLETED       BIT DEFAULT 0,
    WFMANAGEALLEVENTS       BIT DEFAULT 0,
    USEEMAILALERT           BIT DEFAULT 1,
    USENOTIFICATION         BIT DEFAULT 1,
    FREQUENCYTYPE           SMALLINT DEFAULT 0,
    FREQUENCYDAY            SMALLINT DEFAULT 0,
    FREQUENCYTIME           VARCHAR(8),
    DUEDATE                 TIMESTAMP,
    ENABLEREMINDER          BIT DEFAULT 0,
    REMINDBEFORE            INTEGER DEFAULT 1,
    REMINDERTIME            VARCHAR(8),
    DELEGATEDTO             CHAR(6),
    DLGFROMDATE             TIMESTAMP,
    DLGTODATE               TIMESTAMP
);
