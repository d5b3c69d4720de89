' Builds and configures an explorer grid control that shows a data table either as a plain grid
' view or as a multi-row card (layout) view, and places it on the main form's selected tab page.
' The constructor creates both views and registers them with one grid control. It applies the
' shared grid settings and the card styling, then picks the main view from the global blnthumbnail
' flag. It also sets toolbar visibility to match that mode and the focused explorer node.
' FillSearch later binds a search result table and arranges its icon columns, and Dispose releases
' the imaging objects, the header editor and the cached data references.
#Region "Imports  "

Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraBars
Imports GdPicture10
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports DVCommon

#End Region

Partial Public Class clsGrid : Implements IDisposable

#Region "Private Variables "
    Private FixcolCount As Integer = 3
    Friend Currpage As Integer = 1

    Private blnShowUPIcon As Boolean = True
    ''' <summary>
    ''' Created with each instance, licensed in the constructor and disposed unconditionally in
    ''' Dispose, unlike the other disposed members, which are checked for Nothing first.
    ''' </summary>
    Private oGDPViewver As New GdViewer
    Private blnShowProperty As Boolean = False

    Dim Idx As Integer = -1
    Dim strFileID As String = ""
    Private blnDragOrSelect As Boolean = False
    Private blnMouseDown As Boolean = False
    Dim blnFirstTime As Boolean = True

    Private CurrentRow As Integer = 0
    ''' <summary>
    ''' ImgSize and SizeConst both start at 90 by 130; Dispose resets them to Nothing, which for the
    ''' Size structure means an empty 0 by 0 size.
    ''' </summary>
    Private ImgSize As New System.Drawing.Size(90, 130)
    Private SizeConst As New Size(90, 130)
    Private blnEmptyClick As Boolean = False
    Private blnDragFileDownloaded As Boolean = False
    Private CALLindex As Boolean = True

