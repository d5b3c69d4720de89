-- The user settings a new user starts from (SETTING.USERSETTING_XML, row 1; the server manager's
-- Reset copies them to a user): tag 301, the left panel nodes shown and listed among favorites;
-- tag 276, the PDF viewer's side panels (docked, with profile, notes and description shown);
-- tag 200, the check-out folder: the default the check-in writes for a user without one, named
-- after the client's title (strDVTitleClient);
-- tag 224, the user's file folder (FilePath): the documents the client converts go to a folder under it named
-- after the product;
-- tag 283, the fields the quick search looks in (Search Options: the name and the text in files);
-- tag 203, the conflict check's options (all words in any order, searched in the documents'
-- contents, file names, descriptions and notes);
-- tag 112, Options > Others > Document Links: open the location (first T) and the document (second T).
UPDATE SETTING SET USERSETTING_XML = '<USERSETTINGS><TAG CODE="301" TYPE="TABLE"><ITEM KEY="My Workspace">True</ITEM><ITEM KEY="Workflow">True</ITEM><ITEM KEY="Documents">True</ITEM><ITEM KEY="Shared Space">True</ITEM></TAG><TAG CODE="276">0,True,True,True</TAG><TAG CODE="200">%Userprofile%\Documents\ZenriMex Checkout Folder\</TAG><TAG CODE="224">%Userprofile%\Documents\</TAG><TAG CODE="283">chkName=True,chkTextInFiles=True,chkDesc=False,chkDocNotes=False,chkVerNote=False,chkIndex=False,chkDocId=False</TAG><TAG CODE="112">TT</TAG><TAG CODE="203">{"IncludeSearch":false,"Match":0,"OrderWithin":5,"SearchFields":"True♠True♠True♠True","SearchFor":"","WordOrder":2}</TAG></USERSETTINGS>'
    WHERE SR_NO = 1;
COMMIT;
