<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCubeOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCubeOptions))
        Me.pnl_two = New DevExpress.XtraEditors.PanelControl()
        Me.grpc_two = New DevExpress.XtraEditors.GroupControl()
        Me.btn_XML_Reader = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_cancel2 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_database = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_View = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_TextView = New DevExpress.XtraEditors.SimpleButton()
        Me.pnl_one = New DevExpress.XtraEditors.PanelControl()
        Me.grdc_one = New DevExpress.XtraEditors.GroupControl()
        Me.btn_Cancel1 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Edit = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_Open = New DevExpress.XtraEditors.SimpleButton()
        Me.btn_New = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.pnl_two, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_two.SuspendLayout()
        CType(Me.grpc_two, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpc_two.SuspendLayout()
        CType(Me.pnl_one, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_one.SuspendLayout()
        CType(Me.grdc_one, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grdc_one.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_two
        '
        Me.pnl_two.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnl_two.Controls.Add(Me.grpc_two)
        Me.pnl_two.Location = New System.Drawing.Point(7, 157)
        Me.pnl_two.Name = "pnl_two"
        Me.pnl_two.Size = New System.Drawing.Size(425, 116)
        Me.pnl_two.TabIndex = 7
        '
        'grpc_two
        '
        Me.grpc_two.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grpc_two.Controls.Add(Me.btn_XML_Reader)
        Me.grpc_two.Controls.Add(Me.btn_cancel2)
        Me.grpc_two.Controls.Add(Me.btn_database)
        Me.grpc_two.Controls.Add(Me.btn_View)
        Me.grpc_two.Controls.Add(Me.btn_TextView)
        Me.grpc_two.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpc_two.Location = New System.Drawing.Point(0, 0)
        Me.grpc_two.Name = "grpc_two"
        Me.grpc_two.Size = New System.Drawing.Size(425, 116)
        Me.grpc_two.TabIndex = 0
        Me.grpc_two.Text = "Load Options . . . "
        '
        'btn_XML_Reader
        '
        Me.btn_XML_Reader.Image = CType(resources.GetObject("btn_XML_Reader.Image"), System.Drawing.Image)
        Me.btn_XML_Reader.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btn_XML_Reader.Location = New System.Drawing.Point(225, 24)
        Me.btn_XML_Reader.Name = "btn_XML_Reader"
        Me.btn_XML_Reader.Size = New System.Drawing.Size(75, 57)
        Me.btn_XML_Reader.TabIndex = 9
        Me.btn_XML_Reader.Text = "XML Reader"
        Me.btn_XML_Reader.ToolTip = "Database to View"
        '
        'btn_cancel2
        '
        Me.btn_cancel2.Image = CType(resources.GetObject("btn_cancel2.Image"), System.Drawing.Image)
        Me.btn_cancel2.Location = New System.Drawing.Point(324, 87)
        Me.btn_cancel2.Name = "btn_cancel2"
        Me.btn_cancel2.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel2.TabIndex = 5
        Me.btn_cancel2.Text = "Cancel"
        '
        'btn_database
        '
        Me.btn_database.Image = CType(resources.GetObject("btn_database.Image"), System.Drawing.Image)
        Me.btn_database.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btn_database.Location = New System.Drawing.Point(311, 24)
        Me.btn_database.Name = "btn_database"
        Me.btn_database.Size = New System.Drawing.Size(75, 57)
        Me.btn_database.TabIndex = 8
        Me.btn_database.Text = "Data Base"
        Me.btn_database.ToolTip = "Database to View"
        '
        'btn_View
        '
        Me.btn_View.Image = CType(resources.GetObject("btn_View.Image"), System.Drawing.Image)
        Me.btn_View.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btn_View.Location = New System.Drawing.Point(129, 24)
        Me.btn_View.Name = "btn_View"
        Me.btn_View.Size = New System.Drawing.Size(75, 57)
        Me.btn_View.TabIndex = 7
        Me.btn_View.Text = "Excel Reader"
        Me.btn_View.ToolTip = "Excel to View"
        '
        'btn_TextView
        '
        Me.btn_TextView.Image = CType(resources.GetObject("btn_TextView.Image"), System.Drawing.Image)
        Me.btn_TextView.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btn_TextView.Location = New System.Drawing.Point(29, 24)
        Me.btn_TextView.Name = "btn_TextView"
        Me.btn_TextView.Size = New System.Drawing.Size(75, 57)
        Me.btn_TextView.TabIndex = 6
        Me.btn_TextView.Text = "Text Reader"
        Me.btn_TextView.ToolTip = "Text to View"
        '
        'pnl_one
        '
        Me.pnl_one.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnl_one.Controls.Add(Me.grdc_one)
        Me.pnl_one.Location = New System.Drawing.Point(5, 3)
        Me.pnl_one.Name = "pnl_one"
        Me.pnl_one.Size = New System.Drawing.Size(349, 124)
        Me.pnl_one.TabIndex = 6
        '
        'grdc_one
        '
        Me.grdc_one.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grdc_one.Controls.Add(Me.btn_Cancel1)
        Me.grdc_one.Controls.Add(Me.btn_Edit)
        Me.grdc_one.Controls.Add(Me.btn_Open)
        Me.grdc_one.Controls.Add(Me.btn_New)
        Me.grdc_one.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdc_one.Location = New System.Drawing.Point(0, 0)
        Me.grdc_one.Name = "grdc_one"
        Me.grdc_one.Size = New System.Drawing.Size(349, 124)
        Me.grdc_one.TabIndex = 0
        '
        'btn_Cancel1
        '
        Me.btn_Cancel1.Location = New System.Drawing.Point(168, 82)
        Me.btn_Cancel1.Name = "btn_Cancel1"
        Me.btn_Cancel1.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel1.TabIndex = 4
        Me.btn_Cancel1.Text = "Close"
        '
        'btn_Edit
        '
        Me.btn_Edit.Image = CType(resources.GetObject("btn_Edit.Image"), System.Drawing.Image)
        Me.btn_Edit.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btn_Edit.Location = New System.Drawing.Point(237, 12)
        Me.btn_Edit.Name = "btn_Edit"
        Me.btn_Edit.Size = New System.Drawing.Size(75, 66)
        Me.btn_Edit.TabIndex = 1
        Me.btn_Edit.Text = "Edit Report"
        Me.btn_Edit.ToolTip = "Edit existing report"
        Me.btn_Edit.Visible = False
        '
        'btn_Open
        '
        Me.btn_Open.Image = CType(resources.GetObject("btn_Open.Image"), System.Drawing.Image)
        Me.btn_Open.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btn_Open.Location = New System.Drawing.Point(131, 12)
        Me.btn_Open.Name = "btn_Open"
        Me.btn_Open.Size = New System.Drawing.Size(75, 66)
        Me.btn_Open.TabIndex = 3
        Me.btn_Open.Text = "Open Report"
        Me.btn_Open.ToolTip = "Open report"
        '
        'btn_New
        '
        Me.btn_New.Image = CType(resources.GetObject("btn_New.Image"), System.Drawing.Image)
        Me.btn_New.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btn_New.Location = New System.Drawing.Point(31, 12)
        Me.btn_New.Name = "btn_New"
        Me.btn_New.Size = New System.Drawing.Size(75, 66)
        Me.btn_New.TabIndex = 0
        Me.btn_New.Text = "New Report"
        Me.btn_New.ToolTip = "Create new report"
        '
        'frmCubeOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(260, 111)
        Me.Controls.Add(Me.pnl_two)
        Me.Controls.Add(Me.pnl_one)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "frmCubeOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cube Options "
        CType(Me.pnl_two, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_two.ResumeLayout(False)
        CType(Me.grpc_two, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpc_two.ResumeLayout(False)
        CType(Me.pnl_one, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_one.ResumeLayout(False)
        CType(Me.grdc_one, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grdc_one.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_two As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpc_two As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btn_cancel2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_database As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_View As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_TextView As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnl_one As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grdc_one As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btn_Cancel1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Edit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Open As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_New As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_XML_Reader As DevExpress.XtraEditors.SimpleButton
End Class
