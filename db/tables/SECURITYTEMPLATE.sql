-- The users and groups of a security template or of an item's security (SECURITYID) with their
-- rights: URIGHTS holds one Y/N per right, in the order of the client's RIGHT enum.
CREATE TABLE SECURITYTEMPLATE (
    SECURITYID CHAR(10) NOT NULL,
    USERID     CHAR(6)  NOT NULL,
    URIGHTS    VARCHAR(50),
    PRIMARY KEY (SECURITYID, USERID)
);
