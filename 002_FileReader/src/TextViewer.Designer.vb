<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextViewer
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
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.grp_Preview = New DevExpress.XtraEditors.GroupControl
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
        Me.tePreview = New ICSharpCode.TextEditor.TextEditorControl
        Me.btn_Finish = New DevExpress.XtraEditors.SimpleButton
        Me.btn_Next = New DevExpress.XtraEditors.SimpleButton
        Me.btn_Back = New DevExpress.XtraEditors.SimpleButton
        Me.btn_Cancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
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
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.grp_Preview)
        Me.PanelControl1.Controls.Add(Me.grp_ColHeader)
        Me.PanelControl1.Controls.Add(Me.grp_Rowsettings)
        Me.PanelControl1.Controls.Add(Me.grp_ODT)
        Me.PanelControl1.Location = New System.Drawing.Point(1, 2)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(561, 354)
        Me.PanelControl1.TabIndex = 0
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
        Me.btn_BrowseColumnFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        Me.spe_udEnd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.spe_udEnd.Size = New System.Drawing.Size(72, 20)
        Me.spe_udEnd.TabIndex = 4
        '
        'spe_udStart
        '
        Me.spe_udStart.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spe_udStart.Location = New System.Drawing.Point(126, 40)
        Me.spe_udStart.Name = "spe_udStart"
        Me.spe_udStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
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
        'btn_Finish
        '
        Me.btn_Finish.Location = New System.Drawing.Point(479, 363)
        Me.btn_Finish.Name = "btn_Finish"
        Me.btn_Finish.Size = New System.Drawing.Size(70, 22)
        Me.btn_Finish.TabIndex = 18
        Me.btn_Finish.Text = "&Finish"
        Me.btn_Finish.ToolTip = "Finish the analysis"
        '
        'btn_Next
        '
        Me.btn_Next.Location = New System.Drawing.Point(403, 362)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(70, 22)
        Me.btn_Next.TabIndex = 17
        Me.btn_Next.Text = "&Next"
        Me.btn_Next.ToolTip = "Next for further analysis"
        '
        'btn_Back
        '
        Me.btn_Back.Location = New System.Drawing.Point(327, 363)
        Me.btn_Back.Name = "btn_Back"
        Me.btn_Back.Size = New System.Drawing.Size(70, 22)
        Me.btn_Back.TabIndex = 19
        Me.btn_Back.Text = "&Back"
        Me.btn_Back.ToolTip = "Back to Previous"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(237, 363)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(70, 22)
        Me.btn_Cancel.TabIndex = 16
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.ToolTip = "Cancel Analysis"
        '
        'TextViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(561, 395)
        Me.Controls.Add(Me.btn_Finish)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btn_Next)
        Me.Controls.Add(Me.btn_Back)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TextViewer"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Text Reader . . . . "
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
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
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grp_ODT As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rb_Fixed As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Delimited As System.Windows.Forms.RadioButton
    Friend WithEvents grp_Rowsettings As DevExpress.XtraEditors.GroupControl
    Friend WithEvents spe_udEnd As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spe_udStart As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lbl_End As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbl_Start As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chk_ImportAllFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grp_ColHeader As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txt_FileNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txt_LineNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btn_BrowseColumnFile As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents rdb_UserDefined As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_SeparateFile As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Line As System.Windows.Forms.RadioButton
    Friend WithEvents grp_Preview As DevExpress.XtraEditors.GroupControl
    Friend WithEvents tePreview As ICSharpCode.TextEditor.TextEditorControl
    Friend WithEvents btn_Finish As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Next As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Back As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Cancel As DevExpress.XtraEditors.SimpleButton
End Class
