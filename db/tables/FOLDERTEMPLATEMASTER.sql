-- Folder templates (a tree of folders with their settings, kept in FOLDERTEMPLATESTRUCTURE under
-- FTID = TEMPLATEID): name, description, whether others may change it (ALLOWEDIT 'T': only the owner and
-- administrators may), and its owner.
CREATE TABLE FOLDERTEMPLATEMASTER (
    TEMPLATEID      CHAR(10) NOT NULL PRIMARY KEY,
    TEMPLATENAME    VARCHAR(255),
    TEMPDESCRIPTION VARCHAR(2000),
    ALLOWEDIT       CHAR(1) DEFAULT 'T',
    OWNERID         CHAR(6)
);
