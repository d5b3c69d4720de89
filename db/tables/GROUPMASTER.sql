-- Groups. GROUPID GR0001 is the administrators' group. GROUPRIGHT: one Y/N per folder right;
-- GROUPAPPRIGHT: one Y/N per application right the members get.
CREATE TABLE GROUPMASTER (
    GROUPID       CHAR(6) NOT NULL PRIMARY KEY,
    GROUPNAME     VARCHAR(100),
    GROUPAPPRIGHT VARCHAR(500),
    GROUPDESC     VARCHAR(500),
    GROUPRIGHT    VARCHAR(100),
    READONLYGROUP BIT      DEFAULT 0
);
