-- The audit settings a fresh install has: AT00000000, the template the cabinet wizard offers
-- first, and AT00000001, what a cabinet, folder or file gets when nobody chose its audit settings.
-- Both audit every event (one 1 per event of the client's AuditEvent list).
INSERT INTO TEMPLATEMASTER (TEMPLATEID, TEMPNAME, TEMPDESC, TEMPTYPE, USERTEMPLATE, TEMPLOCK, OWNERID)
    VALUES ('AT00000000', 'Default', 'Every event is audited', 'AT', 0, 1, 'UR0001');
INSERT INTO AUDITTEMPLATE (AUDITTEMPID, AUDITFLG) VALUES ('AT00000000', '11111111111111111111111111111');
INSERT INTO AUDITTEMPLATE (AUDITTEMPID, AUDITFLG) VALUES ('AT00000001', '11111111111111111111111111111');
COMMIT;
