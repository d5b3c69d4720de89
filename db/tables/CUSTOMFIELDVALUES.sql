-- The value a record (a file's or folder's ITEMID) has for a custom field.
CREATE TABLE CUSTOMFIELDVALUES (
    ITEMID  CHAR(10) NOT NULL,
    CFID    VARCHAR(10) NOT NULL,
    CFVALUE VARCHAR(1000),
    PRIMARY KEY (ITEMID, CFID)
);
