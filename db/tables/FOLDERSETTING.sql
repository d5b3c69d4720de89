-- The columns shown for a folder (FOLDERID), per user (USERID): the property or document column
-- (PROPERTYID; 'DC....' document columns, 'TH0000' thumbnail, 'SO0000' sort), its place and sort.
-- FOLDERID 'FD99999999' holds the columns of search results.
CREATE TABLE FOLDERSETTING (
    FOLDERID   CHAR(10),
    USERID     CHAR(6),
    PROPERTYID VARCHAR(10),
    SORTORDER  VARCHAR(10),
    ORDERID    INTEGER,
    COL_WIDTH  INTEGER
);
CREATE INDEX FOLDERSETTING_FOLDER ON FOLDERSETTING (FOLDERID, USERID);
