namespace DataServer.Forms
{
    partial class frmRptLevel
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmRptLevel));
            this.grpRptLevel = new DevExpress.XtraEditors.GroupControl();
            this.splitContainerControl1 = new DevExpress.XtraEditors.SplitContainerControl();
            this.treeLstLevel = new DevExpress.XtraTreeList.TreeList();
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.btnAddLevel = new System.Windows.Forms.ToolStripMenuItem();
            this.btnRemoveLevel = new System.Windows.Forms.ToolStripMenuItem();
            this.grdTableLst = new DevExpress.XtraGrid.GridControl();
            this.gridView1 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.barManager1 = new DevExpress.XtraBars.BarManager(this.components);
            this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
            this.popupMenu1 = new DevExpress.XtraBars.PopupMenu(this.components);
            this.btnClose = new DevExpress.XtraEditors.SimpleButton();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.lsttblLst = new DevExpress.XtraEditors.ListBoxControl();
            this.btnCubeSet = new DevExpress.XtraEditors.SimpleButton();
            this.btnOK = new DevExpress.XtraEditors.SimpleButton();
            this.simpleButton2 = new DevExpress.XtraEditors.SimpleButton();
            this.txtQuery = new DevExpress.XtraEditors.MemoEdit();
            this.simpleButton1 = new DevExpress.XtraEditors.SimpleButton();
            this.cboServer = new DevExpress.XtraEditors.LookUpEdit();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.btnShowQry = new DevExpress.XtraEditors.SimpleButton();
            this.btnExecQuery = new DevExpress.XtraEditors.SimpleButton();
            this.btnReportCol = new DevExpress.XtraEditors.SimpleButton();
            this.btnRptBand = new DevExpress.XtraEditors.SimpleButton();
            this.spinEdit1 = new DevExpress.XtraEditors.SpinEdit();
            this.lblHeaderHeight = new DevExpress.XtraEditors.LabelControl();
            this.chkIsWrap = new DevExpress.XtraEditors.CheckEdit();
            this.chkAllowCardCaption = new DevExpress.XtraEditors.CheckEdit();
            this.cboCardCaptionFormat = new DevExpress.XtraEditors.ComboBoxEdit();
            this.ChildKeys = new DevExpress.XtraEditors.PopupContainerEdit();
            this.ParentKeys = new DevExpress.XtraEditors.PopupContainerEdit();
            this.cboLevelQuery = new DevExpress.XtraEditors.LookUpEdit();
            this.imgcboViewType = new DevExpress.XtraEditors.ImageComboBoxEdit();
            this.txtLevNm = new DevExpress.XtraEditors.TextEdit();
            this.txtParentLev = new DevExpress.XtraEditors.TextEdit();
            this.lblCardCap = new DevExpress.XtraEditors.LabelControl();
            this.lblChildKeys = new DevExpress.XtraEditors.LabelControl();
            this.lblParentKeys = new DevExpress.XtraEditors.LabelControl();
            this.lblLevQry = new DevExpress.XtraEditors.LabelControl();
            this.lblViewType = new DevExpress.XtraEditors.LabelControl();
            this.lblLevelNm = new DevExpress.XtraEditors.LabelControl();
            this.lblParentLvl = new DevExpress.XtraEditors.LabelControl();
            this.txtRptName = new DevExpress.XtraEditors.TextEdit();
            this.lblRptName = new DevExpress.XtraEditors.LabelControl();
            this.timer1 = new System.Windows.Forms.Timer(this.components);
            this.groupControl1 = new DevExpress.XtraEditors.GroupControl();
            ((System.ComponentModel.ISupportInitialize)(this.grpRptLevel)).BeginInit();
            this.grpRptLevel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainerControl1)).BeginInit();
            this.splitContainerControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.treeLstLevel)).BeginInit();
            this.contextMenuStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdTableLst)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.popupMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lsttblLst)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtQuery.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboServer.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.spinEdit1.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkIsWrap.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAllowCardCaption.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboCardCaptionFormat.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ChildKeys.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ParentKeys.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboLevelQuery.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgcboViewType.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLevNm.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtParentLev.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRptName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl1)).BeginInit();
            this.groupControl1.SuspendLayout();
            this.SuspendLayout();
            // 
            // grpRptLevel
            // 
            this.grpRptLevel.AppearanceCaption.Font = new System.Drawing.Font("Tahoma", 8.3F, System.Drawing.FontStyle.Bold);
            this.grpRptLevel.AppearanceCaption.Options.UseFont = true;
            this.grpRptLevel.Controls.Add(this.splitContainerControl1);
            this.grpRptLevel.Location = new System.Drawing.Point(0, 79);
            this.grpRptLevel.Name = "grpRptLevel";
            this.grpRptLevel.Size = new System.Drawing.Size(897, 500);
            this.grpRptLevel.TabIndex = 0;
            this.grpRptLevel.Text = "Set Report Levels";
            // 
            // splitContainerControl1
            // 
            this.splitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainerControl1.Location = new System.Drawing.Point(2, 21);
            this.splitContainerControl1.Name = "splitContainerControl1";
            this.splitContainerControl1.Panel1.Controls.Add(this.treeLstLevel);
            this.splitContainerControl1.Panel1.Text = "Panel1";
            this.splitContainerControl1.Panel2.Controls.Add(this.grdTableLst);
            this.splitContainerControl1.Panel2.Controls.Add(this.btnClose);
            this.splitContainerControl1.Panel2.Controls.Add(this.labelControl2);
            this.splitContainerControl1.Panel2.Controls.Add(this.lsttblLst);
            this.splitContainerControl1.Panel2.Controls.Add(this.btnCubeSet);
            this.splitContainerControl1.Panel2.Controls.Add(this.btnOK);
            this.splitContainerControl1.Panel2.Controls.Add(this.simpleButton2);
            this.splitContainerControl1.Panel2.Controls.Add(this.txtQuery);
            this.splitContainerControl1.Panel2.Controls.Add(this.simpleButton1);
            this.splitContainerControl1.Panel2.Controls.Add(this.cboServer);
            this.splitContainerControl1.Panel2.Controls.Add(this.labelControl1);
            this.splitContainerControl1.Panel2.Controls.Add(this.btnShowQry);
            this.splitContainerControl1.Panel2.Controls.Add(this.btnExecQuery);
            this.splitContainerControl1.Panel2.Controls.Add(this.btnReportCol);
            this.splitContainerControl1.Panel2.Controls.Add(this.btnRptBand);
            this.splitContainerControl1.Panel2.Controls.Add(this.spinEdit1);
            this.splitContainerControl1.Panel2.Controls.Add(this.lblHeaderHeight);
            this.splitContainerControl1.Panel2.Controls.Add(this.chkIsWrap);
            this.splitContainerControl1.Panel2.Controls.Add(this.chkAllowCardCaption);
            this.splitContainerControl1.Panel2.Controls.Add(this.cboCardCaptionFormat);
            this.splitContainerControl1.Panel2.Controls.Add(this.ChildKeys);
            this.splitContainerControl1.Panel2.Controls.Add(this.ParentKeys);
            this.splitContainerControl1.Panel2.Controls.Add(this.cboLevelQuery);
            this.splitContainerControl1.Panel2.Controls.Add(this.imgcboViewType);
            this.splitContainerControl1.Panel2.Controls.Add(this.txtLevNm);
            this.splitContainerControl1.Panel2.Controls.Add(this.txtParentLev);
            this.splitContainerControl1.Panel2.Controls.Add(this.lblCardCap);
            this.splitContainerControl1.Panel2.Controls.Add(this.lblChildKeys);
            this.splitContainerControl1.Panel2.Controls.Add(this.lblParentKeys);
            this.splitContainerControl1.Panel2.Controls.Add(this.lblLevQry);
            this.splitContainerControl1.Panel2.Controls.Add(this.lblViewType);
            this.splitContainerControl1.Panel2.Controls.Add(this.lblLevelNm);
            this.splitContainerControl1.Panel2.Controls.Add(this.lblParentLvl);
            this.splitContainerControl1.Panel2.Text = "Panel2";
            this.splitContainerControl1.Size = new System.Drawing.Size(893, 477);
            this.splitContainerControl1.SplitterPosition = 215;
            this.splitContainerControl1.TabIndex = 0;
            this.splitContainerControl1.Text = "splitContainerControl1";
            // 
            // treeLstLevel
            // 
            this.treeLstLevel.ContextMenuStrip = this.contextMenuStrip1;
            this.treeLstLevel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.treeLstLevel.Location = new System.Drawing.Point(0, 0);
            this.treeLstLevel.Name = "treeLstLevel";
            this.treeLstLevel.OptionsBehavior.Editable = false;
            this.treeLstLevel.Size = new System.Drawing.Size(215, 477);
            this.treeLstLevel.TabIndex = 0;
            this.treeLstLevel.AfterFocusNode += new DevExpress.XtraTreeList.NodeEventHandler(this.treeLstLevel_AfterFocusNode);
            this.treeLstLevel.FocusedNodeChanged += new DevExpress.XtraTreeList.FocusedNodeChangedEventHandler(this.treeLstLevel_FocusedNodeChanged);
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.btnAddLevel,
            this.btnRemoveLevel});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new System.Drawing.Size(148, 48);
            // 
            // btnAddLevel
            // 
            this.btnAddLevel.Name = "btnAddLevel";
            this.btnAddLevel.Size = new System.Drawing.Size(147, 22);
            this.btnAddLevel.Text = "Add Level";
            this.btnAddLevel.Click += new System.EventHandler(this.addLevelToolStripMenuItem_Click);
            // 
            // btnRemoveLevel
            // 
            this.btnRemoveLevel.Name = "btnRemoveLevel";
            this.btnRemoveLevel.Size = new System.Drawing.Size(147, 22);
            this.btnRemoveLevel.Text = "Remove Level";
            this.btnRemoveLevel.Click += new System.EventHandler(this.removeLevelToolStripMenuItem_Click);
            // 
            // grdTableLst
            // 
            this.grdTableLst.Location = new System.Drawing.Point(374, 114);
            this.grdTableLst.MainView = this.gridView1;
            this.grdTableLst.MenuManager = this.barManager1;
            this.grdTableLst.Name = "grdTableLst";
            this.grdTableLst.Size = new System.Drawing.Size(253, 219);
            this.grdTableLst.TabIndex = 39;
            this.grdTableLst.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView1});
            // 
            // gridView1
            // 
            this.gridView1.GridControl = this.grdTableLst;
            this.gridView1.Name = "gridView1";
            this.gridView1.OptionsBehavior.Editable = false;
            this.gridView1.OptionsView.ShowAutoFilterRow = true;
            this.gridView1.OptionsView.ShowGroupPanel = false;
            // 
            // barManager1
            // 
            this.barManager1.DockControls.Add(this.barDockControlTop);
            this.barManager1.DockControls.Add(this.barDockControlBottom);
            this.barManager1.DockControls.Add(this.barDockControlLeft);
            this.barManager1.DockControls.Add(this.barDockControlRight);
            this.barManager1.Form = this;
            this.barManager1.MaxItemId = 1;
            // 
            // barDockControlTop
            // 
            this.barDockControlTop.CausesValidation = false;
            this.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.barDockControlTop.Location = new System.Drawing.Point(0, 0);
            this.barDockControlTop.Size = new System.Drawing.Size(897, 0);
            // 
            // barDockControlBottom
            // 
            this.barDockControlBottom.CausesValidation = false;
            this.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.barDockControlBottom.Location = new System.Drawing.Point(0, 579);
            this.barDockControlBottom.Size = new System.Drawing.Size(897, 0);
            // 
            // barDockControlLeft
            // 
            this.barDockControlLeft.CausesValidation = false;
            this.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left;
            this.barDockControlLeft.Location = new System.Drawing.Point(0, 0);
            this.barDockControlLeft.Size = new System.Drawing.Size(0, 579);
            // 
            // barDockControlRight
            // 
            this.barDockControlRight.CausesValidation = false;
            this.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right;
            this.barDockControlRight.Location = new System.Drawing.Point(897, 0);
            this.barDockControlRight.Size = new System.Drawing.Size(0, 579);
            // 
            // popupMenu1
            // 
            this.popupMenu1.Manager = this.barManager1;
            this.popupMenu1.Name = "popupMenu1";
            // 
            // btnClose
            // 
            this.btnClose.Location = new System.Drawing.Point(353, 408);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(75, 23);
            this.btnClose.TabIndex = 38;
            this.btnClose.Text = "Cancel";
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // labelControl2
            // 
            this.labelControl2.Location = new System.Drawing.Point(586, 76);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Size = new System.Drawing.Size(52, 13);
            this.labelControl2.TabIndex = 37;
            this.labelControl2.Text = "Table List :";
            this.labelControl2.Visible = false;
            // 
            // lsttblLst
            // 
            this.lsttblLst.Appearance.Font = new System.Drawing.Font("Tahoma", 9.25F);
            this.lsttblLst.Appearance.Options.UseFont = true;
            this.lsttblLst.IncrementalSearch = true;
            this.lsttblLst.Location = new System.Drawing.Point(417, 76);
            this.lsttblLst.Name = "lsttblLst";
            this.lsttblLst.Size = new System.Drawing.Size(163, 22);
            this.lsttblLst.SortOrder = System.Windows.Forms.SortOrder.Ascending;
            this.lsttblLst.TabIndex = 36;
            this.lsttblLst.Visible = false;
            this.lsttblLst.SelectedIndexChanged += new System.EventHandler(this.lsttblLst_SelectedIndexChanged);
            this.lsttblLst.MouseDown += new System.Windows.Forms.MouseEventHandler(this.lstListBox_MouseDown);
            // 
            // btnCubeSet
            // 
            this.btnCubeSet.Location = new System.Drawing.Point(446, 408);
            this.btnCubeSet.Name = "btnCubeSet";
            this.btnCubeSet.Size = new System.Drawing.Size(163, 23);
            this.btnCubeSet.TabIndex = 35;
            this.btnCubeSet.Text = "Cube Settings";
            this.btnCubeSet.Visible = false;
            this.btnCubeSet.Click += new System.EventHandler(this.btnCubeSet_Click);
            // 
            // btnOK
            // 
            this.btnOK.Location = new System.Drawing.Point(256, 408);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(84, 23);
            this.btnOK.TabIndex = 34;
            this.btnOK.Text = "OK";
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click_1);
            // 
            // simpleButton2
            // 
            this.simpleButton2.Location = new System.Drawing.Point(114, 258);
            this.simpleButton2.Name = "simpleButton2";
            this.simpleButton2.Size = new System.Drawing.Size(96, 23);
            this.simpleButton2.TabIndex = 33;
            this.simpleButton2.Text = "Execute Query";
            this.simpleButton2.Click += new System.EventHandler(this.simpleButton2_Click);
            // 
            // txtQuery
            // 
            this.txtQuery.AllowDrop = true;
            this.txtQuery.Location = new System.Drawing.Point(114, 112);
            this.txtQuery.MenuManager = this.barManager1;
            this.txtQuery.Name = "txtQuery";
            this.txtQuery.Size = new System.Drawing.Size(226, 130);
            this.txtQuery.TabIndex = 32;
            this.txtQuery.EditValueChanged += new System.EventHandler(this.txtQuery_EditValueChanged);
            this.txtQuery.DragDrop += new System.Windows.Forms.DragEventHandler(this.txtQuery_DragDrop);
            this.txtQuery.DragEnter += new System.Windows.Forms.DragEventHandler(this.txtQuery_DragEnter);
            this.txtQuery.DragOver += new System.Windows.Forms.DragEventHandler(this.txtQuery_DragOver);
            this.txtQuery.MouseDown += new System.Windows.Forms.MouseEventHandler(this.txtQuery_MouseDown);
            // 
            // simpleButton1
            // 
            this.simpleButton1.Location = new System.Drawing.Point(600, 523);
            this.simpleButton1.Name = "simpleButton1";
            this.simpleButton1.Size = new System.Drawing.Size(75, 23);
            this.simpleButton1.TabIndex = 29;
            this.simpleButton1.Text = "Test Server";
            this.simpleButton1.Visible = false;
            this.simpleButton1.Click += new System.EventHandler(this.simpleButton1_Click);
            // 
            // cboServer
            // 
            this.cboServer.EditValue = "Select Server ...";
            this.cboServer.Location = new System.Drawing.Point(79, 526);
            this.cboServer.MenuManager = this.barManager1;
            this.cboServer.Name = "cboServer";
            this.cboServer.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cboServer.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("ServerId", "Server Id", 20, DevExpress.Utils.FormatType.None, "", false, DevExpress.Utils.HorzAlignment.Default),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("ServerName", "Server Name"),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("ServerRights", "Server Rights", 20, DevExpress.Utils.FormatType.None, "", false, DevExpress.Utils.HorzAlignment.Default)});
            this.cboServer.Properties.NullText = "Select Server ...";
            this.cboServer.Size = new System.Drawing.Size(125, 20);
            this.cboServer.TabIndex = 28;
            this.cboServer.Visible = false;
            this.cboServer.Click += new System.EventHandler(this.cboServer_Click);
            // 
            // labelControl1
            // 
            this.labelControl1.Location = new System.Drawing.Point(1, 529);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(64, 13);
            this.labelControl1.TabIndex = 27;
            this.labelControl1.Text = "Select Server";
            this.labelControl1.Visible = false;
            // 
            // btnShowQry
            // 
            this.btnShowQry.Location = new System.Drawing.Point(353, 16);
            this.btnShowQry.Name = "btnShowQry";
            this.btnShowQry.Size = new System.Drawing.Size(87, 25);
            this.btnShowQry.TabIndex = 26;
            this.btnShowQry.Text = "Show Query";
            this.btnShowQry.Visible = false;
            // 
            // btnExecQuery
            // 
            this.btnExecQuery.Location = new System.Drawing.Point(446, 16);
            this.btnExecQuery.Name = "btnExecQuery";
            this.btnExecQuery.Size = new System.Drawing.Size(87, 25);
            this.btnExecQuery.TabIndex = 24;
            this.btnExecQuery.Text = "Execute Query";
            this.btnExecQuery.Visible = false;
            this.btnExecQuery.Click += new System.EventHandler(this.btnExecQuery_Click);
            // 
            // btnReportCol
            // 
            this.btnReportCol.Location = new System.Drawing.Point(519, 497);
            this.btnReportCol.Name = "btnReportCol";
            this.btnReportCol.Size = new System.Drawing.Size(92, 23);
            this.btnReportCol.TabIndex = 23;
            this.btnReportCol.Text = "Report Column";
            this.btnReportCol.Visible = false;
            this.btnReportCol.Click += new System.EventHandler(this.btnReportCol_Click);
            // 
            // btnRptBand
            // 
            this.btnRptBand.Location = new System.Drawing.Point(403, 497);
            this.btnRptBand.Name = "btnRptBand";
            this.btnRptBand.Size = new System.Drawing.Size(92, 23);
            this.btnRptBand.TabIndex = 22;
            this.btnRptBand.Text = "Report Band";
            this.btnRptBand.Visible = false;
            this.btnRptBand.Click += new System.EventHandler(this.btnRptBand_Click);
            // 
            // spinEdit1
            // 
            this.spinEdit1.EditValue = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.spinEdit1.Location = new System.Drawing.Point(114, 371);
            this.spinEdit1.Name = "spinEdit1";
            this.spinEdit1.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton()});
            this.spinEdit1.Properties.MaxValue = new decimal(new int[] {
            100,
            0,
            0,
            0});
            this.spinEdit1.Size = new System.Drawing.Size(54, 20);
            this.spinEdit1.TabIndex = 21;
            this.spinEdit1.EditValueChanged += new System.EventHandler(this.spinEdit1_EditValueChanged);
            // 
            // lblHeaderHeight
            // 
            this.lblHeaderHeight.Location = new System.Drawing.Point(28, 374);
            this.lblHeaderHeight.Name = "lblHeaderHeight";
            this.lblHeaderHeight.Size = new System.Drawing.Size(69, 13);
            this.lblHeaderHeight.TabIndex = 20;
            this.lblHeaderHeight.Text = "Header Height";
            // 
            // chkIsWrap
            // 
            this.chkIsWrap.Location = new System.Drawing.Point(174, 371);
            this.chkIsWrap.Name = "chkIsWrap";
            this.chkIsWrap.Properties.Caption = "Wrap";
            this.chkIsWrap.Size = new System.Drawing.Size(54, 19);
            this.chkIsWrap.TabIndex = 19;
            this.chkIsWrap.CheckedChanged += new System.EventHandler(this.chkIsWrap_CheckedChanged);
            // 
            // chkAllowCardCaption
            // 
            this.chkAllowCardCaption.Location = new System.Drawing.Point(266, 495);
            this.chkAllowCardCaption.Name = "chkAllowCardCaption";
            this.chkAllowCardCaption.Properties.Caption = "Allow Card Caption";
            this.chkAllowCardCaption.Size = new System.Drawing.Size(121, 19);
            this.chkAllowCardCaption.TabIndex = 18;
            this.chkAllowCardCaption.Visible = false;
            this.chkAllowCardCaption.CheckedChanged += new System.EventHandler(this.chkAllowCardCaption_CheckedChanged);
            // 
            // cboCardCaptionFormat
            // 
            this.cboCardCaptionFormat.Location = new System.Drawing.Point(102, 498);
            this.cboCardCaptionFormat.Name = "cboCardCaptionFormat";
            this.cboCardCaptionFormat.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cboCardCaptionFormat.Size = new System.Drawing.Size(139, 20);
            this.cboCardCaptionFormat.TabIndex = 17;
            this.cboCardCaptionFormat.Visible = false;
            // 
            // ChildKeys
            // 
            this.ChildKeys.Location = new System.Drawing.Point(114, 334);
            this.ChildKeys.Name = "ChildKeys";
            this.ChildKeys.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.ChildKeys.Size = new System.Drawing.Size(139, 20);
            this.ChildKeys.TabIndex = 16;
            this.ChildKeys.QueryResultValue += new DevExpress.XtraEditors.Controls.QueryResultValueEventHandler(this.ChildKeys_QueryResultValue);
            this.ChildKeys.QueryPopUp += new System.ComponentModel.CancelEventHandler(this.ChildKeys_QueryPopUp);
            this.ChildKeys.EditValueChanged += new System.EventHandler(this.ChildKeys_EditValueChanged);
            this.ChildKeys.Leave += new System.EventHandler(this.ChildKeys_Leave);
            // 
            // ParentKeys
            // 
            this.ParentKeys.Location = new System.Drawing.Point(114, 299);
            this.ParentKeys.Name = "ParentKeys";
            this.ParentKeys.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.ParentKeys.Size = new System.Drawing.Size(139, 20);
            this.ParentKeys.TabIndex = 15;
            this.ParentKeys.QueryResultValue += new DevExpress.XtraEditors.Controls.QueryResultValueEventHandler(this.ParentKeys_QueryResultValue);
            this.ParentKeys.QueryPopUp += new System.ComponentModel.CancelEventHandler(this.ParentKeys_QueryPopUp);
            this.ParentKeys.Leave += new System.EventHandler(this.ParentKeys_LostFocus);
            // 
            // cboLevelQuery
            // 
            this.cboLevelQuery.Location = new System.Drawing.Point(441, 526);
            this.cboLevelQuery.Name = "cboLevelQuery";
            this.cboLevelQuery.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cboLevelQuery.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("QueryId", " Query Id", 20, DevExpress.Utils.FormatType.None, "", false, DevExpress.Utils.HorzAlignment.Default),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("QueryName", "Query Name"),
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("Query", "Query", 20, DevExpress.Utils.FormatType.None, "", false, DevExpress.Utils.HorzAlignment.Default)});
            this.cboLevelQuery.Properties.NullText = "Select Query";
            this.cboLevelQuery.Size = new System.Drawing.Size(139, 20);
            this.cboLevelQuery.TabIndex = 14;
            this.cboLevelQuery.Visible = false;
            this.cboLevelQuery.EditValueChanged += new System.EventHandler(this.cboLevelQuery_EditValueChanged);
            this.cboLevelQuery.Leave += new System.EventHandler(this.cboLevelQuery_LostFocus);
            // 
            // imgcboViewType
            // 
            this.imgcboViewType.Location = new System.Drawing.Point(281, 526);
            this.imgcboViewType.Name = "imgcboViewType";
            this.imgcboViewType.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.imgcboViewType.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.ImageComboBoxItem[] {
            new DevExpress.XtraEditors.Controls.ImageComboBoxItem("Grid View", 0, -1),
            new DevExpress.XtraEditors.Controls.ImageComboBoxItem("Card View", 1, -1),
            new DevExpress.XtraEditors.Controls.ImageComboBoxItem("Banded View", 2, -1)});
            this.imgcboViewType.Size = new System.Drawing.Size(139, 20);
            this.imgcboViewType.TabIndex = 13;
            this.imgcboViewType.Visible = false;
            this.imgcboViewType.SelectedIndexChanged += new System.EventHandler(this.imgcboViewType_SelectedIndexChanged);
            this.imgcboViewType.Leave += new System.EventHandler(this.imgcboViewType_LostFocus);
            // 
            // txtLevNm
            // 
            this.txtLevNm.Location = new System.Drawing.Point(114, 73);
            this.txtLevNm.Name = "txtLevNm";
            this.txtLevNm.Size = new System.Drawing.Size(159, 20);
            this.txtLevNm.TabIndex = 12;
            this.txtLevNm.EditValueChanged += new System.EventHandler(this.txtLevNm_EditValueChanged);
            this.txtLevNm.Leave += new System.EventHandler(this.txtLevNm_Leave);
            this.txtLevNm.Validating += new System.ComponentModel.CancelEventHandler(this.txtLevNm_Validating);
            // 
            // txtParentLev
            // 
            this.txtParentLev.Location = new System.Drawing.Point(114, 42);
            this.txtParentLev.Name = "txtParentLev";
            this.txtParentLev.Size = new System.Drawing.Size(159, 20);
            this.txtParentLev.TabIndex = 11;
            // 
            // lblCardCap
            // 
            this.lblCardCap.Location = new System.Drawing.Point(22, 501);
            this.lblCardCap.Name = "lblCardCap";
            this.lblCardCap.Size = new System.Drawing.Size(63, 13);
            this.lblCardCap.TabIndex = 10;
            this.lblCardCap.Text = "Card Caption";
            this.lblCardCap.Visible = false;
            // 
            // lblChildKeys
            // 
            this.lblChildKeys.Location = new System.Drawing.Point(48, 337);
            this.lblChildKeys.Name = "lblChildKeys";
            this.lblChildKeys.Size = new System.Drawing.Size(49, 13);
            this.lblChildKeys.TabIndex = 9;
            this.lblChildKeys.Text = "Child Keys";
            // 
            // lblParentKeys
            // 
            this.lblParentKeys.Location = new System.Drawing.Point(39, 302);
            this.lblParentKeys.Name = "lblParentKeys";
            this.lblParentKeys.Size = new System.Drawing.Size(58, 13);
            this.lblParentKeys.TabIndex = 8;
            this.lblParentKeys.Text = "Parent Keys";
            // 
            // lblLevQry
            // 
            this.lblLevQry.Location = new System.Drawing.Point(42, 115);
            this.lblLevQry.Name = "lblLevQry";
            this.lblLevQry.Size = new System.Drawing.Size(58, 13);
            this.lblLevQry.TabIndex = 7;
            this.lblLevQry.Text = "Level Query";
            // 
            // lblViewType
            // 
            this.lblViewType.Location = new System.Drawing.Point(215, 529);
            this.lblViewType.Name = "lblViewType";
            this.lblViewType.Size = new System.Drawing.Size(49, 13);
            this.lblViewType.TabIndex = 6;
            this.lblViewType.Text = "View Type";
            this.lblViewType.Visible = false;
            // 
            // lblLevelNm
            // 
            this.lblLevelNm.Location = new System.Drawing.Point(42, 76);
            this.lblLevelNm.Name = "lblLevelNm";
            this.lblLevelNm.Size = new System.Drawing.Size(55, 13);
            this.lblLevelNm.TabIndex = 5;
            this.lblLevelNm.Text = "Level Name";
            // 
            // lblParentLvl
            // 
            this.lblParentLvl.Location = new System.Drawing.Point(37, 45);
            this.lblParentLvl.Name = "lblParentLvl";
            this.lblParentLvl.Size = new System.Drawing.Size(60, 13);
            this.lblParentLvl.TabIndex = 4;
            this.lblParentLvl.Text = "Parent Level";
            // 
            // txtRptName
            // 
            this.txtRptName.Location = new System.Drawing.Point(324, 36);
            this.txtRptName.Name = "txtRptName";
            this.txtRptName.Size = new System.Drawing.Size(285, 20);
            this.txtRptName.TabIndex = 31;
            this.txtRptName.Leave += new System.EventHandler(this.txtRptName_Leave);
            this.txtRptName.Validating += new System.ComponentModel.CancelEventHandler(this.txtRptName_Validating);
            // 
            // lblRptName
            // 
            this.lblRptName.Location = new System.Drawing.Point(247, 39);
            this.lblRptName.Name = "lblRptName";
            this.lblRptName.Size = new System.Drawing.Size(63, 13);
            this.lblRptName.TabIndex = 30;
            this.lblRptName.Text = "Report Name";
            // 
            // timer1
            // 
            this.timer1.Enabled = true;
            this.timer1.Interval = 1000;
            this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
            // 
            // groupControl1
            // 
            this.groupControl1.AppearanceCaption.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
            this.groupControl1.AppearanceCaption.Options.UseFont = true;
            this.groupControl1.Controls.Add(this.txtRptName);
            this.groupControl1.Controls.Add(this.lblRptName);
            this.groupControl1.Dock = System.Windows.Forms.DockStyle.Top;
            this.groupControl1.Location = new System.Drawing.Point(0, 0);
            this.groupControl1.Name = "groupControl1";
            this.groupControl1.Size = new System.Drawing.Size(897, 73);
            this.groupControl1.TabIndex = 5;
            this.groupControl1.Text = "Enter Report Name";
            // 
            // frmRptLevel
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(897, 579);
            this.Controls.Add(this.groupControl1);
            this.Controls.Add(this.grpRptLevel);
            this.Controls.Add(this.barDockControlLeft);
            this.Controls.Add(this.barDockControlRight);
            this.Controls.Add(this.barDockControlBottom);
            this.Controls.Add(this.barDockControlTop);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.LookAndFeel.SkinName = "VS2010";
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmRptLevel";
            this.barManager1.SetPopupContextMenu(this, this.popupMenu1);
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Create Report";
            this.Load += new System.EventHandler(this.frmRptLevel_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grpRptLevel)).EndInit();
            this.grpRptLevel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainerControl1)).EndInit();
            this.splitContainerControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.treeLstLevel)).EndInit();
            this.contextMenuStrip1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdTableLst)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.popupMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lsttblLst)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtQuery.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboServer.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.spinEdit1.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkIsWrap.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAllowCardCaption.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboCardCaptionFormat.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ChildKeys.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ParentKeys.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboLevelQuery.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgcboViewType.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLevNm.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtParentLev.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRptName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupControl1)).EndInit();
            this.groupControl1.ResumeLayout(false);
            this.groupControl1.PerformLayout();
            this.ResumeLayout(false);

        }

        private DevExpress.XtraEditors.SplitContainerControl splitContainerControl1;
        private DevExpress.XtraEditors.SimpleButton btnExecQuery;
        private DevExpress.XtraEditors.SimpleButton btnReportCol;
        internal DevExpress.XtraEditors.SimpleButton btnRptBand;
        private DevExpress.XtraEditors.SpinEdit spinEdit1;
        private DevExpress.XtraEditors.LabelControl lblHeaderHeight;
        private DevExpress.XtraEditors.CheckEdit chkIsWrap;
        private DevExpress.XtraEditors.CheckEdit chkAllowCardCaption;
        private DevExpress.XtraEditors.ComboBoxEdit cboCardCaptionFormat;
        private DevExpress.XtraEditors.PopupContainerEdit ChildKeys;
        private DevExpress.XtraEditors.PopupContainerEdit ParentKeys;
        private DevExpress.XtraEditors.LookUpEdit cboLevelQuery;
        private DevExpress.XtraEditors.TextEdit txtLevNm;
        private DevExpress.XtraEditors.TextEdit txtParentLev;
        private DevExpress.XtraEditors.LabelControl lblCardCap;
        private DevExpress.XtraEditors.LabelControl lblChildKeys;
        private DevExpress.XtraEditors.LabelControl lblParentKeys;
        private DevExpress.XtraEditors.LabelControl lblLevQry;
        private DevExpress.XtraEditors.LabelControl lblLevelNm;
        private DevExpress.XtraEditors.LabelControl lblParentLvl;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem btnAddLevel;
        private System.Windows.Forms.ToolStripMenuItem btnRemoveLevel;
        private DevExpress.XtraBars.BarManager barManager1;
        private DevExpress.XtraBars.BarDockControl barDockControlTop;
        private DevExpress.XtraBars.BarDockControl barDockControlBottom;
        private DevExpress.XtraBars.BarDockControl barDockControlLeft;
        private DevExpress.XtraBars.BarDockControl barDockControlRight;
        private DevExpress.XtraBars.PopupMenu popupMenu1;
        private System.Windows.Forms.Timer timer1;
        private DevExpress.XtraEditors.SimpleButton btnShowQry;
        private DevExpress.XtraEditors.LookUpEdit cboServer;
        private DevExpress.XtraEditors.LabelControl labelControl1;
        private DevExpress.XtraEditors.SimpleButton simpleButton1;
        private DevExpress.XtraSplashScreen.SplashScreenManager splashScreenManager1;
        private DevExpress.XtraEditors.MemoEdit txtQuery;
        private DevExpress.XtraEditors.TextEdit txtRptName;
        private DevExpress.XtraEditors.LabelControl lblRptName;
        private DevExpress.XtraEditors.ImageComboBoxEdit imgcboViewType;
        private DevExpress.XtraEditors.LabelControl lblViewType;
        private DevExpress.XtraEditors.SimpleButton simpleButton2;
        private DevExpress.XtraEditors.SimpleButton btnOK;
        private DevExpress.XtraEditors.SimpleButton btnCubeSet;
        private DevExpress.XtraEditors.LabelControl labelControl2;
        private DevExpress.XtraEditors.ListBoxControl lsttblLst;
        private DevExpress.XtraEditors.GroupControl groupControl1;
        private DevExpress.XtraEditors.SimpleButton btnClose;
        private DevExpress.XtraGrid.GridControl grdTableLst;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView1;
    }
}
