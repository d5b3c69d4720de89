-- Workflow exports waiting for the workflow service: the documents DOCIDS (comma-separated) go to
-- the folder of EXPORTLOCATION ("folder♥d♥f": d 0 = the files and a CSV row each, other = only
-- the CSV; f "T" = one CSV per file, else all rows in FILENAME). DOCGUID names the export.
CREATE TABLE WFEXPORT (
    DOCGUID        VARCHAR(50) NOT NULL PRIMARY KEY,
    FILENAME       VARCHAR(255),
    EXPORTLOCATION VARCHAR(1000),
    DOCIDS         VARCHAR(8000),
    CREATEDDATE    TIMESTAMP DEFAULT CURRENT_TIMESTAMP
);
