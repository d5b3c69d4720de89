-- The icons users give cabinets (ICONTYPE 'D') or folders ('F'): the picture's bytes.
CREATE TABLE ICONMASTER (
    ICONID   INTEGER NOT NULL PRIMARY KEY,
    ICON     BLOB,
    ICONTYPE CHAR(1)
);
