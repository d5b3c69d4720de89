-- What a fresh install creates: the administrator UR0001 in the administrators' group GR0001.
-- The password is stored as EncryptString (the suite's shared key) gives it; here it is Admin@2026.
INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, PASSWARD, DELFLAG, ACTIVE, LOGIN, AUTHENTICATION, READONLYUSER, USERTYPE)
    VALUES ('UR0001', 'admin', 'Administrator', 'HHyGOGx9nfmVeJ7gXmENTg==', '1', 1, 0, 'MELRANEX', 0, 0);
INSERT INTO GROUPMASTER (GROUPID, GROUPNAME, READONLYGROUP) VALUES ('GR0001', 'Administrators', 0);
INSERT INTO USERGROUP (USERID, GROUPID) VALUES ('UR0001', 'GR0001');
-- Its search options (Search Options > Columns..., the SAVESEARCH row keyed by the user's ID): the name
-- and the text in files, any word, the whole vault, files and folders.
INSERT INTO SAVESEARCH (SSNO, CONDFLG, SFNAME, SDESC, SCONT, SVERSION, SNOTE, SPATH, SPROFILE, SFOLDERFILE, SOWNER, SRCH_IN_CURNT_FOLDER, ARCHIVED)
    VALUES ('UR0001', 0, 'Y', 'N', 'Y', 'N', 'N', 'Melranex', '0', 0, 'UR0001', 0, 0);
COMMIT;
