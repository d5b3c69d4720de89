-- Named templates of profiles (TEMPTYPE 'PF'), security (SE) and audit settings (AT). USERTEMPLATE 1
-- marks the ones listed in the template manager; TEMPLOCK 1 lets only the owner and administrators change it.
CREATE TABLE TEMPLATEMASTER (
    TEMPLATEID   CHAR(10) NOT NULL PRIMARY KEY,
    TEMPNAME     VARCHAR(255),
    TEMPDESC     VARCHAR(2000),
    TEMPTYPE     CHAR(2),
    USERTEMPLATE BIT      DEFAULT 0,
    TEMPLOCK     BIT      DEFAULT 0,
    OWNERID      CHAR(6)
);
