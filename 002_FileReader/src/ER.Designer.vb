<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ER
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ER))
        Me.pnlOne = New DevExpress.XtraEditors.PanelControl
        Me.lbl_sheets = New DevExpress.XtraEditors.LabelControl
        Me.lbl_Data = New DevExpress.XtraEditors.LabelControl
        Me.grp_Range = New DevExpress.XtraEditors.GroupControl
        Me.txt_Range = New DevExpress.XtraEditors.TextEdit
        Me.lbl_Range = New DevExpress.XtraEditors.LabelControl
        Me.grpc_SelectSheet = New DevExpress.XtraEditors.GroupControl
        Me.lst_SelectedSheets = New DevExpress.XtraEditors.ListBoxControl
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit
        Me.btn_Remove = New DevExpress.XtraEditors.SimpleButton
        Me.btn_Add = New DevExpress.XtraEditors.SimpleButton
        Me.lst_AvailableSheets = New DevExpress.XtraEditors.ListBoxControl
        Me.Chk_ColumnHeader = New DevExpress.XtraEditors.CheckEdit
        Me.bte_ExcelBrowse = New DevExpress.XtraEditors.ButtonEdit
        Me.lbl_Excelselect = New DevExpress.XtraEditors.LabelControl
        Me.btn_Finish = New DevExpress.XtraEditors.SimpleButton
        Me.btn_Next = New DevExpress.XtraEditors.SimpleButton
        Me.btn_Back = New DevExpress.XtraEditors.SimpleButton
        Me.btn_Cancel = New DevExpress.XtraEditors.SimpleButton
        Me.pnlTwo = New DevExpress.XtraEditors.PanelControl
        Me.DGC_Data = New System.Windows.Forms.DataGridView
        Me.cmb_DataType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lbl_DataType = New DevExpress.XtraEditors.LabelControl
        Me.chk_SkipColumn = New DevExpress.XtraEditors.CheckEdit
        Me.txt_ColumnName = New DevExpress.XtraEditors.TextEdit
        Me.ep = New DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider(Me.components)
        CType(Me.pnlOne, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOne.SuspendLayout()
        CType(Me.grp_Range, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Range.SuspendLayout()
        CType(Me.txt_Range.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpc_SelectSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpc_SelectSheet.SuspendLayout()
        CType(Me.lst_SelectedSheets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lst_AvailableSheets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chk_ColumnHeader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bte_ExcelBrowse.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTwo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTwo.SuspendLayout()
        CType(Me.DGC_Data, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_DataType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_SkipColumn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ColumnName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlOne
        '
        Me.pnlOne.Controls.Add(Me.lbl_sheets)
        Me.pnlOne.Controls.Add(Me.lbl_Data)
        Me.pnlOne.Controls.Add(Me.grp_Range)
        Me.pnlOne.Controls.Add(Me.grpc_SelectSheet)
        Me.pnlOne.Controls.Add(Me.Chk_ColumnHeader)
        Me.pnlOne.Controls.Add(Me.bte_ExcelBrowse)
        Me.pnlOne.Controls.Add(Me.lbl_Excelselect)
        Me.pnlOne.Location = New System.Drawing.Point(4, 2)
        Me.pnlOne.Name = "pnlOne"
        Me.pnlOne.Size = New System.Drawing.Size(554, 268)
        Me.pnlOne.TabIndex = 1
        '
        'lbl_sheets
        '
        Me.lbl_sheets.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_sheets.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbl_sheets.Location = New System.Drawing.Point(22, 252)
        Me.lbl_sheets.Name = "lbl_sheets"
        Me.lbl_sheets.Size = New System.Drawing.Size(0, 13)
        Me.lbl_sheets.TabIndex = 15
        Me.lbl_sheets.Visible = False
        '
        'lbl_Data
        '
        Me.lbl_Data.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lbl_Data.Location = New System.Drawing.Point(6, 253)
        Me.lbl_Data.Name = "lbl_Data"
        Me.lbl_Data.Size = New System.Drawing.Size(169, 13)
        Me.lbl_Data.TabIndex = 14
        Me.lbl_Data.Text = "Double click to Add/Remove Sheets"
        Me.lbl_Data.Visible = False
        '
        'grp_Range
        '
        Me.grp_Range.Controls.Add(Me.txt_Range)
        Me.grp_Range.Controls.Add(Me.lbl_Range)
        Me.grp_Range.Location = New System.Drawing.Point(362, 95)
        Me.grp_Range.Name = "grp_Range"
        Me.grp_Range.Size = New System.Drawing.Size(187, 74)
        Me.grp_Range.TabIndex = 13
        Me.grp_Range.Text = "Range Selection"
        '
        'txt_Range
        '
        Me.txt_Range.Location = New System.Drawing.Point(63, 34)
        Me.txt_Range.Name = "txt_Range"
        Me.txt_Range.Size = New System.Drawing.Size(116, 20)
        Me.txt_Range.TabIndex = 7
        Me.txt_Range.ToolTip = "Select Range for Analysis"
        '
        'lbl_Range
        '
        Me.lbl_Range.Location = New System.Drawing.Point(6, 37)
        Me.lbl_Range.Name = "lbl_Range"
        Me.lbl_Range.Size = New System.Drawing.Size(31, 13)
        Me.lbl_Range.TabIndex = 0
        Me.lbl_Range.Text = "Range"
        '
        'grpc_SelectSheet
        '
        Me.grpc_SelectSheet.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grpc_SelectSheet.Controls.Add(Me.lst_SelectedSheets)
        Me.grpc_SelectSheet.Controls.Add(Me.TextEdit1)
        Me.grpc_SelectSheet.Controls.Add(Me.btn_Remove)
        Me.grpc_SelectSheet.Controls.Add(Me.btn_Add)
        Me.grpc_SelectSheet.Controls.Add(Me.lst_AvailableSheets)
        Me.grpc_SelectSheet.Location = New System.Drawing.Point(11, 70)
        Me.grpc_SelectSheet.Name = "grpc_SelectSheet"
        Me.grpc_SelectSheet.Size = New System.Drawing.Size(345, 179)
        Me.grpc_SelectSheet.TabIndex = 3
        Me.grpc_SelectSheet.Text = "Sheets Selection"
        '
        'lst_SelectedSheets
        '
        Me.lst_SelectedSheets.Location = New System.Drawing.Point(197, 25)
        Me.lst_SelectedSheets.Name = "lst_SelectedSheets"
        Me.lst_SelectedSheets.Size = New System.Drawing.Size(134, 149)
        Me.lst_SelectedSheets.TabIndex = 6
        Me.lst_SelectedSheets.ToolTip = "Sheets Selected for Analysis. "
        '
        'TextEdit1
        '
        Me.TextEdit1.Location = New System.Drawing.Point(197, 127)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Size = New System.Drawing.Size(116, 20)
        Me.TextEdit1.TabIndex = 13
        '
        'btn_Remove
        '
        Me.btn_Remove.Location = New System.Drawing.Point(151, 86)
        Me.btn_Remove.Name = "btn_Remove"
        Me.btn_Remove.Size = New System.Drawing.Size(31, 24)
        Me.btn_Remove.TabIndex = 12
        Me.btn_Remove.Text = " <  "
        Me.btn_Remove.ToolTip = "Remove selected Sheet"
        '
        'btn_Add
        '
        Me.btn_Add.Location = New System.Drawing.Point(151, 53)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(31, 24)
        Me.btn_Add.TabIndex = 5
        Me.btn_Add.Text = " > "
        Me.btn_Add.ToolTip = "Add selected Sheet"
        '
        'lst_AvailableSheets
        '
        Me.lst_AvailableSheets.Location = New System.Drawing.Point(11, 25)
        Me.lst_AvailableSheets.Name = "lst_AvailableSheets"
        Me.lst_AvailableSheets.Size = New System.Drawing.Size(134, 149)
        Me.lst_AvailableSheets.TabIndex = 4
        Me.lst_AvailableSheets.ToolTip = "List of sheets in the Excel file "
        '
        'Chk_ColumnHeader
        '
        Me.Chk_ColumnHeader.EditValue = True
        Me.Chk_ColumnHeader.Location = New System.Drawing.Point(9, 45)
        Me.Chk_ColumnHeader.Name = "Chk_ColumnHeader"
        Me.Chk_ColumnHeader.Properties.Caption = "Read Column Headers from first row of data"
        Me.Chk_ColumnHeader.Size = New System.Drawing.Size(284, 19)
        Me.Chk_ColumnHeader.TabIndex = 2
        Me.Chk_ColumnHeader.ToolTip = "Set Fisrt row to header"
        '
        'bte_ExcelBrowse
        '
        Me.bte_ExcelBrowse.Location = New System.Drawing.Point(176, 16)
        Me.bte_ExcelBrowse.Name = "bte_ExcelBrowse"
        Me.bte_ExcelBrowse.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.bte_ExcelBrowse.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.bte_ExcelBrowse.Size = New System.Drawing.Size(365, 20)
        Me.bte_ExcelBrowse.TabIndex = 1
        Me.bte_ExcelBrowse.ToolTip = "Select an Excel File "
        '
        'lbl_Excelselect
        '
        Me.lbl_Excelselect.Location = New System.Drawing.Point(11, 19)
        Me.lbl_Excelselect.Name = "lbl_Excelselect"
        Me.lbl_Excelselect.Size = New System.Drawing.Size(139, 13)
        Me.lbl_Excelselect.TabIndex = 0
        Me.lbl_Excelselect.Text = "Select Excel File for Viewing :"
        '
        'btn_Finish
        '
        Me.btn_Finish.Location = New System.Drawing.Point(496, 278)
        Me.btn_Finish.Name = "btn_Finish"
        Me.btn_Finish.Size = New System.Drawing.Size(60, 23)
        Me.btn_Finish.TabIndex = 10
        Me.btn_Finish.Text = "&Finish"
        Me.btn_Finish.ToolTip = "Finish the analysis"
        '
        'btn_Next
        '
        Me.btn_Next.Location = New System.Drawing.Point(430, 278)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(60, 23)
        Me.btn_Next.TabIndex = 9
        Me.btn_Next.Text = "&Next"
        Me.btn_Next.ToolTip = "Next for further analysis"
        '
        'btn_Back
        '
        Me.btn_Back.Location = New System.Drawing.Point(364, 278)
        Me.btn_Back.Name = "btn_Back"
        Me.btn_Back.Size = New System.Drawing.Size(60, 23)
        Me.btn_Back.TabIndex = 11
        Me.btn_Back.Text = "&Back"
        Me.btn_Back.ToolTip = "Back to Previous"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(298, 278)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(60, 23)
        Me.btn_Cancel.TabIndex = 8
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.ToolTip = "Cancel Analysis"
        '
        'pnlTwo
        '
        Me.pnlTwo.Controls.Add(Me.DGC_Data)
        Me.pnlTwo.Controls.Add(Me.cmb_DataType)
        Me.pnlTwo.Controls.Add(Me.lbl_DataType)
        Me.pnlTwo.Controls.Add(Me.chk_SkipColumn)
        Me.pnlTwo.Location = New System.Drawing.Point(5, 308)
        Me.pnlTwo.Name = "pnlTwo"
        Me.pnlTwo.Size = New System.Drawing.Size(554, 268)
        Me.pnlTwo.TabIndex = 12
        '
        'DGC_Data
        '
        Me.DGC_Data.AllowUserToAddRows = False
        Me.DGC_Data.AllowUserToDeleteRows = False
        Me.DGC_Data.AllowUserToResizeColumns = False
        Me.DGC_Data.AllowUserToResizeRows = False
        Me.DGC_Data.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGC_Data.Location = New System.Drawing.Point(9, 45)
        Me.DGC_Data.MultiSelect = False
        Me.DGC_Data.Name = "DGC_Data"
        Me.DGC_Data.ReadOnly = True
        Me.DGC_Data.RowHeadersVisible = False
        Me.DGC_Data.Size = New System.Drawing.Size(532, 215)
        Me.DGC_Data.TabIndex = 3
        '
        'cmb_DataType
        '
        Me.cmb_DataType.Location = New System.Drawing.Point(223, 16)
        Me.cmb_DataType.Name = "cmb_DataType"
        Me.cmb_DataType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_DataType.Properties.Items.AddRange(New Object() {"Numeric", "String", "Date"})
        Me.cmb_DataType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmb_DataType.Size = New System.Drawing.Size(132, 20)
        Me.cmb_DataType.TabIndex = 2
        Me.cmb_DataType.ToolTip = "Set Datatype for Column"
        '
        'lbl_DataType
        '
        Me.lbl_DataType.Location = New System.Drawing.Point(142, 20)
        Me.lbl_DataType.Name = "lbl_DataType"
        Me.lbl_DataType.Size = New System.Drawing.Size(50, 13)
        Me.lbl_DataType.TabIndex = 1
        Me.lbl_DataType.Text = "Data Type"
        '
        'chk_SkipColumn
        '
        Me.chk_SkipColumn.Location = New System.Drawing.Point(10, 17)
        Me.chk_SkipColumn.Name = "chk_SkipColumn"
        Me.chk_SkipColumn.Properties.Caption = "Skip this Column"
        Me.chk_SkipColumn.Size = New System.Drawing.Size(120, 19)
        Me.chk_SkipColumn.TabIndex = 0
        Me.chk_SkipColumn.ToolTip = "Column Skip"
        '
        'txt_ColumnName
        '
        Me.txt_ColumnName.Location = New System.Drawing.Point(176, 282)
        Me.txt_ColumnName.Name = "txt_ColumnName"
        Me.txt_ColumnName.Size = New System.Drawing.Size(116, 20)
        Me.txt_ColumnName.TabIndex = 8
        Me.txt_ColumnName.Visible = False
        '
        'ep
        '
        Me.ep.ContainerControl = Me
        '
        'ER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(563, 330)
        Me.Controls.Add(Me.txt_ColumnName)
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
        Me.Name = "ER"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Excel Data Analyzer  . . . "
        CType(Me.pnlOne, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOne.ResumeLayout(False)
        Me.pnlOne.PerformLayout()
        CType(Me.grp_Range, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Range.ResumeLayout(False)
        Me.grp_Range.PerformLayout()
        CType(Me.txt_Range.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpc_SelectSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpc_SelectSheet.ResumeLayout(False)
        CType(Me.lst_SelectedSheets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lst_AvailableSheets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chk_ColumnHeader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bte_ExcelBrowse.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTwo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTwo.ResumeLayout(False)
        Me.pnlTwo.PerformLayout()
        CType(Me.DGC_Data, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_DataType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_SkipColumn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ColumnName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlOne As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btn_Finish As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Next As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Back As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Cancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbl_Excelselect As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpc_SelectSheet As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Chk_ColumnHeader As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents bte_ExcelBrowse As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents grp_Range As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txt_Range As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbl_Range As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btn_Remove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Add As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lst_SelectedSheets As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lst_AvailableSheets As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lbl_Data As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlTwo As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmb_DataType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lbl_DataType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chk_SkipColumn As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents DGC_Data As System.Windows.Forms.DataGridView
    Friend WithEvents txt_ColumnName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ep As DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbl_sheets As DevExpress.XtraEditors.LabelControl

End Class
