-- File templates new documents are made from. ALLOWEDIT 'T': only the owner and administrators
-- may change it; VISIBILITY 1: offered to every user.
CREATE TABLE FILETEMPLATEMASTER (
    TEMPLATEID      CHAR(10) NOT NULL PRIMARY KEY,
    TEMPLATENAME    VARCHAR(255),
    TEMPDESCRIPTION VARCHAR(2000),
    ALLOWEDIT       CHAR(1) DEFAULT 'F',
    VISIBILITY      BIT     DEFAULT 1,
    OWNERID         CHAR(6)
);
