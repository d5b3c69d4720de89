-- The icons users give cabinets and folders (ICONTYPE 'D') or files ('F'): the picture's bytes.
CREATE TABLE ICONMASTER (
    ICONID   INTEGER NOT NULL PRIMARY KEY,
    ICON     BLOB,
    ICONTYPE CHAR(1)
);
