-- The index conditions of a saved search: profile, property, value and criteria, how a row joins
-- the one before (CONDITION) and how the conditions join the other criteria (WITHABOVE).
CREATE TABLE SAVESEARCHPROFILE (
    SSNO          VARCHAR(10) NOT NULL,
    ORDERID       INTEGER,
    CONDITION     VARCHAR(5),
    PROFILEID     VARCHAR(10),
    PROPERTYID    VARCHAR(10),
    PROPERTYVALUE VARCHAR(1000),
    CRITERIA      VARCHAR(20),
    WITHABOVE     VARCHAR(5)
);
CREATE INDEX SAVESEARCHPROFILE_SSNO ON SAVESEARCHPROFILE (SSNO);
