-- The users (UR...) and groups (GR...) a server watch folder is shown to.
CREATE TABLE WATCHFOLDERSECURITY (
    WFID   VARCHAR(10) NOT NULL,
    USERID CHAR(6) NOT NULL,
    PRIMARY KEY (WFID, USERID)
);
