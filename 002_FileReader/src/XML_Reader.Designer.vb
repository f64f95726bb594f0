<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XML_Reader
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XML_Reader))
        Me.pnl_two = New DevExpress.XtraEditors.PanelControl()
        Me.lbl_TableName = New DevExpress.XtraEditors.LabelControl()
        Me.ComboBoxEdit1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lbl_tblList = New DevExpress.XtraEditors.LabelControl()
        Me.lblTblCount = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_tableCount = New DevExpress.XtraEditors.LabelControl()
        Me.gv = New System.Windows.Forms.DataGridView()
        Me.btn_Finish = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Next = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Back = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Cancel = New DevExpress.XtraEditors.SimpleButton()
        Me.pnl_one = New DevExpress.XtraEditors.PanelControl()
        Me.lbl_NoFile = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_filename = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_File = New DevExpress.XtraEditors.LabelControl()
        Me.btnSelectFile = New DevExpress.XtraEditors.ButtonEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.pnl_three = New DevExpress.XtraEditors.PanelControl()
        Me.txt_ColumnName = New DevExpress.XtraEditors.TextEdit()
        Me.lbl_tbl = New DevExpress.XtraEditors.LabelControl()
        Me.cmb_DataType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lbl_DataType = New DevExpress.XtraEditors.LabelControl()
        Me.chk_SkipColumn = New DevExpress.XtraEditors.CheckEdit()
        Me.DGC_Data = New System.Windows.Forms.DataGridView()
        Me.ep = New DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider(Me.components)
        Me.dgv_DataPreview = New System.Windows.Forms.DataGridView()
        CType(Me.pnl_two, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_two.SuspendLayout()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnl_one, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_one.SuspendLayout()
        CType(Me.btnSelectFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnl_three, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_three.SuspendLayout()
        CType(Me.txt_ColumnName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_DataType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_SkipColumn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGC_Data, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_DataPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_two
        '
        Me.pnl_two.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.pnl_two.Controls.Add(Me.lbl_TableName)
        Me.pnl_two.Controls.Add(Me.ComboBoxEdit1)
        Me.pnl_two.Controls.Add(Me.lbl_tblList)
        Me.pnl_two.Controls.Add(Me.lblTblCount)
        Me.pnl_two.Controls.Add(Me.lbl_tableCount)
        Me.pnl_two.Controls.Add(Me.gv)
        Me.pnl_two.Location = New System.Drawing.Point(5, 297)
        Me.pnl_two.Name = "pnl_two"
        Me.pnl_two.Size = New System.Drawing.Size(545, 127)
        Me.pnl_two.TabIndex = 0
        '
        'lbl_TableName
        '
        Me.lbl_TableName.Location = New System.Drawing.Point(311, 33)
        Me.lbl_TableName.Name = "lbl_TableName"
        Me.lbl_TableName.Size = New System.Drawing.Size(66, 13)
        Me.lbl_TableName.TabIndex = 8
        Me.lbl_TableName.Text = "LabelControl2"
        '
        'ComboBoxEdit1
        '
        Me.ComboBoxEdit1.Location = New System.Drawing.Point(110, 30)
        Me.ComboBoxEdit1.Name = "ComboBoxEdit1"
        Me.ComboBoxEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEdit1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.ComboBoxEdit1.Size = New System.Drawing.Size(180, 20)
        Me.ComboBoxEdit1.TabIndex = 7
        '
        'lbl_tblList
        '
        Me.lbl_tblList.Location = New System.Drawing.Point(10, 33)
        Me.lbl_tblList.Name = "lbl_tblList"
        Me.lbl_tblList.Size = New System.Drawing.Size(52, 13)
        Me.lbl_tblList.TabIndex = 6
        Me.lbl_tblList.Text = "Table List :"
        Me.lbl_tblList.Visible = False
        '
        'lblTblCount
        '
        Me.lblTblCount.Location = New System.Drawing.Point(110, 11)
        Me.lblTblCount.Name = "lblTblCount"
        Me.lblTblCount.Size = New System.Drawing.Size(66, 13)
        Me.lblTblCount.TabIndex = 5
        Me.lblTblCount.Text = "LabelControl2"
        '
        'lbl_tableCount
        '
        Me.lbl_tableCount.Location = New System.Drawing.Point(8, 11)
        Me.lbl_tableCount.Name = "lbl_tableCount"
        Me.lbl_tableCount.Size = New System.Drawing.Size(65, 13)
        Me.lbl_tableCount.TabIndex = 4
        Me.lbl_tableCount.Text = "Table Count :"
        Me.lbl_tableCount.Visible = False
        '
        'gv
        '
        Me.gv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gv.Location = New System.Drawing.Point(5, 56)
        Me.gv.Name = "gv"
        Me.gv.ReadOnly = True
        Me.gv.Size = New System.Drawing.Size(536, 197)
        Me.gv.TabIndex = 3
        '
        'btn_Finish
        '
        Me.btn_Finish.Location = New System.Drawing.Point(483, 268)
        Me.btn_Finish.Name = "btn_Finish"
        Me.btn_Finish.Size = New System.Drawing.Size(60, 23)
        Me.btn_Finish.TabIndex = 14
        Me.btn_Finish.Text = "&Finish"
        Me.btn_Finish.ToolTip = "Finish the analysis"
        '
        'btn_Next
        '
        Me.btn_Next.Location = New System.Drawing.Point(417, 268)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(60, 23)
        Me.btn_Next.TabIndex = 13
        Me.btn_Next.Text = "&Next"
        Me.btn_Next.ToolTip = "Next for further analysis"
        '
        'btn_Back
        '
        Me.btn_Back.Location = New System.Drawing.Point(351, 268)
        Me.btn_Back.Name = "btn_Back"
        Me.btn_Back.Size = New System.Drawing.Size(60, 23)
        Me.btn_Back.TabIndex = 15
        Me.btn_Back.Text = "&Back"
        Me.btn_Back.ToolTip = "Back to Previous"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(285, 268)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(60, 23)
        Me.btn_Cancel.TabIndex = 12
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.ToolTip = "Cancel Analysis"
        '
        'pnl_one
        '
        Me.pnl_one.Controls.Add(Me.lbl_NoFile)
        Me.pnl_one.Controls.Add(Me.lbl_filename)
        Me.pnl_one.Controls.Add(Me.lbl_File)
        Me.pnl_one.Controls.Add(Me.btnSelectFile)
        Me.pnl_one.Controls.Add(Me.LabelControl1)
        Me.pnl_one.Location = New System.Drawing.Point(4, 4)
        Me.pnl_one.Name = "pnl_one"
        Me.pnl_one.Size = New System.Drawing.Size(546, 258)
        Me.pnl_one.TabIndex = 16
        '
        'lbl_NoFile
        '
        Me.lbl_NoFile.Location = New System.Drawing.Point(11, 215)
        Me.lbl_NoFile.Name = "lbl_NoFile"
        Me.lbl_NoFile.Size = New System.Drawing.Size(83, 13)
        Me.lbl_NoFile.TabIndex = 4
        Me.lbl_NoFile.Text = "XML File Not Avl :"
        Me.lbl_NoFile.Visible = False
        '
        'lbl_filename
        '
        Me.lbl_filename.Location = New System.Drawing.Point(133, 185)
        Me.lbl_filename.Name = "lbl_filename"
        Me.lbl_filename.Size = New System.Drawing.Size(66, 13)
        Me.lbl_filename.TabIndex = 3
        Me.lbl_filename.Text = "LabelControl3"
        Me.lbl_filename.Visible = False
        '
        'lbl_File
        '
        Me.lbl_File.Location = New System.Drawing.Point(11, 185)
        Me.lbl_File.Name = "lbl_File"
        Me.lbl_File.Size = New System.Drawing.Size(97, 13)
        Me.lbl_File.TabIndex = 2
        Me.lbl_File.Text = "Selected File Name :"
        Me.lbl_File.Visible = False
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Location = New System.Drawing.Point(133, 82)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnSelectFile.Size = New System.Drawing.Size(394, 20)
        Me.btnSelectFile.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(25, 47)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(126, 13)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Select Xml  File for Viewing"
        '
        'pnl_three
        '
        Me.pnl_three.Controls.Add(Me.dgv_DataPreview)
        Me.pnl_three.Controls.Add(Me.txt_ColumnName)
        Me.pnl_three.Controls.Add(Me.lbl_tbl)
        Me.pnl_three.Controls.Add(Me.cmb_DataType)
        Me.pnl_three.Controls.Add(Me.lbl_DataType)
        Me.pnl_three.Controls.Add(Me.chk_SkipColumn)
        Me.pnl_three.Controls.Add(Me.DGC_Data)
        Me.pnl_three.Location = New System.Drawing.Point(556, 4)
        Me.pnl_three.Name = "pnl_three"
        Me.pnl_three.Size = New System.Drawing.Size(546, 258)
        Me.pnl_three.TabIndex = 17
        '
        'txt_ColumnName
        '
        Me.txt_ColumnName.Location = New System.Drawing.Point(77, 5)
        Me.txt_ColumnName.Name = "txt_ColumnName"
        Me.txt_ColumnName.Size = New System.Drawing.Size(116, 20)
        Me.txt_ColumnName.TabIndex = 10
        Me.txt_ColumnName.Visible = False
        '
        'lbl_tbl
        '
        Me.lbl_tbl.Location = New System.Drawing.Point(5, 26)
        Me.lbl_tbl.Name = "lbl_tbl"
        Me.lbl_tbl.Size = New System.Drawing.Size(66, 13)
        Me.lbl_tbl.TabIndex = 9
        Me.lbl_tbl.Text = "LabelControl2"
        '
        'cmb_DataType
        '
        Me.cmb_DataType.Location = New System.Drawing.Point(392, 23)
        Me.cmb_DataType.Name = "cmb_DataType"
        Me.cmb_DataType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_DataType.Properties.Items.AddRange(New Object() {"Numeric", "String", "Date"})
        Me.cmb_DataType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmb_DataType.Size = New System.Drawing.Size(132, 20)
        Me.cmb_DataType.TabIndex = 7
        Me.cmb_DataType.ToolTip = "Set Datatype for Column"
        '
        'lbl_DataType
        '
        Me.lbl_DataType.Location = New System.Drawing.Point(322, 29)
        Me.lbl_DataType.Name = "lbl_DataType"
        Me.lbl_DataType.Size = New System.Drawing.Size(50, 13)
        Me.lbl_DataType.TabIndex = 6
        Me.lbl_DataType.Text = "Data Type"
        '
        'chk_SkipColumn
        '
        Me.chk_SkipColumn.Location = New System.Drawing.Point(185, 26)
        Me.chk_SkipColumn.Name = "chk_SkipColumn"
        Me.chk_SkipColumn.Properties.Caption = "Skip this Column"
        Me.chk_SkipColumn.Size = New System.Drawing.Size(120, 19)
        Me.chk_SkipColumn.TabIndex = 5
        Me.chk_SkipColumn.ToolTip = "Column Skip"
        '
        'DGC_Data
        '
        Me.DGC_Data.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGC_Data.Location = New System.Drawing.Point(5, 203)
        Me.DGC_Data.Name = "DGC_Data"
        Me.DGC_Data.ReadOnly = True
        Me.DGC_Data.Size = New System.Drawing.Size(536, 48)
        Me.DGC_Data.TabIndex = 4
        Me.DGC_Data.Visible = False
        '
        'ep
        '
        Me.ep.ContainerControl = Me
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
        Me.dgv_DataPreview.Location = New System.Drawing.Point(5, 47)
        Me.dgv_DataPreview.MultiSelect = False
        Me.dgv_DataPreview.Name = "dgv_DataPreview"
        Me.dgv_DataPreview.ReadOnly = True
        Me.dgv_DataPreview.RowHeadersVisible = False
        Me.dgv_DataPreview.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.dgv_DataPreview.Size = New System.Drawing.Size(536, 206)
        Me.dgv_DataPreview.TabIndex = 11
        '
        'XML_Reader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(553, 294)
        Me.Controls.Add(Me.pnl_three)
        Me.Controls.Add(Me.pnl_one)
        Me.Controls.Add(Me.btn_Finish)
        Me.Controls.Add(Me.btn_Next)
        Me.Controls.Add(Me.btn_Back)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.pnl_two)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "XML_Reader"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XML Reader"
        CType(Me.pnl_two, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_two.ResumeLayout(False)
        Me.pnl_two.PerformLayout()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnl_one, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_one.ResumeLayout(False)
        Me.pnl_one.PerformLayout()
        CType(Me.btnSelectFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnl_three, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_three.ResumeLayout(False)
        Me.pnl_three.PerformLayout()
        CType(Me.txt_ColumnName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_DataType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_SkipColumn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGC_Data, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_DataPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_two As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btn_Finish As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Next As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Back As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Cancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gv As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lbl_tblList As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTblCount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbl_tableCount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnl_one As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lbl_filename As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbl_File As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSelectFile As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbl_TableName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnl_three As DevExpress.XtraEditors.PanelControl
    Friend WithEvents DGC_Data As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_tbl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmb_DataType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lbl_DataType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chk_SkipColumn As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ep As DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider
    Friend WithEvents txt_ColumnName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbl_NoFile As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dgv_DataPreview As System.Windows.Forms.DataGridView
End Class
