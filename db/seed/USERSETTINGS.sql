-- The user settings a new user starts from (SETTING.USERSETTING_XML, row 1; the server manager's
-- Reset copies them to a user): tag 301, the left panel nodes shown and listed among favorites.
UPDATE SETTING SET USERSETTING_XML = '<USERSETTINGS><TAG CODE="301" TYPE="TABLE"><ITEM KEY="My Workspace">True</ITEM><ITEM KEY="Workflow">True</ITEM><ITEM KEY="Documents">True</ITEM><ITEM KEY="Shared Space">True</ITEM></TAG></USERSETTINGS>'
    WHERE SR_NO = 1;
COMMIT;
