Partial Public Class FrmPDFViewer_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>True when the file comes from a local folder ("LC" root), not the vault.</summary>
    Dim blnLC As Boolean

    ' Names of the viewer's own commands and command bars the load looks up.
    Private Const IDS_View_viewMenuTLbar As String = "cmd.view.toolbars"
    Private Const IDS_View_toggleAllCmdBars As String = "cmd.view.toggleAllCmdBars"
    Private Const IDS_View_cmdbarView As String = "cmdbar.view"
    Private Const IDS_View_cmdbarFile As String = "cmdbar.file"
    Private Const IDS_EditDV As String = "cmd.EditDV"

    ' A search result tab carries this tag; its saved search (SAVESEARCH row keyed by the tab's
    ' name) gives the text to highlight. The file bar holds no command of that name.
    Private Const IDS_search As String = "<Search>"
    Private Const Table_Savesearch As String = "SAVESEARCH"
    Private Const Column_TypeOfSearch As String = "TYPEOFSEARCH"
    Private Const Column_PS_TEXTINFILE As String = "PS_TEXTINFILE"
    Private Const Column_SCONT As String = "SCONT"
    Private Const SearchText_DB As String = "SEARCHTEXT"

End Class
