''' <summary>
''' Distinguishes the two kinds of shell item: files and folders.
''' </summary>
Public Enum ItemType
    File
    Folder
End Enum
