''' <summary>
''' How the workflow history lists its rows: User, every action taken one per row; Summary_User, one
''' row per workflow run with the number of actions taken in it.
''' </summary>
Public Enum ViewMode
    User = 0
    Summary_User = 1
End Enum
