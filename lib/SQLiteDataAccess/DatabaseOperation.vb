''' <summary>
''' The Word add-in's local database class. The add-in declares a field of this type and calls none
''' of its members, so the class has none.
''' </summary>
Public Class DatabaseOperation
End Class
