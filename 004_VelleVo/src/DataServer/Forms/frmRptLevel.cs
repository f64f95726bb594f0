/*
 * Edits a report's tree of levels held in the RptLevel and RptColumn tables of the shared
 * FrmServerConnectivity.ds DataSet; a level whose ParentLevelID equals its own RptLevelId is a
 * root, and every other level hangs under the level its ParentLevelID names. Load rebuilds the
 * tree from those rows. Focusing a node runs treeLstLevel_AfterFocusNode, which finds the row by
 * its LevelHead text and stores it in the static CurrentLevel; editor events then write straight
 * into that row. Running a query fills a TestData table, from which one RptColumn row per result
 * column is generated, and the qryFlag gate makes a query run come before each new level.
 */
using System;
using System.Data;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Data.SqlClient;
using System.Data.OleDb;
using System.Data.Odbc;
using System.Windows.Forms;
using System.Net.Mail;
using System.Text.RegularExpressions;

using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Columns;

using VelleVo.Classes;
using DevExpress.XtraGrid;
using System.Xml.XPath;

namespace DataServer.Forms
{
    public partial class frmRptLevel : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Declared in this half of the partial class; InitializeComponent creates it and places
        /// inside it the split container that holds the tree and the level editors.
        /// </summary>
        private DevExpress.XtraEditors.GroupControl grpRptLevel;
        /// <summary>
        /// Single-column tree of level names; each node's text is a LevelHead value, which the
        /// handlers use as the key to find the matching RptLevel row.
        /// </summary>
        private DevExpress.XtraTreeList.TreeList treeLstLevel;
        /// <summary>
        /// Shared cursor node: LoadMainNode appends root rows under it, AddChildNode overwrites it
        /// with each node it appends, and the remove handler sets it to the focused node before
        /// taking that node out of the tree.
        /// </summary>
        private DevExpress.XtraTreeList.Nodes.TreeListNode node=null;
        private DataSet ds = FrmServerConnectivity.ds;
        /// <summary>
        /// Query id picked in cboLevelQuery, kept as text; treeLstLevel_AfterFocusNode sets it to
        /// an empty string whenever it loads a level, and btnExecQuery_Click converts it to an
        /// integer to run the stored query.
        /// </summary>
        private string qi_id;

        /// <summary>
        /// Scratch result of the child lookups in LoadMainNode and AddChildNode; each recursion
        /// step reassigns it, so the loops iterate their own array parameter rather than this
        /// field.
        /// </summary>
        private DataRow[] FoundSubGroup=null;
        /// <summary>
        /// Public static, so it can be read from outside this form: the RptLevel row being edited.
        /// Set by treeLstLevel_AfterFocusNode and by adding a level; nearly every editor handler
        /// writes into it and warns or fails while it is null.
        /// </summary>
        public static DataRow CurrentLevel = null;
        /// <summary>
        /// RptLevelId given to the most recently added level.
        /// </summary>
        private string NewLevel = "";
        /// <summary>
        /// RptLevelID of the focused level; the next added level takes it as its ParentLevelID, or
        /// becomes its own parent (a root) while this is empty.
        /// </summary>
        private string CurrentParent = "";
        /// <summary>
        /// LevelHead text of the focused node, used to look up CurrentLevel; it is empty until the
        /// first focus event, which then takes the first RptLevel row.
        /// </summary>
        private string SelectedNode = "";
        /// <summary>
        /// Previous value of SelectedNode, kept while Query_id is "0" so that a refused add can
        /// name the level whose query still has to be run.
        /// </summary>
        private string SelectedNode_Node = "";
        /// <summary>
        /// Wrap setting read from the focused level's IsWrap cell; it is used only to set
        /// chkIsWrap.
        /// </summary>
        private bool IsWrap=false;
         /// <summary>
         /// Set as a side effect of RetColumnType to the .NET type name of the column just
         /// examined, then copied into each generated RptColumn row's ColDataType.
         /// </summary>
         public static string ColDataType="";

        /// <summary>
        /// Col_HeaderHeight of the focused level, copied into spinEdit1 when a level is loaded.
        /// </summary>
        private int Header_height=0;
        /// <summary>
        /// Node ID that LoadMainNode looks up before appending a root; nothing in this class
        /// assigns it, so it holds 0.
        /// </summary>
        private int FocusId;
        private string CurrentLevelNm = "";
        /// <summary>
        /// False while a card-view choice is being checked in imgcboViewType_SelectedIndexChanged
        /// and true once that handler finishes; imgcboViewType_LostFocus acts only while it is
        /// true.
        /// </summary>
        private bool Flag = false;
        private int SelectedQryID=0;
        private int SelectedServer=0;

        /// <summary>
        /// Checked list shown in the key popups. Each QueryPopUp handler replaces it with a new
        /// instance, and the matching QueryResultValue handler reads the checks from this same
        /// field, so a key result is always built from the most recent popup.
        /// </summary>
        private DevExpress.XtraEditors.CheckedListBoxControl chkbox = new DevExpress.XtraEditors.CheckedListBoxControl ();
        /// <summary>
        /// QueryData table built on load with ServerId, QueryId, QueryName and Query columns.
        /// </summary>
        private DataTable dt;
        /// <summary>
        /// Id of the last stored query that returned columns; "0" is treated as no query run, and
        /// btnExecQuery_Click reruns it when the user keeps a level's existing columns.
        /// </summary>
        private string Query_id;
        /// <summary>
        /// Comma-joined key names from the open popup; the popup handlers seed it from the editor's
        /// text and chkchklbox_ItemCheck appends to it.
        /// </summary>
        private string sVl = "";
        /// <summary>
        /// Set true once frmRptLevel_Load has finished.
        /// </summary>
        private bool flagLoadFrm = false;
        /// <summary>
        /// Gate for adding a level and for cube settings: set true by a query run that returns
        /// columns, by removing a level, by an empty tree or by loading in editing mode. Each
        /// accepted add clears it, so every further level needs another query run first.
        /// </summary>
        private bool qryFlag = false;
        private string filterSelectedQry = "";
        private string s = "";
        SaveFileDialog svfld; 
        /// <summary>
        /// Set true only by the Cancel button, so code holding this form can tell a cancel from the
        /// OK close.
        /// </summary>
        public bool btncancel = false;
        /// <summary>
        /// Table names from getTableList; replaced with a new table on each call.
        /// </summary>
        public static DataTable Tbldt;

        /// <summary>
        /// Report name, set on load when editing and whenever txtRptName passes validation.
        /// </summary>
        public static string RptName = "";
        /// <summary>
        /// Mouse position of the last press in txtQuery, stored by txtQuery_MouseDown.
        /// </summary>
        private int x;
        private int y;
        /// <summary>
        /// Set to 1 when btnExecQuery_Click replaces a level's existing columns.
        /// </summary>
        public static int Querymode=0;

        /// <summary>
        /// RptLevelID values of the levels removed in this session; reset to a new list on every
        /// load.
        /// </summary>
        public static ArrayList arr_level  = new ArrayList();


        /// <summary>
        /// The parameters are not read in this body; the form takes its mode, report type and data
        /// from FrmServerConnectivity's static members instead.
        /// </summary>
        public frmRptLevel(string Conn_str, int App_Mode, int RptType, string Rpt_Id)
        {
            InitializeComponent();
        }

