-- The index conditions of a custom report's search, in SEQ order: how the condition joins the one
-- before (CONDITION AND / OR), the profile and index ("-99" any), the criterion and the value.
CREATE TABLE REPORTPROFILESEARCH (
    REPORTID      VARCHAR(10) NOT NULL,
    SEQ           INTEGER NOT NULL,
    CONDITION     VARCHAR(10),
    PROFILEID     VARCHAR(10),
    PROPERTYID    VARCHAR(10),
    CRITERIA      VARCHAR(20),
    PROPERTYVALUE VARCHAR(4000),
    DATATYPE      VARCHAR(20),
    PRIMARY KEY (REPORTID, SEQ)
);
