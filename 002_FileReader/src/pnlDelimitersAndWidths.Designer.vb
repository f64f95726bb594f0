<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlDelimitersAndWidths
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
        Me.btn_Finish = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Next = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Back = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Cancel = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlThreeA = New DevExpress.XtraEditors.PanelControl()
        Me.grp_Delimiters = New DevExpress.XtraEditors.GroupControl()
        Me.chk_Tab = New DevExpress.XtraEditors.CheckEdit()
        Me.chk_Semicolon = New DevExpress.XtraEditors.CheckEdit()
        Me.chk_Space = New DevExpress.XtraEditors.CheckEdit()
        Me.chk_Comma = New DevExpress.XtraEditors.CheckEdit()
        Me.chk_Others = New DevExpress.XtraEditors.CheckEdit()
        Me.txt_DelOthers = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.cmb_TextQualifier = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btn_PreviewDelimitedData = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlThreeB = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txt_SetWidth = New DevExpress.XtraEditors.MemoEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.btn_btnPreviewFixedData = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.pnlThreeA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlThreeA.SuspendLayout()
        CType(Me.grp_Delimiters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Delimiters.SuspendLayout()
        CType(Me.chk_Tab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Semicolon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Space.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Comma.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Others.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_DelOthers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_TextQualifier.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlThreeB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlThreeB.SuspendLayout()
        CType(Me.txt_SetWidth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_Finish
        '
        Me.btn_Finish.Location = New System.Drawing.Point(474, 359)
        Me.btn_Finish.Name = "btn_Finish"
        Me.btn_Finish.Size = New System.Drawing.Size(70, 22)
        Me.btn_Finish.TabIndex = 22
        Me.btn_Finish.Text = "&Finish"
        Me.btn_Finish.ToolTip = "Finish the analysis"
        '
        'btn_Next
        '
        Me.btn_Next.Location = New System.Drawing.Point(398, 358)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(70, 22)
        Me.btn_Next.TabIndex = 21
        Me.btn_Next.Text = "&Next"
        Me.btn_Next.ToolTip = "Next for further analysis"
        '
        'btn_Back
        '
        Me.btn_Back.Location = New System.Drawing.Point(322, 359)
        Me.btn_Back.Name = "btn_Back"
        Me.btn_Back.Size = New System.Drawing.Size(70, 22)
        Me.btn_Back.TabIndex = 23
        Me.btn_Back.Text = "&Back"
        Me.btn_Back.ToolTip = "Back to Previous"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(232, 359)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(70, 22)
        Me.btn_Cancel.TabIndex = 20
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.ToolTip = "Cancel Analysis"
        '
        'pnlThreeA
        '
        Me.pnlThreeA.Controls.Add(Me.btn_PreviewDelimitedData)
        Me.pnlThreeA.Controls.Add(Me.cmb_TextQualifier)
        Me.pnlThreeA.Controls.Add(Me.LabelControl1)
        Me.pnlThreeA.Controls.Add(Me.grp_Delimiters)
        Me.pnlThreeA.Location = New System.Drawing.Point(12, 12)
        Me.pnlThreeA.Name = "pnlThreeA"
        Me.pnlThreeA.Size = New System.Drawing.Size(446, 146)
        Me.pnlThreeA.TabIndex = 24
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
        Me.grp_Delimiters.Location = New System.Drawing.Point(12, 47)
        Me.grp_Delimiters.Name = "grp_Delimiters"
        Me.grp_Delimiters.Size = New System.Drawing.Size(392, 54)
        Me.grp_Delimiters.TabIndex = 0
        Me.grp_Delimiters.Text = "Delimiters"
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
        'chk_Semicolon
        '
        Me.chk_Semicolon.AllowDrop = True
        Me.chk_Semicolon.Location = New System.Drawing.Point(60, 26)
        Me.chk_Semicolon.Name = "chk_Semicolon"
        Me.chk_Semicolon.Properties.Caption = "Semicolon"
        Me.chk_Semicolon.Size = New System.Drawing.Size(75, 19)
        Me.chk_Semicolon.TabIndex = 1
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
        'chk_Comma
        '
        Me.chk_Comma.AllowDrop = True
        Me.chk_Comma.Location = New System.Drawing.Point(197, 26)
        Me.chk_Comma.Name = "chk_Comma"
        Me.chk_Comma.Properties.Caption = "Comma"
        Me.chk_Comma.Size = New System.Drawing.Size(75, 19)
        Me.chk_Comma.TabIndex = 3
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
        'txt_DelOthers
        '
        Me.txt_DelOthers.Location = New System.Drawing.Point(333, 25)
        Me.txt_DelOthers.Name = "txt_DelOthers"
        Me.txt_DelOthers.Size = New System.Drawing.Size(46, 20)
        Me.txt_DelOthers.TabIndex = 5
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(19, 108)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(65, 13)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Text Qualifier"
        '
        'cmb_TextQualifier
        '
        Me.cmb_TextQualifier.EditValue = "{None}"
        Me.cmb_TextQualifier.Location = New System.Drawing.Point(100, 108)
        Me.cmb_TextQualifier.Name = "cmb_TextQualifier"
        Me.cmb_TextQualifier.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_TextQualifier.Properties.Items.AddRange(New Object() {"Double Quote", "{None}"})
        Me.cmb_TextQualifier.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmb_TextQualifier.Size = New System.Drawing.Size(105, 20)
        Me.cmb_TextQualifier.TabIndex = 2
        '
        'btn_PreviewDelimitedData
        '
        Me.btn_PreviewDelimitedData.Location = New System.Drawing.Point(221, 108)
        Me.btn_PreviewDelimitedData.Name = "btn_PreviewDelimitedData"
        Me.btn_PreviewDelimitedData.Size = New System.Drawing.Size(152, 23)
        Me.btn_PreviewDelimitedData.TabIndex = 3
        Me.btn_PreviewDelimitedData.Text = "Click here to load  Data"
        '
        'pnlThreeB
        '
        Me.pnlThreeB.Controls.Add(Me.btn_btnPreviewFixedData)
        Me.pnlThreeB.Controls.Add(Me.LabelControl5)
        Me.pnlThreeB.Controls.Add(Me.LabelControl4)
        Me.pnlThreeB.Controls.Add(Me.txt_SetWidth)
        Me.pnlThreeB.Controls.Add(Me.LabelControl3)
        Me.pnlThreeB.Controls.Add(Me.LabelControl2)
        Me.pnlThreeB.Location = New System.Drawing.Point(12, 165)
        Me.pnlThreeB.Name = "pnlThreeB"
        Me.pnlThreeB.Size = New System.Drawing.Size(456, 59)
        Me.pnlThreeB.TabIndex = 25
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(19, 8)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(321, 13)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "This screen let you set the width(Column Breaks) and Preview data"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(19, 34)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(155, 78)
        Me.LabelControl3.TabIndex = 2
        Me.LabelControl3.Text = "Enter  the  Width of  the column" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "breaks  except  t" & _
            "he  last  column" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "which will remaining text and will " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "be de" & _
            "noted by -1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "One width per line"
        '
        'txt_SetWidth
        '
        Me.txt_SetWidth.Location = New System.Drawing.Point(184, 27)
        Me.txt_SetWidth.Name = "txt_SetWidth"
        Me.txt_SetWidth.Size = New System.Drawing.Size(81, 112)
        Me.txt_SetWidth.TabIndex = 3
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(281, 34)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(142, 13)
        Me.LabelControl4.TabIndex = 4
        Me.LabelControl4.Text = "Column break will be as below"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl5.Location = New System.Drawing.Point(281, 54)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(20, 13)
        Me.LabelControl5.TabIndex = 5
        Me.LabelControl5.Text = "{-1}"
        '
        'btn_btnPreviewFixedData
        '
        Me.btn_btnPreviewFixedData.Location = New System.Drawing.Point(277, 116)
        Me.btn_btnPreviewFixedData.Name = "btn_btnPreviewFixedData"
        Me.btn_btnPreviewFixedData.Size = New System.Drawing.Size(146, 23)
        Me.btn_btnPreviewFixedData.TabIndex = 6
        Me.btn_btnPreviewFixedData.Text = "Click here to load  data"
        '
        'pnlDelimitersAndWidths
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(551, 385)
        Me.Controls.Add(Me.pnlThreeB)
        Me.Controls.Add(Me.pnlThreeA)
        Me.Controls.Add(Me.btn_Finish)
        Me.Controls.Add(Me.btn_Next)
        Me.Controls.Add(Me.btn_Back)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Name = "pnlDelimitersAndWidths"
        Me.Text = "PNL3"
        CType(Me.pnlThreeA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlThreeA.ResumeLayout(False)
        Me.pnlThreeA.PerformLayout()
        CType(Me.grp_Delimiters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Delimiters.ResumeLayout(False)
        CType(Me.chk_Tab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Semicolon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Space.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Comma.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Others.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_DelOthers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_TextQualifier.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlThreeB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlThreeB.ResumeLayout(False)
        Me.pnlThreeB.PerformLayout()
        CType(Me.txt_SetWidth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Finish As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Next As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Back As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Cancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlThreeA As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grp_Delimiters As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chk_Others As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_Comma As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_Space As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_Semicolon As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_Tab As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txt_DelOthers As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btn_PreviewDelimitedData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmb_TextQualifier As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlThreeB As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btn_btnPreviewFixedData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txt_SetWidth As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
End Class
