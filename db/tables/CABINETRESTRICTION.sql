-- A cabinet whose folders are made only from a folder template (TEMPLATEID), with the icon they get.
CREATE TABLE CABINETRESTRICTION (
    FOLDERID   CHAR(10) NOT NULL PRIMARY KEY,
    TEMPLATEID CHAR(10) NOT NULL,
    ICONID     INTEGER
);
