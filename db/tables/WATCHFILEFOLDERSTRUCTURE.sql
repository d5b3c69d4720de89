-- The files and folders found in a watch folder (FFID 'WD...' a folder, FOLDERHEADER its parent),
-- by name and path, waiting to be filed.
CREATE TABLE WATCHFILEFOLDERSTRUCTURE (
    FFID         VARCHAR(10) NOT NULL PRIMARY KEY,
    WFID         VARCHAR(10),
    FFNAME       VARCHAR(255),
    PHYSICALPATH VARCHAR(1000),
    FOLDERHEADER VARCHAR(10)
);