        private void frmRptLevel_Load(object sender, System.EventArgs e)
        {
            try
            {
                // AppMode 0 starts with every editor disabled; addLevelToolStripMenuItem_Click
                // enables them when the first level is added to an empty tree.
                if (FrmServerConnectivity.AppMode == 0)
                {
                    this.Text = "Report Query Designer";
                    txtQuery.Enabled = false;
                    txtParentLev.Enabled = false;
                    txtLevNm.Enabled = false;
                    ParentKeys.Enabled = false;
                    ChildKeys.Enabled = false;
                    grdTableLst.Enabled = false;
                    btnOK.Enabled = false;
                }
                else
                {
                    // In other modes the title and report name come from the first RptLevel row;
                    // if that table exists but has no rows, Rows[0] throws and the catch below
                    // shows the message.
                    if (FrmServerConnectivity.ds.Tables["RptLevel"] != null)
                    {
                        RptName = FrmServerConnectivity.ds.Tables["RptLevel"].Rows[0]["RptName"].ToString();
                        this.Text = "Editing Report :  " + RptName;
                    }
                }
                // RptType 0 keeps the cube settings button hidden.
                if (FrmServerConnectivity.RptType == 0)
                {
                    btnCubeSet.Visible = false;
                }
                arr_level = new ArrayList();


                // Dropping a QueryData table left from an earlier session keeps the Contains
                // checks in the focus handler from seeing stale query rows.
                if (FrmServerConnectivity.ds.Tables.Contains("QueryData"))
                {
                    FrmServerConnectivity.ds.Tables.Remove("QueryData");
                }

                if (FrmServerConnectivity.ds.Tables.Contains("RptLevel"))
                {
                    if (FrmServerConnectivity.ds.Tables["RptLevel"].Rows.Count > 0)
                    {                        
                        // In AppMode 0 existing level rows are cleared, so the tree starts empty
                        // and the first Add Level creates the root.
                        if (FrmServerConnectivity.AppMode == 0)
                        {
                            FrmServerConnectivity.ds.Tables["RptLevel"].Clear();
                        }
                    }
                }

                // The table is built here but not added to the DataSet.
                dt = new DataTable("QueryData");
                dt.Columns.Add("ServerId");
                dt.Columns.Add("QueryId");
                dt.Columns.Add("QueryName");
                dt.Columns.Add("Query");

                // The tree gets one column captioned Levels; node text is read back later by index
                // 0 or by that name.
                treeLstLevel.Columns.Add();
                treeLstLevel.Columns[0].Caption = "Levels";
                treeLstLevel.Columns[0].VisibleIndex = 0;
                // AssignData rebuilds the tree from RptLevel before the editors are filled.
                AssignData();

                if (FrmServerConnectivity.AppMode == 1)
                {
                    // When editing an existing report, qryFlag starts true so a level can be added
                    // without rerunning a query. The focus handler is then run once by hand with
                    // the last node LoadMainNode touched, so the editors show a level straight
                    // away.
                    qryFlag = true;
                    DevExpress.XtraTreeList.NodeEventArgs eNode = new DevExpress.XtraTreeList.NodeEventArgs ( node);
                    treeLstLevel_AfterFocusNode(sender, eNode);
                }
                
                flagLoadFrm = true;

              // With the table list box empty, editing mode fills the grid with every table name
              // found on the server.
              if(lsttblLst.ItemCount==0)
              {
                  if (FrmServerConnectivity.AppMode == 1)
                  {
                      DataTable AlltblLst = getTableList();
                            AlltblLst.Columns["name"].Caption = "Table List";
                            grdTableLst.DataSource = null;
                            grdTableLst.DataSource = AlltblLst;
                            // The sorted copy made here is stored only in the local variable; the
                            // grid stays bound to the table returned by getTableList.
                            DataView Dv = new DataView(AlltblLst);
                            Dv = AlltblLst.DefaultView;
                            Dv.Sort = "name asc";
                            AlltblLst = Dv.ToTable();
                  }
              }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Rebuilds the level tree and resets the wrap checkbox; errors are shown in a message box
        /// rather than thrown to the caller.
        /// </summary>
        private void AssignData()
        {
            try
            {
                LoadMainNode();
                chkIsWrap.CheckState = CheckState.Unchecked;
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Rebuilds the tree from RptLevel: each non-deleted row whose ParentLevelID equals its
        /// RptLevelId (both trimmed) is a root, and AddChildNode hangs the rest underneath.
        /// Example: rows 000001 (parent 000001), 000002 (parent 000001) and 000003 (parent 000002)
        /// give 000001 &gt; 000002 &gt; 000003, and focus ends on 000003, the last leaf reached.
        /// </summary>
        private void LoadMainNode()
        {
            try
            {
                // Clearing first lets this run again after an add or load, keeping the tree in
                // step with the table.
                treeLstLevel.Nodes.Clear();
                if (FrmServerConnectivity.ds.Tables.Contains("RptLevel"))
                {
                    foreach (DataRow row in FrmServerConnectivity.ds.Tables["RptLevel"].Rows)
                    {
                        if (row.RowState != DataRowState.Deleted)
                        {
                            if (row["ParentLevelID"].ToString().Trim() == row["RptLevelId"].ToString().Trim())
                            {
                                // The first root goes in at top level; later roots are appended
                                // under node, which may hold a node set earlier by AddChildNode or
                                // by the lookup below.
                                if (treeLstLevel.Nodes.Count == 0)
                                {
                                    node = null;
                                }
                                else
                                {
                                    // Looks up node ID FocusId and reuses it as the parent only
                                    // when its text matches CurrentLevelNm.
                                    if (treeLstLevel.FindNodeByID(FocusId).GetDisplayText(0).ToString() == CurrentLevelNm)
                                    {
                                        node = treeLstLevel.FindNodeByID(FocusId);
                                    }
                                }

                                DevExpress.XtraTreeList.Nodes.TreeListNode newnode = treeLstLevel.AppendNode(new object[] { row["LevelHead"].ToString() }, node);
                                FoundSubGroup = null;
                                // Children are the rows naming this level as parent, excluding a
                                // root's own self-reference; Select leaves out rows marked
                                // Deleted.
                                FoundSubGroup = FrmServerConnectivity.ds.Tables["RptLevel"].Select("ParentLevelId = '" + row["RptLevelId"] + "' AND RptLevelID <> '" + row["RptLevelId"] + "'");
                                if (FoundSubGroup.Length > 0)
                                {
                                    AddChildNode(newnode, FoundSubGroup);
                                }
                                else
                                {
                                    // A root with no children moves focus to the first top-level
                                    // node.
                                    if (FoundSubGroup.Length == 0)
                                    {
                                        treeLstLevel.FocusedNode = treeLstLevel.Nodes[0];
                                    }
                                    else
                                    {
                                        treeLstLevel.FocusedNode = node;
                                    }
                                }
                            }
                        }
                    }
                }

            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Appends each row as a child of newnode and recurses into that row's own children, so the
        /// recursion goes as deep as the tree. Each leaf takes focus as it is appended, which
        /// leaves focus on the last leaf visited.
        /// </summary>
        private void AddChildNode(DevExpress.XtraTreeList.Nodes.TreeListNode newnode, DataRow[] drs)
        {
            try
            {
                foreach (DataRow row in drs)
                {
                    // node is overwritten here, and LoadMainNode reads it afterwards as the parent
                    // for later roots.
                    node = treeLstLevel.AppendNode(new object[] { row["LevelHead"].ToString() }, newnode);
                    FoundSubGroup = null;
                    FoundSubGroup = FrmServerConnectivity.ds.Tables["RptLevel"].Select("ParentLevelId = '" + row["RptLevelId"] + "' AND RptLevelID <> '" + row["RptLevelId"] + "'");
                    if (FoundSubGroup.Length > 0)
                    {
                            AddChildNode(node, FoundSubGroup);
                    }
                    else
                    {
                        treeLstLevel.FocusedNode = node;
                    }
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Fills the card caption combo with the captions of the focused level's RptColumn rows. It
        /// reads CurrentLevel, so a level must be loaded, and it leaves the list untouched when
        /// RptColumn is missing or has no rows.
        /// </summary>
        private void FillCardCaptionCombo()
        {
            try
            {
                if (FrmServerConnectivity.ds.Tables.Contains("RptColumn"))
                {
                    if (FrmServerConnectivity.ds.Tables["RptColumn"].Rows.Count != 0)
                    {
                        string sqlCond = "";
                        sqlCond = "RptID = '" + VelleVo.Classes.clsCommon.TCN(CurrentLevel["RptId"]) + "' and RptLevelID = '" + VelleVo.Classes.clsCommon.TCN(CurrentLevel["RptLevelId"]) + "'";
                        DataRow[] foundrows = FrmServerConnectivity.ds.Tables["RptColumn"].Select(sqlCond);
                        cboCardCaptionFormat.Properties.Items.Clear();
                        if (foundrows.Length > 0)
                        {
                            foreach (DataRow row in foundrows)
                            {
                                cboCardCaptionFormat.Properties.Items.Add(row["colCaption"].ToString().Trim());
                            }
                        }
                    }
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Loads the focused level into the editors. The row is found by the node's LevelHead text,
        /// so level names act as keys and must stay unique, which txtLevNm_Validating enforces.
        /// </summary>
        private void treeLstLevel_AfterFocusNode(object sender, DevExpress.XtraTreeList.NodeEventArgs e)
        {
            try
            {
                DataRow Row = null;
                DataRow[] foundRows = null;
                string RptLevelID = "";
                DataRow[] foundRow = null;

                if (treeLstLevel.Nodes.Count != 0)
                {
                    // The first top-level node is the root, which has no parent, so the key
                    // editors are disabled for it; the parent id box ends up disabled on every
                    // path.
                    if (treeLstLevel.Nodes[0].Selected == true)
                    {
                        txtParentLev.Enabled = false;
                        ParentKeys.Enabled = false;
                        ChildKeys.Enabled = false;
                    }
                    else
                    {
                        ParentKeys.Enabled = true;
                        ChildKeys.Enabled = true;
                        txtParentLev.Enabled = true;
                    }
                    txtParentLev.Enabled = false;
                    txtLevNm.Enabled = true;
                    imgcboViewType.Enabled = true;
                    cboLevelQuery.Enabled = true;
                }
                else
                {
                    txtParentLev.Enabled = false;
                    ParentKeys.Enabled = false;
                    ChildKeys.Enabled = false;
                }

                // On the first call SelectedNode is still empty and the first RptLevel row is used
                // whatever node raised the event; later calls take the node's text.
                if (SelectedNode == "")
                {
                    if (FrmServerConnectivity.ds.Tables["RptLevel"].Rows.Count != 0)
                    {
                        SelectedNode = FrmServerConnectivity.ds.Tables["RptLevel"].Rows[0]["LevelHead"].ToString();
                    }
                }
                else
                {
                    if (e.Node != null)
                    {
                        if (treeLstLevel.Nodes.Count != 0)
                        {
                            if (Query_id == "0")
                            {
                                SelectedNode_Node = SelectedNode;
                                SelectedNode = e.Node.GetDisplayText("Levels").ToString();
                            }
                            else
                            {
                                SelectedNode = e.Node.GetDisplayText("Levels").ToString();
                            }
                        }
                    }
                }
                if (FrmServerConnectivity.ds.Tables["RptLevel"].Rows.Count != 0)
                {
                    // With unique names this matches one row; a name with no row leaves the
                    // editors as they were.
                    foundRows = FrmServerConnectivity.ds.Tables["RptLevel"].Select("LevelHead = '" + SelectedNode.ToString() + "'");
                    foreach (DataRow dr in foundRows)
                    {
                        CurrentLevel = dr;
                        CurrentParent = CurrentLevel["RptLevelID"].ToString();
                        FillCardCaptionCombo();
                        // The report name lives on the first RptLevel row only, so it is read from
                        // there whatever level is focused.
                        if (FrmServerConnectivity.ds.Tables["RptLevel"].Rows[0]["RptName"].ToString().Trim() != "")
                        {
                            txtRptName.Text = FrmServerConnectivity.ds.Tables["RptLevel"].Rows[0]["RptName"].ToString().Trim();
                        }

                        txtLevNm.Text = CurrentLevel["LevelHead"].ToString().Trim();

                        // ParentLevelID is shown as it is stored; ParentKeys_QueryPopUp reads this
                        // box to list the parent level's columns.
                        txtParentLev.Text = CurrentLevel["ParentLevelID"].ToString();
                        // Key lists are copied only when the table has those columns, and DBNull
                        // becomes an empty string.
                        if (FrmServerConnectivity.ds.Tables["RptLevel"].Columns.Contains("ParentKeys") == true)
                        {
                            ParentKeys.Text = (System.DBNull.Value != CurrentLevel["ParentKeys"] ? CurrentLevel["ParentKeys"] : "").ToString();
                            ChildKeys.Text = (System.DBNull.Value != CurrentLevel["ChildKeys"] ? CurrentLevel["ChildKeys"] : "").ToString();
                        }
                        txtQuery.Text = CurrentLevel["Query"].ToString().Trim();
                        RptLevelID = CurrentLevel["RptLevelID"].ToString();
                        foundRow = FrmServerConnectivity.ds.Tables["RptLevel"].Select("RptLevelId='" + RptLevelID + "'");

                        if (foundRow.Length != 0)
                        {
                            // Every IsWrap text other than "0", "False" and "false" counts as
                            // wrapped, so stored values 1 and True both give true.
                            if ((!(foundRow[0]["IsWrap"].ToString() == "0")) && (!(foundRow[0]["IsWrap"].ToString() == "False")) && (!(foundRow[0]["IsWrap"].ToString() == "false")))
                            {
                                IsWrap = true;
                            }
                            else
                            {
                                IsWrap = false;
                            }
                            // Convert.ToInt32 throws on a DBNull height, which ends this method in
                            // the catch below.
                            Header_height = Convert.ToInt32(foundRow[0]["Col_HeaderHeight"]);
                        }
                        // An empty qi_id means no query is chosen, so Query_id goes back to "0".
                        if (qi_id == "")
                        {
                            Query_id = "0";
                        }
                        // Setting the checkbox raises chkIsWrap_CheckedChanged when its state
                        // changes, and setting spinEdit1 raises spinEdit1_EditValueChanged; both
                        // write into the level row.
                        if (IsWrap == true)
                        {
                            chkIsWrap.CheckState = CheckState.Checked;
                        }
                        else
                        {
                            chkIsWrap.CheckState = CheckState.Unchecked;
                        }
                        if (Header_height != 0)
                        {
                            spinEdit1.EditValue = Header_height;
                        }
                        else
                        {
                            spinEdit1.EditValue = 0;
                        }

                        // Row is declared null and not assigned in this method, so the else branch
                        // runs: qi_id is reset and the hidden server box gets 1.
                        if (Row != null)
                        {
                            cboServer.EditValue = Row["ServerId"];
                        }
                        else
                        {
                            qi_id = "";
                            cboServer.EditValue = 1;
                        }

                        if (qi_id != "")
                        {
                            if (FrmServerConnectivity.ds.Tables.Contains("QueryData"))
                            {
                                if (FrmServerConnectivity.ds.Tables["QueryData"].Rows.Count != 0)
                                {
                                    DataRow defaultrow = FrmServerConnectivity.ds.Tables["QueryData"].Select("QueryId = '" + qi_id + "'")[0];
                                    int index = 0;
                                    if (defaultrow != null)
                                    {
                                        index = FrmServerConnectivity.ds.Tables["QueryData"].Rows.IndexOf(defaultrow);
                                    }
                                }
                            }
                        }
                    }
                }

            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Adds a level under the focused one. qryFlag must be true, and it is cleared here, so
        /// each further level needs another query run. The new row gets the next id, default names
        /// and empty key lists, and the tree is then rebuilt.
        /// </summary>
        private void addLevelToolStripMenuItem_Click(object sender, System.EventArgs e)
        {
            bool errorFlag = false;
            // The query box is cleared before any check, so it is empty even when the add is
            // refused.
            txtQuery.Text = "";
            try
            {
                // With an empty tree there is no level to run a query for, so the gate is opened
                // and the editors disabled at load are enabled.
                if (treeLstLevel.Nodes.Count == 0)
                {
                    qryFlag = true;
                    txtQuery.Enabled = true;
                    txtParentLev.Enabled = true;
                    txtLevNm.Enabled = true;
                    ParentKeys.Enabled = true;
                    ChildKeys.Enabled = true;
                    grdTableLst.Enabled = true;
                    btnOK.Enabled = true;
                }
                
                    if (qryFlag)
                    {
                        qryFlag = false;
                        if (treeLstLevel.Nodes.Count != 0)
                        {

                            // The focused node's first cell is its LevelHead, which locates the
                            // row that becomes the new level's parent.
                            SelectedNode = treeLstLevel.FocusedNode[0].ToString();
                            CurrentLevel = FrmServerConnectivity.ds.Tables["RptLevel"].Select("LevelHead = '" + SelectedNode.ToString() + "'")[0];
                            CurrentParent = CurrentLevel["RptLevelID"].ToString();
                           
                            // Every row except the first must have both key lists set before
                            // another level is added; a missing list shows an error, cancels the
                            // add and restores qryFlag so the user can fill in the keys and retry
                            // without rerunning the query.
                            foreach (DataRow dr in FrmServerConnectivity.ds.Tables["RptLevel"].Rows)
                            {
                                if (FrmServerConnectivity.ds.Tables["RptLevel"].Rows.IndexOf(dr) != 0)
                                {
                                    if (dr["RptLevelID"] != dr["ParentLevelId"])
                                    {
                                        if (dr["ParentKeys"].ToString().Trim() == "" || dr["ChildKeys"].ToString().Trim() == "")
                                        {
                                            XtraMessageBox.Show("Please Specify Parent-Child Columns", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
                                            errorFlag = true;
                                            qryFlag = true;
                                        }
                                    }
                                }
                            }
                        }
                            if (errorFlag == false)
                            {
                                DataRow newRowLevel = null;
                                newRowLevel = FrmServerConnectivity.ds.Tables["RptLevel"].NewRow();
                                // Every new level gets this fixed RptID.
                                newRowLevel["RptID"] = "000001";
                                // The next id is the largest existing RptLevelID plus one,
                                // left-padded with zeros to six characters: with a largest id of
                                // 000007 the new id is 000008.
                                newRowLevel["RptLevelId"] = Convert.ToString((Convert.ToInt64(clsCommon.TCN(FrmServerConnectivity.ds.Tables["RptLevel"].Compute("Max(RptLevelID)", ""), true)) + 1)).Trim().PadLeft(6, Convert.ToChar("0"));
                                NewLevel = newRowLevel["RptLevelId"].ToString();
                                // Without a focused parent the level becomes a root by pointing at
                                // itself.
                                if (CurrentParent == "")
                                {
                                    newRowLevel["ParentLevelID"] = newRowLevel["RptLevelId"];
                                }
                                else
                                {
                                    newRowLevel["ParentLevelID"] = CurrentParent;
                                }
                                // Names default to Level plus the id, such as Level000008, which
                                // keeps them unique for the LevelHead lookups.
                                newRowLevel["RptLevelNm"] = "Level" + newRowLevel["RptLevelID"];
                                newRowLevel["LevelHead"] = "Level" + newRowLevel["RptLevelID"];
                                newRowLevel["IsWrap"] = 0;
                                newRowLevel["Col_HeaderHeight"] = 0;
                                newRowLevel["ParentKeys"] = "";
                                newRowLevel["ChildKeys"] = "";
                                // Timestamps are stored as text in yyyy-MM-dd HH:mm:ss form.
                                newRowLevel["CreatedDateTime"] = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
                                newRowLevel["LastModifiedDateTime"] = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
                                FrmServerConnectivity.ds.Tables["RptLevel"].Rows.Add(newRowLevel);
                                CurrentLevel = newRowLevel;

                                if (FrmServerConnectivity.ds.Tables["RptLevel"].Rows.Count != 0)
                                {
                                    chkIsWrap.CheckState = CheckState.Unchecked;
                                }
                                // When the tree was empty, the focus handler runs once so the
                                // editors show the new row before the tree is rebuilt.
                                if (treeLstLevel.Nodes.Count == 0)
                                {
                                    DevExpress.XtraTreeList.NodeEventArgs eNode = new DevExpress.XtraTreeList.NodeEventArgs ( node);
                                    treeLstLevel_AfterFocusNode(sender, eNode);
                                }
                                LoadMainNode();
                            }
                        // The table grid is refreshed from the server even when the key check
                        // refused the add.
                        DataTable AlltblLst = getTableList();
                        AlltblLst.Columns["name"].Caption = "Table List";
                        grdTableLst.DataSource = null;
                        grdTableLst.DataSource = AlltblLst;
                       
                    }
                    else
                    {
                        // A refused add names the level whose query has not been run, using
                        // SelectedNode_Node.
                        XtraMessageBox.Show("Please Execute Query for " + SelectedNode_Node.ToString() , "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
              
                
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

        }

        /// <summary>
        /// Removes the focused level after confirmation, refusing while it still has child levels;
        /// its RptColumn rows go with it and its id is recorded in arr_level.
        /// </summary>
        private void removeLevelToolStripMenuItem_Click(object sender, System.EventArgs e)
        {
            try
            {

                // The id starts from CurrentLevel but is replaced by the row matching the focused
                // node's text, which is the row removed.
                string RptlevelidDel = CurrentLevel["RptLevelId"].ToString();
                node = this.treeLstLevel.FocusedNode;
                string LevelHead = node.GetDisplayText("Levels").ToString().Trim();
                DataRow[] FoundRowsLvl = FrmServerConnectivity.ds.Tables["RptLevel"].Select("LevelHead='" + LevelHead + "'");
                foreach (DataRow row in FoundRowsLvl)
                {
                    RptlevelidDel = row["RptLevelId"].ToString();
                }
                
                // A root's self-reference is excluded, so a root with no other children can be
                // removed.
                DataRow[] foundRowsLvlforDel = FrmServerConnectivity.ds.Tables["RptLevel"].Select("ParentLevelId='" + RptlevelidDel + "' and RptLevelId <> '" + RptlevelidDel + "'");
                
                if (foundRowsLvlforDel.Length != 0)
                {
                    XtraMessageBox.Show("Please delete child level's first!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
                else
                {
                    if (XtraMessageBox.Show("Are you sure,you want to remove this level?", "1KEY", MessageBoxButtons.YesNo) == DialogResult.Yes)
                    {
                        // Removing opens the add gate, so the next level can be added without
                        // running a query.
                        qryFlag = true;
                        DataRow foundRow = FrmServerConnectivity.ds.Tables["RptLevel"].Select("RptLevelId='" + RptlevelidDel + "'")[0];
                        arr_level.Add(foundRow["RptLevelID"]);
                        // Rows.Remove takes the row out of the table at once, unlike Delete below,
                        // so its id survives only in arr_level.
                        FrmServerConnectivity.ds.Tables["RptLevel"].Rows.Remove(foundRow);

                        DataRow[] foundRowsCols = FrmServerConnectivity.ds.Tables["RptColumn"].Select("RptLevelId='" + RptlevelidDel + "'");
                        if (foundRowsCols.Length != 0)
                        {
                            foreach (DataRow dr in foundRowsCols)
                            {
                                FrmServerConnectivity.ds.Tables["RptColumn"].Rows.Remove(dr);
                            }
                        }
                        // Rows still naming the removed id as parent are marked Deleted together
                        // with their columns; Select and LoadMainNode both leave Deleted rows out.
                        DataRow[] foundRowsChild = FrmServerConnectivity.ds.Tables["RptLevel"].Select("ParentLevelID='" + RptlevelidDel.Trim() + "'");

                        if (foundRowsChild.Length != 0)
                        {
                            string levelid3 = "";
                            foreach (DataRow dr in foundRowsChild)
                            {
                                levelid3 = dr["RptLevelID"].ToString();

                                dr.Delete();
                                DataRow[] foundRowsDetails = FrmServerConnectivity.ds.Tables["RptColumn"].Select("RptLevelID = '" + levelid3 + "'");
                                if (foundRowsDetails.Length != 0)
                                {
                                    foreach (DataRow dr1 in foundRowsDetails)
                                    {
                                        dr1.Delete();
                                    }
                                }

                            }
                        }
                        treeLstLevel.Nodes.Remove(this.node);  
                    }
                    // Once the last level is gone the editors are emptied and the band, column and
                    // query controls disabled, as no level is left to edit.
                    if (treeLstLevel.Nodes.Count == 0)
                    {
                        txtLevNm.Text = "";
                        ParentKeys.Text = "";
                        ChildKeys.Text = "";
                        txtParentLev.Text = "";
                        cboLevelQuery.EditValue = 0;
                        cboLevelQuery.EditValue = "";
                        cboLevelQuery.Text = "";
                        imgcboViewType.SelectedIndex = -1;
                        btnReportCol.Enabled = false;
                        btnRptBand.Enabled = false;
                        cboLevelQuery.Enabled = false;
                    }
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        
        private void treeLstLevel_FocusedNodeChanged(object sender, DevExpress.XtraTreeList.FocusedNodeChangedEventArgs e)
        {
        }

        #region Level control events
        /// <summary>
        /// Records the chosen query id and shows its QueryStore text as the Execute Query tooltip;
        /// once qi_id is "0", later choices are no longer taken.
        /// </summary>
        private void cboLevelQuery_EditValueChanged(object sender, System.EventArgs e)
        {
            try
            {
                DataRow foundRow = null;
                if (cboLevelQuery.EditValue != null || (int)cboLevelQuery.EditValue != 0)
                {
                    if (qi_id != "0")
                    {
                        qi_id = cboLevelQuery.EditValue.ToString();
                        if (qi_id != "0")
                        {
                            // The QueryID filter is unquoted, so qi_id is compared as a number;
                            // the found row's second column becomes the tooltip.
                            foundRow = FrmServerConnectivity.ds.Tables["QueryStore"].Select("QueryID = " + qi_id)[0];
                            btnExecQuery.ToolTip = foundRow[1].ToString();
                        }
                    }
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Writes the chosen query into the level; with a query set, the band button is enabled
        /// only for view type 2 (Banded View) or 3.
        /// </summary>
        private void cboLevelQuery_LostFocus(object sender, System.EventArgs e)
        {
            try
            {
                if (CurrentLevel != null)
                {
                    CurrentLevel["QueryID"] = cboLevelQuery.EditValue;

                    if ((int)CurrentLevel["QueryID"] != 0)
                    {
                        if ((imgcboViewType.SelectedIndex != 2) && (imgcboViewType.SelectedIndex != 3))
                        {
                            btnRptBand.Enabled = false;
                        }
                        else
                        {
                            btnRptBand.Enabled = true;
                        }
                    }                   
                }
                else
                {
                    XtraMessageBox.Show("Please select the level first...!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Runs the stored query qi_id into a fresh TestData table. A result with columns opens the
        /// add gate and generates one RptColumn row per result column for the current level, asking
        /// first when the level already has columns; declining reruns the previously used query so
        /// TestData matches the kept columns. Field captions and card view settings are then
        /// refreshed.
        /// </summary>
        private void btnExecQuery_Click(object sender, System.EventArgs e)
        {
            try
            {
                // strQid keeps the last query that returned columns, so it can be rerun if the
                // user declines to replace columns.
                string strQid = "0";
                qryFlag = false ;
                int ret = -1;
                string Cqi_id = qi_id ;
                if (Query_id != "0")
                {
                    strQid = Query_id;

                }
                // Removing the old TestData first means the checks below see only this run's
                // result.
                if (FrmServerConnectivity.ds.Tables.Contains("TestData"))
                {
                    FrmServerConnectivity.ds.Tables.Remove("TestData");
                }
                ret = (int)clsData.GetQueryData(FrmServerConnectivity.ds, Convert.ToInt32(Cqi_id), "", 5, "1", false, "", "", 0, "TestData");
                // -1 from GetQueryData is the failure value; a result without columns produces no
                // message at all.
                if (ret != -1)
                {
                    if (FrmServerConnectivity.ds.Tables.Contains("TestData"))
                    {
                        if (FrmServerConnectivity.ds.Tables["TestData"].Columns.Count != 0)
                        {
                            XtraMessageBox.Show("Data Found", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Information);
                            // Only a result with columns becomes the remembered Query_id and opens
                            // the add gate.
                            Query_id = Cqi_id;
                            qryFlag = true;
                            if (FrmServerConnectivity.ds.Tables.Contains("TestData"))
                            {
                                // Existing columns are looked up by the connected report's RptId
                                // and the level's id.
                                DataRow[] foundRows = FrmServerConnectivity.ds.Tables["RptColumn"].Select("RptID = '" + FrmServerConnectivity.RptId + "' and RptLevelId = '" + CurrentLevel["RptLevelID"] + "'");
                                if (foundRows.Length > 0)
                                {
                                    if (XtraMessageBox.Show("Already some columns are Exist." + Environment.NewLine + "Click Yes to Delete Existing Columns. ", "1KEY", MessageBoxButtons.YesNo, MessageBoxIcon.Information) == DialogResult.Yes)
                                    {
                                        // The level takes the new query id only when the user
                                        // agrees to replace its columns.
                                        CurrentLevel["QueryId"] = Cqi_id;
                                        Querymode = 1;
                                        // Closes the first open chart options or gauge settings
                                        // form; breaking right after Close keeps the loop from
                                        // moving on through OpenForms after that collection has
                                        // changed.
                                        foreach (Form f in System.Windows.Forms.Application.OpenForms)
                                        {
                                            if (f.Name == "frmChartOptions")
                                            {
                                                f.Close();
                                                break;
                                            }
                                            else if (f.Name == "frmGaugeSettings")
                                            {
                                                f.Close();
                                                break;
                                            }
                                        }
                                        cboCardCaptionFormat.Text = "";
                                        // Delete marks the old columns, so the rebuilt set takes
                                        // their place in the same table.
                                        foreach (DataRow row in foundRows)
                                        {
                                            row.Delete();
                                        }
                                        // The key lists named columns of the old set, so they are
                                        // cleared when the two id cells differ.
                                        if (CurrentLevel["RptLevelID"] != CurrentLevel["ParentLevelID"])
                                        {
                                            ChildKeys.Text = "";
                                            ParentKeys.Text = "";
                                        }
                                        DataRow newRowCol = null;


                                        // One RptColumn row per result column, numbered from 1 for
                                        // both RptColID and ColOrder: a result column Amount in
                                        // first position gives RptColID 1, ColOrder 1, ColName
                                        // CAmount, and caption and field Amount.
                                        for (int i = 0; i <= FrmServerConnectivity.ds.Tables["TestData"].Columns.Count - 1; i++)
                                        {
                                            newRowCol = FrmServerConnectivity.ds.Tables["RptColumn"].NewRow();
                                            newRowCol["RptId"] = FrmServerConnectivity.RptId;
                                            newRowCol["RptLevelId"] = CurrentLevel["RptLevelID"];
                                            newRowCol["RptBandID"] = 1;
                                            newRowCol["RptColID"] = i + 1;
                                            newRowCol["ColOrder"] = i + 1;
                                            newRowCol["ColName"] = "C" + FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName;
                                            newRowCol["ColCaption"] = FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName;
                                            newRowCol["FieldName"] = FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName;
                                            newRowCol["AutoFillDn"] = true;
                                            newRowCol["BestFit"] = false;

                                            DateTime objdate;
                                            bool IsDate = false;
                                            // If the first data row's text parses as a date, the
                                            // column is typed D whatever its .NET type, for
                                            // example a string column holding date text; with no
                                            // rows the type comes from RetColumnType alone.
                                            if (FrmServerConnectivity.ds.Tables["TestData"].Rows.Count > 0)
                                            {
                                                string val = FrmServerConnectivity.ds.Tables["TestData"].Rows[0][i].ToString();
                                                IsDate = DateTime.TryParse(val, out objdate);
                                            }
                                            if (IsDate == true)
                                            {
                                                newRowCol["ColumnType"] = "D";
                                                // Called only for its side effect of setting
                                                // ColDataType; the return value is dropped because
                                                // the type is already D.
                                                RetColumnType(FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName.ToString());
                                            }
                                            else
                                            {
                                                newRowCol["ColumnType"] = RetColumnType(FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName.ToString());
                                            }

                                            newRowCol["IsPivot"] = false;
                                            newRowCol["PivotArea"] = 0;
                                            newRowCol["ColDataType"] = ColDataType;
                                            newRowCol["ShowBtnMod"] = 0;
                                            newRowCol["SortOrder"] = "N";
                                            newRowCol["HeaderStyle"] = 1;
                                            newRowCol["Style"] = 1;
                                            newRowCol["ColVisible"] = true;
                                            // Numeric columns (N) get summary type S with format
                                            // #0; every other type gets N with an empty format.
                                            newRowCol["GrpSmyType"] = (newRowCol["ColumnType"] != "N" ? "N" : "S");
                                            newRowCol["GrpDisplayFmt"] = (newRowCol["ColumnType"] != "N" ? "" : "#0");
                                            newRowCol["GrpFieldNm"] = FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName;
                                            newRowCol["SmyType"] = (newRowCol["ColumnType"] != "N" ? "N" : "S");
                                            newRowCol["SmyDisplayFmt"] = (newRowCol["ColumnType"] != "N" ? "" : "#0");
                                            newRowCol["SmyFieldNm"] = FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName;
                                            newRowCol["Width"] = 100;
                                            newRowCol["MinWidth"] = 75;
                                            newRowCol["rCount"] = 1;
                                            newRowCol["BandRowId"] = 1;
                                            newRowCol["GroupIndex"] = 0;
                                            newRowCol["IsEditable"] = false;
                                            newRowCol["ColFixed"] = 0;

                                            if (newRowCol["ColumnType"].ToString() == "C")
                                            {
                                                newRowCol["DisplayFmt"] = "";
                                                newRowCol["IsMeasureDimension"] = 0;
                                            }
                                            if (newRowCol["ColumnType"].ToString() == "D")
                                            {
                                                newRowCol["DisplayFmt"] = "dd/MM/yyyy";
                                                newRowCol["IsMeasureDimension"] = 1;
                                            }
                                            if (newRowCol["ColumnType"].ToString() == "N")
                                            {
                                                newRowCol["DisplayFmt"] = "0.00";
                                                newRowCol["IsMeasureDimension"] = 1;
                                            }
                                            if (newRowCol["ColumnType"].ToString() == "T")
                                            {
                                                newRowCol["DisplayFmt"] = "hh:mm:ss";
                                                newRowCol["IsMeasureDimension"] = 1;
                                            }


                                            newRowCol["IsPivot"] = false;
                                            newRowCol["PivotArea"] = 0;
                                            newRowCol["SummaryCatg"] = 0;
                                            newRowCol["SummaryType"] = -1;
                                            newRowCol["SummaryVariationType"] = 0;
                                            newRowCol["GroupInterval"] = 0;
                                            newRowCol["IsDefault"] = true;
                                            newRowCol["IsZerotoNull"] = "Zero";
                                            newRowCol["CreatedDateTime"] = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
                                            newRowCol["LastModifiedDateTime"] = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
                                            newRowCol["IsMAP"] = 0;
                                            newRowCol["IsPinToStart"] = 0;
                                            FrmServerConnectivity.ds.Tables["RptColumn"].Rows.Add(newRowCol);
                                        }
                                        XtraMessageBox.Show("Columns Created Successfully", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Information);
                                    }
                                    else
                                    {
                                        // Declining keeps the existing columns and reruns the
                                        // previously used query, if any, so TestData again
                                        // describes them.
                                        if (strQid != "0")
                                        {
                                            Cqi_id = strQid;
                                            ret = (int)clsData.GetQueryData(FrmServerConnectivity.ds, Convert.ToInt32(Cqi_id), "", 5, "1", false, "", "", 0, "TestData");
                                        }
                                    }
                                }
                                else
                                {
                                    // With no existing columns the level takes the query and
                                    // columns are generated without asking; this copy sets the
                                    // same defaults, except that a T type gets no format.
                                    CurrentLevel["QueryId"] = Cqi_id;
                                    DataRow newRowCol = null;
                                    for (int i = 0; i <= FrmServerConnectivity.ds.Tables["TestData"].Columns.Count - 1; i++)
                                    {
                                        newRowCol = FrmServerConnectivity.ds.Tables["RptColumn"].NewRow();
                                        newRowCol["RptId"] = FrmServerConnectivity.RptId;
                                        newRowCol["RptLevelId"] = CurrentLevel["RptLevelID"];
                                        newRowCol["RptBandID"] = 1;
                                        newRowCol["RptColID"] = i + 1;
                                        newRowCol["ColOrder"] = i + 1;
                                        newRowCol["ColName"] = "C" + FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName;
                                        newRowCol["ColCaption"] = FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName;
                                        newRowCol["FieldName"] = FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName;
                                        newRowCol["AutoFillDn"] = true;
                                        newRowCol["BestFit"] = false;

                                        DateTime objdate;
                                        bool IsDate = false;
                                        if (FrmServerConnectivity.ds.Tables["TestData"].Rows.Count > 0)
                                        {
                                            string val = FrmServerConnectivity.ds.Tables["TestData"].Rows[0][i].ToString();
                                            IsDate = DateTime.TryParse(val, out objdate);
                                        }
                                        if (IsDate == true)
                                        {
                                            newRowCol["ColumnType"] = "D";
                                        RetColumnType(FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName.ToString());
                                    }
                                        else
                                        {
                                            newRowCol["ColumnType"] = RetColumnType(FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName.ToString());
                                        }
                                        newRowCol["ColDataType"] = ColDataType;
                                        newRowCol["ShowBtnMod"] = 0;
                                        newRowCol["SortOrder"] = "N";
                                        newRowCol["HeaderStyle"] = 1;
                                        newRowCol["Style"] = 1;
                                        newRowCol["ColVisible"] = true;
                                        newRowCol["GrpSmyType"] = (newRowCol["ColumnType"] != "N" ? "N" : "S");
                                        newRowCol["GrpDisplayFmt"] = (newRowCol["ColumnType"] != "N" ? "" : "#0");
                                        newRowCol["GrpFieldNm"] = FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName;
                                        newRowCol["SmyType"] = (newRowCol["ColumnType"] != "N" ? "N" : "S");
                                        newRowCol["SmyDisplayFmt"] = (newRowCol["ColumnType"] != "N" ? "" : "#0");
                                        newRowCol["SmyFieldNm"] = FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName;
                                        newRowCol["Width"] = 100;
                                        newRowCol["MinWidth"] = 75;
                                        newRowCol["rCount"] = 1;
                                        newRowCol["BandRowId"] = 1;
                                        newRowCol["GroupIndex"] = 0;
                                        newRowCol["IsEditable"] = false;
                                        newRowCol["ColFixed"] = 0;
                                        
                                            if (newRowCol["ColumnType"].ToString() == "C")
                                            {
                                                newRowCol["DisplayFmt"] = "";
                                                newRowCol["IsMeasureDimension"] = 0;
                                            }
                                        if (newRowCol["ColumnType"].ToString() == "D")
                                        {
                                            newRowCol["DisplayFmt"] = "dd/MM/yyyy";
                                            newRowCol["IsMeasureDimension"] = 1;
                                        }
                                        if (newRowCol["ColumnType"].ToString() == "N")
                                        {
                                            newRowCol["DisplayFmt"] = "0.00";
                                            newRowCol["IsMeasureDimension"] = 1;
                                        }
                                        newRowCol["IsPivot"] = false;
                                        newRowCol["PivotArea"] = 0;
                                        newRowCol["SummaryCatg"] = 0;
                                        newRowCol["SummaryType"] = -1;
                                        newRowCol["SummaryVariationType"] = 0;
                                        newRowCol["GroupInterval"] = 0;
                                        newRowCol["IsDefault"] = true;
                                        newRowCol["IsZerotoNull"] = "Zero";
                                        newRowCol["CreatedDateTime"] = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
                                        newRowCol["LastModifiedDateTime"] = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
                                        newRowCol["IsMAP"] = 0;
                                        newRowCol["IsPinToStart"] = 0;
                                        FrmServerConnectivity.ds.Tables["RptColumn"].Rows.Add(newRowCol);
                                    }
                                    XtraMessageBox.Show("Columns Created Successfully", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Information);
                                }
                            }
                        }

                            // Where a FIELDNAME table is loaded, each RptColumn row of every level
                            // whose FieldName matches takes that entry's DATATEXT as caption; this
                            // also runs when the user chose to keep the old columns.
                            if (FrmServerConnectivity.ds.Tables.Contains("FIELDNAME"))
                            {
                                if (FrmServerConnectivity.ds.Tables["FIELDNAME"].Rows.Count != 0)
                                {
                                    DataRow FoundRow = null;
                                    foreach (DataRow row in FrmServerConnectivity.ds.Tables["RptColumn"].Rows)
                                    {
                                        DataRow[] FoundRows = FrmServerConnectivity.ds.Tables["FIELDNAME"].Select("FIELDNAME ='" + row["FieldName"] + "'");
                                        FoundRow = FoundRows.Length > 0 ? FoundRows[0] : null;
                                        if (FoundRow != null)
                                        {
                                            row["ColCaption"] = FoundRow["DATATEXT"];
                                        }

                                    }
                                }
                            }
                            FillCardCaptionCombo();
                            // A card view level (ViewType 1) enables the caption format and blocks
                            // Add Level, matching the rule in the view type handlers that a card
                            // view level has no children.
                            if ((int)CurrentLevel["ViewType"] == 1)
                            {
                                cboCardCaptionFormat.Enabled = true;
                                chkAllowCardCaption.CheckState = CheckState.Checked;
                                btnAddLevel.Enabled = false;
                            }
                            btnReportCol.Enabled = true;
                    }
                }
                else
                {
                    // On a failed run the gate stays closed.
                    qryFlag = false;
                    XtraMessageBox.Show("No Data Found...", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }

            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Maps a TestData column's .NET type to a one-letter code: strings C, integer, floating
        /// and decimal types N, Boolean L, DateTime D, byte arrays I, anything else C. For listed
        /// types it also stores the type name in ColDataType; for others ColDataType keeps the
        /// previous call's value. Example: Int32 gives N and System.Int32. An unknown column name
        /// ends in the catch and returns an empty string.
        /// </summary>
        public object RetColumnType(string fieldname)
        {
            object RetVal = null;
            RetVal = "";

            try
            {
                switch (FrmServerConnectivity.ds.Tables["TestData"].Columns[fieldname].DataType.ToString())
                {
                    case "System.String":
                        ColDataType = FrmServerConnectivity.ds.Tables["TestData"].Columns[fieldname].DataType.ToString();
                        RetVal = "C";
                        break;
                    case "System.Int16":
                        ColDataType = FrmServerConnectivity.ds.Tables["TestData"].Columns[fieldname].DataType.ToString();
                        RetVal = "N";
                        break;
                    case "System.Int32":
                        ColDataType = FrmServerConnectivity.ds.Tables["TestData"].Columns[fieldname].DataType.ToString();
                        RetVal = "N";
                        break;
                    case "System.Int64":
                        ColDataType = FrmServerConnectivity.ds.Tables["TestData"].Columns[fieldname].DataType.ToString();
                        RetVal = "N";
                        break;
                    case "System.Byte":
                        ColDataType = FrmServerConnectivity.ds.Tables["TestData"].Columns[fieldname].DataType.ToString();
                        RetVal = "N";
                        break;
                    case "System.Single":
                        ColDataType = FrmServerConnectivity.ds.Tables["TestData"].Columns[fieldname].DataType.ToString();
                        RetVal = "N";
                        break;
                    case "System.Double":
                        ColDataType = FrmServerConnectivity.ds.Tables["TestData"].Columns[fieldname].DataType.ToString();
                        RetVal = "N";
                        break;
                    case "System.Decimal":
                        ColDataType = FrmServerConnectivity.ds.Tables["TestData"].Columns[fieldname].DataType.ToString();
                        RetVal = "N";
                        break;
                    case "System.Boolean":
                        ColDataType = FrmServerConnectivity.ds.Tables["TestData"].Columns[fieldname].DataType.ToString();
                        RetVal = "L";
                        break;
                    case "System.DateTime":
                        ColDataType = FrmServerConnectivity.ds.Tables["TestData"].Columns[fieldname].DataType.ToString();
                        RetVal = "D";
                        break;
                    case "System.Byte[]":
                        ColDataType = FrmServerConnectivity.ds.Tables["TestData"].Columns[fieldname].DataType.ToString();
                        RetVal = "I";
                        break;
                    default:
                        RetVal = "C";
                        break;
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            return RetVal;
        }
        #endregion Level control events

        #region View type control events
        /// <summary>
        /// Acts only after SelectedIndexChanged has run (Flag true). A card view choice shows a
        /// message when the level has child levels, and the combo is reset to the stored ViewType
        /// before that value is written back.
        /// </summary>
        private void imgcboViewType_LostFocus(object sender, System.EventArgs e)
        {
            try
            {
                DataRow[] drs;
                if (Flag == true)
                {
                    if (CurrentLevel != null)
                    {
                        if (imgcboViewType.SelectedIndex == 1)
                        {
                            // Children are rows naming this level as parent, not counting a root's
                            // self-reference.
                            drs = FrmServerConnectivity.ds.Tables["RptLevel"].Select("ParentLevelID = '" + CurrentLevel["RptLevelID"] + "' AND   RptLevelID <> ParentLevelID");
                            if (drs.Length != 0)
                            {
                                XtraMessageBox.Show("Parent level can't be card view!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            }
                            imgcboViewType.SelectedIndex = (int)CurrentLevel["ViewType"];
                        }
                        CurrentLevel["ViewType"] = imgcboViewType.SelectedIndex;
                    }
                    else
                    {
                        XtraMessageBox.Show("Please select the level first...!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    }
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Checks and stores the view type, then enables the caption combo or band button to suit
        /// it. Indices follow the designer items: 0 Grid View, 1 Card View, 2 Banded View. Card
        /// view is refused for a level with children by putting the stored ViewType back, which
        /// raises this handler again with that index.
        /// </summary>
        private void imgcboViewType_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            try
            {
                DataRow[] drs;
                if (CurrentLevel != null)
                {
                    if (imgcboViewType.SelectedIndex == 1)
                    {
                        // Flag goes false while card view is checked, so the LostFocus handler
                        // waits until this run completes.
                        btnAddLevel.Enabled = false;
                        Flag = false;
                        drs = FrmServerConnectivity.ds.Tables["RptLevel"].Select("ParentLevelID = '" + CurrentLevel["RptLevelID"] + "' AND   RptLevelID <> ParentLevelID");
                        if (drs.Length != 0)
                        {
                            XtraMessageBox.Show("Parent level can't be card view!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            imgcboViewType.SelectedIndex = (int)CurrentLevel["ViewType"];
                        }
                    }
                    else
                    {
                        btnAddLevel.Enabled = true;
                    }
                    // -1 (no item) is not stored, so a cleared combo keeps the level's view type.
                    if (imgcboViewType.SelectedIndex != -1)
                    {
                        CurrentLevel["ViewType"] = imgcboViewType.SelectedIndex;
                    }
                }
                else
                {
                    XtraMessageBox.Show("Please select the level first...!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
                // The switch reads CurrentLevel in cases 1 to 3, so with no level loaded it throws
                // after the warning above and ends in the catch.
                int ty = imgcboViewType.SelectedIndex;
                switch (ty)
                {
                    case 0:
                        cboCardCaptionFormat.Enabled = false;
                        btnRptBand.Enabled = false;
                        break;
                    case 1:
                        // QueryID 0 means no query yet, so the card and band options stay disabled
                        // until one is run.
                        if ((int)CurrentLevel["QueryID"] == 0)
                        {
                            cboCardCaptionFormat.Enabled = false;
                            chkAllowCardCaption.Enabled=false;
                            btnRptBand.Enabled = false;
                        }
                        else
                        {
                            cboCardCaptionFormat.Enabled = true;
                            btnRptBand.Enabled = false;
                        }
                        break;
                    case 2:
                        if ((int)CurrentLevel["QueryID"] == 0)
                        {
                            cboCardCaptionFormat.Enabled = false;
                            btnRptBand.Enabled = false;
                        }
                        else
                        {
                            cboCardCaptionFormat.Enabled = false;
                            btnRptBand.Enabled = true;
                        }
                        break;
                    case 3:
                        if ((int)CurrentLevel["QueryID"] == 0)
                        {
                            cboCardCaptionFormat.Enabled = false;
                            btnRptBand.Enabled = false;
                        }
                        else
                        {
                            cboCardCaptionFormat.Enabled = false;
                            btnRptBand.Enabled = true;
                        }
                        break;
                    default:
                        cboCardCaptionFormat.Enabled = false;
                        btnRptBand.Enabled = false;
                        break;
                }
                Flag = true;
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        #endregion View type control events

        #region Card Caption Control events
        /// <summary>
        /// Stores the chosen caption format index in the level; no selection stores 0.
        /// </summary>
        private void cboCardCaptionFormat_LostFocus(object sender, System.EventArgs e)
        {
            try
            {
                if (CurrentLevel != null)
                {
                    if (cboCardCaptionFormat.SelectedIndex != -1)
                    {
                        CurrentLevel["CardCaptionFormat"] = cboCardCaptionFormat.SelectedIndex;
                    }
                    else
                    {
                        CurrentLevel["CardCaptionFormat"] = 0;
                    }
                }
                else
                {
                    XtraMessageBox.Show("Please select the level first...!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Unchecking clears the combo and stores DBNull, so the level has no caption format;
        /// checking only enables the combo.
        /// </summary>
        private void chkAllowCardCaption_CheckedChanged(object sender, System.EventArgs e)
        {
            try
            {
                if (chkAllowCardCaption.CheckState == CheckState.Unchecked)
                {
                    cboCardCaptionFormat.SelectedIndex = -1;
                    CurrentLevel["CardCaptionFormat"] = DBNull.Value;
                    cboCardCaptionFormat.Enabled = false;
                }
                else
                {
                    cboCardCaptionFormat.Enabled = true;
                }

            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        #endregion Card caption control events

        #region Is Wrap control events
        /// <summary>
        /// Writes the wrap state into the level's RptLevel row found by id. Checking enables the
        /// header height editors; unchecking, only while the name box shows the current level,
        /// clears IsWrap and resets the height to 0 in both the row and spinEdit1.
        /// </summary>
        private void chkIsWrap_CheckedChanged(object sender, System.EventArgs e)
        {
            try
            {
                DataRow currentLvl = CurrentLevel;
                DataRow[] Rows = null;
                string rptlvlID = currentLvl["RptLevelId"].ToString();
                if (chkIsWrap.Checked == true)
                {
                    Rows = FrmServerConnectivity.ds.Tables["RptLevel"].Select("RptLevelId = '" + rptlvlID + "'");
                    // Rows[0] assumes the id is still in the table; a missing row throws into the
                    // catch.
                    Rows[0]["IsWrap"] = true;
                    lblHeaderHeight.Enabled = true ;
                    spinEdit1.Enabled =true ;
                }
                else
                {
                    if (txtLevNm.Text.Trim() == currentLvl["LevelHead"].ToString().Trim())
                    {
                        Rows = FrmServerConnectivity.ds.Tables["RptLevel"].Select("RptLevelId = '" + rptlvlID + "'");
                        if (Rows.Length > 0)
                        {
                            Rows[0]["IsWrap"] = false;
                            Rows[0]["Col_HeaderHeight"] = 0;
                            spinEdit1.EditValue = 0;
                            chkIsWrap.CheckState = CheckState.Unchecked;
                        }
                    }
                }

            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Stores spinEdit1's value as the level's Col_HeaderHeight; values of 0 or below are
        /// stored as 0, and the designer caps the editor at 100.
        /// </summary>
        private void spinEdit1_EditValueChanged(object sender, System.EventArgs e)
        {
            try
            {
                int NewSize = 0;
                NewSize = Convert.ToInt32(spinEdit1.EditValue);
                DataRow currentLvl = CurrentLevel;
                DataRow[] Rows = null;
                string rptlvlID = currentLvl["RptLevelId"].ToString();
                if (NewSize > 0)
                {
                    Rows = FrmServerConnectivity.ds.Tables["RptLevel"].Select("RptLevelId = '" + rptlvlID + "'");
                    Rows[0]["Col_HeaderHeight"] = NewSize;
                }
                else
                {
                    Rows = FrmServerConnectivity.ds.Tables["RptLevel"].Select("RptLevelId = '" + rptlvlID + "'");
                    Rows[0]["Col_HeaderHeight"] = 0;
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        #endregion

        #region Parent Keys Control events
        private void ParentKeys_QueryPopUp(object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                // A fresh instance each time, so checks from an earlier popup do not carry over.
                chkbox = new DevExpress.XtraEditors.CheckedListBoxControl();
                chkbox.Items.Clear();
                if (((Control)sender).Name == "ParentKeys")
                {
                    // An empty parent id box leaves the list empty and asks for the id.
                    if (txtParentLev.Text.Length > 0)
                    {
                        DataRow[] rows = FrmServerConnectivity.ds.Tables["RptColumn"].Select("RptId = '" + CurrentLevel["RptId"] + "' and RptLevelId = '" + txtParentLev.Text + "' AND ColumnType <> 'I' ", "ColOrder");
                        if (rows.Length != 0)
                        {
                            foreach (DataRow Rwrow in rows)
                            {
                                chkbox.Items.Add(new DevExpress.XtraEditors.Controls.CheckedListBoxItem(Rwrow["FieldName"]));
                            }
                        }
                    }
                    else
                    {
                        XtraMessageBox.Show("Please Enter ParentLevel ID", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
                else
                {
                    string SqlCond = "";
                    SqlCond = "RptId = '" + VelleVo.Classes.clsCommon.TCN(CurrentLevel["RptId"]) + "' and RptLevelID = '" + VelleVo.Classes.clsCommon.TCN(CurrentLevel["RptLevelId"]) + "'";
                    DataRow[] foundrows = FrmServerConnectivity.ds.Tables["RptColumn"].Select(SqlCond);
                    if (foundrows.Length >= 0)
                    {
                        foreach (DataRow Rwrow in foundrows)
                        {
                            chkbox.Items.Add(new DevExpress.XtraEditors.Controls.CheckedListBoxItem(Rwrow["FieldName"]));
                        }
                    }
                    else
                    {
                        XtraMessageBox.Show("Column Details Not Found", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
                chkbox.Dock = System.Windows.Forms.DockStyle.Fill;

                // A new popup container is created per opening and set as the editor's popup
                // control.
                DevExpress.XtraEditors.PopupContainerControl pop1 = new DevExpress.XtraEditors.PopupContainerControl();
                pop1.Controls.Add(chkbox);                
                ((PopupContainerEdit)sender).Properties.PopupControl = pop1 ;                
                DevExpress.XtraEditors.BaseEdit edit = (DevExpress.XtraEditors.BaseEdit)sender;
                if (((Control)sender).Text.ToString().Length > 0)
                {
                    // Matching is exact: the text "ID,Name" checks items ID and Name, while "ID,
                    // Name" leaves Name unchecked because of the space.
                    string[] _words = edit.EditValue.ToString().Trim().Split(',');
                    if (_words.Length == 0)
                    {
                        sVl = "";
                    }
                    else
                    {
                        sVl = edit.EditValue.ToString().Trim();
                    }
                    foreach (DevExpress.XtraEditors.Controls.CheckedListBoxItem item in chkbox.Items)
                    {
                        item.CheckState = Array.IndexOf(_words, item.Value.ToString()) > -1 ? CheckState.Checked : CheckState.Unchecked;
                    }
                }
                // The first item is selected when the popup opens.
                chkbox.SelectedIndex = 0;
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Runs on Leave, as the designer wires it, and copies the key text into the level's
        /// ParentKeys cell.
        /// </summary>
        private void ParentKeys_LostFocus(object sender, System.EventArgs e)
        {
            try
            {
                if (CurrentLevel != null)
                {
                    CurrentLevel["ParentKeys"] = ParentKeys.Text;
                }
                else
                {
                    XtraMessageBox.Show("Please select the level first...!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Turns the popup checks into the editor value: checked items are joined with commas and
        /// the leading comma is removed. Checking ID and Name gives ",ID,Name" and then "ID,Name";
        /// nothing checked gives an empty string.
        /// </summary>
        private void ParentKeys_QueryResultValue(object sender, DevExpress.XtraEditors.Controls.QueryResultValueEventArgs e)
        {
            try
            {
                Control _sender = (Control)sender;
                e.Value = "";
                foreach (DevExpress.XtraEditors.Controls.CheckedListBoxItem item in chkbox.Items)
                {
                    if (item.CheckState == CheckState.Checked)
                    {
                        e.Value += "," + item.ToString();
                    }
                }
                if (e.Value != null)
                {
                    if (Convert.ToString(e.Value).StartsWith(","))
                    {
                        e.Value = Convert.ToString(e.Value).Remove(0, 1);
                    }
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Appends each newly checked item's value to sVl and trims a comma at either end;
        /// unchecking removes nothing.
        /// </summary>
        private void chkchklbox_ItemCheck(Object sender, DevExpress.XtraEditors.Controls.ItemCheckEventArgs e)
        {
            try
            {
                if (chkbox.Items[e.Index].CheckState != CheckState.Unchecked)
                {
                    sVl += "," + ((DevExpress.XtraEditors.Controls.ListBoxItem)chkbox.Items[e.Index]).Value;
                }
                if (sVl.StartsWith(","))
                {
                    sVl = sVl.Remove(0, 1);
                }
                if (sVl.EndsWith(","))
                {
                    sVl = sVl.Remove(sVl.Length - 1, 1);
                }

            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        #endregion Parent keys control events

        #region Child Keys Control events
        /// <summary>
        /// Same popup build as ParentKeys_QueryPopUp, but sVl is reset first; for ChildKeys the
        /// else branch lists the current level's own columns, with a message when it has none.
        /// </summary>
        private void ChildKeys_QueryPopUp(object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                chkbox = new DevExpress.XtraEditors.CheckedListBoxControl();
                chkbox.Items.Clear();
                // sVl is reset so key names from an earlier popup are not appended to.
                sVl = "";
                if (((Control)sender).Name == "ParentKeys")
                {
                    if (txtParentLev.Text.Length > 0)
                    {

                        DataRow[] rows = FrmServerConnectivity.ds.Tables["RptColumn"].Select("RptId = '" + CurrentLevel["RptId"] + "' and RptLevelID = '" + txtParentLev.Text + "' AND ColumnType <> 'I'", "ColOrder");
                        if (rows.Length != 0)
                        {
                            foreach (DataRow Rwrow in rows)
                            {
                                chkbox.Items.Add(new DevExpress.XtraEditors.Controls.CheckedListBoxItem(Rwrow["FieldName"]));
                            }
                        }
                    }
                    else
                    {
                        XtraMessageBox.Show("Please Enter ParentLevel ID", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
                else
                {
                    string SqlCond = "";
                    SqlCond = "RptId = '" + VelleVo.Classes.clsCommon.TCN(CurrentLevel["RptId"]) + "' and RptLevelID = '" + VelleVo.Classes.clsCommon.TCN(CurrentLevel["RptLevelId"]) + "'";
                    DataRow[] foundrows = FrmServerConnectivity.ds.Tables["RptColumn"].Select(SqlCond);

                    if (foundrows.Length > 0)
                    {
                        foreach (DataRow Rwrow in foundrows)
                        {
                            chkbox.Items.Add(new DevExpress.XtraEditors.Controls.CheckedListBoxItem(Rwrow["FieldName"]));
                        }
                    }
                    else
                    {
                        XtraMessageBox.Show("Column Details Not Found", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
                chkbox.Dock = System.Windows.Forms.DockStyle.Fill;

                DevExpress.XtraEditors.PopupContainerControl pop1 = new DevExpress.XtraEditors.PopupContainerControl();
                pop1.Controls.Add(chkbox);
                ((PopupContainerEdit)sender).Properties.PopupControl = pop1;
                DevExpress.XtraEditors.BaseEdit edit = (DevExpress.XtraEditors.BaseEdit)sender;
                if (((Control)sender).Text.ToString().Length > 0)
                {
                    string[] _words = edit.EditValue.ToString().Trim().Split(',');
                    if (_words.Length == 0)
                    {
                        sVl = "";
                    }
                    else
                    {
                        sVl = edit.EditValue.ToString().Trim();
                    }
                    foreach (DevExpress.XtraEditors.Controls.CheckedListBoxItem item in chkbox.Items)
                    {
                        item.CheckState = Array.IndexOf(_words, item.Value.ToString()) > -1 ? CheckState.Checked : CheckState.Unchecked;
                    }
                }
                chkbox.SelectedIndex = 0;
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Same joining as ParentKeys_QueryResultValue: checked items become a comma list with the
        /// leading comma dropped.
        /// </summary>
        private void ChildKeys_QueryResultValue(object sender, DevExpress.XtraEditors.Controls.QueryResultValueEventArgs e)
        {
            try
            {
                Control _sender = (Control)sender;
                e.Value = "";
                foreach (DevExpress.XtraEditors.Controls.CheckedListBoxItem item in chkbox.Items)
                {
                    if (item.CheckState == CheckState.Checked)
                    {
                        e.Value += "," + item.ToString();
                    }
                }
                if (e.Value != null)
                {
                    if (Convert.ToString(e.Value).StartsWith(","))
                    {
                        e.Value = Convert.ToString(e.Value).Remove(0, 1);
                    }
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Copies the child key text into the level when focus leaves the editor.
        /// </summary>
        private void ChildKeys_Leave(object sender, System.EventArgs e)
        {
            try
            {
                if (CurrentLevel != null)
                {
                    CurrentLevel["ChildKeys"] = ChildKeys.Text;
                }
                else
                {
                    XtraMessageBox.Show("Please select the level first...!", "1Key", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        #endregion Child Keys Events

        #region all button events
        private void btnReportCol_Click(object sender, System.EventArgs e)
        {
           
           
        }

        /// <summary>
        /// Runs only after the user has changed the text. Empty names are refused, and so is a
        /// changed name already used by another level; otherwise the row's LevelHead and the
        /// focused node's text are both updated, which keeps the name lookups in the other handlers
        /// matching.
        /// </summary>
        private void txtLevNm_Validating(System.Object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                if (txtLevNm.IsModified)
                {
                    if (txtLevNm.Text.Trim() == "")
                    {
                        XtraMessageBox.Show("Please enter a valid Level Name!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        e.Cancel = true;
                    }
                    else
                    {
                        DataRow[] drsNew = null;
                        // Select matches LevelHead exactly, so finding any row here means the name
                        // is already taken.
                        drsNew = FrmServerConnectivity.ds.Tables["RptLevel"].Select("LevelHead = '" + txtLevNm.Text + "'");
                        // An unchanged name skips both the duplicate check and the update.
                        if (CurrentLevel["LevelHead"].ToString().Trim() != txtLevNm.Text.ToString().Trim())
                        {
                            if (drsNew.Length >= 1)
                            {
                                XtraMessageBox.Show("Duplicate Level Name can't be entered!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                                e.Cancel = true;
                            }
                            else
                            {
                                CurrentLevel["LevelHead"] = txtLevNm.Text;
                                treeLstLevel.FocusedNode.SetValue(0, txtLevNm.Text);
                            }
                        }
                    }
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

      
        private void btnRptBand_Click(object sender, System.EventArgs e)
        {
            
        }

        #endregion

        private void cboServer_Click(object sender, System.EventArgs e)
        {     
        }

        /// <summary>
        /// Non-empty key text is written into the level whenever the value changes; clearing the
        /// box leaves the stored keys until Leave writes them.
        /// </summary>
        private void ChildKeys_EditValueChanged(object sender, System.EventArgs e)
        {
            try
            {
                if (CurrentLevel != null)
                {
                    if (ChildKeys.Text != "")
                    {
                        CurrentLevel["ChildKeys"] = ChildKeys.Text;
                    }
                }
                else
                {
                    XtraMessageBox.Show("Please select the level first...!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void simpleButton1_Click(object sender, System.EventArgs e)
        {
        }

        /// <summary>
        /// Only warns when focus leaves the name box with no level loaded.
        /// </summary>
        private void txtLevNm_Leave(object sender, System.EventArgs e)
        {
            try
            {
                if (CurrentLevel != null)
                {
                }
                else
                {
                    XtraMessageBox.Show("Please select the level first...!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
               
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Runs the validation on every change with a new CancelEventArgs whose Cancel is not read,
        /// so a valid rename is applied as the user types and a refusal only shows its message.
        /// </summary>
        private void txtLevNm_EditValueChanged(object sender, System.EventArgs e)
        {
            try
            {
                System.ComponentModel.CancelEventArgs EventArg = new System.ComponentModel.CancelEventArgs() ;              
                txtLevNm_Validating(sender, EventArg);
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            
        }

        /// <summary>
        /// Runs the SQL typed in txtQuery over OLE DB against ServerConnStr into a new TestData
        /// table. On a non-null result it deletes the current level's old columns for report
        /// 000001, stores the query text in the level, opens the add gate and adds one RptColumn
        /// row per result column with fewer defaults than btnExecQuery_Click. An empty box only
        /// shows a message; a null result does nothing.
        /// </summary>
        private void simpleButton2_Click(object sender, System.EventArgs e)
        {
            try
            {
                string selectedString = txtQuery.Text;
                
                
                if (selectedString != "")
                {
                    string sqlCond = "";
                    if (FrmServerConnectivity.ds.Tables.Contains("TestData"))
                    {
                        FrmServerConnectivity.ds.Tables.Remove("TestData");
                    }
                    object ret = clsData.GetDataSet("OLEDB", FrmServerConnectivity.ds, selectedString, FrmServerConnectivity.ServerConnStr, "TestData");
                    if (ret != null)
                    {
                        if (FrmServerConnectivity.ds.Tables["RptColumn"].Rows.Count > 0)//Checking for existing columns
                        {
                            sqlCond = "RptID = '000001'" + " and RptLevelId = '" + CurrentLevel["RptLevelID"] + "'";
                            DataRow[] foundrows = FrmServerConnectivity.ds.Tables["RptColumn"].Select(sqlCond);
                            if (foundrows.Length > 0)
                            {
                                foreach (DataRow Rwrow in foundrows)
                                {
                                    Rwrow.Delete();
                                }
                                // The old key lists named columns that are being deleted, so they
                                // are cleared.
                                if (CurrentLevel["RptLevelID"] != CurrentLevel["ParentLevelID"])
                                {
                                    ChildKeys.Text = "";
                                    ParentKeys.Text = "";
                                }
                            }
                        }
                        qryFlag = true;
                        if (CurrentLevel != null)
                        {
                            CurrentLevel["Query"] = txtQuery.Text.ToString().Trim();
                        }
                        XtraMessageBox.Show("Data Found", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Information);
                        qryFlag = true;
                        DataRow newRowCol = null;
                        // Each generated row gets ids numbered from 1, the C-prefixed column name
                        // and a type chosen as in btnExecQuery_Click; other settings keep the
                        // table's defaults.
                        for (int i = 0; i <= FrmServerConnectivity.ds.Tables["TestData"].Columns.Count - 1; i++)
                        {
                            newRowCol = FrmServerConnectivity.ds.Tables["RptColumn"].NewRow();
                            newRowCol["RptId"] = "000001";
                            newRowCol["RptLevelId"] = CurrentLevel["RptLevelID"];
                            newRowCol["RptColID"] = i + 1;
                            newRowCol["ColOrder"] = i + 1;
                            newRowCol["ColName"] = "C" + FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName;
                            newRowCol["ColCaption"] = FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName;
                            newRowCol["FieldName"] = FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName;

                            DateTime objdate;
                            bool IsDate = false;
                            if (FrmServerConnectivity.ds.Tables["TestData"].Rows.Count > 0)
                            {
                                string val = FrmServerConnectivity.ds.Tables["TestData"].Rows[0][i].ToString();
                                IsDate = DateTime.TryParse(val, out objdate);
                            }
                            if (IsDate == true)
                            {
                                newRowCol["ColumnType"] = "D";
                                RetColumnType(FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName.ToString());
                            }
                            else
                            {
                                newRowCol["ColumnType"] = RetColumnType(FrmServerConnectivity.ds.Tables["TestData"].Columns[i].ColumnName.ToString());
                            }
                        
                            newRowCol["IsZerotoNull"] = "Zero";
                            newRowCol["IsPivot"] = false;
                            newRowCol["PivotArea"] = 0;

                            // Owner and last modifier are both set to user 1.
                            newRowCol["OwnerUser"] = 1;
                            newRowCol["CreatedDateTime"] = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");

                            newRowCol["LastModifiedUserID"] = 1;
                            newRowCol["LastModifiedDateTime"] = System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");

                            FrmServerConnectivity.ds.Tables["RptColumn"].Rows.Add(newRowCol);
                        }
                    }
                }
                else
                {
                    XtraMessageBox.Show("Please write query to Execute", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Runs every second (designer interval 1000, enabled). Whenever the tree has exactly one
        /// top-level node, report type 1 disables Add Level and other types enable it; with any
        /// other count the item is left as it is.
        /// </summary>
        private void timer1_Tick(object sender, System.EventArgs e)
        {
            try
            {
                if (treeLstLevel.Nodes.Count == 1)
                {
                    if (FrmServerConnectivity.RptType == 1)
                    {
                        btnAddLevel.Enabled = false;
                    }
                    else
                    {
                        btnAddLevel.Enabled = true;
                    }
                }

            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Cube settings open only after a query run or another action that set qryFlag.
        /// </summary>
        private void btnCubeSet_Click(object sender, EventArgs e)
        {
            if (qryFlag)
            {
                frmCubeSettings frCubesettings = new frmCubeSettings();
                frCubesettings.ShowDialog();
            }
            else
            {
                XtraMessageBox.Show("Please execute query first before generating cube settings... ", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Reads table names from sys.tables over OLE DB into a new static Tbldt and returns it; on
        /// failure the error is shown and the new empty table is returned, which has no name column
        /// for the callers that caption it.
        /// </summary>
        public DataTable getTableList()
        {
            string mySql="";
            try
            {

                Tbldt = new DataTable();
                mySql = "select name from Sys.tables";
                clsData.GetDataTable("OLEDB", Tbldt, mySql, FrmServerConnectivity.ServerConnStr, "TableList");
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            return Tbldt;
        }

        /// <summary>
        /// Starts dragging the clicked table name; a press off any item gives index -1 and the
        /// Items lookup throws into the catch. The item is removed only when the drop reports
        /// DragDropEffects.All.
        /// </summary>
        private void lstListBox_MouseDown(object sender, MouseEventArgs e)
        {
            try
            {
                int index = lsttblLst.IndexFromPoint(new System.Drawing.Point(e.X, e.Y));
                string selectedString = lsttblLst.Items[index].ToString();

                DragDropEffects dde = this.DoDragDrop(selectedString, DragDropEffects.All);

                if (dde == DragDropEffects.All)
                    lsttblLst.Items.RemoveAt(lsttblLst.IndexFromPoint(new System.Drawing.Point(e.X, e.Y)));
                lsttblLst_SelectedIndexChanged(sender, e);
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            
        }

        private void txtQuery_DragDrop(object sender, DragEventArgs e)
        {
            try
            {
                if (e.Data.GetDataPresent(DataFormats.StringFormat))
                {
                    string FinalText;
                    FinalText = (string)e.Data.GetData(DataFormats.StringFormat);
                 
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Appends the dragged text to the query as soon as the drag enters the box, before any
        /// drop; e.Effect is not set here or in txtQuery_DragOver, so the drag source sees no
        /// accepted effect.
        /// </summary>
        private void txtQuery_DragEnter(object sender, DragEventArgs e)
        {
            try
            {
                if (e.Data.GetDataPresent(System.Windows.Forms.DataFormats.StringFormat))
                {
                    string FinalText;
                    FinalText = (string)e.Data.GetData(System.Windows.Forms.DataFormats.StringFormat);
                    txtQuery.Text = txtQuery.Text + FinalText;
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void txtQuery_DragOver(object sender, DragEventArgs e)
        {
           
        }

        private void txtQuery_MouseDown(object sender, MouseEventArgs e)
        {
            try
            {                 
                x = e.X; y = e.Y;
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        /// <summary>
        /// Writes a non-empty report name into the first RptLevel row, the row the focus handler
        /// and OK button read it from. Leave fires before Validating, so the name is stored before
        /// the pattern check; an empty box keeps the stored name.
        /// </summary>
        private void txtRptName_Leave(object sender, System.EventArgs e)
        {
            try
            {
                if (txtRptName.Text != "")
                {
                    if (FrmServerConnectivity.ds.Tables["RptLevel"].Rows.Count != 0)
                    {
                        FrmServerConnectivity.ds.Tables["RptLevel"].Rows[0]["RptName"] = txtRptName.Text.ToString();
                    }
                }
                else
                {
                    return;
                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Accepts 1 to 200 characters of letters, digits, hyphen, underscore and space after
        /// trimming: "Sales Q1" passes, while "Sales/Q1" is refused and focus stays in the box.
        /// Only a passing name updates RptName.
        /// </summary>
        private void txtRptName_Validating(object sender, CancelEventArgs e)
        {
            try
            {
                // The hyphen after 0-9 is taken literally, and ^ with $ make the whole trimmed
                // text match.
                string expression = "^[a-zA-Z0-9-_ ]{1,200}$";
                Regex r = new Regex(expression);


                if (!r.IsMatch(txtRptName.Text.Trim()))
                {
                    XtraMessageBox.Show("Please enter valid report name!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    e.Cancel = true;
                }
                else
                {
                    RptName = txtRptName.Text.Trim();
                }
             }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void txtQuery_EditValueChanged(object sender, System.EventArgs e)
        {
        }
    

        /// <summary>
        /// Marks the close as a cancel before closing.
        /// </summary>
        private void btnClose_Click(System.Object sender, System.EventArgs e)
        {
            btncancel = true;
            this.Close();
        }

        /// <summary>
        /// Doing operations on clicking the done button
        /// Whether Report name is entered or not
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnOK_Click_1(System.Object sender, System.EventArgs e)
        {
            // Nothing happens with no level rows; with a name on the first row, Yes closes the
            // form with btncancel left false, and No keeps it open.
            try
            {
               
                if (FrmServerConnectivity.ds.Tables["RptLevel"].Rows.Count != 0)
                {
                    if (FrmServerConnectivity.ds.Tables["RptLevel"].Rows[0]["RptName"].ToString().Trim() != "")
                    {
                        if (XtraMessageBox.Show("Do you want to save the changes... ", "1KEY", MessageBoxButtons.YesNo, MessageBoxIcon.Information) == DialogResult.Yes)
                        {
                            this.Close();
                        }
                    }
                    else
                    {
                        XtraMessageBox.Show("Please Enter Report name before saving the report... ", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }

                }
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void lsttblLst_SelectedIndexChanged(object sender, EventArgs e)
        {
        }
    }
}
