-- The document id format a cabinet numbers its documents with (DOCID) and the number it starts from.
CREATE TABLE FOLDERDOCID (
    FOLDERID  CHAR(10) NOT NULL PRIMARY KEY,
    DOCID     VARCHAR(500),
    STARTFROM VARCHAR(50)
);
