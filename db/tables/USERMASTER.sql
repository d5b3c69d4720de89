-- Users. USERID UR0001 is the administrator; DELFLAG '1' = in use, '0' = deleted; bit columns are of the domain BIT.
CREATE TABLE USERMASTER (
    USERID              CHAR(6) NOT NULL PRIMARY KEY,
    USERNAME            VARCHAR(100),
    FULLNAME            VARCHAR(200),
    PASSWARD            VARCHAR(500),
    EMAIL               VARCHAR(200),
    DELFLAG             CHAR(1) DEFAULT '1',
    ACTIVE              BIT      DEFAULT 1,
    LOGIN               BIT      DEFAULT 0,
    AUTHENTICATION      VARCHAR(50),
    COMPUTERNAME        VARCHAR(100),
    APPRIGHT            VARCHAR(500),
    GENERALEMAILALERT   BIT      DEFAULT 0,
    GENERALNOTIFICATION BIT      DEFAULT 0,
    READONLYUSER        BIT      DEFAULT 0,
    TASKEMAILALERT      VARCHAR(10),
    TWOFACODE           VARCHAR(100),
    USERSETTING_XML     BLOB SUB_TYPE TEXT,
    USERTYPE            SMALLINT DEFAULT 0,
    USERDESC            VARCHAR(500),
    ALLOWWEBACCESS      BIT      DEFAULT 0,
    OVERRIDEUSER        CHAR(6)
);
