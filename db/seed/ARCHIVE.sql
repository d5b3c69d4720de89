-- The archive cabinet a fresh install has: FD99999998, the fixed id the client's Archive moves
-- documents and folders into and Reinstate takes them back from (ARCHIVEDFILEFOLDER keeps where
-- each came from); the client checks that it exists and shows it among the cabinets. Owned by
-- the administrator, audited as AT00000001 (seed AUDITTEMPLATES); its security id SE00000000
-- gives the administrators' group every right (the folders' security ids count on from it).
INSERT INTO SECURITY (SECURITYID, USERID, URIGHTS) VALUES ('SE00000000', 'GR0001', 'YYYYYYYYYYYY');
INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, OWNERID, FOLDERCREATEDATE, FOLDERMODIFIEDDATE, FOLDERACCESSEDDATE, FOLDERDELETEFLAG, SECURITYID, AUDITID)
    VALUES ('FD99999998', 'Archive', 'UR0001', CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 'N', 'SE00000000', 'AT00000001');
COMMIT;
