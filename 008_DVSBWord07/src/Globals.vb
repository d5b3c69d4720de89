''' <summary>
''' What VSTO generates for an add-in project: the add-in and its factory,
''' reachable from every class of the add-in (its ribbon is Ribbon XML: CreateRibbonExtensibilityObject).
''' </summary>
Friend NotInheritable Class Globals
    Private Shared _ThisAddIn As ThisAddIn
    Private Shared _factory As Global.Microsoft.Office.Tools.Word.ApplicationFactory

    Private Sub New()
    End Sub

    Friend Shared Property ThisAddIn() As ThisAddIn
        Get
            Return _ThisAddIn
        End Get
        Set(ByVal value As ThisAddIn)
            If (_ThisAddIn Is Nothing) Then
                _ThisAddIn = value
            Else
                Throw New System.NotSupportedException()
            End If
        End Set
    End Property

    Friend Shared Property Factory() As Global.Microsoft.Office.Tools.Word.ApplicationFactory
        Get
            Return _factory
        End Get
        Set(ByVal value As Global.Microsoft.Office.Tools.Word.ApplicationFactory)
            If (_factory Is Nothing) Then
                _factory = value
            Else
                Throw New System.NotSupportedException()
            End If
        End Set
    End Property

End Class
