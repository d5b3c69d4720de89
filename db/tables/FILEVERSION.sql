-- Versions of a file: FILEID is the file's FILEID (10 characters) followed by the version's suffix;
-- SAVEASEXTNAME the version's file name; DOCUMENT the version's content.
CREATE TABLE FILEVERSION (
    FILEID         VARCHAR(20) NOT NULL PRIMARY KEY,
    VERSION        INTEGER,
    FILESIZE       BIGINT,
    VERSIONNOTE    VARCHAR(2000),
    USERID         CHAR(6),
    FILECREATEDATE TIMESTAMP,
    INDEXFLG       CHAR(1) DEFAULT 'N',
    SAVEASEXTNAME  VARCHAR(255),
    DOCUMENT       BLOB
);
