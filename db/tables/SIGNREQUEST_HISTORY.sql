-- Requests to sign documents, by token. STATUS '0' not started, '1' in process, '2' completed,
-- '3' cancelled; REQPSWD/PASSWORD and EXPIRY/EXPIRYDATE guard the signing page.
CREATE TABLE SIGNREQUEST_HISTORY (
    TOKENID     VARCHAR(50) NOT NULL PRIMARY KEY,
    USERID      CHAR(6),
    USERNAME    VARCHAR(200),
    CREATEDDATE TIMESTAMP,
    STATUS      VARCHAR(2) DEFAULT '0',
    REQPSWD     BIT DEFAULT 0,
    PASSWORD    VARCHAR(150),
    EXPIRY      BIT DEFAULT 0,
    EXPIRYDATE  TIMESTAMP
);
