-- The properties of a profile in SEQUENCE order: required or not, default value, unique values,
-- and (live profiles) the master properties whose values are filed.
CREATE TABLE PROFILEPROPERTIES (
    PROFILEID     VARCHAR(10) NOT NULL,
    PROPERTYID    VARCHAR(10) NOT NULL,
    REQUIREDFIELD BIT DEFAULT 0,
    DEFAULTVALUE  VARCHAR(1000),
    UNIQUEVAL     BIT DEFAULT 0,
    SEQUENCE      INTEGER,
    LIVEMASTER    BIT DEFAULT 0,
    PRIMARY KEY (PROFILEID, PROPERTYID)
);
