<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOptions))
        Me.btn_View = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_TextView = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_database = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Cancel = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'btn_View
        '
        Me.btn_View.Image = CType(resources.GetObject("btn_View.Image"), System.Drawing.Image)
        Me.btn_View.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btn_View.Location = New System.Drawing.Point(121, 12)
        Me.btn_View.Name = "btn_View"
        Me.btn_View.Size = New System.Drawing.Size(75, 57)
        Me.btn_View.TabIndex = 4
        Me.btn_View.Text = "Excel Reader"
        Me.btn_View.ToolTip = "Excel to View"
        '
        'btn_TextView
        '
        Me.btn_TextView.Image = CType(resources.GetObject("btn_TextView.Image"), System.Drawing.Image)
        Me.btn_TextView.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btn_TextView.Location = New System.Drawing.Point(22, 12)
        Me.btn_TextView.Name = "btn_TextView"
        Me.btn_TextView.Size = New System.Drawing.Size(75, 57)
        Me.btn_TextView.TabIndex = 3
        Me.btn_TextView.Text = "Text Reader"
        Me.btn_TextView.ToolTip = "Text to View"
        '
        'btn_database
        '
        Me.btn_database.Image = CType(resources.GetObject("btn_database.Image"), System.Drawing.Image)
        Me.btn_database.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btn_database.Location = New System.Drawing.Point(216, 12)
        Me.btn_database.Name = "btn_database"
        Me.btn_database.Size = New System.Drawing.Size(75, 57)
        Me.btn_database.TabIndex = 5
        Me.btn_database.Text = "Data Base"
        Me.btn_database.ToolTip = "Database to View"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Image = CType(resources.GetObject("btn_Cancel.Image"), System.Drawing.Image)
        Me.btn_Cancel.Location = New System.Drawing.Point(262, 77)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 8
        Me.btn_Cancel.Text = "Cancel"
        '
        'FrmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(349, 112)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_database)
        Me.Controls.Add(Me.btn_View)
        Me.Controls.Add(Me.btn_TextView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Load Options"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_View As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_TextView As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_database As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Cancel As DevExpress.XtraEditors.SimpleButton

End Class
