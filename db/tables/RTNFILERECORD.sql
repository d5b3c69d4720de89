-- Records management: the documents made records of a record series, by whom and when.
CREATE TABLE RTNFILERECORD (
    FILEID       CHAR(10) NOT NULL PRIMARY KEY,
    SERIESID     INTEGER,
    BASEDATE     TIMESTAMP,
    ASSIGNEDBY   CHAR(6),
    ASSIGNEDDATE TIMESTAMP
);