#End Region

    ''' <summary>
    ''' Any failure during setup is logged and optionally shown, so a partly built grid can remain;
    ''' the grid is only added to the tab page if every earlier step succeeds.
    ''' </summary>
    Public Sub New(Optional ByRef tpage As XtraTabPage = Nothing)
        Try
            HitPoint = New Point
            lvexplorer = New LayoutView
            gvExplorer = New GridView
            gdExplorer = New GridControl
            gdExplorer.ToolTipController = objMain.ToolTipControllerGrid

            ' The license key is registered with the license manager before the imaging object is
            ' created and licensed, and the viewer gets the same key.
            Dim licset As New GdPicture10.LicenseManager
            licset.RegisterKEY("YOUR-GDPICTURE-LICENSE-KEY")
            oGdPictureImaging = New GdPictureImaging
            oGdPictureImaging.SetLicenseNumber("YOUR-GDPICTURE-LICENSE-KEY")
            oGDPViewver.SetLicenseNumber("YOUR-GDPICTURE-LICENSE-KEY")


            gdExplorer.Name = "gdExplorer"
            gvExplorer.Name = "gvExplorer"
            lvexplorer.Name = "lvExplorer"
            ' Both views share one grid control so the code can switch between them by changing
            ' MainView alone.
            gdExplorer.ViewCollection.AddRange(New BaseView() {gvExplorer, lvexplorer})

            gdExplorer.Dock = DockStyle.Fill
            gdExplorer.ToolTipController = objMain.ToolTipControllerGrid

            gvExplorer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            gvExplorer.FocusRectStyle = DrawFocusRectStyle.None
            gvExplorer.OptionsView.EnableAppearanceEvenRow = True
            gvExplorer.OptionsView.EnableAppearanceOddRow = True
            gvExplorer.OptionsCustomization.AllowColumnMoving = False
            gvExplorer.OptionsBehavior.AllowIncrementalSearch = True
            gvExplorer.OptionsFilter.ColumnFilterPopupMode = ColumnFilterPopupMode.Classic
            gvExplorer.OptionsView.ShowGroupedColumns = True
            gvExplorer.LevelIndent = 0

            ' GridSetting runs after the even and odd row options above are set to True, so in
            ' grid mode the user's saved settings decide the final values.
            GridSetting()

            ' Search tabs and nodes tagged "MW" turn off the UP icon; every other location keeps
            ' the default of True.
            If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                blnShowUPIcon = False
            ElseIf objMain.trvExplorer.FocusedNode.Tag = "MW" Then
                blnShowUPIcon = False
            End If

            ' In thumbnail mode the card view becomes the main view and the default skin is turned
            ' off so the transparent card appearances below are drawn as set.
            If blnthumbnail Then
                gdExplorer.MainView = lvexplorer
            End If
            ' These three toolbar buttons are shown here and stay visible in thumbnail mode; the
            ' grid-mode branch further down may hide them again.
            objMain.tbtncarouselmode.Visibility = BarItemVisibility.Always
            objMain.tbtnMultiRowmode.Visibility = BarItemVisibility.Always
            objMain.tbZoomtbview.Visibility = BarItemVisibility.Always
            If blnthumbnail Then
                gdExplorer.LookAndFeel.UseDefaultLookAndFeel = False
                gdExplorer.LookAndFeel.UseWindowsXPTheme = False
            End If

            ' Card captions use transparent backgrounds with black text in every state (normal,
            ' focused, selected, hidden selection), so selection does not change caption colour.
            lvexplorer.OptionsSelection.MultiSelect = True
            lvexplorer.ActiveFilterEnabled = False
            lvexplorer.Appearance.Card.BackColor = Color.Transparent
            lvexplorer.Appearance.Card.ForeColor = Color.Black

            lvexplorer.Appearance.Card.Options.UseBackColor = True
            lvexplorer.Appearance.Card.Options.UseForeColor = True
            lvexplorer.Appearance.CardCaption.BackColor = Color.Transparent
            lvexplorer.Appearance.CardCaption.ForeColor = Color.Black
            lvexplorer.Appearance.CardCaption.TextOptions.HAlignment = HorzAlignment.Center
            lvexplorer.Appearance.CardCaption.TextOptions.Trimming = Trimming.EllipsisCharacter
            lvexplorer.Appearance.CardCaption.TextOptions.HotkeyPrefix = HKeyPrefix.None
            lvexplorer.Appearance.CardCaption.Options.UseBackColor = True
            lvexplorer.Appearance.CardCaption.Options.UseForeColor = True
            lvexplorer.Appearance.CardCaption.Options.UseTextOptions = True
            lvexplorer.Appearance.CardCaption.TextOptions.VAlignment = VertAlignment.Bottom
            lvexplorer.Appearance.FieldCaption.ForeColor = Color.White
            lvexplorer.Appearance.FieldCaption.Options.UseForeColor = True
            lvexplorer.Appearance.FocusedCardCaption.BackColor = Color.Transparent
            lvexplorer.Appearance.FocusedCardCaption.ForeColor = Color.Black
            lvexplorer.Appearance.FocusedCardCaption.Options.UseBackColor = True
            lvexplorer.Appearance.FocusedCardCaption.Options.UseForeColor = True
            lvexplorer.Appearance.HideSelectionCardCaption.BackColor = Color.Transparent
            lvexplorer.Appearance.HideSelectionCardCaption.ForeColor = Color.Black
            lvexplorer.Appearance.HideSelectionCardCaption.Options.UseBackColor = True
            lvexplorer.Appearance.HideSelectionCardCaption.Options.UseForeColor = True
            lvexplorer.Appearance.SelectedCardCaption.BackColor = Color.Transparent
            lvexplorer.Appearance.SelectedCardCaption.ForeColor = Color.Black
            lvexplorer.Appearance.SelectedCardCaption.Options.UseBackColor = True
            lvexplorer.Appearance.SelectedCardCaption.Options.UseForeColor = True

            lvexplorer.Appearance.ViewCaption.ForeColor = Color.Black
            lvexplorer.Appearance.ViewCaption.Options.UseForeColor = True

            lvexplorer.GridControl = gdExplorer
            lvexplorer.Name = "LayoutView1"
            lvexplorer.OptionsBehavior.Editable = False
            lvexplorer.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
            lvexplorer.OptionsCustomization.AllowSort = False
            lvexplorer.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Vertical
            lvexplorer.OptionsView.AllowHotTrackFields = False
            lvexplorer.OptionsView.CardArrangeRule = LayoutCardArrangeRule.AllowPartialCards
            lvexplorer.OptionsView.ShowCardBorderIfCaptionHidden = False
            lvexplorer.OptionsView.ShowCardExpandButton = False
            lvexplorer.OptionsView.ShowCardFieldBorders = True
            lvexplorer.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
            lvexplorer.OptionsView.ShowHeaderPanel = False
            ' This assignment comes after the earlier True, so card field borders end up hidden.
            lvexplorer.OptionsView.ShowCardFieldBorders = False
            lvexplorer.OptionsView.CardsAlignment = CardsAlignment.Near
            lvexplorer.OptionsView.ContentAlignment = System.Drawing.ContentAlignment.TopLeft
            ' MultiRow mode lays cards out in rows that wrap to the view's width, scrolling
            ' vertically as set above.
            lvexplorer.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
            lvexplorer.PaintStyleName = "UltraFlat"
            lvexplorer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            lvexplorer.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.Default
            lvexplorer.SynchronizeClones = False
            lvexplorer.OptionsView.ShowCardCaption = True
            ' Caption text is placed below each card's content, and CardCaption is aligned to the
            ' bottom to match.
            LayoutViewCard1 = New LayoutViewCard
            LayoutViewCard1.TextLocation = Locations.Bottom
            lvexplorer.TemplateCard = LayoutViewCard1
            LayoutViewCard1.ExpandButtonLocation = GroupElementLocation.AfterText
            LayoutViewCard1.Name = "layoutViewTemplateCard"
            LayoutViewCard1.OptionsItemText.TextToControlDistance = 5

            LayoutViewCard1.TextLocation = Locations.Bottom
            lvexplorer.CardHorzInterval = 10
            lvexplorer.CardVertInterval = 10
            ' In grid mode the regular grid view becomes the main view and the default skin is
            ' restored.
            If Not blnthumbnail Then
                gdExplorer.MainView = gvExplorer
                gdExplorer.LookAndFeel.UseDefaultLookAndFeel = True
                gdExplorer.LookAndFeel.UseWindowsXPTheme = False
                ' For nodes tagged MWPS, MWRL, MWPSL or SHAREDSPACE the document bar and the
                ' view-mode buttons keep their current state; any other node shows the bar and
                ' hides the sort and view-mode buttons.
                If objMain.trvExplorer.FocusedNode.Tag <> "MWPS" AndAlso objMain.trvExplorer.FocusedNode.Tag <> "MWRL" _
                    AndAlso objMain.trvExplorer.FocusedNode.Tag <> "MWPSL" AndAlso objMain.trvExplorer.FocusedNode.Tag <> "SHAREDSPACE" Then
                    objMain.stdocbarmain.Visible = True
                    objMain.tbtnSortBy.Visibility = BarItemVisibility.Never
                    objMain.tbtncarouselmode.Visibility = BarItemVisibility.Never
                    objMain.tbtnMultiRowmode.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    objMain.tbZoomtbview.Visibility = BarItemVisibility.Never
                End If

                gdExplorer.LookAndFeel.UseDefaultLookAndFeel = True
            End If
            ' The header editor starts hidden and is parented to the grid so it can later be
            ' positioned over it.
            headerEdit = New DevExpress.XtraEditors.TextEdit()
            headerEdit.Hide()
            headerEdit.Parent = gdExplorer
            headerEdit.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            ' The grid goes into whichever tab page is selected at this moment.
            objMain.tcmain.SelectedTabPage.Controls.Add(gdExplorer)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Follows the standard dispose pattern: the real cleanup is in the overload, and finalization
    ''' is suppressed because cleanup has already run.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Cleanup runs the same way whatever the disposing flag says, and any exception raised here is
    ''' caught and ignored, so Dispose never throws.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        Try
            If headerEdit IsNot Nothing Then
                headerEdit.Dispose()
            End If
            If oGdPictureImaging IsNot Nothing Then
                oGdPictureImaging.Dispose()
            End If
            oGDPViewver.Dispose()
            If AdvBandedGridView1 IsNot Nothing Then
                AdvBandedGridView1.Dispose()
            End If

            ' Dropping these references lets the hit info and parameter lists be collected even if
            ' this object stays reachable.
            hitInfo = Nothing
            lvhitinfo = Nothing
            arrParam = Nothing
            arrPropList = Nothing

            ImgSize = Nothing
            SizeConst = Nothing
            If dtablelc IsNot Nothing Then
                dtablelc.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub


