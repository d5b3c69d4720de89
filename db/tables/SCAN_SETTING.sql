-- Named scanner settings (the scanner window's simple and batch scans): mode, quality, paper and file
-- format (the texts the scanner's lists show), feeder, skip-blank-page threshold (-1 off), deskew,
-- duplex, threshold/brightness/contrast (-1 off), progress indicator, negate, OCR, how batches are
-- split into documents (FILE_SEPTR -1 off, 0 blank page, 1 page count, 2 barcode, 3 ADR template;
-- OPTION its value) and the automatic file name (DEF_FILE_NAME "prefix<text<suffix<dateformat",
-- -1 off; FILE_NAME_COUNTER the next number).
CREATE TABLE SCAN_SETTING (
    SCAN_SETTING_ID     VARCHAR(10) NOT NULL PRIMARY KEY,
    SCANSETTINGNAME     VARCHAR(100),
    SCANMODE            VARCHAR(100),
    QUALITY             VARCHAR(100),
    PAPERSIZE           VARCHAR(100),
    FILEFORMAT          VARCHAR(100),
    FEEDER              VARCHAR(5),
    SKIPBLANKPAGETHRESH VARCHAR(10),
    AUTODESKEW          VARCHAR(5),
    DUPLEXSCANNING      VARCHAR(5),
    THRESHOLD           VARCHAR(10),
    BRIGHTNESS          VARCHAR(10),
    CONTRAST            VARCHAR(10),
    AUTOROTATE          VARCHAR(5),
    PROG_INDICATOR      VARCHAR(5),
    REMOVEBORDER        VARCHAR(5),
    REMOVEWHITEBORDER   VARCHAR(5),
    NEGATE              VARCHAR(5),
    OCR                 VARCHAR(5),
    FILE_SEPTR          INTEGER DEFAULT -1,
    "OPTION"            VARCHAR(1000),
    DEF_FILE_NAME       VARCHAR(500),
    FILE_NAME_COUNTER   INTEGER
);
