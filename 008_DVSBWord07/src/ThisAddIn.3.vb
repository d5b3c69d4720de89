Partial Public Class ThisAddIn

    ''' <summary>
    ''' The database the add-in's own queries use (objDB, as GetMSOfficeIntegrationSettings reads
    ''' SERVERSETTINGS): the one DVImport's Main opened for the logged-in client, opened again when
    ''' it is not open.
    ''' </summary>
    Private Sub CreateConnection()
        If objDB Is Nothing OrElse Not objDB.blnConOpen Then
            DVImport.MainModule.Main(New String(0) {})
        End If
    End Sub

    ''' <summary>
    ''' Asked when a document that was never stored closes with changes and the server overrides the
    ''' local save (MSOFFICESAVEOVERRIDE): Yes saves it into the vault, No closes it without saving,
    ''' Cancel keeps it open, Ignore saves it on this computer (offered only while the server allows
    ''' local saving: MSOFFICERMVLOCALSAVE off).
    ''' </summary>
    Private Function ShowMessageBox() As DialogResult
        Using frm As New Form With {.Text = strDVTitleClient, .FormBorderStyle = FormBorderStyle.FixedDialog, .MaximizeBox = False, .MinimizeBox = False,
                                    .StartPosition = FormStartPosition.CenterScreen, .ShowInTaskbar = False, .TopMost = True, .AutoSize = True,
                                    .AutoSizeMode = AutoSizeMode.GrowAndShrink, .Padding = New Padding(12)}
            Dim pnl As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .AutoSize = True}
            pnl.Controls.Add(New Label With {.Text = String.Format(My.Resources.msgSaveOverride, Application.ActiveDocument.Name), .AutoSize = True, .MaximumSize = New Size(420, 0)})
            Dim buttons As New FlowLayoutPanel With {.AutoSize = True}
            buttons.Controls.Add(New Button With {.Name = "btnSaveToVault", .Text = My.Resources.dvSaveToVault, .DialogResult = DialogResult.Yes, .AutoSize = True})
            If Not blnMSOfficeRmvLocalSave Then
                buttons.Controls.Add(New Button With {.Name = "btnSaveLocal", .Text = My.Resources.dvSaveLocal, .DialogResult = DialogResult.Ignore, .AutoSize = True})
            End If
            buttons.Controls.Add(New Button With {.Name = "btnDontSave", .Text = My.Resources.dvDontSave, .DialogResult = DialogResult.No, .AutoSize = True})
            Dim btnCancel As New Button With {.Name = "btnCancel", .Text = My.Resources.dvCancel, .DialogResult = DialogResult.Cancel, .AutoSize = True}
            buttons.Controls.Add(btnCancel)
            pnl.Controls.Add(buttons)
            frm.Controls.Add(pnl)
            frm.AcceptButton = CType(buttons.Controls(0), Button)
            frm.CancelButton = btnCancel
            Return frm.ShowDialog()
        End Using
    End Function
End Class
