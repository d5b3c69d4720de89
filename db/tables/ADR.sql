-- The scanner's page templates (ADR) that separate a batch into documents: name, a thumbnail of
-- the template page and the template file the imaging library reads (ADRFILE).
CREATE TABLE ADR (
    ADRID        VARCHAR(20) NOT NULL PRIMARY KEY,
    ADRNAME      VARCHAR(255),
    ADRTHUMBNAIL BLOB,
    ADRFILE      BLOB
);
