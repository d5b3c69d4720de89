-- The scanner setting a fresh install has (the scanner window starts from the first setting).
INSERT INTO SCAN_SETTING (SCAN_SETTING_ID, SCANSETTINGNAME, SCANMODE, QUALITY, PAPERSIZE, FILEFORMAT, FEEDER, SKIPBLANKPAGETHRESH, AUTODESKEW,
    DUPLEXSCANNING, THRESHOLD, BRIGHTNESS, CONTRAST, AUTOROTATE, PROG_INDICATOR, REMOVEBORDER, REMOVEWHITEBORDER, NEGATE, OCR, FILE_SEPTR,
    "OPTION", DEF_FILE_NAME, FILE_NAME_COUNTER)
    VALUES ('SC0001', 'Default', 'Black and White', 'Normal (150 dpi)', 'Paper Size A4', 'PDF File (*.pdf)', '1', '-1', '0', '0', '-1', '-1', '-1', '0', '1', '0', '0',
    '0', '0', -1, NULL, '0', 1);
COMMIT;
