-- NAMEPATH(FID, STATE): where a file or folder is, by name: the names from its cabinet down to it
-- joined by "\" (the name part of GETPATH). NULL when there is no such item. STATE is accepted for
-- the callers ('X') and has no other use.
SET TERM ^ ;
CREATE OR ALTER FUNCTION NAMEPATH (
    FID   VARCHAR(20),
    STATE VARCHAR(5))
RETURNS VARCHAR(4000)
AS
DECLARE VARIABLE P VARCHAR(8000);
BEGIN
    SELECT PATH FROM GETPATH(:FID, :STATE) INTO :P;
    RETURN SUBSTRING(P FROM POSITION('>' IN P) + 1);
END^
SET TERM ; ^
COMMIT;
