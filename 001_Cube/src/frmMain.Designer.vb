Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.Bar3 = New DevExpress.XtraBars.Bar
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem
        Me.iprintprevi = New DevExpress.XtraBars.BarButtonItem
        Me.iPrint = New DevExpress.XtraBars.BarButtonItem
        Me.BarBtnItmSave = New DevExpress.XtraBars.BarButtonItem
        Me.iExit = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem5 = New DevExpress.XtraBars.BarSubItem
        Me.ExpHtml = New DevExpress.XtraBars.BarButtonItem
        Me.ExpMHT = New DevExpress.XtraBars.BarButtonItem
        Me.ExpPDF = New DevExpress.XtraBars.BarButtonItem
        Me.ExpExcel = New DevExpress.XtraBars.BarButtonItem
        Me.ExpRTF = New DevExpress.XtraBars.BarButtonItem
        Me.ExpText = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem4 = New DevExpress.XtraBars.BarSubItem
        Me.btnEmailExcel = New DevExpress.XtraBars.BarButtonItem
        Me.btnEmailTEXT = New DevExpress.XtraBars.BarButtonItem
        Me.btnEmailHTML = New DevExpress.XtraBars.BarButtonItem
        Me.btnEmailPDF = New DevExpress.XtraBars.BarButtonItem
        Me.btnEmailMHT = New DevExpress.XtraBars.BarButtonItem
        Me.btnEmailRTF = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem
        Me.iShowColumnGrandTotals = New DevExpress.XtraBars.BarCheckItem
        Me.iShowColumnHeader = New DevExpress.XtraBars.BarCheckItem
        Me.iShowColumnTotals = New DevExpress.XtraBars.BarCheckItem
        Me.iShowDataHeaders = New DevExpress.XtraBars.BarCheckItem
        Me.iShowFilterHeaders = New DevExpress.XtraBars.BarCheckItem
        Me.iShowTotalSingleValue = New DevExpress.XtraBars.BarCheckItem
        Me.iShowGrdTotalSingleValue = New DevExpress.XtraBars.BarCheckItem
        Me.iShowRowGrandTotal = New DevExpress.XtraBars.BarCheckItem
        Me.iShowRowHeaders = New DevExpress.XtraBars.BarCheckItem
        Me.iShowRowTotals = New DevExpress.XtraBars.BarCheckItem
        Me.btnCellScrolling = New DevExpress.XtraBars.BarCheckItem
        Me.iExpandAll = New DevExpress.XtraBars.BarButtonItem
        Me.iExpandAllRows = New DevExpress.XtraBars.BarButtonItem
        Me.iExpandAllColumns = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem
        Me.btnRuntimeCustomization = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowChart = New DevExpress.XtraBars.BarCheckItem
        Me.BarChkItm_StyleConditions = New DevExpress.XtraBars.BarCheckItem
        Me.BarChkItm_FilterInfo = New DevExpress.XtraBars.BarCheckItem
        Me.chkShowDrillDown = New DevExpress.XtraBars.BarCheckItem
        Me.btnShowSummaryPanel = New DevExpress.XtraBars.BarButtonItem
        Me.btnshowhidecomments = New DevExpress.XtraBars.BarButtonItem
        Me.btnShowParameters = New DevExpress.XtraBars.BarButtonItem
        Me.btnSaveLayout = New DevExpress.XtraBars.BarButtonItem
        Me.btnRefresh = New DevExpress.XtraBars.BarButtonItem
        Me.btnSetMyDefault = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.hideContainerBottom = New DevExpress.XtraBars.Docking.AutoHideContainer
        Me.DockPanel6 = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel3_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.DockPanel1 = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.DockPanel2 = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel2_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.DockPanel3 = New DevExpress.XtraBars.Docking.DockPanel
        Me.ControlContainer2 = New DevExpress.XtraBars.Docking.ControlContainer
        Me.ChartPanel1 = New DevExpress.XtraBars.Docking.DockPanel
        Me.ControlContainer1 = New DevExpress.XtraBars.Docking.ControlContainer
        Me.ChartPanel = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel4_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.FilterInfo = New DevExpress.XtraBars.Docking.DockPanel
        Me.ControlContainer3 = New DevExpress.XtraBars.Docking.ControlContainer
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl
        Me.AddToCube = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer9 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_AddCube = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl9 = New DevExpress.XtraEditors.GroupControl
        Me.Label14 = New System.Windows.Forms.Label
        Me.cboAvailableFields = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label15 = New System.Windows.Forms.Label
        Me.cboArea = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnAddToCube = New DevExpress.XtraEditors.SimpleButton
        Me.RemoveCube = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer11 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_RemoveCube = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl12 = New DevExpress.XtraEditors.GroupControl
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboAvailableFields1 = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnRemovefromCube = New DevExpress.XtraEditors.SimpleButton
        Me.CreateGroup = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer2 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_CreateGroups = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl10 = New DevExpress.XtraEditors.GroupControl
        Me.lstFieldGroupList = New DevExpress.XtraEditors.ListBoxControl
        Me.btnAddToList = New DevExpress.XtraEditors.SimpleButton
        Me.btnRemoveFromList = New DevExpress.XtraEditors.SimpleButton
        Me.lstGroupList = New DevExpress.XtraEditors.ListBoxControl
        Me.btnCreateGroup = New DevExpress.XtraEditors.SimpleButton
        Me.RemoveGroup = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer10 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_RemoveGroup = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl11 = New DevExpress.XtraEditors.GroupControl
        Me.cboRemoveGroup = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnRemoveGroup = New DevExpress.XtraEditors.SimpleButton
        Me.SingleTotal = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer1 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_Single = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl8 = New DevExpress.XtraEditors.GroupControl
        Me.cboField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cboSummaryType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnSubmit = New DevExpress.XtraEditors.SimpleButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.cboFieldMultipalTotal = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnMultipalTotal = New DevExpress.XtraEditors.SimpleButton
        Me.Label17 = New System.Windows.Forms.Label
        Me.cboFieldHideMultipal = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnHideMultipalTotal = New DevExpress.XtraEditors.SimpleButton
        Me.SummaryVariation = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer3 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_SummaryVariation = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.Label11 = New System.Windows.Forms.Label
        Me.cboFieldForSummaryVariation = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label6 = New System.Windows.Forms.Label
        Me.cboSummaryVariationType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnSummaryVariationType = New DevExpress.XtraEditors.SimpleButton
        Me.TopValues = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer4 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_TopValues = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl
        Me.Label8 = New System.Windows.Forms.Label
        Me.cboValueforthefield = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboBasedOn = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label7 = New System.Windows.Forms.Label
        Me.spinShowTop = New DevExpress.XtraEditors.SpinEdit
        Me.chkTopValuesShowOthers = New DevExpress.XtraEditors.CheckEdit
        Me.btnShowTop = New DevExpress.XtraEditors.SimpleButton
        Me.SortBySummary = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer5 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl
        Me.Label12 = New System.Windows.Forms.Label
        Me.cboFieldSortFor = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Sortby = New System.Windows.Forms.Label
        Me.cboFieldSortBy = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnSortbySummary = New DevExpress.XtraEditors.SimpleButton
        Me.btnRemoveSortBySummary = New DevExpress.XtraEditors.SimpleButton
        Me.IntervalGrouping = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer6 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_InterValGrouping = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl5 = New DevExpress.XtraEditors.GroupControl
        Me.Label13 = New System.Windows.Forms.Label
        Me.cboDateField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label9 = New System.Windows.Forms.Label
        Me.cboGroupinterval = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnIntervalGrouping = New DevExpress.XtraEditors.SimpleButton
        Me.StyleCondition = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer7 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_Style = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl6 = New DevExpress.XtraEditors.GroupControl
        Me.Label10 = New System.Windows.Forms.Label
        Me.cboStyleCondition = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnStyleConditions = New DevExpress.XtraEditors.SimpleButton
        Me.btnPercentageColumn = New DevExpress.XtraEditors.SimpleButton
        Me.btnRemovePercentage = New DevExpress.XtraEditors.SimpleButton
        Me.cboPercetage = New DevExpress.XtraEditors.ComboBoxEdit
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer8 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl18 = New DevExpress.XtraEditors.GroupControl
        Me.Label23 = New System.Windows.Forms.Label
        Me.cboDisplayFmtField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label24 = New System.Windows.Forms.Label
        Me.cboDisplayFormat = New DevExpress.XtraEditors.ComboBoxEdit
        Me.txtDisplayFormat = New System.Windows.Forms.TextBox
        Me.btnDisplayFormat = New DevExpress.XtraEditors.SimpleButton
        Me.btnDisplayFormatDefault = New DevExpress.XtraEditors.SimpleButton
        Me.NavBarGroup2 = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer12 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_FormulaCol = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl16 = New DevExpress.XtraEditors.GroupControl
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtName = New DevExpress.XtraEditors.TextEdit
        Me.Label20 = New System.Windows.Forms.Label
        Me.cboType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtbtnFormula = New DevExpress.XtraEditors.ButtonEdit
        Me.chkOnActualData = New DevExpress.XtraEditors.CheckEdit
        Me.btnFormula = New DevExpress.XtraEditors.SimpleButton
        Me.NavBarGroup4 = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer13 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_EditFormulacol = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl17 = New DevExpress.XtraEditors.GroupControl
        Me.Label21 = New System.Windows.Forms.Label
        Me.cboFormulaList = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtBtnFormulaEdit = New DevExpress.XtraEditors.ButtonEdit
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtFormulaType = New DevExpress.XtraEditors.TextEdit
        Me.cboTypeEdit = New DevExpress.XtraEditors.ComboBoxEdit
        Me.chkOnActualData1 = New DevExpress.XtraEditors.CheckEdit
        Me.btnFormulaUpdate = New DevExpress.XtraEditors.SimpleButton
        Me.btnFormulaRemove = New DevExpress.XtraEditors.SimpleButton
        Me.FieldsCustomization = New DevExpress.XtraNavBar.NavBarGroup
        Me.NavBarGroupControlContainer14 = New DevExpress.XtraNavBar.NavBarGroupControlContainer
        Me.pnl_Chart = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl7 = New DevExpress.XtraEditors.GroupControl
        Me.labelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.comboChartType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.labelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.comboBoxEdit1 = New DevExpress.XtraEditors.ComboBoxEdit
        Me.checkShowPointLabels = New DevExpress.XtraEditors.CheckEdit
        Me.btnChartSettings = New DevExpress.XtraEditors.SimpleButton
        Me.PivotGridControl1 = New DevExpress.XtraPivotGrid.PivotGridControl
        Me.ChartControl1 = New DevExpress.XtraCharts.ChartControl
        Me.listView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.lstfilterinfo = New System.Windows.Forms.ListView
        Me.lstFilter = New System.Windows.Forms.ListBox
        Me.PrintingSystem1 = New DevExpress.XtraPrinting.PrintingSystem(Me.components)
        Me.PrintableComponentLink1 = New DevExpress.XtraPrinting.PrintableComponentLink(Me.components)
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.imageList3 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PivotGridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrintingSystem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPanel6.SuspendLayout()
        Me.DockPanel3_Container.SuspendLayout()
        Me.NavBarControl1.SuspendLayout()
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
        Me.BarManager1.Images = Me.imageList1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSubItem1, Me.iprintprevi, Me.iPrint, Me.BarBtnItmSave, Me.iExit, Me.BarSubItem5, Me.ExpHtml, Me.ExpMHT, Me.ExpPDF, Me.ExpExcel, Me.ExpRTF, Me.ExpText, Me.BarSubItem4, Me.btnEmailExcel, Me.btnEmailTEXT, Me.btnEmailHTML, Me.btnEmailPDF, Me.btnEmailMHT, Me.btnEmailRTF, Me.BarSubItem2, Me.iShowColumnGrandTotals, Me.iShowColumnHeader, Me.iShowColumnTotals, Me.iShowDataHeaders, Me.iShowFilterHeaders, Me.iShowTotalSingleValue, Me.iShowGrdTotalSingleValue, Me.iShowRowGrandTotal, Me.iShowRowHeaders, Me.iShowRowTotals, Me.btnCellScrolling, Me.iExpandAll, Me.iExpandAllRows, Me.iExpandAllColumns, Me.BarSubItem3, Me.btnRuntimeCustomization, Me.btnShowChart, Me.BarChkItm_StyleConditions, Me.BarChkItm_FilterInfo, Me.chkShowDrillDown, Me.btnShowSummaryPanel, Me.btnshowhidecomments, Me.btnShowParameters, Me.btnSaveLayout, Me.btnRefresh, Me.btnSetMyDefault, Me.BarButtonItem12})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 48
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem5), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem4)})
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 1
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnRuntimeCustomization), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowChart), New DevExpress.XtraBars.LinkPersistInfo(Me.BarChkItm_StyleConditions), New DevExpress.XtraBars.LinkPersistInfo(Me.BarChkItm_FilterInfo), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowParameters, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnItmSave, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSaveLayout), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRefresh), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSetMyDefault), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem12, True)})
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "&File"
        Me.BarSubItem1.Id = 1
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.iprintprevi), New DevExpress.XtraBars.LinkPersistInfo(Me.iPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnItmSave, True), New DevExpress.XtraBars.LinkPersistInfo(Me.iExit, True)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'iprintprevi
        '
        Me.iprintprevi.Caption = "Print Preview"
        Me.iprintprevi.Id = 2
        Me.iprintprevi.Name = "iprintprevi"
        '
        'iPrint
        '
        Me.iPrint.Caption = "&Print"
        Me.iPrint.Id = 3
        Me.iPrint.Name = "iPrint"
        '
        'BarBtnItmSave
        '
        Me.BarBtnItmSave.Caption = "Save"
        Me.BarBtnItmSave.Id = 4
        Me.BarBtnItmSave.Name = "BarBtnItmSave"
        Me.BarBtnItmSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'iExit
        '
        Me.iExit.Caption = "E&xit"
        Me.iExit.Id = 5
        Me.iExit.Name = "iExit"
        '
        'BarSubItem5
        '
        Me.BarSubItem5.Caption = "&Export"
        Me.BarSubItem5.Id = 6
        Me.BarSubItem5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ExpHtml), New DevExpress.XtraBars.LinkPersistInfo(Me.ExpMHT), New DevExpress.XtraBars.LinkPersistInfo(Me.ExpPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.ExpExcel), New DevExpress.XtraBars.LinkPersistInfo(Me.ExpRTF), New DevExpress.XtraBars.LinkPersistInfo(Me.ExpText)})
        Me.BarSubItem5.Name = "BarSubItem5"
        '
        'ExpHtml
        '
        Me.ExpHtml.Caption = "HTML"
        Me.ExpHtml.Id = 7
        Me.ExpHtml.Name = "ExpHtml"
        '
        'ExpMHT
        '
        Me.ExpMHT.Caption = "MHT"
        Me.ExpMHT.Id = 8
        Me.ExpMHT.Name = "ExpMHT"
        '
        'ExpPDF
        '
        Me.ExpPDF.Caption = "PDF"
        Me.ExpPDF.Id = 9
        Me.ExpPDF.Name = "ExpPDF"
        '
        'ExpExcel
        '
        Me.ExpExcel.Caption = "Excel"
        Me.ExpExcel.Id = 10
        Me.ExpExcel.Name = "ExpExcel"
        '
        'ExpRTF
        '
        Me.ExpRTF.Caption = "RTF"
        Me.ExpRTF.Id = 11
        Me.ExpRTF.Name = "ExpRTF"
        '
        'ExpText
        '
        Me.ExpText.Caption = "Text"
        Me.ExpText.Id = 12
        Me.ExpText.Name = "ExpText"
        '
        'BarSubItem4
        '
        Me.BarSubItem4.Caption = "E-&mail"
        Me.BarSubItem4.Id = 13
        Me.BarSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnEmailExcel), New DevExpress.XtraBars.LinkPersistInfo(Me.btnEmailTEXT), New DevExpress.XtraBars.LinkPersistInfo(Me.btnEmailHTML), New DevExpress.XtraBars.LinkPersistInfo(Me.btnEmailPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.btnEmailMHT), New DevExpress.XtraBars.LinkPersistInfo(Me.btnEmailRTF)})
        Me.BarSubItem4.Name = "BarSubItem4"
        '
        'btnEmailExcel
        '
        Me.btnEmailExcel.Caption = "Excel"
        Me.btnEmailExcel.Id = 14
        Me.btnEmailExcel.Name = "btnEmailExcel"
        '
        'btnEmailTEXT
        '
        Me.btnEmailTEXT.Caption = "Text"
        Me.btnEmailTEXT.Id = 15
        Me.btnEmailTEXT.Name = "btnEmailTEXT"
        '
        'btnEmailHTML
        '
        Me.btnEmailHTML.Caption = "HTML"
        Me.btnEmailHTML.Id = 16
        Me.btnEmailHTML.Name = "btnEmailHTML"
        '
        'btnEmailPDF
        '
        Me.btnEmailPDF.Caption = "PDF"
        Me.btnEmailPDF.Id = 17
        Me.btnEmailPDF.Name = "btnEmailPDF"
        '
        'btnEmailMHT
        '
        Me.btnEmailMHT.Caption = "MHT"
        Me.btnEmailMHT.Id = 18
        Me.btnEmailMHT.Name = "btnEmailMHT"
        '
        'btnEmailRTF
        '
        Me.btnEmailRTF.Caption = "RTF"
        Me.btnEmailRTF.Id = 19
        Me.btnEmailRTF.Name = "btnEmailRTF"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "&View"
        Me.BarSubItem2.Id = 20
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.iShowColumnGrandTotals), New DevExpress.XtraBars.LinkPersistInfo(Me.iShowColumnHeader), New DevExpress.XtraBars.LinkPersistInfo(Me.iShowColumnTotals), New DevExpress.XtraBars.LinkPersistInfo(Me.iShowDataHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.iShowFilterHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.iShowTotalSingleValue), New DevExpress.XtraBars.LinkPersistInfo(Me.iShowGrdTotalSingleValue), New DevExpress.XtraBars.LinkPersistInfo(Me.iShowRowGrandTotal), New DevExpress.XtraBars.LinkPersistInfo(Me.iShowRowHeaders), New DevExpress.XtraBars.LinkPersistInfo(Me.iShowRowTotals), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCellScrolling, True), New DevExpress.XtraBars.LinkPersistInfo(Me.iExpandAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.iExpandAllRows), New DevExpress.XtraBars.LinkPersistInfo(Me.iExpandAllColumns)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'iShowColumnGrandTotals
        '
        Me.iShowColumnGrandTotals.Caption = "Show Column Grand Totals"
        Me.iShowColumnGrandTotals.Checked = True
        Me.iShowColumnGrandTotals.Id = 21
        Me.iShowColumnGrandTotals.Name = "iShowColumnGrandTotals"
        '
        'iShowColumnHeader
        '
        Me.iShowColumnHeader.Caption = "Show Column Headers"
        Me.iShowColumnHeader.Checked = True
        Me.iShowColumnHeader.Id = 22
        Me.iShowColumnHeader.Name = "iShowColumnHeader"
        '
        'iShowColumnTotals
        '
        Me.iShowColumnTotals.Caption = "Show Column Totals"
        Me.iShowColumnTotals.Checked = True
        Me.iShowColumnTotals.Id = 23
        Me.iShowColumnTotals.Name = "iShowColumnTotals"
        '
        'iShowDataHeaders
        '
        Me.iShowDataHeaders.Caption = "Show Data Headers"
        Me.iShowDataHeaders.Checked = True
        Me.iShowDataHeaders.Id = 24
        Me.iShowDataHeaders.Name = "iShowDataHeaders"
        '
        'iShowFilterHeaders
        '
        Me.iShowFilterHeaders.Caption = "Show Filter Headers"
        Me.iShowFilterHeaders.Checked = True
        Me.iShowFilterHeaders.Id = 25
        Me.iShowFilterHeaders.Name = "iShowFilterHeaders"
        '
        'iShowTotalSingleValue
        '
        Me.iShowTotalSingleValue.Caption = "Show Totals For Single Values"
        Me.iShowTotalSingleValue.Id = 26
        Me.iShowTotalSingleValue.Name = "iShowTotalSingleValue"
        '
        'iShowGrdTotalSingleValue
        '
        Me.iShowGrdTotalSingleValue.Caption = "Show Grand Totals For Single Values"
        Me.iShowGrdTotalSingleValue.Id = 27
        Me.iShowGrdTotalSingleValue.Name = "iShowGrdTotalSingleValue"
        '
        'iShowRowGrandTotal
        '
        Me.iShowRowGrandTotal.Caption = "Show Row Grand Totals"
        Me.iShowRowGrandTotal.Checked = True
        Me.iShowRowGrandTotal.Id = 28
        Me.iShowRowGrandTotal.Name = "iShowRowGrandTotal"
        '
        'iShowRowHeaders
        '
        Me.iShowRowHeaders.Caption = "Show Row Headers"
        Me.iShowRowHeaders.Checked = True
        Me.iShowRowHeaders.Id = 29
        Me.iShowRowHeaders.Name = "iShowRowHeaders"
        '
        'iShowRowTotals
        '
        Me.iShowRowTotals.Caption = "Show Row Totals"
        Me.iShowRowTotals.Checked = True
        Me.iShowRowTotals.Id = 30
        Me.iShowRowTotals.Name = "iShowRowTotals"
        '
        'btnCellScrolling
        '
        Me.btnCellScrolling.Caption = "Cell Scrolling"
        Me.btnCellScrolling.Id = 31
        Me.btnCellScrolling.Name = "btnCellScrolling"
        '
        'iExpandAll
        '
        Me.iExpandAll.Caption = "Expand All"
        Me.iExpandAll.Id = 32
        Me.iExpandAll.Name = "iExpandAll"
        '
        'iExpandAllRows
        '
        Me.iExpandAllRows.Caption = "Expand All Rows"
        Me.iExpandAllRows.Id = 33
        Me.iExpandAllRows.Name = "iExpandAllRows"
        '
        'iExpandAllColumns
        '
        Me.iExpandAllColumns.Caption = "Expand All Columns"
        Me.iExpandAllColumns.Id = 34
        Me.iExpandAllColumns.Name = "iExpandAllColumns"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "&Options"
        Me.BarSubItem3.Id = 35
        Me.BarSubItem3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnRuntimeCustomization), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowChart), New DevExpress.XtraBars.LinkPersistInfo(Me.BarChkItm_StyleConditions), New DevExpress.XtraBars.LinkPersistInfo(Me.BarChkItm_FilterInfo), New DevExpress.XtraBars.LinkPersistInfo(Me.chkShowDrillDown, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowSummaryPanel), New DevExpress.XtraBars.LinkPersistInfo(Me.btnshowhidecomments)})
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'btnRuntimeCustomization
        '
        Me.btnRuntimeCustomization.Caption = "Runtime Customization"
        Me.btnRuntimeCustomization.Checked = True
        Me.btnRuntimeCustomization.Id = 36
        Me.btnRuntimeCustomization.Name = "btnRuntimeCustomization"
        '
        'btnShowChart
        '
        Me.btnShowChart.Caption = "Show Chart"
        Me.btnShowChart.Id = 37
        Me.btnShowChart.Name = "btnShowChart"
        '
        'BarChkItm_StyleConditions
        '
        Me.BarChkItm_StyleConditions.Caption = "Style Conditions"
        Me.BarChkItm_StyleConditions.Id = 38
        Me.BarChkItm_StyleConditions.Name = "BarChkItm_StyleConditions"
        '
        'BarChkItm_FilterInfo
        '
        Me.BarChkItm_FilterInfo.Caption = "Filter Information"
        Me.BarChkItm_FilterInfo.Id = 39
        Me.BarChkItm_FilterInfo.Name = "BarChkItm_FilterInfo"
        '
        'chkShowDrillDown
        '
        Me.chkShowDrillDown.Caption = "Show Drill Down"
        Me.chkShowDrillDown.Id = 40
        Me.chkShowDrillDown.Name = "chkShowDrillDown"
        Me.chkShowDrillDown.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnShowSummaryPanel
        '
        Me.btnShowSummaryPanel.Caption = "Summary Panel"
        Me.btnShowSummaryPanel.Id = 41
        Me.btnShowSummaryPanel.Name = "btnShowSummaryPanel"
        Me.btnShowSummaryPanel.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnshowhidecomments
        '
        Me.btnshowhidecomments.Caption = "Comments"
        Me.btnshowhidecomments.Id = 42
        Me.btnshowhidecomments.Name = "btnshowhidecomments"
        '
        'btnShowParameters
        '
        Me.btnShowParameters.Caption = "Source Files"
        Me.btnShowParameters.Id = 43
        Me.btnShowParameters.Name = "btnShowParameters"
        '
        'btnSaveLayout
        '
        Me.btnSaveLayout.Caption = "Save Layout"
        Me.btnSaveLayout.Id = 44
        Me.btnSaveLayout.Name = "btnSaveLayout"
        Me.btnSaveLayout.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnRefresh
        '
        Me.btnRefresh.Caption = "Refresh Report"
        Me.btnRefresh.Id = 45
        Me.btnRefresh.Name = "btnRefresh"
        '
        'btnSetMyDefault
        '
        Me.btnSetMyDefault.Caption = "SetLayoutAsMyDefault"
        Me.btnSetMyDefault.Id = 46
        Me.btnSetMyDefault.Name = "btnSetMyDefault"
        '
        'BarButtonItem12
        '
        Me.BarButtonItem12.Caption = "Exit"
        Me.BarButtonItem12.Id = 47
        Me.BarButtonItem12.Name = "BarButtonItem12"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Size = New System.Drawing.Size(1100, 50)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Size = New System.Drawing.Size(1100, 22)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 628)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 628)
        '
        'DockManager1
        '
        Me.DockManager1.AutoHideContainers.AddRange(New DevExpress.XtraBars.Docking.AutoHideContainer() {Me.hideContainerBottom})
        Me.DockManager1.Form = Me
        Me.DockManager1.HiddenPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockPanel1, Me.DockPanel3, Me.ChartPanel1, Me.DockPanel2, Me.FilterInfo, Me.ChartPanel})
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockPanel6})
        '
        'hideContainerBottom
        '
        Me.hideContainerBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.hideContainerBottom.Name = "hideContainerBottom"
        Me.hideContainerBottom.Size = New System.Drawing.Size(1100, 19)
        Me.hideContainerBottom.Visible = False
        '
        'DockPanel6
        '
        Me.DockPanel6.Controls.Add(Me.DockPanel3_Container)
        Me.DockPanel6.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPanel6.Name = "DockPanel6"
        Me.DockPanel6.OriginalSize = New System.Drawing.Size(280, 578)
        Me.DockPanel6.Size = New System.Drawing.Size(280, 578)
        Me.DockPanel6.Text = "Runtime Customization"
        Me.DockPanel6.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
        '
        'DockPanel3_Container
        '
        Me.DockPanel3_Container.Controls.Add(Me.NavBarControl1)
        Me.DockPanel3_Container.Name = "DockPanel3_Container"
        '
        'DockPanel1
        '
        Me.DockPanel1.Controls.Add(Me.DockPanel1_Container)
        Me.DockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPanel1.Name = "DockPanel1"
        Me.DockPanel1.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockPanel1.Size = New System.Drawing.Size(200, 200)
        Me.DockPanel1.Text = "DockPanel1"
        Me.DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        '
        'DockPanel2
        '
        Me.DockPanel2.Controls.Add(Me.DockPanel2_Container)
        Me.DockPanel2.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.DockPanel2.Name = "DockPanel2"
        Me.DockPanel2.OriginalSize = New System.Drawing.Size(300, 578)
        Me.DockPanel2.Size = New System.Drawing.Size(300, 578)
        Me.DockPanel2.Text = "Style Conditions"
        Me.DockPanel2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        '
        'DockPanel2_Container
        '
        Me.DockPanel2_Container.Controls.Add(Me.lstfilterinfo)
        Me.DockPanel2_Container.Name = "DockPanel2_Container"
        '
        'DockPanel3
        '
        Me.DockPanel3.Controls.Add(Me.ControlContainer2)
        Me.DockPanel3.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.DockPanel3.Name = "DockPanel3"
        Me.DockPanel3.OriginalSize = New System.Drawing.Size(800, 150)
        Me.DockPanel3.Size = New System.Drawing.Size(800, 150)
        Me.DockPanel3.Text = "Comments"
        Me.DockPanel3.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        '
        'ControlContainer2
        '
        Me.ControlContainer2.Controls.Add(Me.listView1)
        Me.ControlContainer2.Name = "ControlContainer2"
        '
        'ChartPanel1
        '
        Me.ChartPanel1.Controls.Add(Me.ControlContainer1)
        Me.ChartPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.ChartPanel1.Name = "ChartPanel1"
        Me.ChartPanel1.OriginalSize = New System.Drawing.Size(200, 200)
        Me.ChartPanel1.Size = New System.Drawing.Size(200, 200)
        Me.ChartPanel1.Text = "ChartPanel1"
        Me.ChartPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        '
        'ControlContainer1
        '
        Me.ControlContainer1.Name = "ControlContainer1"
        '
        'ChartPanel
        '
        Me.ChartPanel.Controls.Add(Me.DockPanel4_Container)
        Me.ChartPanel.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.ChartPanel.Name = "ChartPanel"
        Me.ChartPanel.OriginalSize = New System.Drawing.Size(800, 300)
        Me.ChartPanel.Size = New System.Drawing.Size(800, 300)
        Me.ChartPanel.Text = "Chart"
        Me.ChartPanel.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        '
        'DockPanel4_Container
        '
        Me.DockPanel4_Container.Controls.Add(Me.ChartControl1)
        Me.DockPanel4_Container.Name = "DockPanel4_Container"
        '
        'FilterInfo
        '
        Me.FilterInfo.Controls.Add(Me.ControlContainer3)
        Me.FilterInfo.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.FilterInfo.Name = "FilterInfo"
        Me.FilterInfo.OriginalSize = New System.Drawing.Size(300, 578)
        Me.FilterInfo.Size = New System.Drawing.Size(300, 578)
        Me.FilterInfo.Text = "Filter Information"
        Me.FilterInfo.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        '
        'ControlContainer3
        '
        Me.ControlContainer3.Controls.Add(Me.lstFilter)
        Me.ControlContainer3.Name = "ControlContainer3"
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.AddToCube
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer9)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer11)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer2)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer10)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer1)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer3)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer4)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer5)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer6)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer7)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer8)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer12)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer13)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupControlContainer14)
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.AddToCube, Me.RemoveCube, Me.CreateGroup, Me.RemoveGroup, Me.SingleTotal, Me.SummaryVariation, Me.TopValues, Me.SortBySummary, Me.IntervalGrouping, Me.StyleCondition, Me.NavBarGroup1, Me.NavBarGroup2, Me.NavBarGroup4, Me.FieldsCustomization})
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = 276
        Me.NavBarControl1.Size = New System.Drawing.Size(276, 554)
        Me.NavBarControl1.TabIndex = 0
        '
        'AddToCube
        '
        Me.AddToCube.Caption = "Add To Cube"
        Me.AddToCube.ControlContainer = Me.NavBarGroupControlContainer9
        Me.AddToCube.GroupClientHeight = 155
        Me.AddToCube.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.AddToCube.Name = "AddToCube"
        '
        'NavBarGroupControlContainer9
        '
        Me.NavBarGroupControlContainer9.Controls.Add(Me.pnl_AddCube)
        Me.NavBarGroupControlContainer9.Name = "NavBarGroupControlContainer9"
        '
        'pnl_AddCube
        '
        Me.pnl_AddCube.Controls.Add(Me.GroupControl9)
        Me.pnl_AddCube.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_AddCube.Name = "pnl_AddCube"
        '
        'GroupControl9
        '
        Me.GroupControl9.Controls.Add(Me.Label14)
        Me.GroupControl9.Controls.Add(Me.cboAvailableFields)
        Me.GroupControl9.Controls.Add(Me.Label15)
        Me.GroupControl9.Controls.Add(Me.cboArea)
        Me.GroupControl9.Controls.Add(Me.btnAddToCube)
        Me.GroupControl9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl9.Name = "GroupControl9"
        Me.GroupControl9.Text = "Add Field To Cube"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(6, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(236, 18)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Field"
        '
        'cboAvailableFields
        '
        Me.cboAvailableFields.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboAvailableFields.Location = New System.Drawing.Point(6, 48)
        Me.cboAvailableFields.Name = "cboAvailableFields"
        Me.cboAvailableFields.Size = New System.Drawing.Size(236, 20)
        Me.cboAvailableFields.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(6, 72)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(236, 18)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "Area"
        '
        'cboArea
        '
        Me.cboArea.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboArea.Location = New System.Drawing.Point(6, 96)
        Me.cboArea.Name = "cboArea"
        Me.cboArea.Size = New System.Drawing.Size(236, 20)
        Me.cboArea.TabIndex = 4
        '
        'btnAddToCube
        '
        Me.btnAddToCube.Location = New System.Drawing.Point(6, 120)
        Me.btnAddToCube.Name = "btnAddToCube"
        Me.btnAddToCube.Size = New System.Drawing.Size(236, 23)
        Me.btnAddToCube.TabIndex = 5
        Me.btnAddToCube.Text = "Add To Cube"
        '
        'RemoveCube
        '
        Me.RemoveCube.Caption = "Remove From Cube"
        Me.RemoveCube.ControlContainer = Me.NavBarGroupControlContainer11
        Me.RemoveCube.GroupClientHeight = 107
        Me.RemoveCube.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.RemoveCube.Name = "RemoveCube"
        '
        'NavBarGroupControlContainer11
        '
        Me.NavBarGroupControlContainer11.Controls.Add(Me.pnl_RemoveCube)
        Me.NavBarGroupControlContainer11.Name = "NavBarGroupControlContainer11"
        '
        'pnl_RemoveCube
        '
        Me.pnl_RemoveCube.Controls.Add(Me.GroupControl12)
        Me.pnl_RemoveCube.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_RemoveCube.Name = "pnl_RemoveCube"
        '
        'GroupControl12
        '
        Me.GroupControl12.Controls.Add(Me.Label3)
        Me.GroupControl12.Controls.Add(Me.cboAvailableFields1)
        Me.GroupControl12.Controls.Add(Me.btnRemovefromCube)
        Me.GroupControl12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl12.Name = "GroupControl12"
        Me.GroupControl12.Text = "Remove Field From Cube"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(236, 18)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Field"
        '
        'cboAvailableFields1
        '
        Me.cboAvailableFields1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboAvailableFields1.Location = New System.Drawing.Point(6, 48)
        Me.cboAvailableFields1.Name = "cboAvailableFields1"
        Me.cboAvailableFields1.Size = New System.Drawing.Size(236, 20)
        Me.cboAvailableFields1.TabIndex = 7
        '
        'btnRemovefromCube
        '
        Me.btnRemovefromCube.Location = New System.Drawing.Point(6, 72)
        Me.btnRemovefromCube.Name = "btnRemovefromCube"
        Me.btnRemovefromCube.Size = New System.Drawing.Size(236, 23)
        Me.btnRemovefromCube.TabIndex = 8
        Me.btnRemovefromCube.Text = "Remove From Cube"
        '
        'CreateGroup
        '
        Me.CreateGroup.Caption = "Create Group"
        Me.CreateGroup.ControlContainer = Me.NavBarGroupControlContainer2
        Me.CreateGroup.GroupClientHeight = 254
        Me.CreateGroup.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.CreateGroup.Name = "CreateGroup"
        '
        'NavBarGroupControlContainer2
        '
        Me.NavBarGroupControlContainer2.Controls.Add(Me.pnl_CreateGroups)
        Me.NavBarGroupControlContainer2.Name = "NavBarGroupControlContainer2"
        '
        'pnl_CreateGroups
        '
        Me.pnl_CreateGroups.Controls.Add(Me.GroupControl10)
        Me.pnl_CreateGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_CreateGroups.Name = "pnl_CreateGroups"
        '
        'GroupControl10
        '
        Me.GroupControl10.Controls.Add(Me.lstFieldGroupList)
        Me.GroupControl10.Controls.Add(Me.btnAddToList)
        Me.GroupControl10.Controls.Add(Me.btnRemoveFromList)
        Me.GroupControl10.Controls.Add(Me.lstGroupList)
        Me.GroupControl10.Controls.Add(Me.btnCreateGroup)
        Me.GroupControl10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl10.Name = "GroupControl10"
        Me.GroupControl10.Text = "Fields"
        '
        'lstFieldGroupList
        '
        Me.lstFieldGroupList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFieldGroupList.Location = New System.Drawing.Point(6, 24)
        Me.lstFieldGroupList.Name = "lstFieldGroupList"
        Me.lstFieldGroupList.Size = New System.Drawing.Size(236, 80)
        Me.lstFieldGroupList.TabIndex = 9
        '
        'btnAddToList
        '
        Me.btnAddToList.Location = New System.Drawing.Point(6, 108)
        Me.btnAddToList.Name = "btnAddToList"
        Me.btnAddToList.Size = New System.Drawing.Size(115, 23)
        Me.btnAddToList.TabIndex = 10
        Me.btnAddToList.Text = "Add To List"
        '
        'btnRemoveFromList
        '
        Me.btnRemoveFromList.Location = New System.Drawing.Point(127, 108)
        Me.btnRemoveFromList.Name = "btnRemoveFromList"
        Me.btnRemoveFromList.Size = New System.Drawing.Size(115, 23)
        Me.btnRemoveFromList.TabIndex = 11
        Me.btnRemoveFromList.Text = "Remove From List"
        '
        'lstGroupList
        '
        Me.lstGroupList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstGroupList.Location = New System.Drawing.Point(6, 135)
        Me.lstGroupList.Name = "lstGroupList"
        Me.lstGroupList.Size = New System.Drawing.Size(236, 80)
        Me.lstGroupList.TabIndex = 12
        '
        'btnCreateGroup
        '
        Me.btnCreateGroup.Location = New System.Drawing.Point(6, 219)
        Me.btnCreateGroup.Name = "btnCreateGroup"
        Me.btnCreateGroup.Size = New System.Drawing.Size(236, 23)
        Me.btnCreateGroup.TabIndex = 13
        Me.btnCreateGroup.Text = "Create Group"
        '
        'RemoveGroup
        '
        Me.RemoveGroup.Caption = "Remove Group"
        Me.RemoveGroup.ControlContainer = Me.NavBarGroupControlContainer10
        Me.RemoveGroup.GroupClientHeight = 83
        Me.RemoveGroup.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.RemoveGroup.Name = "RemoveGroup"
        '
        'NavBarGroupControlContainer10
        '
        Me.NavBarGroupControlContainer10.Controls.Add(Me.pnl_RemoveGroup)
        Me.NavBarGroupControlContainer10.Name = "NavBarGroupControlContainer10"
        '
        'pnl_RemoveGroup
        '
        Me.pnl_RemoveGroup.Controls.Add(Me.GroupControl11)
        Me.pnl_RemoveGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_RemoveGroup.Name = "pnl_RemoveGroup"
        '
        'GroupControl11
        '
        Me.GroupControl11.Controls.Add(Me.cboRemoveGroup)
        Me.GroupControl11.Controls.Add(Me.btnRemoveGroup)
        Me.GroupControl11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl11.Name = "GroupControl11"
        Me.GroupControl11.Text = "Group"
        '
        'cboRemoveGroup
        '
        Me.cboRemoveGroup.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboRemoveGroup.Location = New System.Drawing.Point(6, 24)
        Me.cboRemoveGroup.Name = "cboRemoveGroup"
        Me.cboRemoveGroup.Size = New System.Drawing.Size(236, 20)
        Me.cboRemoveGroup.TabIndex = 14
        '
        'btnRemoveGroup
        '
        Me.btnRemoveGroup.Location = New System.Drawing.Point(6, 48)
        Me.btnRemoveGroup.Name = "btnRemoveGroup"
        Me.btnRemoveGroup.Size = New System.Drawing.Size(236, 23)
        Me.btnRemoveGroup.TabIndex = 15
        Me.btnRemoveGroup.Text = "Remove Group"
        '
        'SingleTotal
        '
        Me.SingleTotal.Caption = "Summary"
        Me.SingleTotal.ControlContainer = Me.NavBarGroupControlContainer1
        Me.SingleTotal.GroupClientHeight = 257
        Me.SingleTotal.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.SingleTotal.Name = "SingleTotal"
        '
        'NavBarGroupControlContainer1
        '
        Me.NavBarGroupControlContainer1.Controls.Add(Me.pnl_Single)
        Me.NavBarGroupControlContainer1.Name = "NavBarGroupControlContainer1"
        '
        'pnl_Single
        '
        Me.pnl_Single.Controls.Add(Me.GroupControl8)
        Me.pnl_Single.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Single.Name = "pnl_Single"
        '
        'GroupControl8
        '
        Me.GroupControl8.Controls.Add(Me.cboField)
        Me.GroupControl8.Controls.Add(Me.cboSummaryType)
        Me.GroupControl8.Controls.Add(Me.btnSubmit)
        Me.GroupControl8.Controls.Add(Me.Label16)
        Me.GroupControl8.Controls.Add(Me.cboFieldMultipalTotal)
        Me.GroupControl8.Controls.Add(Me.btnMultipalTotal)
        Me.GroupControl8.Controls.Add(Me.Label17)
        Me.GroupControl8.Controls.Add(Me.cboFieldHideMultipal)
        Me.GroupControl8.Controls.Add(Me.btnHideMultipalTotal)
        Me.GroupControl8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl8.Name = "GroupControl8"
        Me.GroupControl8.Text = "Summary Type"
        '
        'cboField
        '
        Me.cboField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboField.Location = New System.Drawing.Point(6, 24)
        Me.cboField.Name = "cboField"
        Me.cboField.Size = New System.Drawing.Size(236, 20)
        Me.cboField.TabIndex = 16
        '
        'cboSummaryType
        '
        Me.cboSummaryType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboSummaryType.Location = New System.Drawing.Point(6, 48)
        Me.cboSummaryType.Name = "cboSummaryType"
        Me.cboSummaryType.Size = New System.Drawing.Size(236, 20)
        Me.cboSummaryType.TabIndex = 17
        '
        'btnSubmit
        '
        Me.btnSubmit.Location = New System.Drawing.Point(6, 72)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(236, 23)
        Me.btnSubmit.TabIndex = 18
        Me.btnSubmit.Text = "Apply"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(6, 99)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(236, 18)
        Me.Label16.TabIndex = 19
        Me.Label16.Text = "Show Multiple Totals For"
        '
        'cboFieldMultipalTotal
        '
        Me.cboFieldMultipalTotal.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboFieldMultipalTotal.Location = New System.Drawing.Point(6, 123)
        Me.cboFieldMultipalTotal.Name = "cboFieldMultipalTotal"
        Me.cboFieldMultipalTotal.Size = New System.Drawing.Size(236, 20)
        Me.cboFieldMultipalTotal.TabIndex = 20
        '
        'btnMultipalTotal
        '
        Me.btnMultipalTotal.Location = New System.Drawing.Point(6, 147)
        Me.btnMultipalTotal.Name = "btnMultipalTotal"
        Me.btnMultipalTotal.Size = New System.Drawing.Size(236, 23)
        Me.btnMultipalTotal.TabIndex = 21
        Me.btnMultipalTotal.Text = "Show Totals"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(6, 174)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(236, 18)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "Hide Multiple Totals For"
        '
        'cboFieldHideMultipal
        '
        Me.cboFieldHideMultipal.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboFieldHideMultipal.Location = New System.Drawing.Point(6, 198)
        Me.cboFieldHideMultipal.Name = "cboFieldHideMultipal"
        Me.cboFieldHideMultipal.Size = New System.Drawing.Size(236, 20)
        Me.cboFieldHideMultipal.TabIndex = 23
        '
        'btnHideMultipalTotal
        '
        Me.btnHideMultipalTotal.Location = New System.Drawing.Point(6, 222)
        Me.btnHideMultipalTotal.Name = "btnHideMultipalTotal"
        Me.btnHideMultipalTotal.Size = New System.Drawing.Size(236, 23)
        Me.btnHideMultipalTotal.TabIndex = 24
        Me.btnHideMultipalTotal.Text = "Hide Totals"
        '
        'SummaryVariation
        '
        Me.SummaryVariation.Caption = "Summary Variation"
        Me.SummaryVariation.ControlContainer = Me.NavBarGroupControlContainer3
        Me.SummaryVariation.GroupClientHeight = 155
        Me.SummaryVariation.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.SummaryVariation.Name = "SummaryVariation"
        '
        'NavBarGroupControlContainer3
        '
        Me.NavBarGroupControlContainer3.Controls.Add(Me.pnl_SummaryVariation)
        Me.NavBarGroupControlContainer3.Name = "NavBarGroupControlContainer3"
        '
        'pnl_SummaryVariation
        '
        Me.pnl_SummaryVariation.Controls.Add(Me.GroupControl2)
        Me.pnl_SummaryVariation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_SummaryVariation.Name = "pnl_SummaryVariation"
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.Label11)
        Me.GroupControl2.Controls.Add(Me.cboFieldForSummaryVariation)
        Me.GroupControl2.Controls.Add(Me.Label6)
        Me.GroupControl2.Controls.Add(Me.cboSummaryVariationType)
        Me.GroupControl2.Controls.Add(Me.btnSummaryVariationType)
        Me.GroupControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Text = "Summary Variation"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(236, 18)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Field"
        '
        'cboFieldForSummaryVariation
        '
        Me.cboFieldForSummaryVariation.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboFieldForSummaryVariation.Location = New System.Drawing.Point(6, 48)
        Me.cboFieldForSummaryVariation.Name = "cboFieldForSummaryVariation"
        Me.cboFieldForSummaryVariation.Size = New System.Drawing.Size(236, 20)
        Me.cboFieldForSummaryVariation.TabIndex = 26
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(236, 18)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Variation"
        '
        'cboSummaryVariationType
        '
        Me.cboSummaryVariationType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboSummaryVariationType.Location = New System.Drawing.Point(6, 96)
        Me.cboSummaryVariationType.Name = "cboSummaryVariationType"
        Me.cboSummaryVariationType.Size = New System.Drawing.Size(236, 20)
        Me.cboSummaryVariationType.TabIndex = 28
        '
        'btnSummaryVariationType
        '
        Me.btnSummaryVariationType.Location = New System.Drawing.Point(6, 120)
        Me.btnSummaryVariationType.Name = "btnSummaryVariationType"
        Me.btnSummaryVariationType.Size = New System.Drawing.Size(236, 23)
        Me.btnSummaryVariationType.TabIndex = 29
        Me.btnSummaryVariationType.Text = "Apply"
        '
        'TopValues
        '
        Me.TopValues.Caption = "Top Values"
        Me.TopValues.ControlContainer = Me.NavBarGroupControlContainer4
        Me.TopValues.GroupClientHeight = 227
        Me.TopValues.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.TopValues.Name = "TopValues"
        '
        'NavBarGroupControlContainer4
        '
        Me.NavBarGroupControlContainer4.Controls.Add(Me.pnl_TopValues)
        Me.NavBarGroupControlContainer4.Name = "NavBarGroupControlContainer4"
        '
        'pnl_TopValues
        '
        Me.pnl_TopValues.Controls.Add(Me.GroupControl3)
        Me.pnl_TopValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_TopValues.Name = "pnl_TopValues"
        '
        'GroupControl3
        '
        Me.GroupControl3.Controls.Add(Me.Label8)
        Me.GroupControl3.Controls.Add(Me.cboValueforthefield)
        Me.GroupControl3.Controls.Add(Me.Label1)
        Me.GroupControl3.Controls.Add(Me.cboBasedOn)
        Me.GroupControl3.Controls.Add(Me.Label7)
        Me.GroupControl3.Controls.Add(Me.spinShowTop)
        Me.GroupControl3.Controls.Add(Me.chkTopValuesShowOthers)
        Me.GroupControl3.Controls.Add(Me.btnShowTop)
        Me.GroupControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Text = "Top Values"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(236, 18)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "Show Top Values Of"
        '
        'cboValueforthefield
        '
        Me.cboValueforthefield.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboValueforthefield.Location = New System.Drawing.Point(6, 48)
        Me.cboValueforthefield.Name = "cboValueforthefield"
        Me.cboValueforthefield.Size = New System.Drawing.Size(236, 20)
        Me.cboValueforthefield.TabIndex = 31
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(236, 18)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Based On"
        '
        'cboBasedOn
        '
        Me.cboBasedOn.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboBasedOn.Location = New System.Drawing.Point(6, 96)
        Me.cboBasedOn.Name = "cboBasedOn"
        Me.cboBasedOn.Size = New System.Drawing.Size(236, 20)
        Me.cboBasedOn.TabIndex = 33
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(236, 18)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Count (negative for bottom)"
        '
        'spinShowTop
        '
        Me.spinShowTop.Properties.IsFloatValue = False
        Me.spinShowTop.Location = New System.Drawing.Point(6, 144)
        Me.spinShowTop.Name = "spinShowTop"
        Me.spinShowTop.Size = New System.Drawing.Size(236, 20)
        Me.spinShowTop.TabIndex = 35
        '
        'chkTopValuesShowOthers
        '
        Me.chkTopValuesShowOthers.Properties.Caption = "Show Others"
        Me.chkTopValuesShowOthers.Location = New System.Drawing.Point(6, 168)
        Me.chkTopValuesShowOthers.Name = "chkTopValuesShowOthers"
        Me.chkTopValuesShowOthers.Size = New System.Drawing.Size(236, 20)
        Me.chkTopValuesShowOthers.TabIndex = 36
        '
        'btnShowTop
        '
        Me.btnShowTop.Location = New System.Drawing.Point(6, 192)
        Me.btnShowTop.Name = "btnShowTop"
        Me.btnShowTop.Size = New System.Drawing.Size(236, 23)
        Me.btnShowTop.TabIndex = 37
        Me.btnShowTop.Text = "Show Top"
        '
        'SortBySummary
        '
        Me.SortBySummary.Caption = "Sort By Summary"
        Me.SortBySummary.ControlContainer = Me.NavBarGroupControlContainer5
        Me.SortBySummary.GroupClientHeight = 155
        Me.SortBySummary.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.SortBySummary.Name = "SortBySummary"
        '
        'NavBarGroupControlContainer5
        '
        Me.NavBarGroupControlContainer5.Controls.Add(Me.PanelControl1)
        Me.NavBarGroupControlContainer5.Name = "NavBarGroupControlContainer5"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.GroupControl4)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Name = "PanelControl1"
        '
        'GroupControl4
        '
        Me.GroupControl4.Controls.Add(Me.Label12)
        Me.GroupControl4.Controls.Add(Me.cboFieldSortFor)
        Me.GroupControl4.Controls.Add(Me.Sortby)
        Me.GroupControl4.Controls.Add(Me.cboFieldSortBy)
        Me.GroupControl4.Controls.Add(Me.btnSortbySummary)
        Me.GroupControl4.Controls.Add(Me.btnRemoveSortBySummary)
        Me.GroupControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.Text = "Sort By Summary"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(236, 18)
        Me.Label12.TabIndex = 38
        Me.Label12.Text = "Sort Field"
        '
        'cboFieldSortFor
        '
        Me.cboFieldSortFor.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboFieldSortFor.Location = New System.Drawing.Point(6, 48)
        Me.cboFieldSortFor.Name = "cboFieldSortFor"
        Me.cboFieldSortFor.Size = New System.Drawing.Size(236, 20)
        Me.cboFieldSortFor.TabIndex = 39
        '
        'Sortby
        '
        Me.Sortby.Location = New System.Drawing.Point(6, 72)
        Me.Sortby.Name = "Sortby"
        Me.Sortby.Size = New System.Drawing.Size(236, 18)
        Me.Sortby.TabIndex = 40
        Me.Sortby.Text = "By Summary Of"
        '
        'cboFieldSortBy
        '
        Me.cboFieldSortBy.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboFieldSortBy.Location = New System.Drawing.Point(6, 96)
        Me.cboFieldSortBy.Name = "cboFieldSortBy"
        Me.cboFieldSortBy.Size = New System.Drawing.Size(236, 20)
        Me.cboFieldSortBy.TabIndex = 41
        '
        'btnSortbySummary
        '
        Me.btnSortbySummary.Location = New System.Drawing.Point(6, 120)
        Me.btnSortbySummary.Name = "btnSortbySummary"
        Me.btnSortbySummary.Size = New System.Drawing.Size(115, 23)
        Me.btnSortbySummary.TabIndex = 42
        Me.btnSortbySummary.Text = "Sort"
        '
        'btnRemoveSortBySummary
        '
        Me.btnRemoveSortBySummary.Location = New System.Drawing.Point(127, 120)
        Me.btnRemoveSortBySummary.Name = "btnRemoveSortBySummary"
        Me.btnRemoveSortBySummary.Size = New System.Drawing.Size(115, 23)
        Me.btnRemoveSortBySummary.TabIndex = 43
        Me.btnRemoveSortBySummary.Text = "Remove Sort"
        '
        'IntervalGrouping
        '
        Me.IntervalGrouping.Caption = "Interval Grouping"
        Me.IntervalGrouping.ControlContainer = Me.NavBarGroupControlContainer6
        Me.IntervalGrouping.GroupClientHeight = 155
        Me.IntervalGrouping.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.IntervalGrouping.Name = "IntervalGrouping"
        '
        'NavBarGroupControlContainer6
        '
        Me.NavBarGroupControlContainer6.Controls.Add(Me.pnl_InterValGrouping)
        Me.NavBarGroupControlContainer6.Name = "NavBarGroupControlContainer6"
        '
        'pnl_InterValGrouping
        '
        Me.pnl_InterValGrouping.Controls.Add(Me.GroupControl5)
        Me.pnl_InterValGrouping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_InterValGrouping.Name = "pnl_InterValGrouping"
        '
        'GroupControl5
        '
        Me.GroupControl5.Controls.Add(Me.Label13)
        Me.GroupControl5.Controls.Add(Me.cboDateField)
        Me.GroupControl5.Controls.Add(Me.Label9)
        Me.GroupControl5.Controls.Add(Me.cboGroupinterval)
        Me.GroupControl5.Controls.Add(Me.btnIntervalGrouping)
        Me.GroupControl5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl5.Name = "GroupControl5"
        Me.GroupControl5.Text = "Date Interval Grouping"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(6, 24)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(236, 18)
        Me.Label13.TabIndex = 44
        Me.Label13.Text = "Date Field"
        '
        'cboDateField
        '
        Me.cboDateField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboDateField.Location = New System.Drawing.Point(6, 48)
        Me.cboDateField.Name = "cboDateField"
        Me.cboDateField.Size = New System.Drawing.Size(236, 20)
        Me.cboDateField.TabIndex = 45
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(236, 18)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "Interval"
        '
        'cboGroupinterval
        '
        Me.cboGroupinterval.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboGroupinterval.Location = New System.Drawing.Point(6, 96)
        Me.cboGroupinterval.Name = "cboGroupinterval"
        Me.cboGroupinterval.Size = New System.Drawing.Size(236, 20)
        Me.cboGroupinterval.TabIndex = 47
        '
        'btnIntervalGrouping
        '
        Me.btnIntervalGrouping.Location = New System.Drawing.Point(6, 120)
        Me.btnIntervalGrouping.Name = "btnIntervalGrouping"
        Me.btnIntervalGrouping.Size = New System.Drawing.Size(236, 23)
        Me.btnIntervalGrouping.TabIndex = 48
        Me.btnIntervalGrouping.Text = "Apply"
        '
        'StyleCondition
        '
        Me.StyleCondition.Caption = "Style Conditions"
        Me.StyleCondition.ControlContainer = Me.NavBarGroupControlContainer7
        Me.StyleCondition.GroupClientHeight = 158
        Me.StyleCondition.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.StyleCondition.Name = "StyleCondition"
        '
        'NavBarGroupControlContainer7
        '
        Me.NavBarGroupControlContainer7.Controls.Add(Me.pnl_Style)
        Me.NavBarGroupControlContainer7.Name = "NavBarGroupControlContainer7"
        '
        'pnl_Style
        '
        Me.pnl_Style.Controls.Add(Me.GroupControl6)
        Me.pnl_Style.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Style.Name = "pnl_Style"
        '
        'GroupControl6
        '
        Me.GroupControl6.Controls.Add(Me.Label10)
        Me.GroupControl6.Controls.Add(Me.cboStyleCondition)
        Me.GroupControl6.Controls.Add(Me.btnStyleConditions)
        Me.GroupControl6.Controls.Add(Me.btnPercentageColumn)
        Me.GroupControl6.Controls.Add(Me.btnRemovePercentage)
        Me.GroupControl6.Controls.Add(Me.cboPercetage)
        Me.GroupControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl6.Name = "GroupControl6"
        Me.GroupControl6.Text = "Style Conditions / Percentage"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(6, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(236, 18)
        Me.Label10.TabIndex = 49
        Me.Label10.Text = "Field"
        '
        'cboStyleCondition
        '
        Me.cboStyleCondition.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboStyleCondition.Location = New System.Drawing.Point(6, 48)
        Me.cboStyleCondition.Name = "cboStyleCondition"
        Me.cboStyleCondition.Size = New System.Drawing.Size(236, 20)
        Me.cboStyleCondition.TabIndex = 50
        '
        'btnStyleConditions
        '
        Me.btnStyleConditions.Location = New System.Drawing.Point(6, 72)
        Me.btnStyleConditions.Name = "btnStyleConditions"
        Me.btnStyleConditions.Size = New System.Drawing.Size(236, 23)
        Me.btnStyleConditions.TabIndex = 51
        Me.btnStyleConditions.Text = "Style Conditions"
        '
        'btnPercentageColumn
        '
        Me.btnPercentageColumn.Location = New System.Drawing.Point(6, 99)
        Me.btnPercentageColumn.Name = "btnPercentageColumn"
        Me.btnPercentageColumn.Size = New System.Drawing.Size(115, 23)
        Me.btnPercentageColumn.TabIndex = 52
        Me.btnPercentageColumn.Text = "Add % Column"
        '
        'btnRemovePercentage
        '
        Me.btnRemovePercentage.Location = New System.Drawing.Point(127, 99)
        Me.btnRemovePercentage.Name = "btnRemovePercentage"
        Me.btnRemovePercentage.Size = New System.Drawing.Size(115, 23)
        Me.btnRemovePercentage.TabIndex = 53
        Me.btnRemovePercentage.Text = "Remove % Column"
        '
        'cboPercetage
        '
        Me.cboPercetage.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboPercetage.Location = New System.Drawing.Point(6, 126)
        Me.cboPercetage.Name = "cboPercetage"
        Me.cboPercetage.Size = New System.Drawing.Size(236, 20)
        Me.cboPercetage.TabIndex = 54
        Me.cboPercetage.Visible = False
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Caption = "Display Format"
        Me.NavBarGroup1.ControlContainer = Me.NavBarGroupControlContainer8
        Me.NavBarGroup1.GroupClientHeight = 179
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'NavBarGroupControlContainer8
        '
        Me.NavBarGroupControlContainer8.Controls.Add(Me.PanelControl2)
        Me.NavBarGroupControlContainer8.Name = "NavBarGroupControlContainer8"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.GroupControl18)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Name = "PanelControl2"
        '
        'GroupControl18
        '
        Me.GroupControl18.Controls.Add(Me.Label23)
        Me.GroupControl18.Controls.Add(Me.cboDisplayFmtField)
        Me.GroupControl18.Controls.Add(Me.Label24)
        Me.GroupControl18.Controls.Add(Me.cboDisplayFormat)
        Me.GroupControl18.Controls.Add(Me.txtDisplayFormat)
        Me.GroupControl18.Controls.Add(Me.btnDisplayFormat)
        Me.GroupControl18.Controls.Add(Me.btnDisplayFormatDefault)
        Me.GroupControl18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl18.Name = "GroupControl18"
        Me.GroupControl18.Text = "Display Format"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(6, 24)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(236, 18)
        Me.Label23.TabIndex = 55
        Me.Label23.Text = "Field"
        '
        'cboDisplayFmtField
        '
        Me.cboDisplayFmtField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboDisplayFmtField.Location = New System.Drawing.Point(6, 48)
        Me.cboDisplayFmtField.Name = "cboDisplayFmtField"
        Me.cboDisplayFmtField.Size = New System.Drawing.Size(236, 20)
        Me.cboDisplayFmtField.TabIndex = 56
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(6, 72)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(236, 18)
        Me.Label24.TabIndex = 57
        Me.Label24.Text = "Format"
        '
        'cboDisplayFormat
        '
        Me.cboDisplayFormat.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboDisplayFormat.Location = New System.Drawing.Point(6, 96)
        Me.cboDisplayFormat.Name = "cboDisplayFormat"
        Me.cboDisplayFormat.Size = New System.Drawing.Size(236, 20)
        Me.cboDisplayFormat.TabIndex = 58
        '
        'txtDisplayFormat
        '
        Me.txtDisplayFormat.Location = New System.Drawing.Point(6, 120)
        Me.txtDisplayFormat.Name = "txtDisplayFormat"
        Me.txtDisplayFormat.Size = New System.Drawing.Size(236, 20)
        Me.txtDisplayFormat.TabIndex = 59
        '
        'btnDisplayFormat
        '
        Me.btnDisplayFormat.Location = New System.Drawing.Point(6, 144)
        Me.btnDisplayFormat.Name = "btnDisplayFormat"
        Me.btnDisplayFormat.Size = New System.Drawing.Size(115, 23)
        Me.btnDisplayFormat.TabIndex = 60
        Me.btnDisplayFormat.Text = "Apply"
        '
        'btnDisplayFormatDefault
        '
        Me.btnDisplayFormatDefault.Location = New System.Drawing.Point(127, 144)
        Me.btnDisplayFormatDefault.Name = "btnDisplayFormatDefault"
        Me.btnDisplayFormatDefault.Size = New System.Drawing.Size(115, 23)
        Me.btnDisplayFormatDefault.TabIndex = 61
        Me.btnDisplayFormatDefault.Text = "Default"
        '
        'NavBarGroup2
        '
        Me.NavBarGroup2.Caption = "Formula Column"
        Me.NavBarGroup2.ControlContainer = Me.NavBarGroupControlContainer12
        Me.NavBarGroup2.GroupClientHeight = 227
        Me.NavBarGroup2.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup2.Name = "NavBarGroup2"
        '
        'NavBarGroupControlContainer12
        '
        Me.NavBarGroupControlContainer12.Controls.Add(Me.pnl_FormulaCol)
        Me.NavBarGroupControlContainer12.Name = "NavBarGroupControlContainer12"
        '
        'pnl_FormulaCol
        '
        Me.pnl_FormulaCol.Controls.Add(Me.GroupControl16)
        Me.pnl_FormulaCol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_FormulaCol.Name = "pnl_FormulaCol"
        '
        'GroupControl16
        '
        Me.GroupControl16.Controls.Add(Me.Label18)
        Me.GroupControl16.Controls.Add(Me.txtName)
        Me.GroupControl16.Controls.Add(Me.Label20)
        Me.GroupControl16.Controls.Add(Me.cboType)
        Me.GroupControl16.Controls.Add(Me.Label2)
        Me.GroupControl16.Controls.Add(Me.txtbtnFormula)
        Me.GroupControl16.Controls.Add(Me.chkOnActualData)
        Me.GroupControl16.Controls.Add(Me.btnFormula)
        Me.GroupControl16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl16.Name = "GroupControl16"
        Me.GroupControl16.Text = "Add Formula Column"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(6, 24)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(236, 18)
        Me.Label18.TabIndex = 62
        Me.Label18.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(6, 48)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(236, 20)
        Me.txtName.TabIndex = 63
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(6, 72)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(236, 18)
        Me.Label20.TabIndex = 64
        Me.Label20.Text = "Type"
        '
        'cboType
        '
        Me.cboType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboType.Location = New System.Drawing.Point(6, 96)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(236, 20)
        Me.cboType.TabIndex = 65
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(236, 18)
        Me.Label2.TabIndex = 66
        Me.Label2.Text = "Formula"
        '
        'txtbtnFormula
        '
        Me.txtbtnFormula.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtbtnFormula.Location = New System.Drawing.Point(6, 144)
        Me.txtbtnFormula.Name = "txtbtnFormula"
        Me.txtbtnFormula.Size = New System.Drawing.Size(236, 20)
        Me.txtbtnFormula.TabIndex = 67
        '
        'chkOnActualData
        '
        Me.chkOnActualData.Properties.Caption = "On Actual Data"
        Me.chkOnActualData.Location = New System.Drawing.Point(6, 168)
        Me.chkOnActualData.Name = "chkOnActualData"
        Me.chkOnActualData.Size = New System.Drawing.Size(236, 20)
        Me.chkOnActualData.TabIndex = 68
        '
        'btnFormula
        '
        Me.btnFormula.Location = New System.Drawing.Point(6, 192)
        Me.btnFormula.Name = "btnFormula"
        Me.btnFormula.Size = New System.Drawing.Size(236, 23)
        Me.btnFormula.TabIndex = 69
        Me.btnFormula.Text = "Add Formula Column"
        '
        'NavBarGroup4
        '
        Me.NavBarGroup4.Caption = "Edit Formula Column"
        Me.NavBarGroup4.ControlContainer = Me.NavBarGroupControlContainer13
        Me.NavBarGroup4.GroupClientHeight = 251
        Me.NavBarGroup4.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup4.Name = "NavBarGroup4"
        '
        'NavBarGroupControlContainer13
        '
        Me.NavBarGroupControlContainer13.Controls.Add(Me.pnl_EditFormulacol)
        Me.NavBarGroupControlContainer13.Name = "NavBarGroupControlContainer13"
        '
        'pnl_EditFormulacol
        '
        Me.pnl_EditFormulacol.Controls.Add(Me.GroupControl17)
        Me.pnl_EditFormulacol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_EditFormulacol.Name = "pnl_EditFormulacol"
        '
        'GroupControl17
        '
        Me.GroupControl17.Controls.Add(Me.Label21)
        Me.GroupControl17.Controls.Add(Me.cboFormulaList)
        Me.GroupControl17.Controls.Add(Me.Label22)
        Me.GroupControl17.Controls.Add(Me.txtBtnFormulaEdit)
        Me.GroupControl17.Controls.Add(Me.Label4)
        Me.GroupControl17.Controls.Add(Me.txtFormulaType)
        Me.GroupControl17.Controls.Add(Me.cboTypeEdit)
        Me.GroupControl17.Controls.Add(Me.chkOnActualData1)
        Me.GroupControl17.Controls.Add(Me.btnFormulaUpdate)
        Me.GroupControl17.Controls.Add(Me.btnFormulaRemove)
        Me.GroupControl17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl17.Name = "GroupControl17"
        Me.GroupControl17.Text = "Edit / Remove Formula Column"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(6, 24)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(236, 18)
        Me.Label21.TabIndex = 70
        Me.Label21.Text = "Formula Column"
        '
        'cboFormulaList
        '
        Me.cboFormulaList.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboFormulaList.Location = New System.Drawing.Point(6, 48)
        Me.cboFormulaList.Name = "cboFormulaList"
        Me.cboFormulaList.Size = New System.Drawing.Size(236, 20)
        Me.cboFormulaList.TabIndex = 71
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(6, 72)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(236, 18)
        Me.Label22.TabIndex = 72
        Me.Label22.Text = "Formula (click to edit)"
        '
        'txtBtnFormulaEdit
        '
        Me.txtBtnFormulaEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtBtnFormulaEdit.Location = New System.Drawing.Point(6, 96)
        Me.txtBtnFormulaEdit.Name = "txtBtnFormulaEdit"
        Me.txtBtnFormulaEdit.Size = New System.Drawing.Size(236, 20)
        Me.txtBtnFormulaEdit.TabIndex = 73
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(236, 18)
        Me.Label4.TabIndex = 74
        Me.Label4.Text = "Type"
        '
        'txtFormulaType
        '
        Me.txtFormulaType.Properties.ReadOnly = True
        Me.txtFormulaType.Location = New System.Drawing.Point(6, 144)
        Me.txtFormulaType.Name = "txtFormulaType"
        Me.txtFormulaType.Size = New System.Drawing.Size(236, 20)
        Me.txtFormulaType.TabIndex = 75
        '
        'cboTypeEdit
        '
        Me.cboTypeEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboTypeEdit.Location = New System.Drawing.Point(6, 168)
        Me.cboTypeEdit.Name = "cboTypeEdit"
        Me.cboTypeEdit.Size = New System.Drawing.Size(236, 20)
        Me.cboTypeEdit.TabIndex = 76
        Me.cboTypeEdit.Visible = False
        '
        'chkOnActualData1
        '
        Me.chkOnActualData1.Properties.Caption = "On Actual Data"
        Me.chkOnActualData1.Location = New System.Drawing.Point(6, 192)
        Me.chkOnActualData1.Name = "chkOnActualData1"
        Me.chkOnActualData1.Size = New System.Drawing.Size(236, 20)
        Me.chkOnActualData1.TabIndex = 77
        '
        'btnFormulaUpdate
        '
        Me.btnFormulaUpdate.Location = New System.Drawing.Point(6, 216)
        Me.btnFormulaUpdate.Name = "btnFormulaUpdate"
        Me.btnFormulaUpdate.Size = New System.Drawing.Size(115, 23)
        Me.btnFormulaUpdate.TabIndex = 78
        Me.btnFormulaUpdate.Text = "Update"
        '
        'btnFormulaRemove
        '
        Me.btnFormulaRemove.Location = New System.Drawing.Point(127, 216)
        Me.btnFormulaRemove.Name = "btnFormulaRemove"
        Me.btnFormulaRemove.Size = New System.Drawing.Size(115, 23)
        Me.btnFormulaRemove.TabIndex = 79
        Me.btnFormulaRemove.Text = "Remove"
        '
        'FieldsCustomization
        '
        Me.FieldsCustomization.Caption = "Chart"
        Me.FieldsCustomization.ControlContainer = Me.NavBarGroupControlContainer14
        Me.FieldsCustomization.GroupClientHeight = 179
        Me.FieldsCustomization.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.FieldsCustomization.Name = "FieldsCustomization"
        '
        'NavBarGroupControlContainer14
        '
        Me.NavBarGroupControlContainer14.Controls.Add(Me.pnl_Chart)
        Me.NavBarGroupControlContainer14.Name = "NavBarGroupControlContainer14"
        '
        'pnl_Chart
        '
        Me.pnl_Chart.Controls.Add(Me.GroupControl7)
        Me.pnl_Chart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Chart.Name = "pnl_Chart"
        '
        'GroupControl7
        '
        Me.GroupControl7.Controls.Add(Me.labelControl2)
        Me.GroupControl7.Controls.Add(Me.comboChartType)
        Me.GroupControl7.Controls.Add(Me.labelControl1)
        Me.GroupControl7.Controls.Add(Me.comboBoxEdit1)
        Me.GroupControl7.Controls.Add(Me.checkShowPointLabels)
        Me.GroupControl7.Controls.Add(Me.btnChartSettings)
        Me.GroupControl7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl7.Name = "GroupControl7"
        Me.GroupControl7.Text = "Chart Settings"
        '
        'labelControl2
        '
        Me.labelControl2.Location = New System.Drawing.Point(6, 24)
        Me.labelControl2.Name = "labelControl2"
        Me.labelControl2.Size = New System.Drawing.Size(236, 18)
        Me.labelControl2.TabIndex = 80
        Me.labelControl2.Text = "Chart Type"
        '
        'comboChartType
        '
        Me.comboChartType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.comboChartType.Location = New System.Drawing.Point(6, 48)
        Me.comboChartType.Name = "comboChartType"
        Me.comboChartType.Size = New System.Drawing.Size(236, 20)
        Me.comboChartType.TabIndex = 81
        '
        'labelControl1
        '
        Me.labelControl1.Location = New System.Drawing.Point(6, 72)
        Me.labelControl1.Name = "labelControl1"
        Me.labelControl1.Size = New System.Drawing.Size(236, 18)
        Me.labelControl1.TabIndex = 82
        Me.labelControl1.Text = "Chart Data"
        '
        'comboBoxEdit1
        '
        Me.comboBoxEdit1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.comboBoxEdit1.Properties.Items.AddRange(New Object() {"Series In Columns", "Series In Rows"})
        Me.comboBoxEdit1.Location = New System.Drawing.Point(6, 96)
        Me.comboBoxEdit1.Name = "comboBoxEdit1"
        Me.comboBoxEdit1.Size = New System.Drawing.Size(236, 20)
        Me.comboBoxEdit1.TabIndex = 83
        Me.comboBoxEdit1.SelectedIndex = 0
        '
        'checkShowPointLabels
        '
        Me.checkShowPointLabels.Properties.Caption = "Show Point Labels"
        Me.checkShowPointLabels.Location = New System.Drawing.Point(6, 120)
        Me.checkShowPointLabels.Name = "checkShowPointLabels"
        Me.checkShowPointLabels.Size = New System.Drawing.Size(236, 20)
        Me.checkShowPointLabels.TabIndex = 84
        '
        'btnChartSettings
        '
        Me.btnChartSettings.Location = New System.Drawing.Point(6, 144)
        Me.btnChartSettings.Name = "btnChartSettings"
        Me.btnChartSettings.Size = New System.Drawing.Size(236, 23)
        Me.btnChartSettings.TabIndex = 85
        Me.btnChartSettings.Text = "Apply"
        '
        'PivotGridControl1
        '
        Me.PivotGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PivotGridControl1.Name = "PivotGridControl1"
        Me.PivotGridControl1.TabIndex = 0
        '
        'ChartControl1
        '
        Me.ChartControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartControl1.Name = "ChartControl1"
        '
        'listView1
        '
        Me.listView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.listView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listView1.Name = "listView1"
        Me.listView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Style Condition"
        Me.ColumnHeader1.Width = 600
        '
        'columnHeader4
        '
        Me.columnHeader4.Text = "Comment"
        Me.columnHeader4.Width = 300
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "User"
        Me.ColumnHeader5.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Date"
        Me.ColumnHeader6.Width = 100
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Level"
        Me.ColumnHeader7.Width = 100
        '
        'lstfilterinfo
        '
        Me.lstfilterinfo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstfilterinfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstfilterinfo.FullRowSelect = True
        Me.lstfilterinfo.Name = "lstfilterinfo"
        Me.lstfilterinfo.View = System.Windows.Forms.View.Details
        '
        'lstFilter
        '
        Me.lstFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFilter.Name = "lstFilter"
        '
        'PrintingSystem1
        '
        Me.PrintingSystem1.Links.AddRange(New Object() {Me.PrintableComponentLink1})
        '
        'PrintableComponentLink1
        '
        Me.PrintableComponentLink1.Component = Me.PivotGridControl1
        Me.PrintableComponentLink1.PrintingSystemBase = Me.PrintingSystem1
        '
        'imageList1
        '
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'imageList3
        '
        Me.imageList3.ImageStream = CType(resources.GetObject("imageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList3.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 700)
        Me.Controls.Add(Me.PivotGridControl1)
        Me.Controls.Add(Me.ChartPanel)
        Me.Controls.Add(Me.DockPanel3)
        Me.Controls.Add(Me.ChartPanel1)
        Me.Controls.Add(Me.FilterInfo)
        Me.Controls.Add(Me.DockPanel2)
        Me.Controls.Add(Me.DockPanel1)
        Me.Controls.Add(Me.DockPanel6)
        Me.Controls.Add(Me.hideContainerBottom)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cube"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPanel6.ResumeLayout(False)
        Me.DockPanel3_Container.ResumeLayout(False)
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavBarControl1.ResumeLayout(False)
        CType(Me.PivotGridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrintingSystem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
