Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' (For the FormsAMTests_B_ tests: as tests/WFEmailService.Tests/SmtpListener.vb.) A small SMTP server on the loopback address (a free port) that takes every mail and keeps its
''' recipients and text, so a test can read back what the service sent.
''' </summary>
Friend Class FormsAMTests_B_SmtpListener
    Implements IDisposable

    Public Class Mail
        Public Recipients As New List(Of String)
        Public Text As String
    End Class

    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)
    Public ReadOnly Mails As New Concurrent.ConcurrentQueue(Of Mail)

    Public Sub New()
        listener.Start()
        Dim accept As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        accept.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Private Sub Serve()
        Try
            Do
                Using client = listener.AcceptTcpClient(), stream = client.GetStream(),
                      reader As New StreamReader(stream), writer As New StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
                    Dim mail As New Mail
                    writer.WriteLine("220 localhost")
                    Do
                        Dim line = reader.ReadLine()
                        If line Is Nothing Then Exit Do
                        Dim verb = line.Split(" "c)(0).ToUpperInvariant()
                        If verb = "EHLO" OrElse verb = "HELO" Then
                            writer.WriteLine("250 localhost")
                        ElseIf verb = "RCPT" Then
                            mail.Recipients.Add(line.Substring(line.IndexOf("<"c) + 1).TrimEnd(">"c))
                            writer.WriteLine("250 OK")
                        ElseIf verb = "DATA" Then
                            writer.WriteLine("354 End with .")
                            Dim text As New Text.StringBuilder
                            Do
                                line = reader.ReadLine()
                                If line Is Nothing OrElse line = "." Then Exit Do
                                text.AppendLine(If(line.StartsWith(".."), line.Substring(1), line))
                            Loop
                            mail.Text = text.ToString()
                            Mails.Enqueue(mail)
                            mail = New Mail
                            writer.WriteLine("250 OK")
                        ElseIf verb = "QUIT" Then
                            writer.WriteLine("221 Bye")
                            Exit Do
                        Else
                            writer.WriteLine("250 OK")
                        End If
                    Loop
                End Using
            Loop
        Catch ex As Exception
            ' Stopped.
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Stop()
    End Sub
End Class
