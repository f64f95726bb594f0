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
        Me.pnl_one = New DevExpress.XtraEditors.PanelControl
        Me.grdc_one = New DevExpress.XtraEditors.GroupControl
        Me.btn_Cancel1 = New DevExpress.XtraEditors.SimpleButton
        Me.btn_Edit = New DevExpress.XtraEditors.SimpleButton
        Me.btn_Open = New DevExpress.XtraEditors.SimpleButton
        Me.btn_New = New DevExpress.XtraEditors.SimpleButton
        Me.pnl_two = New DevExpress.XtraEditors.PanelControl
        Me.grpc_two = New DevExpress.XtraEditors.GroupControl
        Me.btn_XmlReader = New DevExpress.XtraEditors.SimpleButton
        Me.btn_cancel2 = New DevExpress.XtraEditors.SimpleButton
        Me.btn_Database = New DevExpress.XtraEditors.SimpleButton
        Me.btn_ExcelReader = New DevExpress.XtraEditors.SimpleButton
        Me.btn_TextView = New DevExpress.XtraEditors.SimpleButton
        CType(Me.pnl_one, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_one.SuspendLayout()
        CType(Me.grdc_one, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grdc_one.SuspendLayout()
        CType(Me.pnl_two, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_two.SuspendLayout()
        CType(Me.grpc_two, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpc_two.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_one
        '
        Me.pnl_one.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnl_one.Controls.Add(Me.grdc_one)
        Me.pnl_one.Location = New System.Drawing.Point(5, 3)
        Me.pnl_one.Name = "pnl_one"
        Me.pnl_one.Size = New System.Drawing.Size(377, 124)
        Me.pnl_one.TabIndex = 6
        '
        'grdc_one
        '
        Me.grdc_one.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grdc_one.Controls.Add(Me.btn_Cancel1)
        Me.grdc_one.Controls.Add(Me.btn_Edit)
        Me.grdc_one.Controls.Add(Me.btn_Open)
        Me.grdc_one.Controls.Add(Me.btn_New)
        Me.grdc_one.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdc_one.Location = New System.Drawing.Point(0, 0)
        Me.grdc_one.Name = "grdc_one"
        Me.grdc_one.Size = New System.Drawing.Size(377, 124)
        Me.grdc_one.TabIndex = 0
        Me.grdc_one.Text = "Options . . . "
        '
        'btn_Cancel1
        '
        Me.btn_Cancel1.Image = CType(resources.GetObject("btn_Cancel1.Image"), System.Drawing.Image)
        Me.btn_Cancel1.Location = New System.Drawing.Point(269, 96)
        Me.btn_Cancel1.Name = "btn_Cancel1"
        Me.btn_Cancel1.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel1.TabIndex = 4
        Me.btn_Cancel1.Text = "Cancel"
        '
        'btn_Edit
        '
        Me.btn_Edit.Image = CType(resources.GetObject("btn_Edit.Image"), System.Drawing.Image)
        Me.btn_Edit.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btn_Edit.Location = New System.Drawing.Point(131, 25)
        Me.btn_Edit.Name = "btn_Edit"
        Me.btn_Edit.Size = New System.Drawing.Size(75, 66)
        Me.btn_Edit.TabIndex = 1
        Me.btn_Edit.Text = "Edit Report"
        Me.btn_Edit.ToolTip = "Edit existing report"
        '
        'btn_Open
        '
        Me.btn_Open.Image = CType(resources.GetObject("btn_Open.Image"), System.Drawing.Image)
        Me.btn_Open.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btn_Open.Location = New System.Drawing.Point(227, 25)
        Me.btn_Open.Name = "btn_Open"
        Me.btn_Open.Size = New System.Drawing.Size(75, 66)
        Me.btn_Open.TabIndex = 3
        Me.btn_Open.Text = "Open Report"
        Me.btn_Open.ToolTip = "Open report"
        '
        'btn_New
        '
        Me.btn_New.Image = CType(resources.GetObject("btn_New.Image"), System.Drawing.Image)
        Me.btn_New.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btn_New.Location = New System.Drawing.Point(31, 25)
        Me.btn_New.Name = "btn_New"
        Me.btn_New.Size = New System.Drawing.Size(75, 66)
        Me.btn_New.TabIndex = 0
        Me.btn_New.Text = "New Report"
        Me.btn_New.ToolTip = "Create new report"
        '
        'pnl_two
        '
        Me.pnl_two.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnl_two.Controls.Add(Me.grpc_two)
        Me.pnl_two.Location = New System.Drawing.Point(5, 138)
        Me.pnl_two.Name = "pnl_two"
        Me.pnl_two.Size = New System.Drawing.Size(377, 116)
        Me.pnl_two.TabIndex = 7
        '
        'grpc_two
        '
        Me.grpc_two.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.grpc_two.Controls.Add(Me.btn_XmlReader)
        Me.grpc_two.Controls.Add(Me.btn_cancel2)
        Me.grpc_two.Controls.Add(Me.btn_Database)
        Me.grpc_two.Controls.Add(Me.btn_ExcelReader)
        Me.grpc_two.Controls.Add(Me.btn_TextView)
        Me.grpc_two.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpc_two.Location = New System.Drawing.Point(0, 0)
        Me.grpc_two.Name = "grpc_two"
        Me.grpc_two.Size = New System.Drawing.Size(377, 116)
        Me.grpc_two.TabIndex = 0
        Me.grpc_two.Text = "Load Options . . . "
        '
        'btn_XmlReader
        '
        Me.btn_XmlReader.Image = CType(resources.GetObject("btn_XmlReader.Image"), System.Drawing.Image)
        Me.btn_XmlReader.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btn_XmlReader.Location = New System.Drawing.Point(179, 25)
        Me.btn_XmlReader.Name = "btn_XmlReader"
        Me.btn_XmlReader.Size = New System.Drawing.Size(75, 57)
        Me.btn_XmlReader.TabIndex = 9
        Me.btn_XmlReader.Text = "XML Reader"
        Me.btn_XmlReader.ToolTip = "Text to View"
        '
        'btn_cancel2
        '
        Me.btn_cancel2.Image = CType(resources.GetObject("btn_cancel2.Image"), System.Drawing.Image)
        Me.btn_cancel2.Location = New System.Drawing.Point(267, 87)
        Me.btn_cancel2.Name = "btn_cancel2"
        Me.btn_cancel2.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel2.TabIndex = 5
        Me.btn_cancel2.Text = "Cancel"
        '
        'btn_Database
        '
        Me.btn_Database.Image = CType(resources.GetObject("btn_Database.Image"), System.Drawing.Image)
        Me.btn_Database.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btn_Database.Location = New System.Drawing.Point(258, 25)
        Me.btn_Database.Name = "btn_Database"
        Me.btn_Database.Size = New System.Drawing.Size(75, 57)
        Me.btn_Database.TabIndex = 8
        Me.btn_Database.Text = "Data Base"
        Me.btn_Database.ToolTip = "Database to View"
        '
        'btn_ExcelReader
        '
        Me.btn_ExcelReader.Image = CType(resources.GetObject("btn_ExcelReader.Image"), System.Drawing.Image)
        Me.btn_ExcelReader.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btn_ExcelReader.Location = New System.Drawing.Point(101, 25)
        Me.btn_ExcelReader.Name = "btn_ExcelReader"
        Me.btn_ExcelReader.Size = New System.Drawing.Size(75, 57)
        Me.btn_ExcelReader.TabIndex = 7
        Me.btn_ExcelReader.Text = "Excel Reader"
        Me.btn_ExcelReader.ToolTip = "Excel to View"
        '
        'btn_TextView
        '
        Me.btn_TextView.Image = CType(resources.GetObject("btn_TextView.Image"), System.Drawing.Image)
        Me.btn_TextView.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btn_TextView.Location = New System.Drawing.Point(20, 25)
        Me.btn_TextView.Name = "btn_TextView"
        Me.btn_TextView.Size = New System.Drawing.Size(75, 57)
        Me.btn_TextView.TabIndex = 6
        Me.btn_TextView.Text = "Text Reader"
        Me.btn_TextView.ToolTip = "Text to View"
        '
        'frmCubeOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(387, 135)
        Me.Controls.Add(Me.pnl_two)
        Me.Controls.Add(Me.pnl_one)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCubeOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cube Options "
        CType(Me.pnl_one, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_one.ResumeLayout(False)
        CType(Me.grdc_one, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grdc_one.ResumeLayout(False)
        CType(Me.pnl_two, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_two.ResumeLayout(False)
        CType(Me.grpc_two, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpc_two.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_one As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grdc_one As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btn_Cancel1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Edit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Open As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_New As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnl_two As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpc_two As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btn_XmlReader As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_cancel2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_Database As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_ExcelReader As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn_TextView As DevExpress.XtraEditors.SimpleButton
End Class
