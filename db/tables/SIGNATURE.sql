-- The signatures and initials a user keeps for signing documents: as a picture (IMAGEFILE, the
-- composed FINALIMAGE) or a text in a font, with the time stamp shown and its format, the name,
-- designation, company, contact and e-mail shown with it, what it is used for (USEDFOR: SIGN);
-- SIGNNAME WEB_SIGNATURE / WEB_INITIALS are the ones placed on documents; DEFAULTSIGN marks the
-- user's default.
CREATE TABLE SIGNATURE (
    SIGNID           VARCHAR(10) NOT NULL PRIMARY KEY,
    USERID           CHAR(6),
    SIGNNAME         VARCHAR(255),
    IMAGE_OR_TEXT    SMALLINT DEFAULT 0,
    "TIMESTAMP"      BIT DEFAULT 0,
    TIMESTAMP_FORMAT VARCHAR(100),
    IMAGEFILE        BLOB,
    SIGN_TEXT        VARCHAR(500),
    FONT             VARCHAR(255),
    USEDFOR          VARCHAR(10) DEFAULT 'SIGN',
    DESIGNATION      VARCHAR(255),
    SIGN_VISIBLE     BIT DEFAULT 1,
    CONTACTINFO      VARCHAR(255),
    COMPANYNAME      VARCHAR(255),
    CUSTOMTEXT       VARCHAR(1000),
    NAME             VARCHAR(255),
    DEFAULTSIGN      BIT DEFAULT 0,
    EMAILID          VARCHAR(255),
    FINALIMAGE       BLOB
);
