Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents iprintprevi As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem4 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnEmailExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnEmailTEXT As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnEmailHTML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnEmailPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnEmailMHT As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnEmailRTF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem5 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents ExpHtml As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExpMHT As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExpPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExpExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExpRTF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExpText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents iShowColumnGrandTotals As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents iShowColumnHeader As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents iShowColumnTotals As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents iShowDataHeaders As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents iShowFilterHeaders As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents iShowTotalSingleValue As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents iShowGrdTotalSingleValue As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents iShowRowGrandTotal As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents iShowRowHeaders As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents iShowRowTotals As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnCellScrolling As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents iExpandAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iExpandAllRows As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iExpandAllColumns As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnShowSummaryPanel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnshowhidecomments As DevExpress.XtraBars.BarButtonItem
End Class
