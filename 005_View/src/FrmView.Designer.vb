Partial Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmView))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.tlbsummaryfot = New DevExpress.XtraBars.BarCheckItem
        Me.tlbgrpsummary = New DevExpress.XtraBars.BarCheckItem
        Me.tlbheader = New DevExpress.XtraBars.BarCheckItem
        Me.tlbbands = New DevExpress.XtraBars.BarCheckItem
        Me.tlbvertical = New DevExpress.XtraBars.BarCheckItem
        Me.tlbhorizontal = New DevExpress.XtraBars.BarCheckItem
        Me.tlbmulticol = New DevExpress.XtraBars.BarCheckItem
        Me.tlbfullexp = New DevExpress.XtraBars.BarCheckItem
        Me.tlbbestfit = New DevExpress.XtraBars.BarCheckItem
        Me.chkSummary = New DevExpress.XtraBars.BarCheckItem
        Me.chkcomments = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowParameters = New DevExpress.XtraBars.BarCheckItem
        Me.tbrsavelayout = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowAll = New DevExpress.XtraBars.BarButtonItem
        Me.btnSetMyDefault = New DevExpress.XtraBars.BarButtonItem
        Me.btnClose1 = New DevExpress.XtraBars.BarButtonItem
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.mnufile = New DevExpress.XtraBars.BarSubItem
        Me.mnuPrintPrv = New DevExpress.XtraBars.BarButtonItem
        Me.mnuPrint = New DevExpress.XtraBars.BarButtonItem
        Me.mnuSaveAs = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_XMLSave = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_SaveAs = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_SaveExit = New DevExpress.XtraBars.BarButtonItem
        Me.mnuExit = New DevExpress.XtraBars.BarButtonItem
        Me.mnuView = New DevExpress.XtraBars.BarSubItem
        Me.mnugroup = New DevExpress.XtraBars.BarButtonItem
        Me.mnuindicator = New DevExpress.XtraBars.BarButtonItem
        Me.mnusummary = New DevExpress.XtraBars.BarButtonItem
        Me.mnugrpfooter = New DevExpress.XtraBars.BarButtonItem
        Me.mnuheaders = New DevExpress.XtraBars.BarButtonItem
        Me.mnuvertical = New DevExpress.XtraBars.BarButtonItem
        Me.mnuhorizontal = New DevExpress.XtraBars.BarButtonItem
        Me.mnumultirow = New DevExpress.XtraBars.BarButtonItem
        Me.mnuFullExp = New DevExpress.XtraBars.BarButtonItem
        Me.mnuincsearch = New DevExpress.XtraBars.BarButtonItem
        Me.mnuCellMerge = New DevExpress.XtraBars.BarButtonItem
        Me.mnuRowHeight = New DevExpress.XtraBars.BarButtonItem
        Me.mnuOption = New DevExpress.XtraBars.BarSubItem
        Me.mnuemail = New DevExpress.XtraBars.BarSubItem
        Me.mnumailexcel = New DevExpress.XtraBars.BarButtonItem
        Me.mnumailxml = New DevExpress.XtraBars.BarButtonItem
        Me.mnumailhtml = New DevExpress.XtraBars.BarButtonItem
        Me.mnuMailwithContent = New DevExpress.XtraBars.BarButtonItem
        Me.mnuEmailText = New DevExpress.XtraBars.BarButtonItem
        Me.EmailPDF = New DevExpress.XtraBars.BarButtonItem
        Me.bbi_Email_CSV = New DevExpress.XtraBars.BarButtonItem
        Me.ExpExport = New DevExpress.XtraBars.BarSubItem
        Me.ExpHtml = New DevExpress.XtraBars.BarButtonItem
        Me.ExpExcel = New DevExpress.XtraBars.BarButtonItem
        Me.ExpXML = New DevExpress.XtraBars.BarButtonItem
        Me.ExpText = New DevExpress.XtraBars.BarButtonItem
        Me.ExpPDF = New DevExpress.XtraBars.BarButtonItem
        Me.bbi_Exp_CSV = New DevExpress.XtraBars.BarButtonItem
        Me.Bar3 = New DevExpress.XtraBars.Bar
        Me.istatus1 = New DevExpress.XtraBars.BarStaticItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.hideContainerBottom = New DevExpress.XtraBars.Docking.AutoHideContainer
        Me.DockPanel2 = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel2_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.listView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.DockPanel1 = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.RuntimeCustomization = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel3_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl
        Me.nbg_SelectLevel = New DevExpress.XtraNavBar.NavBarGroup
        Me.nbgrcont_SelectLevel = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_SelectLevel = New DevExpress.XtraEditors.PanelControl
        Me.grp_SelectLevel = New DevExpress.XtraEditors.GroupControl
        Me.btnShowLevel = New DevExpress.XtraEditors.SimpleButton
        Me.tboLevelNames = New DevExpress.XtraEditors.TextEdit
        Me.lbl_LvlNames = New DevExpress.XtraEditors.LabelControl
        Me.nbgcont_AutoFilter = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_AutoFilter = New DevExpress.XtraEditors.PanelControl
        Me.grp_AutoFilter = New DevExpress.XtraEditors.GroupControl
        Me.btnRowFilter = New DevExpress.XtraEditors.SimpleButton
        Me.chkRowFilter = New DevExpress.XtraEditors.CheckEdit
        Me.nbgcont_StyleConditions = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_StyleConditions = New DevExpress.XtraEditors.PanelControl
        Me.grp_StyleConditions = New DevExpress.XtraEditors.GroupControl
        Me.btnStyleConditions = New DevExpress.XtraEditors.SimpleButton
        Me.cboStyleCondition = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cboLevel = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.nbgcont_IntervalGrouping = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl__IntervalGrouping = New DevExpress.XtraEditors.PanelControl
        Me.grp_IntervalGrouping = New DevExpress.XtraEditors.GroupControl
        Me.cboAllFields = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblInterval = New System.Windows.Forms.Label
        Me.txtInterval = New DevExpress.XtraEditors.SpinEdit
        Me.cboNumberField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cboStringField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label6 = New System.Windows.Forms.Label
        Me.cboLevelStyleFormat = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cboLevelIntervalGrouping = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cboDateField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblIntervalGrouping = New System.Windows.Forms.Label
        Me.btnIntervalGrouping = New DevExpress.XtraEditors.SimpleButton
        Me.cboGroupinterval = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label9 = New System.Windows.Forms.Label
        Me.nbgcont_FormulaColumn = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl__FormulaColumn = New DevExpress.XtraEditors.PanelControl
        Me.grpc_FormulaColumn = New DevExpress.XtraEditors.GroupControl
        Me.txtbtnFormula = New DevExpress.XtraEditors.ButtonEdit
        Me.lblSelectLevel = New System.Windows.Forms.Label
        Me.cboLevelFormulaColumn = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnFormula = New DevExpress.XtraEditors.SimpleButton
        Me.cboType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtName = New DevExpress.XtraEditors.TextEdit
        Me.txtbtnFormulas = New DevExpress.XtraEditors.ButtonEdit
        Me.nbgc_EditRemoFormula = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_EditREmFormulaCol = New DevExpress.XtraEditors.PanelControl
        Me.grpc_EditREmFormulaCol = New DevExpress.XtraEditors.GroupControl
        Me.txtFormulaType = New DevExpress.XtraEditors.TextEdit
        Me.btnFormulaRemove = New DevExpress.XtraEditors.SimpleButton
        Me.cboFormulaList = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblSelectLevelEdit = New System.Windows.Forms.Label
        Me.cboLevelFormulaColumnEdit = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnFormulaUpdate = New DevExpress.XtraEditors.SimpleButton
        Me.cboTypeEdit = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtBtnFormulaEdit = New DevExpress.XtraEditors.ButtonEdit
        Me.nbgcont_Paging = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_Paging = New DevExpress.XtraEditors.PanelControl
        Me.gc_Paging = New DevExpress.XtraEditors.GroupControl
        Me.lbl_pageno = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lbl = New System.Windows.Forms.Label
        Me.btnNext = New DevExpress.XtraEditors.SimpleButton
        Me.btn_prevPage = New DevExpress.XtraEditors.SimpleButton
        Me.nbgCont_DisplayFormat = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl__DisplayFormat = New DevExpress.XtraEditors.PanelControl
        Me.grp_DisplayFormat = New DevExpress.XtraEditors.GroupControl
        Me.btnDisplayFormatDef = New DevExpress.XtraEditors.SimpleButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.cboLevelDisplayFormat = New DevExpress.XtraEditors.ComboBoxEdit
        Me.txtDisplayFormat = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.cboDisplayFmtField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label23 = New System.Windows.Forms.Label
        Me.cboDisplayFormat = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnDisplayFormat = New DevExpress.XtraEditors.SimpleButton
        Me.NavBarGroupControlContainer1 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.AutoFilter = New DevExpress.XtraNavBar.NavBarGroup
        Me.nbg_StyleConditions = New DevExpress.XtraNavBar.NavBarGroup
        Me.IntervalGrouping = New DevExpress.XtraNavBar.NavBarGroup
        Me.FormulaColumn = New DevExpress.XtraNavBar.NavBarGroup
        Me.AddRemFormulaCol = New DevExpress.XtraNavBar.NavBarGroup
        Me.nbg_Paging = New DevExpress.XtraNavBar.NavBarGroup
        Me.nbg_DisplayFormat = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.tbrgrouppanel = New System.Windows.Forms.ToolBarButton
        Me.tbrindicator = New System.Windows.Forms.ToolBarButton
        Me.tbrsummaryfot = New System.Windows.Forms.ToolBarButton
        Me.tbrgrpsummary = New System.Windows.Forms.ToolBarButton
        Me.tbrheader = New System.Windows.Forms.ToolBarButton
        Me.tbrbands = New System.Windows.Forms.ToolBarButton
        Me.tbrvertical = New System.Windows.Forms.ToolBarButton
        Me.tbrhorizontal = New System.Windows.Forms.ToolBarButton
        Me.tbrmulticol = New System.Windows.Forms.ToolBarButton
        Me.tbrfullexp = New System.Windows.Forms.ToolBarButton
        Me.tbrbestfit = New System.Windows.Forms.ToolBarButton
        Me.PrintingSystem1 = New DevExpress.XtraPrinting.PrintingSystem(Me.components)
        Me.PrintableComponentLink1 = New DevExpress.XtraPrinting.PrintableComponentLink(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.imageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.MyGrid = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.repositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
        Me.repositoryItemCalcEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCalcEdit
        Me.repositoryItemSpinEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
        Me.repositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.FilterControl1 = New DevExpress.XtraEditors.FilterControl
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hideContainerBottom.SuspendLayout()
        Me.DockPanel2.SuspendLayout()
        Me.DockPanel2_Container.SuspendLayout()
        Me.DockPanel1.SuspendLayout()
        Me.RuntimeCustomization.SuspendLayout()
        Me.DockPanel3_Container.SuspendLayout()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavBarControl1.SuspendLayout()
        Me.nbgrcont_SelectLevel.SuspendLayout()
        CType(Me.pnl_SelectLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_SelectLevel.SuspendLayout()
        CType(Me.grp_SelectLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_SelectLevel.SuspendLayout()
        CType(Me.tboLevelNames.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nbgcont_AutoFilter.SuspendLayout()
        CType(Me.pnl_AutoFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_AutoFilter.SuspendLayout()
        CType(Me.grp_AutoFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_AutoFilter.SuspendLayout()
        CType(Me.chkRowFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nbgcont_StyleConditions.SuspendLayout()
        CType(Me.pnl_StyleConditions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_StyleConditions.SuspendLayout()
        CType(Me.grp_StyleConditions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_StyleConditions.SuspendLayout()
        CType(Me.cboStyleCondition.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLevel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nbgcont_IntervalGrouping.SuspendLayout()
        CType(Me.pnl__IntervalGrouping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl__IntervalGrouping.SuspendLayout()
        CType(Me.grp_IntervalGrouping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_IntervalGrouping.SuspendLayout()
        CType(Me.cboAllFields.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNumberField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStringField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLevelStyleFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLevelIntervalGrouping.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDateField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGroupinterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nbgcont_FormulaColumn.SuspendLayout()
        CType(Me.pnl__FormulaColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl__FormulaColumn.SuspendLayout()
        CType(Me.grpc_FormulaColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpc_FormulaColumn.SuspendLayout()
        CType(Me.txtbtnFormula.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLevelFormulaColumn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtbtnFormulas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nbgc_EditRemoFormula.SuspendLayout()
        CType(Me.pnl_EditREmFormulaCol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_EditREmFormulaCol.SuspendLayout()
        CType(Me.grpc_EditREmFormulaCol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpc_EditREmFormulaCol.SuspendLayout()
        CType(Me.txtFormulaType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFormulaList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLevelFormulaColumnEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTypeEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBtnFormulaEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nbgcont_Paging.SuspendLayout()
        CType(Me.pnl_Paging, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Paging.SuspendLayout()
        CType(Me.gc_Paging, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gc_Paging.SuspendLayout()
        Me.nbgCont_DisplayFormat.SuspendLayout()
        CType(Me.pnl__DisplayFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl__DisplayFormat.SuspendLayout()
        CType(Me.grp_DisplayFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_DisplayFormat.SuspendLayout()
        CType(Me.cboLevelDisplayFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDisplayFmtField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDisplayFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavBarGroupControlContainer1.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrintingSystem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repositoryItemCalcEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2, Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockManager = Me.DockManager1
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.imlToolBar
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.istatus1, Me.mnufile, Me.mnuPrintPrv, Me.mnuPrint, Me.mnuExit, Me.mnuView, Me.mnuOption, Me.mnugroup, Me.mnuindicator, Me.mnusummary, Me.mnugrpfooter, Me.mnuheaders, Me.mnuvertical, Me.mnuhorizontal, Me.mnumultirow, Me.mnuFullExp, Me.mnuincsearch, Me.mnuCellMerge, Me.mnuRowHeight, Me.mnuemail, Me.ExpExport, Me.mnumailexcel, Me.mnumailxml, Me.mnumailhtml, Me.mnuMailwithContent, Me.mnuEmailText, Me.EmailPDF, Me.bbi_Email_CSV, Me.ExpHtml, Me.ExpExcel, Me.ExpXML, Me.ExpText, Me.ExpPDF, Me.bbi_Exp_CSV, Me.tlbsummaryfot, Me.tlbgrpsummary, Me.tlbheader, Me.tlbbands, Me.tlbvertical, Me.tlbhorizontal, Me.tlbmulticol, Me.tlbfullexp, Me.tlbbestfit, Me.chkSummary, Me.chkcomments, Me.btnShowParameters, Me.BarButtonItem1, Me.tbrsavelayout, Me.BarCheckItem1, Me.btnShowAll, Me.btnSetMyDefault, Me.btnClose1, Me.mnuSaveAs, Me.mnu_SaveAs, Me.mnu_SaveExit, Me.mnu_XMLSave})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 72
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 1
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbsummaryfot), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbgrpsummary), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbheader), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbbands), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbvertical), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbhorizontal), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbmulticol), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbfullexp), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbbestfit), New DevExpress.XtraBars.LinkPersistInfo(Me.chkSummary), New DevExpress.XtraBars.LinkPersistInfo(Me.chkcomments), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.btnShowParameters, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbrsavelayout, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarButtonItem1, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarCheckItem1, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowAll, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.btnSetMyDefault, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.btnClose1, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tlbsummaryfot
        '
        Me.tlbsummaryfot.Caption = "Summary Footer"
        Me.tlbsummaryfot.Glyph = CType(resources.GetObject("tlbsummaryfot.Glyph"), System.Drawing.Image)
        Me.tlbsummaryfot.Hint = "Show Summary Footer"
        Me.tlbsummaryfot.Id = 38
        Me.tlbsummaryfot.Name = "tlbsummaryfot"
        '
        'tlbgrpsummary
        '
        Me.tlbgrpsummary.Caption = "Group Summary Footer"
        Me.tlbgrpsummary.Glyph = CType(resources.GetObject("tlbgrpsummary.Glyph"), System.Drawing.Image)
        Me.tlbgrpsummary.Hint = "Show Group Summary Footer"
        Me.tlbgrpsummary.Id = 39
        Me.tlbgrpsummary.Name = "tlbgrpsummary"
        '
        'tlbheader
        '
        Me.tlbheader.Caption = "Headers"
        Me.tlbheader.Glyph = CType(resources.GetObject("tlbheader.Glyph"), System.Drawing.Image)
        Me.tlbheader.Hint = "Show Headers"
        Me.tlbheader.Id = 43
        Me.tlbheader.Name = "tlbheader"
        '
        'tlbbands
        '
        Me.tlbbands.Caption = "Bands"
        Me.tlbbands.Glyph = CType(resources.GetObject("tlbbands.Glyph"), System.Drawing.Image)
        Me.tlbbands.Hint = "Show Bands"
        Me.tlbbands.Id = 44
        Me.tlbbands.Name = "tlbbands"
        '
        'tlbvertical
        '
        Me.tlbvertical.Caption = "Vertical Lines"
        Me.tlbvertical.Glyph = CType(resources.GetObject("tlbvertical.Glyph"), System.Drawing.Image)
        Me.tlbvertical.Hint = "Show Vertical Lines"
        Me.tlbvertical.Id = 45
        Me.tlbvertical.Name = "tlbvertical"
        '
        'tlbhorizontal
        '
        Me.tlbhorizontal.Caption = "Horizontal Lines"
        Me.tlbhorizontal.Glyph = CType(resources.GetObject("tlbhorizontal.Glyph"), System.Drawing.Image)
        Me.tlbhorizontal.Hint = "Show Horizontal Lines"
        Me.tlbhorizontal.Id = 46
        Me.tlbhorizontal.Name = "tlbhorizontal"
        '
        'tlbmulticol
        '
        Me.tlbmulticol.Caption = "MultiSelection Row"
        Me.tlbmulticol.Checked = True
        Me.tlbmulticol.Glyph = CType(resources.GetObject("tlbmulticol.Glyph"), System.Drawing.Image)
        Me.tlbmulticol.Hint = "Multiselection Row"
        Me.tlbmulticol.Id = 47
        Me.tlbmulticol.Name = "tlbmulticol"
        '
        'tlbfullexp
        '
        Me.tlbfullexp.Caption = "Full Expands Group"
        Me.tlbfullexp.Glyph = CType(resources.GetObject("tlbfullexp.Glyph"), System.Drawing.Image)
        Me.tlbfullexp.Hint = "Full Expands Groups"
        Me.tlbfullexp.Id = 48
        Me.tlbfullexp.Name = "tlbfullexp"
        '
        'tlbbestfit
        '
        Me.tlbbestfit.Caption = "Best Fit"
        Me.tlbbestfit.Glyph = CType(resources.GetObject("tlbbestfit.Glyph"), System.Drawing.Image)
        Me.tlbbestfit.Hint = "BestFit"
        Me.tlbbestfit.Id = 49
        Me.tlbbestfit.Name = "tlbbestfit"
        '
        'chkSummary
        '
        Me.chkSummary.Caption = "Summary"
        Me.chkSummary.Checked = True
        Me.chkSummary.Glyph = CType(resources.GetObject("chkSummary.Glyph"), System.Drawing.Image)
        Me.chkSummary.Hint = "Show Summary"
        Me.chkSummary.Id = 50
        Me.chkSummary.Name = "chkSummary"
        Me.chkSummary.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'chkcomments
        '
        Me.chkcomments.Caption = "Comments"
        Me.chkcomments.Checked = True
        Me.chkcomments.Glyph = CType(resources.GetObject("chkcomments.Glyph"), System.Drawing.Image)
        Me.chkcomments.Hint = "Hide Comments"
        Me.chkcomments.Id = 51
        Me.chkcomments.Name = "chkcomments"
        Me.chkcomments.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnShowParameters
        '
        Me.btnShowParameters.Caption = "File Name"
        Me.btnShowParameters.Glyph = CType(resources.GetObject("btnShowParameters.Glyph"), System.Drawing.Image)
        Me.btnShowParameters.Hint = "Show Parameters"
        Me.btnShowParameters.Id = 52
        Me.btnShowParameters.Name = "btnShowParameters"
        Me.btnShowParameters.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbrsavelayout
        '
        Me.tbrsavelayout.Caption = "Save "
        Me.tbrsavelayout.Glyph = CType(resources.GetObject("tbrsavelayout.Glyph"), System.Drawing.Image)
        Me.tbrsavelayout.Id = 60
        Me.tbrsavelayout.Name = "tbrsavelayout"
        Me.tbrsavelayout.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Refresh Report"
        Me.BarButtonItem1.Glyph = CType(resources.GetObject("BarButtonItem1.Glyph"), System.Drawing.Image)
        Me.BarButtonItem1.Id = 59
        Me.BarButtonItem1.Name = "BarButtonItem1"
        Me.BarButtonItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarCheckItem1
        '
        Me.BarCheckItem1.Caption = "Runtime Customization"
        Me.BarCheckItem1.Glyph = CType(resources.GetObject("BarCheckItem1.Glyph"), System.Drawing.Image)
        Me.BarCheckItem1.Id = 62
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'btnShowAll
        '
        Me.btnShowAll.Caption = "Remove Search fields"
        Me.btnShowAll.Id = 63
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnSetMyDefault
        '
        Me.btnSetMyDefault.Caption = "SetLayoutAsMyDefault"
        Me.btnSetMyDefault.Id = 64
        Me.btnSetMyDefault.Name = "btnSetMyDefault"
        Me.btnSetMyDefault.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnClose1
        '
        Me.btnClose1.Caption = "Exit"
        Me.btnClose1.Glyph = CType(resources.GetObject("btnClose1.Glyph"), System.Drawing.Image)
        Me.btnClose1.Id = 67
        Me.btnClose1.Name = "btnClose1"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnufile), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuView), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuOption)})
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'mnufile
        '
        Me.mnufile.Caption = "&File  "
        Me.mnufile.Id = 1
        Me.mnufile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.mnuPrintPrv, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.mnuPrint, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSaveAs, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnu_XMLSave), New DevExpress.XtraBars.LinkPersistInfo(Me.mnu_SaveAs), New DevExpress.XtraBars.LinkPersistInfo(Me.mnu_SaveExit), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.mnuExit, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.mnufile.Name = "mnufile"
        '
        'mnuPrintPrv
        '
        Me.mnuPrintPrv.Caption = "Print Preview"
        Me.mnuPrintPrv.Glyph = CType(resources.GetObject("mnuPrintPrv.Glyph"), System.Drawing.Image)
        Me.mnuPrintPrv.Id = 5
        Me.mnuPrintPrv.Name = "mnuPrintPrv"
        '
        'mnuPrint
        '
        Me.mnuPrint.Caption = "&Print"
        Me.mnuPrint.Glyph = CType(resources.GetObject("mnuPrint.Glyph"), System.Drawing.Image)
        Me.mnuPrint.Id = 6
        Me.mnuPrint.Name = "mnuPrint"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Caption = "Save"
        Me.mnuSaveAs.Glyph = CType(resources.GetObject("mnuSaveAs.Glyph"), System.Drawing.Image)
        Me.mnuSaveAs.Hint = "Save Report "
        Me.mnuSaveAs.Id = 68
        Me.mnuSaveAs.Name = "mnuSaveAs"
        '
        'mnu_XMLSave
        '
        Me.mnu_XMLSave.Caption = "Save XML "
        Me.mnu_XMLSave.Glyph = CType(resources.GetObject("mnu_XMLSave.Glyph"), System.Drawing.Image)
        Me.mnu_XMLSave.Id = 71
        Me.mnu_XMLSave.Name = "mnu_XMLSave"
        Me.mnu_XMLSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'mnu_SaveAs
        '
        Me.mnu_SaveAs.Caption = "Save As"
        Me.mnu_SaveAs.Glyph = CType(resources.GetObject("mnu_SaveAs.Glyph"), System.Drawing.Image)
        Me.mnu_SaveAs.Id = 69
        Me.mnu_SaveAs.Name = "mnu_SaveAs"
        '
        'mnu_SaveExit
        '
        Me.mnu_SaveExit.Caption = "Save &&  Exit"
        Me.mnu_SaveExit.Glyph = CType(resources.GetObject("mnu_SaveExit.Glyph"), System.Drawing.Image)
        Me.mnu_SaveExit.Id = 70
        Me.mnu_SaveExit.Name = "mnu_SaveExit"
        '
        'mnuExit
        '
        Me.mnuExit.Caption = "&Exit"
        Me.mnuExit.Glyph = CType(resources.GetObject("mnuExit.Glyph"), System.Drawing.Image)
        Me.mnuExit.Id = 7
        Me.mnuExit.Name = "mnuExit"
        '
        'mnuView
        '
        Me.mnuView.Caption = "  &View  "
        Me.mnuView.Id = 8
        Me.mnuView.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnugroup), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuindicator), New DevExpress.XtraBars.LinkPersistInfo(Me.mnusummary), New DevExpress.XtraBars.LinkPersistInfo(Me.mnugrpfooter), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuheaders), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuvertical, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuhorizontal), New DevExpress.XtraBars.LinkPersistInfo(Me.mnumultirow, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFullExp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuincsearch, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuCellMerge), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuRowHeight)})
        Me.mnuView.Name = "mnuView"
        '
        'mnugroup
        '
        Me.mnugroup.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mnugroup.Caption = "Show Group Panel"
        Me.mnugroup.Id = 10
        Me.mnugroup.Name = "mnugroup"
        Me.mnugroup.Tag = "Show Group Panel"
        '
        'mnuindicator
        '
        Me.mnuindicator.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mnuindicator.Caption = "Show Indicator"
        Me.mnuindicator.Id = 11
        Me.mnuindicator.Name = "mnuindicator"
        Me.mnuindicator.Tag = "Show Indicator"
        '
        'mnusummary
        '
        Me.mnusummary.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mnusummary.Caption = "Show Summary Footer"
        Me.mnusummary.Id = 12
        Me.mnusummary.Name = "mnusummary"
        Me.mnusummary.Tag = "Show Summary Footer"
        '
        'mnugrpfooter
        '
        Me.mnugrpfooter.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mnugrpfooter.Caption = "Show Group Summary Footer"
        Me.mnugrpfooter.Id = 13
        Me.mnugrpfooter.Name = "mnugrpfooter"
        Me.mnugrpfooter.Tag = "Show Group Summary Footer"
        '
        'mnuheaders
        '
        Me.mnuheaders.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mnuheaders.Caption = "Show Headers"
        Me.mnuheaders.Id = 14
        Me.mnuheaders.Name = "mnuheaders"
        Me.mnuheaders.Tag = "Show Headers"
        '
        'mnuvertical
        '
        Me.mnuvertical.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mnuvertical.Caption = "Show Vertical Lines"
        Me.mnuvertical.Id = 15
        Me.mnuvertical.Name = "mnuvertical"
        Me.mnuvertical.Tag = "Show Vertical Lines"
        '
        'mnuhorizontal
        '
        Me.mnuhorizontal.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mnuhorizontal.Caption = "Show Horizontal Lines"
        Me.mnuhorizontal.Id = 16
        Me.mnuhorizontal.Name = "mnuhorizontal"
        Me.mnuhorizontal.Tag = "Show Horizontal Lines"
        '
        'mnumultirow
        '
        Me.mnumultirow.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mnumultirow.Caption = "MultiSelection Row"
        Me.mnumultirow.Down = True
        Me.mnumultirow.Id = 17
        Me.mnumultirow.Name = "mnumultirow"
        Me.mnumultirow.Tag = "MultiSelection Row"
        '
        'mnuFullExp
        '
        Me.mnuFullExp.Caption = "Full Expands Groups"
        Me.mnuFullExp.Id = 18
        Me.mnuFullExp.Name = "mnuFullExp"
        Me.mnuFullExp.Tag = "Full Expands Groups"
        '
        'mnuincsearch
        '
        Me.mnuincsearch.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.mnuincsearch.Caption = "Incremental Search"
        Me.mnuincsearch.Id = 19
        Me.mnuincsearch.Name = "mnuincsearch"
        Me.mnuincsearch.Tag = "Incremental Search"
        '
        'mnuCellMerge
        '
        Me.mnuCellMerge.Caption = "Allow Cell Merging"
        Me.mnuCellMerge.Id = 20
        Me.mnuCellMerge.Name = "mnuCellMerge"
        Me.mnuCellMerge.Tag = "Allow Cell Merging"
        '
        'mnuRowHeight
        '
        Me.mnuRowHeight.Caption = "Auto Height (Row/Field)"
        Me.mnuRowHeight.Id = 21
        Me.mnuRowHeight.Name = "mnuRowHeight"
        Me.mnuRowHeight.Tag = "Auto Height (Row/Field)"
        '
        'mnuOption
        '
        Me.mnuOption.Caption = "  &Option   "
        Me.mnuOption.Id = 9
        Me.mnuOption.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuemail), New DevExpress.XtraBars.LinkPersistInfo(Me.ExpExport)})
        Me.mnuOption.Name = "mnuOption"
        '
        'mnuemail
        '
        Me.mnuemail.Caption = "E-&Mail"
        Me.mnuemail.Glyph = CType(resources.GetObject("mnuemail.Glyph"), System.Drawing.Image)
        Me.mnuemail.Id = 23
        Me.mnuemail.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnumailexcel), New DevExpress.XtraBars.LinkPersistInfo(Me.mnumailxml), New DevExpress.XtraBars.LinkPersistInfo(Me.mnumailhtml), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuMailwithContent), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEmailText), New DevExpress.XtraBars.LinkPersistInfo(Me.EmailPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.bbi_Email_CSV)})
        Me.mnuemail.Name = "mnuemail"
        '
        'mnumailexcel
        '
        Me.mnumailexcel.Caption = "Excel File"
        Me.mnumailexcel.Glyph = CType(resources.GetObject("mnumailexcel.Glyph"), System.Drawing.Image)
        Me.mnumailexcel.Id = 25
        Me.mnumailexcel.Name = "mnumailexcel"
        '
        'mnumailxml
        '
        Me.mnumailxml.Caption = "Xml File"
        Me.mnumailxml.Glyph = CType(resources.GetObject("mnumailxml.Glyph"), System.Drawing.Image)
        Me.mnumailxml.Id = 26
        Me.mnumailxml.Name = "mnumailxml"
        '
        'mnumailhtml
        '
        Me.mnumailhtml.Caption = "Html File"
        Me.mnumailhtml.Glyph = CType(resources.GetObject("mnumailhtml.Glyph"), System.Drawing.Image)
        Me.mnumailhtml.Id = 27
        Me.mnumailhtml.Name = "mnumailhtml"
        '
        'mnuMailwithContent
        '
        Me.mnuMailwithContent.Caption = "Mail With Content"
        Me.mnuMailwithContent.Id = 28
        Me.mnuMailwithContent.Name = "mnuMailwithContent"
        '
        'mnuEmailText
        '
        Me.mnuEmailText.Caption = "Text File"
        Me.mnuEmailText.Glyph = CType(resources.GetObject("mnuEmailText.Glyph"), System.Drawing.Image)
        Me.mnuEmailText.Id = 29
        Me.mnuEmailText.Name = "mnuEmailText"
        '
        'EmailPDF
        '
        Me.EmailPDF.Caption = "PDF File"
        Me.EmailPDF.Glyph = CType(resources.GetObject("EmailPDF.Glyph"), System.Drawing.Image)
        Me.EmailPDF.Id = 30
        Me.EmailPDF.Name = "EmailPDF"
        '
        'bbi_Email_CSV
        '
        Me.bbi_Email_CSV.Caption = "CSV File"
        Me.bbi_Email_CSV.Glyph = CType(resources.GetObject("bbi_Email_CSV.Glyph"), System.Drawing.Image)
        Me.bbi_Email_CSV.Id = 31
        Me.bbi_Email_CSV.Name = "bbi_Email_CSV"
        '
        'ExpExport
        '
        Me.ExpExport.Caption = "Export"
        Me.ExpExport.Glyph = CType(resources.GetObject("ExpExport.Glyph"), System.Drawing.Image)
        Me.ExpExport.Id = 24
        Me.ExpExport.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ExpHtml), New DevExpress.XtraBars.LinkPersistInfo(Me.ExpExcel), New DevExpress.XtraBars.LinkPersistInfo(Me.ExpXML), New DevExpress.XtraBars.LinkPersistInfo(Me.ExpText), New DevExpress.XtraBars.LinkPersistInfo(Me.ExpPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.bbi_Exp_CSV)})
        Me.ExpExport.Name = "ExpExport"
        '
        'ExpHtml
        '
        Me.ExpHtml.Caption = "Html"
        Me.ExpHtml.Glyph = CType(resources.GetObject("ExpHtml.Glyph"), System.Drawing.Image)
        Me.ExpHtml.Id = 32
        Me.ExpHtml.Name = "ExpHtml"
        '
        'ExpExcel
        '
        Me.ExpExcel.Caption = "Excel"
        Me.ExpExcel.Glyph = CType(resources.GetObject("ExpExcel.Glyph"), System.Drawing.Image)
        Me.ExpExcel.Id = 33
        Me.ExpExcel.Name = "ExpExcel"
        '
        'ExpXML
        '
        Me.ExpXML.Caption = "XML"
        Me.ExpXML.Glyph = CType(resources.GetObject("ExpXML.Glyph"), System.Drawing.Image)
        Me.ExpXML.Id = 34
        Me.ExpXML.Name = "ExpXML"
        '
        'ExpText
        '
        Me.ExpText.Caption = "Text"
        Me.ExpText.Glyph = CType(resources.GetObject("ExpText.Glyph"), System.Drawing.Image)
        Me.ExpText.Id = 35
        Me.ExpText.Name = "ExpText"
        '
        'ExpPDF
        '
        Me.ExpPDF.Caption = "PDF"
        Me.ExpPDF.Glyph = CType(resources.GetObject("ExpPDF.Glyph"), System.Drawing.Image)
        Me.ExpPDF.Id = 36
        Me.ExpPDF.Name = "ExpPDF"
        '
        'bbi_Exp_CSV
        '
        Me.bbi_Exp_CSV.Caption = "CSV"
        Me.bbi_Exp_CSV.Glyph = CType(resources.GetObject("bbi_Exp_CSV.Glyph"), System.Drawing.Image)
        Me.bbi_Exp_CSV.Id = 37
        Me.bbi_Exp_CSV.Name = "bbi_Exp_CSV"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.istatus1)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'istatus1
        '
        Me.istatus1.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.istatus1.Caption = "TELLEDOR View Reporting"
        Me.istatus1.Id = 0
        Me.istatus1.Name = "istatus1"
        Me.istatus1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.istatus1.Width = 695
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(1167, 55)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 545)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1167, 25)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 55)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 490)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1167, 55)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 490)
        '
        'DockManager1
        '
        Me.DockManager1.AutoHideContainers.AddRange(New DevExpress.XtraBars.Docking.AutoHideContainer() {Me.hideContainerBottom})
        Me.DockManager1.Form = Me
        Me.DockManager1.HiddenPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockPanel1})
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.RuntimeCustomization})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'hideContainerBottom
        '
        Me.hideContainerBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.hideContainerBottom.Controls.Add(Me.DockPanel2)
        Me.hideContainerBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.hideContainerBottom.Location = New System.Drawing.Point(0, 526)
        Me.hideContainerBottom.Name = "hideContainerBottom"
        Me.hideContainerBottom.Size = New System.Drawing.Size(1167, 19)
        Me.hideContainerBottom.Visible = False
        '
        'DockPanel2
        '
        Me.DockPanel2.Controls.Add(Me.DockPanel2_Container)
        Me.DockPanel2.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.DockPanel2.ID = New System.Guid("c7ac5ad6-8af3-449f-af24-10946eb7a166")
        Me.DockPanel2.Location = New System.Drawing.Point(0, 0)
        Me.DockPanel2.Name = "DockPanel2"
        Me.DockPanel2.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockPanel2.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.DockPanel2.SavedIndex = 0
        Me.DockPanel2.Size = New System.Drawing.Size(1293, 200)
        Me.DockPanel2.TabText = "Comments"
        Me.DockPanel2.Text = "Comments"
        Me.DockPanel2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'DockPanel2_Container
        '
        Me.DockPanel2_Container.Controls.Add(Me.listView1)
        Me.DockPanel2_Container.Location = New System.Drawing.Point(4, 23)
        Me.DockPanel2_Container.Name = "DockPanel2_Container"
        Me.DockPanel2_Container.Size = New System.Drawing.Size(1285, 173)
        Me.DockPanel2_Container.TabIndex = 0
        '
        'listView1
        '
        Me.listView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.listView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.listView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listView1.GridLines = True
        Me.listView1.Location = New System.Drawing.Point(0, 0)
        Me.listView1.Name = "listView1"
        Me.listView1.Size = New System.Drawing.Size(1285, 173)
        Me.listView1.TabIndex = 2
        Me.listView1.UseCompatibleStateImageBehavior = False
        Me.listView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Serial No"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Comments"
        Me.ColumnHeader4.Width = 509
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "UserName"
        Me.ColumnHeader5.Width = 101
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Modified on"
        Me.ColumnHeader6.Width = 100
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Created on"
        Me.ColumnHeader7.Width = 100
        '
        'DockPanel1
        '
        Me.DockPanel1.Controls.Add(Me.DockPanel1_Container)
        Me.DockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPanel1.ID = New System.Guid("7c6fe8e1-65be-4d3a-ab01-7f603bd2dd98")
        Me.DockPanel1.Location = New System.Drawing.Point(0, 51)
        Me.DockPanel1.Name = "DockPanel1"
        Me.DockPanel1.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockPanel1.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPanel1.SavedIndex = 0
        Me.DockPanel1.Size = New System.Drawing.Size(200, 415)
        Me.DockPanel1.Text = "DockPanel1"
        Me.DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Location = New System.Drawing.Point(4, 23)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(192, 388)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'RuntimeCustomization
        '
        Me.RuntimeCustomization.Controls.Add(Me.DockPanel3_Container)
        Me.RuntimeCustomization.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.RuntimeCustomization.ID = New System.Guid("255f87b6-9839-4a26-bbe7-0e96ff6b48a4")
        Me.RuntimeCustomization.Location = New System.Drawing.Point(0, 55)
        Me.RuntimeCustomization.Name = "RuntimeCustomization"
        Me.RuntimeCustomization.OriginalSize = New System.Drawing.Size(277, 200)
        Me.RuntimeCustomization.Size = New System.Drawing.Size(277, 471)
        Me.RuntimeCustomization.TabsPosition = DevExpress.XtraBars.Docking.TabsPosition.Right
        Me.RuntimeCustomization.Text = "Runtime Customization"
        '
        'DockPanel3_Container
        '
        Me.DockPanel3_Container.Controls.Add(Me.NavBarControl1)
        Me.DockPanel3_Container.Location = New System.Drawing.Point(4, 23)
        Me.DockPanel3_Container.Name = "DockPanel3_Container"
        Me.DockPanel3_Container.Size = New System.Drawing.Size(269, 444)
        Me.DockPanel3_Container.TabIndex = 0
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.nbg_SelectLevel
        Me.NavBarControl1.Controls.Add(Me.nbgrcont_SelectLevel)
        Me.NavBarControl1.Controls.Add(Me.nbgcont_AutoFilter)
        Me.NavBarControl1.Controls.Add(Me.nbgcont_StyleConditions)
        Me.NavBarControl1.Controls.Add(Me.nbgcont_IntervalGrouping)
        Me.NavBarControl1.Controls.Add(Me.nbgcont_FormulaColumn)
        Me.NavBarControl1.Controls.Add(Me.nbgc_EditRemoFormula)
        Me.NavBarControl1.Controls.Add(Me.nbgcont_Paging)
        Me.NavBarControl1.Controls.Add(Me.nbgCont_DisplayFormat)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer1)
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.nbg_SelectLevel, Me.AutoFilter, Me.nbg_StyleConditions, Me.IntervalGrouping, Me.FormulaColumn, Me.AddRemFormulaCol, Me.nbg_Paging, Me.nbg_DisplayFormat, Me.NavBarGroup1})
        Me.NavBarControl1.Location = New System.Drawing.Point(0, 0)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = 269
        Me.NavBarControl1.Size = New System.Drawing.Size(269, 444)
        Me.NavBarControl1.TabIndex = 0
        Me.NavBarControl1.Text = "NavBarControl1"
        '
        'nbg_SelectLevel
        '
        Me.nbg_SelectLevel.Caption = "Select Level"
        Me.nbg_SelectLevel.ControlContainer = Me.nbgrcont_SelectLevel
        Me.nbg_SelectLevel.GroupClientHeight = 86
        Me.nbg_SelectLevel.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.nbg_SelectLevel.Name = "nbg_SelectLevel"
        '
        'nbgrcont_SelectLevel
        '
        Me.nbgrcont_SelectLevel.Controls.Add(Me.pnl_SelectLevel)
        Me.nbgrcont_SelectLevel.Name = "nbgrcont_SelectLevel"
        Me.nbgrcont_SelectLevel.Size = New System.Drawing.Size(261, 79)
        Me.nbgrcont_SelectLevel.TabIndex = 0
        '
        'pnl_SelectLevel
        '
        Me.pnl_SelectLevel.Controls.Add(Me.grp_SelectLevel)
        Me.pnl_SelectLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_SelectLevel.Location = New System.Drawing.Point(0, 0)
        Me.pnl_SelectLevel.Name = "pnl_SelectLevel"
        Me.pnl_SelectLevel.Size = New System.Drawing.Size(261, 79)
        Me.pnl_SelectLevel.TabIndex = 1
        '
        'grp_SelectLevel
        '
        Me.grp_SelectLevel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grp_SelectLevel.Controls.Add(Me.btnShowLevel)
        Me.grp_SelectLevel.Controls.Add(Me.tboLevelNames)
        Me.grp_SelectLevel.Controls.Add(Me.lbl_LvlNames)
        Me.grp_SelectLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grp_SelectLevel.Location = New System.Drawing.Point(2, 2)
        Me.grp_SelectLevel.Name = "grp_SelectLevel"
        Me.grp_SelectLevel.Size = New System.Drawing.Size(257, 75)
        Me.grp_SelectLevel.TabIndex = 0
        Me.grp_SelectLevel.Text = "GroupControl1"
        '
        'btnShowLevel
        '
        Me.btnShowLevel.Location = New System.Drawing.Point(60, 38)
        Me.btnShowLevel.Name = "btnShowLevel"
        Me.btnShowLevel.Size = New System.Drawing.Size(75, 23)
        Me.btnShowLevel.TabIndex = 2
        Me.btnShowLevel.Text = "Apply"
        '
        'tboLevelNames
        '
        Me.tboLevelNames.Location = New System.Drawing.Point(97, 12)
        Me.tboLevelNames.MenuManager = Me.BarManager1
        Me.tboLevelNames.Name = "tboLevelNames"
        Me.tboLevelNames.Size = New System.Drawing.Size(100, 20)
        Me.tboLevelNames.TabIndex = 1
        '
        'lbl_LvlNames
        '
        Me.lbl_LvlNames.Location = New System.Drawing.Point(12, 15)
        Me.lbl_LvlNames.Name = "lbl_LvlNames"
        Me.lbl_LvlNames.Size = New System.Drawing.Size(67, 13)
        Me.lbl_LvlNames.TabIndex = 0
        Me.lbl_LvlNames.Text = "Level Names :"
        '
        'nbgcont_AutoFilter
        '
        Me.nbgcont_AutoFilter.Controls.Add(Me.pnl_AutoFilter)
        Me.nbgcont_AutoFilter.Name = "nbgcont_AutoFilter"
        Me.nbgcont_AutoFilter.Size = New System.Drawing.Size(261, 76)
        Me.nbgcont_AutoFilter.TabIndex = 1
        '
        'pnl_AutoFilter
        '
        Me.pnl_AutoFilter.Controls.Add(Me.grp_AutoFilter)
        Me.pnl_AutoFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_AutoFilter.Location = New System.Drawing.Point(0, 0)
        Me.pnl_AutoFilter.Name = "pnl_AutoFilter"
        Me.pnl_AutoFilter.Size = New System.Drawing.Size(261, 76)
        Me.pnl_AutoFilter.TabIndex = 1
        '
        'grp_AutoFilter
        '
        Me.grp_AutoFilter.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grp_AutoFilter.Controls.Add(Me.btnRowFilter)
        Me.grp_AutoFilter.Controls.Add(Me.chkRowFilter)
        Me.grp_AutoFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grp_AutoFilter.Location = New System.Drawing.Point(2, 2)
        Me.grp_AutoFilter.Name = "grp_AutoFilter"
        Me.grp_AutoFilter.Size = New System.Drawing.Size(257, 72)
        Me.grp_AutoFilter.TabIndex = 0
        Me.grp_AutoFilter.Text = "GroupControl2"
        '
        'btnRowFilter
        '
        Me.btnRowFilter.Location = New System.Drawing.Point(91, 38)
        Me.btnRowFilter.Name = "btnRowFilter"
        Me.btnRowFilter.Size = New System.Drawing.Size(75, 23)
        Me.btnRowFilter.TabIndex = 1
        Me.btnRowFilter.Text = "Apply"
        '
        'chkRowFilter
        '
        Me.chkRowFilter.Location = New System.Drawing.Point(24, 13)
        Me.chkRowFilter.MenuManager = Me.BarManager1
        Me.chkRowFilter.Name = "chkRowFilter"
        Me.chkRowFilter.Size = New System.Drawing.Size(75, 19)
        Me.chkRowFilter.TabIndex = 0
        '
        'nbgcont_StyleConditions
        '
        Me.nbgcont_StyleConditions.Controls.Add(Me.pnl_StyleConditions)
        Me.nbgcont_StyleConditions.Name = "nbgcont_StyleConditions"
        Me.nbgcont_StyleConditions.Size = New System.Drawing.Size(261, 99)
        Me.nbgcont_StyleConditions.TabIndex = 2
        '
        'pnl_StyleConditions
        '
        Me.pnl_StyleConditions.Controls.Add(Me.grp_StyleConditions)
        Me.pnl_StyleConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_StyleConditions.Location = New System.Drawing.Point(0, 0)
        Me.pnl_StyleConditions.Name = "pnl_StyleConditions"
        Me.pnl_StyleConditions.Size = New System.Drawing.Size(261, 99)
        Me.pnl_StyleConditions.TabIndex = 1
        '
        'grp_StyleConditions
        '
        Me.grp_StyleConditions.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grp_StyleConditions.Controls.Add(Me.btnStyleConditions)
        Me.grp_StyleConditions.Controls.Add(Me.cboStyleCondition)
        Me.grp_StyleConditions.Controls.Add(Me.cboLevel)
        Me.grp_StyleConditions.Controls.Add(Me.LabelControl2)
        Me.grp_StyleConditions.Controls.Add(Me.LabelControl1)
        Me.grp_StyleConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grp_StyleConditions.Location = New System.Drawing.Point(2, 2)
        Me.grp_StyleConditions.Name = "grp_StyleConditions"
        Me.grp_StyleConditions.Size = New System.Drawing.Size(257, 95)
        Me.grp_StyleConditions.TabIndex = 0
        Me.grp_StyleConditions.Text = "GroupControl3"
        '
        'btnStyleConditions
        '
        Me.btnStyleConditions.Location = New System.Drawing.Point(42, 61)
        Me.btnStyleConditions.Name = "btnStyleConditions"
        Me.btnStyleConditions.Size = New System.Drawing.Size(112, 23)
        Me.btnStyleConditions.TabIndex = 4
        Me.btnStyleConditions.Text = "Set Condition"
        '
        'cboStyleCondition
        '
        Me.cboStyleCondition.AllowDrop = True
        Me.cboStyleCondition.EditValue = ""
        Me.cboStyleCondition.Location = New System.Drawing.Point(88, 35)
        Me.cboStyleCondition.MenuManager = Me.BarManager1
        Me.cboStyleCondition.Name = "cboStyleCondition"
        Me.cboStyleCondition.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStyleCondition.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboStyleCondition.Size = New System.Drawing.Size(125, 20)
        Me.cboStyleCondition.TabIndex = 3
        '
        'cboLevel
        '
        Me.cboLevel.AllowDrop = True
        Me.cboLevel.Location = New System.Drawing.Point(88, 7)
        Me.cboLevel.MenuManager = Me.BarManager1
        Me.cboLevel.Name = "cboLevel"
        Me.cboLevel.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboLevel.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboLevel.Size = New System.Drawing.Size(125, 20)
        Me.cboLevel.TabIndex = 2
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(54, 38)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(22, 13)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "Field"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(14, 11)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(64, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Select Level :"
        '
        'nbgcont_IntervalGrouping
        '
        Me.nbgcont_IntervalGrouping.Controls.Add(Me.pnl__IntervalGrouping)
        Me.nbgcont_IntervalGrouping.Name = "nbgcont_IntervalGrouping"
        Me.nbgcont_IntervalGrouping.Size = New System.Drawing.Size(261, 149)
        Me.nbgcont_IntervalGrouping.TabIndex = 3
        '
        'pnl__IntervalGrouping
        '
        Me.pnl__IntervalGrouping.Controls.Add(Me.grp_IntervalGrouping)
        Me.pnl__IntervalGrouping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl__IntervalGrouping.Location = New System.Drawing.Point(0, 0)
        Me.pnl__IntervalGrouping.Name = "pnl__IntervalGrouping"
        Me.pnl__IntervalGrouping.Size = New System.Drawing.Size(261, 149)
        Me.pnl__IntervalGrouping.TabIndex = 1
        '
        'grp_IntervalGrouping
        '
        Me.grp_IntervalGrouping.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grp_IntervalGrouping.Controls.Add(Me.cboAllFields)
        Me.grp_IntervalGrouping.Controls.Add(Me.lblInterval)
        Me.grp_IntervalGrouping.Controls.Add(Me.txtInterval)
        Me.grp_IntervalGrouping.Controls.Add(Me.cboNumberField)
        Me.grp_IntervalGrouping.Controls.Add(Me.cboStringField)
        Me.grp_IntervalGrouping.Controls.Add(Me.Label6)
        Me.grp_IntervalGrouping.Controls.Add(Me.cboLevelStyleFormat)
        Me.grp_IntervalGrouping.Controls.Add(Me.cboLevelIntervalGrouping)
        Me.grp_IntervalGrouping.Controls.Add(Me.cboDateField)
        Me.grp_IntervalGrouping.Controls.Add(Me.lblIntervalGrouping)
        Me.grp_IntervalGrouping.Controls.Add(Me.btnIntervalGrouping)
        Me.grp_IntervalGrouping.Controls.Add(Me.cboGroupinterval)
        Me.grp_IntervalGrouping.Controls.Add(Me.Label9)
        Me.grp_IntervalGrouping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grp_IntervalGrouping.Location = New System.Drawing.Point(2, 2)
        Me.grp_IntervalGrouping.Name = "grp_IntervalGrouping"
        Me.grp_IntervalGrouping.Size = New System.Drawing.Size(257, 145)
        Me.grp_IntervalGrouping.TabIndex = 0
        Me.grp_IntervalGrouping.Text = "GroupControl4"
        '
        'cboAllFields
        '
        Me.cboAllFields.Location = New System.Drawing.Point(112, 55)
        Me.cboAllFields.Name = "cboAllFields"
        Me.cboAllFields.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAllFields.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboAllFields.Size = New System.Drawing.Size(101, 20)
        Me.cboAllFields.TabIndex = 50
        Me.cboAllFields.Visible = False
        '
        'lblInterval
        '
        Me.lblInterval.Location = New System.Drawing.Point(25, 77)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(68, 20)
        Me.lblInterval.TabIndex = 49
        Me.lblInterval.Text = "Interval :"
        Me.lblInterval.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInterval
        '
        Me.txtInterval.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtInterval.Location = New System.Drawing.Point(112, 78)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Properties.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.txtInterval.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtInterval.Size = New System.Drawing.Size(101, 20)
        Me.txtInterval.TabIndex = 48
        '
        'cboNumberField
        '
        Me.cboNumberField.AllowDrop = True
        Me.cboNumberField.Location = New System.Drawing.Point(112, 55)
        Me.cboNumberField.Name = "cboNumberField"
        Me.cboNumberField.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboNumberField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboNumberField.Size = New System.Drawing.Size(101, 20)
        Me.cboNumberField.TabIndex = 47
        Me.cboNumberField.Visible = False
        '
        'cboStringField
        '
        Me.cboStringField.AllowDrop = True
        Me.cboStringField.Location = New System.Drawing.Point(112, 56)
        Me.cboStringField.Name = "cboStringField"
        Me.cboStringField.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStringField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboStringField.Size = New System.Drawing.Size(101, 20)
        Me.cboStringField.TabIndex = 46
        Me.cboStringField.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(23, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 20)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "Select Level :"
        '
        'cboLevelStyleFormat
        '
        Me.cboLevelStyleFormat.AllowDrop = True
        Me.cboLevelStyleFormat.Location = New System.Drawing.Point(148, 114)
        Me.cboLevelStyleFormat.Name = "cboLevelStyleFormat"
        Me.cboLevelStyleFormat.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboLevelStyleFormat.Size = New System.Drawing.Size(36, 20)
        Me.cboLevelStyleFormat.TabIndex = 41
        Me.cboLevelStyleFormat.Visible = False
        '
        'cboLevelIntervalGrouping
        '
        Me.cboLevelIntervalGrouping.AllowDrop = True
        Me.cboLevelIntervalGrouping.Location = New System.Drawing.Point(112, 7)
        Me.cboLevelIntervalGrouping.Name = "cboLevelIntervalGrouping"
        Me.cboLevelIntervalGrouping.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboLevelIntervalGrouping.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboLevelIntervalGrouping.Size = New System.Drawing.Size(101, 20)
        Me.cboLevelIntervalGrouping.TabIndex = 44
        '
        'cboDateField
        '
        Me.cboDateField.AllowDrop = True
        Me.cboDateField.Location = New System.Drawing.Point(112, 56)
        Me.cboDateField.Name = "cboDateField"
        Me.cboDateField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboDateField.Size = New System.Drawing.Size(101, 20)
        Me.cboDateField.TabIndex = 43
        '
        'lblIntervalGrouping
        '
        Me.lblIntervalGrouping.Location = New System.Drawing.Point(17, 54)
        Me.lblIntervalGrouping.Name = "lblIntervalGrouping"
        Me.lblIntervalGrouping.Size = New System.Drawing.Size(77, 20)
        Me.lblIntervalGrouping.TabIndex = 42
        Me.lblIntervalGrouping.Text = "Select Field :"
        Me.lblIntervalGrouping.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnIntervalGrouping
        '
        Me.btnIntervalGrouping.Location = New System.Drawing.Point(49, 103)
        Me.btnIntervalGrouping.Name = "btnIntervalGrouping"
        Me.btnIntervalGrouping.Size = New System.Drawing.Size(75, 23)
        Me.btnIntervalGrouping.TabIndex = 40
        Me.btnIntervalGrouping.Text = "Apply"
        '
        'cboGroupinterval
        '
        Me.cboGroupinterval.AllowDrop = True
        Me.cboGroupinterval.Location = New System.Drawing.Point(112, 32)
        Me.cboGroupinterval.Name = "cboGroupinterval"
        Me.cboGroupinterval.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboGroupinterval.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboGroupinterval.Size = New System.Drawing.Size(101, 20)
        Me.cboGroupinterval.TabIndex = 39
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 31)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 19)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "Group interval :"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nbgcont_FormulaColumn
        '
        Me.nbgcont_FormulaColumn.Controls.Add(Me.pnl__FormulaColumn)
        Me.nbgcont_FormulaColumn.Name = "nbgcont_FormulaColumn"
        Me.nbgcont_FormulaColumn.Size = New System.Drawing.Size(261, 140)
        Me.nbgcont_FormulaColumn.TabIndex = 4
        '
        'pnl__FormulaColumn
        '
        Me.pnl__FormulaColumn.Controls.Add(Me.grpc_FormulaColumn)
        Me.pnl__FormulaColumn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl__FormulaColumn.Location = New System.Drawing.Point(0, 0)
        Me.pnl__FormulaColumn.Name = "pnl__FormulaColumn"
        Me.pnl__FormulaColumn.Size = New System.Drawing.Size(261, 140)
        Me.pnl__FormulaColumn.TabIndex = 1
        '
        'grpc_FormulaColumn
        '
        Me.grpc_FormulaColumn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpc_FormulaColumn.Controls.Add(Me.txtbtnFormula)
        Me.grpc_FormulaColumn.Controls.Add(Me.lblSelectLevel)
        Me.grpc_FormulaColumn.Controls.Add(Me.cboLevelFormulaColumn)
        Me.grpc_FormulaColumn.Controls.Add(Me.btnFormula)
        Me.grpc_FormulaColumn.Controls.Add(Me.cboType)
        Me.grpc_FormulaColumn.Controls.Add(Me.Label20)
        Me.grpc_FormulaColumn.Controls.Add(Me.Label18)
        Me.grpc_FormulaColumn.Controls.Add(Me.txtName)
        Me.grpc_FormulaColumn.Controls.Add(Me.txtbtnFormulas)
        Me.grpc_FormulaColumn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpc_FormulaColumn.Location = New System.Drawing.Point(2, 2)
        Me.grpc_FormulaColumn.Name = "grpc_FormulaColumn"
        Me.grpc_FormulaColumn.Size = New System.Drawing.Size(257, 136)
        Me.grpc_FormulaColumn.TabIndex = 0
        Me.grpc_FormulaColumn.Text = "GroupControl5"
        '
        'txtbtnFormula
        '
        Me.txtbtnFormula.Location = New System.Drawing.Point(15, 79)
        Me.txtbtnFormula.MenuManager = Me.BarManager1
        Me.txtbtnFormula.Name = "txtbtnFormula"
        Me.txtbtnFormula.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtbtnFormula.Size = New System.Drawing.Size(218, 20)
        Me.txtbtnFormula.TabIndex = 59
        '
        'lblSelectLevel
        '
        Me.lblSelectLevel.Location = New System.Drawing.Point(12, 8)
        Me.lblSelectLevel.Name = "lblSelectLevel"
        Me.lblSelectLevel.Size = New System.Drawing.Size(73, 20)
        Me.lblSelectLevel.TabIndex = 58
        Me.lblSelectLevel.Text = "Select Level :"
        '
        'cboLevelFormulaColumn
        '
        Me.cboLevelFormulaColumn.AllowDrop = True
        Me.cboLevelFormulaColumn.Location = New System.Drawing.Point(100, 7)
        Me.cboLevelFormulaColumn.Name = "cboLevelFormulaColumn"
        Me.cboLevelFormulaColumn.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboLevelFormulaColumn.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboLevelFormulaColumn.Size = New System.Drawing.Size(133, 20)
        Me.cboLevelFormulaColumn.TabIndex = 57
        '
        'btnFormula
        '
        Me.btnFormula.Location = New System.Drawing.Point(72, 103)
        Me.btnFormula.Name = "btnFormula"
        Me.btnFormula.Size = New System.Drawing.Size(75, 23)
        Me.btnFormula.TabIndex = 56
        Me.btnFormula.Text = "Apply"
        '
        'cboType
        '
        Me.cboType.AllowDrop = True
        Me.cboType.Location = New System.Drawing.Point(100, 55)
        Me.cboType.Name = "cboType"
        Me.cboType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboType.Size = New System.Drawing.Size(133, 20)
        Me.cboType.TabIndex = 55
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(27, 53)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 19)
        Me.Label20.TabIndex = 54
        Me.Label20.Text = "Type :"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(28, 33)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(51, 19)
        Me.Label18.TabIndex = 53
        Me.Label18.Text = "Name :"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(100, 32)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(133, 20)
        Me.txtName.TabIndex = 52
        '
        'txtbtnFormulas
        '
        Me.txtbtnFormulas.Location = New System.Drawing.Point(15, 79)
        Me.txtbtnFormulas.Name = "txtbtnFormulas"
        CType(Me.txtbtnFormulas.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 50
        Me.txtbtnFormulas.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.txtbtnFormulas.Size = New System.Drawing.Size(219, 20)
        Me.txtbtnFormulas.TabIndex = 51
        Me.txtbtnFormulas.Visible = False
        '
        'nbgc_EditRemoFormula
        '
        Me.nbgc_EditRemoFormula.Controls.Add(Me.pnl_EditREmFormulaCol)
        Me.nbgc_EditRemoFormula.Name = "nbgc_EditRemoFormula"
        Me.nbgc_EditRemoFormula.Size = New System.Drawing.Size(261, 137)
        Me.nbgc_EditRemoFormula.TabIndex = 5
        '
        'pnl_EditREmFormulaCol
        '
        Me.pnl_EditREmFormulaCol.Controls.Add(Me.grpc_EditREmFormulaCol)
        Me.pnl_EditREmFormulaCol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_EditREmFormulaCol.Location = New System.Drawing.Point(0, 0)
        Me.pnl_EditREmFormulaCol.Name = "pnl_EditREmFormulaCol"
        Me.pnl_EditREmFormulaCol.Size = New System.Drawing.Size(261, 137)
        Me.pnl_EditREmFormulaCol.TabIndex = 1
        '
        'grpc_EditREmFormulaCol
        '
        Me.grpc_EditREmFormulaCol.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpc_EditREmFormulaCol.Controls.Add(Me.txtFormulaType)
        Me.grpc_EditREmFormulaCol.Controls.Add(Me.btnFormulaRemove)
        Me.grpc_EditREmFormulaCol.Controls.Add(Me.cboFormulaList)
        Me.grpc_EditREmFormulaCol.Controls.Add(Me.lblSelectLevelEdit)
        Me.grpc_EditREmFormulaCol.Controls.Add(Me.cboLevelFormulaColumnEdit)
        Me.grpc_EditREmFormulaCol.Controls.Add(Me.btnFormulaUpdate)
        Me.grpc_EditREmFormulaCol.Controls.Add(Me.cboTypeEdit)
        Me.grpc_EditREmFormulaCol.Controls.Add(Me.Label5)
        Me.grpc_EditREmFormulaCol.Controls.Add(Me.Label7)
        Me.grpc_EditREmFormulaCol.Controls.Add(Me.txtBtnFormulaEdit)
        Me.grpc_EditREmFormulaCol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpc_EditREmFormulaCol.Location = New System.Drawing.Point(2, 2)
        Me.grpc_EditREmFormulaCol.Name = "grpc_EditREmFormulaCol"
        Me.grpc_EditREmFormulaCol.Size = New System.Drawing.Size(257, 133)
        Me.grpc_EditREmFormulaCol.TabIndex = 0
        Me.grpc_EditREmFormulaCol.Text = "GroupControl6"
        '
        'txtFormulaType
        '
        Me.txtFormulaType.Enabled = False
        Me.txtFormulaType.Location = New System.Drawing.Point(85, 54)
        Me.txtFormulaType.Name = "txtFormulaType"
        Me.txtFormulaType.Size = New System.Drawing.Size(125, 20)
        Me.txtFormulaType.TabIndex = 54
        '
        'btnFormulaRemove
        '
        Me.btnFormulaRemove.Enabled = False
        Me.btnFormulaRemove.Location = New System.Drawing.Point(110, 101)
        Me.btnFormulaRemove.Name = "btnFormulaRemove"
        Me.btnFormulaRemove.Size = New System.Drawing.Size(75, 23)
        Me.btnFormulaRemove.TabIndex = 62
        Me.btnFormulaRemove.Text = "Remove"
        '
        'cboFormulaList
        '
        Me.cboFormulaList.AllowDrop = True
        Me.cboFormulaList.Location = New System.Drawing.Point(84, 31)
        Me.cboFormulaList.Name = "cboFormulaList"
        Me.cboFormulaList.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboFormulaList.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboFormulaList.Size = New System.Drawing.Size(126, 20)
        Me.cboFormulaList.TabIndex = 61
        '
        'lblSelectLevelEdit
        '
        Me.lblSelectLevelEdit.Location = New System.Drawing.Point(12, 7)
        Me.lblSelectLevelEdit.Name = "lblSelectLevelEdit"
        Me.lblSelectLevelEdit.Size = New System.Drawing.Size(73, 20)
        Me.lblSelectLevelEdit.TabIndex = 60
        Me.lblSelectLevelEdit.Text = "Select Level :"
        '
        'cboLevelFormulaColumnEdit
        '
        Me.cboLevelFormulaColumnEdit.AllowDrop = True
        Me.cboLevelFormulaColumnEdit.Location = New System.Drawing.Point(85, 7)
        Me.cboLevelFormulaColumnEdit.Name = "cboLevelFormulaColumnEdit"
        Me.cboLevelFormulaColumnEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboLevelFormulaColumnEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboLevelFormulaColumnEdit.Size = New System.Drawing.Size(125, 20)
        Me.cboLevelFormulaColumnEdit.TabIndex = 59
        '
        'btnFormulaUpdate
        '
        Me.btnFormulaUpdate.Enabled = False
        Me.btnFormulaUpdate.Location = New System.Drawing.Point(31, 101)
        Me.btnFormulaUpdate.Name = "btnFormulaUpdate"
        Me.btnFormulaUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btnFormulaUpdate.TabIndex = 58
        Me.btnFormulaUpdate.Text = "Update"
        '
        'cboTypeEdit
        '
        Me.cboTypeEdit.AllowDrop = True
        Me.cboTypeEdit.Location = New System.Drawing.Point(84, 54)
        Me.cboTypeEdit.Name = "cboTypeEdit"
        Me.cboTypeEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboTypeEdit.Size = New System.Drawing.Size(101, 20)
        Me.cboTypeEdit.TabIndex = 57
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(27, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 19)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "Type :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(28, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 19)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Name :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBtnFormulaEdit
        '
        Me.txtBtnFormulaEdit.Location = New System.Drawing.Point(31, 77)
        Me.txtBtnFormulaEdit.Name = "txtBtnFormulaEdit"
        CType(Me.txtBtnFormulaEdit.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).MaxLength = 50
        Me.txtBtnFormulaEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.txtBtnFormulaEdit.Size = New System.Drawing.Size(179, 20)
        Me.txtBtnFormulaEdit.TabIndex = 53
        '
        'nbgcont_Paging
        '
        Me.nbgcont_Paging.Controls.Add(Me.pnl_Paging)
        Me.nbgcont_Paging.Name = "nbgcont_Paging"
        Me.nbgcont_Paging.Size = New System.Drawing.Size(261, 99)
        Me.nbgcont_Paging.TabIndex = 6
        '
        'pnl_Paging
        '
        Me.pnl_Paging.Controls.Add(Me.gc_Paging)
        Me.pnl_Paging.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Paging.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Paging.Name = "pnl_Paging"
        Me.pnl_Paging.Size = New System.Drawing.Size(261, 99)
        Me.pnl_Paging.TabIndex = 1
        '
        'gc_Paging
        '
        Me.gc_Paging.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gc_Paging.Controls.Add(Me.lbl_pageno)
        Me.gc_Paging.Controls.Add(Me.Label11)
        Me.gc_Paging.Controls.Add(Me.lbl)
        Me.gc_Paging.Controls.Add(Me.btnNext)
        Me.gc_Paging.Controls.Add(Me.btn_prevPage)
        Me.gc_Paging.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gc_Paging.Location = New System.Drawing.Point(2, 2)
        Me.gc_Paging.Name = "gc_Paging"
        Me.gc_Paging.Size = New System.Drawing.Size(257, 95)
        Me.gc_Paging.TabIndex = 0
        Me.gc_Paging.Text = "GroupControl7"
        '
        'lbl_pageno
        '
        Me.lbl_pageno.AutoSize = True
        Me.lbl_pageno.Location = New System.Drawing.Point(135, 67)
        Me.lbl_pageno.Name = "lbl_pageno"
        Me.lbl_pageno.Size = New System.Drawing.Size(13, 13)
        Me.lbl_pageno.TabIndex = 41
        Me.lbl_pageno.Text = "1"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(73, 67)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "Page No:-"
        '
        'lbl
        '
        Me.lbl.Location = New System.Drawing.Point(26, 12)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(187, 19)
        Me.lbl.TabIndex = 39
        Me.lbl.Text = "Records : 1 - 5000"
        Me.lbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(122, 34)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 38
        Me.btnNext.Text = "Next Page"
        '
        'btn_prevPage
        '
        Me.btn_prevPage.Location = New System.Drawing.Point(32, 34)
        Me.btn_prevPage.Name = "btn_prevPage"
        Me.btn_prevPage.Size = New System.Drawing.Size(75, 23)
        Me.btn_prevPage.TabIndex = 37
        Me.btn_prevPage.Text = "Prev Page"
        '
        'nbgCont_DisplayFormat
        '
        Me.nbgCont_DisplayFormat.Controls.Add(Me.pnl__DisplayFormat)
        Me.nbgCont_DisplayFormat.Name = "nbgCont_DisplayFormat"
        Me.nbgCont_DisplayFormat.Size = New System.Drawing.Size(261, 141)
        Me.nbgCont_DisplayFormat.TabIndex = 7
        '
        'pnl__DisplayFormat
        '
        Me.pnl__DisplayFormat.Controls.Add(Me.grp_DisplayFormat)
        Me.pnl__DisplayFormat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl__DisplayFormat.Location = New System.Drawing.Point(0, 0)
        Me.pnl__DisplayFormat.Name = "pnl__DisplayFormat"
        Me.pnl__DisplayFormat.Size = New System.Drawing.Size(261, 141)
        Me.pnl__DisplayFormat.TabIndex = 1
        '
        'grp_DisplayFormat
        '
        Me.grp_DisplayFormat.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grp_DisplayFormat.Controls.Add(Me.btnDisplayFormatDef)
        Me.grp_DisplayFormat.Controls.Add(Me.Label8)
        Me.grp_DisplayFormat.Controls.Add(Me.cboLevelDisplayFormat)
        Me.grp_DisplayFormat.Controls.Add(Me.txtDisplayFormat)
        Me.grp_DisplayFormat.Controls.Add(Me.Label24)
        Me.grp_DisplayFormat.Controls.Add(Me.cboDisplayFmtField)
        Me.grp_DisplayFormat.Controls.Add(Me.Label23)
        Me.grp_DisplayFormat.Controls.Add(Me.cboDisplayFormat)
        Me.grp_DisplayFormat.Controls.Add(Me.btnDisplayFormat)
        Me.grp_DisplayFormat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grp_DisplayFormat.Location = New System.Drawing.Point(2, 2)
        Me.grp_DisplayFormat.Name = "grp_DisplayFormat"
        Me.grp_DisplayFormat.Size = New System.Drawing.Size(257, 137)
        Me.grp_DisplayFormat.TabIndex = 0
        '
        'btnDisplayFormatDef
        '
        Me.btnDisplayFormatDef.Location = New System.Drawing.Point(122, 94)
        Me.btnDisplayFormatDef.Name = "btnDisplayFormatDef"
        Me.btnDisplayFormatDef.Size = New System.Drawing.Size(99, 23)
        Me.btnDisplayFormatDef.TabIndex = 57
        Me.btnDisplayFormatDef.Text = "Apply Default"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 20)
        Me.Label8.TabIndex = 56
        Me.Label8.Text = "Select Level :"
        '
        'cboLevelDisplayFormat
        '
        Me.cboLevelDisplayFormat.AllowDrop = True
        Me.cboLevelDisplayFormat.Location = New System.Drawing.Point(93, 16)
        Me.cboLevelDisplayFormat.Name = "cboLevelDisplayFormat"
        Me.cboLevelDisplayFormat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboLevelDisplayFormat.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboLevelDisplayFormat.Size = New System.Drawing.Size(128, 20)
        Me.cboLevelDisplayFormat.TabIndex = 55
        '
        'txtDisplayFormat
        '
        Me.txtDisplayFormat.Location = New System.Drawing.Point(60, 66)
        Me.txtDisplayFormat.Name = "txtDisplayFormat"
        Me.txtDisplayFormat.Size = New System.Drawing.Size(83, 21)
        Me.txtDisplayFormat.TabIndex = 54
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 66)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(63, 23)
        Me.Label24.TabIndex = 53
        Me.Label24.Text = "Format :"
        '
        'cboDisplayFmtField
        '
        Me.cboDisplayFmtField.AllowDrop = True
        Me.cboDisplayFmtField.Location = New System.Drawing.Point(77, 40)
        Me.cboDisplayFmtField.Name = "cboDisplayFmtField"
        Me.cboDisplayFmtField.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDisplayFmtField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboDisplayFmtField.Size = New System.Drawing.Size(144, 20)
        Me.cboDisplayFmtField.TabIndex = 51
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(17, 43)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(54, 23)
        Me.Label23.TabIndex = 49
        Me.Label23.Text = "Field"
        '
        'cboDisplayFormat
        '
        Me.cboDisplayFormat.AllowDrop = True
        Me.cboDisplayFormat.Location = New System.Drawing.Point(149, 66)
        Me.cboDisplayFormat.Name = "cboDisplayFormat"
        Me.cboDisplayFormat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDisplayFormat.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboDisplayFormat.Size = New System.Drawing.Size(88, 20)
        Me.cboDisplayFormat.TabIndex = 50
        '
        'btnDisplayFormat
        '
        Me.btnDisplayFormat.Location = New System.Drawing.Point(39, 96)
        Me.btnDisplayFormat.Name = "btnDisplayFormat"
        Me.btnDisplayFormat.Size = New System.Drawing.Size(77, 23)
        Me.btnDisplayFormat.TabIndex = 52
        Me.btnDisplayFormat.Text = "Apply"
        '
        'NavBarGroupControlContainer1
        '
        Me.NavBarGroupControlContainer1.Controls.Add(Me.PanelControl1)
        Me.NavBarGroupControlContainer1.Name = "NavBarGroupControlContainer1"
        Me.NavBarGroupControlContainer1.Size = New System.Drawing.Size(233, 106)
        Me.NavBarGroupControlContainer1.TabIndex = 8
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.GroupControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(233, 106)
        Me.PanelControl1.TabIndex = 0
        '
        'GroupControl1
        '
        Me.GroupControl1.Location = New System.Drawing.Point(41, 17)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(200, 100)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "GroupControl1"
        Me.GroupControl1.Visible = False
        '
        'AutoFilter
        '
        Me.AutoFilter.Caption = "Auto Filter"
        Me.AutoFilter.ControlContainer = Me.nbgcont_AutoFilter
        Me.AutoFilter.GroupClientHeight = 83
        Me.AutoFilter.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.AutoFilter.Name = "AutoFilter"
        Me.AutoFilter.SmallImage = CType(resources.GetObject("AutoFilter.SmallImage"), System.Drawing.Image)
        '
        'nbg_StyleConditions
        '
        Me.nbg_StyleConditions.Caption = "Style Conditions"
        Me.nbg_StyleConditions.ControlContainer = Me.nbgcont_StyleConditions
        Me.nbg_StyleConditions.GroupClientHeight = 106
        Me.nbg_StyleConditions.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.nbg_StyleConditions.Name = "nbg_StyleConditions"
        Me.nbg_StyleConditions.SmallImage = CType(resources.GetObject("nbg_StyleConditions.SmallImage"), System.Drawing.Image)
        '
        'IntervalGrouping
        '
        Me.IntervalGrouping.Caption = "Interval Grouping"
        Me.IntervalGrouping.ControlContainer = Me.nbgcont_IntervalGrouping
        Me.IntervalGrouping.GroupClientHeight = 156
        Me.IntervalGrouping.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.IntervalGrouping.Name = "IntervalGrouping"
        Me.IntervalGrouping.SmallImage = CType(resources.GetObject("IntervalGrouping.SmallImage"), System.Drawing.Image)
        '
        'FormulaColumn
        '
        Me.FormulaColumn.Caption = "Formula Column"
        Me.FormulaColumn.ControlContainer = Me.nbgcont_FormulaColumn
        Me.FormulaColumn.GroupClientHeight = 147
        Me.FormulaColumn.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.FormulaColumn.Name = "FormulaColumn"
        Me.FormulaColumn.SmallImage = CType(resources.GetObject("FormulaColumn.SmallImage"), System.Drawing.Image)
        '
        'AddRemFormulaCol
        '
        Me.AddRemFormulaCol.Caption = "Edit / Remove Formula Column"
        Me.AddRemFormulaCol.ControlContainer = Me.nbgc_EditRemoFormula
        Me.AddRemFormulaCol.GroupClientHeight = 144
        Me.AddRemFormulaCol.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.AddRemFormulaCol.Name = "AddRemFormulaCol"
        Me.AddRemFormulaCol.SmallImage = CType(resources.GetObject("AddRemFormulaCol.SmallImage"), System.Drawing.Image)
        '
        'nbg_Paging
        '
        Me.nbg_Paging.Caption = "Paging"
        Me.nbg_Paging.ControlContainer = Me.nbgcont_Paging
        Me.nbg_Paging.Expanded = True
        Me.nbg_Paging.GroupClientHeight = 106
        Me.nbg_Paging.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.nbg_Paging.Name = "nbg_Paging"
        Me.nbg_Paging.Visible = False
        '
        'nbg_DisplayFormat
        '
        Me.nbg_DisplayFormat.Caption = "Display Format"
        Me.nbg_DisplayFormat.ControlContainer = Me.nbgCont_DisplayFormat
        Me.nbg_DisplayFormat.GroupClientHeight = 148
        Me.nbg_DisplayFormat.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.nbg_DisplayFormat.Name = "nbg_DisplayFormat"
        Me.nbg_DisplayFormat.SmallImage = CType(resources.GetObject("nbg_DisplayFormat.SmallImage"), System.Drawing.Image)
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Caption = "NavBarGroup1"
        Me.NavBarGroup1.ControlContainer = Me.NavBarGroupControlContainer1
        Me.NavBarGroup1.GroupClientHeight = 113
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup1.Name = "NavBarGroup1"
        Me.NavBarGroup1.Visible = False
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Magenta
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "")
        Me.imlToolBar.Images.SetKeyName(4, "")
        Me.imlToolBar.Images.SetKeyName(5, "")
        Me.imlToolBar.Images.SetKeyName(6, "")
        Me.imlToolBar.Images.SetKeyName(7, "")
        Me.imlToolBar.Images.SetKeyName(8, "")
        Me.imlToolBar.Images.SetKeyName(9, "")
        Me.imlToolBar.Images.SetKeyName(10, "")
        Me.imlToolBar.Images.SetKeyName(11, "")
        Me.imlToolBar.Images.SetKeyName(12, "")
        Me.imlToolBar.Images.SetKeyName(13, "")
        Me.imlToolBar.Images.SetKeyName(14, "")
        Me.imlToolBar.Images.SetKeyName(15, "")
        Me.imlToolBar.Images.SetKeyName(16, "")
        Me.imlToolBar.Images.SetKeyName(17, "")
        Me.imlToolBar.Images.SetKeyName(18, "")
        Me.imlToolBar.Images.SetKeyName(19, "")
        Me.imlToolBar.Images.SetKeyName(20, "")
        Me.imlToolBar.Images.SetKeyName(21, "")
        Me.imlToolBar.Images.SetKeyName(22, "")
        Me.imlToolBar.Images.SetKeyName(23, "")
        Me.imlToolBar.Images.SetKeyName(24, "")
        Me.imlToolBar.Images.SetKeyName(25, "")
        Me.imlToolBar.Images.SetKeyName(26, "")
        Me.imlToolBar.Images.SetKeyName(27, "")
        Me.imlToolBar.Images.SetKeyName(28, "")
        Me.imlToolBar.Images.SetKeyName(29, "")
        Me.imlToolBar.Images.SetKeyName(30, "")
        Me.imlToolBar.Images.SetKeyName(31, "")
        Me.imlToolBar.Images.SetKeyName(32, "")
        Me.imlToolBar.Images.SetKeyName(33, "")
        Me.imlToolBar.Images.SetKeyName(34, "")
        Me.imlToolBar.Images.SetKeyName(35, "")
        Me.imlToolBar.Images.SetKeyName(36, "")
        Me.imlToolBar.Images.SetKeyName(37, "")
        Me.imlToolBar.Images.SetKeyName(38, "")
        Me.imlToolBar.Images.SetKeyName(39, "")
        Me.imlToolBar.Images.SetKeyName(40, "")
        Me.imlToolBar.Images.SetKeyName(41, "")
        Me.imlToolBar.Images.SetKeyName(42, "")
        Me.imlToolBar.Images.SetKeyName(43, "")
        Me.imlToolBar.Images.SetKeyName(44, "")
        Me.imlToolBar.Images.SetKeyName(45, "")
        Me.imlToolBar.Images.SetKeyName(46, "")
        Me.imlToolBar.Images.SetKeyName(47, "")
        Me.imlToolBar.Images.SetKeyName(48, "")
        Me.imlToolBar.Images.SetKeyName(49, "")
        Me.imlToolBar.Images.SetKeyName(50, "Printer.ico")
        Me.imlToolBar.Images.SetKeyName(51, "runtime_customization2.gif")
        Me.imlToolBar.Images.SetKeyName(52, "preview1.jpg")
        Me.imlToolBar.Images.SetKeyName(53, "export1.jpg")
        Me.imlToolBar.Images.SetKeyName(54, "userformat4.png")
        Me.imlToolBar.Images.SetKeyName(55, "userformat1.png")
        Me.imlToolBar.Images.SetKeyName(56, "userformat2.png")
        Me.imlToolBar.Images.SetKeyName(57, "userformat3.png")
        Me.imlToolBar.Images.SetKeyName(58, "comments.png")
        Me.imlToolBar.Images.SetKeyName(59, "LoadMyDefault.png")
        Me.imlToolBar.Images.SetKeyName(60, "LoadLayout.png")
        Me.imlToolBar.Images.SetKeyName(61, "LoadMainDefault.png")
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbrgrouppanel, Me.tbrindicator, Me.tbrsummaryfot, Me.tbrgrpsummary, Me.tbrheader, Me.tbrbands, Me.tbrvertical, Me.tbrhorizontal, Me.tbrmulticol, Me.tbrfullexp, Me.tbrbestfit})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(23, 22)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.imlToolBar
        Me.ToolBar1.Location = New System.Drawing.Point(277, 55)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(890, 28)
        Me.ToolBar1.TabIndex = 32
        Me.ToolBar1.Visible = False
        '
        'tbrgrouppanel
        '
        Me.tbrgrouppanel.ImageIndex = 10
        Me.tbrgrouppanel.Name = "tbrgrouppanel"
        Me.tbrgrouppanel.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbrgrouppanel.Tag = "Show Group Panel"
        Me.tbrgrouppanel.ToolTipText = "Show Group Panel"
        '
        'tbrindicator
        '
        Me.tbrindicator.ImageIndex = 11
        Me.tbrindicator.Name = "tbrindicator"
        Me.tbrindicator.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbrindicator.Tag = "Show Indicator"
        Me.tbrindicator.ToolTipText = "Show Indicator"
        '
        'tbrsummaryfot
        '
        Me.tbrsummaryfot.ImageIndex = 6
        Me.tbrsummaryfot.Name = "tbrsummaryfot"
        Me.tbrsummaryfot.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbrsummaryfot.Tag = "Show Summary Footer"
        Me.tbrsummaryfot.ToolTipText = "Show Summary Footer"
        '
        'tbrgrpsummary
        '
        Me.tbrgrpsummary.ImageIndex = 6
        Me.tbrgrpsummary.Name = "tbrgrpsummary"
        Me.tbrgrpsummary.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbrgrpsummary.Tag = "Show Group Summary Footer"
        Me.tbrgrpsummary.ToolTipText = "Show Group Summary Footer"
        '
        'tbrheader
        '
        Me.tbrheader.ImageIndex = 10
        Me.tbrheader.Name = "tbrheader"
        Me.tbrheader.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbrheader.Tag = "Show Headers"
        Me.tbrheader.ToolTipText = "Show Headers"
        '
        'tbrbands
        '
        Me.tbrbands.ImageIndex = 11
        Me.tbrbands.Name = "tbrbands"
        Me.tbrbands.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbrbands.Tag = "Show Bands"
        Me.tbrbands.ToolTipText = "Show Bands"
        '
        'tbrvertical
        '
        Me.tbrvertical.ImageIndex = 4
        Me.tbrvertical.Name = "tbrvertical"
        Me.tbrvertical.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbrvertical.Tag = "Show Vertical Lines"
        Me.tbrvertical.ToolTipText = "Show Vertical Lines"
        '
        'tbrhorizontal
        '
        Me.tbrhorizontal.ImageIndex = 9
        Me.tbrhorizontal.Name = "tbrhorizontal"
        Me.tbrhorizontal.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbrhorizontal.Tag = "Show Horizontal Lines"
        Me.tbrhorizontal.ToolTipText = "Show Horizontal Lines"
        '
        'tbrmulticol
        '
        Me.tbrmulticol.ImageIndex = 5
        Me.tbrmulticol.Name = "tbrmulticol"
        Me.tbrmulticol.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbrmulticol.Tag = "Multiselection Row"
        Me.tbrmulticol.ToolTipText = "Multiselection Row"
        '
        'tbrfullexp
        '
        Me.tbrfullexp.ImageIndex = 5
        Me.tbrfullexp.Name = "tbrfullexp"
        Me.tbrfullexp.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbrfullexp.Tag = "Full Expand"
        Me.tbrfullexp.ToolTipText = "Full Expand"
        '
        'tbrbestfit
        '
        Me.tbrbestfit.ImageIndex = 4
        Me.tbrbestfit.Name = "tbrbestfit"
        Me.tbrbestfit.Tag = "BestFit"
        Me.tbrbestfit.ToolTipText = "BestFit"
        '
        'PrintingSystem1
        '
        Me.PrintingSystem1.Links.AddRange(New Object() {Me.PrintableComponentLink1})
        '
        'PrintableComponentLink1
        '
        Me.PrintableComponentLink1.ImageCollection.ImageStream = CType(resources.GetObject("PrintableComponentLink1.ImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.PrintableComponentLink1.PrintingSystem = Me.PrintingSystem1
        Me.PrintableComponentLink1.PrintingSystemBase = Me.PrintingSystem1
        '
        'imageList2
        '
        Me.imageList2.ImageStream = CType(resources.GetObject("imageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList2.TransparentColor = System.Drawing.Color.White
        Me.imageList2.Images.SetKeyName(0, "")
        Me.imageList2.Images.SetKeyName(1, "")
        Me.imageList2.Images.SetKeyName(2, "")
        Me.imageList2.Images.SetKeyName(3, "")
        Me.imageList2.Images.SetKeyName(4, "")
        Me.imageList2.Images.SetKeyName(5, "")
        Me.imageList2.Images.SetKeyName(6, "")
        Me.imageList2.Images.SetKeyName(7, "")
        Me.imageList2.Images.SetKeyName(8, "")
        Me.imageList2.Images.SetKeyName(9, "")
        Me.imageList2.Images.SetKeyName(10, "")
        Me.imageList2.Images.SetKeyName(11, "")
        Me.imageList2.Images.SetKeyName(12, "")
        Me.imageList2.Images.SetKeyName(13, "")
        Me.imageList2.Images.SetKeyName(14, "")
        Me.imageList2.Images.SetKeyName(15, "")
        Me.imageList2.Images.SetKeyName(16, "")
        Me.imageList2.Images.SetKeyName(17, "")
        Me.imageList2.Images.SetKeyName(18, "")
        Me.imageList2.Images.SetKeyName(19, "")
        Me.imageList2.Images.SetKeyName(20, "")
        Me.imageList2.Images.SetKeyName(21, "")
        Me.imageList2.Images.SetKeyName(22, "")
        Me.imageList2.Images.SetKeyName(23, "")
        Me.imageList2.Images.SetKeyName(24, "")
        Me.imageList2.Images.SetKeyName(25, "")
        Me.imageList2.Images.SetKeyName(26, "")
        Me.imageList2.Images.SetKeyName(27, "")
        Me.imageList2.Images.SetKeyName(28, "")
        Me.imageList2.Images.SetKeyName(29, "")
        Me.imageList2.Images.SetKeyName(30, "")
        Me.imageList2.Images.SetKeyName(31, "")
        Me.imageList2.Images.SetKeyName(32, "")
        Me.imageList2.Images.SetKeyName(33, "")
        Me.imageList2.Images.SetKeyName(34, "")
        Me.imageList2.Images.SetKeyName(35, "")
        Me.imageList2.Images.SetKeyName(36, "")
        Me.imageList2.Images.SetKeyName(37, "")
        Me.imageList2.Images.SetKeyName(38, "not-fixed.gif")
        Me.imageList2.Images.SetKeyName(39, "fix-left.gif")
        Me.imageList2.Images.SetKeyName(40, "fix-right.gif")
        '
        'MyGrid
        '
        Me.MyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyGrid.EmbeddedNavigator.Buttons.Append.Enabled = False
        Me.MyGrid.EmbeddedNavigator.Buttons.Append.Visible = False
        Me.MyGrid.EmbeddedNavigator.Buttons.CancelEdit.Enabled = False
        Me.MyGrid.EmbeddedNavigator.Buttons.CancelEdit.Visible = False
        Me.MyGrid.EmbeddedNavigator.Buttons.Edit.Enabled = False
        Me.MyGrid.EmbeddedNavigator.Buttons.Edit.Visible = False
        Me.MyGrid.EmbeddedNavigator.Buttons.EndEdit.Enabled = False
        Me.MyGrid.EmbeddedNavigator.Buttons.EndEdit.Visible = False
        Me.MyGrid.EmbeddedNavigator.Buttons.First.Tag = "First Value"
        Me.MyGrid.EmbeddedNavigator.Buttons.Last.Tag = "Last value"
        Me.MyGrid.EmbeddedNavigator.Buttons.Next.Tag = "Next Value"
        Me.MyGrid.EmbeddedNavigator.Buttons.NextPage.Tag = "Next Data"
        Me.MyGrid.EmbeddedNavigator.Buttons.NextPage.Visible = False
        Me.MyGrid.EmbeddedNavigator.Buttons.Prev.Tag = "Previous Data"
        Me.MyGrid.EmbeddedNavigator.Buttons.PrevPage.Visible = False
        Me.MyGrid.EmbeddedNavigator.Buttons.Remove.Enabled = False
        Me.MyGrid.EmbeddedNavigator.Buttons.Remove.Visible = False
        Me.MyGrid.Location = New System.Drawing.Point(277, 83)
        Me.MyGrid.MainView = Me.GridView1
        Me.MyGrid.Name = "MyGrid"
        Me.MyGrid.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repositoryItemLookUpEdit1, Me.repositoryItemCalcEdit1, Me.repositoryItemSpinEdit1, Me.repositoryItemPictureEdit1})
        Me.MyGrid.Size = New System.Drawing.Size(890, 443)
        Me.MyGrid.TabIndex = 47
        Me.MyGrid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1, Me.GridView2})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.MyGrid
        Me.GridView1.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsLayout.StoreAppearance = True
        Me.GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.ShowAlways
        '
        'repositoryItemLookUpEdit1
        '
        Me.repositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repositoryItemLookUpEdit1.Name = "repositoryItemLookUpEdit1"
        '
        'repositoryItemCalcEdit1
        '
        Me.repositoryItemCalcEdit1.AutoHeight = False
        Me.repositoryItemCalcEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repositoryItemCalcEdit1.Name = "repositoryItemCalcEdit1"
        '
        'repositoryItemSpinEdit1
        '
        Me.repositoryItemSpinEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.repositoryItemSpinEdit1.Name = "repositoryItemSpinEdit1"
        '
        'repositoryItemPictureEdit1
        '
        Me.repositoryItemPictureEdit1.Name = "repositoryItemPictureEdit1"
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.MyGrid
        Me.GridView2.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.GridView2.Name = "GridView2"
        '
        'FilterControl1
        '
        Me.FilterControl1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.FilterControl1.Location = New System.Drawing.Point(346, 354)
        Me.FilterControl1.Name = "FilterControl1"
        Me.FilterControl1.Size = New System.Drawing.Size(123, 105)
        Me.FilterControl1.TabIndex = 48
        Me.FilterControl1.Text = "FilterControl1"
        Me.FilterControl1.Visible = False
        '
        'FrmView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1167, 570)
        Me.Controls.Add(Me.MyGrid)
        Me.Controls.Add(Me.FilterControl1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.RuntimeCustomization)
        Me.Controls.Add(Me.hideContainerBottom)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "View Reader"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hideContainerBottom.ResumeLayout(False)
        Me.DockPanel2.ResumeLayout(False)
        Me.DockPanel2_Container.ResumeLayout(False)
        Me.DockPanel1.ResumeLayout(False)
        Me.RuntimeCustomization.ResumeLayout(False)
        Me.DockPanel3_Container.ResumeLayout(False)
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavBarControl1.ResumeLayout(False)
        Me.nbgrcont_SelectLevel.ResumeLayout(False)
        CType(Me.pnl_SelectLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_SelectLevel.ResumeLayout(False)
        CType(Me.grp_SelectLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_SelectLevel.ResumeLayout(False)
        Me.grp_SelectLevel.PerformLayout()
        CType(Me.tboLevelNames.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nbgcont_AutoFilter.ResumeLayout(False)
        CType(Me.pnl_AutoFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_AutoFilter.ResumeLayout(False)
        CType(Me.grp_AutoFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_AutoFilter.ResumeLayout(False)
        CType(Me.chkRowFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nbgcont_StyleConditions.ResumeLayout(False)
        CType(Me.pnl_StyleConditions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_StyleConditions.ResumeLayout(False)
        CType(Me.grp_StyleConditions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_StyleConditions.ResumeLayout(False)
        Me.grp_StyleConditions.PerformLayout()
        CType(Me.cboStyleCondition.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLevel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nbgcont_IntervalGrouping.ResumeLayout(False)
        CType(Me.pnl__IntervalGrouping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl__IntervalGrouping.ResumeLayout(False)
        CType(Me.grp_IntervalGrouping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_IntervalGrouping.ResumeLayout(False)
        CType(Me.cboAllFields.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInterval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNumberField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStringField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLevelStyleFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLevelIntervalGrouping.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDateField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGroupinterval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nbgcont_FormulaColumn.ResumeLayout(False)
        CType(Me.pnl__FormulaColumn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl__FormulaColumn.ResumeLayout(False)
        CType(Me.grpc_FormulaColumn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpc_FormulaColumn.ResumeLayout(False)
        CType(Me.txtbtnFormula.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLevelFormulaColumn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtbtnFormulas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nbgc_EditRemoFormula.ResumeLayout(False)
        CType(Me.pnl_EditREmFormulaCol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_EditREmFormulaCol.ResumeLayout(False)
        CType(Me.grpc_EditREmFormulaCol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpc_EditREmFormulaCol.ResumeLayout(False)
        CType(Me.txtFormulaType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFormulaList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLevelFormulaColumnEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTypeEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBtnFormulaEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nbgcont_Paging.ResumeLayout(False)
        CType(Me.pnl_Paging, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Paging.ResumeLayout(False)
        CType(Me.gc_Paging, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gc_Paging.ResumeLayout(False)
        Me.gc_Paging.PerformLayout()
        Me.nbgCont_DisplayFormat.ResumeLayout(False)
        CType(Me.pnl__DisplayFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl__DisplayFormat.ResumeLayout(False)
        CType(Me.grp_DisplayFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_DisplayFormat.ResumeLayout(False)
        Me.grp_DisplayFormat.PerformLayout()
        CType(Me.cboLevelDisplayFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDisplayFmtField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDisplayFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavBarGroupControlContainer1.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrintingSystem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repositoryItemCalcEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