#Region "Control Objects "

#End Region


#Region "Function To set Grid Properties "
    ''' <summary>
    ''' Called from the constructor before the main view is chosen; it reads blnthumbnail directly,
    ''' so that flag must already be set.
    ''' </summary>
    Private Sub GridSetting()
        Try
            If Not blnthumbnail Then

                gvExplorer.OptionsView.ShowGroupPanel = False
                gvExplorer.OptionsView.ShowFilterPanel = False
                gvExplorer.OptionsView.ShowIndicator = False
                gvExplorer.OptionsView.ShowFooter = False
                gvExplorer.OptionsView.ShowHorzLines = False
                gvExplorer.OptionsView.ShowVertLines = False
                gvExplorer.FocusRectStyle = DrawFocusRectStyle.None
                gvExplorer.OptionsSelection.EnableAppearanceFocusedCell = False

                gvExplorer.OptionsSelection.EnableAppearanceHideSelection = True
                ' Row striping and the always-visible find panel come from the user's stored
                ' settings rather than fixed values.
                gvExplorer.OptionsView.EnableAppearanceEvenRow = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.RowEvenAppearance, Nothing)
                gvExplorer.OptionsView.EnableAppearanceOddRow = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.RowOddAppearance, Nothing)
                gvExplorer.OptionsMenu.EnableColumnMenu = False
                gvExplorer.OptionsMenu.EnableFooterMenu = False
                gvExplorer.OptionsMenu.EnableGroupPanelMenu = True
                gvExplorer.OptionsView.ColumnAutoWidth = False
                gvExplorer.OptionsSelection.MultiSelect = True
                gvExplorer.OptionsBehavior.Editable = False
                gvExplorer.OptionsCustomization.AllowFilter = True
                gvExplorer.OptionsCustomization.AllowGroup = True
                Dim blnSearchPanel As Boolean = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SearchPanel, Nothing)
                gvExplorer.OptionsFind.AlwaysVisible = blnSearchPanel
                gvExplorer.OptionsFind.AllowFindPanel = True
                gvExplorer.OptionsFind.ShowCloseButton = True
                gvExplorer.OptionsFind.FindNullPrompt = "Enter text to filter the list below...(F3)"
            End If


            ' Drag and drop is enabled on the grid in both view modes.
            gdExplorer.AllowDrop = True

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Function to Set Height of Grid and ImageList "
    Public Sub setHeight()
    End Sub

