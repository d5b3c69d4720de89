-- The last number given by a document ID counter: FD99999999 is the global counter every cabinet
-- with a global document ID shares; a cabinet's own FOLDERID is its local counter.
CREATE TABLE DOCIDCOUNTER (
    FOLDERID CHAR(10) NOT NULL PRIMARY KEY,
    COUNTER  INTEGER DEFAULT 0
);
