-- Logins to the web portal that are still open: the portal adds a row when a user logs in (from
-- which address and computer, and how: LOGINFROM) and removes it when he logs out.
CREATE TABLE WEBUSERLOGIN (
    USERID       CHAR(6) NOT NULL,
    IPADDRESS    VARCHAR(50),
    LOGINTIME    TIMESTAMP,
    COMPUTERNAME VARCHAR(100),
    LOGINFROM    VARCHAR(50)
);
