-- Index properties documents are profiled with. PROPERTYFLAG 3 marks a dynamic property whose
-- value DYNAMIC_TAGS makes; MASKID the input mask; LOCKED a value that cannot be changed.
CREATE TABLE PROPERTIES (
    PROPERTYID   VARCHAR(10) NOT NULL PRIMARY KEY,
    PROPERTYNAME VARCHAR(255),
    PROPERTYDESC VARCHAR(2000),
    DATATYPE     VARCHAR(20),
    INHERITED    BIT DEFAULT 0,
    PROPERTYFLAG SMALLINT DEFAULT 0,
    DYNAMIC_TAGS VARCHAR(1000),
    MASKID       VARCHAR(10),
    LOCKED       BIT DEFAULT 0
);
