-- The custom fields records (files and folders under retention) carry, in SEQUENCE order.
CREATE TABLE CUSTOMFIELDS (
    CFID     VARCHAR(10) NOT NULL PRIMARY KEY,
    CFNAME   VARCHAR(255),
    DATATYPE VARCHAR(20),
    SEQUENCE INTEGER
);
