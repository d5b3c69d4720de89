Imports Microsoft.Office.Core
Imports MelranexBL.MelranexUserSettings
Imports <xmlns="http://schemas.microsoft.com/office/2009/07/customui">

''' <summary>
''' The add-in's ribbon (Ribbon XML, CreateRibbonExtensibilityObject): a group on Word's Home tab
''' with the vault's commands (Save, Check In, Undo Check Out, Save as New, Check Out, View) and the
''' task pane's switches (the pane, and which of profile, notes and description it shows); Save and
''' Save as New also in the File menu. Whether a button is enabled or a switch on is the add-in's
''' state (ModMain's Isbtn..._enabled and Isckb..._checked), read again on InvalidateRibbon.
''' </summary>
<Runtime.InteropServices.ComVisible(True)>
Public Class RibbonDV
    Implements IRibbonExtensibility

    Private ribbon As IRibbonUI

    Public Function GetCustomUI(ByVal ribbonID As String) As String Implements IRibbonExtensibility.GetCustomUI
        If ribbonID <> "Microsoft.Word.Document" Then Return Nothing
        Dim xml As XElement = <customUI onLoad="Ribbon_Load">
                                  <ribbon>
                                      <tabs>
                                          <tab idMso="TabHome">
                                              <group id="grpMelranex" label=<%= My.Resources.dvTaskPane %>>
                                                  <button id="btnSave" size="large" label=<%= My.Resources.rbSave %> onAction="OnAction" getEnabled="GetEnabled"/>
                                                  <button id="btnCheckin" size="large" label=<%= My.Resources.rbCheckin %> onAction="OnAction" getEnabled="GetEnabled"/>
                                                  <button id="btnUndoCheckout" size="large" label=<%= My.Resources.rbUndoCheckout %> onAction="OnAction" getEnabled="GetEnabled"/>
                                                  <button id="btnSaveasNew" size="large" label=<%= My.Resources.rbSaveasNew %> onAction="OnAction" getEnabled="GetEnabled"/>
                                                  <button id="btnCheckout" size="large" label=<%= My.Resources.rbCheckout %> onAction="OnAction" getEnabled="GetEnabled"/>
                                                  <button id="btnView" size="large" label=<%= My.Resources.rbView %> onAction="OnAction" getEnabled="GetEnabled"/>
                                                  <toggleButton id="btnPanel" size="large" label=<%= My.Resources.rbPanel %> onAction="OnToggle" getEnabled="GetEnabled" getPressed="GetPressed"/>
                                                  <checkBox id="ckbProfile" label=<%= My.Resources.rbProfile %> onAction="OnToggle" getEnabled="GetEnabled" getPressed="GetPressed"/>
                                                  <checkBox id="ckbNotes" label=<%= My.Resources.rbNotes %> onAction="OnToggle" getEnabled="GetEnabled" getPressed="GetPressed"/>
                                                  <checkBox id="ckbDesc" label=<%= My.Resources.rbDesc %> onAction="OnToggle" getEnabled="GetEnabled" getPressed="GetPressed"/>
                                              </group>
                                          </tab>
                                      </tabs>
                                  </ribbon>
                                  <backstage>
                                      <button id="btnDVSave" insertAfterMso="FileSaveAs" label=<%= My.Resources.rbSave %> onAction="OnAction" getEnabled="GetEnabled"/>
                                      <button id="btnDVSaveAs" insertAfterMso="FileSaveAs" label=<%= My.Resources.rbSaveasNew %> onAction="OnAction" getEnabled="GetEnabled"/>
                                  </backstage>
                              </customUI>
        Return xml.ToString()
    End Function

    Public Sub Ribbon_Load(ByVal ribbonUI As IRibbonUI)
        ribbon = ribbonUI
    End Sub

    ''' <summary>Makes Word ask the buttons' state again (before the ribbon is shown there is nothing to ask).</summary>
    Public Sub InvalidateRibbon()
        If ribbon IsNot Nothing Then ribbon.Invalidate()
    End Sub

    Public Function GetEnabled(ByVal control As IRibbonControl) As Boolean
        Select Case control.Id
            Case "btnSave" : Return IsbtnSave_enabled
            Case "btnCheckin" : Return IsbtnCheckin_enabled
            Case "btnUndoCheckout" : Return IsbtnUndoCheckout_enabled
            Case "btnSaveasNew" : Return IsbtnSaveasNew_enabled
            Case "btnCheckout" : Return IsbtnCheckout_enabled
            Case "btnView" : Return IsbtnView_enabled
            Case "btnDVSave" : Return IsbtnDVSave_Enabled
            Case "btnDVSaveAs" : Return IsbtnDVSaveAs_Enabled
            Case Else : Return IsbtnPanel_enabled
        End Select
    End Function

    Public Function GetPressed(ByVal control As IRibbonControl) As Boolean
        Select Case control.Id
            Case "ckbProfile" : Return IsckbProfile_checked
            Case "ckbNotes" : Return IsckbNotes_checked
            Case "ckbDesc" : Return IsckbDesc_checked
            Case Else : Return IsckbAll_checked
        End Select
    End Function

    Public Sub OnAction(ByVal control As IRibbonControl)
        Select Case control.Id
            Case "btnSave", "btnDVSave" : Globals.ThisAddIn.SavetoMelranex("SV")
            Case "btnCheckin" : Globals.ThisAddIn.CheckInFile()
            Case "btnUndoCheckout" : Globals.ThisAddIn.UndoCheckoutFile()
            Case "btnSaveasNew", "btnDVSaveAs" : Globals.ThisAddIn.SaveasNewFile()
            Case "btnCheckout" : Globals.ThisAddIn.CheckOutToEdit()
            Case "btnView" : Globals.ThisAddIn.ViewFile()
        End Select
        InvalidateRibbon()
    End Sub

    ''' <summary>
    ''' The pane's switch shows or hides the pane (ChkUsertileshownsetting); the check boxes choose
    ''' what it shows (fields 0 to 2 of Usertileshownsetting: profile, notes, description). The pane
    ''' is laid out again from the settings (SetRightPanel).
    ''' </summary>
    Public Sub OnToggle(ByVal control As IRibbonControl, ByVal pressed As Boolean)
        Try
            If control.Id = "btnPanel" Then
                objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.ChkUsertileshownsetting, If(pressed, "1", "0"))
            Else
                Dim arrValue() As String = CStr(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.Usertileshownsetting, "1,1,1,1,0,0,300")).Split(","c)
                arrValue(Array.IndexOf(New String() {"ckbProfile", "ckbNotes", "ckbDesc"}, control.Id)) = If(pressed, "1", "0")
                objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.Usertileshownsetting, String.Join(",", arrValue))
            End If
            Globals.ThisAddIn.SetRightPanel()
            InvalidateRibbon()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
