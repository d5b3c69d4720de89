-- The profile a fresh install has: PF0001 "General", the built-in profile the server manager and
-- the client's Options refuse to delete and that DELPROFNEW gives the documents and folders of a
-- deleted profile. It has no properties. A profile a user makes counts on from it (ADDPROFILE: PF0002).
INSERT INTO PROFILE (PROFILEID, PROFILENAME, PROFILEDESC, ISLIVE, ISEXTERNAL) VALUES ('PF0001', 'General', '', 0, 0);
COMMIT;
