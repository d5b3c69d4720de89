Imports System.Xml

Namespace MelranexUserSettings
    ''' <summary>
    ''' A user's personal settings. Each setting is a tag code (<see cref="UserProperty"/>) with a
    ''' value, kept together as one XML document in USERMASTER.USERSETTING_XML. A user without one
    ''' starts from the defaults in SETTING.USERSETTING_XML (row SR_NO=1), the same copy the server
    ''' manager's Reset writes back.
    ''' </summary>
    Public Class UserSettings
        Implements IDisposable

        ''' <summary>Where the settings object is used; the business layer is the only place.</summary>
        Public Enum UseAt
            BL = 0
        End Enum

        ''' <summary>How a docked panel was left: shown, hidden or auto-hidden.</summary>
        Public Enum PanelShowHide
            Visible = 0
            Hide = 1
            AutoHide = 2
            Hidden = 1
            VisibleAuto = 3
        End Enum

        ''' <summary>What filing an Outlook e-mail keeps (drop folder and task pane wording).</summary>
        Public Enum OutlookDefaultEmailSaveModeList
            Always_Reference = 0
            Always_Import = 1
            Ask = 2
            SaveEmailAndAttachment = 0
            SaveAttachmentOnly = 1
            AskEverytime = 2
            EmailMsgOnly = 0
            EmailAttachOnly = 1
            EmailAttach_Msg = 2
        End Enum

        ''' <summary>Where checked-out files go.</summary>
        Public Enum FileCheckoutMode
            CheckoutToServerLocation = 1
        End Enum

        ''' <summary>The layout of the viewer's right-hand panels, stored as one setting.</summary>
        Public Class PanelWindowCollection
            Public Property ViewerRightPanelVisibility As PanelShowHide
            Public Property ShowProfile As String = "True"
            Public Property ShowDocumentNotes As String = "True"
            Public Property ShowDescription As String = "True"
        End Class

        ''' <summary>The tag codes. Several names that mean one setting share a code.</summary>
        Public Enum UserProperty
            TempDirectory = 14
            TempFolderPath = 14
            TempLocationClient = 14
            Temp_folder_path = 14
            Tempfolder = 14
            TemporaryPath = 14
            tmppath = 14
            PROFILENAME = 120
            SYS_FAV_ITEMS = 301
            CHECKOUTPATH = 200
            UP_DefaultCheckOutdir = 200
            AllowSendToEditor = 201
            AutomaticallyCreateVersionNotes = 202
            COICriteria = 203
            COMMENTS_PANEL = 204
            CUSTOM_PROPERTY_53 = 205
            Certficatenode = 206
            CheckoutOpenFile = 207
            CheckoutOpenSubFolder = 208
            ChkUsertileshownsetting = 209
            ClientModuleWorkingDirectory = 210
            DATETIMEONCLIENTPC = 211
            DefDwnldPath = 212
            DefLocationForImg = 213
            DefaultEmailProgramOutlook = 214
            DeleteSelect = 215
            DigitalSignatureWindowSize = 216
            DocsviewerVisibilty = 217
            DownloadPath = 218
            EMAILUSING = 219
            EmailClient = 220
            EnableSpellCheck = 221
            FileCheckoutMode = 222
            FileCurrDirectory = 223
            FilePath = 224
            FileTemplate_WH = 225
            FoldersGrpFilter = 226
            ImagingMode = 227
            IncludeSubFoldersCheckin = 228
            IsAllowImagesPDFViewer = 229
            IsAllowPDFViewer = 230
            KeepCheckoutSelect = 231
            KeepDocumentOpenInPDFViewer = 276
            LastProperty = 233
            LocalPath = 234
            Lockpdffilessaved = 235
            Lockpdfonupload = 236
            NEWPDFWINDOW = 237
            NewVersionSelect = 238
            OpenWhileCheckout = 239
            OutlookDefaultEmailSaveMode = 240
            PanelView = 241
            PdfViewerPagesLayout = 242
            PdfViewerZoomMode = 243
            Ppto = 244
            PreviewWindowSize = 245
            ProfilePropertyValueDisplayType = 246
            Profilelocation = 247
            REFRESH_DOCVIEWER = 248
            RecentlyUsedTool = 276
            ResultGridRowEven = 250
            ResultGridRowOdd = 251
            RowEvenAppearance = 252
            RowOddAppearance = 253
            SaveSignaturePanelVisibility = 254
            SaveThumbnailPanelVisibility = 255
            SearchPanel = 256
            SearchSelectedProfile = 257
            ShowCheckoutPopup = 258
            ShowNotes = 259
            ShowPDFusingDVviewer = 260
            ShowPDFusingPDFTron = 261
            SkinName = 262
            SortOrder_WF = 263
            SplitterPosition = 264
            TASKSUSERS = 265
            UPNotifyCheckedOut = 266
            UP_DefaultAutosavedir = 267
            UP_USEIMPORTWIZARD = 268
            USERDEFAULT = 269
            USERDEFOPTOPENFILEAFTERCHECKOUT = 270
            USERDEFOPTSHOWCHECKOUTDIA = 271
            Unstructured_Translation_Destination_Language = 272
            UserDefault_WorkflowAll_WorkflowId = 273
            UserPDFEditorLayoutMode = 274
            Usertileshownsetting = 275
            VIEWER_PANEL = 276
            VaultPath = 277
            ViewerLayoutMode = 278
            ViewerPreviewAppSize = 279
            ZoomMode = 280
            lockpdfonFileOpen = 281
            melranexFolder = 282
            searchtxtoptions = 283
            tpoutlookdefaultemailsavemode = 284
        End Enum

        Private ReadOnly strUserID As String
        Private xmlSettings As XmlDocument

        Public Sub New(ByVal UserID As String, ByVal UsedAt As UseAt)
            strUserID = UserID
            xmlSettings = Load(UserID)
        End Sub

        ''' <summary>The value of a tag code for the loaded user, or DefaultValue when it has none. The
        ''' code is a <see cref="UserProperty"/>, a number or a numeric string ("13").</summary>
        Public Function GetTagCodeValue(ByVal TagCode As Object, Optional ByVal DefaultValue As Object = Nothing) As Object
            Return ReadTag(xmlSettings, CodeOf(TagCode), DefaultValue)
        End Function

        ''' <summary>The value of a tag code for the given user.</summary>
        Public Function GetTagCodeValue(ByVal UserID As String, ByVal TagCode As UserProperty, Optional ByVal DefaultValue As Object = Nothing) As Object
            Return ReadTag(DocumentOf(UserID), TagCode, DefaultValue)
        End Function

        ''' <summary>Stores a tag code's value for the loaded user.</summary>
        Public Sub SetTagCodeValue(ByVal TagCode As Object, ByVal Value As Object)
            SetTagCodeValue(strUserID, CodeOf(TagCode), Value)
        End Sub

        ''' <summary>Stores a tag code's value for the given user.</summary>
        Public Sub SetTagCodeValue(ByVal UserID As String, ByVal TagCode As UserProperty, ByVal Value As Object)
            Dim doc As XmlDocument = DocumentOf(UserID)
            WriteTag(doc, TagCode, Value)
            BLData.Execute("UPDATE USERMASTER SET USERSETTING_XML=@XML WHERE USERID=@USERID", "@XML", doc.OuterXml, "@USERID", UserID)
        End Sub

        Private Shared Function CodeOf(ByVal TagCode As Object) As UserProperty
            Return CType(Convert.ToInt32(TagCode), UserProperty)
        End Function

        Private Function DocumentOf(ByVal UserID As String) As XmlDocument
            If String.Equals(UserID, strUserID, StringComparison.OrdinalIgnoreCase) Then Return xmlSettings
            Return Load(UserID)
        End Function

        Private Shared Function Load(ByVal UserID As String) As XmlDocument
            Dim strXml As String = CStr(BLData.Scalar("SELECT USERSETTING_XML FROM USERMASTER WHERE USERID=@USERID", "@USERID", UserID))
            If String.IsNullOrEmpty(strXml) Then
                strXml = CStr(BLData.Scalar("SELECT USERSETTING_XML FROM SETTING WHERE SR_NO=@SR_NO", "@SR_NO", 1))
            End If
            Dim doc As New XmlDocument
            If String.IsNullOrEmpty(strXml) Then
                doc.AppendChild(doc.CreateElement("USERSETTINGS"))
            Else
                doc.LoadXml(strXml)
            End If
            Return doc
        End Function

        Private Shared Function FindTag(ByVal doc As XmlDocument, ByVal TagCode As UserProperty) As XmlElement
            Return CType(doc.DocumentElement.SelectSingleNode("TAG[@CODE='" & CInt(TagCode) & "']"), XmlElement)
        End Function

        Private Shared Function ReadTag(ByVal doc As XmlDocument, ByVal TagCode As UserProperty, ByVal DefaultValue As Object) As Object
            Dim tag As XmlElement = FindTag(doc, TagCode)
            If tag Is Nothing Then Return DefaultValue
            Select Case tag.GetAttribute("TYPE")
                Case "TABLE"
                    ' A table of names to flags, e.g. which left panel nodes are shown.
                    Dim ht As New Hashtable
                    For Each item As XmlElement In tag.SelectNodes("ITEM")
                        Dim b As Boolean
                        If Boolean.TryParse(item.InnerText, b) Then ht(item.GetAttribute("KEY")) = b Else ht(item.GetAttribute("KEY")) = item.InnerText
                    Next
                    Return ht
                Case Else
                    Return tag.InnerText
            End Select
        End Function

        Private Shared Sub WriteTag(ByVal doc As XmlDocument, ByVal TagCode As UserProperty, ByVal Value As Object)
            Dim tag As XmlElement = FindTag(doc, TagCode)
            If tag Is Nothing Then
                tag = doc.CreateElement("TAG")
                doc.DocumentElement.AppendChild(tag)
            End If
            tag.RemoveAll()
            tag.SetAttribute("CODE", CInt(TagCode).ToString())
            If TypeOf Value Is IDictionary Then
                tag.SetAttribute("TYPE", "TABLE")
                For Each de As DictionaryEntry In CType(Value, IDictionary)
                    Dim item As XmlElement = doc.CreateElement("ITEM")
                    item.SetAttribute("KEY", Convert.ToString(de.Key))
                    item.InnerText = Convert.ToString(de.Value)
                    tag.AppendChild(item)
                Next
            ElseIf TypeOf Value Is PanelWindowCollection Then
                Dim p As PanelWindowCollection = CType(Value, PanelWindowCollection)
                ' the text the viewer reads back: dock mode, then profile, notes and description shown
                tag.InnerText = String.Join(",", CInt(p.ViewerRightPanelVisibility), p.ShowProfile, p.ShowDocumentNotes, p.ShowDescription)
            ElseIf TypeOf Value Is [Enum] Then
                tag.InnerText = Convert.ToInt32(Value).ToString()
            Else
                tag.InnerText = Convert.ToString(Value)
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            xmlSettings = Nothing
        End Sub
    End Class
End Namespace
