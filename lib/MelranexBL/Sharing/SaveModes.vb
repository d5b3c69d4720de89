''' <summary>What saving a shared space does: create, change, end it (the owner), or leave it (a
''' user it was shared with).</summary>
Public Enum SharedSpaceSaveMode
    NewMode = 0
    EditMode = 1
    DeleteMode = 2
    DestroyMode = 3
End Enum

''' <summary>What saving a public share link does.</summary>
Public Enum SharedSaveMode
    SAVE = 0
End Enum

''' <summary>What saving a file request link does.</summary>
Public Enum RequestSaveMode
    SAVE = 0
End Enum
