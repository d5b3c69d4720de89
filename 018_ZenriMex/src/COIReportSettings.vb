''' <summary>
''' The conflict-of-interest report settings (frmCOISettings), kept as JSON in the server setting
''' COIRPTSETTINGS: the organisation, its logo (Base64), the grouping index and two optional
''' index columns.
''' </summary>
Public Class COIReportSettings
    Public Property OrgName As String = ""
    Public Property GroupID As String = ""
    Public Property GroupName As String = ""
    Public Property OptField1 As String = ""
    Public Property OptField2 As String = ""
    Public Property OptField1Name As String = ""
    Public Property OptField2Name As String = ""
    Public Property IncludePath As Boolean
    Public Property Logo As String = ""
End Class
