-- The profiles a folder offers for what is filed into it; DEFAULTPROFILE marks the one chosen first.
CREATE TABLE FOLDERPROFILE (
    FOLDERID       CHAR(10) NOT NULL,
    PROFILEID      VARCHAR(10) NOT NULL,
    DEFAULTPROFILE BIT DEFAULT 0,
    PRIMARY KEY (FOLDERID, PROFILEID)
);
