-- Records management: a user's rights in it, a Y or N per right by position (1: make records).
CREATE TABLE RTNUSERRIGHTS (
    USERID CHAR(6) NOT NULL PRIMARY KEY,
    RIGHTS VARCHAR(20)
);
