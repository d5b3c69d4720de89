-- Watch folders whose files are filed into the vault: the server's (LOCAL_GLOBALWATCHFOLDER 1, or an
-- advanced import when ADVANCED is 1) and the users' own on their computers (0, USERID, COMPUTERNAME).
CREATE TABLE WATCHFOLDER (
    WFID                    VARCHAR(10) NOT NULL PRIMARY KEY,
    FOLDERNAME              VARCHAR(255),
    FOLDERPATH              VARCHAR(1000),
    INCLUDESUBFOL           BIT DEFAULT 0,
    DESCRIPTION             VARCHAR(2000),
    PROFILEID               VARCHAR(10),
    USERID                  CHAR(6),
    COMPUTERNAME            VARCHAR(100),
    LOCAL_GLOBALWATCHFOLDER BIT DEFAULT 1,
    KEEPORIGINALDATE        BIT DEFAULT 0,
    DELETEFROMSOURCE        BIT DEFAULT 0,
    ADVANCED                BIT DEFAULT 0
);
