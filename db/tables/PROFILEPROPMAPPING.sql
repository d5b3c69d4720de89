-- What a profile's values make: a file name (FLNAME), description (FLDESC), notes (FLNOTE), the
-- base location (BASLOC: a folder id, FORMATNAME its name) and the folders under it (DYNLOC).
-- FORMAT holds property ids and tokens such as <<FILENAME>> and <<YYYY>>.
CREATE TABLE PROFILEPROPMAPPING (
    MAPID      INTEGER NOT NULL PRIMARY KEY,
    PROFILEID  VARCHAR(10) NOT NULL,
    MAPPEDTO   VARCHAR(10),
    FORMAT     VARCHAR(2000),
    LOCKED     BIT DEFAULT 0,
    FORMATNAME VARCHAR(2000)
);
CREATE INDEX PROFILEPROPMAPPING_PROFILEID ON PROFILEPROPMAPPING (PROFILEID);
