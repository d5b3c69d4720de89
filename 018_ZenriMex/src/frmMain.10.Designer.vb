Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents pnlWFtoolbar As System.Windows.Forms.Panel
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItem29 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupWFReport As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarSubReport As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents popupReport As DevExpress.XtraBars.PopupMenu
    Friend WithEvents barCreateEforms As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barCreateEditeForms As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents btnPersonalTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSubBtnCalendarView As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barSubBtnDayView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSubBtnWorkWeekView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSubBtnWeekView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSubBtnMonthView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSubBtnTimelineView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSubBtnGantt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSubFilter As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barSubBtnAllCal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSubBtnWorkflowCal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSubBtnSubTaskToMeCal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSubBtnPersonalCal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stdCalendar As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents pnlCalendar As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BarAdmin As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem23 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnManageUsers As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnEditProfIndx As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnManageWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem24 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popmnuImportNewVersion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupEmailTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubEmailTempl As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubEmailTemplate As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popEditInMelranex As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuEditInMelranex As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupNewRtf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupNewExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popNewPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItemAdrsbook As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbtnAddEmail As DevExpress.XtraBars.BarButtonItem
End Class
