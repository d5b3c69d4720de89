-- Public share links of a file or folder (FFID), by TOKENID; an optional password and expiry date.
CREATE TABLE SHARELINK (
    TOKENID  CHAR(25) NOT NULL PRIMARY KEY,
    FFID     CHAR(15),
    USERID   CHAR(6),
    SETPWD   BIT      DEFAULT 0,
    PWD      VARCHAR(150),
    EXPIREDT TIMESTAMP
);
