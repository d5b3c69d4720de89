-- The categories custom reports are filed under (the report wizard's first page).
CREATE TABLE REPORTCATEGORY (
    CATEGORYID   VARCHAR(10) NOT NULL PRIMARY KEY,
    CATEGORYNAME VARCHAR(255),
    OWNERID      CHAR(6)
);
