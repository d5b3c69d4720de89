-- A folder's ownership override: the user who owns what is put into the folder.
CREATE TABLE FOLDEROWNERSHIP (
    FOLDERID  CHAR(10) NOT NULL PRIMARY KEY,
    OWNERID   CHAR(6),
    CHANGEDBY CHAR(6),
    CHANGEDON TIMESTAMP
);
