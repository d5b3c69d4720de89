-- Relations between documents or folders (the Relations tab): FFID is related to RELATEDFFID, set by USERID.
CREATE TABLE FILERELATION (
    FFID        CHAR(10) NOT NULL,
    RELATEDFFID CHAR(10) NOT NULL,
    USERID      CHAR(6),
    CREATEDDATE TIMESTAMP,
    PRIMARY KEY (FFID, RELATEDFFID)
);
