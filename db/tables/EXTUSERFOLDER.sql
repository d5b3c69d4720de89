-- The folders shared with an external user (the server manager's external user dialog): per
-- folder its rights, URIGHTS a Y or N for read, new file and new folder, in that order.
CREATE TABLE EXTUSERFOLDER (
    USERID   CHAR(6) NOT NULL,
    FOLDERID CHAR(10) NOT NULL,
    URIGHTS  CHAR(3),
    PRIMARY KEY (USERID, FOLDERID)
);
