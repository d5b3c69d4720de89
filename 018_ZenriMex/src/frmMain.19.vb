' Turns a DevExpress LayoutView into a grid of thumbnail cards. Each card holds a picture field
' above a row with a previous-page field, a page-number field and a next-page field. Card and
' field sizes are worked out from trackvalue, so calling setlayoutview_Columns again after that
' value changes resizes every card. When j is 0 or the selected tab is tagged "<Search>", the view
' is rebuilt in full: template, appearance, hidden columns, picture editors and field order.
' Otherwise only sizing and field constraints are refreshed. All changes run between BeginUpdate
' and EndUpdate, and a failure is logged after the update is ended.
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports MelraNexApp
Imports DevExpress.Utils
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.Drawing
Imports DevExpress.XtraEditors.Controls
Imports System.Reflection
Imports dvSiteURL
Imports dvEForms
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraRichEdit
Imports DvSitePackage
Imports DevExpress.XtraEditors.TextEdit
Imports DevExpress.XtraNavBar
Imports System.Data.OleDb
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports System.ServiceProcess
Imports DVCommon
Imports dvUserDefaults
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraCharts
Imports SasvaultMobileFunctions
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Repository Pointer"
    ''' <summary>
    ''' Declared WithEvents so the form can handle events of the fields. Each call rebinds them to
    ''' the NEXT and PREV layout fields of the view it was given, so they always refer to the view
    ''' configured last.
    ''' </summary>
    Dim WithEvents fieldNext As LayoutViewField, fieldprev As LayoutViewField
    ''' <summary>
    ''' Picture editors bound to the THUMBNAIL and PREV columns during a full rebuild. They must
    ''' exist before that path runs, because their properties are set with no Nothing check.
    ''' </summary>
    Dim WithEvents picphoto As RepositoryItemPictureEdit, picPrev As RepositoryItemPictureEdit

#End Region

#Region "Thumbnails Layout"
    ''' <summary>
    ''' lvexplorerMain is never reassigned, so ByRef has no effect on the caller's variable. With
    ''' the default j of 0, the full rebuild always runs, whatever tab is selected.
    ''' </summary>
    Public Sub setlayoutview_Columns(ByRef lvexplorerMain As LayoutView, Optional ByVal j As Integer = 0)
        ' Records whether BeginUpdate has run without a matching EndUpdate, so the Catch closes
        ' the update exactly once.
        Dim blnUpdating As Boolean = False
        Try
            ' Returns before the wait cursor is shown, so no cursor restore is needed on this
            ' path.
            If lvexplorerMain Is Nothing Then Return
            ' Height in pixels of the navigation row under the picture. It is subtracted from the
            ' card height so that the picture and the row together fill the card exactly.
            Dim halfheight As Integer = 18
            MainModule.WaitCursor()
            ' The Double products are narrowed to Integer by rounding. For example, a trackvalue
            ' of 100 gives halfwidth 170 and halfheightfull 220.
            Dim halfwidth As Integer = 1.7 * trackvalue
            Dim halfheightfull As Integer = 2.2 * trackvalue
            lvexplorerMain.BeginUpdate()
            blnUpdating = True
            ' Or evaluates both operands, so SelectedTabPage is read even when j is 0. If no tab
            ' page is selected, the exception goes to the Catch.
            If tcmain.SelectedTabPage.Tag = "<Search>" Or j = 0 Then
                ' A new template replaces any earlier layout of the cards. This is why the field
                ' moves near the end are repeated on every rebuild.
                Dim template As New LayoutViewCard

                ' Card captions are drawn below the card content, so the name text sits under the
                ' thumbnail.
                template.TextLocation = Locations.Bottom
                template.ExpandButtonLocation = GroupElementLocation.AfterText
                template.Name = "layoutViewTemplateCard"

                template.OptionsItemText.TextToControlDistance = 5
                template.TextLocation = Locations.Bottom
                ' Turning off the default look and feel lets the transparent and black appearance
                ' values below take effect instead of skin colours.
                With lvexplorerMain.GridControl
                    .LookAndFeel.UseDefaultLookAndFeel = False
                    .LookAndFeel.UseWindowsXPTheme = False
                End With
                With lvexplorerMain
                    .ActiveFilterEnabled = False
                    .TemplateCard = template
                    .Appearance.Card.BackColor = Color.Transparent
                    .Appearance.Card.ForeColor = Color.Black
                    .Appearance.Card.Options.UseBackColor = True
                    .Appearance.Card.Options.UseForeColor = True
                    .Appearance.CardCaption.BackColor = Color.Transparent
                    .Appearance.CardCaption.ForeColor = Color.Black
                    .Appearance.CardCaption.TextOptions.HAlignment = HorzAlignment.Center
                    .Appearance.CardCaption.TextOptions.Trimming = Trimming.EllipsisCharacter
                    .Appearance.CardCaption.TextOptions.HotkeyPrefix = HKeyPrefix.None
                    .Appearance.CardCaption.Options.UseBackColor = True
                    .Appearance.CardCaption.Options.UseForeColor = True
                    .Appearance.CardCaption.Options.UseTextOptions = True
                    .Appearance.CardCaption.TextOptions.VAlignment = VertAlignment.Bottom
                    .Appearance.FieldCaption.ForeColor = Color.White
                    .Appearance.FieldCaption.Options.UseForeColor = True
                    .Appearance.FocusedCardCaption.BackColor = Color.Transparent
                    .Appearance.FocusedCardCaption.ForeColor = Color.Black
                    .Appearance.FocusedCardCaption.Options.UseBackColor = True
                    .Appearance.FocusedCardCaption.Options.UseForeColor = True
                    .Appearance.HideSelectionCardCaption.BackColor = Color.Transparent
                    .Appearance.HideSelectionCardCaption.ForeColor = Color.Black
                    .Appearance.HideSelectionCardCaption.Options.UseBackColor = True
                    .Appearance.HideSelectionCardCaption.Options.UseForeColor = True
                    .Appearance.SelectedCardCaption.BackColor = Color.Transparent
                    .Appearance.SelectedCardCaption.ForeColor = Color.Black
                    .Appearance.SelectedCardCaption.Options.UseBackColor = True
                    .Appearance.SelectedCardCaption.Options.UseForeColor = True
                    .Appearance.ViewCaption.ForeColor = Color.Black
                    .Appearance.ViewCaption.Options.UseForeColor = True
                    ' Cards are read-only and cannot be sorted by the user, so clicking a card
                    ' never opens an editor over the thumbnail.
                    .OptionsBehavior.Editable = False
                    .OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
                    .OptionsCustomization.AllowSort = False
                    .OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Vertical
                    .OptionsView.AllowHotTrackFields = False
                    ' Partial cards are allowed to show at the edge, and the wrap threshold for
                    ' them is set from the card width further down.
                    .OptionsView.CardArrangeRule = LayoutCardArrangeRule.AllowPartialCards
                    .OptionsView.ShowCardBorderIfCaptionHidden = False
                    .OptionsView.ShowCardExpandButton = False
                    .OptionsView.ShowCardFieldBorders = True
                    .OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
                    .OptionsView.ShowHeaderPanel = False
                    .OptionsView.ShowCardFieldBorders = False
                    .OptionsView.CardsAlignment = DevExpress.XtraGrid.Views.Layout.CardsAlignment.Near
                    .OptionsView.ContentAlignment = ContentAlignment.TopLeft
                    ' MultiRow mode lays the cards out in wrapped rows that scroll vertically,
                    ' like a thumbnail explorer.
                    .OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
                    .ShowButtonMode = ShowButtonModeEnum.Default
                    .SynchronizeClones = False
                    .OptionsView.ShowCardCaption = True
                    .CardHorzInterval = 10
                    .CardVertInterval = 10
                End With
            End If
            ' These settings repeat some template values so they also apply when the full rebuild
            ' is skipped.
            lvexplorerMain.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Vertical
            lvexplorerMain.OptionsView.CardsAlignment = CardsAlignment.Near
            lvexplorerMain.OptionsView.ContentAlignment = ContentAlignment.TopLeft
            lvexplorerMain.PaintStyleName = "UltraFlat"
            lvexplorerMain.BorderStyle = BorderStyles.NoBorder
            lvexplorerMain.ShowButtonMode = ShowButtonModeEnum.Default
            lvexplorerMain.OptionsItemText.TextToControlDistance = 5
            lvexplorerMain.CardHorzInterval = 10
            lvexplorerMain.CardVertInterval = 10
            ' The minimum card size follows trackvalue. With trackvalue 100, cards are at least
            ' 170 by 220, and the wrap threshold on the next line becomes 175.
            lvexplorerMain.CardMinSize = New Size(halfwidth, halfheightfull)
            lvexplorerMain.OptionsView.PartialCardWrapThreshold = lvexplorerMain.CardMinSize.Width + 5
            ' blnthumbnail turns off the default look and feel again, even on calls that skipped
            ' the template block.
            If blnthumbnail = True Then
                With lvexplorerMain.GridControl
                    .LookAndFeel.UseDefaultLookAndFeel = False
                    .LookAndFeel.UseWindowsXPTheme = False
                End With

            End If
            ' THUMBNAIL, NEXT, PREV and PAGENO must all exist as columns. A missing name returns
            ' Nothing, LayoutViewField then throws, and the Catch skips the rest.
            fieldPhoto = lvexplorerMain.Columns("THUMBNAIL").LayoutViewField
            fieldNext = lvexplorerMain.Columns("NEXT").LayoutViewField
            fieldprev = lvexplorerMain.Columns("PREV").LayoutViewField
            fieldpageno = lvexplorerMain.Columns("PAGENO").LayoutViewField
            ' The picture field is fixed to the card width and to the card height minus the
            ' navigation row. With trackvalue 100 this is 170 by 202.
            With fieldPhoto
                .TextVisible = False
                .Column.AppearanceCell.BackColor = Color.Transparent
                ' Custom constraints make MinSize and MaxSize binding, so the layout cannot
                ' stretch or shrink the field.
                .SizeConstraintsType = SizeConstraintsType.Custom
                .Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
                .Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
                .MinSize = New Size(halfwidth, halfheightfull - halfheight)
                .MaxSize = New Size(halfwidth, halfheightfull - halfheight)
                .AllowHotTrack = True
                .EditorPreferredWidth = halfwidth
            End With
            ' The next-page field is fixed at 10 by 18. Its spacing of -2 on the right and 3 on
            ' top pulls it against the card edge and leaves a small gap below the picture.
            With fieldNext
                .TextVisible = False
                .Column.AppearanceCell.BackColor = Color.White
                .SizeConstraintsType = SizeConstraintsType.Custom
                .Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
                .Spacing = New DevExpress.XtraLayout.Utils.Padding(0, -2, 3, 0)
                .MinSize = New Size(10, halfheight)
                .MaxSize = New Size(10, halfheight)
                .AllowHotTrack = True
                .Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            End With
            ' The previous-page field mirrors the next-page field, with the negative spacing on
            ' the left instead.
            With fieldprev
                .Column.AppearanceCell.BackColor = Color.White
                .TextVisible = False
                .SizeConstraintsType = SizeConstraintsType.Custom
                .Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
                .Spacing = New DevExpress.XtraLayout.Utils.Padding(-2, 0, 3, 0)
                .MinSize = New Size(10, halfheight)
                .MaxSize = New Size(10, halfheight)
                .AllowHotTrack = True
                .Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                .OptionsToolTip.ToolTip = My.Resources.Previous_Page
            End With

            ' The page-number field is 20 pixels narrower than the card, so the row adds up to the
            ' card width: 10 + (halfwidth - 20) + 10. With trackvalue 100 that is 10 + 150 + 10 =
            ' 170.
            With fieldpageno
                .Column.AppearanceCell.BackColor = Color.White
                .TextVisible = False
                .SizeConstraintsType = SizeConstraintsType.Custom
                .Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
                .Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 3, 0)
                .MinSize = New Size(halfwidth - 20, halfheight)
                .MaxSize = New Size(halfwidth - 20, halfheight)
                .AllowHotTrack = False
                .Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                .Column.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            End With

            ' The condition matches the template block above, so the column setup always pairs
            ' with a freshly built template.
            If j = 0 Or tcmain.SelectedTabPage.Tag = "<Search>" Then
                MainModule.objMain.tbtnthumbnails.LargeImageIndex = 13

                ' The thumbnail toolbar button and the menu item take the Details resource text
                ' and hint, and the tbtlv bar item is made visible.
                MainModule.objMain.tbtnthumbnails.Caption = My.Resources.Details_Text
                MainModule.objMain.tbtnthumbnails.Hint = My.Resources.Details_Hint
                MainModule.objMain.mnuThumbnails.Caption = My.Resources.Details_Text
                MainModule.objMain.tbtlv.Visibility = BarItemVisibility.Always
                ' Every column named here must exist. A missing name returns Nothing and the
                ' property access throws. The exception lands in the Catch, so the remaining setup
                ' is skipped.
                lvexplorerMain.Columns("NAME").Visible = False
                lvexplorerMain.Columns("DESCRIPTION").Visible = False
                lvexplorerMain.Columns("DISPLAY SIZE").Visible = False
                lvexplorerMain.Columns("CREATED DATE").Visible = False
                lvexplorerMain.Columns("MODIFIED DATE").Visible = False
                lvexplorerMain.Columns("ACCESSED DATE").Visible = False
                lvexplorerMain.Columns("PATH").Visible = False
                lvexplorerMain.Columns("VERSION").Visible = False
                lvexplorerMain.Columns("ICON").Visible = False
                lvexplorerMain.Columns("CHECK OUT").Visible = False
                lvexplorerMain.Columns("TAG").Visible = False
                lvexplorerMain.Columns("SIZE").Visible = False
                lvexplorerMain.Columns("TYPE").Visible = False
                lvexplorerMain.Columns("ID").Visible = False
                lvexplorerMain.Columns("THUMBNAIL").Visible = False
                lvexplorerMain.Columns("NOTES").Visible = False
                lvexplorerMain.Columns("LINKTO").Visible = False
                lvexplorerMain.Columns("EXTENSION").Visible = False
                lvexplorerMain.Columns("OUT BY").Visible = False
                lvexplorerMain.Columns("PAGECOUNT").Visible = False
                lvexplorerMain.Columns("FLAGICON").Visible = False
                lvexplorerMain.Columns("FLAGNAME").Visible = False
                lvexplorerMain.Columns("SECTIONNAME").Visible = False
                lvexplorerMain.Columns("SECTIONID").Visible = False
                lvexplorerMain.Columns("FOLDERHEADERID").Visible = False
                lvexplorerMain.Columns("PREV").Visible = False
                lvexplorerMain.Columns("NEXT").Visible = False
                lvexplorerMain.Columns("PAGENO").Visible = False
                lvexplorerMain.Columns("OWNER").Visible = False
                lvexplorerMain.Columns("VERSIONNOTES").Visible = False
                lvexplorerMain.Columns("URIGHTS").Visible = False
                ' Hides every column from index 31 onward. The loop covers those beyond the 31
                ' names listed above, so only the fields turned back on below appear on a card.
                If lvexplorerMain.Columns.Count > 31 Then
                    For i As Integer = 31 To lvexplorerMain.Columns.Count - 1
                        lvexplorerMain.Columns(i).Visible = False
                    Next i
                End If
                ' Squeeze shows an image at its own size when it fits and scales it down when it
                ' doesn't, so large scans fit the fixed field and small images aren't enlarged.
                picphoto.SizeMode = PictureSizeMode.Squeeze
                picphoto.BorderStyle = BorderStyles.NoBorder
                picPrev.SizeMode = PictureSizeMode.Squeeze
                picPrev.BorderStyle = BorderStyles.UltraFlat
                picNext.SizeMode = PictureSizeMode.Squeeze
                picNext.BorderStyle = BorderStyles.UltraFlat
                ' A single space as NullText makes empty cells draw blank instead of the editor's
                ' default null text.
                picNext.NullText = " "
                picPrev.NullText = " "
                picphoto.NullText = " "
                lvexplorerMain.Columns("SECTIONID").Visible = False
                lvexplorerMain.Columns("THUMBNAIL").ColumnEdit() = picphoto
                lvexplorerMain.Columns("PREV").ColumnEdit() = picPrev
                lvexplorerMain.Columns("NEXT").ColumnEdit() = picNext
                lvexplorerMain.OptionsView.AllowHotTrackFields = False
                ' THUMBNAIL is turned back on after the blanket hiding above, and only after its
                ' editor is assigned.
                lvexplorerMain.Columns("THUMBNAIL").Visible = True

                ' The order matters, because each Move is relative to the field placed just before
                ' it. It builds the row under the picture from left to right: previous, page
                ' number, next.
                fieldprev.Move(fieldPhoto, DevExpress.XtraLayout.Utils.InsertType.Bottom)
                fieldpageno.Move(fieldprev, DevExpress.XtraLayout.Utils.InsertType.Right)
                fieldNext.Move(fieldpageno, DevExpress.XtraLayout.Utils.InsertType.Right)

                ' The caption comes from placeholder {2} of the caption format, while the NAME
                ' field itself stays hidden.
                lvexplorerMain.CardCaptionFormat = "{2}"
                lvexplorerMain.Columns("SECTIONID").Visible = False
                ' NEXT and PREV become visible again with focus, filtering and sorting turned off.
                ' Clicking an arrow then acts on that field without moving cell focus or offering
                ' column menus.
                lvexplorerMain.Columns("NEXT").Visible = True
                lvexplorerMain.Columns("NEXT").OptionsColumn.AllowFocus = False
                lvexplorerMain.Columns("NEXT").OptionsFilter.AllowFilter = False
                lvexplorerMain.Columns("NEXT").OptionsColumn.AllowSort = DefaultBoolean.False
                lvexplorerMain.Columns("PREV").Visible = True
                lvexplorerMain.Columns("PREV").OptionsColumn.AllowFocus = False
                lvexplorerMain.Columns("PREV").OptionsFilter.AllowFilter = False
                lvexplorerMain.Columns("PREV").OptionsColumn.AllowSort = DefaultBoolean.False
                ' PAGENO gets the same restrictions but is not made visible again here. Its
                ' field's Visibility of Always was set above.
                lvexplorerMain.Columns("PAGENO").OptionsFilter.AllowFilter = False
                lvexplorerMain.Columns("PAGENO").OptionsColumn.AllowFocus = False
                lvexplorerMain.Columns("PAGENO").OptionsColumn.AllowSort = DefaultBoolean.False
                lvexplorerMain.Columns("NAME").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                lvexplorerMain.Columns("THUMBNAIL").OptionsColumn.AllowFocus = False
                lvexplorerMain.Columns("THUMBNAIL").OptionsFilter.AllowFilter = False
                lvexplorerMain.Columns("THUMBNAIL").OptionsColumn.AllowSort = DefaultBoolean.False
                ' NAME and DISPLAY SIZE stay hidden but still get these restrictions, so their
                ' behaviour is fixed if they are shown later.
                lvexplorerMain.Columns("NAME").OptionsColumn.AllowFocus = False
                lvexplorerMain.Columns("NAME").OptionsFilter.AllowFilter = False
                lvexplorerMain.Columns("NAME").OptionsColumn.AllowSort = DefaultBoolean.False
                lvexplorerMain.Columns("DISPLAY SIZE").OptionsColumn.AllowFocus = False
                lvexplorerMain.Columns("DISPLAY SIZE").OptionsFilter.AllowFilter = False
                lvexplorerMain.Columns("DISPLAY SIZE").OptionsColumn.AllowSort = DefaultBoolean.False
            End If
            ' The flag is cleared right after EndUpdate. If Invalidate or the cursor reset throws,
            ' the Catch then won't call EndUpdate a second time.
            lvexplorerMain.EndUpdate()
            blnUpdating = False
            lvexplorerMain.Invalidate()
            MainModule.DefaultCursorSB()
        Catch ex As Exception
            ' EndUpdate runs only when BeginUpdate ran and wasn't yet balanced, so the view isn't
            ' left suspended after an error.
            If blnUpdating Then
                lvexplorerMain.EndUpdate()
            End If
            MainModule.DefaultCursorSB()
            DVCommon.ModMain.WriteLog(ex.ToString)
            ' The full exception is always written to the log, but shown in a message box only
            ' when show_error is set.
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

End Class
