-- Indexes whose values come from outside: the query that lists them (its first column).
CREATE TABLE EXTERNAL_PROPERTIES (
    PROPERTYID VARCHAR(10) NOT NULL PRIMARY KEY,
    QUERY      VARCHAR(4000)
);
