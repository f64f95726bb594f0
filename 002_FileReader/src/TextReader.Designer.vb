Partial Class TextReader
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TextReader))
        Me.pnlOne = New DevExpress.XtraEditors.PanelControl
        Me.grp_SelectFiles = New DevExpress.XtraEditors.GroupControl
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.lbl_Count = New DevExpress.XtraEditors.LabelControl
        Me.lbl_SelectedFile = New DevExpress.XtraEditors.LabelControl
        Me.lst_Files = New DevExpress.XtraEditors.ListBoxControl
        Me.btn_AddFiles = New DevExpress.XtraEditors.SimpleButton
        Me.btn_remove = New DevExpress.XtraEditors.SimpleButton
        Me.pnlThreeA = New DevExpress.XtraEditors.PanelControl
        Me.btn_PreviewDelimitedData = New DevExpress.XtraEditors.SimpleButton
        Me.cmb_TextQualifier = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.grp_Delimiters = New DevExpress.XtraEditors.GroupControl
        Me.txt_DelOthers = New DevExpress.XtraEditors.TextEdit
        Me.chk_Others = New DevExpress.XtraEditors.CheckEdit
        Me.chk_Comma = New DevExpress.XtraEditors.CheckEdit
        Me.chk_Space = New DevExpress.XtraEditors.CheckEdit
        Me.chk_Semicolon = New DevExpress.XtraEditors.CheckEdit
        Me.chk_Tab = New DevExpress.XtraEditors.CheckEdit
        Me.btn_Finish = New DevExpress.XtraEditors.SimpleButton
        Me.btn_Next = New DevExpress.XtraEditors.SimpleButton
        Me.btn_Back = New DevExpress.XtraEditors.SimpleButton
        Me.btn_Cancel = New DevExpress.XtraEditors.SimpleButton
        Me.pnlTwo = New DevExpress.XtraEditors.PanelControl
        Me.grp_Preview = New DevExpress.XtraEditors.GroupControl
        Me.tePreview = New ICSharpCode.TextEditor.TextEditorControl
        Me.grp_ColHeader = New DevExpress.XtraEditors.GroupControl
        Me.txt_FileNo = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.txt_LineNo = New DevExpress.XtraEditors.TextEdit
        Me.btn_BrowseColumnFile = New DevExpress.XtraEditors.ButtonEdit
        Me.rdb_UserDefined = New System.Windows.Forms.RadioButton
        Me.rdb_SeparateFile = New System.Windows.Forms.RadioButton
        Me.rdb_Line = New System.Windows.Forms.RadioButton
        Me.grp_Rowsettings = New DevExpress.XtraEditors.GroupControl
        Me.spe_udEnd = New DevExpress.XtraEditors.SpinEdit
        Me.spe_udStart = New DevExpress.XtraEditors.SpinEdit
        Me.lbl_End = New DevExpress.XtraEditors.LabelControl
        Me.lbl_Start = New DevExpress.XtraEditors.LabelControl
        Me.chk_ImportAllFile = New DevExpress.XtraEditors.CheckEdit
        Me.grp_ODT = New DevExpress.XtraEditors.GroupControl
        Me.rb_Fixed = New System.Windows.Forms.RadioButton
        Me.rb_Delimited = New System.Windows.Forms.RadioButton
        Me.pnlThreeB = New DevExpress.XtraEditors.PanelControl
        Me.btn_btnPreviewFixedData = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.txt_SetWidth = New DevExpress.XtraEditors.MemoEdit
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.pnlfour = New DevExpress.XtraEditors.PanelControl
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.ComboBoxEdit1 = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btn_Apply = New DevExpress.XtraEditors.SimpleButton
        Me.rdb_SkipColumn = New System.Windows.Forms.RadioButton
        Me.rdb_Date = New System.Windows.Forms.RadioButton
        Me.rdb_Text = New System.Windows.Forms.RadioButton
        Me.rdb_General = New System.Windows.Forms.RadioButton
        Me.btn_AdvSettings = New DevExpress.XtraEditors.SimpleButton
        Me.cmb_DataType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.chk_SkipColumn = New DevExpress.XtraEditors.CheckEdit
        Me.lbl_DataType = New DevExpress.XtraEditors.LabelControl
        Me.grp_Datapreview = New DevExpress.XtraEditors.GroupControl
        Me.dgv_DataPreview = New System.Windows.Forms.DataGridView
        Me.txt_ColumnName = New DevExpress.XtraEditors.TextEdit
        Me.ep = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.pnlOne, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOne.SuspendLayout()
        CType(Me.grp_SelectFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_SelectFiles.SuspendLayout()
        CType(Me.lst_Files, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlThreeA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlThreeA.SuspendLayout()
        CType(Me.cmb_TextQualifier.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Delimiters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Delimiters.SuspendLayout()
        CType(Me.txt_DelOthers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Others.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Comma.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Space.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Semicolon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Tab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTwo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTwo.SuspendLayout()
        CType(Me.grp_Preview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Preview.SuspendLayout()
        CType(Me.grp_ColHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_ColHeader.SuspendLayout()
        CType(Me.txt_FileNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_LineNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btn_BrowseColumnFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Rowsettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Rowsettings.SuspendLayout()
        CType(Me.spe_udEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spe_udStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_ImportAllFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_ODT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_ODT.SuspendLayout()
        CType(Me.pnlThreeB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlThreeB.SuspendLayout()
        CType(Me.txt_SetWidth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlfour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlfour.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_DataType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_SkipColumn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Datapreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Datapreview.SuspendLayout()
        CType(Me.dgv_DataPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ColumnName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlOne
        '
        Me.pnlOne.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlOne.Controls.Add(Me.grp_SelectFiles)
        Me.pnlOne.Location = New System.Drawing.Point(2, 21)
        Me.pnlOne.Name = "pnlOne"
        Me.pnlOne.Size = New System.Drawing.Size(551, 164)
        Me.pnlOne.TabIndex = 1
        '
        'grp_SelectFiles
        '
        Me.grp_SelectFiles.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grp_SelectFiles.Controls.Add(Me.LabelControl7)
        Me.grp_SelectFiles.Controls.Add(Me.lbl_Count)
        Me.grp_SelectFiles.Controls.Add(Me.lbl_SelectedFile)
        Me.grp_SelectFiles.Controls.Add(Me.lst_Files)
        Me.grp_SelectFiles.Controls.Add(Me.btn_AddFiles)
        Me.grp_SelectFiles.Controls.Add(Me.btn_remove)
        Me.grp_SelectFiles.Location = New System.Drawing.Point(3, 11)
        Me.grp_SelectFiles.Name = "grp_SelectFiles"
        Me.grp_SelectFiles.Size = New System.Drawing.Size(539, 283)
        Me.grp_SelectFiles.TabIndex = 4
        Me.grp_SelectFiles.Text = "Select Files :"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl7.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl7.Location = New System.Drawing.Point(7, 226)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(78, 13)
        Me.LabelControl7.TabIndex = 6
        Me.LabelControl7.Text = "LabelControl7"
        Me.LabelControl7.Visible = False
        '
        'lbl_Count
        '
        Me.lbl_Count.Location = New System.Drawing.Point(7, 212)
        Me.lbl_Count.Name = "lbl_Count"
        Me.lbl_Count.Size = New System.Drawing.Size(101, 13)
        Me.lbl_Count.TabIndex = 5
        Me.lbl_Count.Text = "No of Files Selected :"
        Me.lbl_Count.Visible = False
        '
        'lbl_SelectedFile
        '
        Me.lbl_SelectedFile.Location = New System.Drawing.Point(7, 197)
        Me.lbl_SelectedFile.Name = "lbl_SelectedFile"
        Me.lbl_SelectedFile.Size = New System.Drawing.Size(70, 13)
        Me.lbl_SelectedFile.TabIndex = 4
        Me.lbl_SelectedFile.Text = "Selected File : "
        Me.lbl_SelectedFile.Visible = False
        '
        'lst_Files
        '
        Me.lst_Files.Location = New System.Drawing.Point(32, 30)
        Me.lst_Files.Name = "lst_Files"
        Me.lst_Files.Size = New System.Drawing.Size(495, 160)
        Me.lst_Files.TabIndex = 1
        '
        'btn_AddFiles
        '
        Me.btn_AddFiles.Location = New System.Drawing.Point(357, 233)
        Me.btn_AddFiles.Name = "btn_AddFiles"
        Me.btn_AddFiles.Size = New System.Drawing.Size(75, 23)
        Me.btn_AddFiles.TabIndex = 2
        Me.btn_AddFiles.Text = "Add Files"
        '
        'btn_remove
        '
        Me.btn_remove.Location = New System.Drawing.Point(446, 233)
        Me.btn_remove.Name = "btn_remove"
        Me.btn_remove.Size = New System.Drawing.Size(75, 23)
        Me.btn_remove.TabIndex = 3
        Me.btn_remove.Text = "Remove Files"
        '
        'pnlThreeA
        '
        Me.pnlThreeA.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlThreeA.Controls.Add(Me.btn_PreviewDelimitedData)
        Me.pnlThreeA.Controls.Add(Me.cmb_TextQualifier)
        Me.pnlThreeA.Controls.Add(Me.LabelControl2)
        Me.pnlThreeA.Controls.Add(Me.grp_Delimiters)
        Me.pnlThreeA.Location = New System.Drawing.Point(144, 5)
        Me.pnlThreeA.Name = "pnlThreeA"
        Me.pnlThreeA.Size = New System.Drawing.Size(446, 126)
        Me.pnlThreeA.TabIndex = 25
        Me.pnlThreeA.Visible = False
        '
        'btn_PreviewDelimitedData
        '
        Me.btn_PreviewDelimitedData.Location = New System.Drawing.Point(267, 102)
        Me.btn_PreviewDelimitedData.Name = "btn_PreviewDelimitedData"
        Me.btn_PreviewDelimitedData.Size = New System.Drawing.Size(152, 23)
        Me.btn_PreviewDelimitedData.TabIndex = 3
        Me.btn_PreviewDelimitedData.Text = "Click here to load  Data"
        '
        'cmb_TextQualifier
        '
        Me.cmb_TextQualifier.EditValue = "{None}"
        Me.cmb_TextQualifier.Location = New System.Drawing.Point(146, 102)
        Me.cmb_TextQualifier.Name = "cmb_TextQualifier"
        Me.cmb_TextQualifier.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_TextQualifier.Properties.Items.AddRange(New Object() {"Double Quote", "{None}"})
        Me.cmb_TextQualifier.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmb_TextQualifier.Size = New System.Drawing.Size(105, 20)
        Me.cmb_TextQualifier.TabIndex = 2
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(63, 100)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(65, 13)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "Text Qualifier"
        '
        'grp_Delimiters
        '
        Me.grp_Delimiters.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grp_Delimiters.Controls.Add(Me.txt_DelOthers)
        Me.grp_Delimiters.Controls.Add(Me.chk_Others)
        Me.grp_Delimiters.Controls.Add(Me.chk_Comma)
        Me.grp_Delimiters.Controls.Add(Me.chk_Space)
        Me.grp_Delimiters.Controls.Add(Me.chk_Semicolon)
        Me.grp_Delimiters.Controls.Add(Me.chk_Tab)
        Me.grp_Delimiters.Location = New System.Drawing.Point(58, 33)
        Me.grp_Delimiters.Name = "grp_Delimiters"
        Me.grp_Delimiters.Size = New System.Drawing.Size(392, 54)
        Me.grp_Delimiters.TabIndex = 0
        Me.grp_Delimiters.Text = "Delimiters"
        '
        'txt_DelOthers
        '
        Me.txt_DelOthers.Enabled = False
        Me.txt_DelOthers.Location = New System.Drawing.Point(333, 25)
        Me.txt_DelOthers.Name = "txt_DelOthers"
        Me.txt_DelOthers.Size = New System.Drawing.Size(46, 20)
        Me.txt_DelOthers.TabIndex = 5
        '
        'chk_Others
        '
        Me.chk_Others.AllowDrop = True
        Me.chk_Others.Location = New System.Drawing.Point(267, 26)
        Me.chk_Others.Name = "chk_Others"
        Me.chk_Others.Properties.Caption = "Others"
        Me.chk_Others.Size = New System.Drawing.Size(73, 19)
        Me.chk_Others.TabIndex = 4
        '
        'chk_Comma
        '
        Me.chk_Comma.AllowDrop = True
        Me.chk_Comma.Location = New System.Drawing.Point(197, 26)
        Me.chk_Comma.Name = "chk_Comma"
        Me.chk_Comma.Properties.Caption = "Comma"
        Me.chk_Comma.Size = New System.Drawing.Size(75, 19)
        Me.chk_Comma.TabIndex = 3
        '
        'chk_Space
        '
        Me.chk_Space.AllowDrop = True
        Me.chk_Space.Location = New System.Drawing.Point(138, 26)
        Me.chk_Space.Name = "chk_Space"
        Me.chk_Space.Properties.Caption = "Space"
        Me.chk_Space.Size = New System.Drawing.Size(75, 19)
        Me.chk_Space.TabIndex = 2
        '
        'chk_Semicolon
        '
        Me.chk_Semicolon.AllowDrop = True
        Me.chk_Semicolon.Location = New System.Drawing.Point(60, 26)
        Me.chk_Semicolon.Name = "chk_Semicolon"
        Me.chk_Semicolon.Properties.Caption = "Semicolon"
        Me.chk_Semicolon.Size = New System.Drawing.Size(75, 19)
        Me.chk_Semicolon.TabIndex = 1
        '
        'chk_Tab
        '
        Me.chk_Tab.AllowDrop = True
        Me.chk_Tab.Location = New System.Drawing.Point(5, 25)
        Me.chk_Tab.Name = "chk_Tab"
        Me.chk_Tab.Properties.Caption = "Tab"
        Me.chk_Tab.Size = New System.Drawing.Size(75, 19)
        Me.chk_Tab.TabIndex = 0
        '
        'btn_Finish
        '
        Me.btn_Finish.Location = New System.Drawing.Point(463, 357)
        Me.btn_Finish.Name = "btn_Finish"
        Me.btn_Finish.Size = New System.Drawing.Size(70, 22)
        Me.btn_Finish.TabIndex = 14
        Me.btn_Finish.Text = "&Finish"
        Me.btn_Finish.ToolTip = "Finish the analysis"
        '
        'btn_Next
        '
        Me.btn_Next.Location = New System.Drawing.Point(387, 356)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(70, 22)
        Me.btn_Next.TabIndex = 13
        Me.btn_Next.Text = "&Next"
        Me.btn_Next.ToolTip = "Next for further analysis"
        '
        'btn_Back
        '
        Me.btn_Back.Location = New System.Drawing.Point(311, 357)
        Me.btn_Back.Name = "btn_Back"
        Me.btn_Back.Size = New System.Drawing.Size(70, 22)
        Me.btn_Back.TabIndex = 15
        Me.btn_Back.Text = "&Back"
        Me.btn_Back.ToolTip = "Back to Previous"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(235, 357)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(70, 22)
        Me.btn_Cancel.TabIndex = 12
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.ToolTip = "Cancel Analysis"
        '
        'pnlTwo
        '
        Me.pnlTwo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTwo.Controls.Add(Me.grp_Preview)
        Me.pnlTwo.Controls.Add(Me.grp_ColHeader)
        Me.pnlTwo.Controls.Add(Me.grp_Rowsettings)
        Me.pnlTwo.Controls.Add(Me.grp_ODT)
        Me.pnlTwo.Location = New System.Drawing.Point(2, 265)
        Me.pnlTwo.Name = "pnlTwo"
        Me.pnlTwo.Size = New System.Drawing.Size(546, 357)
        Me.pnlTwo.TabIndex = 16
        Me.pnlTwo.Visible = False
        '
        'grp_Preview
        '
        Me.grp_Preview.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grp_Preview.Controls.Add(Me.tePreview)
        Me.grp_Preview.Location = New System.Drawing.Point(8, 177)
        Me.grp_Preview.Name = "grp_Preview"
        Me.grp_Preview.Size = New System.Drawing.Size(545, 170)
        Me.grp_Preview.TabIndex = 3
        Me.grp_Preview.Text = "Preview of the File"
        '
        'tePreview
        '
        Me.tePreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tePreview.Location = New System.Drawing.Point(2, 21)
        Me.tePreview.Name = "tePreview"
        Me.tePreview.ShowEOLMarkers = True
        Me.tePreview.ShowSpaces = True
        Me.tePreview.ShowTabs = True
        Me.tePreview.ShowVRuler = True
        Me.tePreview.Size = New System.Drawing.Size(541, 147)
        Me.tePreview.TabIndex = 31
        Me.tePreview.TabStop = False
        '
        'grp_ColHeader
        '
        Me.grp_ColHeader.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grp_ColHeader.Controls.Add(Me.txt_FileNo)
        Me.grp_ColHeader.Controls.Add(Me.LabelControl1)
        Me.grp_ColHeader.Controls.Add(Me.txt_LineNo)
        Me.grp_ColHeader.Controls.Add(Me.btn_BrowseColumnFile)
        Me.grp_ColHeader.Controls.Add(Me.rdb_UserDefined)
        Me.grp_ColHeader.Controls.Add(Me.rdb_SeparateFile)
        Me.grp_ColHeader.Controls.Add(Me.rdb_Line)
        Me.grp_ColHeader.Location = New System.Drawing.Point(18, 88)
        Me.grp_ColHeader.Name = "grp_ColHeader"
        Me.grp_ColHeader.Size = New System.Drawing.Size(504, 85)
        Me.grp_ColHeader.TabIndex = 2
        Me.grp_ColHeader.Text = "Column header definition"
        '
        'txt_FileNo
        '
        Me.txt_FileNo.Location = New System.Drawing.Point(309, 20)
        Me.txt_FileNo.Name = "txt_FileNo"
        Me.txt_FileNo.Size = New System.Drawing.Size(70, 20)
        Me.txt_FileNo.TabIndex = 6
        Me.txt_FileNo.Visible = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(237, 22)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(64, 13)
        Me.LabelControl1.TabIndex = 5
        Me.LabelControl1.Text = "in file number"
        Me.LabelControl1.Visible = False
        '
        'txt_LineNo
        '
        Me.txt_LineNo.Location = New System.Drawing.Point(150, 19)
        Me.txt_LineNo.Name = "txt_LineNo"
        Me.txt_LineNo.Size = New System.Drawing.Size(81, 20)
        Me.txt_LineNo.TabIndex = 4
        '
        'btn_BrowseColumnFile
        '
        Me.btn_BrowseColumnFile.Location = New System.Drawing.Point(150, 45)
        Me.btn_BrowseColumnFile.Name = "btn_BrowseColumnFile"
        Me.btn_BrowseColumnFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btn_BrowseColumnFile.Size = New System.Drawing.Size(334, 20)
        Me.btn_BrowseColumnFile.TabIndex = 3
        '
        'rdb_UserDefined
        '
        Me.rdb_UserDefined.AutoSize = True
        Me.rdb_UserDefined.Checked = True
        Me.rdb_UserDefined.Location = New System.Drawing.Point(17, 66)
        Me.rdb_UserDefined.Name = "rdb_UserDefined"
        Me.rdb_UserDefined.Size = New System.Drawing.Size(127, 17)
        Me.rdb_UserDefined.TabIndex = 2
        Me.rdb_UserDefined.TabStop = True
        Me.rdb_UserDefined.Text = "User defined columns"
        Me.rdb_UserDefined.UseVisualStyleBackColor = True
        '
        'rdb_SeparateFile
        '
        Me.rdb_SeparateFile.AutoSize = True
        Me.rdb_SeparateFile.Location = New System.Drawing.Point(17, 45)
        Me.rdb_SeparateFile.Name = "rdb_SeparateFile"
        Me.rdb_SeparateFile.Size = New System.Drawing.Size(88, 17)
        Me.rdb_SeparateFile.TabIndex = 1
        Me.rdb_SeparateFile.Text = "Separate File"
        Me.rdb_SeparateFile.UseVisualStyleBackColor = True
        '
        'rdb_Line
        '
        Me.rdb_Line.AutoSize = True
        Me.rdb_Line.Location = New System.Drawing.Point(17, 22)
        Me.rdb_Line.Name = "rdb_Line"
        Me.rdb_Line.Size = New System.Drawing.Size(61, 17)
        Me.rdb_Line.TabIndex = 0
        Me.rdb_Line.Text = "At Line "
        Me.rdb_Line.UseVisualStyleBackColor = True
        '
        'grp_Rowsettings
        '
        Me.grp_Rowsettings.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grp_Rowsettings.Controls.Add(Me.spe_udEnd)
        Me.grp_Rowsettings.Controls.Add(Me.spe_udStart)
        Me.grp_Rowsettings.Controls.Add(Me.lbl_End)
        Me.grp_Rowsettings.Controls.Add(Me.lbl_Start)
        Me.grp_Rowsettings.Controls.Add(Me.chk_ImportAllFile)
        Me.grp_Rowsettings.Location = New System.Drawing.Point(276, 6)
        Me.grp_Rowsettings.Name = "grp_Rowsettings"
        Me.grp_Rowsettings.Size = New System.Drawing.Size(246, 80)
        Me.grp_Rowsettings.TabIndex = 1
        Me.grp_Rowsettings.Text = "Row Settings"
        '
        'spe_udEnd
        '
        Me.spe_udEnd.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spe_udEnd.Location = New System.Drawing.Point(126, 62)
        Me.spe_udEnd.Name = "spe_udEnd"
        Me.spe_udEnd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spe_udEnd.Size = New System.Drawing.Size(72, 20)
        Me.spe_udEnd.TabIndex = 4
        Me.spe_udEnd.Visible = False
        '
        'spe_udStart
        '
        Me.spe_udStart.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spe_udStart.Location = New System.Drawing.Point(126, 38)
        Me.spe_udStart.Name = "spe_udStart"
        Me.spe_udStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spe_udStart.Size = New System.Drawing.Size(72, 20)
        Me.spe_udStart.TabIndex = 3
        '
        'lbl_End
        '
        Me.lbl_End.Location = New System.Drawing.Point(8, 67)
        Me.lbl_End.Name = "lbl_End"
        Me.lbl_End.Size = New System.Drawing.Size(87, 13)
        Me.lbl_End.TabIndex = 2
        Me.lbl_End.Text = "End Import at row"
        Me.lbl_End.Visible = False
        '
        'lbl_Start
        '
        Me.lbl_Start.Location = New System.Drawing.Point(8, 43)
        Me.lbl_Start.Name = "lbl_Start"
        Me.lbl_Start.Size = New System.Drawing.Size(93, 13)
        Me.lbl_Start.TabIndex = 1
        Me.lbl_Start.Text = "Start Import at row"
        '
        'chk_ImportAllFile
        '
        Me.chk_ImportAllFile.Location = New System.Drawing.Point(6, 18)
        Me.chk_ImportAllFile.Name = "chk_ImportAllFile"
        Me.chk_ImportAllFile.Properties.Caption = "Consider start  row for each file"
        Me.chk_ImportAllFile.Size = New System.Drawing.Size(255, 19)
        Me.chk_ImportAllFile.TabIndex = 0
        '
        'grp_ODT
        '
        Me.grp_ODT.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grp_ODT.Controls.Add(Me.rb_Fixed)
        Me.grp_ODT.Controls.Add(Me.rb_Delimited)
        Me.grp_ODT.Location = New System.Drawing.Point(18, 6)
        Me.grp_ODT.Name = "grp_ODT"
        Me.grp_ODT.Size = New System.Drawing.Size(251, 80)
        Me.grp_ODT.TabIndex = 0
        Me.grp_ODT.Text = "Original data type"
        '
        'rb_Fixed
        '
        Me.rb_Fixed.AutoSize = True
        Me.rb_Fixed.Location = New System.Drawing.Point(17, 52)
        Me.rb_Fixed.Name = "rb_Fixed"
        Me.rb_Fixed.Size = New System.Drawing.Size(51, 17)
        Me.rb_Fixed.TabIndex = 1
        Me.rb_Fixed.TabStop = True
        Me.rb_Fixed.Tag = "Fields are aligned  in columns with spaces between each field"
        Me.rb_Fixed.Text = "Fixed"
        Me.rb_Fixed.UseVisualStyleBackColor = True
        '
        'rb_Delimited
        '
        Me.rb_Delimited.AutoSize = True
        Me.rb_Delimited.Checked = True
        Me.rb_Delimited.Location = New System.Drawing.Point(17, 27)
        Me.rb_Delimited.Name = "rb_Delimited"
        Me.rb_Delimited.Size = New System.Drawing.Size(68, 17)
        Me.rb_Delimited.TabIndex = 0
        Me.rb_Delimited.TabStop = True
        Me.rb_Delimited.Tag = "Characters such as commas or tabs seperate each field"
        Me.rb_Delimited.Text = "Delimited"
        Me.rb_Delimited.UseVisualStyleBackColor = True
        '
        'pnlThreeB
        '
        Me.pnlThreeB.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlThreeB.Controls.Add(Me.btn_btnPreviewFixedData)
        Me.pnlThreeB.Controls.Add(Me.LabelControl5)
        Me.pnlThreeB.Controls.Add(Me.LabelControl4)
        Me.pnlThreeB.Controls.Add(Me.txt_SetWidth)
        Me.pnlThreeB.Controls.Add(Me.LabelControl3)
        Me.pnlThreeB.Controls.Add(Me.LabelControl6)
        Me.pnlThreeB.Location = New System.Drawing.Point(125, 215)
        Me.pnlThreeB.Name = "pnlThreeB"
        Me.pnlThreeB.Size = New System.Drawing.Size(372, 50)
        Me.pnlThreeB.TabIndex = 26
        Me.pnlThreeB.Visible = False
        '
        'btn_btnPreviewFixedData
        '
        Me.btn_btnPreviewFixedData.Location = New System.Drawing.Point(277, 116)
        Me.btn_btnPreviewFixedData.Name = "btn_btnPreviewFixedData"
        Me.btn_btnPreviewFixedData.Size = New System.Drawing.Size(146, 23)
        Me.btn_btnPreviewFixedData.TabIndex = 6
        Me.btn_btnPreviewFixedData.Text = "Click here to load  data"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl5.Location = New System.Drawing.Point(286, 52)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(20, 13)
        Me.LabelControl5.TabIndex = 5
        Me.LabelControl5.Text = "{-1}"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(286, 32)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(142, 13)
        Me.LabelControl4.TabIndex = 4
        Me.LabelControl4.Text = "Column break will be as below"
        '
        'txt_SetWidth
        '
        Me.txt_SetWidth.Location = New System.Drawing.Point(191, 27)
        Me.txt_SetWidth.Name = "txt_SetWidth"
        Me.txt_SetWidth.Size = New System.Drawing.Size(81, 112)
        Me.txt_SetWidth.TabIndex = 3
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(17, 32)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(155, 78)
        Me.LabelControl3.TabIndex = 2
        Me.LabelControl3.Text = "Enter  the  Width of  the column" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "breaks  except  the" & _
            "  last  column" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "which will remaining text" & _
            " and will " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "be denoted by -1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "One width per line"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(24, 6)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(321, 13)
        Me.LabelControl6.TabIndex = 0
        Me.LabelControl6.Text = "This screen let you set the width(Column Breaks) and Preview data"
        '
        'pnlfour
        '
        Me.pnlfour.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlfour.Controls.Add(Me.GroupControl1)
        Me.pnlfour.Controls.Add(Me.btn_AdvSettings)
        Me.pnlfour.Controls.Add(Me.cmb_DataType)
        Me.pnlfour.Controls.Add(Me.chk_SkipColumn)
        Me.pnlfour.Controls.Add(Me.lbl_DataType)
        Me.pnlfour.Location = New System.Drawing.Point(474, 215)
        Me.pnlfour.Name = "pnlfour"
        Me.pnlfour.Size = New System.Drawing.Size(313, 73)
        Me.pnlfour.TabIndex = 27
        Me.pnlfour.Visible = False
        '
        'GroupControl1
        '
        Me.GroupControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.GroupControl1.Controls.Add(Me.ComboBoxEdit1)
        Me.GroupControl1.Controls.Add(Me.btn_Apply)
        Me.GroupControl1.Controls.Add(Me.rdb_SkipColumn)
        Me.GroupControl1.Controls.Add(Me.rdb_Date)
        Me.GroupControl1.Controls.Add(Me.rdb_Text)
        Me.GroupControl1.Controls.Add(Me.rdb_General)
        Me.GroupControl1.Location = New System.Drawing.Point(363, 6)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(266, 132)
        Me.GroupControl1.TabIndex = 4
        Me.GroupControl1.Text = "Column data formats"
        Me.GroupControl1.Visible = False
        '
        'ComboBoxEdit1
        '
        Me.ComboBoxEdit1.Location = New System.Drawing.Point(123, 67)
        Me.ComboBoxEdit1.Name = "ComboBoxEdit1"
        Me.ComboBoxEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEdit1.Size = New System.Drawing.Size(129, 20)
        Me.ComboBoxEdit1.TabIndex = 5
        '
        'btn_Apply
        '
        Me.btn_Apply.Location = New System.Drawing.Point(134, 93)
        Me.btn_Apply.Name = "btn_Apply"
        Me.btn_Apply.Size = New System.Drawing.Size(89, 23)
        Me.btn_Apply.TabIndex = 4
        Me.btn_Apply.Text = "Apply"
        '
        'rdb_SkipColumn
        '
        Me.rdb_SkipColumn.AutoSize = True
        Me.rdb_SkipColumn.Location = New System.Drawing.Point(26, 93)
        Me.rdb_SkipColumn.Name = "rdb_SkipColumn"
        Me.rdb_SkipColumn.Size = New System.Drawing.Size(101, 17)
        Me.rdb_SkipColumn.TabIndex = 3
        Me.rdb_SkipColumn.TabStop = True
        Me.rdb_SkipColumn.Text = "Skip the Column"
        Me.rdb_SkipColumn.UseVisualStyleBackColor = True
        '
        'rdb_Date
        '
        Me.rdb_Date.AutoSize = True
        Me.rdb_Date.Location = New System.Drawing.Point(26, 70)
        Me.rdb_Date.Name = "rdb_Date"
        Me.rdb_Date.Size = New System.Drawing.Size(48, 17)
        Me.rdb_Date.TabIndex = 2
        Me.rdb_Date.TabStop = True
        Me.rdb_Date.Text = "Date"
        Me.rdb_Date.UseVisualStyleBackColor = True
        '
        'rdb_Text
        '
        Me.rdb_Text.AutoSize = True
        Me.rdb_Text.Location = New System.Drawing.Point(26, 46)
        Me.rdb_Text.Name = "rdb_Text"
        Me.rdb_Text.Size = New System.Drawing.Size(47, 17)
        Me.rdb_Text.TabIndex = 1
        Me.rdb_Text.TabStop = True
        Me.rdb_Text.Text = "Text"
        Me.rdb_Text.UseVisualStyleBackColor = True
        '
        'rdb_General
        '
        Me.rdb_General.AutoSize = True
        Me.rdb_General.Location = New System.Drawing.Point(26, 26)
        Me.rdb_General.Name = "rdb_General"
        Me.rdb_General.Size = New System.Drawing.Size(62, 17)
        Me.rdb_General.TabIndex = 0
        Me.rdb_General.TabStop = True
        Me.rdb_General.Text = "General"
        Me.rdb_General.UseVisualStyleBackColor = True
        '
        'btn_AdvSettings
        '
        Me.btn_AdvSettings.Location = New System.Drawing.Point(236, 14)
        Me.btn_AdvSettings.Name = "btn_AdvSettings"
        Me.btn_AdvSettings.Size = New System.Drawing.Size(120, 23)
        Me.btn_AdvSettings.TabIndex = 3
        Me.btn_AdvSettings.Text = "Advanced Setting"
        Me.btn_AdvSettings.Visible = False
        '
        'cmb_DataType
        '
        Me.cmb_DataType.Location = New System.Drawing.Point(169, 76)
        Me.cmb_DataType.Name = "cmb_DataType"
        Me.cmb_DataType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_DataType.Properties.Items.AddRange(New Object() {"Numeric", "String", "Date"})
        Me.cmb_DataType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmb_DataType.Size = New System.Drawing.Size(155, 20)
        Me.cmb_DataType.TabIndex = 2
        '
        'chk_SkipColumn
        '
        Me.chk_SkipColumn.Location = New System.Drawing.Point(102, 48)
        Me.chk_SkipColumn.Name = "chk_SkipColumn"
        Me.chk_SkipColumn.Properties.Caption = "Skip this Column"
        Me.chk_SkipColumn.Size = New System.Drawing.Size(154, 19)
        Me.chk_SkipColumn.TabIndex = 1
        '
        'lbl_DataType
        '
        Me.lbl_DataType.Location = New System.Drawing.Point(100, 76)
        Me.lbl_DataType.Name = "lbl_DataType"
        Me.lbl_DataType.Size = New System.Drawing.Size(50, 13)
        Me.lbl_DataType.TabIndex = 0
        Me.lbl_DataType.Text = "Data Type"
        '
        'grp_Datapreview
        '
        Me.grp_Datapreview.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grp_Datapreview.Controls.Add(Me.dgv_DataPreview)
        Me.grp_Datapreview.Location = New System.Drawing.Point(2, 191)
        Me.grp_Datapreview.Name = "grp_Datapreview"
        Me.grp_Datapreview.Size = New System.Drawing.Size(109, 42)
        Me.grp_Datapreview.TabIndex = 28
        Me.grp_Datapreview.Text = "Data preview"
        Me.grp_Datapreview.Visible = False
        '
        'dgv_DataPreview
        '
        Me.dgv_DataPreview.AllowUserToAddRows = False
        Me.dgv_DataPreview.AllowUserToDeleteRows = False
        Me.dgv_DataPreview.AllowUserToResizeColumns = False
        Me.dgv_DataPreview.AllowUserToResizeRows = False
        Me.dgv_DataPreview.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgv_DataPreview.BackgroundColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.dgv_DataPreview.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgv_DataPreview.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_DataPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_DataPreview.Location = New System.Drawing.Point(2, 21)
        Me.dgv_DataPreview.MultiSelect = False
        Me.dgv_DataPreview.Name = "dgv_DataPreview"
        Me.dgv_DataPreview.ReadOnly = True
        Me.dgv_DataPreview.RowHeadersVisible = False
        Me.dgv_DataPreview.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_DataPreview.Size = New System.Drawing.Size(105, 19)
        Me.dgv_DataPreview.TabIndex = 0
        '
        'txt_ColumnName
        '
        Me.txt_ColumnName.Location = New System.Drawing.Point(299, 2)
        Me.txt_ColumnName.Name = "txt_ColumnName"
        Me.txt_ColumnName.Size = New System.Drawing.Size(158, 20)
        Me.txt_ColumnName.TabIndex = 30
        Me.txt_ColumnName.Visible = False
        '
        'ep
        '
        Me.ep.ContainerControl = Me
        '
        'TextReader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(551, 385)
        Me.Controls.Add(Me.pnlThreeA)
        Me.Controls.Add(Me.txt_ColumnName)
        Me.Controls.Add(Me.grp_Datapreview)
        Me.Controls.Add(Me.pnlfour)
        Me.Controls.Add(Me.pnlThreeB)
        Me.Controls.Add(Me.pnlTwo)
        Me.Controls.Add(Me.btn_Finish)
        Me.Controls.Add(Me.btn_Next)
        Me.Controls.Add(Me.btn_Back)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.pnlOne)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TextReader"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Text Data Analyzer  . . . "
        CType(Me.pnlOne, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOne.ResumeLayout(False)
        CType(Me.grp_SelectFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_SelectFiles.ResumeLayout(False)
        Me.grp_SelectFiles.PerformLayout()
        CType(Me.lst_Files, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlThreeA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlThreeA.ResumeLayout(False)
        Me.pnlThreeA.PerformLayout()
        CType(Me.cmb_TextQualifier.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Delimiters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Delimiters.ResumeLayout(False)
        CType(Me.txt_DelOthers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Others.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Comma.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Space.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Semicolon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Tab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTwo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTwo.ResumeLayout(False)
        CType(Me.grp_Preview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Preview.ResumeLayout(False)
        CType(Me.grp_ColHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_ColHeader.ResumeLayout(False)
        Me.grp_ColHeader.PerformLayout()
        CType(Me.txt_FileNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_LineNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btn_BrowseColumnFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Rowsettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Rowsettings.ResumeLayout(False)
        Me.grp_Rowsettings.PerformLayout()
        CType(Me.spe_udEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spe_udStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_ImportAllFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_ODT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_ODT.ResumeLayout(False)
        Me.grp_ODT.PerformLayout()
        CType(Me.pnlThreeB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlThreeB.ResumeLayout(False)
        Me.pnlThreeB.PerformLayout()
        CType(Me.txt_SetWidth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlfour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlfour.ResumeLayout(False)
        Me.pnlfour.PerformLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_DataType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_SkipColumn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Datapreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Datapreview.ResumeLayout(False)
        CType(Me.dgv_DataPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ColumnName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
