-- The workflow mail templates the workflow service fills in (GETKEYTAG). WFEMLTP_WFADMIN, the
-- notices to a step's notify list: {0} message, {1} documents, {2} their folder, {3}/{4} the
-- colour of the due date, {5} due date, {6} link, {7} workflow id, {8} comments of the last
-- action, {9} assigned on, {10} assigned to, {11} instructions, {12} previous step, {13} action.
-- WFEMLTP_DUE, the mails to a step's participants: the same without the message ({0} documents
-- ... {12} action).
INSERT INTO SERVERSETTINGS (TAGNAME, TAGVAL) VALUES ('WFEMLTP_WFADMIN',
'<html><body style="font-family: Calibri; color: black"><p>{0}</p><table cellspacing="0" cellpadding="3" border="0">'
|| '<tr><td>Documents</td><td><a href="{6}">{1}</a></td></tr><tr><td>Location</td><td>{2}</td></tr>'
|| '<tr><td style="color: {3}">Due</td><td style="color: {4}">{5}</td></tr><tr><td>Workflow</td><td>{7}</td></tr>'
|| '<tr><td>Assigned on</td><td>{9}</td></tr><tr><td>Assigned to</td><td>{10}</td></tr><tr><td>Instructions</td><td>{11}</td></tr>'
|| '<tr><td>Previous step</td><td>{12}</td></tr><tr><td>Action</td><td>{13}</td></tr><tr><td>Comments</td><td>{8}</td></tr>'
|| '</table></body></html>');
INSERT INTO SERVERSETTINGS (TAGNAME, TAGVAL) VALUES ('WFEMLTP_DUE',
'<html><body style="font-family: Calibri; color: black"><p>A workflow task is waiting for you.</p><table cellspacing="0" cellpadding="3" border="0">'
|| '<tr><td>Documents</td><td><a href="{5}">{0}</a></td></tr><tr><td>Location</td><td>{1}</td></tr>'
|| '<tr><td style="color: {2}">Due</td><td style="color: {3}">{4}</td></tr><tr><td>Workflow</td><td>{6}</td></tr>'
|| '<tr><td>Assigned on</td><td>{8}</td></tr><tr><td>Assigned to</td><td>{9}</td></tr><tr><td>Instructions</td><td>{10}</td></tr>'
|| '<tr><td>Previous step</td><td>{11}</td></tr><tr><td>Action</td><td>{12}</td></tr><tr><td>Comments</td><td>{7}</td></tr>'
|| '</table></body></html>');
COMMIT;
