Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Outlook
Imports <xmlns="http://schemas.microsoft.com/office/2009/07/customui">

''' <summary>
''' The add-in's ribbon (Ribbon XML, CreateRibbonExtensibilityObject), what Outlook 2010 shows in
''' place of the command-bar menu: in the main window Save Items and Save Attachments of the
''' selected items, in a mail that is read Save Item and Save Attachments, in a mail that is written
''' Attach from the vault. RefreshRibbon makes Outlook ask again which buttons are enabled (the
''' selection changed, a mail was opened: blnAttachent).
''' </summary>
<Runtime.InteropServices.ComVisible(True)>
Public Class RibbonManage
    Implements IRibbonExtensibility

    Private ribbon As IRibbonUI

    Public Function GetCustomUI(ByVal ribbonID As String) As String Implements IRibbonExtensibility.GetCustomUI
        Select Case ribbonID
            Case "Microsoft.Outlook.Explorer"
                Return CustomUI("TabMail", "Explorer",
                                <group>
                                    <button id="btnSaveItems" size="large" label=<%= My.Resources.Menu_SaveItems %> screentip=<%= My.Resources.Tooltip_SaveMail %> onAction="OnSaveItems" getEnabled="GetSaveItemsEnabled"/>
                                    <button id="btnSaveAttachments" size="large" label=<%= My.Resources.Menu_SaveAttachment %> screentip=<%= My.Resources.ToolTip_SaveAttachment %> onAction="OnSaveAttachments" getEnabled="GetSaveAttachmentsEnabled"/>
                                </group>)
            Case "Microsoft.Outlook.Mail.Read"
                Return CustomUI("TabReadMessage", "Read",
                                <group>
                                    <button id="btnSaveItem" size="large" label=<%= My.Resources.Menu_Save & " " & My.Resources.Item_Mail %> screentip=<%= My.Resources.Tooltip_SaveMail %> onAction="OnSaveItems"/>
                                    <button id="btnSaveMailAttachments" size="large" label=<%= My.Resources.Menu_SaveAttachment %> screentip=<%= My.Resources.ToolTip_SaveAttachment %> onAction="OnSaveAttachments" getEnabled="GetSaveAttachmentsEnabled"/>
                                </group>)
            Case "Microsoft.Outlook.Mail.Compose"
                Return CustomUI("TabNewMailMessage", "Compose",
                                <group>
                                    <button id="btnAttachFiles" size="large" label=<%= My.Resources.Menu_AttachFrom %> screentip=<%= My.Resources.ToolTip_AttachFrom %> onAction="OnAttachFiles"/>
                                </group>)
        End Select
        Return Nothing
    End Function

    ''' <summary>The ribbon XML: the group's buttons on the built-in tab of that window.</summary>
    Private Function CustomUI(ByVal strTab As String, ByVal strGroup As String, ByVal group As XElement) As String
        Dim xml As XElement = <customUI onLoad="Ribbon_Load">
                                  <ribbon>
                                      <tabs>
                                          <tab idMso=<%= strTab %>>
                                              <group id=<%= "grpMelranex" & strGroup %> label=<%= My.Resources.Menu_SaveTo %>>
                                                  <%= group.Elements() %>
                                              </group>
                                          </tab>
                                      </tabs>
                                  </ribbon>
                              </customUI>
        Return xml.ToString()
    End Function

    Public Sub Ribbon_Load(ByVal ribbonUI As IRibbonUI)
        ribbon = ribbonUI
    End Sub

    Public Sub RefreshRibbon()
        If ribbon IsNot Nothing Then ribbon.Invalidate()
    End Sub

    ''' <summary>The items the button is for: those selected in the main window, or the one open in the mail window.</summary>
    Private Function Items(ByVal control As IRibbonControl) As ArrayList
        Dim list As New ArrayList
        If TypeOf control.Context Is Inspector Then
            list.Add(CType(control.Context, Inspector).CurrentItem)
        Else
            For i As Integer = 1 To Globals.ThisAddIn.Application.ActiveExplorer.Selection.Count
                list.Add(Globals.ThisAddIn.Application.ActiveExplorer.Selection(i))
            Next
        End If
        Return list
    End Function

    Public Sub OnSaveItems(ByVal control As IRibbonControl)
        Globals.ThisAddIn.SaveItemsToMelranex(Items(control))
    End Sub

    Public Sub OnSaveAttachments(ByVal control As IRibbonControl)
        Globals.ThisAddIn.SaveAttachmentToMelranex(Items(control))
    End Sub

    Public Sub OnAttachFiles(ByVal control As IRibbonControl)
        Globals.ThisAddIn.AttchFileFromMelranex()
    End Sub

    Public Function GetSaveItemsEnabled(ByVal control As IRibbonControl) As Boolean
        Return Globals.ThisAddIn.Application.ActiveExplorer.Selection.Count > 0
    End Function

    ''' <summary>In a mail window: the mail has attachments (blnAttachent); in the main window: a selected mail has.</summary>
    Public Function GetSaveAttachmentsEnabled(ByVal control As IRibbonControl) As Boolean
        If TypeOf control.Context Is Inspector Then Return blnAttachent
        For Each item As Object In Items(control)
            If TypeOf item Is MailItem AndAlso CType(item, MailItem).Attachments.Count > 0 Then Return True
        Next
        Return False
    End Function
End Class
