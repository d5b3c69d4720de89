-- WF_REMOVETRANSINDEX(INDEXID): an index field was deleted: the workflows and their step transitions
-- no longer set it (it leaves their comma-separated TRANSINDEXIDS lists).
SET TERM ^ ;
CREATE OR ALTER PROCEDURE WF_REMOVETRANSINDEX (
    INDEXID VARCHAR(10))
AS
BEGIN
    UPDATE WFMASTER SET TRANSINDEXIDS = TRIM(BOTH ',' FROM REPLACE(',' || TRANSINDEXIDS || ',', ',' || :INDEXID || ',', ','))
        WHERE TRANSINDEXIDS LIKE '%' || :INDEXID || '%';
    UPDATE WFSTEPTRANSITIONS SET TRANSINDEXIDS = TRIM(BOTH ',' FROM REPLACE(',' || TRANSINDEXIDS || ',', ',' || :INDEXID || ',', ','))
        WHERE TRANSINDEXIDS LIKE '%' || :INDEXID || '%';
END^
SET TERM ; ^
COMMIT;
