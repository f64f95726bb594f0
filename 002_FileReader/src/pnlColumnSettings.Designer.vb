<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlColumnSettings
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
        Me.pnlfour = New DevExpress.XtraEditors.PanelControl()
        Me.lbl_DataType = New DevExpress.XtraEditors.LabelControl()
        Me.chk_SkipColumn = New DevExpress.XtraEditors.CheckEdit()
        Me.cmb_DataType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btn_AdvSettings = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.rdb_General = New System.Windows.Forms.RadioButton()
        Me.rdb_Text = New System.Windows.Forms.RadioButton()
        Me.rdb_Date = New System.Windows.Forms.RadioButton()
        Me.rdb_SkipColumn = New System.Windows.Forms.RadioButton()
        Me.btn_Apply = New DevExpress.XtraEditors.SimpleButton()
        Me.ComboBoxEdit1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.grp_Datapreview = New DevExpress.XtraEditors.GroupControl()
        Me.dgv_DataPreview = New System.Windows.Forms.DataGridView()
        CType(Me.pnlfour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlfour.SuspendLayout()
        CType(Me.chk_SkipColumn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_DataType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Datapreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Datapreview.SuspendLayout()
        CType(Me.dgv_DataPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlfour
        '
        Me.pnlfour.Controls.Add(Me.GroupControl1)
        Me.pnlfour.Controls.Add(Me.btn_AdvSettings)
        Me.pnlfour.Controls.Add(Me.cmb_DataType)
        Me.pnlfour.Controls.Add(Me.chk_SkipColumn)
        Me.pnlfour.Controls.Add(Me.lbl_DataType)
        Me.pnlfour.Location = New System.Drawing.Point(29, 12)
        Me.pnlfour.Name = "pnlfour"
        Me.pnlfour.Size = New System.Drawing.Size(254, 67)
        Me.pnlfour.TabIndex = 0
        Me.pnlfour.Visible = False
        '
        'lbl_DataType
        '
        Me.lbl_DataType.Location = New System.Drawing.Point(23, 55)
        Me.lbl_DataType.Name = "lbl_DataType"
        Me.lbl_DataType.Size = New System.Drawing.Size(50, 13)
        Me.lbl_DataType.TabIndex = 0
        Me.lbl_DataType.Text = "Data Type"
        '
        'chk_SkipColumn
        '
        Me.chk_SkipColumn.Location = New System.Drawing.Point(23, 30)
        Me.chk_SkipColumn.Name = "chk_SkipColumn"
        Me.chk_SkipColumn.Properties.Caption = "Skip this Column"
        Me.chk_SkipColumn.Size = New System.Drawing.Size(154, 19)
        Me.chk_SkipColumn.TabIndex = 1
        '
        'cmb_DataType
        '
        Me.cmb_DataType.Location = New System.Drawing.Point(90, 53)
        Me.cmb_DataType.Name = "cmb_DataType"
        Me.cmb_DataType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_DataType.Properties.Items.AddRange(New Object() {"Numeric", "String", "Date"})
        Me.cmb_DataType.Size = New System.Drawing.Size(155, 20)
        Me.cmb_DataType.TabIndex = 2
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
        'rdb_Text
        '
        Me.rdb_Text.AutoSize = True
        Me.rdb_Text.Location = New System.Drawing.Point(26, 46)
        Me.rdb_Text.Name = "rdb_Text"
        Me.rdb_Text.Size = New System.Drawing.Size(46, 17)
        Me.rdb_Text.TabIndex = 1
        Me.rdb_Text.TabStop = True
        Me.rdb_Text.Text = "Text"
        Me.rdb_Text.UseVisualStyleBackColor = True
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
        'rdb_SkipColumn
        '
        Me.rdb_SkipColumn.AutoSize = True
        Me.rdb_SkipColumn.Location = New System.Drawing.Point(26, 93)
        Me.rdb_SkipColumn.Name = "rdb_SkipColumn"
        Me.rdb_SkipColumn.Size = New System.Drawing.Size(102, 17)
        Me.rdb_SkipColumn.TabIndex = 3
        Me.rdb_SkipColumn.TabStop = True
        Me.rdb_SkipColumn.Text = "Skip the Column"
        Me.rdb_SkipColumn.UseVisualStyleBackColor = True
        '
        'btn_Apply
        '
        Me.btn_Apply.Location = New System.Drawing.Point(134, 93)
        Me.btn_Apply.Name = "btn_Apply"
        Me.btn_Apply.Size = New System.Drawing.Size(89, 23)
        Me.btn_Apply.TabIndex = 4
        Me.btn_Apply.Text = "Apply"
        '
        'ComboBoxEdit1
        '
        Me.ComboBoxEdit1.Location = New System.Drawing.Point(123, 67)
        Me.ComboBoxEdit1.Name = "ComboBoxEdit1"
        Me.ComboBoxEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEdit1.Size = New System.Drawing.Size(129, 20)
        Me.ComboBoxEdit1.TabIndex = 5
        '
        'grp_Datapreview
        '
        Me.grp_Datapreview.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grp_Datapreview.Controls.Add(Me.dgv_DataPreview)
        Me.grp_Datapreview.Location = New System.Drawing.Point(74, 139)
        Me.grp_Datapreview.Name = "grp_Datapreview"
        Me.grp_Datapreview.Size = New System.Drawing.Size(109, 42)
        Me.grp_Datapreview.TabIndex = 1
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
        Me.dgv_DataPreview.Location = New System.Drawing.Point(5, 24)
        Me.dgv_DataPreview.MultiSelect = False
        Me.dgv_DataPreview.Name = "dgv_DataPreview"
        Me.dgv_DataPreview.ReadOnly = True
        Me.dgv_DataPreview.RowHeadersVisible = False
        Me.dgv_DataPreview.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_DataPreview.Size = New System.Drawing.Size(470, 161)
        Me.dgv_DataPreview.TabIndex = 0
        '
        'pnlColumnSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(696, 388)
        Me.Controls.Add(Me.grp_Datapreview)
        Me.Controls.Add(Me.pnlfour)
        Me.Name = "pnlColumnSettings"
        Me.Text = "pnlfour"
        CType(Me.pnlfour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlfour.ResumeLayout(False)
        Me.pnlfour.PerformLayout()
        CType(Me.chk_SkipColumn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_DataType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.ComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Datapreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Datapreview.ResumeLayout(False)
        CType(Me.dgv_DataPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlfour As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ComboBoxEdit1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btn_Apply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rdb_SkipColumn As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Date As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Text As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_General As System.Windows.Forms.RadioButton
    Friend WithEvents btn_AdvSettings As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmb_DataType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents chk_SkipColumn As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lbl_DataType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grp_Datapreview As DevExpress.XtraEditors.GroupControl
    Friend WithEvents dgv_DataPreview As System.Windows.Forms.DataGridView
End Class
