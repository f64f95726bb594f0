Namespace Common

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmStyleConditions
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
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lstConditions = New DevExpress.XtraEditors.ListBoxControl
            Me.btnAdd = New DevExpress.XtraEditors.SimpleButton
            Me.btnRemove = New DevExpress.XtraEditors.SimpleButton
            Me.grpEdit = New DevExpress.XtraEditors.GroupControl
            Me.lblCondition = New DevExpress.XtraEditors.LabelControl
            Me.icbCondition = New DevExpress.XtraEditors.ComboBoxEdit
            Me.lblValue1 = New DevExpress.XtraEditors.LabelControl
            Me.txtValue1 = New DevExpress.XtraEditors.TextEdit
            Me.lblValue2 = New DevExpress.XtraEditors.LabelControl
            Me.txtValue2 = New DevExpress.XtraEditors.TextEdit
            Me.lblForeColor = New DevExpress.XtraEditors.LabelControl
            Me.ceForeColor = New DevExpress.XtraEditors.ColorEdit
            Me.lblBackColor = New DevExpress.XtraEditors.LabelControl
            Me.ceBackColor = New DevExpress.XtraEditors.ColorEdit
            Me.chkBold = New DevExpress.XtraEditors.CheckEdit
            Me.chkCell = New DevExpress.XtraEditors.CheckEdit
            Me.chkTotalCell = New DevExpress.XtraEditors.CheckEdit
            Me.chkGrandTotalCell = New DevExpress.XtraEditors.CheckEdit
            Me.chkCustomTotalCell = New DevExpress.XtraEditors.CheckEdit
            Me.btnApply = New DevExpress.XtraEditors.SimpleButton
            Me.btnClose = New DevExpress.XtraEditors.SimpleButton
            Me.grpEdit.SuspendLayout()
            Me.SuspendLayout()
            '
            'lstConditions
            '
            Me.lstConditions.Location = New System.Drawing.Point(8, 8)
            Me.lstConditions.Name = "lstConditions"
            Me.lstConditions.Size = New System.Drawing.Size(200, 262)
            Me.lstConditions.TabIndex = 0
            '
            'btnAdd
            '
            Me.btnAdd.Location = New System.Drawing.Point(8, 278)
            Me.btnAdd.Name = "btnAdd"
            Me.btnAdd.Size = New System.Drawing.Size(96, 23)
            Me.btnAdd.TabIndex = 1
            Me.btnAdd.Text = "Add"
            '
            'btnRemove
            '
            Me.btnRemove.Location = New System.Drawing.Point(112, 278)
            Me.btnRemove.Name = "btnRemove"
            Me.btnRemove.Size = New System.Drawing.Size(96, 23)
            Me.btnRemove.TabIndex = 2
            Me.btnRemove.Text = "Remove"
            '
            'grpEdit
            '
            Me.grpEdit.Controls.Add(Me.lblCondition)
            Me.grpEdit.Controls.Add(Me.icbCondition)
            Me.grpEdit.Controls.Add(Me.lblValue1)
            Me.grpEdit.Controls.Add(Me.txtValue1)
            Me.grpEdit.Controls.Add(Me.lblValue2)
            Me.grpEdit.Controls.Add(Me.txtValue2)
            Me.grpEdit.Controls.Add(Me.lblForeColor)
            Me.grpEdit.Controls.Add(Me.ceForeColor)
            Me.grpEdit.Controls.Add(Me.lblBackColor)
            Me.grpEdit.Controls.Add(Me.ceBackColor)
            Me.grpEdit.Controls.Add(Me.chkBold)
            Me.grpEdit.Controls.Add(Me.chkCell)
            Me.grpEdit.Controls.Add(Me.chkTotalCell)
            Me.grpEdit.Controls.Add(Me.chkGrandTotalCell)
            Me.grpEdit.Controls.Add(Me.chkCustomTotalCell)
            Me.grpEdit.Controls.Add(Me.btnApply)
            Me.grpEdit.Location = New System.Drawing.Point(216, 8)
            Me.grpEdit.Name = "grpEdit"
            Me.grpEdit.Size = New System.Drawing.Size(260, 293)
            Me.grpEdit.TabIndex = 3
            Me.grpEdit.Text = "Condition"
            '
            'lblCondition
            '
            Me.lblCondition.Location = New System.Drawing.Point(8, 30)
            Me.lblCondition.Name = "lblCondition"
            Me.lblCondition.Text = "Condition"
            '
            'icbCondition
            '
            Me.icbCondition.Location = New System.Drawing.Point(90, 27)
            Me.icbCondition.Name = "icbCondition"
            Me.icbCondition.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
            Me.icbCondition.Size = New System.Drawing.Size(160, 20)
            Me.icbCondition.TabIndex = 0
            '
            'lblValue1
            '
            Me.lblValue1.Location = New System.Drawing.Point(8, 58)
            Me.lblValue1.Name = "lblValue1"
            Me.lblValue1.Text = "Value 1"
            '
            'txtValue1
            '
            Me.txtValue1.Location = New System.Drawing.Point(90, 55)
            Me.txtValue1.Name = "txtValue1"
            Me.txtValue1.Size = New System.Drawing.Size(160, 20)
            Me.txtValue1.TabIndex = 1
            '
            'lblValue2
            '
            Me.lblValue2.Location = New System.Drawing.Point(8, 86)
            Me.lblValue2.Name = "lblValue2"
            Me.lblValue2.Text = "Value 2"
            '
            'txtValue2
            '
            Me.txtValue2.Location = New System.Drawing.Point(90, 83)
            Me.txtValue2.Name = "txtValue2"
            Me.txtValue2.Size = New System.Drawing.Size(160, 20)
            Me.txtValue2.TabIndex = 2
            '
            'lblForeColor
            '
            Me.lblForeColor.Location = New System.Drawing.Point(8, 114)
            Me.lblForeColor.Name = "lblForeColor"
            Me.lblForeColor.Text = "Fore Color"
            '
            'ceForeColor
            '
            Me.ceForeColor.Location = New System.Drawing.Point(90, 111)
            Me.ceForeColor.Name = "ceForeColor"
            Me.ceForeColor.Size = New System.Drawing.Size(160, 22)
            Me.ceForeColor.TabIndex = 3
            '
            'lblBackColor
            '
            Me.lblBackColor.Location = New System.Drawing.Point(8, 142)
            Me.lblBackColor.Name = "lblBackColor"
            Me.lblBackColor.Text = "Back Color"
            '
            'ceBackColor
            '
            Me.ceBackColor.Location = New System.Drawing.Point(90, 139)
            Me.ceBackColor.Name = "ceBackColor"
            Me.ceBackColor.Size = New System.Drawing.Size(160, 22)
            Me.ceBackColor.TabIndex = 4
            '
            'chkBold
            '
            Me.chkBold.Location = New System.Drawing.Point(8, 168)
            Me.chkBold.Name = "chkBold"
            Me.chkBold.Properties.Caption = "Bold"
            Me.chkBold.TabIndex = 5
            '
            'chkCell
            '
            Me.chkCell.Location = New System.Drawing.Point(8, 192)
            Me.chkCell.Name = "chkCell"
            Me.chkCell.Properties.Caption = "Cells"
            Me.chkCell.TabIndex = 6
            '
            'chkTotalCell
            '
            Me.chkTotalCell.Location = New System.Drawing.Point(130, 192)
            Me.chkTotalCell.Name = "chkTotalCell"
            Me.chkTotalCell.Properties.Caption = "Total Cells"
            Me.chkTotalCell.TabIndex = 7
            '
            'chkGrandTotalCell
            '
            Me.chkGrandTotalCell.Location = New System.Drawing.Point(8, 216)
            Me.chkGrandTotalCell.Name = "chkGrandTotalCell"
            Me.chkGrandTotalCell.Properties.Caption = "Grand Total Cells"
            Me.chkGrandTotalCell.TabIndex = 8
            '
            'chkCustomTotalCell
            '
            Me.chkCustomTotalCell.Location = New System.Drawing.Point(130, 216)
            Me.chkCustomTotalCell.Name = "chkCustomTotalCell"
            Me.chkCustomTotalCell.Properties.Caption = "Custom Totals"
            Me.chkCustomTotalCell.TabIndex = 9
            '
            'btnApply
            '
            Me.btnApply.Location = New System.Drawing.Point(154, 256)
            Me.btnApply.Name = "btnApply"
            Me.btnApply.Size = New System.Drawing.Size(96, 23)
            Me.btnApply.TabIndex = 10
            Me.btnApply.Text = "Apply"
            '
            'btnClose
            '
            Me.btnClose.Location = New System.Drawing.Point(380, 310)
            Me.btnClose.Name = "btnClose"
            Me.btnClose.Size = New System.Drawing.Size(96, 23)
            Me.btnClose.TabIndex = 4
            Me.btnClose.Text = "Close"
            '
            'frmStyleConditions
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.CancelButton = Me.btnClose
            Me.ClientSize = New System.Drawing.Size(484, 341)
            Me.Controls.Add(Me.lstConditions)
            Me.Controls.Add(Me.btnAdd)
            Me.Controls.Add(Me.btnRemove)
            Me.Controls.Add(Me.grpEdit)
            Me.Controls.Add(Me.btnClose)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.KeyPreview = True
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmStyleConditions"
            Me.ShowInTaskbar = False
            Me.Text = "Style Conditions"
            Me.grpEdit.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents lstConditions As DevExpress.XtraEditors.ListBoxControl
        Friend WithEvents btnAdd As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents btnRemove As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents grpEdit As DevExpress.XtraEditors.GroupControl
        Friend WithEvents lblCondition As DevExpress.XtraEditors.LabelControl
        Friend WithEvents icbCondition As DevExpress.XtraEditors.ComboBoxEdit
        Friend WithEvents lblValue1 As DevExpress.XtraEditors.LabelControl
        Friend WithEvents txtValue1 As DevExpress.XtraEditors.TextEdit
        Friend WithEvents lblValue2 As DevExpress.XtraEditors.LabelControl
        Friend WithEvents txtValue2 As DevExpress.XtraEditors.TextEdit
        Friend WithEvents lblForeColor As DevExpress.XtraEditors.LabelControl
        Friend WithEvents ceForeColor As DevExpress.XtraEditors.ColorEdit
        Friend WithEvents lblBackColor As DevExpress.XtraEditors.LabelControl
        Friend WithEvents ceBackColor As DevExpress.XtraEditors.ColorEdit
        Friend WithEvents chkBold As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkCell As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkTotalCell As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkGrandTotalCell As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkCustomTotalCell As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents btnApply As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    End Class

End Namespace
