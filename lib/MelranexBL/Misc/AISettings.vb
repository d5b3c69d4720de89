''' <summary>The AI capture settings of document profiles (AICAPTURESETTINGS).</summary>
Public Class AICaptureSettings
    Implements IDisposable

    ''' <summary>
    ''' True only when the AI tool's stored timestamp (server setting AITIMESTAMP) exists and is not
    ''' later than this machine's clock, i.e. the clock has not been set back since the tool was
    ''' last used. Anything else, a missing or unreadable value included, is False.
    ''' </summary>
    Public Function CheckAITimeStamp() As Boolean
        Dim stored As String = Convert.ToString(BLData.Scalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME=@TAGNAME", "@TAGNAME", "AITIMESTAMP"))
        Dim stamp As Date
        If Not Date.TryParse(stored, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, stamp) Then Return False
        Return stamp <= Date.Now
    End Function

    ''' <summary>The AI capture settings of a profile; no rows when AI capture is off for it.</summary>
    Public Function GetAICaptureSettings(ByVal ProfileID As String) As DataSet
        Dim ds As New DataSet
        ds.Tables.Add(BLData.Table("SELECT * FROM AICAPTURESETTINGS WHERE PROFILEID=@PROFILEID", "@PROFILEID", ProfileID))
        Return ds
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Namespace AIModelSettings
    ''' <summary>The AI service the client talks to; the client only holds a reference to it.</summary>
    Public Class AIAPIDetails
    End Class
End Namespace
