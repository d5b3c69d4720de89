-- External users (kept apart from USERMASTER); DELFLAG '1' = in use, '0' = deleted.
CREATE TABLE EXTERNALUSER (
    USERID              CHAR(6) NOT NULL PRIMARY KEY,
    USERNAME            VARCHAR(100),
    FULLNAME            VARCHAR(200),
    PASSWARD            VARCHAR(500),
    EMAIL               VARCHAR(200),
    USERDESC            VARCHAR(500),
    OVERRIDEUSER        CHAR(6),
    DELFLAG             CHAR(1) DEFAULT '1'
);
