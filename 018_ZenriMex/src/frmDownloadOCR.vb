' Downloads an OCR language package and shows its progress on this form. Loading the form starts a
' worker thread running Download, which gets the package URL from the Link header of a redirect
' service's response. It passes that URL to downloadOCRLanguage, which saves the file in the
' application's OCR folder through DownloadFiles. DownloadFiles reads the response in 4096-byte
' chunks and marshals percentage updates back to the UI thread with Invoke. A shared cancel flag,
' set by the Cancel button, stops the loop between chunks, after which the partial file is deleted
' and the dialog result is Cancel.
Imports System.Net
Imports System.IO
Imports System.Threading
Imports DVCommon
Imports DevExpress.XtraEditors
Public Class frmDownloadOCR
    ''' <summary>
    ''' Set by the Cancel button on the UI thread and polled by the download loop on the worker
    ''' thread after each chunk. Load resets it before the thread starts.
    ''' </summary>
    Dim blndownloadcancel As Boolean = False
    ''' <summary>
    ''' Byte count reported by the response, used as the denominator of the progress percentage. The
    ''' running total in nread is the numerator.
    ''' </summary>
    Dim LNGSIZEOCR As Long
    Dim showPercentage As DisplayPer
    Public Delegate Sub DisplayPer(val As Long)
    Dim nread As Long
    Dim strlanguage As String


    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        Try
            blndownloadcancel = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Function Download(ByVal language As String)
        Try
            Dim webreq As HttpWebRequest
            Dim webresponce As HttpWebResponse
            Try
                webreq = WebRequest.Create("http://ocr-updates.example/redir/shared/OCR_language3.0.php?OCR_language=" & language)
                webreq.UseDefaultCredentials = True
                webreq.UserAgent = "Melranex"
                webresponce = webreq.GetResponse
            Catch ex As Exception
                Throw
            End Try
            Dim arrcross() As String
            Dim newloc As String = String.Empty
            arrcross = Split(webresponce.Headers.ToString, vbCrLf)
            For i As Integer = 0 To arrcross.Length - 1
                If Not arrcross(i) = "" Then
                    If StrComp(arrcross(i).Substring(0, 4).ToUpper(CL_En), "LINK", vbTextCompare) = 0 Then
                        newloc = arrcross(i).Substring(6)
                        newloc = newloc.Trim
                        Exit For
                    End If
                End If
            Next
            webresponce.Close()
            webreq.Abort()
            webreq = Nothing

            ' A download is attempted only when a Link URL was found. Otherwise the dialog closes
            ' as Cancel.
            If Not newloc Is String.Empty Then
                If downloadOCRLanguage(newloc, Application.StartupPath & "\OCR") Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Try
    End Function
    Public Function downloadOCRLanguage(ByVal webFile As String, ByVal srcFolder As String) As Boolean
        Try
            showPercentage = New DisplayPer(AddressOf changePercentage)
            ' The file keeps the last segment of the URL as its name, so a URL ending in eng.zip
            ' is written to OCR\eng.zip under the startup path.
            If DownloadFiles(webFile, srcFolder & "\" & Path.GetFileName(webFile)) = True Then
                If blndownloadcancel = False Then Invoke(showPercentage, 100)
                Return True
            Else
                ' A failed or cancelled download can leave a partial file, which is removed here.
                If File.Exists(srcFolder & "\" & Path.GetFileName(webFile)) = True Then
                    File.Delete(srcFolder & "\" & Path.GetFileName(webFile))
                End If
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
            Return False
        End Try
    End Function
    Public Function DownloadFiles(ByVal webFolder As String, ByVal srcFolder As String) As Boolean
        Try
            Dim webreq As HttpWebRequest
            Dim webresponce As HttpWebResponse
            Try
                webreq = WebRequest.Create(webFolder)
                webreq.UseDefaultCredentials = True
                webreq.UserAgent = "Melranex"
                webresponce = webreq.GetResponse
            Catch ex As Exception
                Return False
            End Try
            Dim fileout As New System.IO.FileStream(srcFolder, IO.FileMode.Create)
            LNGSIZEOCR = webresponce.ContentLength
            Do While (True)
                Dim outBuffer(4095) As Byte
                ' Read can return fewer than 4096 bytes. The returned amount is how many bytes to
                ' write, and zero marks the end of the stream.
                Dim amount As Long = webresponce.GetResponseStream.Read(outBuffer, 0, 4096)
                Dim PercentageProgress As Long
                nread += amount
                ' For example, 2048 of 8192 bytes read gives 25.
                PercentageProgress = (nread * 100) / LNGSIZEOCR
                ' This loop runs on the worker thread, so the label update is marshalled onto the
                ' UI thread.
                Invoke(showPercentage, PercentageProgress)
                ' Cancel is checked before writing, so the chunk just read is dropped and the
                ' method returns False.
                If blndownloadcancel = True Then
                    Exit Do
                ElseIf amount = 0 Then
                    Invoke(showPercentage, 100)
                    Exit Do
                End If
                fileout.Write(outBuffer, 0, amount)
            Loop
            webresponce.GetResponseStream.Close()
            fileout.Close()
            webreq.Abort()
            webreq = Nothing
            If blndownloadcancel = False Then
                Return True
            Else : Return False
            End If
        Catch ex As UnauthorizedAccessException
            Dim buts As DialogResult
            buts = DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(Message("A359"), vbCrLf), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
            Return False
        End Try
    End Function

    Public Sub changePercentage(ByVal Val As Short)
        Try
            LabelControl2.Text = Val & "%"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New(ByVal language As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        strlanguage = language
    End Sub
    ''' <summary>
    ''' The download runs on its own thread, so the form stays responsive and Cancel can still be
    ''' clicked.
    ''' </summary>
    Private Sub frmDownloadOCR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & "-" & My.Resources.frmDownloadOCR_text
            Dim thrdownload As New Thread(AddressOf Download)
            blndownloadcancel = False
            thrdownload.Start(strlanguage)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
