' Wraps another chat client and forwards every call to it, adding usage reporting only to
' non-streaming responses. GetResponseAsync reads the current token usage context, or builds an
' "Inference" context when there is none, then awaits the inner client. When the reply carries
' usage, it stores it in LastUsage and raises OnUsageUpdated with that context. Streaming calls
' pass straight through, so they never touch LastUsage or the event.
Imports System.Threading
Imports System.Threading.Tasks
Imports DVCommon
Imports Microsoft.Extensions.AI
Public Class TokenTrackingChatClient : Implements IChatClient
    Private ReadOnly _inner As IChatClient

    Public Property LastUsage As UsageDetails

    Public Event OnUsageUpdated As EventHandler(Of TokenUsageEventArgs)

    Public Sub New(inner As IChatClient)
        _inner = inner
    End Sub

    Public Function GetService(serviceType As Type, Optional key As Object = Nothing) As Object Implements IChatClient.GetService
        Return _inner.GetService(serviceType, key)
    End Function

    Public Sub Dispose() Implements IChatClient.Dispose
        ' Disposing the wrapper also disposes the wrapped client.
        DirectCast(_inner, IDisposable).Dispose()
    End Sub

    Public Function GetStreamingResponseAsync(messages As IEnumerable(Of ChatMessage), Optional options As ChatOptions = Nothing, Optional cancellationToken As CancellationToken = Nothing) As IAsyncEnumerable(Of ChatResponseUpdate) Implements IChatClient.GetStreamingResponseAsync
        Return _inner.GetStreamingResponseAsync(messages, options, cancellationToken)
    End Function

    Public Async Function GetResponseAsync(messages As IEnumerable(Of ChatMessage), Optional options As ChatOptions = Nothing, Optional cancellationToken As CancellationToken = Nothing) As Task(Of ChatResponse) Implements IChatClient.GetResponseAsync
        ' The context is read before the await, so it reflects the caller's state at the moment of
        ' the request.
        Dim context = TokenUsageContext.Current.Value

        If context Is Nothing Then
            context = New TokenRequestContext(Nothing, Nothing, "Inference")
        End If

        Dim response = Await _inner.GetResponseAsync(messages, options, cancellationToken)

        ' A reply without usage leaves LastUsage at its earlier value and raises no event.
        If response.Usage IsNot Nothing Then
            LastUsage = response.Usage

            RaiseEvent OnUsageUpdated(Me, New TokenUsageEventArgs(context, response.Usage))
        End If

        Return response
    End Function
End Class
