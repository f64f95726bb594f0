<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExcelReader
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlTwo = New DevExpress.XtraEditors.PanelControl()
        Me.grp_Preview = New DevExpress.XtraEditors.GroupControl()
        Me.tePreview = New ICSharpCode.TextEditor.TextEditorControl()
        Me.grp_ColHeader = New DevExpress.XtraEditors.GroupControl()
        Me.txt_FileNo = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txt_LineNo = New DevExpress.XtraEditors.TextEdit()
        Me.btn_BrowseColumnFile = New DevExpress.XtraEditors.ButtonEdit()
        Me.rdb_UserDefined = New System.Windows.Forms.RadioButton()
        Me.rdb_SeparateFile = New System.Windows.Forms.RadioButton()
        Me.rdb_Line = New System.Windows.Forms.RadioButton()
        Me.grp_Rowsettings = New DevExpress.XtraEditors.GroupControl()
        Me.spe_udEnd = New DevExpress.XtraEditors.SpinEdit()
        Me.spe_udStart = New DevExpress.XtraEditors.SpinEdit()
        Me.lbl_End = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_Start = New DevExpress.XtraEditors.LabelControl()
        Me.chk_ImportAllFile = New DevExpress.XtraEditors.CheckEdit()
        Me.grp_ODT = New DevExpress.XtraEditors.GroupControl()
        Me.rb_Fixed = New System.Windows.Forms.RadioButton()
        Me.rb_Delimited = New System.Windows.Forms.RadioButton()
        Me.pnlThreeA = New DevExpress.XtraEditors.PanelControl()
        Me.btn_PreviewDelimitedData = New DevExpress.XtraEditors.SimpleButton()
        Me.cmb_TextQualifier = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.grp_Delimiters = New DevExpress.XtraEditors.GroupControl()
        Me.txt_DelOthers = New DevExpress.XtraEditors.TextEdit()
        Me.chk_Others = New DevExpress.XtraEditors.CheckEdit()
        Me.chk_Comma = New DevExpress.XtraEditors.CheckEdit()
        Me.chk_Space = New DevExpress.XtraEditors.CheckEdit()
        Me.chk_Semicolon = New DevExpress.XtraEditors.CheckEdit()
        Me.chk_Tab = New DevExpress.XtraEditors.CheckEdit()
        Me.grp_Datapreview = New DevExpress.XtraEditors.GroupControl()
        Me.dgv_DataPreview = New System.Windows.Forms.DataGridView()
        Me.pnlThreeB = New DevExpress.XtraEditors.PanelControl()
        Me.btn_btnPreviewFixedData = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txt_SetWidth = New DevExpress.XtraEditors.MemoEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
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
        CType(Me.grp_Datapreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Datapreview.SuspendLayout()
        CType(Me.dgv_DataPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlThreeB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlThreeB.SuspendLayout()
        CType(Me.txt_SetWidth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTwo
        '
        Me.pnlTwo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTwo.Controls.Add(Me.grp_Preview)
        Me.pnlTwo.Controls.Add(Me.grp_ColHeader)
        Me.pnlTwo.Controls.Add(Me.grp_Rowsettings)
        Me.pnlTwo.Controls.Add(Me.grp_ODT)
        Me.pnlTwo.Location = New System.Drawing.Point(12, 2)
        Me.pnlTwo.Name = "pnlTwo"
        Me.pnlTwo.Size = New System.Drawing.Size(555, 352)
        Me.pnlTwo.TabIndex = 17
        Me.pnlTwo.Visible = False
        '
        'grp_Preview
        '
        Me.grp_Preview.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grp_Preview.Controls.Add(Me.tePreview)
        Me.grp_Preview.Location = New System.Drawing.Point(8, 190)
        Me.grp_Preview.Name = "grp_Preview"
        Me.grp_Preview.Size = New System.Drawing.Size(545, 159)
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
        Me.tePreview.Size = New System.Drawing.Size(541, 136)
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
        Me.grp_ColHeader.Location = New System.Drawing.Point(18, 98)
        Me.grp_ColHeader.Name = "grp_ColHeader"
        Me.grp_ColHeader.Size = New System.Drawing.Size(504, 90)
        Me.grp_ColHeader.TabIndex = 2
        Me.grp_ColHeader.Text = "Column header definition"
        '
        'txt_FileNo
        '
        Me.txt_FileNo.Location = New System.Drawing.Point(309, 23)
        Me.txt_FileNo.Name = "txt_FileNo"
        Me.txt_FileNo.Size = New System.Drawing.Size(70, 20)
        Me.txt_FileNo.TabIndex = 6
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(237, 25)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(64, 13)
        Me.LabelControl1.TabIndex = 5
        Me.LabelControl1.Text = "in file number"
        '
        'txt_LineNo
        '
        Me.txt_LineNo.Location = New System.Drawing.Point(150, 22)
        Me.txt_LineNo.Name = "txt_LineNo"
        Me.txt_LineNo.Size = New System.Drawing.Size(81, 20)
        Me.txt_LineNo.TabIndex = 4
        '
        'btn_BrowseColumnFile
        '
        Me.btn_BrowseColumnFile.Location = New System.Drawing.Point(150, 48)
        Me.btn_BrowseColumnFile.Name = "btn_BrowseColumnFile"
        Me.btn_BrowseColumnFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btn_BrowseColumnFile.Size = New System.Drawing.Size(334, 20)
        Me.btn_BrowseColumnFile.TabIndex = 3
        '
        'rdb_UserDefined
        '
        Me.rdb_UserDefined.AutoSize = True
        Me.rdb_UserDefined.Checked = True
        Me.rdb_UserDefined.Location = New System.Drawing.Point(17, 69)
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
        Me.rdb_SeparateFile.Location = New System.Drawing.Point(17, 48)
        Me.rdb_SeparateFile.Name = "rdb_SeparateFile"
        Me.rdb_SeparateFile.Size = New System.Drawing.Size(87, 17)
        Me.rdb_SeparateFile.TabIndex = 1
        Me.rdb_SeparateFile.Text = "Separate File"
        Me.rdb_SeparateFile.UseVisualStyleBackColor = True
        '
        'rdb_Line
        '
        Me.rdb_Line.AutoSize = True
        Me.rdb_Line.Location = New System.Drawing.Point(17, 25)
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
        Me.grp_Rowsettings.Size = New System.Drawing.Size(246, 89)
        Me.grp_Rowsettings.TabIndex = 1
        Me.grp_Rowsettings.Text = "Row Settings"
        '
        'spe_udEnd
        '
        Me.spe_udEnd.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spe_udEnd.Location = New System.Drawing.Point(126, 63)
        Me.spe_udEnd.Name = "spe_udEnd"
        Me.spe_udEnd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spe_udEnd.Size = New System.Drawing.Size(72, 20)
        Me.spe_udEnd.TabIndex = 4
        '
        'spe_udStart
        '
        Me.spe_udStart.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spe_udStart.Location = New System.Drawing.Point(126, 40)
        Me.spe_udStart.Name = "spe_udStart"
        Me.spe_udStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spe_udStart.Size = New System.Drawing.Size(72, 20)
        Me.spe_udStart.TabIndex = 3
        '
        'lbl_End
        '
        Me.lbl_End.Location = New System.Drawing.Point(8, 68)
        Me.lbl_End.Name = "lbl_End"
        Me.lbl_End.Size = New System.Drawing.Size(87, 13)
        Me.lbl_End.TabIndex = 2
        Me.lbl_End.Text = "End Import at row"
        '
        'lbl_Start
        '
        Me.lbl_Start.Location = New System.Drawing.Point(8, 45)
        Me.lbl_Start.Name = "lbl_Start"
        Me.lbl_Start.Size = New System.Drawing.Size(93, 13)
        Me.lbl_Start.TabIndex = 1
        Me.lbl_Start.Text = "Start Import at row"
        '
        'chk_ImportAllFile
        '
        Me.chk_ImportAllFile.Location = New System.Drawing.Point(6, 22)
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
        Me.grp_ODT.Size = New System.Drawing.Size(251, 89)
        Me.grp_ODT.TabIndex = 0
        Me.grp_ODT.Text = "Original data type"
        '
        'rb_Fixed
        '
        Me.rb_Fixed.AutoSize = True
        Me.rb_Fixed.Location = New System.Drawing.Point(17, 56)
        Me.rb_Fixed.Name = "rb_Fixed"
        Me.rb_Fixed.Size = New System.Drawing.Size(50, 17)
        Me.rb_Fixed.TabIndex = 1
        Me.rb_Fixed.TabStop = True
        Me.rb_Fixed.Tag = "Fields are aligned  in columns with spaces between each field"
        Me.rb_Fixed.Text = "Fixed"
        Me.rb_Fixed.UseVisualStyleBackColor = True
        '
        'rb_Delimited
        '
        Me.rb_Delimited.AutoSize = True
        Me.rb_Delimited.Location = New System.Drawing.Point(17, 31)
        Me.rb_Delimited.Name = "rb_Delimited"
        Me.rb_Delimited.Size = New System.Drawing.Size(68, 17)
        Me.rb_Delimited.TabIndex = 0
        Me.rb_Delimited.TabStop = True
        Me.rb_Delimited.Tag = "Characters such as commas or tabs seperate each field"
        Me.rb_Delimited.Text = "Delimited"
        Me.rb_Delimited.UseVisualStyleBackColor = True
        '
        'pnlThreeA
        '
        Me.pnlThreeA.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlThreeA.Controls.Add(Me.pnlThreeB)
        Me.pnlThreeA.Controls.Add(Me.btn_PreviewDelimitedData)
        Me.pnlThreeA.Controls.Add(Me.cmb_TextQualifier)
        Me.pnlThreeA.Controls.Add(Me.LabelControl2)
        Me.pnlThreeA.Controls.Add(Me.grp_Delimiters)
        Me.pnlThreeA.Location = New System.Drawing.Point(620, 17)
        Me.pnlThreeA.Name = "pnlThreeA"
        Me.pnlThreeA.Size = New System.Drawing.Size(590, 254)
        Me.pnlThreeA.TabIndex = 26
        Me.pnlThreeA.Visible = False
        '
        'btn_PreviewDelimitedData
        '
        Me.btn_PreviewDelimitedData.Location = New System.Drawing.Point(276, 94)
        Me.btn_PreviewDelimitedData.Name = "btn_PreviewDelimitedData"
        Me.btn_PreviewDelimitedData.Size = New System.Drawing.Size(152, 23)
        Me.btn_PreviewDelimitedData.TabIndex = 3
        Me.btn_PreviewDelimitedData.Text = "Click here to load  Data"
        '
        'cmb_TextQualifier
        '
        Me.cmb_TextQualifier.EditValue = "{None}"
        Me.cmb_TextQualifier.Location = New System.Drawing.Point(155, 94)
        Me.cmb_TextQualifier.Name = "cmb_TextQualifier"
        Me.cmb_TextQualifier.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_TextQualifier.Properties.Items.AddRange(New Object() {"Double Quote", "{None}"})
        Me.cmb_TextQualifier.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmb_TextQualifier.Size = New System.Drawing.Size(105, 20)
        Me.cmb_TextQualifier.TabIndex = 2
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(74, 94)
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
        Me.grp_Delimiters.Location = New System.Drawing.Point(67, 33)
        Me.grp_Delimiters.Name = "grp_Delimiters"
        Me.grp_Delimiters.Size = New System.Drawing.Size(392, 54)
        Me.grp_Delimiters.TabIndex = 0
        Me.grp_Delimiters.Text = "Delimiters"
        '
        'txt_DelOthers
        '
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
        'grp_Datapreview
        '
        Me.grp_Datapreview.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grp_Datapreview.Controls.Add(Me.dgv_DataPreview)
        Me.grp_Datapreview.Location = New System.Drawing.Point(847, 323)
        Me.grp_Datapreview.Name = "grp_Datapreview"
        Me.grp_Datapreview.Size = New System.Drawing.Size(62, 51)
        Me.grp_Datapreview.TabIndex = 29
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
        Me.dgv_DataPreview.Size = New System.Drawing.Size(58, 28)
        Me.dgv_DataPreview.TabIndex = 0
        '
        'pnlThreeB
        '
        Me.pnlThreeB.Controls.Add(Me.btn_btnPreviewFixedData)
        Me.pnlThreeB.Controls.Add(Me.LabelControl5)
        Me.pnlThreeB.Controls.Add(Me.LabelControl4)
        Me.pnlThreeB.Controls.Add(Me.txt_SetWidth)
        Me.pnlThreeB.Controls.Add(Me.LabelControl3)
        Me.pnlThreeB.Controls.Add(Me.LabelControl6)
        Me.pnlThreeB.Location = New System.Drawing.Point(113, 196)
        Me.pnlThreeB.Name = "pnlThreeB"
        Me.pnlThreeB.Size = New System.Drawing.Size(421, 141)
        Me.pnlThreeB.TabIndex = 30
        Me.pnlThreeB.Visible = False
        '
        'btn_btnPreviewFixedData
        '
        Me.btn_btnPreviewFixedData.Location = New System.Drawing.Point(313, 116)
        Me.btn_btnPreviewFixedData.Name = "btn_btnPreviewFixedData"
        Me.btn_btnPreviewFixedData.Size = New System.Drawing.Size(146, 23)
        Me.btn_btnPreviewFixedData.TabIndex = 6
        Me.btn_btnPreviewFixedData.Text = "Click here to load  data"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl5.Location = New System.Drawing.Point(317, 54)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(20, 13)
        Me.LabelControl5.TabIndex = 5
        Me.LabelControl5.Text = "{-1}"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(317, 34)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(142, 13)
        Me.LabelControl4.TabIndex = 4
        Me.LabelControl4.Text = "Column break will be as below"
        '
        'txt_SetWidth
        '
        Me.txt_SetWidth.Location = New System.Drawing.Point(208, 27)
        Me.txt_SetWidth.Name = "txt_SetWidth"
        Me.txt_SetWidth.Size = New System.Drawing.Size(81, 112)
        Me.txt_SetWidth.TabIndex = 3
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(19, 34)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(155, 78)
        Me.LabelControl3.TabIndex = 2
        Me.LabelControl3.Text = "Enter  the  Width of  the column" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "breaks  except  the  last  c" & _
            "olumn" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "which will remaining text and will " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "be denoted by -1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "One width" & _
            " per line"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(31, 8)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(321, 13)
        Me.LabelControl6.TabIndex = 0
        Me.LabelControl6.Text = "This screen let you set the width(Column Breaks) and Preview data"
        '
        'ExcelReader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1133, 385)
        Me.Controls.Add(Me.grp_Datapreview)
        Me.Controls.Add(Me.pnlThreeA)
        Me.Controls.Add(Me.pnlTwo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "ExcelReader"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Excel Reader . . . "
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
        CType(Me.grp_Datapreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Datapreview.ResumeLayout(False)
        CType(Me.dgv_DataPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlThreeB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlThreeB.ResumeLayout(False)
        Me.pnlThreeB.PerformLayout()
        CType(Me.txt_SetWidth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTwo As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grp_Preview As DevExpress.XtraEditors.GroupControl
    Friend WithEvents tePreview As ICSharpCode.TextEditor.TextEditorControl
    Friend WithEvents grp_ColHeader As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txt_FileNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txt_LineNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btn_BrowseColumnFile As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents rdb_UserDefined As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_SeparateFile As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Line As System.Windows.Forms.RadioButton
    Friend WithEvents grp_Rowsettings As DevExpress.XtraEditors.GroupControl
    Friend WithEvents spe_udEnd As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spe_udStart As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lbl_End As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbl_Start As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chk_ImportAllFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grp_ODT As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rb_Fixed As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Delimited As System.Windows.Forms.RadioButton
    Friend WithEvents pnlThreeA As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btn_PreviewDelimitedData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmb_TextQualifier As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grp_Delimiters As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txt_DelOthers As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chk_Others As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_Comma As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_Space As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_Semicolon As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_Tab As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grp_Datapreview As DevExpress.XtraEditors.GroupControl
    Friend WithEvents dgv_DataPreview As System.Windows.Forms.DataGridView
    Friend WithEvents pnlThreeB As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btn_btnPreviewFixedData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txt_SetWidth As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
End Class
