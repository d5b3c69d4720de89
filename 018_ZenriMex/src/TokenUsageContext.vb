Imports Microsoft.Extensions.AI

''' <summary>
''' What an AI request is made for (TokenRequestContext: the document, the user, the kind of work)
''' while it runs (TokenUsageContext.Current, kept per asynchronous flow), and the token usage
''' TokenTrackingChatClient reports for it (TokenUsageEventArgs).
''' </summary>
Public NotInheritable Class TokenUsageContext
    Private Sub New()
    End Sub

    ''' <summary>The request context of the running asynchronous flow, if one was set.</summary>
    Public Shared ReadOnly Current As New Threading.AsyncLocal(Of TokenRequestContext)
End Class

Public Class TokenRequestContext
    Public ReadOnly Property DocumentID As String
    Public ReadOnly Property UserID As String
    Public ReadOnly Property Operation As String

    Public Sub New(ByVal strDocumentId As String, ByVal strUserId As String, ByVal strOperation As String)
        DocumentID = strDocumentId
        UserID = strUserId
        Operation = strOperation
    End Sub
End Class

Public Class TokenUsageEventArgs
    Inherits EventArgs

    Public ReadOnly Property Context As TokenRequestContext
    Public ReadOnly Property Usage As UsageDetails

    Public Sub New(ByVal objContext As TokenRequestContext, ByVal objUsage As UsageDetails)
        Context = objContext
        Usage = objUsage
    End Sub
End Class
