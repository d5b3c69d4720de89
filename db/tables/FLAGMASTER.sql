-- Flags documents can be marked with (FLAGIMAGEID: the image of the flag).
CREATE TABLE FLAGMASTER (
    FLAGID      INTEGER NOT NULL PRIMARY KEY,
    FLGNAME     VARCHAR(100),
    FLAGIMAGEID INTEGER
);
