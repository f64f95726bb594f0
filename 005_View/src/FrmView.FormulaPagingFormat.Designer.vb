Partial Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents grpc_EditREmFormulaCol As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtFormulaType As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnFormulaRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboFormulaList As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblSelectLevelEdit As System.Windows.Forms.Label
    Friend WithEvents cboLevelFormulaColumnEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnFormulaUpdate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboTypeEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtBtnFormulaEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents nbgcont_Paging As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents gc_Paging As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lbl_pageno As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents btnNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_prevPage As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents nbgCont_DisplayFormat As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents grp_DisplayFormat As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnDisplayFormatDef As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboLevelDisplayFormat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtDisplayFormat As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cboDisplayFmtField As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cboDisplayFormat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnDisplayFormat As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AddRemFormulaCol As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents nbg_Paging As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents nbg_DisplayFormat As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents mnufile As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuPrintPrv As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuView As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnugroup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuindicator As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnusummary As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnugrpfooter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuheaders As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuvertical As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuhorizontal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnumultirow As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuFullExp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuincsearch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuOption As DevExpress.XtraBars.BarSubItem
    Friend WithEvents NavBarGroupControlContainer1 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnl__DisplayFormat As DevExpress.XtraEditors.PanelControl

End Class
