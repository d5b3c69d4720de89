-- A user's view of a folder (FOLDERID NULL: of the vault's root): the columns shown, by PROPERTYID,
-- in ORDERID order; the PROPERTYID 'TH0000' row's ORDERID picks detail (200 or more) or thumbnails
-- at that zoom, 'SO0000' the sort.
CREATE TABLE FOLDERSETTING (
    FOLDERID   CHAR(10),
    PROPERTYID VARCHAR(20) NOT NULL,
    ORDERID    INTEGER,
    USERID     CHAR(6) NOT NULL,
    SORTORDER  VARCHAR(100)
);
CREATE INDEX FOLDERSETTING_FOLDER ON FOLDERSETTING (FOLDERID, USERID);
