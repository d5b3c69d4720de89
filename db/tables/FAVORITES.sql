-- A user's favorites: file/folder IDs, tree module codes (MW, WORKFLOW ...) or paths, with the name shown.
CREATE TABLE FAVORITES (
    USERID    CHAR(6) NOT NULL,
    FFID      VARCHAR(1000) NOT NULL,
    FFNAME    VARCHAR(255),
    ADDEDDATE TIMESTAMP
);
CREATE INDEX FAVORITES_USERID ON FAVORITES (USERID);