#End Region

#Region "Function to Fill Grid-View "

    ''' <summary>
    ''' The table must contain ICON and FLAGICON columns; if either lookup fails, the exception is
    ''' logged and the rest of the column setup is skipped.
    ''' </summary>
    Public Sub FillSearch(ByRef dtTable As DataTable)
        Try
            gdExplorer.DataSource = dtTable
            ' The main form keeps the same table reference and this grid view as its active table
            ' and view, so its commands act on the search result.
            objMain.ActiveTable = dtTable
            gvExplorer.Columns("ICON").ColumnEdit = iconCombo
            ' ICON is pinned at position 0 and FLAGICON at 1, fixed width and captionless, so the
            ' two image columns lead every search grid.
            gvExplorer.Columns("ICON").VisibleIndex = 0
            gvExplorer.Columns("ICON").OptionsColumn.AllowEdit = False
            gvExplorer.Columns("ICON").OptionsColumn.AllowMove = False
            gvExplorer.Columns("ICON").OptionsColumn.AllowSize = False
            gvExplorer.Columns("ICON").OptionsColumn.ShowCaption = False
            gvExplorer.Columns("ICON").Width = 50
            gvExplorer.Columns("ICON").VisibleIndex = 0
            gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlagRepo
            gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False
            gvExplorer.Columns("FLAGICON").OptionsColumn.AllowMove = False
            gvExplorer.Columns("FLAGICON").OptionsColumn.AllowSize = False
            gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
            gvExplorer.Columns("FLAGICON").VisibleIndex = 1
            objMain.gvActiveView = gvExplorer
            ' The hide and set column calls run after the icon setup, so the icon columns' move
            ' locks are applied again afterwards.
            hideGridColumns("DV")
            setGridColumns("FD99999999")
            gvExplorer.Columns("ICON").OptionsColumn.AllowMove = False
            gvExplorer.Columns("FLAGICON").OptionsColumn.AllowMove = False
            ' Date formatting is applied last, once the column set has been decided.
            DateFormatColumn()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region


End Class
