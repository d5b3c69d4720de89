-- What a fresh install creates: the administrator UR0001 in the administrators' group GR0001.
-- The password is stored as EncryptString (the suite's shared key) gives it; here it is Admin@2026.
INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, PASSWARD, DELFLAG, ACTIVE, LOGIN, AUTHENTICATION, READONLYUSER, USERTYPE)
    VALUES ('UR0001', 'admin', 'Administrator', 'HHyGOGx9nfmVeJ7gXmENTg==', '1', 1, 0, 'MELRANEX', 0, 0);
INSERT INTO GROUPMASTER (GROUPID, GROUPNAME, READONLYGROUP) VALUES ('GR0001', 'Administrators', 0);
INSERT INTO USERGROUP (USERID, GROUPID) VALUES ('UR0001', 'GR0001');
COMMIT;
