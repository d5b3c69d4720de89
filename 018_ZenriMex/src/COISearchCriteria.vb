''' <summary>
''' The conflict-of-interest search options a user last ran (frmCOISearch), kept as JSON in the
''' user setting COICriteria.
''' </summary>
Public Class COISearchCriteria
    Public Property SearchFor As String = ""
    Public Property Match As Integer
    Public Property WordOrder As Integer
    Public Property OrderWithin As Integer
    ''' <summary>Document content, file name, description and notes ticks, joined by ♠.</summary>
    Public Property SearchFields As String = ""
    Public Property IncludeSearch As Boolean
End Class
