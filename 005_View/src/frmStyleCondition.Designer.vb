<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStyleCondition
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStyleCondition))
        Me.propertyGrid1 = New System.Windows.Forms.PropertyGrid
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.sbRemove = New DevExpress.XtraEditors.SimpleButton
        Me.sbAdd = New DevExpress.XtraEditors.SimpleButton
        Me.FormatItemList = New DevExpress.XtraEditors.ListBoxControl
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.chkbold = New DevExpress.XtraEditors.CheckEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtcondition = New DevExpress.XtraEditors.TextEdit
        Me.btnexit = New DevExpress.XtraEditors.SimpleButton
        Me.Colorfore = New DevExpress.XtraEditors.ColorEdit
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ColorBack = New DevExpress.XtraEditors.ColorEdit
        Me.seValue2 = New DevExpress.XtraEditors.SpinEdit
        Me.seValue1 = New DevExpress.XtraEditors.SpinEdit
        Me.btnApply = New DevExpress.XtraEditors.SimpleButton
        Me.ceRow = New DevExpress.XtraEditors.CheckEdit
        Me.lbVal2 = New System.Windows.Forms.Label
        Me.lbVal1 = New System.Windows.Forms.Label
        Me.icbCondition = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.label1 = New System.Windows.Forms.Label
        Me.ep = New DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider(Me.components)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.FormatItemList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.chkbold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtcondition.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Colorfore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColorBack.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seValue2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seValue1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ceRow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icbCondition.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'propertyGrid1
        '
        Me.propertyGrid1.Location = New System.Drawing.Point(0, 0)
        Me.propertyGrid1.Name = "propertyGrid1"
        Me.propertyGrid1.Size = New System.Drawing.Size(130, 130)
        Me.propertyGrid1.TabIndex = 0
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.sbRemove)
        Me.PanelControl1.Controls.Add(Me.sbAdd)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(491, 28)
        Me.PanelControl1.TabIndex = 0
        '
        'sbRemove
        '
        Me.sbRemove.Enabled = False
        Me.sbRemove.Location = New System.Drawing.Point(193, 2)
        Me.sbRemove.Name = "sbRemove"
        Me.sbRemove.Size = New System.Drawing.Size(183, 23)
        Me.sbRemove.TabIndex = 1
        Me.sbRemove.Text = "Remove"
        '
        'sbAdd
        '
        Me.sbAdd.Location = New System.Drawing.Point(6, 2)
        Me.sbAdd.Name = "sbAdd"
        Me.sbAdd.Size = New System.Drawing.Size(183, 23)
        Me.sbAdd.TabIndex = 0
        Me.sbAdd.Text = "Add New Style Condition"
        '
        'FormatItemList
        '
        Me.FormatItemList.Dock = System.Windows.Forms.DockStyle.Left
        Me.FormatItemList.ItemHeight = 16
        Me.FormatItemList.Location = New System.Drawing.Point(0, 28)
        Me.FormatItemList.Name = "FormatItemList"
        Me.FormatItemList.Size = New System.Drawing.Size(156, 319)
        Me.FormatItemList.TabIndex = 5
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Location = New System.Drawing.Point(156, 28)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(5, 319)
        Me.SplitterControl1.TabIndex = 6
        Me.SplitterControl1.TabStop = False
        '
        'GroupControl1
        '
        Me.GroupControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl1.Controls.Add(Me.chkbold)
        Me.GroupControl1.Controls.Add(Me.Label2)
        Me.GroupControl1.Controls.Add(Me.txtcondition)
        Me.GroupControl1.Controls.Add(Me.btnexit)
        Me.GroupControl1.Controls.Add(Me.Colorfore)
        Me.GroupControl1.Controls.Add(Me.Label5)
        Me.GroupControl1.Controls.Add(Me.Label3)
        Me.GroupControl1.Controls.Add(Me.ColorBack)
        Me.GroupControl1.Controls.Add(Me.seValue2)
        Me.GroupControl1.Controls.Add(Me.seValue1)
        Me.GroupControl1.Controls.Add(Me.btnApply)
        Me.GroupControl1.Controls.Add(Me.ceRow)
        Me.GroupControl1.Controls.Add(Me.lbVal2)
        Me.GroupControl1.Controls.Add(Me.lbVal1)
        Me.GroupControl1.Controls.Add(Me.icbCondition)
        Me.GroupControl1.Controls.Add(Me.label1)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(161, 28)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(330, 319)
        Me.GroupControl1.TabIndex = 7
        Me.GroupControl1.Text = "GroupControl1"
        '
        'chkbold
        '
        Me.chkbold.Location = New System.Drawing.Point(58, 234)
        Me.chkbold.Name = "chkbold"
        Me.chkbold.Properties.Caption = "Bold"
        Me.chkbold.Size = New System.Drawing.Size(264, 19)
        Me.chkbold.TabIndex = 47
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline)
        Me.Label2.Location = New System.Drawing.Point(21, 134)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 20)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Appearance:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcondition
        '
        Me.txtcondition.Location = New System.Drawing.Point(145, 135)
        Me.txtcondition.Name = "txtcondition"
        Me.txtcondition.Properties.MaxLength = 25
        Me.txtcondition.Size = New System.Drawing.Size(100, 20)
        Me.txtcondition.TabIndex = 45
        Me.txtcondition.Visible = False
        '
        'btnexit
        '
        Me.btnexit.Location = New System.Drawing.Point(199, 271)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(106, 23)
        Me.btnexit.TabIndex = 42
        Me.btnexit.Text = "Exit"
        '
        'Colorfore
        '
        Me.Colorfore.EditValue = System.Drawing.Color.Black
        Me.Colorfore.Location = New System.Drawing.Point(169, 202)
        Me.Colorfore.Name = "Colorfore"
        Me.Colorfore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Colorfore.Size = New System.Drawing.Size(120, 20)
        Me.Colorfore.TabIndex = 40
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(65, 202)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 23)
        Me.Label5.TabIndex = 39
        Me.Label5.Text = "Fore Color :"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(65, 170)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 23)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Back Color :"
        '
        'ColorBack
        '
        Me.ColorBack.EditValue = System.Drawing.Color.Empty
        Me.ColorBack.Location = New System.Drawing.Point(169, 170)
        Me.ColorBack.Name = "ColorBack"
        Me.ColorBack.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ColorBack.Size = New System.Drawing.Size(120, 20)
        Me.ColorBack.TabIndex = 37
        '
        'seValue2
        '
        Me.seValue2.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.seValue2.Location = New System.Drawing.Point(133, 75)
        Me.seValue2.Name = "seValue2"
        Me.seValue2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.seValue2.Size = New System.Drawing.Size(112, 20)
        Me.seValue2.TabIndex = 23
        '
        'seValue1
        '
        Me.seValue1.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.seValue1.Location = New System.Drawing.Point(133, 45)
        Me.seValue1.Name = "seValue1"
        Me.seValue1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.seValue1.Size = New System.Drawing.Size(112, 20)
        Me.seValue1.TabIndex = 22
        '
        'btnApply
        '
        Me.btnApply.Enabled = False
        Me.btnApply.Location = New System.Drawing.Point(60, 271)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(110, 23)
        Me.btnApply.TabIndex = 21
        Me.btnApply.Text = "Apply"
        '
        'ceRow
        '
        Me.ceRow.Location = New System.Drawing.Point(36, 107)
        Me.ceRow.Name = "ceRow"
        Me.ceRow.Properties.Caption = "Apply To Row"
        Me.ceRow.Size = New System.Drawing.Size(264, 19)
        Me.ceRow.TabIndex = 18
        '
        'lbVal2
        '
        Me.lbVal2.Location = New System.Drawing.Point(35, 73)
        Me.lbVal2.Name = "lbVal2"
        Me.lbVal2.Size = New System.Drawing.Size(92, 20)
        Me.lbVal2.TabIndex = 17
        Me.lbVal2.Text = "Value 2:"
        Me.lbVal2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbVal1
        '
        Me.lbVal1.Location = New System.Drawing.Point(35, 45)
        Me.lbVal1.Name = "lbVal1"
        Me.lbVal1.Size = New System.Drawing.Size(92, 20)
        Me.lbVal1.TabIndex = 16
        Me.lbVal1.Text = "Value 1:"
        Me.lbVal1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'icbCondition
        '
        Me.icbCondition.EditValue = "imageComboBoxEdit1"
        Me.icbCondition.Location = New System.Drawing.Point(131, 18)
        Me.icbCondition.Name = "icbCondition"
        Me.icbCondition.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.icbCondition.Properties.DropDownRows = 10
        Me.icbCondition.Size = New System.Drawing.Size(168, 20)
        Me.icbCondition.TabIndex = 15
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(35, 18)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(92, 20)
        Me.label1.TabIndex = 14
        Me.label1.Text = "Condition:"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ep
        '
        Me.ep.ContainerControl = Me
        '
        'frmStyleCondition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(491, 347)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.FormatItemList)
        Me.Controls.Add(Me.PanelControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStyleCondition"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Style Condition"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.FormatItemList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.chkbold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtcondition.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Colorfore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColorBack.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seValue2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seValue1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ceRow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icbCondition.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents sbRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FormatItemList As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkbold As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtcondition As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnexit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Colorfore As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ColorBack As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents seValue2 As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents seValue1 As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents btnApply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ceRow As DevExpress.XtraEditors.CheckEdit
    Private WithEvents lbVal2 As System.Windows.Forms.Label
    Private WithEvents lbVal1 As System.Windows.Forms.Label
    Friend WithEvents icbCondition As DevExpress.XtraEditors.ImageComboBoxEdit
    Private WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents ep As DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider
    Private propertyGrid1 As System.Windows.Forms.PropertyGrid

End Class
