Partial Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tbtnzoomout2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtntext As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstamp As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbtnstampAprvd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampcom As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampconf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampdrft As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampFinal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampforcom As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstamppubr As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampinfo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampntaprv As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampntpub As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstamppre As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampvoid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampdyn_rvsd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampdynaprvd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampDyn_conf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampdyn_rcvd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampDyn_rvwd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnShapes As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbtnFileLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnInsImg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnseltxt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnselectObj As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnEllipse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnRectangle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnBezier As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLine As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnpaning As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents btnStFirstPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnStPrevPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bstStPageno As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents btnStNextPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstLastPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstSingle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstcontinuous As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnFirstpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnhighlt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barTools As DevExpress.XtraBars.Bar
    Friend WithEvents btnshapes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnText1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSelectObject1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnProp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnprop1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnhigh As DevExpress.XtraBars.BarButtonItem

    Private donotrun As Boolean = False
    Private blnLink As Boolean = False
    Private blnPswdProt As Boolean = False
    Public blnfrmfind As Boolean = False
    Private blnfrmFlProp As Boolean = False
    Private blnfrmGoto As Boolean = False
    Private blnNavigation As Boolean = False
    Private IsCloseByCheckIn As Boolean = False
    Private blnCamera As Boolean = False
    Private blnAllPageStamp As Boolean = False
    Private _IsOpenFromExplorer As Boolean = True
    Private ClickSaveButton As Boolean = False
    Private blnNewStamp As Boolean = False
    Private Counter As Integer = 1

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend WithEvents btnSaveAs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents cmdEditProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnrotateleftAll As DevExpress.XtraBars.BarButtonItem
End Class
