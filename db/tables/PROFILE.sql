-- Profiles: named sets of index properties documents and folders are described with.
CREATE TABLE PROFILE (
    PROFILEID   VARCHAR(10) NOT NULL PRIMARY KEY,
    PROFILENAME VARCHAR(255),
    PROFILEDESC VARCHAR(2000),
    ISLIVE      BIT DEFAULT 0,
    ISEXTERNAL  BIT DEFAULT 0
);
