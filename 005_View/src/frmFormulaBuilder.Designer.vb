<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormulaBuilder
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
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.SimpleButton10 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton9 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton8 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton7 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton5 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton4 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn1 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton3 = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.btnEqual = New DevExpress.XtraEditors.SimpleButton()
        Me.btndot = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton11 = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPercent = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAnd = New DevExpress.XtraEditors.SimpleButton()
        Me.btnGreaterThan = New DevExpress.XtraEditors.SimpleButton()
        Me.btnLessThan = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDevide = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRightParanthesis = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMultiply = New DevExpress.XtraEditors.SimpleButton()
        Me.btnLeftParanthesis = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMinus = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.txtFormula = New DevExpress.XtraEditors.MemoEdit()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClear = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtFormula.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(2, 2)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.TreeView1)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.SimpleButton10)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.SimpleButton9)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.SimpleButton8)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.SimpleButton7)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.SimpleButton5)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.SimpleButton4)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.SimpleButton1)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.SimpleButton2)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.btn1)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.SimpleButton3)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.GroupControl2)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.GroupControl1)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.btnCancel)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.btnClear)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.btnOk)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(664, 285)
        Me.SplitContainerControl1.SplitterPosition = 184
        Me.SplitContainerControl1.TabIndex = 0
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(184, 285)
        Me.TreeView1.TabIndex = 0
        '
        'SimpleButton10
        '
        Me.SimpleButton10.Location = New System.Drawing.Point(323, 198)
        Me.SimpleButton10.Name = "SimpleButton10"
        Me.SimpleButton10.Size = New System.Drawing.Size(20, 20)
        Me.SimpleButton10.TabIndex = 27
        Me.SimpleButton10.Text = "9"
        '
        'SimpleButton9
        '
        Me.SimpleButton9.Location = New System.Drawing.Point(297, 198)
        Me.SimpleButton9.Name = "SimpleButton9"
        Me.SimpleButton9.Size = New System.Drawing.Size(20, 20)
        Me.SimpleButton9.TabIndex = 26
        Me.SimpleButton9.Text = "8"
        '
        'SimpleButton8
        '
        Me.SimpleButton8.Location = New System.Drawing.Point(271, 198)
        Me.SimpleButton8.Name = "SimpleButton8"
        Me.SimpleButton8.Size = New System.Drawing.Size(20, 20)
        Me.SimpleButton8.TabIndex = 25
        Me.SimpleButton8.Text = "7"
        '
        'SimpleButton7
        '
        Me.SimpleButton7.Location = New System.Drawing.Point(243, 198)
        Me.SimpleButton7.Name = "SimpleButton7"
        Me.SimpleButton7.Size = New System.Drawing.Size(20, 20)
        Me.SimpleButton7.TabIndex = 24
        Me.SimpleButton7.Text = "6"
        '
        'SimpleButton5
        '
        Me.SimpleButton5.Location = New System.Drawing.Point(217, 198)
        Me.SimpleButton5.Name = "SimpleButton5"
        Me.SimpleButton5.Size = New System.Drawing.Size(20, 20)
        Me.SimpleButton5.TabIndex = 23
        Me.SimpleButton5.Text = "5"
        '
        'SimpleButton4
        '
        Me.SimpleButton4.Location = New System.Drawing.Point(191, 198)
        Me.SimpleButton4.Name = "SimpleButton4"
        Me.SimpleButton4.Size = New System.Drawing.Size(20, 20)
        Me.SimpleButton4.TabIndex = 22
        Me.SimpleButton4.Text = "4"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(165, 198)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(20, 20)
        Me.SimpleButton1.TabIndex = 21
        Me.SimpleButton1.Text = "3"
        '
        'SimpleButton2
        '
        Me.SimpleButton2.Location = New System.Drawing.Point(139, 198)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(20, 20)
        Me.SimpleButton2.TabIndex = 20
        Me.SimpleButton2.Text = "2"
        '
        'btn1
        '
        Me.btn1.Location = New System.Drawing.Point(113, 198)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(20, 20)
        Me.btn1.TabIndex = 19
        Me.btn1.Text = "1"
        '
        'SimpleButton3
        '
        Me.SimpleButton3.Location = New System.Drawing.Point(87, 198)
        Me.SimpleButton3.Name = "SimpleButton3"
        Me.SimpleButton3.Size = New System.Drawing.Size(20, 20)
        Me.SimpleButton3.TabIndex = 18
        Me.SimpleButton3.Text = "0"
        '
        'GroupControl2
        '
        Me.GroupControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl2.Controls.Add(Me.btnEqual)
        Me.GroupControl2.Controls.Add(Me.btndot)
        Me.GroupControl2.Controls.Add(Me.SimpleButton11)
        Me.GroupControl2.Controls.Add(Me.btnPercent)
        Me.GroupControl2.Controls.Add(Me.btnAnd)
        Me.GroupControl2.Controls.Add(Me.btnGreaterThan)
        Me.GroupControl2.Controls.Add(Me.btnLessThan)
        Me.GroupControl2.Controls.Add(Me.btnDevide)
        Me.GroupControl2.Controls.Add(Me.btnRightParanthesis)
        Me.GroupControl2.Controls.Add(Me.btnMultiply)
        Me.GroupControl2.Controls.Add(Me.btnLeftParanthesis)
        Me.GroupControl2.Controls.Add(Me.btnAdd)
        Me.GroupControl2.Controls.Add(Me.btnMinus)
        Me.GroupControl2.Location = New System.Drawing.Point(8, 141)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(462, 42)
        Me.GroupControl2.TabIndex = 11
        Me.GroupControl2.Text = "GroupControl2"
        '
        'btnEqual
        '
        Me.btnEqual.Location = New System.Drawing.Point(261, 10)
        Me.btnEqual.Name = "btnEqual"
        Me.btnEqual.Size = New System.Drawing.Size(20, 20)
        Me.btnEqual.TabIndex = 17
        Me.btnEqual.Text = "="
        '
        'btndot
        '
        Me.btndot.Location = New System.Drawing.Point(365, 10)
        Me.btndot.Name = "btndot"
        Me.btndot.Size = New System.Drawing.Size(20, 20)
        Me.btndot.TabIndex = 16
        Me.btndot.Text = "."
        '
        'SimpleButton11
        '
        Me.SimpleButton11.Location = New System.Drawing.Point(339, 10)
        Me.SimpleButton11.Name = "SimpleButton11"
        Me.SimpleButton11.Size = New System.Drawing.Size(20, 20)
        Me.SimpleButton11.TabIndex = 15
        Me.SimpleButton11.Text = "'"
        '
        'btnPercent
        '
        Me.btnPercent.Location = New System.Drawing.Point(313, 10)
        Me.btnPercent.Name = "btnPercent"
        Me.btnPercent.Size = New System.Drawing.Size(20, 20)
        Me.btnPercent.TabIndex = 14
        Me.btnPercent.Text = "%"
        '
        'btnAnd
        '
        Me.btnAnd.Location = New System.Drawing.Point(287, 9)
        Me.btnAnd.Name = "btnAnd"
        Me.btnAnd.Size = New System.Drawing.Size(20, 20)
        Me.btnAnd.TabIndex = 13
        Me.btnAnd.Text = "&&"
        '
        'btnGreaterThan
        '
        Me.btnGreaterThan.Location = New System.Drawing.Point(236, 10)
        Me.btnGreaterThan.Name = "btnGreaterThan"
        Me.btnGreaterThan.Size = New System.Drawing.Size(20, 20)
        Me.btnGreaterThan.TabIndex = 12
        Me.btnGreaterThan.Text = ">"
        '
        'btnLessThan
        '
        Me.btnLessThan.Location = New System.Drawing.Point(210, 10)
        Me.btnLessThan.Name = "btnLessThan"
        Me.btnLessThan.Size = New System.Drawing.Size(20, 20)
        Me.btnLessThan.TabIndex = 11
        Me.btnLessThan.Text = "<"
        '
        'btnDevide
        '
        Me.btnDevide.Location = New System.Drawing.Point(80, 10)
        Me.btnDevide.Name = "btnDevide"
        Me.btnDevide.Size = New System.Drawing.Size(20, 20)
        Me.btnDevide.TabIndex = 6
        Me.btnDevide.Text = "/"
        '
        'btnRightParanthesis
        '
        Me.btnRightParanthesis.Location = New System.Drawing.Point(184, 10)
        Me.btnRightParanthesis.Name = "btnRightParanthesis"
        Me.btnRightParanthesis.Size = New System.Drawing.Size(20, 20)
        Me.btnRightParanthesis.TabIndex = 10
        Me.btnRightParanthesis.Text = ")"
        '
        'btnMultiply
        '
        Me.btnMultiply.Location = New System.Drawing.Point(54, 10)
        Me.btnMultiply.Name = "btnMultiply"
        Me.btnMultiply.Size = New System.Drawing.Size(20, 20)
        Me.btnMultiply.TabIndex = 5
        Me.btnMultiply.Text = "*"
        '
        'btnLeftParanthesis
        '
        Me.btnLeftParanthesis.Location = New System.Drawing.Point(158, 10)
        Me.btnLeftParanthesis.Name = "btnLeftParanthesis"
        Me.btnLeftParanthesis.Size = New System.Drawing.Size(20, 20)
        Me.btnLeftParanthesis.TabIndex = 9
        Me.btnLeftParanthesis.Text = "("
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(106, 10)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(20, 20)
        Me.btnAdd.TabIndex = 7
        Me.btnAdd.Text = "+"
        '
        'btnMinus
        '
        Me.btnMinus.Location = New System.Drawing.Point(132, 10)
        Me.btnMinus.Name = "btnMinus"
        Me.btnMinus.Size = New System.Drawing.Size(20, 20)
        Me.btnMinus.TabIndex = 8
        Me.btnMinus.Text = "-"
        '
        'GroupControl1
        '
        Me.GroupControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.GroupControl1.Controls.Add(Me.txtFormula)
        Me.GroupControl1.Location = New System.Drawing.Point(6, 11)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(466, 124)
        Me.GroupControl1.TabIndex = 4
        Me.GroupControl1.Text = "Expression "
        '
        'txtFormula
        '
        Me.txtFormula.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFormula.Location = New System.Drawing.Point(2, 21)
        Me.txtFormula.Name = "txtFormula"
        Me.txtFormula.Size = New System.Drawing.Size(462, 101)
        Me.txtFormula.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(305, 252)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(186, 252)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(85, 23)
        Me.btnClear.TabIndex = 2
        Me.btnClear.Text = "Clear"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(75, 252)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(76, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.SplitContainerControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(668, 289)
        Me.PanelControl1.TabIndex = 1
        '
        'frmFormulaBuilder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(668, 289)
        Me.Controls.Add(Me.PanelControl1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFormulaBuilder"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Formula Builder..."
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.txtFormula.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents SimpleButton10 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnEqual As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btndot As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton11 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPercent As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAnd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnGreaterThan As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnLessThan As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDevide As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRightParanthesis As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMultiply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnLeftParanthesis As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMinus As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtFormula As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClear As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl

End Class
